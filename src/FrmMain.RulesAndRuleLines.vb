' Manages the rules grid, which holds each action's name, its mark-or-delete choice and its
' information text, and the rule-lines grid, which holds the condition rows of the selected rule,
' and saves the project to the database. Every change is applied in three places that must stay in
' step by index: the GcRules collection, the two DataGridViews, and the tree under
' treeViewClasses.Nodes(0).Nodes(1), where there is one node per rule and one child per rule line.
' Toolbar actions and cell edits call addUNDO before they change anything, and the toolbar actions
' also clear the redo list. _bLoadMode is raised while grids are filled from the model, so that
' CellValueChanged does not write those values back. giSelectedRuleID and giSelectedRuleLineID are
' shared selection state that most methods read. With Option Compare Text, the "=" string
' comparisons here ignore case.
Option Compare Text

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates only the column whose header is "Name der Aktion"; String.Equals is used for that
    ''' header check, so it is case-sensitive despite Option Compare Text. An empty name, or a name
    ''' that collides with any other row, cancels the edit, shows the message in the row and the
    ''' status label, and disables the generate, add and delete buttons.
    ''' </summary>
    Private Sub dataGridViewRules_CellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs) Handles dataGridViewRules.CellValidating
        Dim iRow, jRow As Integer
        Dim iZaehler As Integer = 0
        If dataGridViewRules.Columns(e.ColumnIndex).HeaderText.Equals("Name der Aktion") Then
            If String.IsNullOrEmpty(e.FormattedValue.ToString()) Then
                dataGridViewRules.Rows(e.RowIndex).ErrorText = "Die Aktion benötigt einen eindeutigen Namen."
                toolStripLabeRuleInfo.Text = "Die Aktion benötigt einen eindeutigen Namen."
                ToolStripButtonGenerateTable.Enabled = False
                toolStripButtonRuleAdd.Enabled = False
                toolStripButtonRuleDelete.Enabled = False
                e.Cancel = True

            Else
                ' sNames is 1-based: index 0 stays unused, and row r is stored at r+1. That is why
                ' the proposed value is written to e.RowIndex + 1 below.
                Dim sNames(0) As String
                For iRow = 0 To dataGridViewRules.RowCount - 1
                    iZaehler = iZaehler + 1
                    ReDim Preserve sNames(iZaehler)
                    ' These are the committed values of the first column, so the edited row still
                    ' holds its old name until it is overwritten with the proposed value.
                    sNames(iZaehler) = dataGridViewRules.Rows.Item(iRow).Cells.Item(0).Value.ToString
                Next
                'Namen in Feld zerlegen und auf Duplikat checken:
                sNames(e.RowIndex + 1) = e.FormattedValue.ToString()
                ' Every pair of rows is compared, not just pairs that involve the edited row.
                ' Example: rows "A", "B", "C" with row 1 edited to "a" give sNames = {_, A, a, C};
                ' sNames(1) = sNames(2) is True under Option Compare Text, so the edit is
                ' cancelled.
                For iRow = iZaehler To 1 Step -1
                    For jRow = 1 To iZaehler
                        If Not iRow = jRow Then
                            If sNames(iRow) = sNames(jRow) Then
                                dataGridViewRules.Rows(e.RowIndex).ErrorText = "Die Aktion benötigt einen eindeutigen Namen."
                                toolStripLabeRuleInfo.Text = "Die Aktion benötigt einen eindeutigen Namen."
                                toolStripButtonRuleDelete.Enabled = False
                                toolStripButtonRuleAdd.Enabled = False
                                ToolStripButtonGenerateTable.Enabled = False
                                e.Cancel = True
                                Exit Sub
                            End If
                        End If
                    Next
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected rule from the model, the tree and the grid. giSelectedRuleID indexes
    ''' GcRules and the tree, while the grid row is taken from CurrentRow, so both are expected to
    ''' point at the same rule.
    ''' </summary>
    Private Sub toolStripButtonRuleDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles toolStripButtonRuleDelete.Click
        ' Lösche Regel am Ende..
        If gbEditMode = False Then
            If giNumberOfRules > 0 Then
                ' The undo snapshot is taken before anything is removed, so undo can restore the
                ' deleted rule.
                addUNDO(eJobElement.Rule)
                listREDO.Clear()
                disableREDO()
                ResultIsUpToDate(False)
                Dim iTemp As Integer = dataGridViewRules.CurrentRow.Index
                _iMemSelectedRuleIndex = -1
                GcRules.RemoveAt(giSelectedRuleID)
                giNumberOfRules = giNumberOfRules - 1
                treeViewClasses.Nodes(0).Nodes(1).Nodes(giSelectedRuleID).Remove()
                ' Mono enters the row below the removed one before it is gone; the selection is set
                ' below.
                gbReset = True
                ' gbReset stays True only while the row is removed, matching the Mono note above.
                dataGridViewRules.Rows.RemoveAt(iTemp)
                gbReset = False
                If giNumberOfRules > 0 Then
                    ' The same index now holds the rule that followed the deleted one. If the
                    ' deleted rule was the last one, the index is clamped: with three rules and
                    ' index 2 deleted, 2 > 1, so rule 1 is selected.
                    giSelectedRuleID = iTemp
                    If giSelectedRuleID > dataGridViewRules.Rows.Count - 1 Then
                        giSelectedRuleID = dataGridViewRules.Rows.Count - 1
                    End If
                    ' _bTreeviewSelect is raised only while the current cell and row selection are
                    ' set by code here.
                    _bTreeviewSelect = True
                    dataGridViewRules.CurrentCell = dataGridViewRules.Item(0, giSelectedRuleID)
                    dataGridViewRules.Rows.Item(giSelectedRuleID).Selected = True
                    _bTreeviewSelect = False
                    ' Reloading the lines always leaves at least one grid row, so row 0 exists for
                    ' the selection below.
                    ShowRuleLinesAndCheckRules(giSelectedRuleID)
                    dataGridViewRuleLines.CurrentCell = dataGridViewRuleLines.Item(0, 0)
                    dataGridViewRuleLines.Rows.Item(0).Selected = True
                Else
                    ' When no rule is left, the lines grid is emptied and both selection indexes
                    ' are set to -1, which other handlers test for.
                    dataGridViewRuleLines.Rows.Clear()
                    giSelectedRuleID = -1
                    giSelectedRuleLineID = -1
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sums NumberOfValues over attributes 0 to giNumberOfAttributes - 1, and returns 0 when there
    ''' are no attributes. The add button uses the total to require at least one value across all
    ''' attributes.
    ''' </summary>
    Private Function countAllValues() As Integer
        ' Werte aller Attribute zählen
        Dim iGcAttributeIndex As Integer = 0
        Dim iSum As Integer = 0
        If giNumberOfAttributes = 0 Then
            countAllValues = 0
            Exit Function
        Else
            For iGcAttributeIndex = 0 To giNumberOfAttributes - 1
                iSum = iSum + gcAttributes(iGcAttributeIndex).NumberOfValues
            Next
        End If
        countAllValues = iSum
    End Function

    ''' <summary>
    ''' Appends a new rule at the end and makes it the selected one. The guards check in order: at
    ''' least one attribute, at least one value across all attributes, and the Lite limit.
    ''' </summary>
    Private Sub toolStripButtonRuleAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles toolStripButtonRuleAdd.Click
        'Erstelle neue Regel am Ende..
        ' Überprüfung ob genug Attribute vorhanden
        If Not gbEditMode Then
            If giNumberOfAttributes = 0 Then
                MsgBox("Sie haben noch keine Attribute definiert.", vbOKOnly + vbInformation, "Hinzufügen einer Aktion noch nicht möglich")
                Exit Sub
            End If
            If countAllValues() = 0 Then
                MsgBox("Sie haben noch keine Werte bei den Attributen hinterlegt.", vbOKOnly + vbInformation, "Hinzufügen einer Aktion noch nicht möglich")
                Exit Sub
            End If
            ' giNumberOfRules > 4 blocks the add once five rules exist, which matches the limit of
            ' 5 named in the message.
            If ONELicense.LiteMode = True And giNumberOfRules > 4 Then
                MsgBox("In der Lite Edition können maximal 5 Aktionen verwendet werden")
                Exit Sub
            End If
            addUNDO(eJobElement.Rule)
            listREDO.Clear()
            disableREDO()
            Dim sRuleName As String = ""
            ' The number passed in is one more than the current rule count. The name it returns is
            ' also used below to look the rule up again.
            sRuleName = "Aktion " & Functions.GenerateUniqueRuleNr(giNumberOfRules + 1).ToString
            Dim actRule As New ClassRules
            actRule.RuleName = sRuleName
            ' Action 1 is shown as "Markiere" and 0 as "Lösche". Any other value leaves the grid
            ' cell empty.
            actRule.Action = 1
            actRule.Information = ""
            giNumberOfRules = giNumberOfRules + 1
            GcRules.Add(actRule)
            giSelectedRuleID = giNumberOfRules - 1

            ' Each new rule gets one empty line, because the rest of the code expects a rule to
            ' have at least one line (see the delete-line handler).
            Dim tempRuleLine As New ClassRuleLines
            tempRuleLine.OpenBracket = ""
            tempRuleLine.AttributeName = ""
            tempRuleLine.CompareOP = ""
            tempRuleLine.ValueName = ""
            tempRuleLine.ClosedBracket = ""
            tempRuleLine.AndOrOP = ""
            GcRules(giSelectedRuleID).AddRuleLine(tempRuleLine)

            treeViewClasses.Nodes(0).Nodes(1).Nodes.Add(sRuleName)
            ' "NEU..." is a placeholder for the empty line. CellValueChanged replaces it once the
            ' line is edited.
            treeViewClasses.Nodes(0).Nodes(1).Nodes(giSelectedRuleID).Nodes.Add("NEU...")
            treeViewClasses.ExpandAll()

            With dataGridViewRules
                .Rows.Add()
                .Item(0, giSelectedRuleID).Value = GcRules(giSelectedRuleID).RuleName
                'Markieren/Löschen..
                Select Case GcRules(giSelectedRuleID).Action
                    Case 0
                        .Item(1, giSelectedRuleID).Value = "Lösche"
                    Case 1
                        .Item(1, giSelectedRuleID).Value = "Markiere"
                End Select
                .Item(2, giSelectedRuleID).Value = GcRules(giSelectedRuleID).Information

            End With
            gsSelectedRuleName = sRuleName
            ' The index is found again by name rather than reusing giNumberOfRules - 1. Both give
            ' the same row only while the names are distinct.
            giSelectedRuleID = GetRuleDefinitionIndexByRuleName(gsSelectedRuleName)

            _bTreeviewSelect = True
            dataGridViewRules.CurrentCell = dataGridViewRules.Item(0, giSelectedRuleID)
            dataGridViewRules.Rows.Item(giSelectedRuleID).Selected = True
            _bTreeviewSelect = False
            ShowRuleLinesAndCheckRules(giSelectedRuleID)
            dataGridViewRuleLines.CurrentCell = dataGridViewRuleLines.Item(0, 0)
            dataGridViewRuleLines.Rows.Item(0).Selected = True


        End If
    End Sub

    ''' <summary>
    ''' Adds a rule to the model only, with the same defaults and the same undo/redo handling as the
    ''' add button. It creates no rule line, tree node or grid row, so the caller has to supply
    ''' those.
    ''' </summary>
    Private Sub addRule(ByVal sRuleName As String)
        addUNDO(eJobElement.Rule)
        listREDO.Clear()
        disableREDO()
        Dim actRule As New ClassRules
        actRule.RuleName = sRuleName
        actRule.Action = 1
        actRule.Information = ""
        giNumberOfRules = giNumberOfRules + 1
        GcRules.Add(actRule)
        giSelectedRuleID = giNumberOfRules - 1
    End Sub


    ''' <summary>
    ''' Refuses an edit while another one is open or while no rule is selected. Otherwise it sets
    ''' edit mode, which makes the toolbar handlers exit early until CellEndEdit clears it, and it
    ''' records an undo snapshot for each cell edit.
    ''' </summary>
    Private Sub dataGridViewRuleLines_CellBeginEdit(
            ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles dataGridViewRuleLines.CellBeginEdit

        If gbEditMode = True Or giSelectedRuleID = -1 Then
            e.Cancel = True
            Exit Sub
        End If
        setEditMode(True)
        giSelectedRuleLineID = e.RowIndex
        addUNDO(eJobElement.Ruleline)
    End Sub

    Private Sub dataGridViewRuleLines_CellEndEdit(
            ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dataGridViewRuleLines.CellEndEdit
        setEditMode(False)
    End Sub
    ''' <summary>
    ''' A click on a row header (column -1) selects the whole row and its first cell. A click on a
    ''' combo-box cell in any column after the first opens the editor and drops the list down, so
    ''' one click is enough to choose a value.
    ''' </summary>
    Private Sub dataGridViewRuleLines_CellClick(
            ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dataGridViewRuleLines.CellClick

        If e.RowIndex > -1 And e.ColumnIndex = -1 Then
            dataGridViewRuleLines.Rows(e.RowIndex).Selected = True
            dataGridViewRuleLines.Item(0, e.RowIndex).Selected = True
        End If
        If e.ColumnIndex > 0 AndAlso e.RowIndex >= 0 AndAlso TypeOf dataGridViewRuleLines.Rows(e.RowIndex).Cells(e.ColumnIndex) Is DataGridViewComboBoxCell Then
            '*************
            ' inkl. Dropdown
            '*************
            dataGridViewRuleLines.BeginEdit(True)
            If TypeOf dataGridViewRuleLines.EditingControl Is ComboBox Then
                ' Trigger das Dropdown. abgedropt wird über das EventCellEnter!!
                DirectCast(dataGridViewRuleLines.EditingControl, ComboBox).DroppedDown = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Highlights the tree child node of the entered line after clearing the previous highlight.
    ''' Any exception, for example from a missing node or a selected rule of -1, is swallowed, so
    ''' only the highlight is skipped.
    ''' </summary>
    Private Sub dataGridViewRuleLines_RowEnter(
            ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dataGridViewRuleLines.RowEnter
        'Row mit Focus markieren..
        UnmarkTreeviewNodes()
        Try
            giSelectedRuleLineID = e.RowIndex
            treeViewClasses.Nodes(0).Nodes(1).Nodes(giSelectedRuleID).Nodes(e.RowIndex).BackColor = Color.CornflowerBlue
            treeViewClasses.Nodes(0).Nodes(1).Nodes(giSelectedRuleID).Nodes(e.RowIndex).ForeColor = Color.White
        Catch
        End Try
    End Sub

    Private Sub dataGridViewRuleLines_CellEnter(
        ByVal sender As Object,
        ByVal e As DataGridViewCellEventArgs) Handles dataGridViewRuleLines.CellEnter
        'Bei Openbracket und ClosedBracket die Combobox mit der richtigen Anzahl von Klammern füllen / Füllmenge anpassen!
        Dim iUntilRow As Integer = -1
        Dim comboCell As DataGridViewComboBoxCell
        Dim iLoopZaehler As Integer
        Dim iCurrentState As Integer
        Dim sValue As String = ""
        ' Skips header cells and runs while _bLoadMode is set, and then sets _bLoadMode itself.
        ' This keeps the value assignments below from being written to the model by
        ' CellValueChanged and from re-entering this handler.
        If Not (e.ColumnIndex = -1 Or e.RowIndex = -1 Or _bLoadMode) Then
            _bLoadMode = True
            Select Case e.ColumnIndex
                ' Column 4 (closing brackets) offers only as many ")" as are still open at this
                ' row. The count up to and including this row has already subtracted the row's own
                ' value, so that value's length is added back. Example: row 0 opens "((", row 1
                ' (current) closes ")": 2 - 1 = 1, + 1 = 2, so the options are "", ")" and "))".
                Case 4
                    With dataGridViewRuleLines
                        iCurrentState = CountBracketsStillOpen(iUntilRow)
                        If iCurrentState < 0 Then
                            iCurrentState = 0
                        End If
                        comboCell = dataGridViewRuleLines.Rows(e.RowIndex).Cells(4)
                        comboCell.Items.Clear()
                        sValue = CStr(comboCell.Value)
                        If IsNothing(sValue) Then sValue = ""
                        iCurrentState = iCurrentState + sValue.Length
                        ' The value is set to "" while the item list is rebuilt and then restored,
                        ' the same approach as in the attribute column in CellValueChanged. Loop
                        ' index 0 adds the empty string, so no bracket is always an option.
                        comboCell.Value = ""
                        For iLoopZaehler = 0 To iCurrentState
                            comboCell.Items.Add(StrDup(iLoopZaehler, ")"))
                        Next
                        comboCell.Value = sValue
                    End With

            End Select
            _bLoadMode = False
        End If
    End Sub

    ''' <summary>
    ''' Writes the edited column into the matching property of the selected rule's line: 0
    ''' OpenBracket, 1 AttributeName, 2 CompareOP, 3 ValueName, 4 ClosedBracket, 5 AndOrOP. Model
    ''' writes are skipped while _bLoadMode is set.
    ''' </summary>
    Private Sub dataGridViewRuleLines_CellValueChanged(
            ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dataGridViewRuleLines.CellValueChanged

        Dim comboCell As DataGridViewComboBoxCell
        Dim iLoopZaehler As Integer
        Dim new_value As String

        If Not (e.RowIndex = -1 Or e.ColumnIndex = -1) Then
            If IsNothing(dataGridViewRuleLines.Item(e.ColumnIndex, e.RowIndex).Value) Then
                new_value = ""
            Else
                new_value = dataGridViewRuleLines.Item(e.ColumnIndex, e.RowIndex).Value.ToString
            End If
            ' Clears any yellow marking that CheckRuleIsOK left on this cell. The cell turns
            ' yellow again on the next check if it is still empty.
            dataGridViewRuleLines.Item(e.ColumnIndex, e.RowIndex).Style.BackColor = Color.White

            Select Case e.ColumnIndex
                Case 0
                    If Not _bLoadMode Then
                        GcRules(giSelectedRuleID).Item(e.RowIndex).OpenBracket = new_value
                        CheckRuleIsOK()
                    End If
                Case 1
                    If Not _bLoadMode Then
                        GcRules(giSelectedRuleID).Item(e.RowIndex).AttributeName = new_value
                    End If

                    ' Unlike the model write, this refill also runs during loading.
                    ' ShowRuleLinesAndCheckRules sets column 1 before column 3, so the value list
                    ' is in place before the stored value name is assigned. If the attribute is
                    ' not found (-1), the list is left unchanged.
                    With dataGridViewRuleLines
                        Dim iAttributIndex = GetClassIndex(new_value)
                        If iAttributIndex = -1 Then
                        Else
                            comboCell = dataGridViewRuleLines.Rows(e.RowIndex).Cells(3)
                            'Füllen mit den Werten des Attributs:
                            comboCell.Value = ""   'functioniert nur mit Null-Eintrag, dann wird das Feld geleert und neu gefüllt / andernfalls kommt Fehlermeldung...
                            comboCell.Items.Clear()
                            ' Loads the values of the chosen attribute, indexes 0 to
                            ' NumberOfValues - 1, as the only choices for the value column.
                            For iLoopZaehler = 0 To gcAttributes(iAttributIndex).NumberOfValues - 1
                                comboCell.Items.Add(gcAttributes(iAttributIndex).Item(iLoopZaehler).ValueName)
                            Next
                        End If
                    End With

                Case 2
                    If Not _bLoadMode Then
                        GcRules(giSelectedRuleID).Item(e.RowIndex).CompareOP = new_value
                    End If
                Case 3
                    If Not _bLoadMode Then
                        GcRules(giSelectedRuleID).Item(e.RowIndex).ValueName = new_value
                    End If
                Case 4
                    If Not _bLoadMode Then
                        GcRules(giSelectedRuleID).Item(e.RowIndex).ClosedBracket = new_value
                        CheckRuleIsOK()
                    End If
                Case 5
                    If Not _bLoadMode Then
                        GcRules(giSelectedRuleID).Item(e.RowIndex).AndOrOP = new_value
                        ' Choosing a non-empty and/or operator in the last row appends a new empty
                        ' line to the grid, the model and the tree, then reloads and selects the
                        ' new row's attribute cell. This way the rule always ends with a line that
                        ' has no operator.
                        If e.RowIndex = dataGridViewRuleLines.Rows.Count - 1 Then
                            'Zusätzliche Zeile anlegen, wenn AndOp letzte Zeile und Eintrag reinkommt!
                            If Not IsNothing(dataGridViewRuleLines.Item(e.ColumnIndex, e.RowIndex).Value) Then
                                If Not dataGridViewRuleLines.Item(e.ColumnIndex, e.RowIndex).Value.ToString = "" Then
                                    dataGridViewRuleLines.Rows.Add()
                                    Dim tempRuleLine As New ClassRuleLines
                                    tempRuleLine.OpenBracket = ""
                                    tempRuleLine.AttributeName = ""
                                    tempRuleLine.CompareOP = ""
                                    tempRuleLine.ValueName = ""
                                    tempRuleLine.ClosedBracket = ""
                                    tempRuleLine.AndOrOP = ""
                                    GcRules(giSelectedRuleID).AddRuleLine(tempRuleLine)
                                    treeViewClasses.Nodes(0).Nodes(1).Nodes(giSelectedRuleID).Nodes.Add("NEU...")
                                    ShowRuleLinesAndCheckRules(giSelectedRuleID)
                                    dataGridViewRuleLines.Rows(e.RowIndex + 1).Selected = True
                                    dataGridViewRuleLines.Item(1, e.RowIndex + 1).Selected = True
                                    CheckRuleIsOK()
                                Else
                                    ' In this branch the method returns before the tree text is
                                    ' updated.
                                    MsgBox("Es gibt ein Problem mit der Definition in Zeile " & (e.RowIndex - 1).ToString, MsgBoxStyle.Exclamation, "Es gibt ein Problem... :-(")
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
            End Select

            ' Treeview aktualisieren bei Änderungen in RuleLines:
            If Not _bLoadMode Then
                With GcRules(giSelectedRuleID).Item(e.RowIndex)
                    ' Builds the tree text from the line's fields. For example "(", "Farbe", "=",
                    ' "rot", ")", "UND" gives "(Farbe = rot) UND". Trim removes the outer spaces
                    ' that empty fields would leave behind.
                    treeViewClasses.Nodes(0).Nodes(1).Nodes(giSelectedRuleID).Nodes(e.RowIndex).Text = Trim(.OpenBracket & .AttributeName & " " & .CompareOP & " " & .ValueName & .ClosedBracket & " " & .AndOrOP)
                End With
            End If
        End If
    End Sub

    '#########################################
    Private Sub ToolStripButtonRuleLineAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButtonRuleLineAdd.Click
        'neue leere RuleLine bei einer Regel anlegen und dann auch die Treeview aktualisieren..
        If gbEditMode Then Exit Sub
        ' The undo snapshot is taken before the new line exists.
        addUNDO(eJobElement.Ruleline)
        listREDO.Clear()
        disableREDO()
        ' This row is discarded right away, because ShowRuleLinesAndCheckRules clears and rebuilds
        ' the grid from the model, which now holds the new line.
        dataGridViewRuleLines.Rows.Add()

        Dim tempRuleLine As New ClassRuleLines
        tempRuleLine.OpenBracket = ""
        tempRuleLine.AttributeName = ""
        tempRuleLine.CompareOP = ""
        tempRuleLine.ValueName = ""
        tempRuleLine.ClosedBracket = ""
        tempRuleLine.AndOrOP = ""
        GcRules(giSelectedRuleID).AddRuleLine(tempRuleLine)
        treeViewClasses.Nodes(0).Nodes(1).Nodes(giSelectedRuleID).Nodes.Add("NEU...")

        ShowRuleLinesAndCheckRules(giSelectedRuleID)
        ' The new line is the last one, at NumberOfRuleLines - 1. Its attribute cell (column 1) is
        ' selected so that entry can start there.
        dataGridViewRuleLines.Rows(GcRules(giSelectedRuleID).NumberOfRuleLines - 1).Selected = True
        dataGridViewRuleLines.Item(1, GcRules(giSelectedRuleID).NumberOfRuleLines - 1).Selected = True
        giSelectedRuleLineID = GcRules(giSelectedRuleID).NumberOfRuleLines - 1

        CheckRuleIsOK()
    End Sub

    ''' <summary>
    ''' Deletes the selected line of the selected rule. It does nothing while editing, when the rule
    ''' has no lines, or when no line is selected.
    ''' </summary>
    Private Sub ToolStripButtonRuleLineDel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButtonRuleLineDel.Click

        If GcRules(giSelectedRuleID).NumberOfRuleLines = 0 Or gbEditMode Then Exit Sub
        If giSelectedRuleLineID = -1 Then Exit Sub
        '******
        ' Alle RuleLines ab dem Folgeeintrag aktualisieren
        addUNDO(eJobElement.Ruleline)
        listREDO.Clear()
        disableREDO()
        Dim iRow As Integer = giSelectedRuleLineID
        ' The only line is never deleted. Its operator is cleared, the tree is updated and a
        ' message is shown instead.
        If GcRules(giSelectedRuleID).NumberOfRuleLines = 1 Then
            GcRules(giSelectedRuleID).Item(0).AndOrOP = ""
            With GcRules(giSelectedRuleID).Item(0)
                treeViewClasses.Nodes(0).Nodes(1).Nodes(giSelectedRuleID).Nodes(0).Text = Trim(.OpenBracket & .AttributeName & " " & .CompareOP & " " & .ValueName & .ClosedBracket & " " & .AndOrOP)
            End With
            MsgBox("Sie benötigen pro Aktion mindestens eine Regel-Definitionszeile", MsgBoxStyle.Information, "Hinweis")
            Exit Sub
        Else
            ' When the last of several lines is deleted, the line before it becomes the last one.
            ' Its AndOrOP is cleared because CheckRuleIsOK accepts an empty operator only in the
            ' last row.
            If iRow = GcRules(giSelectedRuleID).NumberOfRuleLines - 1 And GcRules(giSelectedRuleID).NumberOfRuleLines > 1 Then
                GcRules(giSelectedRuleID).Item(iRow - 1).AndOrOP = ""
                With GcRules(giSelectedRuleID).Item(iRow - 1)
                    treeViewClasses.Nodes(0).Nodes(1).Nodes(giSelectedRuleID).Nodes(iRow - 1).Text = Trim(.OpenBracket & .AttributeName & " " & .CompareOP & " " & .ValueName & .ClosedBracket & " " & .AndOrOP)
                End With
            End If
            ' The model line is removed before the grid is reloaded. The tree child is removed
            ' only after the reload, at the same index.
            GcRules(giSelectedRuleID).DelRuleLine(iRow)
            ShowRuleLinesAndCheckRules(giSelectedRuleID)
            ' The selection moves to the line above the deleted one, or stays on row 0 when the
            ' first line was deleted.
            If Not iRow = 0 Then
                dataGridViewRuleLines.Rows(iRow - 1).Selected = True
                dataGridViewRuleLines.Item(0, iRow - 1).Selected = True
            Else
                dataGridViewRuleLines.Rows(0).Selected = True
                dataGridViewRuleLines.Item(0, 0).Selected = True
            End If
            treeViewClasses.Nodes(0).Nodes(1).Nodes(giSelectedRuleID).Nodes.RemoveAt(iRow)

            CheckRuleIsOK()
        End If

    End Sub

    '#########################################
    Private Sub AddNewRowRuleLines()

        dataGridViewRuleLines.Rows.Add()

    End Sub
    ''' <summary>
    ''' Rebuilds the lines grid from the model for the given rule index, or for giSelectedRuleID
    ''' when none is passed, and makes that rule the selected one. With neither set, it leaves after
    ''' clearing the grid.
    ''' </summary>
    Public Sub ShowRuleLinesAndCheckRules(Optional ByVal SelectedRuleIndex As Integer = -1)
        ' alle RuleLines anzeigen

        Dim iRow As Integer = 0

        _bLoadMode = True
        dataGridViewRuleLines.Rows.Clear()
        If SelectedRuleIndex = -1 Then
            iRow = giSelectedRuleID
            If iRow = -1 Then Exit Sub
            giSelectedRuleID = iRow
        Else
            giSelectedRuleID = SelectedRuleIndex
        End If
        gsSelectedRuleName = GcRules(giSelectedRuleID).RuleName
        ' The attribute column's choices are rebuilt from every attribute name, so lines only
        ' offer attributes that currently exist.
        DirectCast(dataGridViewRuleLines.Columns(1), DataGridViewComboBoxColumn).Items.Clear()
        For iRow = 0 To giNumberOfAttributes - 1
            DirectCast(dataGridViewRuleLines.Columns(1), DataGridViewComboBoxColumn).Items.Add(gcAttributes(iRow).AttributeName)
        Next
        If GcRules(giSelectedRuleID).NumberOfRuleLines = 0 Then
            ' A rule without lines still gets one empty grid row, so that row 0 can always be
            ' selected.
            AddNewRowRuleLines()
        Else
            'Neue Zeilen anlegen:
            For iRow = 0 To GcRules(giSelectedRuleID).NumberOfRuleLines - 1
                AddNewRowRuleLines()
                With dataGridViewRuleLines
                    .Item(0, iRow).Value = GcRules(giSelectedRuleID).Item(iRow).OpenBracket
                    .Item(1, iRow).Value = GcRules(giSelectedRuleID).Item(iRow).AttributeName
                    .Item(2, iRow).Value = GcRules(giSelectedRuleID).Item(iRow).CompareOP
                    Dim iAttributIndex = GetClassIndex(GcRules(giSelectedRuleID).Item(iRow).AttributeName)
                    .Item(3, iRow).Value = GcRules(giSelectedRuleID).Item(iRow).ValueName
                    ' Only the stored closing value is added as an item here, so the assignment
                    ' below matches an item. The full list of bracket choices is built in
                    ' CellEnter when the cell is entered.
                    DirectCast(dataGridViewRuleLines.Rows(iRow).Cells(4), DataGridViewComboBoxCell).Items.Add(GcRules(giSelectedRuleID).Item(iRow).ClosedBracket)
                    .Item(4, iRow).Value = GcRules(giSelectedRuleID).Item(iRow).ClosedBracket
                    .Item(5, iRow).Value = GcRules(giSelectedRuleID).Item(iRow).AndOrOP
                End With
            Next
        End If
        ' The check runs after _bLoadMode is cleared, so it sees the grid exactly as loaded.
        _bLoadMode = False
        CheckRuleIsOK()
    End Sub

    ''' <summary>
    ''' Returns True when a problem was found, and False both when the rule is complete and when an
    ''' exception occurs. With bShowErrortext False, _sErrorText is not reset and the status label
    ''' is not updated.
    ''' </summary>
    Private Function CheckRuleIsOK(Optional ByVal bShowErrortext As Boolean = True) As Boolean
        'Überprüfe, ob Rule in Ordnung...
        Dim iRow, jCol As Integer
        Dim bError As Boolean = False

        Try
            If bShowErrortext Then _sErrorText = ""

            ' Gelb markieren, wenn Eintrag fehlt
            With dataGridViewRuleLines
                For iRow = 0 To .Rows.Count - 1
                    ' Attribute, operator and value (columns 1 to 3) are required in every row.
                    ' The bracket columns 0 and 4 are optional. The and/or column 5 is checked
                    ' separately below.
                    For jCol = 1 To 3 ' Openbracket, Closedbracket, AndOr auslassen!
                        ' If(value, "") handles a Nothing cell value, so an empty cell and a
                        ' missing value both count as missing.
                        If If(.Item(jCol, iRow).Value, "").ToString.Length = 0 Then
                            bError = True
                            .Item(jCol, iRow).Style.BackColor = Color.LightYellow
                        End If
                    Next
                    ' Every row except the last must link to the next row with a non-empty and/or
                    ' operator.
                    If Not iRow = dataGridViewRuleLines.Rows.Count - 1 Then
                        ' AndOrOP kann nur in der letzten Zeile leer bleiben!
                        If IsNothing(.Item(5, iRow).Value) Then
                            bError = True
                            .Item(5, iRow).Style.BackColor = Color.LightYellow
                        Else
                            If .Item(5, iRow).Value.ToString.Length = 0 Then
                                bError = True
                                .Item(5, iRow).Style.BackColor = Color.LightYellow
                            End If
                        End If
                    End If
                Next
            End With
            If bError Then _sErrorText = "Bitte gelb markierte Felder füllen"
            ' The bracket check reads the model rather than the grid, and its message is appended
            ' to the fill-in message when both apply.
            If Not checkBracketsAreOK() Then
                bError = True
                If _sErrorText = "" Then
                    _sErrorText = "Bitte Klammersetzung vervollständigen"
                Else
                    _sErrorText = _sErrorText & " und Klammersetzung vervollständigen"
                End If
            End If

            If bShowErrortext Then ToolStripLabelRuleLinesInfo.Text = _sErrorText
            Return bError
        Catch
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Counts brackets by character across rows 0 to iUntilRow, inclusive, and returns opened minus
    ''' closed. With -1 the current row is used, and an empty grid gives 0. Example: column 0 "(("
    ''' in row 0 and column 4 ")" in row 1, counted up to row 1, gives 2 - 1 = 1.
    ''' </summary>
    Private Function CountBracketsStillOpen(Optional ByVal iUntilRow As Integer = -1) As Integer
        Dim iRow, iOpenBr, iClosedBr As Integer

        If dataGridViewRuleLines.Rows.Count = 0 Then
            CountBracketsStillOpen = 0
            Exit Function
        End If
        If iUntilRow = -1 Then
            iUntilRow = dataGridViewRuleLines.CurrentRow.Index
        End If
        iOpenBr = 0
        iClosedBr = 0
        For iRow = 0 To iUntilRow
            If Not IsNothing(dataGridViewRuleLines.Item(0, iRow).Value) Then
                iOpenBr = iOpenBr + dataGridViewRuleLines.Item(0, iRow).Value.ToString.Length
            End If
            If Not IsNothing(dataGridViewRuleLines.Item(4, iRow).Value) Then
                iClosedBr = iClosedBr + dataGridViewRuleLines.Item(4, iRow).Value.ToString.Length
            End If
        Next

        CountBracketsStillOpen = iOpenBr - iClosedBr
    End Function

    ''' <summary>
    ''' Compares the total number of opening and closing bracket characters over all model lines of
    ''' the selected rule. Only the totals are compared: a ")" in row 0 together with a "(" in row 1
    ''' also passes. An empty grid passes without looking at the model.
    ''' </summary>
    Private Function checkBracketsAreOK() As Boolean
        ' Überprüfen, ob jede Klammer auch wieder geschlossen ist...
        Dim iRow As Integer
        Dim iOpenBr As Integer = 0
        Dim iClosedBr As Integer = 0

        If dataGridViewRuleLines.Rows.Count = 0 Then
            Return True
        End If
        For iRow = 0 To GcRules(giSelectedRuleID).NumberOfRuleLines - 1
            iOpenBr = iOpenBr + GcRules(giSelectedRuleID).Item(iRow).OpenBracket.Length
            iClosedBr = iClosedBr + GcRules(giSelectedRuleID).Item(iRow).ClosedBracket.Length
        Next
        Return iOpenBr = iClosedBr
    End Function

    ''' <summary>
    ''' Rebuilds the rules grid from GcRules, indexes 0 to giNumberOfRules - 1, using the same
    ''' action labels as the add button. When asked, and when a rule is selected, it also reloads
    ''' that rule's lines.
    ''' </summary>
    Public Sub RefreshDGVRules(Optional ByVal RefreshRuleLines As Boolean = False)
        'aktualisiere DatagridView dataGridViewRules
        Dim iRow As Integer

        dataGridViewRules.Rows.Clear()
        For iRow = 0 To giNumberOfRules - 1
            With dataGridViewRules
                .Rows.Add()
                .Item(0, iRow).Value = GcRules(iRow).RuleName
                Select Case GcRules(iRow).Action
                    Case 0
                        .Item(1, iRow).Value = "Lösche"
                    Case 1
                        .Item(1, iRow).Value = "Markiere"
                End Select
                .Item(2, iRow).Value = GcRules(iRow).Information
            End With
        Next

        If RefreshRuleLines AndAlso giSelectedRuleID <> -1 Then
            ShowRuleLinesAndCheckRules(giSelectedRuleID)
        End If

    End Sub

    ''' <summary>
    ''' Runs the database save on bwSave and processes window messages until it has finished. The
    ''' caller therefore continues only after the save is done, while the progress bar keeps
    ''' updating. If a save is already running, the call does nothing.
    ''' </summary>
    Private Sub saveAllAsync()
        ' Alle Änderungen in Datenbank schreiben!
        If Not bwSave.IsBusy Then
            toolStripProgressBar1.Value = 0
            toolStripProgressBar1.Maximum = 100
            toolStripProgressBar1.Visible = True
            bwSave.RunWorkerAsync()
            Do
                Application.DoEvents()
            Loop While bwSave.IsBusy
            toolStripProgressBar1.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Runs on the background worker's thread and performs the whole save with saveAllToDB(False).
    ''' </summary>
    Private Sub bw_saveAllToDatabase(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        'Asynchrones Update in Datenbank... Aufruf im backgroundWorker-Control...
        saveAllToDB(False)
    End Sub
    ''' <summary>
    ''' Copies the percentage reported by the worker to the progress bar that saveAllAsync reset to
    ''' 0 to 100.
    ''' </summary>
    Private Sub bw_SaveProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs)
        toolStripProgressBar1.Value = e.ProgressPercentage
    End Sub
    ''' <summary>
    ''' A failed save is only reported here, not retried; _bSaveFailed tells the caller of
    ''' saveAllAsync not to write the project file.
    ''' </summary>
    Private Sub bw_SaveRunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
        'Hier sehen wie das Ergebnis vom Backend...
        _bSaveFailed = Not IsNothing(e.Error)
        ' e.Error holds the exception thrown in the DoWork handler, so its message is shown to the
        ' user after the worker has finished.
        If Not IsNothing(e.Error) Then
            MsgBox("Fehler beim Speichern:" & Environment.NewLine & e.Error.Message, MsgBoxStyle.Exclamation, "Fehler")
        End If

    End Sub

End Class
