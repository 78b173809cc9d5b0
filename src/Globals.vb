' Holds the application-wide state that the program's routines share: the user and work database
' names, paths and connection, the loaded attributes and rules, counters, paging bounds, the
' current selections, undo and redo lists, and license data. Everything is a public module member,
' so any code reads and writes it directly, and nothing here enforces an order of calls. Option
' Compare Text makes every string comparison in this file ignore case, including the ones in the
' four sorter classes.
Option Compare Text
Imports System.ComponentModel
Imports System.Drawing.Text

Public Module Globals

    Public gsLastOneFiles As New List(Of String)
    ''' <summary>
    ''' Builds an integer from the product version. The character at index 2 is added to 2013, and
    ''' the four characters from index 4 are appended, so version 1.4.9999.0 gives 2017 followed by
    ''' 9999, that is 20179999. A version string shorter than eight characters makes Substring throw
    ''' while the module initializes.
    ''' </summary>
    Public giLicenseDateVal As Integer = CInt(Val(((2013 + CInt(Val(Application.ProductVersion.Substring(2, 1)))).ToString) & Application.ProductVersion.Substring(4, 4)))

    ''' <summary>
    ''' Struktur mit den Lizenzinformationen
    ''' </summary>
    Public ONELicense As New License

    ''' <summary>
    ''' Randomobjekt mit der Zufallszahlengenerierung für den Software Key
    ''' </summary>
    Public myRandom As New Random

    ''' <summary>
    ''' Liste der aktuell in der Software vorhandenen Eigenschaften
    ''' </summary>
    Public gcAttributes As New List(Of ClassAttributes)

    ''' <summary>
    ''' Globale Listen
    ''' </summary>
    Public gcSelectedAttribute As ClassAttributes

    ''' <summary>
    ''' Declared without bounds, this array and the next stay Nothing until ReDim sizes them, so
    ''' they must be sized before any indexing.
    ''' </summary>
    Public glValues() As ArrayList               ' Liste der Eigenschaftswerte
    Public gsCompareRule() As String            ' Liste der Verknüpfungen zwischen den Eigenschaftswerten

    Public giAppInfo As Integer = 0            ' Was ist nach dem Start zu tun?

    ''' <summary>
    ''' Like glValues, these two arrays have no bounds until ReDim sizes them.
    ''' </summary>
    Public giCompareAttributeId() As Integer    ' Attribut-Id
    Public giCompareValueId() As Integer        ' Wert-Id
    Public giCompareRules As Integer = 0        ' Regel-Id

    Public giNumberOfAttributes As Integer = 0  ' Anzahl der Eigenschaften
    Public giNumberOfCombinations As Integer = 0  ' Anzahl der Kombinationen
    ''' <summary>
    ''' It has no initializer, but like any Integer field it starts at 0.
    ''' </summary>
    Public giNumberOfUndefCombinbations As Integer  ' Anzahl der nicht definierten Kombinationen
    Public giNumberOfValues As Integer = 0  ' Anzahl der Werte
    Public giNumberOfRules As Integer = 0  ' Anzahl der Regeln
    Public giNumberOfFilteredCombinations As Integer = 0  ' Anzahl der gefilterten Kombinationen

    Public gbResultIsUpToDate As Boolean = False ' Result View ist aktuell

    Public gsResultQuery As String = ""

    Public giPageStart As Integer = 1                 ' Blattnummer, bei der die Ausgabe gestartet werden soll
    Public giPageEnd As Integer = 1000                ' letzte Ausgabeblattnummer
    Public giPageMax As Integer = 1000                ' Anzahl der Datensätze pro Seite
    Public gsComment As String = ""

    ''' <summary>
    ''' Selection IDs start at -1 rather than 0, so an ID of 0 stays distinct from the initial
    ''' state.
    ''' </summary>
    Public giSelectedAttributeID As Integer = -1
    Public gsSelectedAttributeName As String = ""

    Public giSelectedValueID As Integer = -1


    ' --------------- Beziehungsvariablen speichern
    Public giSelectedRuleID As Integer = -1
    Public gsSelectedRuleName As String = ""
    Public giSelectedRuleLineID As Integer = -1


    Public Enum eJobType
        Add_Attribute = 0
        Del_Attribute = 1
        Mod_Attribute = 2
    End Enum

    ''' <summary>
    ''' ePosObj and eJobElement give their parallel members the same values 0 to 4. Converting one
    ''' to the other through its integer value therefore keeps Attributes paired with Attribute,
    ''' Rulelines with Ruleline, and so on.
    ''' </summary>
    Public Enum ePosObj
        Attributes = 0
        Values = 1
        Rules = 2
        Rulelines = 3
        Comment = 4
    End Enum

    Public Enum eJobElement
        Attribute = 0
        Value = 1
        Rule = 2
        Ruleline = 3
        Comment = 4
    End Enum

    ''' <summary>
    ''' ReadOnly fixes only the list reference; items can still be added, removed or cleared.
    ''' </summary>
    Public ReadOnly GcRules As New List(Of ClassRules)

