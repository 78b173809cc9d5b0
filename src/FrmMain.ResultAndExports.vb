' Builds and labels the result grid from the working SQLite database, exports the same result as
' XML or XLSX, and resets or tracks the form's selection and undo state. Each part relies on the
' shared result query gsResultQuery and on one column order. That order is an ID column, then one
' 0/1 column per value of each attribute in gcAttributes order, then one per rule in GcRules, then
' a final column for combinations without an action. FillDatagridViewResult labels grid columns by
' walking that order, and both exports walk it again to write headers or to pick entries for cells
' holding 1. The gbReset, gbEditMode and _bTreeviewSelect flags stop the RowEnter handlers from
' overwriting the selection while grids are rebuilt or driven from the tree. Under text
' comparison, the = and <> tests on strings here ignore case.
Option Compare Text

Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SQLite
Imports System.Xml
Imports OfficeOpenXml
Imports OfficeOpenXml.Style
Imports System.IO

Imports System.Environment

Partial Public Class FrmMain
    Inherits Form

#Region "Methoden"

#Region "Ergebnistabelle füllen"

    ''' <summary>
    ''' Füllt die Ergebnistabelle - holt sich die Daten über Globals.gsResultQuery aus der Datenbank
    ''' </summary>
    Public Sub FillDatagridViewResult(Optional bLoadFromDatabase As Boolean = False)
        'adapter für datagrid
        Dim gridadapter As New SQLiteDataAdapter
        'datatable
        Dim datatable As New DataTable
        'command variable
        Dim command As SQLiteCommand
        'sql
        Dim sSQL As String = ""
        'counter
        Dim i As Integer
        Dim j As Integer
        Dim iCnt As Integer

        'ResultQuery auf Paging prüfen...
        If giPageMax > 1000 Then
            'es liegen mehr als 1000 Result Rows vor, also paging verwenden
            ToolStripLabelRange.Text = giPageStart.ToString & " - " & (giPageStart - 1 + giPageEnd).ToString

            ' The navigation buttons and range label are shown only when giPageMax exceeds 1000.
            ' Otherwise the whole query is loaded at once and they are hidden again.
            ToolStripButtonLast1000.Visible = True
            ToolStripButtonNext1000.Visible = True
            ToolStripLabelRange.Visible = True

            ' SQLite's LIMIT offset,count takes a zero-based offset, so the one-based giPageStart
            ' is reduced by one. With giPageStart = 1001 and giPageEnd = 1000 the query reads
            ' LIMIT 1000,1000 and the label shows 1001 - 2000. giPageEnd works as the page size,
            ' not as an end row.
            sSQL = gsResultQuery & " LIMIT " & (giPageStart - 1).ToString & "," & giPageEnd.ToString
        Else
            sSQL = gsResultQuery
            ToolStripButtonLast1000.Visible = False
            ToolStripButtonNext1000.Visible = False
            ToolStripLabelRange.Visible = False
        End If

        'SQL command fertigstellen
        command = New SQLiteCommand(sSQL, ConnectionWork)

        'adapter füllen
        gridadapter.SelectCommand = command
        ' A fresh DataTable is filled on each call, so assigning it as DataSource replaces the
        ' previous rows and can regenerate the columns, which the header pass below then has to
        ' label again.
        gridadapter.Fill(datatable)

        dataGridViewResult.DataSource = datatable

        'header text änderung durchführen...

        'nur wenn navigation durch tabs
        ' Also when the grid made its columns anew for the new data source: Mono does so every time,
        ' which drops the tags that the header painting reads.
        If bLoadFromDatabase OrElse dataGridViewResult.Columns(dataGridViewResult.ColumnCount - 1).Tag Is Nothing Then

            'methode 2 - iCnt für count, i für attribut, j für attribwert durchlaufen
            iCnt = 0
            ' iColor starts at 1 and is raised before the test, so the first attribute gets white
            ' headers, the second light gray, and so on alternating. All value columns of one
            ' attribute share the colour held in _headerCellBackground.
            Dim iColor As Single = 1
            For i = 0 To giNumberOfAttributes - 1 'attribute
                iColor += 1

                'farbliche trennungen
                If iColor Mod 2 = 0 Then
                    _headerCellBackground = Color.White
                Else
                    _headerCellBackground = Color.LightGray
                End If


                ' iCnt is raised before use so that column 0 stays the ID column and values fill
                ' columns 1 onward in attribute order. Example: with 3 values on attribute 0, the
                ' first value of attribute 1 lands in column 4 with tag A1|V0|E3, E being the
                ' zero-based position across all values.
                For j = 0 To gcAttributes(i).NumberOfValues - 1 'werte
                    iCnt += 1

                    'werte
                    dataGridViewResult.Columns.Item(iCnt).Width = 24
                    dataGridViewResult.Columns.Item(iCnt).HeaderText = gcAttributes(i).Item(j).ValueName
                    ' The tag holds attribute index, value index and running value index, and is
                    ' what the header painting reads back. A missing tag on the last column is
                    ' what makes this pass run again without bLoadFromDatabase.
                    dataGridViewResult.Columns.Item(iCnt).Tag = "A" & i.ToString & "|V" & j.ToString & "|E" & (iCnt - 1).ToString
                    dataGridViewResult.Columns.Item(iCnt).ToolTipText = gcAttributes(i).Item(j).Information

                    dataGridViewResult.Columns.Item(iCnt).DefaultCellStyle.BackColor = _headerCellBackground
                    dataGridViewResult.Columns.Item(iCnt).HeaderCell.Style.BackColor = _headerCellBackground

                    dataGridViewResult.Columns.Item(iCnt).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                Next
            Next

            'style auf die erste Spalte der Ergebnistabelle setzen...
            dataGridViewResult.Columns.Item(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            dataGridViewResult.Columns.Item(0).DefaultCellStyle.ForeColor = Color.White

            'Selektionsfarbe von Zeilen skalieren
            dataGridViewResult.RowsDefaultCellStyle.SelectionBackColor = Color.FromArgb(173, 214, 255)

            'rules
            If giNumberOfRules > 0 Then
                ' Rule columns follow right after the last value column, tagged R plus the rule
                ' index and coloured yellow. The query is expected to return exactly one column
                ' per rule after the value columns so these indexes line up.
                For i = 0 To giNumberOfRules - 1
                    iCnt += 1

                    dataGridViewResult.Columns.Item(iCnt).Width = 24
                    dataGridViewResult.Columns.Item(iCnt).HeaderText = GcRules.Item(i).RuleName
                    dataGridViewResult.Columns.Item(iCnt).Tag = "R" & i.ToString
                    dataGridViewResult.Columns.Item(iCnt).ToolTipText = ""


                    dataGridViewResult.Columns.Item(iCnt).DefaultCellStyle.BackColor = Color.Yellow
                    dataGridViewResult.Columns.Item(iCnt).HeaderCell.Style.BackColor = Color.Yellow

                    dataGridViewResult.Columns.Item(iCnt).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                Next
            End If

            ' The last column holds combinations that match no rule, and its MARK tag sets it
            ' apart from value and rule tags. Example: two attributes with 3 and 2 values plus 4
            ' rules put it at column 1 + 5 + 4 = 10.
            iCnt += 1
            dataGridViewResult.Columns.Item(iCnt).Width = 24
            dataGridViewResult.Columns.Item(iCnt).HeaderText = "UNDEFINIERT"
            dataGridViewResult.Columns.Item(iCnt).Tag = "MARK"
            dataGridViewResult.Columns.Item(iCnt).ToolTipText = "Kombinationen ohne dazugehörige Aktionen"

            dataGridViewResult.Columns.Item(iCnt).DefaultCellStyle.BackColor = Color.Orange
            dataGridViewResult.Columns.Item(iCnt).HeaderCell.Style.BackColor = Color.Orange

            dataGridViewResult.Columns.Item(iCnt).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            'erste spalte center 
            dataGridViewResult.Columns.Item(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            dataGridViewResult.Columns.Item(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dataGridViewResult.Columns.Item(0).DefaultCellStyle.BackColor = Color.LightSteelBlue
            dataGridViewResult.Columns.Item(0).HeaderCell.Style.BackColor = Color.LightSteelBlue

            ' Column 0 is made wider than the 24-pixel marker columns because it shows the
            ' combination ID rather than a 0 or 1.
            dataGridViewResult.Columns.Item(0).Width = 60
        End If


    End Sub

    Private Sub ToolStripButtonGenerateTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonGenerateTable.Click, klassenUndValueeLöschenToolStripMenuItem.Click

        If Not gbEditMode Then
            ' Table generation is blocked while an attribute, value or rule is being edited. The
            ' same handler also serves the menu entry named in its Handles clause.
            generatetable()
        End If
    End Sub

    ''' <summary>
    ''' Insert Statement erstellen
    ''' </summary>
    ''' <param name="tablename"></param>
    ''' <returns></returns>
    Private Function SQL_Build_INSERT(ByVal tablename As String) As String
        Dim sSQL As String = ""
        Dim i As Integer

        ' The table name goes into the statement unquoted, while each field name below is wrapped
        ' in backticks, which SQLite accepts as identifier quotes.
        sSQL = String.Format("INSERT INTO {0} (", tablename)

        'fields
        For i = 0 To listFields.Count - 1
            If i = 0 Then
                sSQL &= String.Format("`{0}`", listFields.Item(i))
            Else
                sSQL &= String.Format(", `{0}`", listFields.Item(i))
            End If
        Next

        sSQL &= ") VALUES ("

        'values (hochkommas maskieren)
        For i = 0 To listValues.Count - 1
            ' Every value is written as a string literal with single quotes doubled, so O'Neil
            ' becomes 'O''Neil'. Values pair with fields by position, so listValues must hold the
            ' same number of entries in the same order as listFields.
            If i = 0 Then
                sSQL &= String.Format("'{0}'", Replace(listValues.Item(i), "'", "''"))
            Else
                sSQL &= String.Format(", '{0}'", Replace(listValues.Item(i), "'", "''"))
            End If
        Next

        sSQL &= ")"

        Return sSQL
    End Function

