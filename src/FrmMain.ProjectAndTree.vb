' Handles the project lifecycle and the navigation tree of the main form. It starts an empty
' project on a temporary SQLite work database. It saves by writing that database and compressing a
' copy of it into the user file, pages the result grid in blocks of 1000 rows, and turns checkbox
' filter selections into a new filter rule. The tree is built with the file name as root and two
' groups, attributes with their values and rules with their lines, from the shared collections
' gcAttributes and GcRules, and tree selection drives the tabs and grids by matching node order to
' collection order. Most handlers do nothing while gbEditMode is set, and Option Compare Text
' makes string comparisons in this file ignore case.
Option Compare Text

Imports System.IO

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns the filter checkbox lists shown above the result grid into a new filter rule: value 1
    ''' becomes an "=" line, value 2 a "&lt;&gt;" line, and other values are skipped. It runs only
    ''' while the result is current and no edit is in progress, then removes the checkbox lists and
    ''' rebuilds the rules grid, the tree and the table.
    ''' </summary>
    Private Sub ToolStripButtonFilter2Rule_Click(sender As Object, e As EventArgs) Handles ToolStripButtonFilter2Rule.Click
        If gbResultIsUpToDate = False Or gbEditMode = True Then Exit Sub

        ' With five rules already defined giNumberOfRules is 5 and the action is refused; with
        ' four it passes and the new rule becomes the fifth.
        If ONELicense.LiteMode = True Then
            If giNumberOfRules > 4 Then
                MsgBox("In der Lite Edition können maximal 5 Aktionen verwendet werden")
                Exit Sub
            End If
        End If

        Dim sAttrName As String = ""
        Dim sValueName As String = ""
        Dim iAttr As Integer = 0
        Dim iValue As Integer = 0
        Dim bExit_Loop As Boolean = False
        Dim sCompareOP As String = ""
        Dim sInformation As String = ""
        Dim sRuleName As String = ""
        Dim oClassRuleLines As New ClassRuleLines
        Dim iLineCount As Integer = 0

        ' The undo snapshot is taken before the rule is added, so undoing returns to the rule set
        ' without it.
        addUNDO(eJobElement.Rule)
        ' The form stays disabled and the result panel hidden until the end of the method, where
        ' both are restored after generatetable.
        Me.Enabled = False
        Application.UseWaitCursor = True
        SplitContainerResult.Visible = False

        sRuleName = "Aktion " & GenerateUniqueRuleNr(giNumberOfRules + 1).ToString

        Dim ClassRules As New ClassRules
        ClassRules.RuleName = sRuleName
        ClassRules.Action = 1 '--> Filter
        ClassRules.Information = sInformation
        ' The counter is raised together with the Add, because every later step addresses the new
        ' rule as GcRules(giNumberOfRules - 1).
        giNumberOfRules += 1
        GcRules.Add(ClassRules)

        ' A first pass only counts the selected lists, so the second pass knows which line is the
        ' last one and must get no connector.
        For Each ctl As Control In SplitContainerResult.Panel1.Controls
            If TypeOf ctl Is ucCheckBoxList Then
                Dim cCheckBox As ucCheckBoxList = ctl
                If cCheckBox.value = 1 Or cCheckBox.value = 2 Then
                    iLineCount += 1
                End If
            End If
        Next

        For Each ctl As Control In SplitContainerResult.Panel1.Controls
            If TypeOf ctl Is ucCheckBoxList Then
                Dim cCheckBox As ucCheckBoxList = ctl
                If cCheckBox.value = 1 Or cCheckBox.value = 2 Then
                    If cCheckBox.value = 1 Then
                        sCompareOP = "="
                    Else
                        sCompareOP = "<>"
                    End If

                    ' The tag is mapped to an element code whose first character is dropped. The
                    ' rest is read as a number and one is added, giving a 1-based position counted
                    ' across the values of all attributes in order. Val yields 0 for text it
                    ' cannot read, so such a code maps to position 1.
                    Dim gInd As Integer = Val(getElementECodeFromHeader(ctl.Tag.ToString).Remove(0, 1)) + 1
                    iAttr = 0
                    iValue = gInd

                    bExit_Loop = False
                    ' Subtracts each attribute's value count until the position falls inside one
                    ' attribute. Example: with attributes of 3 and 4 values and a position of 5, 5
                    ' exceeds 3, so the position becomes 2 in attribute 1, which selects that
                    ' attribute's value at index 1.
                    Do Until bExit_Loop = True
                        If iValue <= gcAttributes(iAttr).NumberOfValues Then
                            sAttrName = gcAttributes(iAttr).AttributeName
                            sValueName = gcAttributes(iAttr)(iValue - 1).ValueName
                            oClassRuleLines.OpenBracket = ""
                            oClassRuleLines.AttributeName = sAttrName
                            oClassRuleLines.CompareOP = sCompareOP
                            oClassRuleLines.ValueName = sValueName
                            oClassRuleLines.ClosedBracket = ""
                            ' Every line but the last is joined with "UND". With three selected
                            ' lists the rule holds 0, 1 and 2 lines before each add, so the tests
                            ' 1 < 3 and 2 < 3 give "UND" and 3 < 3 gives an empty connector.
                            If (GcRules(giNumberOfRules - 1).NumberOfRuleLines + 1) < iLineCount Then
                                oClassRuleLines.AndOrOP = "UND"
                            Else
                                oClassRuleLines.AndOrOP = ""
                            End If

                            GcRules(giNumberOfRules - 1).AddRuleLine(oClassRuleLines)
                            bExit_Loop = True
                        Else
                            iValue -= gcAttributes(iAttr).NumberOfValues
                            iAttr += 1
                        End If
                    Loop
                End If
            End If
        Next
        GcRules(giNumberOfRules - 1)(GcRules(giNumberOfRules - 1).NumberOfRuleLines - 1).AndOrOP = ""

        RefreshDGVRules(False)
        RefreshTreeview()
        treeViewClasses.ExpandAll()

        ' Runs backwards because disposing a control removes it from its parent's collection and
        ' shifts the later indexes. Only the checkbox lists are removed; other controls in the
        ' panel stay.
        For iAttr = SplitContainerResult.Panel1.Controls.Count - 1 To 0 Step -1
            If TypeOf SplitContainerResult.Panel1.Controls(iAttr) Is ucCheckBoxList Then
                SplitContainerResult.Panel1.Controls(iAttr).Dispose()
            End If
        Next
        generatetable()
        Application.UseWaitCursor = False
        SplitContainerResult.Visible = True
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' Replaces the current project with an empty one. After confirmation when there are unsaved
    ''' changes, the old work database is closed and deleted and a free name in the temp folder is
    ''' chosen. Global state is then reset, the tree skeleton built and a new SQLite connection
    ''' opened on the new work path.
    ''' </summary>
    Private Sub NewProject()
        If gbEditMode = True Then Exit Sub
        If gbProjectModified Then
            Dim bQuestion As MsgBoxResult = MsgBox("Änderungen an dem aktuellen Projekt wurden noch nicht gespeichert." & Environment.NewLine &
                                                   "Wollen Sie trotzdem ein anderes Projekt öffnen?", MsgBoxStyle.YesNo, "Rückfrage")
            If Not bQuestion = MsgBoxResult.Yes Then Exit Sub
        End If

        Dim bFound As Boolean = False
        Dim i As Integer = 0

        ' The connection is closed and disposed first so the work file is no longer held open when
        ' it is deleted.
        ConnectionWork.Close()
        ConnectionWork.Dispose()

        ' A failed delete is ignored; the old file then still exists, and the name search below
        ' moves past it.
        Try
            If File.Exists(gsDatabaseWork) Then
                Application.DoEvents()
                File.Delete(gsDatabaseWork)
            End If
        Catch
        End Try

        gsFilePathWork = Path.GetTempPath & "ONE\"
        gsFileNameWork = "Unbenannt 1.qon"
        i = 1
        ' Tries "Unbenannt 1.qon", "Unbenannt 2.qon" and so on; if the first two exist in the
        ' folder, i ends at 3 and that name becomes the work path.
        Do Until bFound = True
            If File.Exists(gsFilePathWork & gsFileNameWork) Then
                i += 1
                gsFileNameWork = String.Format("{0} {1}.qon", "Unbenannt", i)
            Else
                gsDatabaseWork = gsFilePathWork & gsFileNameWork
                bFound = True
            End If
        Loop
        gsFileNameUser = gsFileNameWork
        ' An empty user path marks a project that was never saved, which makes the save button
        ' open the Save As dialog first.
        gsDatabaseUser = ""

        resetAll()
        Dim boldFont As Font = New Font(treeViewClasses.Font, FontStyle.Bold)
        Me.Text = gsFileNameUser
        ' The skeleton matches the one RefreshTreeview builds. The two group names, including
        ' their two trailing spaces, are matched by exact text in DrawNode and AfterSelect.
        treeViewClasses.Nodes.Add(gsFileNameUser)
        treeViewClasses.Nodes(0).ToolTipText = gsDatabaseUser
        treeViewClasses.Nodes(0).Nodes.Add("Attribute und Werte  ")
        treeViewClasses.Nodes(0).Nodes(0).NodeFont = boldFont
        treeViewClasses.Nodes(0).Nodes.Add("Regelwerk Aktionen  ")
        treeViewClasses.Nodes(0).Nodes(1).NodeFont = boldFont
        treeViewClasses.ExpandAll()

        ConnectionWork = New SQLite.SQLiteConnection
        ' The path is quoted in the connection string so names with spaces, such as the generated
        ' ones, stay intact.
        ConnectionWork.ConnectionString = $"Data Source={ControlChars.Quote}{gsDatabaseWork}{ControlChars.Quote};"
        ConnectionWork.Open()
    End Sub

    Private Sub ToolStripButtonProjectNew_Click(sender As Object, e As EventArgs) Handles ToolStripButtonProjectNew.Click, ToolStripMenuItemNewProject.Click
        NewProject()
    End Sub

    ''' <summary>
    ''' giPageStart is the 1-based first row and giPageEnd the number of rows on the page, not a row
    ''' index. Going back always yields a full page: from start 2001 the start becomes 1001 with
    ''' 1000 rows.
    ''' </summary>
    Private Sub ToolStripButtonLast1000_Click(sender As Object, e As EventArgs) Handles ToolStripButtonLast1000.Click
        If giPageStart = 1 Or gbEditMode = True Then Exit Sub
        giPageStart -= 1000
        giPageEnd = 1000
        FillDatagridViewResult(False)
    End Sub

    Private Sub ToolStripButtonNext1000_Click(sender As Object, e As EventArgs) Handles ToolStripButtonNext1000.Click
        ' Stops when the current page already reaches past the last row. With giPageMax 2500,
        ' start 1001 and 1000 rows, 2001 is not above 2500, so the start becomes 2001 and the page
        ' holds 2500 - 2001 + 1 = 500 rows. A further click sees 2001 + 500 = 2501 and stops.
        If giPageStart + giPageEnd > giPageMax Or gbEditMode = True Then Exit Sub
        giPageStart += 1000
        If giPageStart + 1000 > giPageMax Then
            giPageEnd = giPageMax - giPageStart + 1
        Else
            giPageEnd = 1000
        End If
        FillDatagridViewResult(False)
    End Sub

    ''' <summary>
    ''' Disposes every control in the panel, not only the checkbox lists. It walks backwards because
    ''' each disposal removes the control from the collection.
    ''' </summary>
    Public Sub removeFilterBlocks()
        For iFilter As Integer = SplitContainerResult.Panel1.Controls.Count - 1 To 0 Step -1
            SplitContainerResult.Panel1.Controls(iFilter).Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Removes the node at startIndex and reinserts it at endIndex. For [A, B, C] with 0 and 1,
    ''' removal gives [B, C] and insertion at 1 gives [B, A, C], which exchanges two neighbours.
    ''' </summary>
    Private Sub SwapTreeNodes(ByVal nodes As TreeNodeCollection, ByVal startIndex As Integer, ByVal endIndex As Integer)
        Dim tmp As TreeNode = nodes.Item(startIndex), tmp2 = nodes.Item(endIndex)
        nodes.Remove(tmp)
        nodes.Insert(endIndex, tmp)
    End Sub

    ''' <summary>
    ''' Draws the tab headers itself. The selected tab gets a blue background with white text, the
    ''' others a light grey background with black text, and the text is centred horizontally and
    ''' moved down 5 pixels inside the tab bounds.
    ''' </summary>
    Private Sub tabControlDefinitions_DrawItem(sender As Object, e As DrawItemEventArgs) Handles tabControlDefinitions.DrawItem
        Dim g As Graphics = e.Graphics
        Dim tp As TabPage = tabControlDefinitions.TabPages(e.Index)
        Dim br As Brush

        Dim sf As New StringFormat
        Dim r As New RectangleF(e.Bounds.X, e.Bounds.Y + 5, e.Bounds.Width, e.Bounds.Height - 2)

        sf.Alignment = StringAlignment.Center

        Dim strTitle As String = tp.Text

        If tabControlDefinitions.SelectedIndex = e.Index Then
            br = New SolidBrush(Color.FromArgb(0, 122, 204))
            g.FillRectangle(br, e.Bounds)
            br = New SolidBrush(Color.White)
            g.DrawString(strTitle, tabControlDefinitions.Font, br, r, sf)
        Else
            br = New SolidBrush(Color.FromArgb(239, 239, 242))
            g.FillRectangle(br, e.Bounds)
            br = New SolidBrush(Color.Black)
            g.DrawString(strTitle, tabControlDefinitions.Font, br, r, sf)
        End If
    End Sub

    Private Sub tabControlDefinitions_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles tabControlDefinitions.Selecting
        ' Tab changes are refused while an edit is in progress, so the visible page stays fixed
        ' until the edit ends.
        If gbEditMode = True Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Saves to the existing user file. A project without a user path goes through the Save As
    ''' dialog first; if that is cancelled the path is still empty and nothing more happens.
    ''' </summary>
    Private Sub ToolStripButtonSave_Click(sender As Object, e As EventArgs) Handles ToolStripButtonSave.Click, speichernToolStripMenuItem.Click
        If gsDatabaseUser = "" Then SaveOneFile()
        If gsDatabaseUser = "" Then Exit Sub
        If gbEditMode = True Then Exit Sub

        ' DoEvents lets the status text and wait cursor repaint before the long save starts. Every
        ' branch below restores the enabled state, both cursors and the status text.
        Me.Enabled = False
        toolStripStatusLabelStatus.Text = "Datei wird gespeichert..."
        Application.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        ' A file removed since the last save is written anew.
        If Not File.Exists(gsDatabaseUser) OrElse (File.GetAttributes(gsDatabaseUser) And FileAttributes.ReadOnly) = 0 Then
            ' The work database is copied only after saveAllAsync has been called. A failed
            ' database write was reported by the worker and leaves the user file as it is.
            saveAllAsync()
            If Not _bSaveFailed Then
                Try
                    ' The user file is deleted before it is rewritten. If the delete, the copy or
                    ' the compression fails, the UI is restored and the save is abandoned.
                    File.Delete(gsDatabaseUser)

                    ' Compression reads a copy, not the work file held open by ConnectionWork. The
                    ' copy is removed afterwards; one left over from an earlier save is replaced.
                    File.Copy(gsDatabaseWork, gsDatabaseWork & "_", True)
                    Compress(New FileInfo(gsDatabaseWork & "_"), gsDatabaseUser)
                    File.Delete(gsDatabaseWork & "_")
                Catch
                    Me.Enabled = True
                    Application.UseWaitCursor = False
                    Me.Cursor = Cursors.Default
                    toolStripStatusLabelStatus.Text = "Bereit"
                    MsgBox("Datei bzw. Verzeichnis ist schreibgeschützt.", MsgBoxStyle.Critical, Title:="Speichern nicht möglich")
                    Exit Sub
                End Try

                ' The recent-file list and the modified flag are updated only after a successful
                ' compress, so after a failed save NewProject still asks for confirmation.
                saveLastFiles(gsDatabaseUser)
                getLastFiles()
                gbProjectModified = False
            End If

            Me.Enabled = True
            Application.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            toolStripStatusLabelStatus.Text = "Bereit"
        Else
            Me.Enabled = True
            Application.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            toolStripStatusLabelStatus.Text = "Bereit"
            MsgBox("Datei bzw. Verzeichnis ist schreibgeschützt.", MsgBoxStyle.Critical, Title:="Speichern nicht möglich")
        End If
    End Sub

    ''' <summary>
    ''' Save As: asks for a target, records it as the user path, writes the work database, then
    ''' compresses a copy of it into the chosen file. With andOpen set, the saved file is reopened
    ''' through OpenONEFile. Any exception in these steps is reported as a write-protected folder
    ''' and the UI is restored.
    ''' </summary>
    Sub SaveOneFile(Optional andOpen As Boolean = False)
        If gbEditMode = True Then Exit Sub

        Dim oSaveFileDialog As New SaveFileDialog With {
            .Filter = "ONE-Datei|*.qon",
            .Title = "Speichern unter...",
            .DefaultExt = "qon",
            .FileName = gsFileNameUser
        }
        If oSaveFileDialog.ShowDialog = DialogResult.OK Then
            If Not oSaveFileDialog.FileName = "" Then
                Try
                    toolStripStatusLabelStatus.Text = "Datei wird gespeichert..."
                    Application.UseWaitCursor = True
                    Me.Cursor = Cursors.Default
                    Application.DoEvents()

                    Me.Enabled = False

                    gsDatabaseUser = oSaveFileDialog.FileName
                    saveAllAsync()
                    ' A failed database write was reported by the worker; no file is written.
                    If Not _bSaveFailed Then
                        File.Copy(gsDatabaseWork, gsDatabaseWork & "_", True)
                        Compress(New FileInfo(gsDatabaseWork & "_"), oSaveFileDialog.FileName)
                        File.Delete(gsDatabaseWork & "_")

                        saveLastFiles(gsDatabaseUser)
                        getLastFiles()
                        If andOpen Then OpenONEFile(gsDatabaseUser, False, False)

                        ' Cleared only on the successful path, so a failed database write keeps
                        ' the project marked as modified.
                        gbProjectModified = False
                    End If
                    Me.Enabled = True
                    Me.Cursor = Cursors.Default
                    Application.UseWaitCursor = False
                    toolStripStatusLabelStatus.Text = "Bereit"
                Catch
                    Me.Enabled = True
                    Application.UseWaitCursor = False
                    Me.Cursor = Cursors.Default
                    toolStripStatusLabelStatus.Text = "Bereit"
                    MsgBox("Verzeichnis ist schreibgeschützt.", MsgBoxStyle.Critical, Title:="Speichern nicht möglich")
                End Try
            End If
        End If
    End Sub

    Private Sub ToolStripButtonAppQuit_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItemButtonQuit.Click
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Rule nodes whose rule has Action 0 and that sit directly under the rules group are drawn in
    ''' dark red. All other nodes get white text when selected and black otherwise. A selected node
    ''' gets a blue background and the others WhiteSmoke, and the node's own font is used when set,
    ''' else the tree font.
    ''' </summary>
    Private Sub TreeViewClasses_DrawNode(sender As Object, e As System.Windows.Forms.DrawTreeNodeEventArgs) Handles treeViewClasses.DrawNode
        Dim iRuleIndex As Integer = GetRuleDefinitionIndexByRuleName(e.Node.Text)
        Dim iAction As Integer = 1 '--> Filter
        If iRuleIndex <> -1 Then
            If GcRules(iRuleIndex).Action = 0 Then
                If e.Node.Parent.Text = "Regelwerk Aktionen  " Then
                    iAction = 0 '--> Filter leeren
                End If
            End If
        End If

        ' The state is a set of flags, so the bitwise test is non-zero whenever Selected is among
        ' them.
        If e.State And TreeNodeStates.Selected Then
            e.Graphics.FillRectangle(Brushes.CornflowerBlue, e.Bounds)
            If iAction = 1 Then
                TextRenderer.DrawText(e.Graphics, e.Node.Text, If(e.Node.NodeFont, treeViewClasses.Font),
                                      e.Bounds, Color.White, Color.Empty,
                                      TextFormatFlags.VerticalCenter)
            Else
                TextRenderer.DrawText(e.Graphics, e.Node.Text, If(e.Node.NodeFont, treeViewClasses.Font),
                                      e.Bounds, Color.DarkRed, Color.Empty,
                                      TextFormatFlags.VerticalCenter)
            End If
        Else
            e.Graphics.FillRectangle(Brushes.WhiteSmoke, e.Bounds)
            If iAction = 1 Then
                TextRenderer.DrawText(e.Graphics, e.Node.Text, If(e.Node.NodeFont, treeViewClasses.Font),
                                      e.Bounds, Color.Black, Color.Empty,
                                      TextFormatFlags.VerticalCenter)
            Else
                TextRenderer.DrawText(e.Graphics, e.Node.Text, If(e.Node.NodeFont, treeViewClasses.Font),
                                      e.Bounds, Color.DarkRed, Color.Empty,
                                      TextFormatFlags.VerticalCenter)
            End If
        End If

        ' Each node at index 1 of its parent gets AliceBlue as fore colour, assigned only when it
        ' differs so repeated draws do not reassign it.
        If e.Node.Index = 1 AndAlso e.Node.ForeColor <> Color.AliceBlue Then
            e.Node.ForeColor = Color.AliceBlue
        End If
    End Sub

    ''' <summary>
    ''' Maps the node level to a tab and a grid selection. Level 0 is the file root, level 1 a
    ''' group, level 2 an attribute or a rule, and level 3 a value or a rule line. The group is told
    ''' apart by the exact text of the parent or grandparent.
    ''' </summary>
    Private Sub treeViewClasses_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles treeViewClasses.AfterSelect

        If gbEditMode = True Then Exit Sub

        Select Case treeViewClasses.SelectedNode.Level
            Case 0 ' Dateibaum
                tabControlDefinitions.SelectTab(0)
            Case 1 ' Oberpunkt
                If treeViewClasses.SelectedNode.Text = "Attribute und Werte  " Then
                    tabControlDefinitions.SelectTab(1)
                Else
                    tabControlDefinitions.SelectTab(2)
                End If
            Case 2
                If treeViewClasses.SelectedNode.Parent.Text = "Attribute und Werte  " Then
                    ' Klassen-Punkt
                    giSelectedAttributeID = GetClassIndex(treeViewClasses.SelectedNode.Text)
                    ' _bTreeviewSelect is raised only while the grid selection is being set from
                    ' the tree and lowered right after.
                    _bTreeviewSelect = True
                    tabControlDefinitions.SelectTab(1)
                    ' DoEvents lets the tab switch finish before the grid's current cell is set.
                    ' The row index is the attribute's position in gcAttributes, so grid rows must
                    ' be in collection order.
                    Application.DoEvents()
                    DataGridViewAttributes.CurrentCell = DataGridViewAttributes(0, giSelectedAttributeID)
                    DataGridViewAttributes.Rows(giSelectedAttributeID).Selected = True
                    _bTreeviewSelect = False
                Else
                    gsSelectedRuleName = treeViewClasses.SelectedNode.Text
                    giSelectedRuleID = GetRuleDefinitionIndexByRuleName(gsSelectedRuleName)
                    _bTreeviewSelect = True
                    tabControlDefinitions.SelectTab(2)
                    Application.DoEvents()
                    dataGridViewRules.CurrentCell = dataGridViewRules(0, giSelectedRuleID)
                    dataGridViewRules.Rows(giSelectedRuleID).Selected = True
                    _bTreeviewSelect = False
                    ShowRuleLinesAndCheckRules(giSelectedRuleID)
                    giSelectedRuleLineID = 0
                End If
            Case 3
                If treeViewClasses.SelectedNode.Parent.Parent.Text = "Attribute und Werte  " Then
                    ' Wert-Punkt
                    gsSelectedAttributeName = treeViewClasses.SelectedNode.Parent.Text
                    giSelectedAttributeID = GetClassIndex(gsSelectedAttributeName)
                    _bTreeviewSelect = True
                    tabControlDefinitions.SelectTab(1)
                    Application.DoEvents()
                    DataGridViewAttributes.CurrentCell = DataGridViewAttributes(0, giSelectedAttributeID)
                    DataGridViewAttributes.Rows(giSelectedAttributeID).Selected = True
                    _bTreeviewSelect = False
                    ShowValues()
                    ' e.Node.Index works as the value row because RefreshTreeview adds value nodes
                    ' in the same order as the attribute's values.
                    DataGridViewValues.CurrentCell = DataGridViewValues(0, e.Node.Index)
                    DataGridViewValues.Rows(e.Node.Index).Selected = True
                Else
                    ' Regelzeilen-Punkt
                    gsSelectedRuleName = treeViewClasses.SelectedNode.Parent.Text
                    giSelectedRuleID = GetRuleDefinitionIndexByRuleName(gsSelectedRuleName)
                    _bTreeviewSelect = True
                    tabControlDefinitions.SelectTab(2)
                    Application.DoEvents()
                    dataGridViewRules.CurrentCell = dataGridViewRules(0, giSelectedRuleID)
                    dataGridViewRules.Rows(giSelectedRuleID).Selected = True
                    _bTreeviewSelect = False
                    ShowRuleLinesAndCheckRules(giSelectedRuleID)
                    ' e.Node.Index works as the rule line row because RefreshTreeview adds line
                    ' nodes in the rule's line order.
                    dataGridViewRuleLines.CurrentCell = dataGridViewRuleLines(0, e.Node.Index)
                    dataGridViewRuleLines.Rows(e.Node.Index).Selected = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Scans the first column of the first giNumberOfRules rows of the rule grid and returns the
    ''' first matching row, or -1. Under Option Compare Text the match ignores case, so "aktion 2"
    ''' finds "Aktion 2".
    ''' </summary>
    Private Function getRuleRowIndexByName(NameOfRule As String) As Integer
        For i As Integer = 0 To giNumberOfRules - 1
            If dataGridViewRules(0, i).Value.ToString = NameOfRule Then
                Return i
            End If
        Next
        getRuleRowIndexByName = -1
    End Function

    ''' <summary>
    ''' On Enter, a level 0 node is taken as an attribute name with no value selected (-1), and any
    ''' deeper node as a value whose parent names the attribute. Exceptions are swallowed, so the
    ''' selection fields keep whatever was assigned before the failing step.
    ''' </summary>
    Private Sub treeViewClasses_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar.ToString = Microsoft.VisualBasic.ChrW(ConsoleKey.Enter) Then
            Try
                If treeViewClasses.SelectedNode.Level = 0 Then
                    giSelectedAttributeID = GetClassIndex(treeViewClasses.SelectedNode.Text)
                    gcSelectedAttribute = gcAttributes.Item(giSelectedAttributeID)
                    giSelectedValueID = -1
                Else
                    giSelectedAttributeID = GetClassIndex(treeViewClasses.SelectedNode.Parent.Text)
                    gcSelectedAttribute = gcAttributes.Item(giSelectedAttributeID)
                    giSelectedValueID = gcSelectedAttribute.GetvalueIndex(treeViewClasses.SelectedNode.Text)
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Applies the same selection logic as the Enter key handler, on double-click.
    ''' </summary>
    Private Sub treeViewClasses_DoubleClick(sender As Object, e As EventArgs)
        Try
            If treeViewClasses.SelectedNode.Level = 0 Then
                giSelectedAttributeID = GetClassIndex(treeViewClasses.SelectedNode.Text)
                gcSelectedAttribute = gcAttributes.Item(giSelectedAttributeID)
                giSelectedValueID = -1
            Else
                giSelectedAttributeID = GetClassIndex(treeViewClasses.SelectedNode.Parent.Text)
                gcSelectedAttribute = gcAttributes.Item(giSelectedAttributeID)
                giSelectedValueID = gcSelectedAttribute.GetvalueIndex(treeViewClasses.SelectedNode.Text)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Resets colours on four levels, which covers the root, the groups, the attributes or rules,
    ''' and their values or rule lines.
    ''' </summary>
    Private Sub UnmarkTreeviewNodes()
        For Each objTreeNode As TreeNode In treeViewClasses.Nodes
            objTreeNode.BackColor = Color.WhiteSmoke
            objTreeNode.ForeColor = Color.Black
            For Each TreeNode As TreeNode In objTreeNode.Nodes
                TreeNode.BackColor = Color.WhiteSmoke
                TreeNode.ForeColor = Color.Black
                For Each oObjects As TreeNode In TreeNode.Nodes
                    oObjects.BackColor = Color.WhiteSmoke
                    oObjects.ForeColor = Color.Black
                    For Each oObjects2 As TreeNode In oObjects.Nodes
                        oObjects2.BackColor = Color.WhiteSmoke
                        oObjects2.ForeColor = Color.Black
                    Next
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Clears and rebuilds the whole tree from gcAttributes and GcRules. Child order follows the
    ''' collection indexes, which the selection code relies on when it uses node indexes as grid
    ''' rows.
    ''' </summary>
    Sub RefreshTreeview()
        Dim LineString As String = ""
        Dim i As Integer
        Dim j As Integer

        Dim boldFont As Font = New Font(treeViewClasses.Font, FontStyle.Bold)
        Me.Text = gsFileNameUser 'Dateiname anzeigen
        treeViewClasses.Nodes.Clear()

        treeViewClasses.Nodes.Add(gsFileNameUser)
        treeViewClasses.Nodes(0).ToolTipText = gsDatabaseUser
        treeViewClasses.Nodes(0).Nodes.Add("Attribute und Werte  ")
        treeViewClasses.Nodes(0).Nodes(0).NodeFont = boldFont
        For i = 0 To giNumberOfAttributes - 1
            treeViewClasses.Nodes(0).Nodes(0).Nodes.Add(gcAttributes(i).AttributeName)
            For j = 0 To gcAttributes(i).NumberOfValues - 1
                treeViewClasses.Nodes(0).Nodes(0).Nodes(i).Nodes.Add(gcAttributes(i)(j).ValueName)
            Next
        Next i

        treeViewClasses.Nodes(0).Nodes.Add("Regelwerk Aktionen  ")
        treeViewClasses.Nodes(0).Nodes(1).NodeFont = boldFont
        For i = 0 To giNumberOfRules - 1
            treeViewClasses.Nodes(0).Nodes(1).Nodes.Add(GcRules(i).RuleName)
            For j = 0 To GcRules(i).NumberOfRuleLines - 1
                LineString = ""
                With GcRules(i)(j)
                    ' Brackets are joined without spaces and the result trimmed, so an empty
                    ' connector leaves no trailing space. "(", "A", "=", "x", ")" and "UND" give
                    ' "(A = x) UND", and without the connector "(A = x)".
                    LineString = Trim(.OpenBracket & .AttributeName & " " & .CompareOP & " " & .ValueName & .ClosedBracket & " " & .AndOrOP)
                    treeViewClasses.Nodes(0).Nodes(1).Nodes(i).Nodes.Add(LineString)
                End With
            Next j
        Next i
    End Sub

    ''' <summary>
    ''' Sorts the attributes with AttrSorterAZ; at least two attributes are needed. Edit mode is set
    ''' for the duration so handlers that check it stay out. The undo snapshot precedes the sort,
    ''' and the redo list is cleared because a new change invalidates it.
    ''' </summary>
    Private Sub ToolStripButtonAttrSortAZ_Click(sender As Object, e As EventArgs) Handles ToolStripButtonAttrSortAZ.Click
        If gbEditMode = True Or giNumberOfAttributes < 2 Then Exit Sub
        gbEditMode = True
        addUNDO(eJobElement.Attribute)
        listREDO.Clear()
        disableREDO()
        ResultIsUpToDate(False)
        gcAttributes.Sort(New AttrSorterAZ)
        ' BeginUpdate and EndUpdate wrap the rebuild so the tree repaints once, and selection is
        ' reset to the first attribute afterwards.
        treeViewClasses.BeginUpdate()
        RefreshDGVAttributes()
        RefreshTreeview()
        treeViewClasses.ExpandAll()
        giSelectedAttributeID = 0
        gsSelectedAttributeName = gcAttributes.Item(giSelectedAttributeID).AttributeName
        EnsureVisibleAttribute()
        ShowValues()
        treeViewClasses.EndUpdate()
        gbEditMode = False
    End Sub

    ''' <summary>
    ''' Runs the same steps as the A–Z sort, with AttrSorterZA as the comparer.
    ''' </summary>
    Private Sub ToolStripButtonAttrSortZA_Click(sender As Object, e As EventArgs) Handles ToolStripButtonAttrSortZA.Click
        If gbEditMode = True Or giNumberOfAttributes < 2 Then Exit Sub
        gbEditMode = True
        addUNDO(eJobElement.Attribute)
        listREDO.Clear()
        disableREDO()

        ResultIsUpToDate(False)
        gcAttributes.Sort(New AttrSorterZA)
        treeViewClasses.BeginUpdate()
        RefreshDGVAttributes()
        RefreshTreeview()
        treeViewClasses.ExpandAll()
        giSelectedAttributeID = 0
        gsSelectedAttributeName = gcAttributes.Item(giSelectedAttributeID).AttributeName
        EnsureVisibleAttribute()
        ShowValues()
        treeViewClasses.EndUpdate()
        gbEditMode = False
    End Sub

End Class