#Region "Timer"

    ''' <summary>
    ''' WithEvents lets procedures handle this timer's events with a Handles clause. A Timers.Timer
    ''' raises Elapsed on a thread-pool thread unless a SynchronizingObject is set.
    ''' </summary>
    Public WithEvents MyTimer As New Timers.Timer

#End Region

    Public gsFileNameUser As String
    Public gsFilePathUser As String
    Public gsDatabaseUser As String
    ' Arbeitsdatei ----------------------------------------------
    Public ConnectionWork As SQLite.SQLiteConnection
    Public gsFileNameWork As String
    Public gsFilePathWork As String
    Public gsDatabaseWork As String
    ' Status des Projektes
    Public gbProjectModified As Boolean = False
    Public gbEditMode As Boolean = False

    Public gbReset As Boolean = False

    ' Variablen für Undo / ReDo
    Public listUNDO As New List(Of ClassUNREDO)
    ''' <summary>
    ''' listUNDO and this list hold ClassUNREDO entries, and the UNREDO enum below numbers the two
    ''' directions 0 and 1.
    ''' </summary>
    Public listREDO As New List(Of ClassUNREDO)
    Public Enum UNREDO
        UNDO = 0
        REDO = 1
    End Enum

    ' Klasse für die Sortierung der Eigenschaftswerten
    Public Class AttrSorterAZ
        Implements IComparer(Of ClassAttributes)

        ''' <summary>
        ''' Orders attributes ascending by name. Under Option Compare Text, names that differ only
        ''' in case compare equal and return 0, so List.Sort may leave them in either order.
        ''' </summary>
        Public Function Compare(ByVal x As ClassAttributes, ByVal y As ClassAttributes) As Integer Implements System.Collections.Generic.IComparer(Of ClassAttributes).Compare
            If x.AttributeName < y.AttributeName Then
                Return -1
            ElseIf x.AttributeName > y.AttributeName Then
                Return 1
            Else
                Return 0
            End If
        End Function
    End Class
    Public Class AttrSorterZA
        Implements IComparer(Of ClassAttributes)

        ''' <summary>
        ''' Mirrors AttrSorterAZ with the two tests swapped, so larger names come first.
        ''' </summary>
        Public Function Compare(ByVal x As ClassAttributes, ByVal y As ClassAttributes) As Integer Implements System.Collections.Generic.IComparer(Of ClassAttributes).Compare
            If x.AttributeName > y.AttributeName Then
                Return -1
            ElseIf x.AttributeName < y.AttributeName Then
                Return 1
            Else
                Return 0
            End If
        End Function
    End Class

    Public Class classValue
        Implements ICloneable
        ''' <summary>
        ''' MemberwiseClone copies both string fields by reference. Because strings are immutable,
        ''' changing a field on the clone leaves the original unchanged.
        ''' </summary>
        Public Function Clone() As Object Implements System.ICloneable.Clone
            Return Me.MemberwiseClone()
        End Function

        Public ValueName As String
        Public Information As String

    End Class

    ' Comparer passend für meine Klasse 
    Public Class ValueSorterAZ
        Implements IComparer(Of classValue)

        ''' <summary>
        ''' Applies the same ascending, case-insensitive ordering as AttrSorterAZ, but to ValueName.
        ''' </summary>
        Public Function Compare(ByVal x As classValue, ByVal y As classValue) As Integer Implements System.Collections.Generic.IComparer(Of classValue).Compare
            If x.ValueName < y.ValueName Then
                Return -1
            ElseIf x.ValueName > y.ValueName Then
                Return 1
            Else
                Return 0
            End If
        End Function
    End Class
    Public Class ValueSorterZA
        Implements IComparer(Of classValue)

        ''' <summary>
        ''' Descending counterpart of ValueSorterAZ.
        ''' </summary>
        Public Function Compare(ByVal x As classValue, ByVal y As classValue) As Integer Implements System.Collections.Generic.IComparer(Of classValue).Compare
            If x.ValueName > y.ValueName Then
                Return -1
            ElseIf x.ValueName < y.ValueName Then
                Return 1
            Else
                Return 0
            End If
        End Function
    End Class

    ''' <summary>
    ''' Struktur mit allen lizenzierungsrelevanten Informationen
    ''' </summary>
    Public Structure License

        ''' <summary>
        ''' License is a value type. ONELicense's fields change in place when set through the module
        ''' field, but assigning it to a local variable makes an independent copy whose changes
        ''' never reach ONELicense.
        ''' </summary>
        Public Key As String
        Public LiteMode As Boolean
        Public KeyExpired As Boolean
        Public CustomerType As Integer
        Public LicenseType As Integer
        ''' <summary>
        ''' Both duration fields are strings rather than numbers, so any arithmetic on them needs a
        ''' conversion first.
        ''' </summary>
        Public LicDurDate As String
        Public licDurDays As String
        Public ClientNr As String
    End Structure

End Module
