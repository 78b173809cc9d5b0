' Handles editing of attributes, their values and rules on the main form. Toolstrip buttons and
' DataGridView edit events change the shared lists gcAttributes (each attribute holding its
' values) and GcRules, then mirror each change into the grids and into treeViewClasses. In that
' tree, Nodes(0).Nodes(0) holds one node per attribute with value children, and Nodes(0).Nodes(1)
' holds one node per rule with rule-line children. Grid row, list position and tree node position
' are kept equal, so every change must touch all three at the same index. Most changes record an
' undo snapshot with addUNDO before altering data, clear the redo list and mark the result stale,
' while gbEditMode blocks a second edit until the open one ends. Option Compare Text makes every =
' string comparison below ignore case.
Option Compare Text
Imports OfficeOpenXml
Imports OfficeOpenXml.Style
Imports System.Drawing
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form
    '################### TOOLSTRIP  ###################
#Region "ATTRIBUTE BEARBEITEN"
    ''' <summary>
    ''' Moves the selected attribute one place up, wrapping around: with 4 attributes, index 2 goes
    ''' to 1 and index 0 goes to 3.
    ''' </summary>
    Private Sub ToolStripButtonAttrMoveUp_Click(sender As Object, e As EventArgs) Handles ToolStripButtonAttrMoveUp.Click
        ' Fewer than two attributes leaves nothing to reorder, and an open edit blocks the move.
        If gbEditMode = True Or giNumberOfAttributes < 2 Then
            Exit Sub
        End If
        ' gbEditMode stays True until the end, so the handlers here that check it ignore events
        ' raised while the grids and tree are rebuilt.
        gbEditMode = True
        'Bewegt das selektierte Attribut eine Zeile nach oben
        '###################### MOVE ######################
        Dim moveAttr As ClassAttributes
        Dim iIndexMoveAttr As Integer = 0
        Dim iTargetIndex As Integer = 0
        ' No selection (-1) is treated as the first attribute.
        If giSelectedAttributeID = -1 Then
            giSelectedAttributeID = 0
        End If
        iIndexMoveAttr = giSelectedAttributeID
        If giSelectedAttributeID = 0 Then
            iTargetIndex = giNumberOfAttributes - 1
        Else
            iTargetIndex = iIndexMoveAttr - 1
        End If
        ' The snapshot is taken before the list changes, so undo restores the old order, and the
        ' new change makes any redo steps invalid.
        addUNDO(eJobElement.Attribute)
        listREDO.Clear()
        disableREDO()
        ResultIsUpToDate(False)
        moveAttr = gcAttributes(iIndexMoveAttr)
        gcAttributes.RemoveAt(iIndexMoveAttr)
        ' Because the item is removed first, a target equal to the old last index still fits: with
        ' 4 attributes, moving index 0 inserts at 3 into a list of 3, which appends it.
        gcAttributes.Insert(iTargetIndex, moveAttr)
        ' BeginUpdate here and EndUpdate at the end suppress tree repainting while the tree is
        ' rebuilt and expanded.
        treeViewClasses.BeginUpdate()
        RefreshDGVAttributes()
        RefreshTreeview()
        treeViewClasses.ExpandAll()
        ' The selection follows the moved attribute to its new index, and its name is stored
        ' alongside.
        giSelectedAttributeID = iTargetIndex
        gsSelectedAttributeName = gcAttributes(giSelectedAttributeID).AttributeName
        EnsureVisibleAttribute()
        ShowValues()
        ' _bTreeviewSelect is True only while the grid selection is set from code here.
        _bTreeviewSelect = True
        DataGridViewAttributes.CurrentCell = DataGridViewAttributes(0, giSelectedAttributeID)
        DataGridViewAttributes.Rows(giSelectedAttributeID).Selected = True
        _bTreeviewSelect = False
        treeViewClasses.EndUpdate()
        gbEditMode = False

    End Sub
    ''' <summary>
    ''' Mirror of the move up: the last attribute wraps to index 0. With 4 attributes, index 1 goes
    ''' to 2 and index 3 goes to 0.
    ''' </summary>
    Private Sub ToolStripButtonAttrMoveDown_Click(sender As Object, e As EventArgs) Handles ToolStripButtonAttrMoveDown.Click
        If gbEditMode = True Or giNumberOfAttributes < 2 Then
            Exit Sub
        End If
        'Bewegt das selektierte Attribut eine Zeile nach unten
        '###################### MOVE ######################
        Dim moveAttr As ClassAttributes
        Dim iIndexMoveAttr As Integer = 0
        Dim iTargetIndex As Integer = 0
        If giSelectedAttributeID = -1 Then
            giSelectedAttributeID = 0
        End If
        iIndexMoveAttr = giSelectedAttributeID
        If giSelectedAttributeID = giNumberOfAttributes - 1 Then
            iTargetIndex = 0
        Else
            iTargetIndex = iIndexMoveAttr + 1
        End If
        ' Here gbEditMode is set only after the target is computed; the rest follows the move-up
        ' sequence step for step.
        gbEditMode = True
        addUNDO(eJobElement.Attribute)
        listREDO.Clear()
        disableREDO()
        ResultIsUpToDate(False)
        moveAttr = gcAttributes(iIndexMoveAttr)
        gcAttributes.RemoveAt(iIndexMoveAttr)
        gcAttributes.Insert(iTargetIndex, moveAttr)
        treeViewClasses.BeginUpdate()
        RefreshDGVAttributes()
        RefreshTreeview()
        treeViewClasses.ExpandAll()
        giSelectedAttributeID = iTargetIndex
        gsSelectedAttributeName = gcAttributes(giSelectedAttributeID).AttributeName
        EnsureVisibleAttribute()
        ShowValues()
        _bTreeviewSelect = True
        DataGridViewAttributes.CurrentCell = DataGridViewAttributes(0, giSelectedAttributeID)
        DataGridViewAttributes.Rows(giSelectedAttributeID).Selected = True
        _bTreeviewSelect = False
        treeViewClasses.EndUpdate()
        gbEditMode = False
    End Sub
    ''' <summary>
    ''' Sorts all values of the selected attribute A to Z through sortValuesAZ, then rebuilds the
    ''' attribute grid, the tree and the value grid.
    ''' </summary>
    Private Sub ToolStripButtonValSortAZ_Click(sender As Object, e As EventArgs) Handles ToolStripButtonValSortAZ.Click
        If gbEditMode = True Then
            Exit Sub
        End If
        'sortiert alle Werte eines Attributs
        '###################### SORT ######################
        If giSelectedValueID = -1 OrElse IsNothing(DataGridViewValues.CurrentRow) OrElse DataGridViewValues.CurrentRow.IsNewRow Then
            Exit Sub
        End If
        gbEditMode = True
        addUNDO(eJobElement.Value)
        listREDO.Clear()
        disableREDO()
        ResultIsUpToDate(False)
        gcAttributes(giSelectedAttributeID).sortValuesAZ()
        treeViewClasses.BeginUpdate()
        RefreshDGVAttributes()
        RefreshTreeview()
        treeViewClasses.ExpandAll()
        ' RefreshDGVAttributes cleared the rows, so the current cell is set back to the
        ' attribute's row before ShowValues reloads the now sorted values.
        DataGridViewAttributes.CurrentCell = DataGridViewAttributes(0, giSelectedAttributeID)
        gsSelectedAttributeName = gcAttributes(giSelectedAttributeID).AttributeName
        EnsureVisibleAttribute()
        ShowValues()
        treeViewClasses.EndUpdate()
        gbEditMode = False
    End Sub
    Private Sub ToolStripButtonValSortZA_Click(sender As Object, e As EventArgs) Handles ToolStripButtonValSortZA.Click
    End Sub

    ''' <summary>
    ''' Appends a new attribute with a generated unique name and no values. Unlike the move
    ''' handlers, it adds one tree node and one grid row directly instead of rebuilding both.
    ''' </summary>
    Private Sub toolStripButtonAddAttribute_Click(sender As Object, e As EventArgs) Handles toolStripButtonAddAttribute.Click
        'Neuen Wert erstellen
        '###################### ADD ######################
        If gbEditMode = True Then
            Exit Sub
        End If
        ' With LiteMode on, adding stops once 5 attributes exist, since the count must be above 4
        ' to block.
        If ONELicense.LiteMode = True And giNumberOfAttributes > 4 Then
            MsgBox("In der Lite Edition können maximal 5 Attribute verwendet werden.")
            Exit Sub
        End If

        addUNDO(eJobElement.Attribute)
        listREDO.Clear()
        disableREDO()
        ResultIsUpToDate(False)
        Dim newAttr As New ClassAttributes
        Dim sName As String = ""

        ' Numbering starts at count + 1 and climbs past taken names: with "Attribut 1", "Attribut
        ' 2" and "Attribut 4", it tries 4, finds it taken, and yields "Attribut 5".
        sName = "Attribut " & GenerateUniqueAttributeNr(giNumberOfAttributes + 1).ToString

        newAttr.AttributeName = sName
        newAttr.RelevanceID = 0
        newAttr.Information = ""

        ' The count is raised before the index is computed, so count - 1 is exactly the position
        ' the Add below fills.
        giNumberOfAttributes += 1
        gcAttributes.Add(newAttr)
        giSelectedAttributeID = giNumberOfAttributes - 1

        ' The tree node is appended under the attribute parent, landing at the same index as the
        ' list entry.
        treeViewClasses.Nodes(0).Nodes(0).Nodes.Add(sName)

        treeViewClasses.Nodes(0).Nodes(0).Nodes(giSelectedAttributeID).Expand()
        With DataGridViewAttributes
            .Rows.Add()
            .Item(0, giSelectedAttributeID).Value = gcAttributes(giSelectedAttributeID).AttributeName
            ' RelevanceID maps to the combo text 0 "Vollständig", 1 "Sequentiell", 2 "Zufällig";
            ' any other value leaves the cell empty. RefreshDGVAttributes uses the same mapping,
            ' and CellEndEdit column 1 reverses it.
            Select Case gcAttributes(giSelectedAttributeID).RelevanceID
                Case 0
                    .Item(1, giSelectedAttributeID).Value = "Vollständig"
                Case 1
                    .Item(1, giSelectedAttributeID).Value = "Sequentiell"
                Case 2
                    .Item(1, giSelectedAttributeID).Value = "Zufällig"
            End Select
            .Item(2, giSelectedAttributeID).Value = gcAttributes(giSelectedAttributeID).Information
        End With

        gsSelectedAttributeName = sName
        ' The name is unique, so this lookup returns count - 1 again.
        giSelectedAttributeID = GetAttributeIndexByAttributeName(gsSelectedAttributeName)
        _bTreeviewSelect = True

        ' A new attribute has no values, so the value grid is only cleared instead of being filled
        ' by ShowValues.
        DataGridViewValues.Rows.Clear()
        DataGridViewAttributes.CurrentCell = DataGridViewAttributes(0, giSelectedAttributeID)
        DataGridViewAttributes.Rows(giSelectedAttributeID).Selected = True
        _bTreeviewSelect = False

    End Sub
    ''' <summary>
    ''' Deletes the attribute in the grid's current row unless a rule uses it. In that case the
    ''' strings from checkAttributeInRule are listed in frmError and nothing changes, with no undo
    ''' entry recorded.
    ''' </summary>
    Private Sub toolStripButtonDelAttribute_Click(sender As Object, e As EventArgs) Handles toolStripButtonDelAttribute.Click
        'Löschen von Wert
        '###################### DELETE ######################
        If gbEditMode = True Then
            Exit Sub
        End If
        Dim iTmpSelIndex As Integer = -1
        If giNumberOfAttributes = 0 Then Exit Sub


        ' The grid's current row decides what is deleted, overriding any earlier
        ' giSelectedAttributeID.
        If DataGridViewAttributes.CurrentRow.Index = -1 Then
            giSelectedAttributeID = 0
        Else
            giSelectedAttributeID = DataGridViewAttributes.CurrentRow.Index
        End If

        If giSelectedAttributeID = -1 Then
            giSelectedAttributeID = 0
        End If
        iTmpSelIndex = giSelectedAttributeID

        Dim sRuleList As List(Of String) = checkAttributeInRule(gcAttributes(giSelectedAttributeID).AttributeName)

        If sRuleList.Count > 0 Then
            Dim ErrForm As New frmError
            ErrForm.Text = "HINWEIS: Attribut kann nicht gelöscht werden."
            If sRuleList.Count = 1 Then
                ErrForm.LabelInfotext.Text = "Das Attribut ist Bestandteil folgender Regel:"
            Else
                ErrForm.LabelInfotext.Text = "Das Attribut ist Bestandteil folgender Regeln:"
            End If
            For i As Integer = 0 To sRuleList.Count - 1
                ErrForm.ListBoxObjects.Items.Add(sRuleList(i))
            Next

            ErrForm.ShowDialog(Me)
            Exit Sub
        End If
        ' The undo entry is recorded only once the attribute is really deleted.
        addUNDO(eJobElement.Attribute)
        listREDO.Clear()
        disableREDO()
        ' The counter drops before the removals below, so it matches gcAttributes.Count once they
        ' finish.
        giNumberOfAttributes -= 1
        ResultIsUpToDate(False)

        ' The selection moves to the previous attribute. Deleting index 2 of 4 selects 1; deleting
        ' index 0 keeps 0, which after removal is the former second attribute.
        If giSelectedAttributeID > 0 Then giSelectedAttributeID -= 1

        ' List, tree node and grid row are removed at the same saved index so the three stay
        ' aligned.
        gcAttributes.RemoveAt(iTmpSelIndex)
        treeViewClasses.Nodes(0).Nodes(0).Nodes(iTmpSelIndex).Remove()
        ' Mono enters the row below the removed one before it is gone; the selection is set below.
        gbReset = True
        DataGridViewAttributes.Rows.RemoveAt(iTmpSelIndex)
        gbReset = False

        ' With no attributes left, the selection becomes -1; the value CellBeginEdit then cancels
        ' edits, and CheckValueNameIsUnique returns False.
        If giNumberOfAttributes > 0 Then
            _bTreeviewSelect = True
            DataGridViewAttributes.CurrentCell = DataGridViewAttributes(0, giSelectedAttributeID)
            DataGridViewAttributes.Rows(giSelectedAttributeID).Selected = True
            _bTreeviewSelect = False
        Else
            DataGridViewValues.Rows.Clear()
            giSelectedAttributeID = -1
        End If

    End Sub
    ''' <summary>
    ''' An open edit cancels this one. Otherwise the edited row becomes the selected attribute, the
    ''' value selection is cleared, and the undo snapshot is taken before the cell value changes.
    ''' </summary>
    Private Sub DataGridViewAttributes_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DataGridViewAttributes.CellBeginEdit
        'Setzt Bearbeitungmodus  und führt nLast Update auf den Regel Tab zurück
        '###################### EDIT ######################
        If gbEditMode = True Then
            e.Cancel = True
        Else
            giSelectedAttributeID = e.RowIndex
            giSelectedValueID = -1
            setEditMode(True)
            addUNDO(eJobElement.Attribute)
        End If
    End Sub
    ''' <summary>
    ''' Clicking a combo cell (any column after the name) enters edit mode and drops the list open
    ''' at once, so one click is enough to choose.
    ''' </summary>
    Private Sub DataGridViewAttributes_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewAttributes.CellClick
        'Aktiviert das ComboxControl beim Klick auf die Zelle bereits vor dem Editieren
        '###################### EDIT ######################
        If e.ColumnIndex > 0 Then
            If e.RowIndex >= 0 Then
                If TypeOf DataGridViewAttributes.Rows(e.RowIndex).Cells(e.ColumnIndex) Is DataGridViewComboBoxCell Then
                    Me.DataGridViewAttributes.BeginEdit(True)
                    If TypeOf DataGridViewAttributes.EditingControl Is ComboBox Then
                        CType(DataGridViewAttributes.EditingControl, ComboBox).DroppedDown = True
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes the finished cell back to gcAttributes by column: 0 is the name, 1 the relevance, 2
    ''' the information text.
    ''' </summary>
    Private Sub dataGridViewAttributes_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewAttributes.CellEndEdit
        '###################### EDIT ######################
        setEditMode(False)
        ResultIsUpToDate(False)
        DataGridViewAttributes.Rows(e.RowIndex).ErrorText = String.Empty
        ToolStripLabelAttributeInfo.Text = ""
        Select Case e.ColumnIndex
            Case 0
                ' The old name is kept because rule lines refer to attributes by name. Those lines
                ' are found with a case-insensitive match and renamed.
                Dim sOldValue As String = gcAttributes(e.RowIndex).AttributeName
                Dim sNewValue As String = DataGridViewAttributes.Item(0, e.RowIndex).Value.ToString
                gcAttributes(e.RowIndex).AttributeName = sNewValue
                treeViewClasses.Nodes(0).Nodes(0).Nodes(e.RowIndex).Text = sNewValue
                If giNumberOfRules > 0 Then
                    Dim iLine As Integer = 0
                    For iRule As Integer = 0 To giNumberOfRules - 1
                        For iLine = 0 To GcRules(iRule).NumberOfRuleLines - 1
                            If GcRules(iRule)(iLine).AttributeName = sOldValue Then
                                GcRules(iRule)(iLine).AttributeName = sNewValue
                                With GcRules(iRule)(iLine)
                                    ' The rule line's node text is rebuilt as open bracket,
                                    ' attribute, operator, value, closed bracket and And/Or
                                    ' operator, space-separated and trimmed. For example, "(" "A"
                                    ' "=" "x" "" "" gives "(A = x".
                                    treeViewClasses.Nodes(0).Nodes(1).Nodes(iRule).Nodes(iLine).Text = Trim(.OpenBracket & .AttributeName & " " & .CompareOP & " " & .ValueName & .ClosedBracket & " " & .AndOrOP)
                                End With

                            End If

                        Next

                    Next
                    ' The rule grid is refreshed once, after all matching lines are renamed.
                    RefreshDGVRules(True)
                End If
            Case 1
                Dim sDGVName As String = DataGridViewAttributes.Item(1, e.RowIndex).Value.ToString()

                ' Text other than the three choices leaves RelevanceID unchanged.
                If sDGVName = "Vollständig" Then
                    gcAttributes(e.RowIndex).RelevanceID = 0
                    Exit Select
                End If
                If sDGVName = "Sequentiell" Then
                    gcAttributes(e.RowIndex).RelevanceID = 1
                    Exit Select
                End If
                If sDGVName = "Zufällig" Then
                    gcAttributes(e.RowIndex).RelevanceID = 2
                    Exit Select
                End If
            Case 2
                gcAttributes(e.RowIndex).Information = DataGridViewAttributes.Item(2, e.RowIndex).Value.ToString
        End Select

    End Sub
    ''' <summary>
    ''' Rebuilds every attribute row from gcAttributes, reading giNumberOfAttributes, which must
    ''' already match the list. The combo column gets its three choices only the first time, while
    ''' it is still empty.
    ''' </summary>
    Sub RefreshDGVAttributes()
        Dim dgvCmb As DataGridViewComboBoxColumn = DataGridViewAttributes.Columns(1)
        DataGridViewAttributes.Rows.Clear()
        If dgvCmb.Items.Count = 0 Then
            dgvCmb.Items.Add("Vollständig")
            dgvCmb.Items.Add("Sequentiell")
            dgvCmb.Items.Add("Zufällig")
        End If
        For i As Integer = 0 To giNumberOfAttributes - 1
            With DataGridViewAttributes
                .Rows.Add()
                .Item(0, i).Value = gcAttributes(i).AttributeName
                Select Case gcAttributes(i).RelevanceID
                    Case 0
                        .Item(1, i).Value = "Vollständig"
                    Case 1
                        .Item(1, i).Value = "Sequentiell"
                    Case 2
                        .Item(1, i).Value = "Zufällig"
                End Select
                .Item(2, i).Value = gcAttributes(i).Information
            End With
        Next
    End Sub

