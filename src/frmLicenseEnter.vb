' HILFE > Lizenz aktivieren: the same key entry as the start dialog, with a close button.
Public Class frmLicenseEnter
    Inherits frmLicense

    Public Sub New()
        MyBase.New()
        Text = "Lizenz aktivieren"
        lblInfo.Text = "Geben Sie Ihren Lizenzschlüssel ein, um die Lite Edition freizuschalten."
        btnLite.Text = "Schließen"
    End Sub
End Class
