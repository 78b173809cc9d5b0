''' <summary>
''' Declares the frmHelp form class; this body adds no members of its own.
''' </summary>
Public Class frmHelp
End Class
