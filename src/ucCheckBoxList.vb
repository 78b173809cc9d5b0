''' <summary>
''' A three-way filter selector in which Button1, Button2 and Button3 stand for selection codes 0, 1
''' and 2, and the one painted GreenYellow is the current choice. A click repaints the buttons,
''' stores the code in value and raises SelectChanged with it. resetFilter returns to code 0 without
''' raising the event.
''' </summary>
Public Class ucCheckBoxList
    'Declare Events
    Public Event SelectChanged(sender As ucCheckBoxList, SelectionID As Integer)

    ''' <summary>
    ''' Last selected code (0, 1 or 2); starts at 0, the code Button1 and resetFilter use.
    ''' </summary>
    Public value As Integer = 0

    Sub New()
        ' Das Formular aufrufen.
        InitializeComponent()

        ' ToolTipPosnObjekt erzeugen
        Dim ToolTipPosn As New ToolTip()
        Dim ToolTip1 As New ToolTip()
        Dim ToolTip2 As New ToolTip()

        ' Mit jeder Methode wird ein Text verknüpft, der angezeigt wird, wenn die Maus über dem angegebenen Steuerelement verweilt.
        ToolTipPosn.SetToolTip(Me.Button1, "Alle auswählen")
        ToolTip1.SetToolTip(Me.Button2, "Aktive auswählen")
        ToolTip2.SetToolTip(Me.Button3, "Inaktive auswählen")
    End Sub

    Public Sub resetFilter()
        If Button1.BackColor = Color.GreenYellow Or gbEditMode = True Then Exit Sub

        Button1.BackColor = Color.GreenYellow
        Button1.ForeColor = Color.Black
        Button2.BackColor = Color.Black
        Button2.ForeColor = Color.White
        Button3.BackColor = Color.Black
        Button3.ForeColor = Color.White
        ' No SelectChanged is raised here, so only the click handlers notify subscribers.
        Me.value = 0
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim value As Integer = 0
        ' Clicking the already active button, or any click while gbEditMode is True, changes
        ' nothing and raises nothing.
        If Button1.BackColor = Color.GreenYellow Or gbEditMode = True Then Exit Sub

        Button1.BackColor = Color.GreenYellow
        Button1.ForeColor = Color.Black
        Button2.BackColor = Color.Black
        Button2.ForeColor = Color.White
        Button3.BackColor = Color.Black
        Button3.ForeColor = Color.White
        Me.value = value
        ' Subscribers get the code only after the colours and value are updated.
        RaiseEvent SelectChanged(Me, value)
    End Sub


    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim value As Integer = 1
        If Button2.BackColor = Color.GreenYellow Or gbEditMode = True Then Exit Sub

        Button2.BackColor = Color.GreenYellow
        Button2.ForeColor = Color.Black
        Button1.BackColor = Color.Black
        Button1.ForeColor = Color.White
        Button3.BackColor = Color.Black
        Button3.ForeColor = Color.White
        Me.value = value
        RaiseEvent SelectChanged(Me, value)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim value As Integer = 2
        If Button3.BackColor = Color.GreenYellow Or gbEditMode = True Then Exit Sub

        Button3.BackColor = Color.GreenYellow
        Button3.ForeColor = Color.Black
        Button1.BackColor = Color.Black
        Button1.ForeColor = Color.White
        Button2.BackColor = Color.Black
        Button2.ForeColor = Color.White
        Me.value = value
        RaiseEvent SelectChanged(Me, value)
    End Sub
End Class
