' Provides undo/redo, edit-mode switching, rule combining, copying and pasting of values, and the
' comments tab of the main form, all working on the shared global collections gcAttributes and
' GcRules and on the selection indices. Every editing handler calls addUNDO before it changes
' anything, so the newest entry holds the state from before that change. doUNREDO takes the newest
' entry from one list, pushes an opposite entry onto the other list, then restores the counts,
' collections, grids and tree view from the entry it took. While a grid cell is being edited,
' setEditMode turns gbEditMode on; doUNREDO and the export handlers then do nothing, and the menus
' are disabled. The comments tab can turn selected text into a new attribute, or into a new value
' of an existing attribute, through toolbar buttons or a right-click menu built on the spot.
Option Compare Text
Imports ONE.Functions
Imports System.Data.SQLite
Imports ONE.Globals
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.Win32
Imports System.ComponentModel
Imports ONE.ONECode
Imports System.AppDomain

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Index of the rule whose lines AddRuleAND_Click or AddRuleOR_Click last appended, read from
    ''' the clicked menu item's Tag; -1 until one of them runs.
    ''' </summary>
    Private _iSelectedRuleIndex As Integer = -1
    ''' <summary>
    ''' Set True only while code in this file changes grid selection, and set False right after, so
    ''' handlers that read it can tell those changes apart from user clicks.
    ''' </summary>
    Private _bTreeviewSelect As Boolean = False
    Private _bLoadMode As Boolean = False
    Private _bRuleAddMode As Boolean = False
    Private _bRuleLinesAddMode As Boolean = False
    Private _iMemSelectedRuleIndex As Integer = -1
    Private _iMemSelectedRuleLineIndex As Integer = -1
    Private _iTreeviewSelectedRule As Integer = -1
    Private _iTreeviewSelectedRuleline As Integer = -1
    Private _bInvalidKey As Boolean = False
    Private _bSaveFailed As Boolean = False
    Public listFields As New List(Of String)
    Public listValues As New List(Of Integer)
    Private listCheckListBox As New List(Of Integer)
    ''' <summary>
    ''' Calculation worker; ToolStripDropDownButtonCancel_Click asks it to stop through CancelAsync.
    ''' </summary>
    Private bwGenerate As BackgroundWorker = New BackgroundWorker
    Private bwSave As BackgroundWorker = New BackgroundWorker

    ''' <summary>
    ''' WithEvents lets handlers elsewhere in the class subscribe to the current application
    ''' domain's events with a Handles clause.
    ''' </summary>
    Private WithEvents Domaene As AppDomain = AppDomain.CurrentDomain

    Public Sub New()
        InitializeComponent()
        ' Mono creates a form's BindingContext on first use and then rebinds every grid, which
        ' drops the result table's column tags and ends a running cell edit; so it exists from the start.
        BindingContext = New BindingContext()
    End Sub

#Region "Undo/Redo"
    ''' <summary>
    ''' Appends an entry for the current state before a change. When the count reaches 1, the list
    ''' was empty and undo becomes available. When it reaches 21, the oldest entry is dropped, so at
    ''' most 20 steps are kept: with 20 entries, one more makes 21 and index 0 is removed, leaving
    ''' 20.
    ''' </summary>
    Sub addUNDO(ByVal jobElement As eJobElement)
        listUNDO.Add(New ClassUNREDO(jobElement, ""))

        Select Case listUNDO.Count
            Case 1
                enableUNDO()
            Case 21
                listUNDO.RemoveAt(0)
        End Select
    End Sub
    ''' <summary>
    ''' Redo has no cap; the list is only cleared in setEditMode and
    ''' ToolStripButtonSelNewAttribute_Click. A count of 1 means it was empty, so redo is enabled.
    ''' </summary>
    Sub addREDO(ByVal jobElement As eJobElement)
        listREDO.Add(New ClassUNREDO(jobElement, ""))

        Select Case listREDO.Count
            Case 1
                enableREDO()
        End Select
    End Sub

    ''' <summary>
    ''' Restores the newest entry of the chosen list. Example: undo holds [A, B] and redo is empty.
    ''' Undo reads B, pushes an entry for the current state onto redo, restores B and removes it,
    ''' leaving undo [A] and redo [B']. Nothing happens during a cell edit or when the list is
    ''' empty.
    ''' </summary>
    Sub doUNREDO(ByVal action As UNREDO)
        If gbEditMode Then Exit Sub
        Dim undoredoAction As ClassUNREDO

        If action = UNREDO.UNDO Then
            If listUNDO.Count = 0 Then Exit Sub
            ' The entry is only read here; it stays in the list until the restore below has
            ' finished.
            undoredoAction = listUNDO.Item(listUNDO.Count - 1)
            ' The opposite entry is created here, before anything below overwrites the current
            ' state, from the attribute or rule that the entry restores, not the one selected now.
            ' The entry being restored is removed only at the end.
            If undoredoAction.JobElement = eJobElement.Value Then giSelectedAttributeID = undoredoAction.iSelectedAttributeID
            If undoredoAction.JobElement = eJobElement.Ruleline Then giSelectedRuleID = undoredoAction.iSelectedRuleID
            ' Undoing makes the current state redoable.
            addREDO(undoredoAction.JobElement)
        Else
            If listREDO.Count = 0 Then Exit Sub
            undoredoAction = listREDO.Item(listREDO.Count - 1)
            If undoredoAction.JobElement = eJobElement.Value Then giSelectedAttributeID = undoredoAction.iSelectedAttributeID
            If undoredoAction.JobElement = eJobElement.Ruleline Then giSelectedRuleID = undoredoAction.iSelectedRuleID
            ' Redoing makes the current state undoable again. addUNDO's cap of 20 applies here as
            ' well.
            addUNDO(undoredoAction.JobElement)
        End If

        With undoredoAction

            ' Counts and the selected rule are restored before the collections, because the
            ' refresh calls below read these globals.
            giNumberOfAttributes = .iNumberOfAttributes
            giSelectedRuleID = .iSelectedRuleID
            giNumberOfRules = .iNumberOfRules

            ' Each element kind restores only what it changed: Comment restores the text,
            ' Attribute replaces both collections, Value replaces all rules and the values of one
            ' attribute, Rule replaces all rules, and Ruleline replaces the lines of one rule.
            Select Case .JobElement
                Case eJobElement.Comment
                    rtbComments.Text = .Comment
                    rtbComments.SelectionStart = rtbComments.TextLength
                    tabControlDefinitions.SelectedIndex = 0
                Case eJobElement.Attribute
                    ' The attribute and value grids are cleared before the collections are
                    ' swapped, so no row keeps pointing at an attribute that no longer exists.
                    DataGridViewAttributes.Rows.Clear()
                    DataGridViewValues.Rows.Clear()
                    GcRules.Clear()
                    ' Rules are restored along with attributes because rule lines point at
                    ' attributes and values, and an attribute change can change them.
                    GcRules.AddRange(.Rules)
                    gcAttributes.Clear()
                    gcAttributes.AddRange(.Attributes)
                    RefreshTreeview()
                    RefreshDGVAttributes()
                    giSelectedAttributeID = .iSelectedAttributeID
                    If giSelectedAttributeID <> -1 Then
                        ' The restored row and cell are selected with _bTreeviewSelect raised,
                        ' then ShowValues fills the value grid for that attribute.
                        _bTreeviewSelect = True
                        tabControlDefinitions.SelectTab(1)
                        DataGridViewAttributes.CurrentCell = DataGridViewAttributes.Item(0, giSelectedAttributeID)
                        DataGridViewAttributes.Rows(giSelectedAttributeID).Selected = True
                        ShowValues()
                        If gcAttributes(.iSelectedAttributeID).NumberOfValues > 0 And .iSelectedValueID > -1 Then
                            DataGridViewValues.CurrentCell = DataGridViewValues.Item(0, .iSelectedValueID)
                            DataGridViewValues.Rows(.iSelectedValueID).Selected = True
                        End If
                        giSelectedValueID = .iSelectedValueID
                        _bTreeviewSelect = False
                    End If
                    ' The rule grid is refreshed only when rules exist.
                    If giNumberOfRules > 0 Then RefreshDGVRules(True)
                Case eJobElement.Value
                    GcRules.Clear()
                    GcRules.AddRange(.Rules)
                    ' Only the values of the attribute stored in the entry are replaced; the other
                    ' attributes keep their current values.
                    gcAttributes(.iSelectedAttributeID).ImportValues(.Values.ToArray())
                    RefreshTreeview()
                    giSelectedAttributeID = .iSelectedAttributeID
                    If giSelectedAttributeID <> -1 Then
                        _bTreeviewSelect = True
                        tabControlDefinitions.SelectTab(1)
                        DataGridViewAttributes.CurrentCell = DataGridViewAttributes.Item(0, giSelectedAttributeID)
                        DataGridViewAttributes.Rows(giSelectedAttributeID).Selected = True
                        ShowValues()
                        If .iSelectedValueID <> -1 Then
                            DataGridViewValues.CurrentCell = DataGridViewValues.Item(0, .iSelectedValueID)
                            DataGridViewValues.Rows(.iSelectedValueID).Selected = True
                        End If
                        giSelectedValueID = .iSelectedValueID
                        _bTreeviewSelect = False
                    End If
                    If giNumberOfRules > 0 Then RefreshDGVRules(True)
                Case eJobElement.Rule
                    GcRules.Clear()
                    GcRules.AddRange(.Rules)
                    RefreshTreeview()
                    ' The rule grid is rebuilt first so the restored rule index has a row to
                    ' select. With no selected rule, the rule-line grid is emptied instead.
                    RefreshDGVRules(False)
                    giSelectedRuleID = .iSelectedRuleID
                    If giSelectedRuleID <> -1 Then
                        _bTreeviewSelect = True
                        tabControlDefinitions.SelectTab(2)
                        dataGridViewRules.CurrentCell = dataGridViewRules.Item(0, giSelectedRuleID)
                        dataGridViewRules.Rows(giSelectedRuleID).Selected = True
                        ShowRuleLinesAndCheckRules(giSelectedRuleID)
                        If .iSelectedRuleLineID <> -1 Then
                            dataGridViewRuleLines.CurrentCell = dataGridViewRuleLines.Item(0, .iSelectedRuleLineID)
                            dataGridViewRuleLines.Rows(.iSelectedRuleLineID).Selected = True
                        End If
                        giSelectedRuleLineID = .iSelectedRuleLineID
                        _bTreeviewSelect = False
                    Else
                        dataGridViewRuleLines.Rows.Clear()
                    End If
                Case eJobElement.Ruleline
                    ' Only the lines of the rule stored in the entry are replaced; the other rules
                    ' stay as they are.
                    GcRules(.iSelectedRuleID).ImportRulelines(.RuleLines.ToArray)
                    RefreshTreeview()
                    giSelectedRuleID = .iSelectedRuleID
                    If giSelectedRuleID <> -1 Then
                        _bTreeviewSelect = True
                        tabControlDefinitions.SelectTab(2)
                        dataGridViewRules.CurrentCell = dataGridViewRules.Item(0, giSelectedRuleID)
                        dataGridViewRules.Rows(giSelectedRuleID).Selected = True
                        ShowRuleLinesAndCheckRules(giSelectedRuleID)
                        If .iSelectedRuleLineID <> -1 Then
                            dataGridViewRuleLines.CurrentCell = dataGridViewRuleLines.Item(0, .iSelectedRuleLineID)
                            dataGridViewRuleLines.Rows(.iSelectedRuleLineID).Selected = True
                        End If
                        giSelectedRuleLineID = .iSelectedRuleLineID
                        _bTreeviewSelect = False
                    Else
                        dataGridViewRuleLines.Rows.Clear()
                    End If
            End Select

            ' Any restore makes the generated result stale. The tree is expanded because
            ' RefreshTreeview rebuilt it.
            ResultIsUpToDate(False)
            treeViewClasses.ExpandAll()

        End With
        ' The restored entry is removed last. An empty list disables its button.
        If action = UNREDO.UNDO Then
            listUNDO.RemoveAt(listUNDO.Count - 1)
            If listUNDO.Count = 0 Then disableUNDO()
        Else
            listREDO.RemoveAt(listREDO.Count - 1)
            If listREDO.Count = 0 Then disableREDO()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Entering edit mode clears redo, because a new edit makes those steps invalid, and locks both
    ''' menus. Undo is not disabled here; doUNREDO itself ignores calls while gbEditMode is set.
    ''' Leaving edit mode re-enables each button only if its list has entries.
    ''' </summary>
    Sub setEditMode(ByVal isActive As Boolean)
        ToolStripStatusEDIT.Visible = isActive
        gbEditMode = isActive
        If isActive Then
            listREDO.Clear()
            disableREDO()
            ToolStripMainMenu.Enabled = False
            menuStripMain.Enabled = False
        Else
            If listREDO.Count > 0 Then enableREDO()
            If listUNDO.Count > 0 Then enableUNDO()
            ToolStripMainMenu.Enabled = True
            menuStripMain.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Mono ends an edit cancelled with Esc without raising CellEndEdit; edit mode then ends once the
    ''' key is handled.
    ''' </summary>
    Private Sub Grids_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles DataGridViewAttributes.EditingControlShowing, DataGridViewValues.EditingControlShowing, dataGridViewRules.EditingControlShowing, dataGridViewRuleLines.EditingControlShowing
        ' Removing the handler before adding it keeps it attached only once when the grid reuses
        ' the same editing control for later edits.
        RemoveHandler e.Control.PreviewKeyDown, AddressOf EditingControl_PreviewKeyDown
        AddHandler e.Control.PreviewKeyDown, AddressOf EditingControl_PreviewKeyDown
    End Sub

    Private Sub EditingControl_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs)
        Dim oGrid As DataGridView = CType(sender, IDataGridViewEditingControl).EditingControlDataGridView
        ' BeginInvoke delays the check until the Esc key has been handled. Only then does
        ' IsCurrentCellInEditMode show whether the edit really ended, and edit mode is left only
        ' in that case.
        If e.KeyCode = Keys.Escape Then BeginInvoke(Sub() If gbEditMode AndAlso Not oGrid.IsCurrentCellInEditMode Then setEditMode(False))
    End Sub

    Private Sub TestToolStripMenuItemBugzilla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TestToolStripMenuItemBugzilla.Click, BugzillaTestopiaGenerierenToolStripMenuItem.Click
        If gbEditMode Then Exit Sub
        ' An enabled filter-reset button is taken to mean a filter is active. The message is
        ' information only, and the export dialog opens afterwards anyway.
        If ToolStripButtonFilterReset.Enabled Then
            MsgBox("Der Export erfolgt unter Berücksichtigung des aktiven Filters." & vbCrLf & vbCrLf & _
                       "Deaktivieren Sie ggf. den Filter im Reiter 'Kombinationstabelle' (Funktion 'Filter zurücksetzen')", MsgBoxStyle.Information, "Aktiver Filter")
        End If

        Dim frmB As New frmExportBugzilla
        frmB.ShowDialog()

    End Sub

    Private Sub TestToolStripMenuItemZeta_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TestToolStripMenuItemZeta.Click, ZetaTestfallManagerGenerierenToolStripMenuItem.Click
        If gbEditMode Then Exit Sub
        ' Same filter notice as the other export, then that export's dialog opens.
        If ToolStripButtonFilterReset.Enabled Then
            MsgBox("Der Export erfolgt unter Berücksichtigung des aktiven Filters." & vbCrLf & vbCrLf & _
                       "Deaktivieren Sie ggf. den Filter im Reiter 'Kombinationstabelle' (Funktion 'Filter zurücksetzen')", MsgBoxStyle.Information, "Aktiver Filter")
        End If

        Dim frmZ As New frmExportZeta
        frmZ.ShowDialog()
    End Sub

    Private Sub ToolStripMenuItemInfo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItemInfo.Click
        Dim finfo As New frmInfo
        finfo.ShowDialog()

    End Sub

    ''' <summary>
    ''' Rebuilds the AND and OR submenus with every rule except the selected one. Tag holds the rule
    ''' index, and iTemp keeps item positions gap-free. Example: three rules with rule 1 selected
    ''' give items at positions 0 and 1 with tags "0" and "2". Fewer than two rules leave the
    ''' submenus unchanged.
    ''' </summary>
    Private Sub ToolStripComboBoxRuleADD_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripComboBoxRuleADD.Click
        Dim iTemp As Integer = 0
        'Stopp, wenn Anzahl <2
        If giNumberOfRules < 2 Then Exit Sub

        ToolStripMenuItemADDAND.DropDownItems.Clear()
        ToolStripMenuItemADDOR.DropDownItems.Clear()

        For i = 0 To giNumberOfRules - 1 Step +1
            If i <> giSelectedRuleID Then
                ToolStripMenuItemADDAND.DropDownItems.Add(GcRules(i).RuleName)
                ToolStripMenuItemADDAND.DropDownItems(iTemp).Tag = i.ToString
                AddHandler ToolStripMenuItemADDAND.DropDownItems(iTemp).Click, AddressOf AddRuleAND_Click
                ToolStripMenuItemADDOR.DropDownItems.Add(GcRules(i).RuleName)
                ToolStripMenuItemADDOR.DropDownItems(iTemp).Tag = i.ToString
                AddHandler ToolStripMenuItemADDOR.DropDownItems(iTemp).Click, AddressOf AddRuleOR_Click
                iTemp += 1
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Appends the lines of the chosen rule to the selected rule and joins them with "UND".
    ''' Example: selected lines a and b, chosen lines x, y and z: b gets "UND", then x gets an added
    ''' "(" and z an added ")", giving a, b, (x, y, z).
    ''' </summary>
    Private Sub AddRuleAND_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim i As Integer = 0
        'NeueRegelID eintragen
        _iSelectedRuleIndex = CType(CType(sender, ToolStripMenuItem).Tag, Integer)
        ' The number of lines to copy is taken before the loop, from the source rule, and the undo
        ' entry is recorded before any line changes.
        Dim iCounter As Integer = GcRules(_iSelectedRuleIndex).NumberOfRuleLines - 1
        addUNDO(eJobElement.Rule)
        GcRules(giSelectedRuleID).Item(GcRules(giSelectedRuleID).NumberOfRuleLines - 1).AndOrOP = "UND"
        For i = 0 To iCounter Step +1
            GcRules(giSelectedRuleID).AddRuleLine(GcRules(_iSelectedRuleIndex).Item(i))
            ' ---------------------------  Punkt zwischen die Klammern und Klammern setzen.
            If i = 0 Then
                GcRules(giSelectedRuleID).Item(GcRules(giSelectedRuleID).NumberOfRuleLines - 1).OpenBracket = GcRules(giSelectedRuleID).Item(GcRules(giSelectedRuleID).NumberOfRuleLines - 1).OpenBracket & "("
            End If
            ' Compares against the source rule's count, which the loop does not change because the
            ' source is never the selected rule.
            If i = GcRules(_iSelectedRuleIndex).NumberOfRuleLines - 1 Then
                GcRules(giSelectedRuleID).Item(GcRules(giSelectedRuleID).NumberOfRuleLines - 1).ClosedBracket = GcRules(giSelectedRuleID).Item(GcRules(giSelectedRuleID).NumberOfRuleLines - 1).ClosedBracket & ")"
            End If
        Next i

        'Bugix v1.2
        RefreshTreeview()
        ' Reselects the combined rule in the grid, then shows its lines and selects the last one,
        ' which is the line that closes the appended group.
        _bTreeviewSelect = True
        dataGridViewRules.CurrentCell = dataGridViewRules.Item(0, giSelectedRuleID)
        dataGridViewRules.Rows(giSelectedRuleID).Selected = True
        _bTreeviewSelect = False
        treeViewClasses.ExpandAll()
        ShowRuleLinesAndCheckRules(giSelectedRuleID)

        'Letzte Rule anzeigen
        dataGridViewRuleLines.CurrentCell = dataGridViewRuleLines.Item(0, dataGridViewRuleLines.Rows.Count - 1)
        dataGridViewRuleLines.Rows(dataGridViewRuleLines.Rows.Count - 1).Selected = True
    End Sub
    ''' <summary>
    ''' Same as AddRuleAND_Click, but the selected rule's last line is joined with "ODER".
    ''' </summary>
    Private Sub AddRuleOR_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim i As Integer = 0
        'NeueRegelID eintragen.
        _iSelectedRuleIndex = CType(CType(sender, ToolStripMenuItem).Tag, Integer)
        Dim iCounter As Integer = GcRules(_iSelectedRuleIndex).NumberOfRuleLines - 1
        addUNDO(eJobElement.Rule)
        GcRules(giSelectedRuleID).Item(GcRules(giSelectedRuleID).NumberOfRuleLines - 1).AndOrOP = "ODER"
        For i = 0 To iCounter Step +1
            GcRules(giSelectedRuleID).AddRuleLine(GcRules(_iSelectedRuleIndex).Item(i))
            ' ---------------------------  Punkt zwischen die Klammern und Klammern setzen.
            If i = 0 Then
                GcRules(giSelectedRuleID).Item(GcRules(giSelectedRuleID).NumberOfRuleLines - 1).OpenBracket = GcRules(giSelectedRuleID).Item(GcRules(giSelectedRuleID).NumberOfRuleLines - 1).OpenBracket & "("
            End If
            If i = GcRules(_iSelectedRuleIndex).NumberOfRuleLines - 1 Then
                GcRules(giSelectedRuleID).Item(GcRules(giSelectedRuleID).NumberOfRuleLines - 1).ClosedBracket = GcRules(giSelectedRuleID).Item(GcRules(giSelectedRuleID).NumberOfRuleLines - 1).ClosedBracket & ")"
            End If
        Next i

        'Bugix v1.2
        RefreshTreeview()
        _bTreeviewSelect = True
        dataGridViewRules.CurrentCell = dataGridViewRules.Item(0, giSelectedRuleID)
        dataGridViewRules.Rows(giSelectedRuleID).Selected = True
        _bTreeviewSelect = False
        treeViewClasses.ExpandAll()
        ShowRuleLinesAndCheckRules(giSelectedRuleID)

        'Letzte Rule anzeigen
        dataGridViewRuleLines.CurrentCell = dataGridViewRuleLines.Item(0, dataGridViewRuleLines.Rows.Count - 1)
        dataGridViewRuleLines.Rows(dataGridViewRuleLines.Rows.Count - 1).Selected = True
    End Sub
    ''' <summary>
    ''' checkForUpdate returns "ERR" on failure and an empty string when already up to date. Any
    ''' other result is shown as the new version number in the update dialog's title.
    ''' </summary>
    Private Sub NachUpdateToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles NachUpdateToolStripMenuItem.Click
        Dim frmUpdate As frmUpdate
        Dim checkForUpdateResult As String = checkForUpdate()

        Select Case checkForUpdateResult
            Case "ERR"
                MsgBox("Suche nach Produktupdate war leider nicht erfolgreich.", vbInformation, "Version")
            Case ""
                MsgBox("Sie verfügen bereits über die aktuellste Version von torlemexONE", vbInformation, "Version")
            Case Else
                frmUpdate = New frmUpdate()
                frmUpdate.Text = "Neue Version " & checkForUpdateResult & " ist verfügbar"
                frmUpdate.ShowDialog(Me)
        End Select
    End Sub
    ''' <summary>
    ''' Copies the value names of the selected attribute, one per line, with no line break after the
    ''' last. Does nothing when the attribute has no values.
    ''' </summary>
    Private Sub ToolStripButtonCopyValues_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButtonCopyValues.Click
        Dim sTemp As String = vbNullString

        If gcAttributes(giSelectedAttributeID).NumberOfValues = 0 Then Exit Sub

        For i = 0 To gcAttributes(giSelectedAttributeID).NumberOfValues - 1 Step +1
            sTemp &= gcAttributes(giSelectedAttributeID).Item(i).ValueName
            If i <> gcAttributes(giSelectedAttributeID).NumberOfValues - 1 Then sTemp &= Environment.NewLine
        Next i
        My.Computer.Clipboard.SetText(sTemp)
    End Sub

    Private Sub ToolStripButtonPasteValues_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButtonPasteValues.Click
        Dim arrVal() As String, iCounterNewValues As Integer

        If gbEditMode Or giSelectedAttributeID < 0 Then Exit Sub

        Dim sTemp As String = My.Computer.Clipboard.GetText()
        ' Splitting on each character of NewLine turns CRLF text into empty entries between the
        ' lines; those are skipped below. Example: "a" CR LF "b" gives "a", "", "b" and adds two
        ' values.
        arrVal = sTemp.Split(Environment.NewLine.ToCharArray())
        iCounterNewValues = 0

        If arrVal.Count = 0 Then Exit Sub

        For i = 0 To arrVal.Count - 1 Step +1
            arrVal(i) = arrVal(i).Trim()
            ' Names are trimmed and cut to 50 characters before the uniqueness check, so a long
            ' name that differs only after character 50 counts as a duplicate.
            If arrVal(i).Length > 50 Then arrVal(i) = arrVal(i).Substring(0, 50)
            If CheckValueNameIsUnique(arrVal(i), -1) And arrVal(i) <> "" Then
                ' The undo entry is recorded only before the first accepted value, so a whole
                ' paste is undone in one step. Nothing is recorded if every line is rejected.
                If iCounterNewValues = 0 Then
                    addUNDO(eJobElement.Value)
                    ResultIsUpToDate(False)
                End If
                gcAttributes(giSelectedAttributeID).addValue(New classValue With {.ValueName = arrVal(i), .Information = ""})
                iCounterNewValues += 1
            End If
        Next i

        If iCounterNewValues > 0 Then
            RefreshTreeview()
            treeViewClasses.ExpandAll()
            Application.DoEvents()
            _bTreeviewSelect = True
            DataGridViewAttributes.CurrentCell = DataGridViewAttributes.Item(0, giSelectedAttributeID)
            DataGridViewAttributes.Rows(giSelectedAttributeID).Selected = True
            _bTreeviewSelect = False
            ShowValues()
            ' The last value row is the last value pasted, since addValue appends.
            DataGridViewValues.CurrentCell = DataGridViewValues.Item(0, gcAttributes(giSelectedAttributeID).NumberOfValues - 1)
            DataGridViewValues.Rows(gcAttributes(giSelectedAttributeID).NumberOfValues - 1).Selected = True
        End If

    End Sub
    Private Sub ToolStripDropDownButtonCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripDropDownButtonCancel.Click
        ToolStripDropDownButtonCancel.Image = My.Resources.info_26
        ToolStripDropDownButtonCancel.Text = "Berechnung wird abgebrochen..."
        ' Only asks for a stop; the worker ends when its own code checks the request. Until then,
        ' the button text shows that cancelling is in progress.
        bwGenerate.CancelAsync()
    End Sub
