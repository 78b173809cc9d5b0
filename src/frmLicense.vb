Public Class frmLicense

    Private Sub btnEnterKey_Click(sender As Object, e As EventArgs) Handles btnEnterKey.Click
        ' UpdateKey asks for the key and checks it; the dialog stays open while the key is refused.
        If UpdateKey() Then Close()
    End Sub
End Class
