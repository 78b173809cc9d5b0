' Holds a named rule as an ordered list of rule lines, with a count kept beside the list. Lines
' come in from a grid row, from another line object, or from whole arrays and grids, and each path
' numbers them one-based from the count. Clone copies each line, so a snapshot stays unchanged
' when the live rule is edited.
Imports System

<Serializable()>
Public Class ClassRules
    ''' <summary>
    ''' The member-wise copy would share the line list, so a fresh list of cloned lines replaces it.
    ''' </summary>
    Public Function Clone() As Object
        Try
            Dim ruleCopy As ClassRules = DirectCast(Me.MemberwiseClone, ClassRules)
            ruleCopy.myRuleLines = New List(Of ClassRuleLines)
            For Each item As ClassRuleLines In myRuleLines
                ruleCopy.myRuleLines.Add(DirectCast(item.Clone, ClassRuleLines))
            Next
            Return ruleCopy

        Catch ex As Exception
            Throw (ex)
        End Try
    End Function
    Private myAction As Integer
    Private myInformation As String
    Private myRuleName As String
    Private myRuleLines As New List(Of ClassRuleLines)
    ''' <summary>
    ''' Tracks the line count; every add path raises it first and uses the new value as the LineID.
    ''' </summary>
    Private myNumberOfRuleLines As Integer = 0

    Default Public ReadOnly Property Item(ByVal iIndex As Integer) As ClassRuleLines
        Get
            Return myRuleLines(iIndex)
        End Get
    End Property

    Public Property Action() As Integer
        Get
            Return myAction
        End Get

        Set(ByVal myValue As Integer)
            myAction = myValue
        End Set
    End Property

    Public Property Information() As String
        Get
            Return myInformation
        End Get

        Set(ByVal myValue As String)
            myInformation = myValue
        End Set
    End Property

    Public Property RuleName() As String
        Get
            Return myRuleName
        End Get

        Set(ByVal myValue As String)
            myRuleName = myValue
        End Set
    End Property

    ReadOnly Property NumberOfRuleLines() As Integer
        Get
            Return myNumberOfRuleLines
        End Get
    End Property

    ''' <summary>
    ''' Reads cells 0 to 5 as the open bracket, attribute, comparison, value, closing bracket and
    ''' connector; a cell whose Value is Nothing raises an exception on ToString.
    ''' </summary>
    Public Sub AddRuleLine(ByVal Row As DataGridViewRow)
        myNumberOfRuleLines += 1
        myRuleLines.Add(
            New ClassRuleLines With {.LineID = myNumberOfRuleLines, .OpenBracket = Row.Cells(0).Value.ToString, .AttributeName = Row.Cells(1).Value.ToString, .CompareOP = Row.Cells(2).Value.ToString, .ValueName = Row.Cells(3).Value.ToString, .ClosedBracket = Row.Cells(4).Value.ToString, .AndOrOP = Row.Cells(5).Value.ToString}
            )
    End Sub

    ''' <summary>
    ''' Copies the fields into a new object, so the list never holds the caller's instance, and
    ''' replaces the row's LineID with the next number.
    ''' </summary>
    Public Sub AddRuleLine(ByVal Row As ClassRuleLines)
        myNumberOfRuleLines += 1
        myRuleLines.Add(
            New ClassRuleLines With {.LineID = myNumberOfRuleLines, .OpenBracket = Row.OpenBracket, .AttributeName = Row.AttributeName, .CompareOP = Row.CompareOP, .ValueName = Row.ValueName, .ClosedBracket = Row.ClosedBracket, .AndOrOP = Row.AndOrOP}
            )
    End Sub

    ''' <summary>
    ''' Takes a zero-based index; with 3 lines, deleting index 2 clears the connector of index 1, so
    ''' the new last line ends without one. The LineIDs of the remaining lines are not renumbered.
    ''' </summary>
    Public Sub DelRuleLine(ByVal RuleLineID As Integer)
        If RuleLineID = myNumberOfRuleLines - 1 And myNumberOfRuleLines > 1 Then
            'letztes logisches Verknüpfungselement leeren
            myRuleLines(myNumberOfRuleLines - 2).AndOrOP = ""
        End If
        myNumberOfRuleLines -= 1
        myRuleLines.RemoveAt(RuleLineID)
    End Sub

    Public Sub delRulelines()
        myRuleLines.Clear()
        myNumberOfRuleLines = 0
    End Sub

    Public Sub ImportRulelines(ByVal array As ClassRuleLines())
        delRulelines()
        For Each item As ClassRuleLines In array
            AddRuleLine(item)
        Next

    End Sub

    ''' <summary>
    ''' Applies the same row mapping as the row overload to every grid row, after clearing the list
    ''' and the count.
    ''' </summary>
    Public Sub ImportDataGridViewRules(ByVal DataGrid As DataGridView)
        myNumberOfRuleLines = 0
        myRuleLines.Clear()
        For Each Row As DataGridViewRow In DataGrid.Rows
            myNumberOfRuleLines += 1
            myRuleLines.Add(
                New ClassRuleLines With {.LineID = myNumberOfRuleLines, .OpenBracket = Row.Cells(0).Value.ToString, .AttributeName = Row.Cells(1).Value.ToString, .CompareOP = Row.Cells(2).Value.ToString, .ValueName = Row.Cells(3).Value.ToString, .ClosedBracket = Row.Cells(4).Value.ToString, .AndOrOP = Row.Cells(5).Value.ToString}
            )
        Next
    End Sub

End Class