#Region "Reiter Kommentare"

    ''' <summary>
    ''' Every key except the modifier and navigation keys listed records an undo entry, so each
    ''' typed character is its own step within the cap of 20. Keys not listed, such as Delete or
    ''' End, also record one.
    ''' </summary>
    Private Sub rtbComments_KeyDown(sender As Object, e As KeyEventArgs) Handles rtbComments.KeyDown
        Select Case e.KeyValue
            Case Keys.ControlKey, _
                 Keys.ShiftKey, _
                 Keys.Menu, _
                 Keys.Pause, _
                 Keys.CapsLock, _
                 Keys.Escape, _
                 Keys.Home, _
                 Keys.Left, _
                 Keys.Right, _
                 Keys.Up, _
                 Keys.Down
                'Nichts
            Case Else
                addUNDO(eJobElement.Comment)
        End Select

    End Sub

    Private Sub rtbComments_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rtbComments.TextChanged
        ' Keeps the global gsComment in step with the box, including after an undo sets the text.
        gsComment = rtbComments.Text()
    End Sub

    Private Sub ToolStripButtonAddTimestamp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButtonAddTimestamp.Click
        addUNDO(eJobElement.Comment)
        ' Collapses the selection to the caret, so the timestamp is inserted there and does not
        ' replace the selected text.
        rtbComments.Select(rtbComments.SelectionStart, 0)
        rtbComments.SelectedText = "[" & FormatDateTime(Now, DateFormat.LongDate) & "-" & FormatDateTime(Now, DateFormat.LongTime) & "] "
    End Sub

    Private Sub AusschneidenToolStripButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AusschneidenToolStripButton.Click
        'Ausschneiden
        addUNDO(eJobElement.Comment)
        ' Cut and paste record undo entries; copy does not, because it leaves the text as it is.
        rtbComments.Cut()
    End Sub

    Private Sub KopierenToolStripButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles KopierenToolStripButton.Click
        'Kopieren
        rtbComments.Copy()
    End Sub

    Private Sub EinfügenToolStripButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles EinfügenToolStripButton.Click
        'Einfügen
        addUNDO(eJobElement.Comment)
        rtbComments.Paste()
    End Sub

    ''' <summary>
    ''' The attribute button is enabled only for a non-empty trimmed selection that is not an
    ''' attribute name yet. The value button is enabled when at least one attribute exists; its
    ''' drop-down then disables attributes that already have that value.
    ''' </summary>
    Private Sub rtbComments_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rtbComments.SelectionChanged
        Dim Temp As String = Trim(rtbComments.SelectedText())
        If (Temp.Length > 0) Then
            'Attributnamen prüfen
            If CheckAttributeNameIsUnique(Temp) Then ToolStripButtonSelNewAttribute.Enabled = True Else ToolStripButtonSelNewAttribute.Enabled = False
            If giNumberOfAttributes > 0 Then
                ToolStripButtonSelNewValue.Enabled = True
            End If
        Else
            ToolStripButtonSelNewAttribute.Enabled = False
            ToolStripButtonSelNewValue.Enabled = False
        End If
    End Sub

    Private Sub ToolStripButtonSelNewAttribute_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButtonSelNewAttribute.Click
        ' In lite mode, giNumberOfAttributes > 4 means five attributes exist already, so a sixth
        ' is refused.
        If (ONELicense.LiteMode = True And giNumberOfAttributes > 4) Then
            MsgBox("In der Lite Edition können maximal 5 Attribute verwendet werden.")
            Exit Sub
        End If
        Dim Temp As String = Trim(rtbComments.SelectedText())
        If CheckAttributeNameIsUnique(Temp) Then
            addUNDO(eJobElement.Attribute)
            ' Adding an attribute clears the redo history, as entering edit mode does.
            listREDO.Clear()
            disableREDO()
            ResultIsUpToDate(False)
            Dim NewAttribute As New ClassAttributes
            With NewAttribute
                .AttributeName = Temp
                .RelevanceID = 0
                .Information = ""
            End With
            ' The new attribute is appended and selected: with three attributes, it becomes index
            ' 3 and the count 4. Its tree node and grid row are added directly rather than through
            ' a full refresh.
            giNumberOfAttributes = giNumberOfAttributes + 1
            gcAttributes.Add(NewAttribute)
            giSelectedAttributeID = giNumberOfAttributes - 1
            treeViewClasses.Nodes(0).Nodes(0).Nodes.Add(Temp)
            treeViewClasses.Nodes(0).Nodes(0).Nodes(giSelectedAttributeID).Expand()
            With DataGridViewAttributes
                .Rows.Add()
                .Item(0, giSelectedAttributeID).Value = gcAttributes(giSelectedAttributeID).AttributeName()
                ' RelevanceID 0, 1 and 2 map to the grid's three relevance labels. A new attribute
                ' always gets 0.
                Select Case gcAttributes(giSelectedAttributeID).RelevanceID
                    Case 0 : .Item(1, giSelectedAttributeID).Value = "Vollständig"
                    Case 1 : .Item(1, giSelectedAttributeID).Value = "Sequentiell"
                    Case 2 : .Item(1, giSelectedAttributeID).Value = "Zufällig"
                End Select
                .Item(2, giSelectedAttributeID).Value = gcAttributes(giSelectedAttributeID).Information
            End With
            treeViewClasses.ExpandAll()
            ToolStripButtonSelNewValue.Enabled = False
            ToolStripButtonSelNewAttribute.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Called from two kinds of sender: a classic MenuItem from the right-click menu and a
    ''' ToolStripDropDownItem from the toolbar drop-down. Both carry the attribute index in Tag.
    ''' </summary>
    Private Sub AddSelAsNewValue_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim sTemp As String = Trim(rtbComments.SelectedText())
        Dim classObjectNo As Integer = 0
        If sTemp.Length < 1 Then Exit Sub

        If TypeOf sender Is MenuItem Then
            classObjectNo = CType(CType(sender, MenuItem).Tag, Integer)
        Else
            classObjectNo = CType(CType(sender, ToolStripDropDownItem).Tag, Integer)
        End If
        If CheckValueNameIsUnique(sTemp, classObjectNo) Then
            ' The attribute is selected before addUNDO so that the entry records this attribute,
            ' which the Value case of doUNREDO restores into.
            giSelectedAttributeID = classObjectNo
            addUNDO(eJobElement.Value)
            ResultIsUpToDate(False)
            gcAttributes(classObjectNo).addValue(New classValue With {.ValueName = sTemp, .Information = ""})

            RefreshTreeview()
            treeViewClasses.ExpandAll()
            ToolStripButtonSelNewValue.Enabled = False
        End If
    End Sub

    Private Sub ToolStripButtonSelNewValue_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ToolStripButtonSelNewValue.MouseDown
    End Sub

    ''' <summary>
    ''' A new context menu is built on every right click. Items 0 to 6 have fixed positions, with
    ''' separators at 3 and 5 and the new-attribute item at 6. The separator at 7 is followed by one
    ''' item for each attribute that does not have the selected text as a value yet.
    ''' </summary>
    Private Sub rtbComments_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles rtbComments.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim rmnu As New ContextMenu()
            Dim wertNeu As Integer = 0

            Dim sTemp As String = Trim(rtbComments.SelectedText())

            rmnu.MenuItems.Add("Ausschneiden")
            rmnu.MenuItems.Add("Kopieren")
            rmnu.MenuItems.Add("Einfügen")
            rmnu.MenuItems.Add("-")
            rmnu.MenuItems.Add("Timpestamp einfügen")
            rmnu.MenuItems.Add("-")
            rmnu.MenuItems.Add("-> Auswahl neues Attribut")

            'Event anhängen
            AddHandler rmnu.MenuItems(0).Click, AddressOf AusschneidenToolStripButton_Click
            AddHandler rmnu.MenuItems(1).Click, AddressOf KopierenToolStripButton_Click
            AddHandler rmnu.MenuItems(2).Click, AddressOf EinfügenToolStripButton_Click
            AddHandler rmnu.MenuItems(4).Click, AddressOf ToolStripButtonAddTimestamp_Click

            If sTemp.Length > 0 Then
                If CheckAttributeNameIsUnique(sTemp) Then
                    rmnu.MenuItems(6).Enabled = True
                    AddHandler rmnu.MenuItems(6).Click, AddressOf ToolStripButtonSelNewAttribute_Click
                Else
                    rmnu.MenuItems(6).Enabled = False
                End If

                ' wertNeu starts at the separator's index 7 and is increased before each use.
                ' Example: with three attributes where only 0 and 2 lack the value, items 8 and 9
                ' are added with tags 0 and 2.
                wertNeu = 7
                If giNumberOfAttributes > 0 Then
                    rmnu.MenuItems.Add("-")
                    For i = 0 To giNumberOfAttributes - 1 Step +1
                        If CheckValueNameIsUnique(sTemp, i) Then
                            wertNeu += 1
                            rmnu.MenuItems.Add("-> Auswahl neuer Wert für Attribut '" & gcAttributes(i).AttributeName & "'")
                            rmnu.MenuItems(wertNeu).Tag = i
                            AddHandler rmnu.MenuItems(wertNeu).Click, AddressOf AddSelAsNewValue_Click
                        End If
                    Next i
                End If
            Else
                rmnu.MenuItems(6).Enabled = False
            End If
            ' The menu is assigned on mouse down, before the control opens its context menu for
            ' this click.
            rtbComments.ContextMenu = rmnu

        End If
    End Sub

    ''' <summary>
    ''' Rebuilds one item per attribute, so the item index equals the attribute index. Attributes
    ''' that already have the selected text as a value are listed but disabled.
    ''' </summary>
    Private Sub ToolStripButtonSelNewValue_DropDownOpening(sender As Object, e As EventArgs) Handles ToolStripButtonSelNewValue.DropDownOpening
        Dim i As Integer = 0
        Dim sTemp As String = Trim(rtbComments.SelectedText())
        If sTemp.Length < 1 Then
            ToolStripButtonSelNewValue.Enabled = False
            Exit Sub
        End If
        ToolStripButtonSelNewValue.DropDownItems.Clear()

        For i = 0 To giNumberOfAttributes - 1 Step +1
            ToolStripButtonSelNewValue.DropDownItems.Add(gcAttributes(i).AttributeName)
            ToolStripButtonSelNewValue.DropDownItems(i).Tag = i
            AddHandler ToolStripButtonSelNewValue.DropDownItems(i).Click, AddressOf AddSelAsNewValue_Click
            If Not CheckValueNameIsUnique(sTemp, i) Then ToolStripButtonSelNewValue.DropDownItems(i).Enabled = False
        Next i
    End Sub


#End Region
    ''' <summary>
    ''' Returns eResult._Ok whatever argument it gets.
    ''' </summary>
    Private Function h(eHallo As Hallo) As eResult

        Return eResult._Ok
    End Function

    Private Sub VBToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles VBToolStripMenuItem.Click
        GenCodeVB()
    End Sub

End Class
