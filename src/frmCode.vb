''' <summary>
''' Declares the frmCode form class; this body adds no members of its own.
''' </summary>
Public Class frmCode
End Class
