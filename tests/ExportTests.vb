Imports System.Xml.Linq
Imports OfficeOpenXml

''' <summary>Exports of a combination table computed in the program.</summary>
<Collection("ONE")>
Public Class ExportTests

    ''' <summary>A: a1, a2 and B: b1, b2 with "Aktion 1" marking A = a1: four rows, two of them undefined.</summary>
    Private Shared Sub SmallTable()
        ' Four combinations, numbered 1 to 4 as a1 b1, a1 b2, a2 b1, a2 b2, which the XML IDs and
        ' the second exported row bear out; Info is the action's information, and Calculate builds
        ' the table the exports read.
        Ui.NewProject()
        Ui.AddAttribute("A", "Vollständig", "a1", "a2")
        Ui.AddAttribute("B", "Vollständig", "b1", "b2")
        Ui.AddAction("Markiere", {"", "A", "=", "a1", "", ""})
        Ui.EditCell("dataGridViewRules", 2, 0, "Info")
        Ui.Calculate()
    End Sub

    <Fact>
    Public Sub XlsxHasHeaderRowsAndOneRowPerCombination()
        SmallTable()
        Dim file = Ui.NewFile("Tabelle.xlsx")
        ' The first answer goes to the save dialog, so the success message is the second text
        ' seen.
        Dim seen = Ui.Press("ToolStripMenuItemXLS", Ui.FileAnswer(file), Ui.MsgBoxAnswer("OK"))
        Assert.Equal("Die XLSX-Datei wurde erfolgreich angelegt.", seen(1))
        Using package As New ExcelPackage(New FileInfo(file))
            Dim sheet = package.Workbook.Worksheets("ONE")
            ' From column 2, row 1 repeats each attribute name above each of its values; row 2
            ' holds the values, then the action and Undefiniert, and the action's header cell
            ' carries its information as a cell comment.
            Assert.Equal({"A", "A", "B", "B"}, Enumerable.Range(2, 4).Select(Function(c) CStr(sheet.Cells(1, c).Value)).ToArray())
            Assert.Equal({"a1", "a2", "b1", "b2", "Aktion 1", "Undefiniert"}, Enumerable.Range(2, 6).Select(Function(c) CStr(sheet.Cells(2, c).Value)).ToArray())
            Assert.Equal("Info", sheet.Cells(2, 6).Comment.Text)
            ' Two header rows plus four combinations end at row 6. Row 3, combination a1 b1, has
            ' ID 1, a 1 under a1 and under b1, and a 1 under Aktion 1, since A = a1 holds.
            Assert.Equal(6, sheet.Dimension.End.Row)
            Assert.Equal({"1", "1", "", "1", "", "1", ""}, Enumerable.Range(1, 7).Select(Function(c) CStr(If(sheet.Cells(3, c).Value, ""))).ToArray())
        End Using
        ' Where EPPlus.dll is not beside the exe, the program loads it from its own resources.
        Dim resolve = GetType(ONE.FrmMain).GetMethod("Domaene_AssemblyResolve", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        ' The private handler is invoked by reflection on the main form with no sender and must
        ' return an assembly named EPPlus.
        Dim served = DirectCast(resolve.Invoke(Ui.Main, {Nothing, New ResolveEventArgs("EPPlus, Version=4.5.3.3")}), Reflection.Assembly)
        Assert.Equal("EPPlus", served.GetName().Name)
    End Sub

    <Fact>
    Public Sub XmlHoldsDefinitionsAndTheFilteredCombinations()
        SmallTable()
        ' The filter set here leaves combinations 1 and 3, both with B = b1; the export first
        ' shows a notice about the active filter, then asks for the file.
        Dim block = Ui.FilterBlock(3)
        Ui.Run(Sub() block.Button2.PerformClick())
        Dim file = Ui.NewFile("Tabelle.xml")
        Dim seen = Ui.Press("ToolStripMenuItem9", Ui.MsgBoxAnswer("OK"), Ui.FileAnswer(file), Ui.MsgBoxAnswer("OK"))
        Assert.StartsWith("Der Export erfolgt unter Berücksichtigung des aktiven Filters.", seen(0))
        Assert.Equal("Die XML-Datei wurde erfolgreich angelegt.", seen(2))
        Dim doc = XDocument.Load(file)
        ' The XML holds the attribute names, the action definitions line by line, and for each
        ' kept combination its ID, one Vorgabe per attribute value and its actions; combination 3,
        ' with a2, gets Undefiniert.
        Assert.Equal({"A", "B"}, doc.Root.Element("Attribute").Elements("Attribut").Select(Function(a) a.Element("Name").Value).ToArray())
        Assert.Equal("A = a1", doc.Root.Element("Regelwerk_Aktionen").Element("Aktion").Element("Definitionen").Element("Definition").Element("Zeile_Inhalt").Value)
        Dim rows = doc.Root.Element("Kombinationen").Elements("Kombination").ToArray()
        Assert.Equal({"1", "3"}, rows.Select(Function(r) r.Element("ID").Value).ToArray())
        Assert.Equal({"A = a1", "B = b1"}, rows(0).Element("Vorgaben").Elements("Vorgabe").Select(Function(v) v.Element("Definition").Value).ToArray())
        Assert.Equal({"Aktion 1"}, rows(0).Element("Aktionen").Elements("Aktion").Select(Function(a) a.Element("Name").Value).ToArray())
        Assert.Equal({"Undefiniert"}, rows(1).Element("Aktionen").Elements("Aktion").Select(Function(a) a.Element("Name").Value).ToArray())
    End Sub

    <Fact>
    Public Sub BugzillaCsvHasOneTestCasePerCombination()
        SmallTable()
        Dim file = Ui.NewFile("Testfaelle.csv")
        Dim seen = Ui.Press("BugzillaTestopiaGenerierenToolStripMenuItem",
                            Ui.FormAnswer(Of ONE.frmExportBugzilla)(Sub(f)
                                                                        ' The export form's file button takes the file
                                                                        ' answer; the product name holds a quote so the CSV
                                                                        ' quoting can be checked.
                                                                        f.btnFileSelect.PerformClick()
                                                                        f.txtProduct.Text = "Auto""mat"
                                                                        f.btnOK.PerformClick()
                                                                    End Sub),
                            Ui.FileAnswer(file), Ui.MsgBoxAnswer("OK"), Ui.MsgBoxAnswer("OK"))
        Assert.Equal("Datei mit den Testfällen wurde erstellt.", seen(3))
        Dim lines = IO.File.ReadAllLines(file)
        ' No header line, one line per combination. Quotes inside a field are doubled, the steps
        ' are an HTML list of attribute values, and the expected result names the action with its
        ' information in braces.
        Assert.Equal(4, lines.Length)
        Assert.StartsWith("""Auto""""mat"",,""TORLEMEX ONE - Ref.1""", lines(0))
        Assert.Contains("""<ol><li>A = a1</li><li>B = b1</li></ol>"",""<ol><li>Aktion 1 {Info}</li></ol>""", lines(0))
        Assert.Contains("<li>Undefiniert {", lines(2))
        Assert.EndsWith(",1,4", lines(3))
    End Sub

    <Fact>
    Public Sub ZetaXmlHasOneRowPerCombination()
        SmallTable()
        Dim file = Ui.NewFile("Zeta.xml")
        Ui.Press("ZetaTestfallManagerGenerierenToolStripMenuItem",
                 Ui.FormAnswer(Of ONE.frmExportZeta)(Sub(f)
                                                         f.btnFileSelect.PerformClick()
                                                         f.btnOK.PerformClick()
                                                     End Sub),
                 Ui.FileAnswer(file), Ui.MsgBoxAnswer("OK"), Ui.MsgBoxAnswer("OK"))
        ' Rows follow the combination order, so row 1 is combination 2, a1 b2; steps and expected
        ' results are HTML paragraphs with a <br> after each entry.
        Dim rows = XDocument.Load(file).Root.Elements("row").ToArray()
        Assert.Equal(4, rows.Length)
        Dim cols = rows(1).Elements("col").ToDictionary(Function(c) c.Attribute("name").Value, Function(c) c.Value)
        Assert.Equal("2", cols("TestCase_ID"))
        Assert.Equal("<p>A = a1<br>B = b2<br></p>", cols("TestVariant_TestStepsFullHtml").Trim())
        Assert.Equal("<p>Aktion 1 {Info}<br></p>", cols("TestVariant_ExpectedResultsFullHtml").Trim())
    End Sub

    <Fact>
    Public Sub TheLiteEditionCutsLongerExports()
        Ui.NewProject()
        ' 9 times 5 gives 45 combinations, more than either limit checked below.
        Ui.AddAttribute("A", "Vollständig", Enumerable.Range(1, 9).Select(Function(i) "a" & i).ToArray())
        Ui.AddAttribute("B", "Vollständig", Enumerable.Range(1, 5).Select(Function(i) "b" & i).ToArray())
        Ui.Calculate()
        Dim xml = Ui.NewFile("Lite.xml")
        ' The XML export stops at 40 combinations after a notice; the CSV export form writes only
        ' the first 10.
        Dim seen = Ui.Press("ToolStripMenuItemXML", Ui.FileAnswer(xml), Ui.MsgBoxAnswer("OK"))
        Assert.Equal("Begrenzung der Lite Edition:" & Environment.NewLine & "Export ist auf die ersten 40 Kombinationen begrenzt.", seen(1))
        Assert.Equal(40, XDocument.Load(xml).Root.Element("Kombinationen").Elements("Kombination").Count())
        Dim csv = Ui.NewFile("Lite.csv")
        seen = Ui.Press("TestToolStripMenuItemBugzilla",
                        Ui.FormAnswer(Of ONE.frmExportBugzilla)(Sub(f)
                                                                    f.btnFileSelect.PerformClick()
                                                                    f.btnOK.PerformClick()
                                                                End Sub),
                        Ui.FileAnswer(csv), Ui.MsgBoxAnswer("OK"), Ui.MsgBoxAnswer("OK"))
        Assert.Equal("In der Lite Edition werden nur die ersten 10 Kombinationen exportiert...", seen(2))
        Assert.Equal(10, IO.File.ReadAllLines(csv).Length)
    End Sub
End Class
