''' <summary>
''' Declares the frmError form class; this body adds no members of its own.
''' </summary>
Public Class frmError
End Class
