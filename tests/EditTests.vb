''' <summary>Editing a project: attributes, values, actions and their lines, comments, undo/redo, the tree.</summary>
<Collection("ONE")>
Public Class EditTests

    ''' <summary>
    ''' Looks the grid up again by its control name on every call, through Ui.Item, so the delegates
    ''' below can reach any of the main form's grids.
    ''' </summary>
    Private Shared Function Grid(name As String) As DataGridView
        Return Ui.Item(Of DataGridView)(name)
    End Function

    ''' <summary>
    ''' Makes column 0 of the given row the current cell; the toolbar buttons pressed afterwards act
    ''' on that row, as the delete, move and rule tests rely on.
    ''' </summary>
    Private Shared Sub SelectRow(gridName As String, row As Integer)
        Ui.Run(Sub() Grid(gridName).CurrentCell = Grid(gridName)(0, row))
    End Sub

    ''' <summary>Types another text into the cell editor that is still open and leaves the cell.</summary>
    Private Shared Sub Retype(gridName As String, value As String)
        Ui.Run(Sub()
                   ' Used after Ui.EditCell typed a name the program refused and left the editor
                   ' open: the new text goes into that editor and EndEdit commits it, so the
                   ' second try passes through the same checks as the first.
                   Grid(gridName).EditingControl.Text = value
                   Grid(gridName).EndEdit()
               End Sub)
    End Sub

    <Fact>
    Public Sub AttributeAndValueEditsFollowIntoActionLinesAndTree()
        Ui.NewProject()
        Ui.AddAttribute("Farbe", "Vollständig", "rot", "grün")
        Ui.AddAttribute("Stift", "Vollständig", "rot")
        Ui.AddAction("Markiere", {"", "Farbe", "=", "rot", "", ""})
        Ui.AddAction("Markiere", {"", "Stift", "=", "rot", "", ""})

        ' Ui.EditCell takes grid, column, row and text. In the attributes grid column 0 is the
        ' name, 1 the relevance and 2 the information, so these three edits change one attribute,
        ' and typing Zufällig into the relevance column stores RelevanceID 2.
        Ui.EditCell("DataGridViewAttributes", 0, 0, "Colour")
        Ui.EditCell("DataGridViewAttributes", 1, 0, "Zufällig")
        Ui.EditCell("DataGridViewAttributes", 2, 0, "Hinweis")
        ' The values grid shows the values of the current attribute row, here the renamed Colour,
        ' so row 0 is rot.
        Ui.EditCell("DataGridViewValues", 0, 0, "red")
        Assert.Equal({"Colour", "2", "Hinweis"}, {gcAttributes(0).AttributeName, gcAttributes(0).RelevanceID.ToString, gcAttributes(0).Information})
        Assert.Equal({"Colour", "red"}, {GcRules(0)(0).AttributeName, GcRules(0)(0).ValueName})
        ' TreeTexts follows node indexes from the root: (0, 0) lists the attributes, (0, 0, i) the
        ' values of attribute i and (0, 1, i) the lines of action i, so both renames show in the
        ' tree and in the action line text.
        Assert.Equal({"Colour", "Stift"}, Ui.TreeTexts(0, 0))
        Assert.Equal({"red", "grün"}, Ui.TreeTexts(0, 0, 0))
        Assert.Equal({"Colour = red"}, Ui.TreeTexts(0, 1, 0))
        ' The value of the same name in the other attribute keeps its lines.
        Assert.Equal({"Stift = rot"}, Ui.TreeTexts(0, 1, 1))
    End Sub

    <Fact>
    Public Sub DeletesAreRefusedWhileAnActionUsesTheAttributeOrValue()
        Ui.NewProject()
        Ui.AddAttribute("B", "Vollständig", "b1")
        Ui.AddAttribute("A", "Vollständig", "a1", "a2")
        Ui.AddAction("Markiere", {"", "A", "=", "a1", "", ""})
        ' The error form lists the actions that still use the attribute or value; the handler
        ' copies that list before closing the form with OK. The same answer serves both refused
        ' deletes below.
        Dim listed As String() = Nothing
        Dim showListed = Ui.FormAnswer(Of ONE.frmError)(Sub(f)
                                                             listed = f.ListBoxObjects.Items.Cast(Of String).ToArray()
                                                             f.btnOK.PerformClick()
                                                         End Sub)
        ' Row 1 is A, which Aktion 1 uses, so the delete is refused; the first text Press returns
        ' is that refusal.
        SelectRow("DataGridViewAttributes", 1)
        Assert.Equal("HINWEIS: Attribut kann nicht gelöscht werden.", Ui.Press("toolStripButtonDelAttribute", showListed)(0))
        Assert.Equal({"Aktion 1"}, listed)
        ' With A still current, values row 0 is a1, which the action line names, so this delete is
        ' refused too and both attributes remain.
        SelectRow("DataGridViewValues", 0)
        Assert.Equal("HINWEIS: Wert kann nicht gelöscht werden.", Ui.Press("toolStripButtonDelValue", showListed)(0))
        Assert.Equal(2, gcAttributes.Count)

        ' No action uses a2 or B, so both deletes go through without a dialog; A then moves to
        ' tree position 0 and grid row 0.
        SelectRow("DataGridViewValues", 1)
        Ui.Press("toolStripButtonDelValue")
        Assert.Equal({"a1"}, Ui.TreeTexts(0, 0, 1))
        SelectRow("DataGridViewAttributes", 0)
        Ui.Press("toolStripButtonDelAttribute")
        Assert.Equal({"A"}, Ui.TreeTexts(0, 0))
        Assert.Equal("A", Ui.Cell("DataGridViewAttributes", 0, 0))
    End Sub

    <Fact>
    Public Sub AttributesMoveWithWrapAroundAndSort()
        Ui.NewProject()
        For Each name In {"Beta", "Alpha", "Gamma"}
            Ui.AddAttribute(name, "Vollständig")
        Next
        ' Moving up from row 0 wraps Beta to the end: Beta, Alpha, Gamma becomes Alpha, Gamma,
        ' Beta. The selection follows Beta, so moving down from the last row wraps it back to the
        ' top.
        SelectRow("DataGridViewAttributes", 0)
        Ui.Press("ToolStripButtonAttrMoveUp")
        Assert.Equal({"Alpha", "Gamma", "Beta"}, Ui.TreeTexts(0, 0))
        Ui.Press("ToolStripButtonAttrMoveDown")
        Assert.Equal({"Beta", "Alpha", "Gamma"}, Ui.TreeTexts(0, 0))
        ' Sorting reorders gcAttributes itself, not only the grid and tree; Z-A then puts Gamma in
        ' row 0 of the grid as well.
        Ui.Press("ToolStripButtonAttrSortAZ")
        Assert.Equal({"Alpha", "Beta", "Gamma"}, gcAttributes.Select(Function(a) a.AttributeName).ToArray())
        Ui.Press("ToolStripButtonAttrSortZA")
        Assert.Equal({"Gamma", "Beta", "Alpha"}, Ui.TreeTexts(0, 0))
        Assert.Equal("Gamma", Ui.Cell("DataGridViewAttributes", 0, 0))
    End Sub

    <Fact>
    Public Sub TheLiteEditionRefusesASixthAction()
        Ui.NewProject()
        Ui.AddAttribute("A", "Vollständig", "a1")
        ' The attribute has a value, so adding an action gets past the checks shown in the actions
        ' test; five adds reach the Lite Edition limit.
        For i = 1 To 5
            Ui.Press("toolStripButtonRuleAdd")
        Next
        ' Adding and duplicating both stop at the sixth action with the same message, answered
        ' with OK, and GcRules keeps its five entries.
        Assert.Equal("In der Lite Edition können maximal 5 Aktionen verwendet werden", Ui.Press("toolStripButtonRuleAdd", Ui.MsgBoxAnswer("OK"))(0))
        Assert.Equal("In der Lite Edition können maximal 5 Aktionen verwendet werden", Ui.Press("toolStripButtonRuleDuplicate", Ui.MsgBoxAnswer("OK"))(0))
        Assert.Equal(5, GcRules.Count)
    End Sub

    ''' <summary>Clicks a cell of the values grid and types with the real keyboard of the display.</summary>
    Private Shared Sub UseKeyboard(row As Integer, ParamArray commands As String())
        ' Tab 1 holds the values grid; DoEvents lets the tab switch lay the grid out before its
        ' cell rectangle is read. A negative row stands for the grid's new row. The returned point
        ' is the cell's centre on screen, e.g. a cell at X 100 with width 81 gives 100 + 40 = 140.
        Dim p = Ui.OnUi(Function()
                            Ui.Item(Of TabControl)("tabControlDefinitions").SelectedIndex = 1
                            Application.DoEvents()
                            Dim g = Grid("DataGridViewValues")
                            Dim r = g.RectangleToScreen(g.GetCellDisplayRectangle(0, If(row < 0, g.NewRowIndex, row), False))
                            Return New Drawing.Point(r.X + r.Width \ 2, r.Y + r.Height \ 2)
                        End Function)
        ' xdotool first moves the pointer there and clicks, then runs each command, such as "type
        ' neu" or "key Return", as real input; each call is waited for and followed by 300 ms so
        ' the form can handle it before the next.
        For Each args In {$"mousemove {p.X} {p.Y} click 1"}.Concat(commands)
            Process.Start("xdotool", args).WaitForExit()
            Threading.Thread.Sleep(300)
        Next
        ' Lets the form handle the input still queued before the test reads its state.
        Ui.Run(Sub() Application.DoEvents())
    End Sub

    <Fact>
    Public Sub ValuesArePastedCopiedAndTypedWhileDuplicateAndEmptyNamesAreRefused()
        Ui.NewProject()
        Ui.AddAttribute("A", "Vollständig")
        ' The paste skips "X", which differs from x only in case, and the empty line, leaving two
        ' values.
        Ui.PasteValues("x", "y", "X", "")
        Assert.Equal({"x", "y"}, Ui.TreeTexts(0, 0, 0))
        Ui.Run(Sub() Clipboard.Clear())
        ' The clipboard is cleared first so the check sees only what the copy button put there:
        ' the value names joined by line breaks.
        Ui.Press("ToolStripButtonCopyValues")
        Assert.Equal("x" & Environment.NewLine & "y", Ui.OnUi(Function() Clipboard.GetText()))

        ' Renaming y to X is refused as a duplicate while the editor stays open; Retype then gives
        ' z, which reaches gcAttributes and the tree.
        Ui.EditCell("DataGridViewValues", 0, 1, "X")
        Assert.Equal("Wert ist bereits vorhanden.", Ui.Text("ToolStripLabelValueInfo"))
        Retype("DataGridViewValues", "z")
        Assert.Equal({"x", "z"}, gcAttributes(0).myValue.Select(Function(v) v.ValueName).ToArray())
        Assert.Equal({"x", "z"}, Ui.TreeTexts(0, 0, 0))
        ' An empty name is refused as well: the value keeps z and the cell shows z again.
        Ui.EditCell("DataGridViewValues", 0, 1, "")
        Assert.Equal({"x", "z", "z"}, {gcAttributes(0)(0).ValueName, gcAttributes(0)(1).ValueName, Ui.Cell("DataGridViewValues", 0, 1)})

        ' A name typed into the grid's new row becomes a value; a duplicate is refused there too.
        UseKeyboard(-1, "type neu", "key Return")
        Assert.Equal({"x", "z", "neu"}, Ui.TreeTexts(0, 0, 0))
        ' x typed into the new row is a duplicate: the message appears and the editor stays open,
        ' so Retype gives w, which is appended as the fourth value.
        UseKeyboard(-1, "type x", "key Return")
        Assert.Equal("Wert ist bereits vorhanden.", Ui.Text("ToolStripLabelValueInfo"))
        Retype("DataGridViewValues", "w")
        Assert.Equal({"x", "z", "neu", "w"}, gcAttributes(0).myValue.Select(Function(v) v.ValueName).ToArray())

        ' Esc cancels an edit and leaves edit mode, so the toolbar works again.
        UseKeyboard(0, "key F2", "type abc", "key Escape")
        Assert.Equal("x", gcAttributes(0)(0).ValueName)
        Assert.True(Ui.OnUi(Function() Ui.Item(Of ToolStrip)("ToolStripMainMenu").Enabled))
        Assert.False(gbEditMode)
    End Sub

    <Fact>
    Public Sub ActionsAreAddedDuplicatedRenamedAndDeleted()
        Ui.NewProject()
        ' Adding an action needs at least one attribute and at least one value; each missing step
        ' gives its own message and adds no action.
        Assert.Equal("Sie haben noch keine Attribute definiert.", Ui.Press("toolStripButtonRuleAdd", Ui.MsgBoxAnswer("OK"))(0))
        Ui.AddAttribute("A", "Vollständig")
        Assert.Equal("Sie haben noch keine Werte bei den Attributen hinterlegt.", Ui.Press("toolStripButtonRuleAdd", Ui.MsgBoxAnswer("OK"))(0))
        Ui.PasteValues("a1")
        ' Lösche is stored as Action 0; the duplicate gets the next free name, Aktion 2, the same
        ' Action and a copy of the line.
        Ui.AddAction("Lösche", {"", "A", "=", "a1", "", ""})
        Ui.Press("toolStripButtonRuleDuplicate")
        Assert.Equal({"Aktion 1", "Aktion 2"}, Ui.TreeTexts(0, 1))
        Assert.Equal({"0", "A = a1"}, {GcRules(1).Action.ToString, Ui.TreeTexts(0, 1, 1)(0)})

        ' In the rules grid column 0 is the name and 2 the information. "aktion 1" matches Aktion
        ' 1 except for case and is refused as not unique; the editor stays open for Retype.
        Ui.EditCell("dataGridViewRules", 0, 1, "aktion 1")
        Assert.Equal("Die Aktion benötigt einen eindeutigen Namen.", Ui.Text("toolStripLabeRuleInfo"))
        Retype("dataGridViewRules", "Prüfung")
        Ui.EditCell("dataGridViewRules", 2, 1, "Notiz")
        Assert.Equal({"Aktion 1", "Prüfung"}, Ui.TreeTexts(0, 1))
        Assert.Equal("Notiz", GcRules(1).Information)

        ' Deleting row 0 removes Aktion 1 from the tree and the grid, leaving Prüfung as the only
        ' row.
        SelectRow("dataGridViewRules", 0)
        Ui.Press("toolStripButtonRuleDelete")
        Assert.Equal({"Prüfung"}, Ui.TreeTexts(0, 1))
        Assert.Equal(1, Ui.OnUi(Function() Grid("dataGridViewRules").RowCount))
    End Sub

    <Fact>
    Public Sub ActionLinesGrowWithALinkAndAreCheckedForMissingFieldsAndBrackets()
        Ui.NewProject()
        Ui.AddAttribute("A", "Vollständig", "a1", "a2")
        Ui.AddAttribute("B", "Vollständig", "b1")
        ' The six fields fill the line's columns: opening bracket, attribute, operator, value,
        ' closing bracket, link. Because the link UND is set, a second, empty line is added at
        ' once and shows as NEU... in the tree.
        Ui.AddAction("Markiere", {"(", "A", "=", "a1", "", "UND"})
        Assert.Equal(2, Ui.OnUi(Function() Grid("dataGridViewRuleLines").RowCount))
        Assert.Equal({"(A = a1 UND", "NEU..."}, Ui.TreeTexts(0, 1, 0))
        ' Cell (1, 1) is the attribute of the new line; empty required fields are painted light
        ' yellow and the info label asks for them.
        Assert.Equal(Drawing.Color.LightYellow, Ui.OnUi(Function() Grid("dataGridViewRuleLines")(1, 1).Style.BackColor))
        Assert.StartsWith("Bitte gelb markierte Felder füllen", Ui.Text("ToolStripLabelRuleLinesInfo"))
        Assert.Equal({"", ")"}, Ui.OnUi(Function()
                                          Grid("dataGridViewRuleLines").CurrentCell = Grid("dataGridViewRuleLines")(4, 1)
                                          Return DirectCast(Grid("dataGridViewRuleLines")(4, 1), DataGridViewComboBoxCell).Items.Cast(Of String).ToArray()
                                      End Function))

        For Each c In {1, 2, 3}
            Ui.EditCell("dataGridViewRuleLines", c, 1, {"", "B", "<>", "b1"}(c))
        Next
        Ui.EditCell("dataGridViewRuleLines", 4, 1, ")")
        Assert.Equal("", Ui.Text("ToolStripLabelRuleLinesInfo"))
        Assert.Equal({"(A = a1 UND", "B <> b1)"}, Ui.TreeTexts(0, 1, 0))
        ' Removing the ")" again leaves a bracket open, which the info label now reports.
        Ui.EditCell("dataGridViewRuleLines", 4, 1, "")
        Assert.Equal("Bitte Klammersetzung vervollständigen", Ui.Text("ToolStripLabelRuleLinesInfo"))

        SelectRow("dataGridViewRuleLines", 1)
        Ui.Press("ToolStripButtonRuleLineDel")
        Assert.Equal({"(A = a1"}, Ui.TreeTexts(0, 1, 0))
        Assert.Equal("Sie benötigen pro Aktion mindestens eine Regel-Definitionszeile", Ui.Press("ToolStripButtonRuleLineDel", Ui.MsgBoxAnswer("OK"))(0))
        Ui.Press("ToolStripButtonRuleLineAdd")
        Assert.Equal(2, GcRules(0).NumberOfRuleLines)
    End Sub

    <Fact>
    Public Sub AnotherActionsLinesAreAddedAndActionsAreConsolidated()
        Ui.NewProject()
        Ui.AddAttribute("A", "Vollständig", "a1", "a2")
        Ui.AddAction("Markiere", {"", "A", "=", "a1", "", ""})
        Ui.AddAction("Markiere", {"", "A", "=", "a2", "", ""})
        SelectRow("dataGridViewRules", 0)
        ' With Aktion 1 selected, the first entry of the ODER menu appends the lines of Aktion 2
        ' in brackets, and the previous last line gets ODER.
        Ui.Press("ToolStripComboBoxRuleADD")
        Ui.Run(Sub() Ui.Item(Of ToolStripMenuItem)("ToolStripMenuItemADDOR").DropDownItems(0).PerformClick())
        Assert.Equal({"A = a1 ODER", "(A = a2)"}, Ui.TreeTexts(0, 1, 0))

        ' The handler makes three tries: OK with nothing checked, both actions checked under the
        ' taken name Aktion 2, then the free name Zusammen; the two refusals are the message boxes
        ' answered with OK.
        Dim seen = Ui.Press("btnConsolidate", Ui.FormAnswer(Of ONE.frmConsolidate)(Sub(f)
                                                                                       f.btnOK.PerformClick()
                                                                                       f.checkedListActions.SetItemChecked(0, True)
                                                                                       f.checkedListActions.SetItemChecked(1, True)
                                                                                       f.txtActionName.Text = "Aktion 2"
                                                                                       f.btnOK.PerformClick()
                                                                                       f.txtActionName.Text = "Zusammen"
                                                                                       f.btnOK.PerformClick()
                                                                                   End Sub), Ui.MsgBoxAnswer("OK"), Ui.MsgBoxAnswer("OK"))
        Assert.Equal({"Aktionen zusammenfassen", "Bitte wählen Sie mindestens eine Aktion aus.", "Die Aktion benötigt einen eindeutigen Namen."}, seen)
        ' The merged action is added as a third action. Each source action's lines are wrapped in
        ' one pair of brackets and joined by ODER: Aktion 1, "A = a1 ODER" and "(A = a2)", becomes
        ' "(A = a1 ODER" and "(A = a2)) ODER", and Aktion 2 becomes "(A = a2)".
        Assert.Equal({"Aktion 1", "Aktion 2", "Zusammen"}, Ui.TreeTexts(0, 1))
        Assert.Equal({"(A = a1 ODER", "(A = a2)) ODER", "(A = a2)"}, Ui.TreeTexts(0, 1, 2))
    End Sub

    <Fact>
    Public Sub CommentTextBecomesAttributeAndValueAndIsCutAndPasted()
        Ui.NewProject()
        Dim rtb = Ui.Item(Of RichTextBox)("rtbComments")
        Ui.Run(Sub() rtb.Text = "Farbe rot")
        ' The timestamp button puts a bracketed stamp and a space before the text and writes the
        ' result to gsComment.
        Ui.Press("ToolStripButtonAddTimestamp")
        Assert.Matches("^\[.+\] Farbe rot$", gsComment)

        Ui.Run(Sub() rtb.Select(rtb.Text.IndexOf("Farbe"), 5))
        ' The selected word becomes a new attribute; the selected rot then becomes a value through
        ' the first entry of the new-value drop-down, the only attribute Farbe.
        Ui.Press("ToolStripButtonSelNewAttribute")
        Ui.Run(Sub() rtb.Select(rtb.Text.IndexOf("rot"), 3))
        Ui.Run(Sub()
                   Ui.Item(Of ToolStripDropDownButton)("ToolStripButtonSelNewValue").ShowDropDown()
                   Ui.Item(Of ToolStripDropDownButton)("ToolStripButtonSelNewValue").DropDownItems(0).PerformClick()
               End Sub)
        Assert.Equal({"Farbe"}, Ui.TreeTexts(0, 0))
        Assert.Equal({"rot"}, Ui.TreeTexts(0, 0, 0))

        ' The right-click menu offers the same: the selection as a value of an attribute.
        Ui.Run(Sub() rtb.Select(rtb.Text.IndexOf("Farbe"), 5))
        ' OnMouseDown is protected, so reflection raises a right-button mouse-down on the text
        ' box; its context menu then offers an entry for Farbe that adds the selected word as a
        ' second value.
        Ui.Run(Sub() GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(rtb, {New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)}))
        Ui.Run(Sub() rtb.ContextMenu.MenuItems.Cast(Of MenuItem).First(Function(m) m.Text.StartsWith("-> Auswahl neuer Wert für Attribut 'Farbe'")).PerformClick())
        Assert.Equal({"rot", "Farbe"}, Ui.TreeTexts(0, 0, 0))

        ' Cut takes the still selected Farbe out of the comment; pasting at the end then gives
        ' "rotFarbe", since nothing stands between rot and the end.
        Ui.Press("AusschneidenToolStripButton")
        Assert.DoesNotContain("Farbe", gsComment)
        Ui.Run(Sub() rtb.Select(rtb.TextLength, 0))
        Ui.Press("EinfügenToolStripButton")
        Assert.Contains("rotFarbe", gsComment)
    End Sub

    <Fact>
    Public Sub UndoAndRedoRestoreAttributesActionsAndComments()
        Ui.NewProject()
        Ui.AddAttribute("A", "Vollständig", "a1")
        Ui.Press("toolStripButtonRuleAdd")
        ' Each press undoes one step: first the action, later the value a1, leaving A without
        ' values.
        Ui.Press("ToolStripButtonUndo")
        Assert.Equal(0, GcRules.Count)
        Ui.Press("ToolStripButtonRedo")
        Assert.Equal({"Aktion 1"}, Ui.TreeTexts(0, 1))
        Ui.Press("ToolStripButtonUndo")
        Ui.Press("ToolStripButtonUndo")
        Assert.Equal({"A"}, Ui.TreeTexts(0, 0))
        Assert.Empty(Ui.TreeTexts(0, 0, 0))
        ' The menu items share one undo history with the toolbar: the next undo restores the
        ' default name Attribut 1, the one after removes the attribute, and redo brings it back.
        Ui.Press("UndoToolStripMenuItem")
        Assert.Equal({"Attribut 1"}, Ui.TreeTexts(0, 0))
        Ui.Press("UndoToolStripMenuItem")
        Assert.Empty(Ui.TreeTexts(0, 0))
        Ui.Press("RedoToolStripMenuItem")
        Assert.Equal({"Attribut 1"}, Ui.TreeTexts(0, 0))

        ' Values and action lines go back too.
        Ui.PasteValues("v1", "v2")
        ' A paste of two values is a single undo step.
        Ui.Press("ToolStripButtonUndo")
        Assert.Empty(Ui.TreeTexts(0, 0, 0))
        Ui.PasteValues("v1")
        Ui.AddAction("Markiere", {"", "Attribut 1", "=", "v1", "", ""})
        ' Undo after AddAction clears only the value of the action line, the last field filled, so
        ' the line reads "Attribut 1 =" and ValueName is empty.
        Ui.Press("ToolStripButtonUndo")
        Assert.Equal({"Attribut 1 ="}, Ui.TreeTexts(0, 1, 0))
        Assert.Equal("", GcRules(0)(0).ValueName)

        Ui.Run(Sub() Ui.Item(Of RichTextBox)("rtbComments").Text = "alt")
        ' Undoing the timestamp brings back the text typed before it.
        Ui.Press("ToolStripButtonAddTimestamp")
        Ui.Press("ToolStripButtonUndo")
        Assert.Equal("alt", gsComment)

        ' A change is undone and redone in its own attribute while another one is selected.
        Ui.NewProject()
        Ui.AddAttribute("A", "Vollständig", "a1")
        Ui.AddAttribute("B", "Vollständig", "b1")
        ' The paste goes into A; with B selected, undo and redo still act on A, and B keeps b1.
        SelectRow("DataGridViewAttributes", 0)
        Ui.PasteValues("a2")
        SelectRow("DataGridViewAttributes", 1)
        Ui.Press("ToolStripButtonUndo")
        Ui.Press("ToolStripButtonRedo")
        Assert.Equal({"a1", "a2"}, Ui.TreeTexts(0, 0, 0))
        Assert.Equal({"b1"}, Ui.TreeTexts(0, 0, 1))

        ' An attribute brought back by redo has the values it had then, not those pasted since.
        Ui.EditCell("DataGridViewAttributes", 0, 0, "C")
        Ui.Press("ToolStripButtonUndo")
        Ui.PasteValues("a3")
        Ui.Press("ToolStripButtonRedo")
        Assert.Equal({"a1", "a2"}, gcAttributes(0).myValue.Select(Function(v) v.ValueName).ToArray())
    End Sub

    <Fact>
    Public Sub ChoosingATreeNodeSelectsItsTabAndRow()
        Ui.NewProject()
        Ui.AddAttribute("A", "Vollständig", "a1")
        Ui.AddAttribute("B", "Vollständig", "b1", "b2")
        Ui.AddAction("Markiere", {"", "B", "=", "b2", "", ""})
        Dim tree = Ui.Item(Of TreeView)("treeViewClasses")
        Dim tabs = Ui.Item(Of TabControl)("tabControlDefinitions")
        ' Nodes(0).Nodes(0).Nodes(1).Nodes(1) is root, attributes, B, b2: selecting it opens tab 1
        ' with attribute row 1 and value row 1 current.
        Ui.Run(Sub() tree.SelectedNode = tree.Nodes(0).Nodes(0).Nodes(1).Nodes(1))
        Assert.Equal({1, 1, 1}, Ui.OnUi(Function() {tabs.SelectedIndex, Grid("DataGridViewAttributes").CurrentCell.RowIndex, Grid("DataGridViewValues").CurrentCell.RowIndex}))
        ' An action node opens tab 2 with its rule row current; the root node opens tab 0.
        Ui.Run(Sub() tree.SelectedNode = tree.Nodes(0).Nodes(1).Nodes(0))
        Assert.Equal({2, 0}, Ui.OnUi(Function() {tabs.SelectedIndex, Grid("dataGridViewRules").CurrentCell.RowIndex}))
        Ui.Run(Sub() tree.SelectedNode = tree.Nodes(0))
        Assert.Equal(0, Ui.OnUi(Function() tabs.SelectedIndex))
    End Sub
End Class
