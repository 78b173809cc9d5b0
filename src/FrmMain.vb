Option Strict Off

Imports System.Runtime.InteropServices

<Guid("716E8AE1-0584-4893-85F0-D3F23B7A9270")>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ' ------- TEIL EDIT / UNDO / REDO
    Private _sOldCellValue As String

    ' für edit wird _sEditold benötigt
    Private _headerCellBackground As Color
    ''' <summary>
    ''' Row, column and old text describe one edit. Set them together, or the saved old value may be
    ''' paired with the wrong cell.
    ''' </summary>
    Private _iEditRow As Integer
    Private _iEditCol As Integer
    Private _sEditOldValue As String

    'wird benötigt für TabControlSelect um nicht beim Laden mehrmals die Tabelle zu laden 

    'RuleAddMode wird benötigt um direkt nach dem Add einer neuen Rule anzuzeigen 


    'Speichert die zuletzt angeklickte Reihe. Um zu sehen ob wir in eine benachbarte Zelle gelangen wollen


    ''' <summary>
    ''' Information in TEXTFORM speicher, da wir auf OK... warten 
    ''' </summary>
    Private _sErrorText As String



    ''' <summary>
    ''' Assigning a new combo box to a WithEvents field unhooks the Handles clauses from the old box
    ''' and attaches them to the new one. Replacing a box therefore leaves no stale handlers on the
    ''' old instance.
    ''' </summary>
    Private WithEvents cbAttributes As ComboBox
    Private WithEvents cbRules As ComboBox
    Private WithEvents cbRuleLines As ComboBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents btnConsolidate As ToolStripButton
    Friend WithEvents ToolStripSeparator27 As ToolStripSeparator
    Friend WithEvents ToolStripButtonAttrMoveUp As ToolStripButton
    Friend WithEvents ToolStripButtonAttrMoveDown As ToolStripButton
    Friend WithEvents ToolStripButtonAttrSortAZ As ToolStripButton
    Friend WithEvents ToolStripButtonAttrSortZA As ToolStripButton
    Friend WithEvents ToolStripSeparator30 As ToolStripSeparator
    Friend WithEvents ToolStripButtonValSortAZ As ToolStripButton
    Friend WithEvents ToolStripButtonValSortZA As ToolStripButton
    Friend WithEvents ToolStripMenuItemBuyLicense As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemOpenLastFiles As ToolStripMenuItem
    Friend WithEvents ImportiereToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents KlassischeEntscheidungstabellecsvToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As ToolStripSeparator
    Friend WithEvents TestToolStripMenuItemBugzilla As ToolStripMenuItem
    Friend WithEvents TestToolStripMenuItemZeta As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator21 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItemExamples As ToolStripMenuItem

    ''' <summary>
    ''' SHChangeNotify from shell32 tells the Windows shell that something it displays has changed.
    ''' The empty body never runs, because DllImport sends every call to the shell32 export. Shared
    ''' lets it be called without a form instance. The event id and flags are passed through
    ''' unchanged, so their meaning is that of the Win32 call.
    ''' </summary>
    <DllImport("shell32.dll", EntryPoint:="SHChangeNotify")>
    Public Shared Sub SHChangeNotify(ByVal wEventId As Integer, ByVal uFlags As Integer, ByVal dwItem1 As Integer, ByVal dwItem2 As Integer)
    End Sub

End Class