#End Region

    ''' <summary>
    ''' Flag setzen ob filter geändert wurde.Keine weitere Verarbeitung,
    ''' nur undefinierter Status, Buttonanpassungen etc...
    ''' </summary>
    ''' <param name="value"></param>
    Public Sub ResultIsUpToDate(value As Boolean)
        ' Switching to not current always marks the project as modified, even when the flag was
        ' already false. Switching to current never clears gbProjectModified.
        If Not value Then
            gbProjectModified = True
        End If

        ' The status label and export controls change only when the state actually flips, so
        ' repeated calls with the same value change nothing beyond the modified flag. Exports stay
        ' disabled while the result is stale, since they read gsResultQuery directly.
        If value <> gbResultIsUpToDate Then
            If value Then
                'aktuell 
                gbResultIsUpToDate = True

                ToolStripLabelRefreshNeeded.Text = "Aktuell"
                ToolStripLabelRefreshNeeded.ForeColor = Color.Black

                ToolStripMenuItemExport.Enabled = True
                toolStripComboBoxExport.Enabled = True
            Else
                'nicht aktuell
                gbResultIsUpToDate = False

                ToolStripLabelRefreshNeeded.Text = "Nicht aktuell"
                ToolStripLabelRefreshNeeded.ForeColor = Color.DarkRed

                ToolStripMenuItemExport.Enabled = False
                toolStripComboBoxExport.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Alle daten komplett zurücksetzen
    ''' </summary>
    Public Sub resetAll()
        ' gbReset stays true for the whole reset so that the attribute and rule RowEnter handlers
        ' ignore row changes caused by clearing their grids. It must be set back to false at the
        ' end, or those handlers stay inert.
        gbReset = True


        gcAttributes.Clear()
        GcRules.Clear()
        giNumberOfAttributes = 0
        giNumberOfCombinations = 0
        giNumberOfValues = 0
        giNumberOfRules = 0
        giSelectedAttributeID = -1
        gsSelectedAttributeName = ""
        giSelectedRuleID = -1
        giSelectedValueID = -1
        ' These page values leave giPageMax at 1000, which is not above the paging threshold, so
        ' the next result load shows no paging controls.
        giPageStart = 1
        giPageEnd = 1000
        giPageMax = 1000
        gsResultQuery = ""

        gbProjectModified = False
        gbResultIsUpToDate = False

        setEditMode(False)

        tabControlDefinitions.SelectTab(0)
        rtbComments.Text = ""

        ToolStripButtonFilter2Rule.Enabled = False

        DataGridViewAttributes.Rows.Clear()
        DataGridViewValues.Rows.Clear()
        dataGridViewRules.Rows.Clear()
        dataGridViewRuleLines.Rows.Clear()

        ' The data source is detached first because a bound DataGridView does not allow
        ' Rows.Clear.
        dataGridViewResult.DataSource = Nothing
        dataGridViewResult.Rows.Clear()

        treeViewClasses.Nodes.Clear()

        SplitContainerResult.Visible = False

        'comboboxen der Filterblöcke auf Startstatus zurücksetzen...
        removeFilterBlocks()

        'Text und Style für FilterNeeded
        ToolStripLabelRefreshNeeded.ForeColor = Color.DarkRed
        ToolStripLabelRefreshNeeded.Text = "Nicht aktuell"


        ' Export is disabled directly here rather than through ResultIsUpToDate.
        ' gbResultIsUpToDate was already set to false above, so that method would see no change
        ' and leave the controls as they were.
        ToolStripMenuItemExport.Enabled = False
        toolStripComboBoxExport.Enabled = False

        toolStripStatusLabelStatus.Text = "Bereit"

        ToolStripStatusLabelCntAll.Text = "0"
        ToolStripStatusLabelCntFiltered.Text = "0"
        ToolStripStatusLabelCntUndef.Text = "0"
        ToolStripStatusLabelCntDef.Text = "0"

        ToolStripButtonLast1000.Visible = False
        ToolStripButtonNext1000.Visible = False
        ToolStripLabelRange.Visible = False


        'UNDO REDO listen löschen
        listUNDO.Clear()
        listREDO.Clear()

        ' The undo and redo history belongs to the discarded project, so both lists are emptied
        ' and their buttons switched off.
        disableUNDO()
        disableREDO()

        gbReset = False
    End Sub

    Private Sub DataGridViewValues_RowEnter(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewValues.RowEnter

        'prüfen ob attribut rowwert bezieht
        If giSelectedAttributeID = -1 Then
            ' Without a selected attribute there is no value list to index into, so the value
            ' selection is cleared.
            giSelectedValueID = -1
            Exit Sub
        End If

        'prüfen ob kein wert vorhanden (neue zeile)
        If e.RowIndex + 1 = DataGridViewValues.Rows.Count Then
            'neue zeile gewählt
            giSelectedValueID = -1
            Exit Sub
        End If

        'prüfen ob Attrib (attribut) in der map attributes aufgefunden werden kann
        If gcAttributes.Item(giSelectedAttributeID).NumberOfValues = 0 Then
            ' When the attribute has no values, any entered row has no value behind it, so the
            ' selection is cleared.
            giSelectedValueID = -1
            Exit Sub
        End If


        'index des Wertes des ausgewählten Attributes (in der value datagrid)
        giSelectedValueID = e.RowIndex

        ' The row index doubles as the value index inside the attribute, so the value grid must
        ' list values in the same order as gcAttributes holds them. The tree is then scrolled to
        ' that value.
        EnsureVisibleValue()
    End Sub

    Private Sub DataGridViewAttributes_RowEnter(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewAttributes.RowEnter
        ' Row changes fired during editing or during resetAll are ignored. The row index is used
        ' directly as the gcAttributes index, so the attribute grid must list attributes in
        ' collection order.
        If Not ((gbEditMode Or gbReset)) Then
            giSelectedAttributeID = e.RowIndex
            gsSelectedAttributeName = gcAttributes.Item(giSelectedAttributeID).AttributeName

            EnsureVisibleAttribute()

            ShowValues()
        End If
    End Sub

    Private Sub EnsureVisibleAttribute()
        ' Skipped while editing and while _bTreeviewSelect is set, so a selection that came from
        ' the tree does not scroll the tree again.
        If Not ((gbEditMode Or _bTreeviewSelect)) Then
            Dim oTmpNode As New TreeNode
            ' The tree holds attributes under the first child of the root node, in gcAttributes
            ' order, with their values as child nodes. The index paths here depend on that layout.
            treeViewClasses.Nodes(0).Nodes(0).Nodes(giSelectedAttributeID).EnsureVisible()

            ' Scrolling to the last value node after the attribute node brings as much of that
            ' attribute's value list into view as fits.
            If gcAttributes(giSelectedAttributeID).NumberOfValues > 0 Then
                treeViewClasses.Nodes(0).Nodes(0).Nodes(giSelectedAttributeID).Nodes(gcAttributes(giSelectedAttributeID).NumberOfValues - 1).EnsureVisible()
            End If



        End If
    End Sub

    Private Sub EnsureVisibleValue()
        If Not ((gbEditMode Or _bTreeviewSelect)) Then
            Dim oTmpNode As New TreeNode
            ' The attribute node is made visible before its value node. giSelectedValueID must be
            ' a valid child index here; the value RowEnter handler calls this only after assigning
            ' a real row index.
            treeViewClasses.Nodes(0).Nodes(0).Nodes(giSelectedAttributeID).EnsureVisible()
            treeViewClasses.Nodes(0).Nodes(0).Nodes(giSelectedAttributeID).Nodes(giSelectedValueID).EnsureVisible()
        End If
    End Sub

    Private Sub dataGridViewRules_RowEnter(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dataGridViewRules.RowEnter
        ' Besides edit mode and reset, a rule selection driven from the tree is also ignored here.
        If Not ((gbEditMode Or _bTreeviewSelect Or gbReset)) Then

            giSelectedRuleID = e.RowIndex
            gsSelectedRuleName = GcRules.Item(giSelectedRuleID).RuleName


            'methode 2 - zeilen in datagrid setzen

            ShowRuleLinesAndCheckRules(-1)


            ' Rule lines are shown first with -1 as argument, then the selected rule line is reset
            ' to the first line of the newly chosen rule.
            giSelectedRuleLineID = 0
        End If
    End Sub
#End Region
    Private Sub ToolStripMenuItemUpdateLicense_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItemUpdateLicense.Click
        Dim frmEnterLicense As New frmLicenseEnter

        ' The license dialog is modal and owned by this form, so the main window stays blocked
        ' until it closes.
        frmEnterLicense.ShowDialog(Me)
    End Sub

#Region "Export"

    ''' <summary>
    ''' Export der Kombinationen als XML-Datei
    ''' </summary>
    Private Sub exportXML()
        ' An enabled filter reset button is taken as the sign that a filter is active. The user is
        ' warned because the export reads gsResultQuery, which reflects that filter.
        If ToolStripButtonFilterReset.Enabled Then
            MsgBox("Der Export erfolgt unter Berücksichtigung des aktiven Filters." & vbCrLf & vbCrLf & "Deaktivieren Sie ggf. den Filter im Reiter 'Kombinationstabelle' (Funktion 'Filter zurücksetzen')", MsgBoxStyle.Information, "Aktiver Filter")
        End If

        Dim sFileName As String
        Dim saveFileDialog As New SaveFileDialog With {.Filter = "XML-Datei|*.xml", .Title = "Speichern unter...", .DefaultExt = "xml"}
        ' The dialog result is not checked. Cancelling leaves FileName empty, which the test below
        ' treats as no export.
        saveFileDialog.ShowDialog()

        'command variable
        Dim command As SQLiteCommand
        'counter
        Dim i As Integer
        Dim j As Integer
        Dim sID As String
        Dim reader As SQLiteDataReader

        If saveFileDialog.FileName <> "" Then
            sFileName = saveFileDialog.FileName

            'vorhandene datei löschen
            Try
                ' An existing file is deleted first so the writer starts from nothing. Any failure
                ' here is reported as the file being open and ends the export.
                If File.Exists(sFileName) Then
                    File.Delete(sFileName)
                End If
            Catch ex As Exception
                MsgBox("Die Datei '" & sFileName & "' ist bereits geöffnet.", MsgBoxStyle.Exclamation, "Datei kann nicht geschrieben werden")
                Exit Sub
            End Try

            Application.UseWaitCursor = True
            toolStripStatusLabelStatus.Text = "XML-Datei wird geschrieben..."

            Dim oFileInfo As New FileInfo(sFileName)
            Dim adapter As New SQLiteDataAdapter
            Dim dtExport As New DataTable
            Dim listFieldsXML As New List(Of Fields)
            Dim listRulesXML As New List(Of Rules)
            Dim sTimestamp As String = DateTime.Now.ToString("yyyy-MM-dd hh:mm:ss")
            Dim iCount As Integer = 0
            Dim sRuleInfo As String = ""
            Dim xmlSettings As New XmlWriterSettings
            xmlSettings.Indent = True

            'felder (attribut = wert) sammeln
            For i = 0 To gcAttributes.Count - 1
                ' listFieldsXML gets one entry per attribute value, in the same order as result
                ' columns 1 to N, so a column index maps to its attribute and value by position.
                For j = 0 To gcAttributes(i).NumberOfValues - 1
                    listFieldsXML.Add(New Fields With {.Attribute = gcAttributes(i).AttributeName, .Element = gcAttributes(i).Item(j).ValueName})
                Next
            Next

            'aktionen sammeln
            For i = 0 To GcRules.Count - 1
                ' Rule notes are wrapped in braces only when present, so an empty note stays empty
                ' in the combination output.
                If GcRules.Item(i).Information = "" Then
                    sRuleInfo = ""
                Else
                    sRuleInfo = "{" & GcRules.Item(i).Information & "}"
                End If
                listRulesXML.Add(New Rules With {.Rulename = GcRules.Item(i).RuleName, .Ruleinfo = sRuleInfo})
            Next
            ' A closing entry is appended so that the final result column, which marks
            ' combinations without an action, maps to a list entry just like the real rules.
            listRulesXML.Add(New Rules With {.Rulename = "Undefiniert", .Ruleinfo = "{Zu dieser Konstellation gibt es kein definiertes Ergebnis!}"})

            ' The Using block disposes the writer, which completes and closes the file when the
            ' block ends.
            Using writer As XmlWriter = XmlWriter.Create(sFileName, xmlSettings)
                writer.WriteStartDocument()
                writer.WriteStartElement("TORLEMEX_ONE_FILE")

                'attribute
                writer.WriteStartElement("Attribute")
                For Each oAttribute As ClassAttributes In gcAttributes
                    writer.WriteStartElement("Attribut")
                    writer.WriteElementString("Name", oAttribute.AttributeName)
                    writer.WriteElementString("Anmerkung", oAttribute.Information)
                    writer.WriteElementString("Relevanz", oAttribute.RelevanceID.ToString)
                    writer.WriteElementString("Anzahl_Werte", oAttribute.NumberOfValues.ToString)
                    writer.WriteStartElement("Werte")
                    For i = 0 To oAttribute.NumberOfValues - 1
                        writer.WriteStartElement("Wert")
                        writer.WriteElementString("Name", oAttribute.Item(i).ValueName)
                        writer.WriteElementString("Anmerkung", oAttribute.Item(i).Information)
                        writer.WriteEndElement()
                    Next
                    writer.WriteEndElement()
                    writer.WriteEndElement()
                Next
                writer.WriteEndElement()

                'regelwerk
                writer.WriteStartElement("Regelwerk_Aktionen")
                For Each oRule As ClassRules In GcRules
                    writer.WriteStartElement("Aktion")
                    writer.WriteElementString("Name", oRule.RuleName)
                    writer.WriteElementString("Anmerkung", oRule.Information)
                    writer.WriteElementString("Anzahl_Definitionen", oRule.NumberOfRuleLines.ToString)
                    writer.WriteStartElement("Definitionen")
                    For i = 0 To oRule.NumberOfRuleLines - 1
                        writer.WriteStartElement("Definition")
                        writer.WriteElementString("ID", (i + 1).ToString)
                        With oRule.Item(i)
                            ' Trim drops the trailing space when the line has no AND/OR operator.
                            ' Example: no open bracket, attribute Farbe, operator =, value rot,
                            ' bracket ) and no operator gives 'Farbe = rot)'.
                            writer.WriteElementString("Zeile_Inhalt", Trim(.OpenBracket & .AttributeName & " " & .CompareOP & " " & .ValueName & .ClosedBracket & " " & .AndOrOP))
                        End With
                        writer.WriteEndElement()
                    Next
                    writer.WriteEndElement()
                    writer.WriteEndElement()
                Next
                writer.WriteEndElement()

                'kombinationen
                writer.WriteStartElement("Kombinationen")
                command = New SQLiteCommand(ConnectionWork)
                ' In lite mode only the first 40 rows of the result query are read.
                If ONELicense.LiteMode Then
                    command.CommandText = gsResultQuery & " LIMIT 40"
                Else
                    command.CommandText = gsResultQuery
                End If
                reader = command.ExecuteReader()
                ' Column 0 of each row is the combination ID. The remaining columns are matched by
                ' position against listFieldsXML and listRulesXML, and only cells whose text is 1
                ' produce an entry.
                While reader.Read()
                    writer.WriteStartElement("Kombination")
                    sID = reader(0).ToString
                    writer.WriteElementString("ID", sID)
                    iCount += 1

                    'vorgaben
                    writer.WriteStartElement("Vorgaben")
                    For j = 1 To listFieldsXML.Count
                        If reader(j).ToString = "1" Then
                            writer.WriteStartElement("Vorgabe")
                            writer.WriteElementString("Definition", listFieldsXML(j - 1).Attribute & " = " & listFieldsXML(j - 1).Element)
                            writer.WriteEndElement()
                        End If
                    Next
                    writer.WriteEndElement()

                    'aktionen
                    writer.WriteStartElement("Aktionen")
                    ' Rule columns start right after the value columns. Example: with 5 values and
                    ' 2 rules, reader columns 6 and 7 map to rules 0 and 1, and column 8 maps to
                    ' the appended Undefiniert entry, because the loop also covers that extra list
                    ' item.
                    For j = listFieldsXML.Count + 1 To listFieldsXML.Count + listRulesXML.Count
                        If reader(j).ToString = "1" Then
                            writer.WriteStartElement("Aktion")
                            writer.WriteElementString("Name", listRulesXML(j - 1 - listFieldsXML.Count).Rulename)
                            writer.WriteElementString("Anmerkung", listRulesXML(j - 1 - listFieldsXML.Count).Ruleinfo)
                            writer.WriteEndElement()
                        End If
                    Next
                    writer.WriteEndElement()
                    writer.WriteEndElement()
                End While
                ' The reader is closed before the outer elements are ended and the writer is
                ' disposed.
                reader.Close()
                writer.WriteEndElement()
                writer.WriteEndElement()
                writer.WriteEndDocument()
            End Using

            Application.UseWaitCursor = False
            toolStripStatusLabelStatus.Text = "Bereit"

            ' The lite notice appears only when the filtered result had more than 40 rows, that
            ' is, when rows were actually left out.
            If ONELicense.LiteMode And giNumberOfFilteredCombinations > 40 Then
                MsgBox("Begrenzung der Lite Edition:" & NewLine & "Export ist auf die ersten 40 Kombinationen begrenzt.", MsgBoxStyle.Information, "XML-Datei wurde erstellt")
            Else
                MsgBox("Die XML-Datei wurde erfolgreich angelegt.", MsgBoxStyle.OkOnly, "XML-Datei wurde erstellt")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Export der Kombinationen als XLSX-Datei
    ''' </summary>
    Private Sub exportExcel()
        If ToolStripButtonFilterReset.Enabled Then
            MsgBox("Der Export erfolgt unter Berücksichtigung des aktiven Filters." & vbCrLf & vbCrLf & "Deaktivieren Sie ggf. den Filter im Reiter 'Kombinationstabelle' (Funktion 'Filter zurücksetzen')", MsgBoxStyle.Information, "Aktiver Filter")
        End If

        Dim sFileName As String
        Dim saveFileDialog As New SaveFileDialog With {.Filter = "XLSX-Datei|*.xlsx", .Title = "Speichern unter...", .DefaultExt = "xlsx"}
        saveFileDialog.ShowDialog()

        If saveFileDialog.FileName <> "" Then
            sFileName = saveFileDialog.FileName

            ' The extension is appended when missing. Because the check is done on the lowered
            ' name, a name ending in .XLSX is left as is.
            If Not sFileName.ToLower.EndsWith(".xlsx") Then
                sFileName &= ".xlsx"
            End If

            'vorhandene datei löschen
            Try
                If File.Exists(sFileName) Then
                    File.Delete(sFileName)
                End If
            Catch ex As Exception
                MsgBox("Die Datei '" & sFileName & "' ist bereits geöffnet.", MsgBoxStyle.Exclamation, "Datei kann nicht geschrieben werden")
                Exit Sub
            End Try

            Dim adapter As New SQLiteDataAdapter
            Dim oFileInfo As New FileInfo(sFileName)
            ' The package is bound to the target path and nothing is written until Save. Dispose
            ' is called on both the success path and the error path.
            Dim package As New ExcelPackage(oFileInfo)
            Dim dtExport As New DataTable
            Dim worksheet As ExcelWorksheet
            Dim gridadapter As New SQLiteDataAdapter
            Dim dtTemp As New DataTable
            Dim listHeader1 As New List(Of String)
            Dim listHeader2 As New List(Of String)
            Dim command As SQLiteCommand
            'counter
            Dim i As Integer = 0
            Dim j As Integer = 0
            Dim iCol As Integer = 0

            Application.UseWaitCursor = True

            Try
                toolStripStatusLabelStatus.Text = "XLSX-Datei wird aufbereitet..."

                command = New SQLiteCommand(ConnectionWork)
                ' Lite mode reads 40 rows and full mode at most 250000. All rows are loaded into
                ' dtExport at once, and the closing message reports when the filtered result was
                ' larger.
                If ONELicense.LiteMode Then
                    command.CommandText = gsResultQuery & " LIMIT 40"
                Else
                    command.CommandText = gsResultQuery & " LIMIT 250000"
                End If

                gridadapter.SelectCommand = command
                gridadapter.Fill(dtExport)

                worksheet = package.Workbook.Worksheets.Add("ONE")
                ' Data starts at A3 without a header row, leaving rows 1 and 2 for the two header
                ' lines. The ID column lands in column A and the 0/1 columns from B onward.
                worksheet.Cells("A3").LoadFromDataTable(dtExport, False)

                'kopfzeilen
                worksheet.Row(1).Style.TextRotation = 90
                ' Both header rows get vertical text and a height of 100 points so long names fit
                ' above the narrow 4-wide columns.
                worksheet.Row(1).Style.Font.Bold = True
                worksheet.Row(1).Height = 100
                worksheet.Row(2).Style.TextRotation = 90
                worksheet.Row(2).Style.Font.Bold = True
                worksheet.Row(2).Height = 100

                'attribute und werte
                iCol = 2
                ' iCol starts at 2 (column B) to match the data offset. Row 1 repeats the
                ' attribute name over each of its value columns, row 2 holds the value name, and
                ' notes become cell comments.
                For i = 0 To giNumberOfAttributes - 1
                    For j = 0 To gcAttributes(i).NumberOfValues - 1
                        worksheet.Cells(1, iCol).Value = gcAttributes(i).AttributeName
                        If gcAttributes(i).Information <> "" Then
                            worksheet.Cells(1, iCol).AddComment(gcAttributes(i).Information, "ONE")
                        End If

                        worksheet.Cells(2, iCol).Value = gcAttributes(i).Item(j).ValueName
                        If gcAttributes(i).Item(j).Information <> "" Then
                            worksheet.Cells(2, iCol).AddComment(gcAttributes(i).Item(j).Information, "ONE")
                        End If

                        worksheet.Column(iCol).Width = 4
                        worksheet.Column(iCol).Style.HorizontalAlignment = ExcelHorizontalAlignment.Center

                        'farbliche trennungen
                        If i Mod 2 = 0 Then
                            ' Attributes with even index (first, third, and so on) get a steel
                            ' blue fill over their whole columns while the others stay unfilled,
                            ' so neighbouring attributes stand apart.
                            worksheet.Column(iCol).Style.Fill.PatternType = ExcelFillStyle.Solid
                            worksheet.Column(iCol).Style.Fill.BackgroundColor.SetColor(Color.SteelBlue)
                        End If

                        iCol += 1
                    Next
                Next

                'rules
                For i = 0 To giNumberOfRules - 1
                    ' Rule columns carry their name only in row 2, and row 1 stays empty above
                    ' them.
                    worksheet.Cells(2, iCol).Value = GcRules.Item(i).RuleName
                    If GcRules.Item(i).Information <> "" Then
                        worksheet.Cells(2, iCol).AddComment(GcRules.Item(i).Information, "ONE")
                    End If

                    worksheet.Column(iCol).Width = 4
                    worksheet.Column(iCol).Style.HorizontalAlignment = ExcelHorizontalAlignment.Center
                    worksheet.Column(iCol).Style.Fill.PatternType = ExcelFillStyle.Solid
                    worksheet.Column(iCol).Style.Fill.BackgroundColor.SetColor(Color.Yellow)

                    iCol += 1
                Next

                'undefiniert
                worksheet.Cells(2, iCol).Value = "Undefiniert"
                worksheet.Column(iCol).Width = 4
                worksheet.Column(iCol).Style.HorizontalAlignment = ExcelHorizontalAlignment.Center
                worksheet.Column(iCol).Style.Fill.PatternType = ExcelFillStyle.Solid
                worksheet.Column(iCol).Style.Fill.BackgroundColor.SetColor(Color.Yellow)

                ' The autofilter covers header row 2 from column B to the last column.
                ' FreezePanes(3, 1) keeps rows 1 and 2 fixed while scrolling, with no frozen
                ' columns.
                worksheet.Cells(2, 2, 2, iCol).AutoFilter = True
                worksheet.View.FreezePanes(3, 1)

                toolStripStatusLabelStatus.Text = "Bitte noch einen Augenblick. XLSX-Datei wird abgespeichert...."
                ' DoEvents lets the status text repaint before Save, which runs on the UI thread
                ' and can take a while for large sheets.
                Application.DoEvents()

                package.Save()
            Catch ex As Exception
                ' Err.Description carries the message of the caught exception. The status text and
                ' wait cursor are restored before leaving.
                MsgBox(Err.Description, MsgBoxStyle.Exclamation, "Fehler")
                toolStripStatusLabelStatus.Text = "Bereit"
                Application.UseWaitCursor = False
                package.Dispose()
                Exit Sub
            End Try
            package.Dispose()

            toolStripStatusLabelStatus.Text = "Bereit"
            Application.UseWaitCursor = False

            ' Lite mode is checked first, so the 250000 message can appear only in full mode.
            If ONELicense.LiteMode And giNumberOfFilteredCombinations > 40 Then
                MsgBox("Begrenzung der Lite Edition:" & NewLine & "Export ist auf die ersten 40 Kombinationen begrenzt.", MsgBoxStyle.Information, "XLSX-Datei wurde erstellt")
            ElseIf giNumberOfFilteredCombinations > 250000 Then
                MsgBox("Es wurden die ersten 250.000 Kombinationen erfolgreich geschrieben." & NewLine & "Begrenzen Sie ggf. die Ausgabemenge über die Filterfunktion.", MsgBoxStyle.Information, "XLSX-Datei wurde erstellt")
            Else
                MsgBox("Die XLSX-Datei wurde erfolgreich angelegt.", MsgBoxStyle.Information, "XLSX-Datei wurde erstellt")
            End If
        End If
    End Sub

    Private Sub ToolStripMenuItemExportXLSX_Click(sender As Object, e As EventArgs)
        If Not gbEditMode Then
            exportExcel()
        End If
    End Sub

#End Region

#Region "Undo / Redo"

    ''' <summary>
    ''' Each enable and disable method switches the toolbar button and the menu entry together, so
    ''' both stay in step.
    ''' </summary>
    Public Sub enableUNDO()
        ToolStripButtonUndo.Enabled = True
        UndoToolStripMenuItem.Enabled = True
    End Sub

    Public Sub disableUNDO()
        ToolStripButtonUndo.Enabled = False
        UndoToolStripMenuItem.Enabled = False
    End Sub

    Public Sub enableREDO()
        ToolStripButtonRedo.Enabled = True
        RedoToolStripMenuItem.Enabled = True
    End Sub

    Public Sub disableREDO()
        ToolStripButtonRedo.Enabled = False
        RedoToolStripMenuItem.Enabled = False
    End Sub

    ''' <summary>
    ''' Letzten UNDO Eintrag verwerfen
    ''' </summary>
    Public Sub CancelUndoEntry()
        ' Removes the newest undo entry. The list must not be empty, since RemoveAt(-1) throws
        ' ArgumentOutOfRangeException. The undo controls are disabled once no entry is left.
        listUNDO.RemoveAt(listUNDO.Count - 1)

        If listUNDO.Count = 0 Then
            disableUNDO()
        End If
    End Sub

#End Region

End Class
