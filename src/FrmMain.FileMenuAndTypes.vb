' Declares the menu items and separators held by the main form, along with small structures and
' integer enums nested in the class. Option Strict On and Option Infer Off require every narrowing
' conversion to be explicit and every local to declare its type.
Option Explicit On
Option Infer Off
Option Strict On

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets methods of this class attach to these items' events through Handles clauses.
    ''' </summary>
    Private WithEvents dateiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripMenuItemNewProject As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripMenuItemOpen As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents toolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents speichernToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents speichernUnterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents toolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents ToolStripMenuItemXLS As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripMenuItemXML As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents toolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents ToolStripMenuItemButtonQuit As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Structures are value types, so assigning a FieldArea copies its flag and both bounds.
    ''' </summary>
    Public Structure FieldArea
        Public isRandom As Boolean
        Public fromField As Integer
        Public toField As Integer
    End Structure

    Private Structure Fields
        Public Attribute As String
        Public Element As String
    End Structure

    ''' <summary>
    ''' Each member has an explicit value, so stored or compared integers stay the same if members
    ''' are reordered.
    ''' </summary>
    Public Enum Hallo As Integer
        Ja = 0
        Nein = 1
    End Enum

    Private Structure Rules
        Public Rulename As String
        Public Ruleinfo As String
    End Structure

    Public Enum eResult As Integer
        _Ok = 0
        _notOK = 1
    End Enum
End Class