#End Region
#Region "WERTE BEARBEITEN"
    ''' <summary>
    ''' Fills the value grid with the selected attribute's values and sets giNumberOfValues to their
    ''' count. _bLoadMode is True during the fill so the value CellEndEdit returns early, and
    ''' Finally resets it even after an error.
    ''' </summary>
    Sub ShowValues()
        Dim iIndex As Integer = 0
        _bLoadMode = True
        Try
            DataGridViewValues.Rows.Clear()
            If giNumberOfAttributes > 0 Then
                giNumberOfValues = gcAttributes(giSelectedAttributeID).NumberOfValues
                If giNumberOfValues > 0 Then
                    For iIndex = 0 To giNumberOfValues - 1
                        DataGridViewValues.Rows.Add()
                        With DataGridViewValues
                            .Item(0, iIndex).Value = gcAttributes(giSelectedAttributeID)(iIndex).ValueName
                            .Item(1, iIndex).Value = gcAttributes(giSelectedAttributeID)(iIndex).Information
                        End With


                    Next
                End If

            End If
        Catch
            MsgBox("Fehler bei Anzeige der Werte zum Attribut " & gcAttributes(giSelectedAttributeID).AttributeName, MsgBoxStyle.Information)
        Finally
            _bLoadMode = False
        End Try

    End Sub
    ''' <summary>
    ''' Counts up from iStart until "Attribut n" is free. It always ends, because only a finite
    ''' number of names can be taken.
    ''' </summary>
    Private Function GenerateUniqueAttributeNr(iStart As Integer) As Integer
        Dim iNr As Integer = iStart
        Dim bUnique As Boolean = False
        Do
            If CheckAttributeNameIsUnique("Attribut " & iNr.ToString) Then
                bUnique = True
            Else
                iNr += 1
            End If
        Loop Until bUnique
        Return iNr
    End Function
    ''' <summary>
    ''' True when no attribute has this name, case-insensitively, so "attribut 3" counts as taken if
    ''' "Attribut 3" exists.
    ''' </summary>
    Private Function CheckAttributeNameIsUnique(sName As String) As Boolean
        Dim i As Integer = 0
        If giNumberOfAttributes = 0 Then
            Return True
        End If
        For i = 0 To giNumberOfAttributes - 1
            If gcAttributes(i).AttributeName = sName Then
                Return False
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Leaving out iSelAttributeID means the selected attribute. With no attribute selected, the
    ''' result is False, so the name counts as not unique.
    ''' </summary>
    Private Function CheckValueNameIsUnique(sName As String, Optional iSelAttributeID As Integer = -1) As Boolean
        Dim i As Integer = 0
        If iSelAttributeID = -1 Then
            iSelAttributeID = giSelectedAttributeID
        End If
        If iSelAttributeID < 0 Then
            Return False
        End If
        If gcAttributes(iSelAttributeID).NumberOfValues = 0 Then
            Return True
        End If
        For i = 0 To gcAttributes(iSelAttributeID).NumberOfValues - 1
            If gcAttributes(iSelAttributeID)(i).ValueName = sName Then
                Return False
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Deletes the selected value unless a rule line uses it. Afterwards the row above is
    ''' highlighted: deleting index 3 selects row 2, while deleting index 0 sets no explicit
    ''' selection.
    ''' </summary>
    Private Sub toolStripButtonDelValue_Click(sender As Object, e As EventArgs) Handles toolStripButtonDelValue.Click
        'Löschen von Wert
        '###################### DELETE ######################
        If gbEditMode = True Then
            Exit Sub
        End If
        If giSelectedValueID = -1 OrElse IsNothing(DataGridViewValues.CurrentRow) OrElse DataGridViewValues.CurrentRow.IsNewRow Then
            Exit Sub
        End If
        ' Both names are passed, since a value name is unique only within its own attribute.
        Dim sRuleList As List(Of String) = checkValueInRule(gcAttributes(giSelectedAttributeID).AttributeName, gcAttributes(giSelectedAttributeID)(giSelectedValueID).ValueName)

        If sRuleList.Count > 0 Then
            Dim ErrForm As New frmError
            ErrForm.Text = "HINWEIS: Wert kann nicht gelöscht werden."
            If sRuleList.Count = 1 Then
                ErrForm.LabelInfotext.Text = "Der Wert ist Bestandteil folgender Regel:"
            Else
                ErrForm.LabelInfotext.Text = "Der Wert ist Bestandteil folgender Regeln:"
            End If
            For i As Integer = 0 To sRuleList.Count - 1
                ErrForm.ListBoxObjects.Items.Add(sRuleList.Item(i))
            Next

            ErrForm.ShowDialog(Me)
            Exit Sub
        End If
        addUNDO(eJobElement.Value)
        listREDO.Clear()
        disableREDO()
        gcAttributes(giSelectedAttributeID).delValue(giSelectedValueID)
        ' The value's tree node is removed at the same index as in the list.
        treeViewClasses.Nodes(0).Nodes(0).Nodes(giSelectedAttributeID).Nodes.Item(giSelectedValueID).Remove()
        ' Removing the last remaining value clears the value selection.
        If gcAttributes(giSelectedAttributeID).NumberOfValues = 0 Then
            giSelectedValueID = -1
        End If
        ShowValues()
        If giSelectedValueID > 0 Then
            DataGridViewValues.Rows(giSelectedValueID - 1).Selected = True
            DataGridViewValues.Item(0, giSelectedValueID - 1).Selected = True

        End If

    End Sub
    ''' <summary>
    ''' Same one-click combo opening as in the attribute grid.
    ''' </summary>
    Private Sub DataGridViewValues_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewValues.CellClick
        'Aktiviert das ComboxControl beim Klick auf die Zelle bereits vor dem Editieren
        '###################### EDIT ######################
        If e.ColumnIndex > 0 Then
            If e.RowIndex >= 0 Then
                If TypeOf DataGridViewValues.Rows(e.RowIndex).Cells(e.ColumnIndex) Is DataGridViewComboBoxCell Then
                    Me.DataGridViewValues.BeginEdit(True)
                    If TypeOf DataGridViewValues.EditingControl Is ComboBox Then
                        CType(DataGridViewValues.EditingControl, ComboBox).DroppedDown = True
                    End If

                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Cancels the edit when another is open or no attribute is selected. Otherwise it marks the
    ''' edited row as the selected value and records the undo snapshot first.
    ''' </summary>
    Private Sub DataGridViewValues_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DataGridViewValues.CellBeginEdit
        'Setzt Bearbeitungmodus  und führt nLast Update auf den Regel Tab zurück
        '###################### EDIT ######################
        If gbEditMode Or giSelectedAttributeID = -1 Then
            e.Cancel = True
            Exit Sub
        End If
        setEditMode(True)
        giSelectedValueID = e.RowIndex
        addUNDO(eJobElement.Value)
    End Sub
    ''' <summary>
    ''' Applies a finished value edit in one of three ways: a row left without a name is dropped, an
    ''' emptied name is restored, and any other name is either appended as a new value or replaces
    ''' the existing one.
    ''' </summary>
    Private Sub DataGridViewValues_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewValues.CellEndEdit
        DataGridViewValues.Rows(e.RowIndex).ErrorText = String.Empty
        setEditMode(False)
        ResultIsUpToDate(False)
        ToolStripLabelValueInfo.Text = String.Empty
        ' Header cells and the edits raised while ShowValues fills the grid are ignored.
        If e.RowIndex = -1 Or e.ColumnIndex = -1 Or _bLoadMode = True Then
            Exit Sub
        End If
        ' Mono ends the first edit of the new row before it adds the row, so the name typed there
        ' cannot be read yet: the edit is taken up again, once, after the row is added.
        If DataGridViewValues.Rows(e.RowIndex).IsNewRow AndAlso sender IsNot Nothing Then
            BeginInvoke(New DataGridViewCellEventHandler(AddressOf DataGridViewValues_CellEndEdit), Nothing, e)
            Exit Sub
        End If
        ' A new row left without a name adds nothing: its undo entry is withdrawn and the edit
        ' cancelled.
        If IsNothing(DataGridViewValues.Item(0, e.RowIndex).Value) Then
            CancelUndoEntry()
            DataGridViewValues.CancelEdit()
            giNumberOfValues = gcAttributes(giSelectedAttributeID).NumberOfValues
            DataGridViewValues.Rows(e.RowIndex).ErrorText = String.Empty
            ToolStripLabelValueInfo.Text = ""
        ElseIf DataGridViewValues.Item(0, e.RowIndex).Value.ToString = "" Then
            ' An emptied name was cancelled in CellValidating, but Mono keeps it in the cell: the
            ' value keeps its name.
            CancelUndoEntry()
            DataGridViewValues.Item(0, e.RowIndex).Value = gcAttributes(giSelectedAttributeID)(e.RowIndex).ValueName
        Else
            Dim sName As String = DataGridViewValues.Item(0, e.RowIndex).Value.ToString
            Dim sInfo As String = ""
            If IsNothing(DataGridViewValues.Item(1, e.RowIndex).Value) Then
                sInfo = ""
            Else
                sInfo = DataGridViewValues.Item(1, e.RowIndex).Value.ToString
            End If

            ' A row index past the last value marks the new row. The value is appended, and its
            ' tree node lands at the same index as the row.
            If e.RowIndex > gcAttributes(giSelectedAttributeID).NumberOfValues - 1 Then
                gcAttributes(giSelectedAttributeID).addValue(New classValue With {.ValueName = sName, .Information = sInfo})
                treeViewClasses.Nodes(0).Nodes(0).Nodes(giSelectedAttributeID).Nodes.Add(sName)
                treeViewClasses.Nodes(0).Nodes(0).Nodes(giSelectedAttributeID).Nodes(e.RowIndex).ToolTipText = sInfo
                giSelectedValueID = e.RowIndex
            Else
                Dim sOldName As String = gcAttributes(giSelectedAttributeID)(e.RowIndex).ValueName
                ' The existing value is replaced by a new classValue built from both columns,
                ' whichever column was edited.
                gcAttributes(giSelectedAttributeID)(e.RowIndex) = New classValue With {.ValueName = sName, .Information = sInfo}
                treeViewClasses.Nodes(0).Nodes(0).Nodes(giSelectedAttributeID).Nodes(e.RowIndex).Text = sName
                treeViewClasses.Nodes(0).Nodes(0).Nodes(giSelectedAttributeID).Nodes(e.RowIndex).ToolTipText = sInfo
                ' Rule lines are renamed only when the name column changed, and only where the
                ' attribute also matches, since two attributes may share a value name.
                If e.ColumnIndex = 0 Then
                    ' Die Bezeichnungen der Regelzeilen austauschen
                    For iRule As Integer = 0 To giNumberOfRules - 1
                        For iLine As Integer = 0 To GcRules(iRule).NumberOfRuleLines - 1
                            If GcRules(iRule)(iLine).ValueName = sOldName AndAlso GcRules(iRule)(iLine).AttributeName = gcAttributes(giSelectedAttributeID).AttributeName Then
                                GcRules(iRule)(iLine).ValueName = sName
                                With GcRules(iRule)(iLine)
                                    treeViewClasses.Nodes(0).Nodes(1).Nodes(iRule).Nodes(iLine).Text = Trim(.OpenBracket & .AttributeName & " " & .CompareOP & " " & .ValueName & .ClosedBracket & " " & .AndOrOP)
                                End With
                            End If
                        Next
                    Next
                End If
            End If
            EnsureVisibleValue()
            ' giNumberOfValues is updated because CellValidating loops up to it.
            giNumberOfValues = gcAttributes(giSelectedAttributeID).NumberOfValues


            DataGridViewValues.Rows(e.RowIndex).ErrorText = String.Empty
            ToolStripLabelValueInfo.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Validates the value name column. An empty name cancels the edit, and a name used by another
    ''' row (case-insensitively, so "Rot" clashes with "rot") keeps the user in the cell with an
    ''' error text.
    ''' </summary>
    Private Sub DataGridViewValues_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles DataGridViewValues.CellValidating
        If e.ColumnIndex <> 0 Or giSelectedAttributeID = -1 Or giNumberOfAttributes = 0 Then
            Exit Sub
        End If
        Dim iValueCount As Integer = gcAttributes(giSelectedAttributeID).NumberOfValues
        Dim i As Integer
        ' The current row is skipped in the duplicate check, so confirming a value's own name
        ' passes; the new row's index equals the value count and is never skipped.
        Dim iRowIndex As Integer = DataGridViewValues.CurrentRow.Index
        If iValueCount = -1 Then
            Exit Sub
        End If
        If String.IsNullOrEmpty(e.FormattedValue.ToString) = True Then
            DataGridViewValues.CancelEdit()
            Exit Sub
        End If
        Dim sNewValue As String = e.FormattedValue.ToString
        For i = 0 To giNumberOfValues - 1
            If gcAttributes(giSelectedAttributeID)(i).ValueName = sNewValue And i <> iRowIndex Then
                DataGridViewValues.Rows(e.RowIndex).ErrorText = "Wert ist bereits vorhanden."
                ToolStripLabelValueInfo.Text = "Wert ist bereits vorhanden."
                e.Cancel = True
                Exit Sub
            End If
        Next


    End Sub
    ''' <summary>
    ''' While dataGridViewResult's current row holds uncommitted changes, the pending undo entry is
    ''' withdrawn, edit mode ends and the row change is cancelled.
    ''' </summary>
    Private Sub DataGridViewValues_RowValidating(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DataGridViewValues.RowValidating

        If dataGridViewResult.IsCurrentRowDirty Then
            CancelUndoEntry()
            setEditMode(False)
            e.Cancel = True
        End If

    End Sub
#End Region
#Region "REGELN BEARBEITEN"
    ''' <summary>
    ''' Copies the selected rule: it gets a new unique "Aktion n" name plus the source's action,
    ''' information and each rule line. The copy is appended at the end and selected, the tree is
    ''' rebuilt and one grid row is added.
    ''' </summary>
    Private Sub toolStripButtonRuleDuplicate_Click(sender As Object, e As EventArgs) Handles toolStripButtonRuleDuplicate.Click
        If giSelectedRuleID = -1 Or gbEditMode = True Then
            Exit Sub
        End If

        ' With LiteMode on, copying stops once 5 rules exist.
        If ONELicense.LiteMode = True And giNumberOfRules > 4 Then
            MsgBox("In der Lite Edition können maximal 5 Aktionen verwendet werden")
            Exit Sub
        End If
        addUNDO(eJobElement.Rule)
        listREDO.Clear()
        disableREDO()

        Dim iAttrPos As Integer = 0, iValuePos As Integer = 0
        Dim newRule As New ClassRules
        Dim tncondition As New TreeNode
        Dim tnaction As New TreeNode
        Dim drRuleItem As New DataGridViewRow
        Dim drOpen As New DataGridViewRow
        Dim source As ClassRules
        Dim sAttributeName As String
        Dim sValueName As String
        Dim iAttrIndex As Integer = 0
        Dim iValueIndex As Integer = 0
        Dim iLoop As Integer = 0
        source = GcRules(giSelectedRuleID)
        ' With "Aktion 1" and "Aktion 2", numbering starts at 3, and GenerateUniqueRuleNr returns
        ' the first number whose name is free.
        newRule.RuleName = "Aktion " & GenerateUniqueRuleNr(giNumberOfRules + 1).ToString
        newRule.Action = source.Action
        newRule.Information = source.Information
        For iLoop = 0 To source.NumberOfRuleLines - 1
            newRule.AddRuleLine(source(iLoop))
        Next

        GcRules.Add(newRule)
        giNumberOfRules += 1
        giSelectedRuleID = giNumberOfRules - 1
        RefreshTreeview()
        treeViewClasses.ExpandAll()
        With dataGridViewRules
            .Rows.Add()
            .Item(0, giSelectedRuleID).Value = GcRules(giSelectedRuleID).RuleName

            ' Action 0 shows as "Lösche" and 1 as "Markiere"; other values leave the cell empty.
            Select Case GcRules(giSelectedRuleID).Action
                Case 0
                    .Item(1, giSelectedRuleID).Value = "Lösche"
                Case 1
                    .Item(1, giSelectedRuleID).Value = "Markiere"
            End Select

            .Item(2, giSelectedRuleID).Value = GcRules(giSelectedRuleID).Information

        End With
    End Sub
    Private Sub dataGridViewRules_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dataGridViewRules.CellClick
        'Aktiviert das ComboxControl beim Klick auf die Zelle bereits vor dem Editieren
        '###################### EDIT ######################
        If e.ColumnIndex > 0 Then
            If e.RowIndex >= 0 Then
                If TypeOf dataGridViewRules.Rows(e.RowIndex).Cells(e.ColumnIndex) Is DataGridViewComboBoxCell Then
                    Me.dataGridViewRules.BeginEdit(True)
                    If TypeOf dataGridViewRules.EditingControl Is ComboBox Then
                        CType(dataGridViewRules.EditingControl, ComboBox).DroppedDown = True
                    End If

                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' An open edit cancels this one. Otherwise the edited rule becomes selected, the rule-line
    ''' selection is cleared, and an undo snapshot is recorded before the change.
    ''' </summary>
    Private Sub dataGridViewRules_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles dataGridViewRules.CellBeginEdit
        'Setzt Bearbeitungmodus  und führt nLast Update auf den Regel Tab zurück
        '###################### EDIT ######################
        If gbEditMode = True Then
            e.Cancel = True
            Exit Sub
        End If

        giSelectedRuleID = e.RowIndex
        giSelectedRuleLineID = -1
        setEditMode(True)
        addUNDO(eJobElement.Rule)
        ' For the name and information columns, the text before editing is kept in _sOldCellValue.
        If (e.ColumnIndex = 0 Or e.ColumnIndex = 2) And e.RowIndex >= 0 Then
            _sOldCellValue = dataGridViewRules.Item(e.ColumnIndex, e.RowIndex).Value.ToString
        End If

    End Sub
    ''' <summary>
    ''' Ends edit mode, re-enables the generate, add and delete rule buttons, and writes the edited
    ''' cell back to GcRules by column.
    ''' </summary>
    Private Sub dataGridViewRules_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dataGridViewRules.CellEndEdit
        setEditMode(False)
        ResultIsUpToDate(False)
        ToolStripButtonGenerateTable.Enabled = True
        toolStripButtonRuleAdd.Enabled = True
        toolStripButtonRuleDelete.Enabled = True
        dataGridViewRules.Rows(e.RowIndex).ErrorText = String.Empty
        toolStripLabeRuleInfo.Text = ""
        Dim sNewValue As String
        Select Case e.ColumnIndex
            Case 0
                GcRules(e.RowIndex).RuleName = dataGridViewRules.Item(0, e.RowIndex).Value.ToString
                ' The rule's tree node sits at the same index as its grid row, so only its text
                ' changes.
                treeViewClasses.Nodes(0).Nodes(1).Nodes(e.RowIndex).Text = GcRules(e.RowIndex).RuleName
            Case 1
                sNewValue = dataGridViewRules.Item(1, e.RowIndex).Value.ToString
                ' Any text other than "Markiere" sets Action to 0.
                If sNewValue = "Markiere" Then
                    GcRules(e.RowIndex).Action = 1
                Else
                    GcRules(e.RowIndex).Action = 0
                End If
            Case 2
                GcRules(e.RowIndex).Information = dataGridViewRules.Item(2, e.RowIndex).Value.ToString
        End Select

    End Sub

#End Region
End Class
