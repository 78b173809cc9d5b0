''' <summary>
''' On load, fills two labels with the application's product name and its version.
''' </summary>
Public Class frmInfo

    Private Sub frmInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblProduct.Text = Application.ProductName
        lblVersion.Text = "Version " & Application.ProductVersion
    End Sub
End Class
