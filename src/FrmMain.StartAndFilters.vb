' Handles main-window startup and shutdown, fills the help, example and recent-file menus from
' disk, and builds the filter controls above the result grid. Load runs a fixed sequence: it
' prepares the work folder and database connection, fills the menus, sets up the grids, wires both
' background workers, then opens a project or starts a new one. Painting the result grid's header
' draws rotated captions and creates or moves the checkbox lists and attribute labels that sit
' above the columns. Changing a checkbox list builds a WHERE clause over RESULT, updates the
' paging globals and gsResultQuery, and then refills the grid. Option Compare Text makes every =
' and <> string comparison here case-insensitive.
Option Compare Text

Imports System.ComponentModel
Imports System.IO
Imports System.Data.SQLite
Imports System.Reflection

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only when the runtime cannot find an assembly by itself. Any request whose name
    ''' contains "EPPlus" (String.Contains, so case-sensitive) is answered with the assembly bytes
    ''' stored in the resources. Returning Nothing for all other names lets normal resolution fail
    ''' as usual.
    ''' </summary>
    Private Function Domaene_AssemblyResolve(sender As Object, args As ResolveEventArgs) As Assembly Handles Domaene.AssemblyResolve

        ' Specific check for EPPlus assembly
        If args.Name.Contains("EPPlus") Then

            ' Return the assembly loaded from resources
            Return Assembly.Load(My.Resources.EPPlus)
        Else

            ' If it's not the one we're resolving then return null
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' The user is asked only when the project has unsaved changes, and any answer other than Yes
    ''' cancels the close. Otherwise the work connection is closed and the working database file is
    ''' deleted.
    ''' </summary>
    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If gbProjectModified AndAlso MsgBox("Änderungen an dem aktuellen Projekt wurden noch nicht gespeichert." & Environment.NewLine & "Wollen Sie trotzdem das Programm beenden?", vbYesNo, "Rückfrage") <> vbYes Then
            e.Cancel = True
        Else
            ConnectionWork.Close()
            ConnectionWork.Dispose()
            If gsDatabaseWork <> "" Then
                Try
                    If File.Exists(gsDatabaseWork) Then
                        ' Pending window messages are processed before the delete is attempted.
                        ' Any failure to delete is swallowed, so closing always goes on.
                        Application.DoEvents()
                        File.Delete(gsDatabaseWork)
                    End If
                Catch
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads help\files.txt line by line, where each line is "menu text, file name". Only lines
    ''' whose file exists in the help folder become entries. Each entry is added to both the toolbar
    ''' drop-down and the Help menu, with its full path in Tag.
    ''' </summary>
    Private Sub getHelpfiles()
        Dim lCount As Integer = 0
        Dim Zeile() As String

        ' Both lists must start empty, because lCount is used as the index into both of them and
        ' only stays correct while they grow in step.
        ToolStripMenuItemHelp.DropDownItems.Clear()
        ToolStripButtonHelp.DropDownItems.Clear()
        ToolStripButtonHelp.DropDownDirection = ToolStripDropDownDirection.BelowLeft

        If File.Exists(Application.StartupPath & "\help\" & "files.txt") Then
            Try
                Dim objReader As System.IO.StreamReader
                objReader = System.IO.File.OpenText(Application.StartupPath & "\help\" & "files.txt")

                While objReader.Peek <> -1  ' While more data can be read from file...
                    Zeile = Split(objReader.ReadLine, ",")
                    ' Only lines with exactly one comma are used. For example, "Manual,
                    ' manual.rtf" gives two trimmed parts, while "a,b,c" or a line with no comma
                    ' is skipped.
                    If Zeile.Count = 2 Then
                        If File.Exists(Application.StartupPath & "\help\" & Trim(Zeile(1))) Then
                            Me.ToolStripButtonHelp.DropDownItems.Add(Trim(Zeile(0)))
                            Me.ToolStripButtonHelp.DropDownItems(lCount).Tag = Application.StartupPath & "\help\" & Trim(Zeile(1))
                            AddHandler ToolStripButtonHelp.DropDownItems(lCount).Click, AddressOf Helpfile_Click

                            Me.ToolStripMenuItemHelp.DropDownItems.Add(Trim(Zeile(0)))
                            Me.ToolStripMenuItemHelp.DropDownItems(lCount).Tag = Application.StartupPath & "\help\" & Trim(Zeile(1))
                            AddHandler ToolStripMenuItemHelp.DropDownItems(lCount).Click, AddressOf Helpfile_Click
                            lCount = lCount + 1
                        End If
                    End If
                End While
                objReader.Close()

            Catch ex As Exception
                ' Any read error disables both help entries and leaves at once, keeping whatever
                ' items were added before the error.
                ToolStripButtonHelp.Enabled = False
                ToolStripMenuItemHelp.Enabled = False
                Exit Sub
            End Try
        End If

        ' A missing files.txt, or one with no usable line, leaves lCount at 0 and disables both
        ' entries.
        If lCount = 0 Then
            ToolStripButtonHelp.Enabled = False
            ToolStripMenuItemHelp.Enabled = False
        Else
            ToolStripButtonHelp.Enabled = True
            ToolStripMenuItemHelp.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Shared by the toolbar and menu entries. Tag holds the full path set in getHelpfiles. A new
    ''' help window is created on every click and shown non-modally, owned by the main form.
    ''' </summary>
    Private Sub Helpfile_Click(sender As Object, e As EventArgs)

        Dim sHelpFile As String = CType(sender, ToolStripMenuItem).Tag.ToString

        If File.Exists(sHelpFile) Then
            Dim frmHelp1 As New frmHelp
            ' RichTextBox.LoadFile(String) expects the file to be in RTF format.
            frmHelp1.RichTextBox1.LoadFile(sHelpFile)
            frmHelp1.Text = CType(sender, ToolStripMenuItem).Text
            frmHelp1.Show(Me)
        End If
    End Sub

    ''' <summary>
    ''' The list is stored in the parent folder of UserAppDataPath. The given file is written first,
    ''' then up to nine other entries from gsLastOneFiles, so the file never holds more than ten
    ''' lines. gsLastOneFiles itself is not changed here; getLastFiles rebuilds it from the file.
    ''' </summary>
    Public Sub saveLastFiles(OneFileWithPath As String)

        Dim sFile As String = Application.UserAppDataPath.Substring(0, Application.UserAppDataPath.LastIndexOf(IO.Path.DirectorySeparatorChar)) & "\" & "ONEFiles.txt"
        ' The old file is deleted first because OpenOrCreate does not truncate. Without the
        ' delete, a shorter new list would leave the tail of the old contents behind.
        If File.Exists(sFile) Then File.Delete(sFile)
        Dim myFile As New FileInfo(sFile)
        Using fs = myFile.Open(FileMode.OpenOrCreate, FileAccess.Write)
            Using sw = New StreamWriter(fs)
                sw.WriteLine(OneFileWithPath)
                Dim lCount As Integer = 2
                For Each ls As String In gsLastOneFiles
                    ' The path just opened is skipped wherever it was in the old list, which moves
                    ' it to the top. Because of Option Compare Text, paths that differ only in
                    ' case also count as equal.
                    If ls <> OneFileWithPath And lCount < 11 Then
                        sw.WriteLine(ls)
                        lCount = lCount + 1
                    End If
                Next
                sw.Close()
            End Using
            fs.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Rebuilds gsLastOneFiles and the "open last files" menu from the stored file, keeping the
    ''' stored order, so the most recent entry comes first. Paths that no longer exist are skipped,
    ''' so the next saveLastFiles drops them for good.
    ''' </summary>
    Public Sub getLastFiles()

        Dim sFile As String = Application.UserAppDataPath.Substring(0, Application.UserAppDataPath.LastIndexOf(IO.Path.DirectorySeparatorChar)) & "\" & "ONEFiles.txt"
        Dim sLine As String
        Dim lCount As Integer = 0


        ToolStripMenuItemOpenLastFiles.DropDownItems.Clear()
        gsLastOneFiles.Clear()
        If File.Exists(sFile) Then

            Dim myFile As New FileInfo(sFile)
            Using fs = myFile.Open(FileMode.Open, FileAccess.Read)
                Using sr = New StreamReader(fs)
                    Do While sr.EndOfStream = False
                        sLine = sr.ReadLine()
                        ' Entries are indexed by lCount and not by the line number, so skipped
                        ' lines leave no gaps between menu items.
                        If File.Exists(sLine) Then
                            gsLastOneFiles.Add(sLine)
                            Dim seInfo As New FileInfo(sLine)
                            ToolStripMenuItemOpenLastFiles.DropDownItems.Add(Path.GetFileNameWithoutExtension(sLine))
                            ToolStripMenuItemOpenLastFiles.DropDownItems(lCount).Image = My.Resources.association_64
                            ToolStripMenuItemOpenLastFiles.DropDownItems(lCount).Tag = sLine
                            ToolStripMenuItemOpenLastFiles.DropDownItems(lCount).ToolTipText = "Geändert: " & seInfo.LastWriteTime.ToString & vbNewLine &
                                                                                               "Erstellt: " & seInfo.CreationTime.ToString & vbNewLine &
                                                                                               "Pfad: " & sLine
                            AddHandler ToolStripMenuItemOpenLastFiles.DropDownItems(lCount).Click, AddressOf OpenLastFile_Click
                            lCount = lCount + 1
                        End If
                    Loop
                    sr.Close()
                End Using
                fs.Close()
            End Using
        End If
        ' The menu is disabled when the file is missing or none of its paths still exists.
        ToolStripMenuItemOpenLastFiles.Enabled = (lCount > 0)
    End Sub

    ''' <summary>
    ''' Ignored in edit mode. The path is checked again because the file may have been removed after
    ''' the menu was built.
    ''' </summary>
    Private Sub OpenLastFile_Click(ByVal sender As Object, ByVal e As EventArgs)
        If Not gbEditMode Then
            Dim sFile As String = CType(sender, ToolStripMenuItem).Tag.ToString

            If File.Exists(sFile) Then
                OpenONEFile(sFile, False, True)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Lists each *.qon file in the examples folder as a menu entry, with its full path in Tag. The
    ''' menu is enabled only when the folder exists and holds at least one match.
    ''' </summary>
    Private Sub getExamples()
        ToolStripMenuItemExamples.DropDownItems.Clear()

        If Directory.Exists(Application.StartupPath & "\examples") Then
            ' With a three-letter extension in the pattern, Directory.GetFiles also matches longer
            ' extensions that begin with it, such as .qonx.
            Dim exampleFiles As String() = Directory.GetFiles(Application.StartupPath & "\examples\", "*.qon")
            If exampleFiles.Length > 0 Then
                Dim lCount As Integer = 0
                For Each s As String In exampleFiles
                    ToolStripMenuItemExamples.DropDownItems.Add(Path.GetFileNameWithoutExtension(s))
                    ToolStripMenuItemExamples.DropDownItems(lCount).Image = My.Resources.association_64
                    ToolStripMenuItemExamples.DropDownItems(lCount).Tag = s
                    AddHandler ToolStripMenuItemExamples.DropDownItems(lCount).Click, AddressOf OpenExample_Click
                    lCount = lCount + 1
                Next
                ToolStripMenuItemExamples.Enabled = True
            Else
                ToolStripMenuItemExamples.Enabled = False
            End If
        Else
            ToolStripMenuItemExamples.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as OpenLastFile_Click, but for example files.
    ''' </summary>
    Private Sub OpenExample_Click(ByVal sender As Object, ByVal e As EventArgs)
        If Not gbEditMode Then
            Dim sFile As String = CType(sender, ToolStripMenuItem).Tag.ToString

            If File.Exists(sFile) Then
                OpenONEFile(sFile, False, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' On an invalid key the form is shown and the invalid-key flag is set before anything else
    ''' runs. The steps below then run in order: work folder, database connection, help menu,
    ''' examples, recent files, grid setup, worker wiring, and finally the project chosen from the
    ''' command line.
    ''' </summary>
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not checkKey() Then
            Me.Show()
            _bInvalidKey = True
            Text = "torlemexONE Lite Editon"
        End If

        prepareWorkFolder()

        InitDatabaseAndConnectionWork()

        getHelpfiles()

        getExamples()

        getLastFiles()

        ToolStripButtonHelp.DropDownDirection = ToolStripDropDownDirection.BelowLeft
        ToolStripMenuItemExport.DropDownDirection = ToolStripDropDownDirection.BelowRight

        dataGridViewResult.DoubleBuffered(True)
        ' Mono binds a grid again when its window is created, which drops the result columns' tags;
        ' so the window exists before the first table is bound.
        Dim hResultGrid As IntPtr = dataGridViewResult.Handle
        ' The header painter is attached by code. It both draws the headers and creates the filter
        ' controls above the grid.
        AddHandler dataGridViewResult.CellPainting, AddressOf DataGridViewResultCellPainting

        Dim dgvCmb As DataGridViewComboBoxColumn
        ' Column 1 of each grid is a combo-box column, and the choices are added here. Any cell
        ' value a combo-box column shows has to be one of its Items.
        dgvCmb = dataGridViewRules.Columns(1)
        dgvCmb.Items.Add("Markiere")
        dgvCmb.Items.Add("Lösche")

        dgvCmb = DataGridViewAttributes.Columns(1)
        dgvCmb.Items.Add("Vollständig")
        dgvCmb.Items.Add("Sequentiell")
        dgvCmb.Items.Add("Zufällig")

        Application.DoEvents()

        ' Background Worker for generation
        bwGenerate.WorkerSupportsCancellation = True
        ' bwGenerate can be cancelled and reports progress. bwSave below reports progress but
        ' cannot be cancelled.
        bwGenerate.WorkerReportsProgress = True
        AddHandler bwGenerate.DoWork, AddressOf bw_GenerateTable
        AddHandler bwGenerate.ProgressChanged, AddressOf bw_GenerateProgressChanged
        AddHandler bwGenerate.RunWorkerCompleted, AddressOf bw_GenerateRunWorkerCompleted

        ' Background Worker for savings
        bwSave.WorkerSupportsCancellation = False
        bwSave.WorkerReportsProgress = True
        AddHandler bwSave.DoWork, AddressOf bw_saveAllToDatabase
        AddHandler bwSave.ProgressChanged, AddressOf bw_SaveProgressChanged
        AddHandler bwSave.RunWorkerCompleted, AddressOf bw_SaveRunWorkerCompleted

        SplitContainer2.Visible = True

        ' Exactly one argument is treated as a file to open. Zero or several arguments start a new
        ' project. A missing file shows an error message and then also starts a new project.
        If My.Application.CommandLineArgs.Count <> 1 Then
            NewProject()
        Else
            If (File.Exists(My.Application.CommandLineArgs(0))) Then
                OpenONEFile(My.Application.CommandLineArgs(0), True, True)
            Else
                MsgBox("Datei '" & My.Application.CommandLineArgs(0) & "' ist nicht vorhanden.", MsgBoxStyle.Critical, "Datei nicht vorhanden!")
                NewProject()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Handles only header cells (row -1) from column 1 onward. All other cells keep the default
    ''' painting.
    ''' </summary>
    Public Sub DataGridViewResultCellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs)
        ' determine if the painting is at column header or combo boxes 
        ' if the row is -1 it is a column header
        If e.RowIndex = -1 AndAlso e.ColumnIndex >= 1 Then

            e.PaintBackground(e.CellBounds, True)

            ' The origin moves to the bottom-left of the cell and is then turned by 270 degrees,
            ' so the text runs upward from the bottom. The point (5, 5) is in the rotated
            ' coordinates.
            e.Graphics.TranslateTransform(e.CellBounds.Left, e.CellBounds.Bottom)

            e.Graphics.RotateTransform(270)

            e.Graphics.DrawString(e.FormattedValue.ToString(), e.CellStyle.Font, Brushes.Black, 5, 5)

            ' compute extent
            Dim sz As Size = TextRenderer.MeasureText(e.Value.ToString(), e.CellStyle.Font)

            ' The header row only grows, to the widest measured caption plus 5 pixels, and never
            ' shrinks. Measuring uses e.Value, while drawing uses FormattedValue.
            If dataGridViewResult.ColumnHeadersHeight < sz.Width Then
                dataGridViewResult.ColumnHeadersHeight = sz.Width + 5
            End If
            e.Graphics.ResetTransform()

            ' Marks the cell as painted here, so the grid does not draw the default header over
            ' the rotated text.
            e.Handled = True

            ' Filter lists are created lazily during painting, one per column, named after the
            ' column index. When the list already exists, the check moves it to the column's
            ' current left edge, or hides it when that edge is below 40.
            If Not CheckListBoxExits(e.ColumnIndex.ToString, e.CellBounds.Left + 3) Then
                ' add the checkbox list if it does not exist already 
                Dim uccblColumn = New ucCheckBoxList()
                ' FilterChanged receives each selection change in this column's list.
                AddHandler uccblColumn.SelectChanged, AddressOf FilterChanged
                uccblColumn.Parent = SplitContainerResult.Panel1
                uccblColumn.Top = 26
                uccblColumn.Left = e.CellBounds.Left + 3
                uccblColumn.Tag = dataGridViewResult.Columns(e.ColumnIndex).Tag
                uccblColumn.Name = e.ColumnIndex.ToString
                uccblColumn.AutoSize = False
                uccblColumn.Show()

            End If


            ' Attribute labels are made only for columns whose tag has 0 as its second number,
            ' which is the first column of an attribute. Existing labels are found by their tag
            ' and moved or hidden in the same way as the lists.
            If CheckHeadlineArea(dataGridViewResult.Columns(e.ColumnIndex).Tag.ToString) Then
                If Not CheckHeaderAttributeExists(dataGridViewResult.Columns(e.ColumnIndex).Tag.ToString, e.CellBounds.Left + 3) Then
                    Dim sToolTip As String = ""
                    Dim toolTip1 As New ToolTip
                    Dim myTxt As New TextBox
                    With myTxt
                        .Parent = SplitContainerResult.Panel1
                        .Top = 82
                        .Height = 18
                        .Left = e.CellBounds.Left
                        .TextAlign = HorizontalAlignment.Center
                        .BorderStyle = BorderStyle.None
                        .Tag = dataGridViewResult.Columns(e.ColumnIndex).Tag
                        ' The label spans all of the attribute's value columns. For example, 3
                        ' values with 60-pixel cells give a 180-pixel label.
                        .Width = gcAttributes(getAttributIDFromHeader(.Tag.ToString)).NumberOfValues * e.CellBounds.Width
                        .BackColor = dataGridViewResult.Columns(e.ColumnIndex).HeaderCell.Style.BackColor
                        .ForeColor = Color.Black
                        .Name = e.ColumnIndex.ToString
                        .AutoSize = False
                        sToolTip = getAttributNameFromHeader(dataGridViewResult.Columns(e.ColumnIndex).Tag.ToString)
                        .Text = Ellipsis(sToolTip, .Font, .Width)
                        .ReadOnly = True
                        .Cursor = Cursors.Default

                        ' The attribute's information text, when it is not empty, is added to the
                        ' tooltip in braces. The visible label only shows the shortened name.
                        If gcAttributes(getAttributIDFromHeader(.Tag.ToString)).Information <> "" Then
                            sToolTip = sToolTip & vbNewLine & "{" & gcAttributes(getAttributIDFromHeader(.Tag.ToString)).Information & "}"
                        End If

                        toolTip1.SetToolTip(myTxt, sToolTip)

                        .Show()

                    End With
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shortens text until it fits in maxSizeInPixels, measured with a temporary text box's
    ''' Graphics. Each pass keeps about the fitting share of characters minus three, then adds
    ''' "...". For example, a 20-character text 200 pixels wide with a 100-pixel limit gives factor
    ''' 0.5, so 10 - 3 = 7 characters plus "...".
    ''' </summary>
    Private Shared Function Ellipsis(text As String, font As Font, maxSizeInPixels As Integer) As String
        Dim result = text
        Using tb As New TextBox, g = tb.CreateGraphics()
            Dim width = Convert.ToInt32(g.MeasureString(result, font).Width)
            ' The division gives a Double. For empty text the width is 0 and factor is Infinity,
            ' so the loop does not run.
            Dim factor = maxSizeInPixels / width
            Dim iCount As Integer
            ' The number of passes is capped at the original text length, so the loop ends even if
            ' the shortened text never fits.
            Do While factor < 1 And iCount < text.Length
                result = result.Substring(0, Math.Max(0, Convert.ToInt32(result.Length * factor) - 3)) & "..."
                width = Convert.ToInt32(g.MeasureString(result, font).Width)
                factor = maxSizeInPixels / width
                iCount += 1
            Loop
        End Using
        Return result
    End Function

    ''' <summary>
    ''' Ignored in edit mode. Each checkbox list adds one condition, joined with AND: value 1 tests
    ''' its code column = 1, and value 2 tests IS NULL. Any other value adds no condition.
    ''' </summary>
    Private Sub FilterChanged(col As ucCheckBoxList, ID As Integer)
        If Not gbEditMode Then
            Dim sColumn As String = ""
            Dim bForbidden As Boolean = False
            For Each ctr As Control In SplitContainerResult.Panel1.Controls
                If TypeOf (ctr) Is ucCheckBoxList Then
                    Select Case TryCast(ctr, ucCheckBoxList).value
                        Case 1
                            ' A condition on a column whose tag does not start with "A"
                            ' (case-insensitive here) still filters the grid, but keeps the
                            ' filter-to-rule button off.
                            If ctr.Tag.ToString.Substring(0, 1) <> "A" Then bForbidden = True
                            If sColumn = "" Then
                                sColumn = getElementECodeFromHeader(ctr.Tag.ToString) & " = 1 "
                            Else
                                sColumn = sColumn & "AND " & getElementECodeFromHeader(ctr.Tag.ToString) & " = 1 "
                            End If
                        Case 2
                            If ctr.Tag.ToString.Substring(0, 1) <> "A" Then bForbidden = True
                            If sColumn = "" Then
                                sColumn = getElementECodeFromHeader(ctr.Tag.ToString) & " IS NULL "
                            Else
                                sColumn = sColumn & "AND " & getElementECodeFromHeader(ctr.Tag.ToString) & " IS NULL "
                            End If
                    End Select
                End If
            Next

            Dim sdAdapter As New SQLiteDataAdapter
            Dim sdTable As New DataTable

            ' With no active condition, paging goes back to the full result and both filter
            ' buttons are turned off. giNumberOfFilteredCombinations is left unchanged.
            If sColumn = "" Then

                ' SQL für Result
                sColumn = "SELECT * FROM RESULT"
                ToolStripStatusLabelCntFiltered.Text = giNumberOfCombinations.ToString
                giPageStart = 1
                giPageMax = giNumberOfCombinations
                giPageEnd = 1000
                ToolStripButtonFilter2Rule.Enabled = False
                ToolStripButtonFilterReset.Enabled = False
            Else
                ToolStripButtonFilterReset.Enabled = True
                ' Turning filters into a rule is allowed only while the result is up to date and
                ' every active condition is on an "A" column.
                If gbResultIsUpToDate And Not bForbidden Then
                    ToolStripButtonFilter2Rule.Enabled = True
                Else
                    ToolStripButtonFilter2Rule.Enabled = False
                End If

                ' Counts the filtered rows so that paging can be set. The last row read sets
                ' giPageMax and the status label.
                Using mycmdFilter As New SQLiteCommand("SELECT COUNT(ID) AS CNTFILT FROM RESULT WHERE " & sColumn, ConnectionWork), myDreader As SQLiteDataReader = mycmdFilter.ExecuteReader()
                    While myDreader.Read()
                        giPageMax = CInt(myDreader.Item(0).ToString)
                        ToolStripStatusLabelCntFiltered.Text = giPageMax.ToString
                    End While
                End Using

                giNumberOfFilteredCombinations = giPageMax
                giPageStart = 1
                ' The first page ends at no more than 1000 rows. For example, 2500 matches give a
                ' page end of 1000, while 300 matches give 300.
                If giPageMax <= 1000 Then
                    giPageEnd = giPageMax
                Else
                    giPageEnd = 1000
                End If

                ' SQL für Result
                sColumn = "SELECT * FROM RESULT WHERE " & sColumn

            End If

            ' FillDatagridViewResult reads this query, so it has to be set before the refill.
            gsResultQuery = sColumn

            FillDatagridViewResult(False)

        End If
    End Sub

    ''' <summary>
    ''' Tag parts are split on "|". The text after the first character of the first part is used as
    ''' the index into gcAttributes. For example, the first part "A2" gives attribute 2. Tags
    ''' without exactly three parts give "".
    ''' </summary>
    Private Function getAttributNameFromHeader(ColumnTag As String) As String
        Dim str As String() = ColumnTag.Split("|".ToCharArray())
        If str.Count <> 3 Then
            Return ""
        Else
            Return gcAttributes(CInt(str(0).Remove(0, 1))).AttributeName
        End If
    End Function

    ''' <summary>
    ''' Unlike its neighbours, this expects exactly two parts. It uses them as attribute and value
    ''' indices, each after dropping the first character.
    ''' </summary>
    Private Function getElementNameFromHeader(ColumnTag As String) As String
        Dim str As String() = ColumnTag.Split("|".ToCharArray())
        If str.Count <> 2 Then
            Return ""
        Else
            Return gcAttributes(CInt(str(0).Remove(0, 1)))(CInt(str(1).Remove(0, 1))).ValueName
        End If
    End Function

    ''' <summary>
    ''' Returns the third part of a three-part tag. Any other tag is returned unchanged and used as
    ''' the column name.
    ''' </summary>
    Private Function getElementECodeFromHeader(ColumnTag As String) As String
        Dim str As String() = ColumnTag.Split("|".ToCharArray())
        If str.Count <> 3 Then
            Return ColumnTag
        Else
            Return str(2)
        End If
    End Function

    ''' <summary>
    ''' Returns -1 for tags that do not have exactly three parts.
    ''' </summary>
    Private Function getAttributIDFromHeader(ColumnTag As String) As Integer
        Dim str As String() = ColumnTag.Split("|".ToCharArray())
        If str.Count <> 3 Then
            Return -1
        Else
            Return CInt(str(0).Remove(0, 1))
        End If
    End Function

    ''' <summary>
    ''' True only for a three-part tag whose second number is 0, which marks the first column of an
    ''' attribute.
    ''' </summary>
    Private Function CheckHeadlineArea(Tag As String) As Boolean
        Dim str As String() = Tag.Split("|".ToCharArray())
        If str.Count <> 3 Then
            Return False
        End If
        If CInt(str(1).Remove(0, 1)) <> 0 Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Finds an attribute label by its Tag. A left edge below 40 hides it, and any other value
    ''' moves it there and shows it. Returns whether a label was found.
    ''' </summary>
    Private Function CheckHeaderAttributeExists(Tag As String, left As Integer) As Boolean

        For Each ctr As Control In SplitContainerResult.Panel1.Controls
            If TypeOf (ctr) Is TextBox Then
                If ctr.Tag.ToString = Tag Then
                    If left < 40 Then
                        ctr.Visible = False
                    Else
                        ctr.Left = left
                        ctr.Visible = True
                    End If
                    Return True
                End If
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Works like CheckHeaderAttributeExists, but matches checkbox lists by Name, which is the
    ''' column index.
    ''' </summary>
    Private Function CheckListBoxExits(name As String, left As Integer) As Boolean
        For Each ctr As Control In SplitContainerResult.Panel1.Controls
            If TypeOf (ctr) Is ucCheckBoxList Then
                If ctr.Name = name Then
                    If left < 40 Then
                        ctr.Visible = False
                    Else
                        ctr.Left = left
                        ctr.Visible = True
                    End If
                    Return True
                End If
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Horizontal scrolling hides every control in the panel. The header repaint that follows shows
    ''' them again at their new positions through the two check functions above.
    ''' </summary>
    Private Sub dataGridViewResult_Scroll(sender As Object, e As ScrollEventArgs) Handles dataGridViewResult.Scroll
        If e.ScrollOrientation = ScrollOrientation.HorizontalScroll Then
            For Each ctr As Control In SplitContainerResult.Panel1.Controls
                ctr.Visible = False
            Next
        End If
    End Sub

    ''' <summary>
    ''' Ignored in edit mode. Clears every checkbox list and restores the unfiltered query and
    ''' paging, then refills the grid.
    ''' </summary>
    Private Sub ToolStripButtonFilterReset_Click(sender As Object, e As EventArgs) Handles ToolStripButtonFilterReset.Click
        If Not gbEditMode Then
            ToolStripButtonFilterReset.Enabled = False
            ToolStripButtonFilter2Rule.Enabled = False
            For Each ctr As Control In SplitContainerResult.Panel1.Controls
                If TypeOf (ctr) Is ucCheckBoxList Then
                    TryCast(ctr, ucCheckBoxList).resetFilter()
                End If
            Next
            ToolStripStatusLabelCntFiltered.Text = giNumberOfCombinations.ToString
            giPageStart = 1
            giPageMax = giNumberOfCombinations
            giPageEnd = 1000
            ToolStripButtonFilter2Rule.Enabled = False
            ToolStripStatusLabelCntFiltered.Text = giNumberOfCombinations.ToString

            gsResultQuery = "SELECT * FROM RESULT"

            FillDatagridViewResult(False)
        End If
    End Sub

    Private Sub ToolStripButtonUndo_Click(sender As Object, e As EventArgs) Handles ToolStripButtonUndo.Click, UndoToolStripMenuItem.Click
        doUNREDO(UNREDO.UNDO)
    End Sub

    Private Sub ToolStripButtonRedo_Click(sender As Object, e As EventArgs) Handles ToolStripButtonRedo.Click, RedoToolStripMenuItem.Click
        doUNREDO(UNREDO.REDO)
    End Sub

    Private Sub ToolStripMenuItemNewProject_Click(sender As Object, e As EventArgs)
        If Not gbEditMode Then
        End If
    End Sub

    ''' <summary>
    ''' Both export entries are blocked while edit mode is on.
    ''' </summary>
    Private Sub ToolStripMenuItemXML_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem9.Click, ToolStripMenuItemXML.Click
        If Not gbEditMode Then
            exportXML()
        End If
    End Sub

    Private Sub ToolStripMenuItemXLS_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItemExportXLSX.Click, ToolStripMenuItemXLS.Click
        If Not gbEditMode Then
            exportExcel()
        End If
    End Sub
End Class
