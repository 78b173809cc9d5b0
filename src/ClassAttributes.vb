' Holds one attribute with its list of values, plus a separate count that the add, delete and
' clear methods keep in step with the list. Lookup, removal and indexed access all check against
' that count rather than against the list itself. Option Compare Text makes the name match in
' getValueIndex case-insensitive.
Option Compare Text
Imports System

Public Class ClassAttributes
	Implements ICloneable
	Private myAttributeName As String
	Private myInformation As String
	Private myRelevanceID As Integer = 0
	Public myValue As New List(Of classValue)
	''' <summary>
	''' Equals myValue.Count only while the list is changed through addValue, delValue, delValues
	''' and ImportValues, since both members are public.
	''' </summary>
	Public myCntValues As Integer = 0
	Public NodeIsExpanded As Boolean = False

    ''' <summary>
    ''' The value list and its values are copied, so a snapshot keeps its values while the live
    ''' attribute's values change.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Dim attributeCopy As ClassAttributes = DirectCast(Me.MemberwiseClone, ClassAttributes)
        attributeCopy.myValue = myValue.Select(Function(v) DirectCast(v.Clone, classValue)).ToList()
        Return attributeCopy
    End Function

    ''' <summary>
    ''' Always returns 1, and the count rises with each call, duplicate names included.
    ''' </summary>
    Public Function addValue(ByVal value As classValue) As Integer
		myValue.Add(value)
		myCntValues += 1
		Return 1
	End Function

	''' <summary>
	''' Returns the zero-based index of the first value whose name matches, or -1 when none matches
	''' or the list is empty.
	''' </summary>
	Public Function getValueIndex(ByVal name As String) As Integer
		Dim index As Integer
		Dim returnValue As Integer
		If myCntValues > 0 Then
			index = 0
			returnValue = -1
			For index = 0 To myCntValues - 1
				If myValue(index).ValueName = name Then
					returnValue = index
					Exit For
				End If
			Next
		Else
			returnValue = -1
		End If
		Return returnValue
	End Function

	''' <summary>
	''' Removes by zero-based position and returns 0, or returns -1 when the position is at or past
	''' the count; with 3 values, ValueID 3 gives -1.
	''' </summary>
	Public Function delValue(ByVal ValueID As Integer) As Integer
		Dim returnValue As Integer
		If myCntValues >= ValueID + 1 Then
			myValue.RemoveAt(ValueID)
			myCntValues -= 1
			returnValue = 0
		Else
			returnValue = -1
		End If
		Return returnValue
	End Function

	Public Sub sortValuesAZ()
		myValue.Sort(New ValueSorterAZ)
	End Sub

	''' <summary>
	''' Replaces every current value with the array's items, in array order.
	''' </summary>
	Public Sub ImportValues(ByVal array As Globals.classValue())
		delValues()
		For Each item As Globals.classValue In array
			addValue(item)
		Next
	End Sub

	Public Sub delValues()
		myValue.Clear()
		myCntValues = 0
	End Sub

	Default Public Property Item(ByVal Index As Integer) As classValue
		Get
			If Index > myCntValues - 1 Then
				'leeren Wert zurückgeben, damit prozedur nicht fehlschlägt
				Return New classValue With {.ValueName = "", .Information = ""}
			Else
				Return myValue(Index)
			End If
		End Get
		Set(ByVal newValue As classValue)
			' Writes to an index outside 0 to count minus 1 are ignored without an error.
			If Index >= 0 And Index <= myCntValues - 1 And myCntValues > 0 Then
				myValue(Index) = newValue
			End If
		End Set
	End Property

	Public Property AttributeName() As String
		Get
			Return myAttributeName
		End Get
		Set(ByVal myValue As String)
			myAttributeName = myValue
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

	Public Property RelevanceID() As Integer
		Get
			Return myRelevanceID
		End Get
		Set(ByVal myValue As Integer)
			myRelevanceID = myValue
		End Set
	End Property

	ReadOnly Property NumberOfValues() As Integer
		Get
			Return myCntValues
		End Get
	End Property
End Class
