' Saves the project's attributes, values and rules to a working SQLite database and loads them
' back, and builds a new project from a CSV decision table. saveAllToDB rewrites every table
' inside one transaction and reports progress through bwSave unless it is called for a
' calculation. ReadOpenDatabase reverses the save and works out table names from the stored IDs.
' OpenONEFile and ImportET both close the current work connection, delete its file and pick an
' unused file name in the ONE folder under the temp path before they open a new connection. The
' globals gsDatabaseWork, gcAttributes, GcRules and the two counts are shared by all of these
' steps. Under Option Compare Text, every = and <> between strings in this file ignores case.
Option Compare Text

Imports System.ComponentModel
Imports System.IO
Imports System.Drawing.Printing
Imports System.Data.SQLite

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

#Region "Class level Variables"

    ''' <summary>
    ''' ImportET disables this item together with ToolStripMenuItemExport, because an imported
    ''' project has no current result yet.
    ''' </summary>
    Private WithEvents toolStripComboBoxExport As ToolStripMenuItem

#End Region

#Region "Speichervorgang"

    ''' <summary>
    ''' Rewrites the whole work database from gcAttributes and GcRules: each table is dropped and
    ''' created again, then filled row by row. There is one Attribute_i table per attribute and one
    ''' RuleLines_i table per rule. With forCalc True, the Settings table, the progress reports and
    ''' the vacuum are skipped, so only the model tables are refreshed. Any exception is rethrown
    ''' after the transaction is disposed, so a failed save never commits part of the data.
    ''' </summary>
    Private Sub saveAllToDB(Optional forCalc As Boolean = False)
        Dim command As New SQLiteCommand(ConnectionWork)

        Dim transaction As SQLiteTransaction = Nothing
        Dim i As Integer, k As Integer
        Try
            transaction = ConnectionWork.BeginTransaction()

            ' Settings holds one row per save; ReadOpenDatabase reads its flags as text and
            ' compares them with "1".
            If forCalc = False Then
                ' drop table if existing
                command.CommandText = "DROP TABLE IF EXISTS Settings"
                command.ExecuteNonQuery()

                ' create table
                command.CommandText = "CREATE TABLE Settings (Name VARCHAR(255), WindowMaximized VARCHAR(1), ResultExists INTEGER, ResultIsUpToDate INTEGER, Comment TEXT)"
                command.ExecuteNonQuery()

                ' insert new data
                command.CommandText = $"INSERT INTO Settings (Name, WindowMaximized, ResultExists, ResultIsUpToDate, Comment) values ('{Sql(gsFileNameUser)}','{CInt(WindowState = FormWindowState.Maximized) * (-1)}','{CInt(gsResultQuery <> "") * (-1)}','{CInt(gbResultIsUpToDate) * (-1)}','{Sql(gsComment)}')"
                ' VB's CInt(True) is -1, so multiplying by -1 writes 1 for True and 0 for False.
                ' ResultExists is 1 when gsResultQuery is not empty.
                command.ExecuteNonQuery()

                bwSave.ReportProgress(10)
            End If

            ' drop table if existing
            command.CommandText = "DROP TABLE IF EXISTS Attributes"
            ' The quoted numbers in the INSERTs below are stored as integers, because SQLite
            ' converts numeric text in INTEGER columns.
            command.ExecuteNonQuery()

            ' create table
            command.CommandText = "CREATE TABLE Attributes (ID integer, Name varchar(255) not null primary key, Relevance integer, Information varchar(255))"
            command.ExecuteNonQuery()

            If forCalc = False Then
                bwSave.ReportProgress(20)
            End If

            ' The ID column receives the list index i, and the values go into table Attribute_i.
            ' ReadOpenDatabase reads Attribute_{ID} in ID order, so both the attribute order and
            ' the value order survive a round trip.
            For i = 0 To giNumberOfAttributes - 1

                ' insert new data
                command.CommandText = $"INSERT INTO Attributes (ID, Name, Relevance, Information) values ('{i}','{Sql(gcAttributes(i).AttributeName)}','{gcAttributes(i).RelevanceID}','{Sql(gcAttributes(i).Information)}')"
                command.ExecuteNonQuery()

                ' drop table if existing
                command.CommandText = $"DROP TABLE IF EXISTS {"Attribute_" & i.ToString}"
                ' Dropping before creating allows repeated saves into the same file. Tables with
                ' an index above the current count are left in place, but no read reaches them,
                ' because reads follow the rows in Attributes and Rules.
                command.ExecuteNonQuery()

                ' create table
                command.CommandText = $"CREATE TABLE {"Attribute_" & i.ToString} (ID integer, Value varchar(255) not null primary key, Information varchar(255) )"
                command.ExecuteNonQuery()

                For k = 0 To gcAttributes(i).NumberOfValues - 1

                    ' insert new data
                    command.CommandText = $"INSERT INTO Attribute_{i} (ID,Value,Information) values ('{k}','{Sql(gcAttributes(i)(k).ValueName)}','{Sql(gcAttributes(i)(k).Information)}')"
                    command.ExecuteNonQuery()
                Next

            Next

            If forCalc = False Then
                bwSave.ReportProgress(50)
            End If

            ' drop table if existing
            command.CommandText = "DROP TABLE IF EXISTS Rules"
            command.ExecuteNonQuery()

            ' create table
            command.CommandText = $"CREATE TABLE Rules (RuleID integer, Name varchar(100) not null primary key, ActionID integer, Info varchar(255))"
            command.ExecuteNonQuery()

            Dim tmpRule As ClassRules

            ' RuleID is one-based while the table suffix is zero-based: rule 0 is stored with
            ' RuleID 1 and its lines in RuleLines_0. ReadOpenDatabase subtracts 1 to find the
            ' table.
            For i = 0 To giNumberOfRules - 1
                tmpRule = GcRules(i)

                ' insert new data
                command.CommandText = $"INSERT INTO Rules (RuleID,Name,ActionID,Info) values ('{i + 1}','{Sql(tmpRule.RuleName)}','{tmpRule.Action}','{Sql(tmpRule.Information)}')"
                command.ExecuteNonQuery()
                tmpRule = Nothing

                ' drop table if existing
                command.CommandText = $"DROP TABLE IF EXISTS RuleLines_{i.ToString}"
                command.ExecuteNonQuery()

                ' create table
                command.CommandText = $"CREATE TABLE RuleLines_{i.ToString} (ID integer, OpenBracket varchar(10), Attribut varchar(255), CompOP varchar(2), Value varchar(255), ClosedBracket varchar(10), AndOrOP varchar(3))"
                command.ExecuteNonQuery()

                Dim tmpRuleLine As ClassRuleLines
                ' Line IDs start at 1 and keep the order of the rule lines, which matters because
                ' the brackets and UND/ODER only make sense in sequence.
                For k = 0 To GcRules(i).NumberOfRuleLines - 1
                    tmpRuleLine = GcRules(i)(k)

                    ' insert new data
                    command.CommandText = $"INSERT INTO RuleLines_{i.ToString} (ID,OpenBracket,Attribut,CompOp,Value,ClosedBracket,AndOrOp) values ('{k + 1}','{tmpRuleLine.OpenBracket}','{Sql(tmpRuleLine.AttributeName)}','{tmpRuleLine.CompareOP}','{Sql(tmpRuleLine.ValueName)}','{tmpRuleLine.ClosedBracket}','{tmpRuleLine.AndOrOP}')"
                    command.ExecuteNonQuery()
                    tmpRuleLine = Nothing
                Next

            Next

            ' Only this commit makes the drops and inserts visible; until here the file still
            ' holds the previous save.
            transaction.Commit()



            transaction.Dispose()
            command.Dispose()

            ' VACUUM is run only after the commit, because SQLite refuses VACUUM inside an open
            ' transaction. It reclaims the pages freed by the dropped tables. It uses its own
            ' command, since the first one is already disposed.
            If forCalc = False Then

                Dim commandVacuum As New SQLiteCommand(ConnectionWork)

                'clean empty datapages
                bwSave.ReportProgress(80)
                commandVacuum.CommandText = "vacuum;"
                commandVacuum.ExecuteNonQuery()
                bwSave.ReportProgress(90)
                commandVacuum.Dispose()

            End If

        Catch ex As Exception
            ' Disposing the open transaction rolls it back. The error goes on to the worker's
            ' completed handler, which reports it, and the callers stop.
            transaction?.Dispose()
            Throw
        End Try


    End Sub

#End Region

#Region "ToolStrip"

    ''' <summary>
    ''' Ignored while gbEditMode is set. The wait cursor covers SaveOneFile(True), and DoEvents
    ''' afterwards lets the form repaint with the normal cursor.
    ''' </summary>
    Private Sub ToolStripButtonSaveAs_Click(sender As Object, e As EventArgs) Handles ToolStripButtonSaveAs.Click, speichernUnterToolStripMenuItem.Click
        If gbEditMode = False Then
            Application.UseWaitCursor = True
            SaveOneFile(True)
            Application.UseWaitCursor = False
            Application.DoEvents()

        End If
    End Sub

#End Region

#Region "Menu File"

    ''' <summary>
    ''' Same edit-mode guard as the other file commands; ImportET checks it again itself.
    ''' </summary>
    Private Sub KlassischeEntscheidungstabellecsvToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KlassischeEntscheidungstabellecsvToolStripMenuItem.Click
        If gbEditMode = False Then
            ImportET()
        End If
    End Sub

    ''' <summary>
    ''' The empty name makes OpenONEFile show its file dialog. The last argument keeps the question
    ''' about unsaved changes.
    ''' </summary>
    Private Sub ToolStripButtonProjectOpen_Click(sender As Object, e As EventArgs) Handles ToolStripButtonProjectOpen.Click, ToolStripMenuItemOpen.Click
        If gbEditMode = False Then
            OpenONEFile("", False, True)
        End If
    End Sub

