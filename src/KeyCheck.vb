''' <summary>
''' Declares two Unicode entry points from KeyCheck.dll; the private constructor prevents creating
''' instances.
''' </summary>
Friend NotInheritable Class KeyCheck
    Private Sub New()
    End Sub
    Friend Declare Unicode Function setProductName Lib "KeyCheck.dll" Alias "setProductName" (ByVal s As String) As Boolean
    Friend Declare Unicode Function checkLicense Lib "KeyCheck.dll" (ByVal s As String) As String
End Class
