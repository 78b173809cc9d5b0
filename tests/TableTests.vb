''' <summary>"Berechnung starten" and the jobs that stand on the combination table.</summary>
<Collection("ONE")>
Public Class TableTests

    ''' <summary>
    ''' Lists the E columns set to 1 in a result row, separated by spaces in column order; for a row
    ''' with E0 = 1 and E3 = 1 it gives "E0 E3".
    ''' </summary>
    Private Shared Function Chosen(row As Dictionary(Of String, String)) As String
        Return String.Join(" ", row.Where(Function(c) c.Key.StartsWith("E") AndAlso c.Value = "1").Select(Function(c) c.Key))
    End Function

    <Fact>
    Public Sub CalculationCombinesFullAttributesAndMarksMatchingRows()
        Ui.NewProject()
        Ui.AddAttribute("Größe", "Vollständig", "S", "L")
        Ui.AddAttribute("Farbe", "Vollständig", "rot", "grün", "blau")
        Ui.AddAction("Markiere", {"", "Farbe", "=", "rot", "", ""})
        Ui.Calculate()

        Dim rows = Ui.ResultRows()
        ' Each value gets its own E column in attribute order (S, L as E0, E1; rot, grün, blau as
        ' E2 to E4), and in the 2 × 3 rows Größe varies slowest.
        Assert.Equal({"E0 E2", "E0 E3", "E0 E4", "E1 E2", "E1 E3", "E1 E4"}, rows.Select(AddressOf Chosen).ToArray())
        ' R0 is the Markiere action's column: only the rows with rot (E2) match.
        Assert.Equal({"1", "", "", "1", "", ""}, rows.Select(Function(r) r("R0")).ToArray())
        ' Here MARK is set on exactly the rows that R0 leaves empty.
        Assert.Equal({"", "1", "1", "", "1", "1"}, rows.Select(Function(r) r("MARK")).ToArray())
        ' Six rows in all and after filtering, four undefined (the MARK rows) and two defined (the
        ' R0 rows).
        Assert.Equal({"6", "6", "4", "2", "Aktuell"}, {"ToolStripStatusLabelCntAll", "ToolStripStatusLabelCntFiltered", "ToolStripStatusLabelCntUndef", "ToolStripStatusLabelCntDef", "ToolStripLabelRefreshNeeded"}.Select(AddressOf Ui.Text).ToArray())
        Assert.Equal(3, Ui.OnUi(Function() Ui.Item(Of TabControl)("tabControlDefinitions").SelectedIndex))
        Assert.Equal(6, Ui.OnUi(Function() Ui.Item(Of DataGridView)("dataGridViewResult").RowCount))
    End Sub

    <Fact>
    Public Sub LoescheActionDeletesItsRowsAndAnEditMakesTheTableStale()
        Ui.NewProject()
        Ui.AddAttribute("A", "Vollständig", "a1", "a2")
        Ui.AddAttribute("B", "Vollständig", "b1", "b2")
        ' A = a1 is E0 and B <> b1 is E3, so only the row E0 E3 meets both lines and is deleted,
        ' leaving three of four.
        Ui.AddAction("Lösche", {"", "A", "=", "a1", "", "UND"}, {"", "B", "<>", "b1", "", ""})
        Ui.Calculate()
        Assert.Equal({"E0 E2", "E1 E2", "E1 E3"}, Ui.ResultRows().Select(AddressOf Chosen).ToArray())
        Assert.Equal("3", Ui.Text("ToolStripStatusLabelCntUndef"))

        ' Changing a cell of the attribute grid after the calculation makes the table stale and
        ' disables export.
        Ui.EditCell("DataGridViewAttributes", 2, 0, "geändert")
        Assert.Equal("Nicht aktuell", Ui.Text("ToolStripLabelRefreshNeeded"))
        Assert.False(Ui.OnUi(Function() Ui.Item(Of ToolStripItem)("ToolStripMenuItemExport").Enabled))
    End Sub

    <Fact>
    Public Sub SequentialAndRandomAttributesSetOneValueEachWithoutMultiplyingRows()
        Ui.NewProject()
        Ui.AddAttribute("Voll", "Vollständig", "v1", "v2")
        Ui.AddAttribute("Folge", "Sequentiell", "s1", "s2", "s3", "s4", "s5")
        Ui.AddAttribute("Zufall", "Zufällig", "z1", "z2", "z3")
        Ui.Calculate()

        Dim rows = Ui.ResultRows()
        ' Voll has 2 values, Folge 5 and Zufall 3; the table has one row per Folge value.
        Assert.Equal(5, rows.Count)
        ' Folge follows its values down the table; Voll starts again after its two combinations.
        Assert.Equal({"E0", "E1", "E0", "E1", "E0"}, rows.Select(Function(r) Chosen(r).Split(" "c)(0)).ToArray())
        Assert.Equal({"E2", "E3", "E4", "E5", "E6"}, rows.Select(Function(r) Chosen(r).Split(" "c)(1)).ToArray())
        ' Zufall's column in each row is one of E7 to E9, whichever value was drawn.
        Assert.All(rows, Sub(r) Assert.Matches("^E[01] E[2-6] E([7-9])$", Chosen(r)))
        ' With no action defined, every row is marked.
        Assert.All(rows, Sub(r) Assert.Equal("1", r("MARK")))
    End Sub

    <Fact>
    Public Sub ACancelledCalculationLeavesTheTableStale()
        Ui.NewProject()
        ' The 40 × 30 = 1200 combinations give a long calculation for the cancel to interrupt.
        Ui.AddAttribute("A", "Vollständig", Enumerable.Range(1, 40).Select(Function(i) "a" & i).ToArray())
        Ui.AddAttribute("B", "Vollständig", Enumerable.Range(1, 30).Select(Function(i) "b" & i).ToArray())
        ' The cancel label is pressed while the calculation runs.
        Ui.Run(Sub()
                   ' BeginInvoke only queues the cancel click, so it runs on the UI thread after
                   ' the generate click has started, when the calculation lets queued messages
                   ' through.
                   Ui.Main.BeginInvoke(New MethodInvoker(Sub() Ui.Item(Of ToolStripItem)("ToolStripDropDownButtonCancel").PerformClick()))
                   Ui.Item(Of ToolStripItem)("ToolStripButtonGenerateTable").PerformClick()
               End Sub)
        Assert.Equal({"Berechnung wurde abgebrochen", "Nicht aktuell", "Abbrechen"}, {"toolStripStatusLabelStatus", "ToolStripLabelRefreshNeeded", "ToolStripDropDownButtonCancel"}.Select(AddressOf Ui.Text).ToArray())
        ' The cancel label keeps its text but is hidden again.
        Assert.False(Ui.OnUi(Function() Ui.Item(Of ToolStripItem)("ToolStripDropDownButtonCancel").Visible))
    End Sub

    <Fact>
    Public Sub AnIncompleteActionLineIsReportedAndTheTableStaysStale()
        Ui.NewProject()
        Ui.AddAttribute("A", "Vollständig", "a1", "a2")
        ' The new action has no lines filled in, so the calculation stops with an error message
        ' instead of a table.
        Ui.Press("toolStripButtonRuleAdd")
        Dim seen = Ui.Calculate(Ui.MsgBoxAnswer("OK"))
        Assert.StartsWith("Fehler bei der Berechnung:", seen(0))
        Assert.Equal("Nicht aktuell", Ui.Text("ToolStripLabelRefreshNeeded"))
    End Sub

    <Fact>
    Public Sub FilterBlocksNarrowTheTableAndResetRestoresIt()
        Ui.NewProject()
        Ui.AddAttribute("A", "Vollständig", "a1", "a2", "a3")
        Ui.AddAttribute("B", "Vollständig", "b1", "b2")
        Ui.Calculate()

        ' Filter blocks are found by their column index, after waiting until the result panel has
        ' created them.
        Dim block = Ui.FilterBlock(1)
        Ui.Run(Sub() block.Button2.PerformClick())
        ' Of the six rows, the first block's button leaves two, and then the second block's button
        ' leaves one.
        Assert.Equal("2", Ui.Text("ToolStripStatusLabelCntFiltered"))
        Assert.Equal(2, Ui.OnUi(Function() Ui.Item(Of DataGridView)("dataGridViewResult").RowCount))
        Dim other = Ui.FilterBlock(4)
        Ui.Run(Sub() other.Button3.PerformClick())
        Assert.Equal("1", Ui.Text("ToolStripStatusLabelCntFiltered"))
        ' Turning the filter into an action becomes possible once a filter narrows the table.
        Assert.True(Ui.OnUi(Function() Ui.Item(Of ToolStripItem)("ToolStripButtonFilter2Rule").Enabled))

        Ui.Press("ToolStripButtonFilterReset")
        Assert.Equal("6", Ui.Text("ToolStripStatusLabelCntFiltered"))
        Assert.Equal(6, Ui.OnUi(Function() Ui.Item(Of DataGridView)("dataGridViewResult").RowCount))
        Assert.Equal(0, Ui.OnUi(Function() block.value))
    End Sub

    <Fact>
    Public Sub ActiveFilterBecomesANewActionAndTheTableIsComputedAgain()
        Ui.NewProject()
        Ui.AddAttribute("A", "Vollständig", "a1", "a2")
        Ui.AddAttribute("B", "Vollständig", "b1", "b2")
        Ui.Calculate()
        Dim block = Ui.FilterBlock(2)
        Ui.Run(Sub() block.Button2.PerformClick())
        Dim other = Ui.FilterBlock(3)
        Ui.Run(Sub() other.Button3.PerformClick())

        ' The two filter settings become the lines of a new action named Aktion 1, joined by UND.
        Ui.Press("ToolStripButtonFilter2Rule")
        Assert.Equal(1, giNumberOfRules)
        Assert.Equal("Aktion 1", GcRules(0).RuleName)
        Assert.Equal({"A = a2 UND", "B <> b1"}, Ui.TreeTexts(0, 1, 0))
        ' Rows run a1b1, a1b2, a2b1, a2b2; only the fourth meets A = a2 and B <> b1, and the table
        ' was computed again, so it is current.
        Assert.Equal({"", "", "", "1"}, Ui.ResultRows().Select(Function(r) r("R0")).ToArray())
        Assert.Equal("Aktuell", Ui.Text("ToolStripLabelRefreshNeeded"))
    End Sub

    <Fact>
    Public Sub LargeTablesArePagedBy1000Rows()
        Ui.NewProject()
        ' 13 x 77 = 1001 rows: the second page holds the last row alone.
        Ui.AddAttribute("A", "Vollständig", Enumerable.Range(1, 13).Select(Function(i) "a" & i).ToArray())
        Ui.AddAttribute("B", "Vollständig", Enumerable.Range(1, 77).Select(Function(i) "b" & i).ToArray())
        Ui.Calculate()
        Assert.Equal("1 - 1000", Ui.Text("ToolStripLabelRange"))
        Assert.Equal(1000, Ui.OnUi(Function() Ui.Item(Of DataGridView)("dataGridViewResult").RowCount))

        Ui.Press("ToolStripButtonNext1000")
        Assert.Equal("1001 - 1001", Ui.Text("ToolStripLabelRange"))
        Assert.Equal(1, Ui.OnUi(Function() Ui.Item(Of DataGridView)("dataGridViewResult").RowCount))
        ' The one row on page two has 1001 in its first cell, the position of the last row.
        Assert.Equal("1001", Ui.OnUi(Function() Ui.Item(Of DataGridView)("dataGridViewResult")(0, 0).Value.ToString))

        Ui.Press("ToolStripButtonLast1000")
        Assert.Equal("1 - 1000", Ui.Text("ToolStripLabelRange"))
    End Sub
End Class
