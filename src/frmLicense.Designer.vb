<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLicense
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.btnEnterKey = New System.Windows.Forms.Button()
        Me.btnLite = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblInfo
        '
        Me.lblInfo.Location = New System.Drawing.Point(12, 12)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(360, 60)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "Es ist keine gültige Lizenz aktiviert." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "In der Lite Edition können maximal 5 Attribute und 5 Aktionen verwendet werden, Exporte sind begrenzt."
        '
        'btnEnterKey
        '
        Me.btnEnterKey.Location = New System.Drawing.Point(12, 80)
        Me.btnEnterKey.Name = "btnEnterKey"
        Me.btnEnterKey.Size = New System.Drawing.Size(175, 23)
        Me.btnEnterKey.TabIndex = 1
        Me.btnEnterKey.Text = "Lizenzschlüssel eingeben..."
        Me.btnEnterKey.UseVisualStyleBackColor = True
        '
        'btnLite
        '
        Me.btnLite.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnLite.Location = New System.Drawing.Point(197, 80)
        Me.btnLite.Name = "btnLite"
        Me.btnLite.Size = New System.Drawing.Size(175, 23)
        Me.btnLite.TabIndex = 2
        Me.btnLite.Text = "Weiter mit der Lite Edition"
        Me.btnLite.UseVisualStyleBackColor = True
        '
        'frmLicense
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnLite
        Me.ClientSize = New System.Drawing.Size(384, 115)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.btnEnterKey)
        Me.Controls.Add(Me.btnLite)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmLicense"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Aktivierung ONE"
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents btnEnterKey As System.Windows.Forms.Button
    Friend WithEvents btnLite As System.Windows.Forms.Button
End Class