#End Region

#Region "File"

    Sub BuildDatabase()

        Dim MyPath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)


    End Sub

    ''' <summary>
    ''' Builds a new project from a decision table in CSV format. Column 0 holds the labels, and the
    ''' other header columns are rule columns. A row whose first cell is "Bedingungen" or
    ''' "Conditions" starts the conditions, which become attributes with the values J and N. A row
    ''' whose first cell is "Aktionen" or "Actions" starts the actions, which become rules. Each X
    ''' in an action row turns that column's Y/N cells into one bracketed group of rule lines.
    ''' Validation failures show a message and leave the current project untouched, because the old
    ''' connection is closed only after every check has passed.
    ''' </summary>
    Sub ImportET()

        If gbEditMode = True Then Exit Sub

        Dim BaseFileName As String = ""
        Dim BaseFileFull As String = ""
        Dim FileReady As Boolean = False
        Dim i As Integer = 0
        ' The user is asked only when there are unsaved changes; any answer other than Yes ends
        ' the import.
        If gbProjectModified AndAlso MsgBox("Änderungen an dem aktuellen Projekt wurden noch nicht gespeichert." & Environment.NewLine &
                                            "Wollen Sie trotzdem ein anderes Projekt öffnen?", MsgBoxStyle.YesNo, "Rückfrage") <> MsgBoxResult.Yes Then Exit Sub

        If BaseFileFull = "" Then
            Dim dialogOpen As New OpenFileDialog With {
            .Filter = "CSV-Datei|*.csv",
            .Title = "Wählen Sie eine Entscheidundungstabelle im CSV-Format"
        }
            If dialogOpen.ShowDialog <> DialogResult.OK Then
                Exit Sub
            End If
            BaseFileFull = dialogOpen.FileName               ' full path incl. filename
            ' Mid is one-based, so for "report.csv" (length 10) position 7 is the dot, and Left(…,
            ' 6) leaves "report". A name without a three-letter extension is kept whole.
            BaseFileName = New FileInfo(dialogOpen.FileName).Name ' only filename
            ' remove extension
            If Mid(BaseFileName, BaseFileName.Length - 3, 1) = "." Then BaseFileName = Strings.Left(BaseFileName, BaseFileName.Length - 4)
        End If


        Try ' reading from CSV-File
            If IO.File.Exists(BaseFileFull) Then

                Dim ReadLine As IO.StreamReader
                Dim sRlText As String

                ' read from begin to end of file line by line
                ReadLine = New IO.StreamReader(BaseFileFull, System.Text.Encoding.Default)
                ' The header line is read first and stays in sRlText, so the loop below also
                ' stores it as row 0 of the table; the section search later relies on that row
                ' numbering.
                sRlText = ReadLine.ReadLine


                ' erste Zeile in String-Array wandeln
                Dim arrHeaderString As String() = sRlText.Split(",")

                ' Tabelle initialisieren
                Dim tblCsvFile As New DataTable

                Dim dtrRow As DataRow

                Dim a As Integer = 0    ' Zähler Zeile
                Dim k As Integer = 0    ' Zähler Spalte
                Dim l As Integer = 0    ' Zähler Bedingung
                Dim b As Integer = 0
                Dim bErr As Boolean = False
                Dim hop As Integer = 0
                Dim rol As Integer = 0
                Dim boz As Integer = 0

                Dim co As Integer = 0

                Dim anz_bed As Integer = 0

                Dim anz_akt As Integer = 0

                Dim tmpAttribute As ClassAttributes
                Dim tmpRule As ClassRules
                Dim tmpRuleLine As ClassRuleLines
                Dim lstAttributes As New List(Of ClassAttributes)
                Dim lstRules As New List(Of ClassRules)
                Dim lstRuleLines As New List(Of ClassRuleLines)
                Dim tmpClassValue As classValue = New classValue()
                Dim tmpClassValueN As classValue = New classValue()
                Dim FirstRuleline As Boolean = True

                ' Every imported attribute gets the values J and N in that order, and these are
                ' the value names the generated rule lines compare against.
                tmpClassValue.ValueName = "J"
                tmpClassValue.Information = ""

                tmpClassValueN.ValueName = "N"
                tmpClassValueN.Information = ""

                ' Spalten aufbauen
                For Each HeaderString In arrHeaderString
                    ' One column per comma field of the header, so the header fixes how many
                    ' fields each later line may have.
                    tblCsvFile.Columns.Add(New DataColumn())
                Next

                ' einzelne Zeilen durchgehen 
                While sRlText <> String.Empty

                    ' neue Zeile erzeugen
                    dtrRow = tblCsvFile.NewRow

                    ' Trennzeichen ","
                    dtrRow.ItemArray = sRlText.Split(",")

                    ' Zeile zur Tabelle hinzufügen
                    tblCsvFile.Rows.Add(dtrRow)

                    'nächste Zeile lesen
                    sRlText = ReadLine.ReadLine
                End While

                ' Reading stopped at the first empty line or at end of file, because ReadLine
                ' returns Nothing there and VB treats Nothing as equal to the empty string. A line
                ' with more fields than the header makes the ItemArray assignment throw, and the
                ' outer Catch reports the failure.
                ReadLine.Close()

                ' Tabelle untersuchen
                ' Bereiche finden

                a = 0
                ' Finds the sections from the first cell of each row. hop is the first condition
                ' row, boz the last condition row, rol the first action row, and co the row before
                ' the first empty first cell after the actions marker. Example: rows 0 header, 1
                ' "Bedingungen", 2-3 conditions, 4 "Aktionen", 5-6 actions give hop=2, boz=3,
                ' rol=5, co=6.
                For Each dtrRow In tblCsvFile.Rows
                    ' The first matching row wins because hop is set only while it is still 0. The
                    ' = here ignores case, and UCase and Trim also remove spaces around the
                    ' marker.
                    If (Trim(UCase(dtrRow.Item(0).ToString)) = "BEDINGUNGEN" Or Trim(UCase(dtrRow.Item(0).ToString)) = "CONDITIONS") And hop = 0 Then
                        hop = a + 1
                    End If
                    ' The actions marker counts only after the conditions marker, so boz is always
                    ' at least hop - 1.
                    If (Trim(UCase(dtrRow.Item(0).ToString)) = "AKTIONEN" Or Trim(UCase(dtrRow.Item(0).ToString)) = "ACTIONS") And rol = 0 And hop > 0 Then
                        boz = a - 1
                        rol = a + 1
                    End If
                    ' The first empty first cell after the actions marker ends the action rows.
                    If rol > 0 And co = 0 And dtrRow.Item(0).ToString = "" Then
                        co = a - 1
                    End If
                    a += 1
                Next
                ' Without an empty first cell, the actions run to the last row.
                If co = 0 Then co = tblCsvFile.Rows.Count - 1

                b = 0
                ' b counts header cells up to the first empty one; columns 1 to b - 1 are the rule
                ' columns. Example: the header "Table,R1,R2,," gives b = 3, so columns 1 and 2 are
                ' read.
                For Each itm As Object In tblCsvFile.Rows(0).ItemArray
                    If itm.ToString = "" Then Exit For
                    b = b + 1
                Next

                ' b < 2 means no rule column at all; any zero boundary means a marker was missing
                ' or had no rows under it.
                If hop = 0 Or boz = 0 Or rol = 0 Or co = 0 Or b < 2 Then
                    MsgBox("Datei ist fehlerhaft oder entspricht nicht der Formatvorgabe!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Fehlerhafte Datei")
                    Exit Sub
                End If

                k = 0

                ' Regeln einlesen
                lstRules.Clear()
                ' Each action row becomes a rule with Action 1 and no information; empty names are
                ' collected and reported after the loop.
                For a = rol To co
                    tmpRule = New ClassRules
                    tmpRule.RuleName = tblCsvFile.Rows(a).Item(0).ToString
                    tmpRule.Information = ""
                    tmpRule.Action = 1
                    If tmpRule.RuleName = "" Then bErr = True
                    lstRules.Add(tmpRule)
                Next
                anz_akt = lstRules.Count
                If bErr Then
                    MsgBox("Bezeichnungen im Aktionsteil dürfen nicht leer sein!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Fehler im Aktionsteil")
                    Exit Sub
                End If

                ' Every pair is compared in both directions, case-insensitively, so a single
                ' repeat such as "Send" and "SEND" sets bErr.
                For a = 0 To anz_akt - 1
                    For k = 0 To anz_akt - 1
                        If a <> k AndAlso UCase(lstRules(a).RuleName) = UCase(lstRules(k).RuleName) Then
                            bErr = True
                        End If
                    Next
                Next
                If bErr Then
                    MsgBox("Bezeichnungen im Aktionsteil müssen eindeutig sein!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Fehler im Aktionsteil")
                    Exit Sub
                End If


                ' Attribute einlesen
                k = 0
                ' Each condition row becomes an attribute with relevance 0. The loop stops at the
                ' first empty name, so later rows are not checked.
                For a = hop To boz
                    tmpAttribute = New ClassAttributes
                    tmpAttribute.AttributeName = tblCsvFile.Rows(a).Item(0).ToString
                    tmpAttribute.addValue(tmpClassValue)
                    tmpAttribute.addValue(tmpClassValueN)
                    tmpAttribute.Information = ""
                    tmpAttribute.RelevanceID = 0
                    If tmpAttribute.AttributeName = "" Then
                        bErr = True
                        Exit For
                    End If
                    lstAttributes.Add(tmpAttribute)

                Next
                anz_bed = lstAttributes.Count
                If bErr Then
                    MsgBox("Bezeichnungen im Bedingungsteil dürfen nicht leer sein!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Fehler im Bedingungsteil")
                    Exit Sub
                End If
                ' Attribute names are the key of table Attributes, so they must be unique too.
                For a = 0 To anz_bed - 1
                    ' FindIndex returns the first match, so any later repeat gets a smaller index
                    ' than a. Example: for "A", "b", "a" the check at a = 2 returns 0, because =
                    ' ignores case under Option Compare Text.
                    If lstAttributes.FindIndex(Function(x) x.AttributeName = lstAttributes(a).AttributeName) <> a Then bErr = True
                Next
                If bErr Then
                    MsgBox("Bezeichnungen im Bedingungsteil müssen eindeutig sein!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Fehler im Bedingungsteil")
                    Exit Sub
                End If

                ' Zuordnung Attribute und Werte

                k = 0
                ' Only cells marked X in an action row produce rule lines. Each such column yields
                ' one group: the first condition with Y/J/1 or N/0 opens it with "(" and joins
                ' with UND, and the group's last line closes it with ")" and ODER. Cells starting
                ' with any other character, such as "-", are skipped as don't-cares.
                For a = 0 To anz_akt - 1
                    For k = 1 To b - 1
                        'Attributwerte von links beginnend aus den Regeln entnehmen
                        If Trim(UCase(tblCsvFile.Rows(rol + a).Item(k).ToString)) = "X" Then

                            ' FirstRuleline is reset for every X column, so each column starts its
                            ' own bracketed group.
                            tmpRuleLine = New ClassRuleLines

                            FirstRuleline = True
                            tmpRuleLine.ClosedBracket = ""
                            tmpRuleLine.CompareOP = ""
                            tmpRuleLine.AndOrOP = ""

                            For l = 0 To anz_bed - 1
                                ' Only the first character counts after trimming and upper-casing,
                                ' so "Yes", "ja" and "1" all select J.
                                Select Case Strings.Left(Trim(UCase(tblCsvFile.Rows(hop + l).Item(k).ToString)), 1)
                                    Case "Y", "J", "1"
                                        If FirstRuleline = True Then tmpRuleLine.OpenBracket = "(" Else tmpRuleLine.OpenBracket = ""
                                        FirstRuleline = False
                                        tmpRuleLine.AttributeName = lstAttributes(l).AttributeName
                                        tmpRuleLine.ValueName = "J"
                                        tmpRuleLine.CompareOP = "="
                                        ' When the last condition row is a Y, the group is closed
                                        ' right here and FirstRuleline goes back to True, so the
                                        ' fix-up after the loop is skipped.
                                        If l = anz_bed - 1 Then
                                            tmpRuleLine.ClosedBracket = ")"
                                            tmpRuleLine.AndOrOP = "ODER"
                                            FirstRuleline = True
                                        Else
                                            tmpRuleLine.AndOrOP = "UND"
                                            tmpRuleLine.ClosedBracket = ""
                                        End If
                                        lstRules(a).AddRuleLine(tmpRuleLine)
                                    Case "N", "0"

                                        If FirstRuleline = True Then tmpRuleLine.OpenBracket = "(" Else tmpRuleLine.OpenBracket = ""
                                        FirstRuleline = False
                                        tmpRuleLine.AttributeName = lstAttributes(l).AttributeName
                                        tmpRuleLine.ValueName = "N"
                                        tmpRuleLine.CompareOP = "="
                                        tmpRuleLine.ClosedBracket = ""

                                        ' Same closing rule as in the Y branch, but with the value
                                        ' N.
                                        If l = anz_bed - 1 Then
                                            tmpRuleLine.ClosedBracket = ")"
                                            tmpRuleLine.AndOrOP = "ODER"
                                            FirstRuleline = True
                                        Else
                                            tmpRuleLine.AndOrOP = "UND"
                                        End If
                                        lstRules(a).AddRuleLine(tmpRuleLine)
                                End Select
                            Next
                            ' Don't-cares at the end of the column: its last line closes the bracket.
                            If Not FirstRuleline Then
                                ' Example: with the conditions Y, -, - the only line added is the
                                ' first one, still with UND and no bracket; here it gets ")" and
                                ' ODER. A column with only don't-cares adds no line and leaves
                                ' FirstRuleline True, so nothing is changed.
                                lstRules(a)(lstRules(a).NumberOfRuleLines - 1).ClosedBracket = ")"
                                lstRules(a)(lstRules(a).NumberOfRuleLines - 1).AndOrOP = "ODER"
                            End If
                        End If
                    Next

                    ' discard And/Or from last RuleLine
                    If lstRules(a).NumberOfRuleLines > 0 Then lstRules(a)(lstRules(a).NumberOfRuleLines - 1).AndOrOP = ""

                Next

                ' Close Connection to previous file
                ConnectionWork.Close()
                ' The old connection is released before its file is deleted. A failed delete is
                ' ignored, because the import then goes on with a new file name.
                ConnectionWork.Dispose()

                Try
                    If IO.File.Exists(gsDatabaseWork) Then
                        Application.DoEvents()
                        File.Delete(gsDatabaseWork)
                    End If

                Catch
                End Try

                ' The name starts as the CSV base name with .qon and gets a counter if taken.
                ' Example: "report.qon" exists, so "report 1.qon" is tried, then "report 2.qon",
                ' until a free name is found.
                gsFilePathWork = Path.GetTempPath() & "ONE\"
                gsFileNameWork = BaseFileName & ".qon"
                i = 0
                Do
                    If IO.File.Exists(gsFilePathWork & gsFileNameWork) Then
                        i = i + 1
                        gsFileNameWork = $"{BaseFileName} {i}.qon"
                    Else
                        gsDatabaseWork = gsFilePathWork & gsFileNameWork
                        FileReady = True
                    End If

                Loop While FileReady = False

                ' An empty gsDatabaseUser marks a project without a user file yet, so the title
                ' and the tree root show the work file name.
                gsFileNameUser = gsFileNameWork
                gsDatabaseUser = ""

                ' initialize gc-structure
                resetAll()

                ' Initialise new Projekt with name und font

                ' Font bold
                Dim newFont As System.Drawing.Font = New System.Drawing.Font(treeViewClasses.Font, FontStyle.Bold)

                ' Set FileName
                Me.Text = gsFileNameUser

                ' TreeView erstellen
                treeViewClasses.Nodes.Add(gsFileNameUser) ' FileNameUser
                treeViewClasses.Nodes(0).ToolTipText = gsDatabaseUser
                treeViewClasses.Nodes(0).Nodes.Add("Attribute und Werte  ")
                treeViewClasses.Nodes(0).Nodes(0).NodeFont = newFont
                treeViewClasses.Nodes(0).Nodes.Add("Regelwerk Aktionen  ")
                treeViewClasses.Nodes(0).Nodes(1).NodeFont = newFont

                treeViewClasses.ExpandAll()

                ' temporäre Db anlegen und öffnen
                ConnectionWork = New System.Data.SQLite.SQLiteConnection
                ' SQLite creates the file when the connection opens. The data reaches it only
                ' through a later saveAllToDB, because until then it lives in gcAttributes and
                ' GcRules.
                ConnectionWork.ConnectionString = $"Data Source={ControlChars.Quote}{gsDatabaseWork}{ControlChars.Quote};"
                ConnectionWork.Open()

                gcAttributes.Clear()
                GcRules.Clear()

                ' The counts must match the list contents, because saveAllToDB and the loops below
                ' iterate by these counts, not by the list sizes.
                giNumberOfRules = anz_akt
                giNumberOfAttributes = anz_bed

                For a = 0 To anz_bed - 1
                    gcAttributes.Add(lstAttributes(a))
                Next

                ' Each rule is copied into a new ClassRules without lines, and its lines are then
                ' copied field by field into new ClassRuleLines.
                For a = 0 To anz_akt - 1
                    tmpRule = New ClassRules
                    tmpRule.RuleName = lstRules(a).RuleName
                    tmpRule.Action = lstRules(a).Action
                    tmpRule.Information = lstRules(a).Information
                    GcRules.Add(tmpRule)
                Next

                ' Rule verarbeiten
                For a = 0 To giNumberOfRules - 1
                    For k = 0 To lstRules(a).NumberOfRuleLines - 1
                        tmpRuleLine = New ClassRuleLines
                        tmpRuleLine.OpenBracket = lstRules(a)(k).OpenBracket
                        tmpRuleLine.AttributeName = lstRules(a)(k).AttributeName
                        tmpRuleLine.CompareOP = lstRules(a)(k).CompareOP
                        tmpRuleLine.ValueName = lstRules(a)(k).ValueName
                        tmpRuleLine.ClosedBracket = lstRules(a)(k).ClosedBracket
                        tmpRuleLine.AndOrOP = lstRules(a)(k).AndOrOP
                        GcRules(a).AddRuleLine(tmpRuleLine)
                    Next
                Next

                lstRules.Clear()
                lstAttributes.Clear()

                ' Status Aktualisierung
                gbResultIsUpToDate = False
                ' The project has no result yet, so the refresh label and the export commands show
                ' that state.
                ToolStripLabelRefreshNeeded.ForeColor = Color.DarkRed
                ToolStripLabelRefreshNeeded.Text = "Nicht aktuell"
                ToolStripMenuItemExport.Enabled = False
                toolStripComboBoxExport.Enabled = False

                ' Oberfläche aktualisieren
                RefreshTreeview()
                RefreshDGVRules(False)
                RefreshDGVAttributes()
                treeViewClasses.ExpandAll() ' aufklappen

                Me.Enabled = True
                Application.UseWaitCursor = False
                toolStripStatusLabelStatus.Text = "Bereit"

            End If

        Catch
            ' Any exception while reading, parsing or rebuilding ends here; only the form and
            ' cursor state are restored and a general message is shown.
            Me.Enabled = True
            Application.UseWaitCursor = False
            Cursor = Cursors.Default
            toolStripStatusLabelStatus.Text = "Bereit"

            MsgBox("Fehler beim Import der CSV-Datei.", MsgBoxStyle.Critical, "Import nicht möglich")

        End Try
    End Sub

    ''' <summary>
    ''' Opens a saved project file: it asks about unsaved changes if CheckUnsavedProject is set,
    ''' then closes and deletes the old work file and chooses a new work name. Next it calls
    ''' Decompress and opens the connection on gsDatabaseWork. Only after resetAll has emptied the
    ''' model does ReadOpenDatabase fill it from the work database. If Filename is empty, a file
    ''' dialog provides it.
    ''' </summary>
    Sub OpenONEFile(Optional Filename As String = "", Optional OpenByAssociation As Boolean = False, Optional CheckUnsavedProject As Boolean = True)

        Dim FileReady As Boolean = False
        Dim i As Integer = 0

        'Check whether open Projectfiles have been modified
        If gbProjectModified And CheckUnsavedProject AndAlso MsgBox("Änderungen an dem aktuellen Projekt wurden noch nicht gespeichert." & Environment.NewLine &
                                                                    "Wollen Sie trotzdem ein anderes Projekt öffnen?", MsgBoxStyle.YesNo, "Rückfrage") <> MsgBoxResult.Yes Then Exit Sub


        ' Base Filename if not open with ONE File
        If Filename = "" Then
            Dim dialogOpen As New OpenFileDialog With {
                .Filter = "ONE-Datei|*.qon",
                .Title = "Wählen Sie eine ONE-Datei"
            }
            If dialogOpen.ShowDialog <> DialogResult.OK Then
                Exit Sub
            End If
            Filename = dialogOpen.FileName ' path incl filename
        End If

        ' remove unsaved changes for current Document from gc
        ' automatic by reading db since gc is empty
        ' but close db-connection first

        ConnectionWork.Close()
        ' Pause to give time to release the file
        Application.DoEvents()

        ' delete existing db-file
        Try
            ' A file that cannot be deleted is left behind; the new work file always gets a
            ' different name.
            If gsDatabaseWork <> "" AndAlso IO.File.Exists(gsDatabaseWork) Then
                File.Delete(gsDatabaseWork)
            End If
        Catch
        End Try

        ' no db-connection because of new generate tmp file
        gsFilePathWork = Path.GetTempPath() & "ONE\"
        ' The work name is a timestamp. If that file already exists, the loop below inserts a
        ' counter, for example "…_1_…", then "…_2_…".
        gsFileNameWork = DateTime.Now.ToString("yyyyMMddhhmmss") & "_cymeTix.qon"

        ' The user path and name are set before decompression, so the project keeps pointing at
        ' the chosen file even if later steps fail.
        gsDatabaseUser = Filename
        gsFileNameUser = System.IO.Path.GetFileName(gsDatabaseUser)

        Do
            If IO.File.Exists(gsFilePathWork & gsFileNameWork) Then
                i = i + 1
                gsFileNameWork = $"{DateTime.Now:yyyyMMddhhmmss}_{i}_cymeTix.qon"
            Else
                gsDatabaseWork = gsFilePathWork & gsFileNameWork
                FileReady = True
            End If

        Loop While FileReady = False

        ' decompress into String
        Dim qbonefile As New FileInfo(gsDatabaseUser)
        ' By now the previous working database is closed and deleted, so a failed decompress
        ' cannot fall back to it: a new project is opened instead, as for a missing file at the
        ' start. The question about unsaved changes has been answered above.
        Try
            ' The connection below is opened on gsDatabaseWork only after Decompress has returned
            ' without an exception.
            Decompress(qbonefile)
        Catch
            MsgBox("Datei ist fehlerhaft oder keine torlemexONE-Datei.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Fehlerhafte Datei")
            gbProjectModified = False
            NewProject()
            Exit Sub
        End Try

        ' temporäre Db anlegen und öffnen
        ConnectionWork = New System.Data.SQLite.SQLiteConnection
        ' resetAll runs after the new connection opens and before ReadOpenDatabase, so the lists
        ' are empty when the reads append to them.
        ConnectionWork.ConnectionString = $"Data Source={ControlChars.Quote}{gsDatabaseWork}{ControlChars.Quote};"
        ConnectionWork.Open()

        ' initialize gc-structure
        resetAll()

        ' from db to gc and to treeview
        ReadOpenDatabase()

    End Sub

    ''' <summary>
    ''' Reads the opened work database back into the program, the mirror of saveAllToDB. Table
    ''' names come from the IDs that saveAllToDB wrote.
    ''' </summary>
    Private Sub ReadOpenDatabase()
        Dim reader As SQLiteDataReader
        Dim listIDs As New List(Of Integer)
        Dim bUpToDate As Boolean = False
        Dim bResultExists As Boolean = False

        ' Attribute IDs are kept in order so that each attribute's values are read from the table
        ' named by its own stored ID, not by its list position.
        reader = New SQLiteCommand("SELECT ID, Name, Relevance, Information FROM Attributes ORDER BY ID", ConnectionWork).ExecuteReader()
        While reader.Read()
            listIDs.Add(CInt(reader("ID")))
            gcAttributes.Add(New ClassAttributes With {.AttributeName = reader("Name").ToString, .RelevanceID = CInt(reader("Relevance")), .Information = reader("Information").ToString})
        End While
        reader.Close()
        ' Set from the list sizes so that the count globals match what was actually read.
        giNumberOfAttributes = gcAttributes.Count
        For i As Integer = 0 To giNumberOfAttributes - 1
            reader = New SQLiteCommand($"SELECT Value, Information FROM Attribute_{listIDs(i)} ORDER BY ID", ConnectionWork).ExecuteReader()
            While reader.Read()
                gcAttributes(i).addValue(New classValue With {.ValueName = reader("Value").ToString, .Information = reader("Information").ToString})
            End While
            reader.Close()
        Next

        listIDs.Clear()
        reader = New SQLiteCommand("SELECT RuleID, Name, ActionID, Info FROM Rules ORDER BY RuleID", ConnectionWork).ExecuteReader()
        While reader.Read()
            listIDs.Add(CInt(reader("RuleID")))
            GcRules.Add(New ClassRules With {.RuleName = reader("Name").ToString, .Action = CInt(reader("ActionID")), .Information = reader("Info").ToString})
        End While
        reader.Close()
        giNumberOfRules = GcRules.Count
        For i As Integer = 0 To giNumberOfRules - 1
            ' The RuleIDs were written as index + 1, so subtracting 1 gives the suffix of the
            ' RuleLines table that saveAllToDB created.
            reader = New SQLiteCommand($"SELECT OpenBracket, Attribut, CompOP, Value, ClosedBracket, AndOrOP FROM RuleLines_{listIDs(i) - 1} ORDER BY ID", ConnectionWork).ExecuteReader()
            While reader.Read()
                GcRules(i).AddRuleLine(New ClassRuleLines With {.OpenBracket = reader("OpenBracket").ToString, .AttributeName = reader("Attribut").ToString, .CompareOP = reader("CompOP").ToString, .ValueName = reader("Value").ToString, .ClosedBracket = reader("ClosedBracket").ToString, .AndOrOP = reader("AndOrOP").ToString})
            End While
            reader.Close()
        Next

        ' Every row of Settings is applied in turn, so if there were several, the last one would
        ' win. The flags are text compares against "1", matching the 1 or 0 written by
        ' saveAllToDB.
        reader = New SQLiteCommand("SELECT WindowMaximized, ResultExists, ResultIsUpToDate, Comment FROM Settings", ConnectionWork).ExecuteReader()
        While reader.Read()
            rtbComments.Text = reader("Comment").ToString
            If reader("WindowMaximized").ToString = "1" Then WindowState = FormWindowState.Maximized
            bResultExists = (reader("ResultExists").ToString = "1")
            bUpToDate = (reader("ResultIsUpToDate").ToString = "1")
        End While
        reader.Close()

        RefreshTreeview()
        RefreshDGVAttributes()
        RefreshDGVRules(False)
        treeViewClasses.ExpandAll()

        ' A stored result is recalculated and shown only if one existed at save time, and it is
        ' marked up to date only if the saved flag said so.
        If bResultExists Then
            CountCombinations()
            ShowResultTable()
            If bUpToDate Then ResultIsUpToDate(True)
        End If

        ' Called after all data is loaded; the opened path goes to saveLastFiles before
        ' getLastFiles. gbProjectModified is cleared last, after every refresh above.
        saveLastFiles(gsDatabaseUser)
        getLastFiles()
        gbProjectModified = False
    End Sub


#End Region

End Class
