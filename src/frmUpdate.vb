Imports System.Net
Public Class frmUpdate

    ''' <summary>
    ''' Picking a folder enables OK, and cancelling the dialog disables it, so OK only works after
    ''' the latest browse ended with a chosen folder.
    ''' </summary>
    Private Sub btnFileSelect_Click(sender As Object, e As EventArgs) Handles btnFileSelect.Click
        Dim fsEntry As New FolderBrowserDialog
        If fsEntry.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtFileName.Text = fsEntry.SelectedPath
            btnOK.Enabled = True
        Else
            btnOK.Enabled = False
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            lblLoad.Visible = True
            ' DoEvents lets the wait cursor and loading label paint before the synchronous
            ' download blocks the UI thread.
            Application.DoEvents()
            Using wcMain As New WebClient
                ' The archive is saved as SetupOne.zip inside the chosen folder, the path being
                ' joined with a forward slash.
                Call wcMain.DownloadFile("http://downloads.example/ONE/SetupONE.zip", txtFileName.Text & "/SetupOne.zip")
            End Using
            lblLoad.Visible = False
            Me.Cursor = Cursors.Default
            MsgBox("Setup-Datei wurde erfolgreich geladen.", MsgBoxStyle.Information, "Information")
            Me.Close()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            lblLoad.Visible = False
            MsgBox("Datei konnte nicht geladen werden.", MsgBoxStyle.Critical, "Information")
        End Try
    End Sub

    Private Sub frmUpdate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtVersion.Text = Functions.checkVersionInformation()
    End Sub
End Class
