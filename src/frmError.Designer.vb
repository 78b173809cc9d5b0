<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmError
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
        Me.LabelInfotext = New System.Windows.Forms.Label()
        Me.ListBoxObjects = New System.Windows.Forms.ListBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LabelInfotext
        '
        Me.LabelInfotext.Location = New System.Drawing.Point(12, 12)
        Me.LabelInfotext.Name = "LabelInfotext"
        Me.LabelInfotext.Size = New System.Drawing.Size(320, 20)
        Me.LabelInfotext.TabIndex = 0
        '
        'ListBoxObjects
        '
        Me.ListBoxObjects.Location = New System.Drawing.Point(12, 36)
        Me.ListBoxObjects.Name = "ListBoxObjects"
        Me.ListBoxObjects.Size = New System.Drawing.Size(320, 108)
        Me.ListBoxObjects.TabIndex = 1
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(257, 152)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmError
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(344, 187)
        Me.Controls.Add(Me.LabelInfotext)
        Me.Controls.Add(Me.ListBoxObjects)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmError"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Hinweis"
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents LabelInfotext As System.Windows.Forms.Label
    Friend WithEvents ListBoxObjects As System.Windows.Forms.ListBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
