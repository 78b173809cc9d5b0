Option Compare Text

Public Class frmConsolidate

    Private Sub frmConsolidate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The list follows GcRules, because the caller reads the checked entries by that index.
        For Each oRule As ClassRules In GcRules
            checkedListActions.Items.Add(oRule.RuleName)
        Next
        txtActionName.Text = "Aktion " & GenerateUniqueRuleNr(giNumberOfRules + 1).ToString
        cmbType.SelectedIndex = 0
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' The caller needs at least one checked action and a name no other action has.
        If checkedListActions.CheckedItems.Count = 0 Then
            MsgBox("Bitte wählen Sie mindestens eine Aktion aus.", MsgBoxStyle.Information, "Aktionen zusammenfassen")
        ElseIf Trim(txtActionName.Text) = "" OrElse Not CheckRuleNameIsUnique(txtActionName.Text) Then
            MsgBox("Die Aktion benötigt einen eindeutigen Namen.", MsgBoxStyle.Information, "Aktionen zusammenfassen")
        Else
            DialogResult = DialogResult.OK
        End If
    End Sub
End Class
