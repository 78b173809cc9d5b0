' Stores one line of a rule as plain text parts: the brackets, the attribute, the comparison
' operator, the value and the connector to the next line, along with a line number.
Imports System

<Serializable()>
Public Class ClassRuleLines
	Implements ICloneable
	Private myOpenBracket As String
	Private myClosedBracket As String
	Private myLineID As Integer
	Private myAttributeName As String
	Private myValueName As String
	Private myCompareOP As String
	Private myAndOrOP As String

    ''' <summary>
    ''' A shallow copy suffices because every field is a string or an integer, so the copy shares no
    ''' changeable state with the original.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Return Me.MemberwiseClone
    End Function

	Public Property OpenBracket() As String
		Get
			Return myOpenBracket
		End Get
		Set(ByVal myValue As String)
			myOpenBracket = myValue
		End Set
	End Property

	Public Property ClosedBracket() As String
		Get
			Return myClosedBracket
		End Get
		Set(ByVal myValue As String)
			myClosedBracket = myValue
		End Set
	End Property

	''' <summary>
	''' ClassRules sets this to the line's one-based position when the line is added or imported.
	''' </summary>
	Public Property LineID() As Integer
		Get
			Return myLineID
		End Get
		Set(ByVal myValue As Integer)
			myLineID = myValue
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

	Public Property ValueName() As String
		Get
			Return myValueName
		End Get
		Set(ByVal myValue As String)
			myValueName = myValue
		End Set
	End Property

	Public Property CompareOP() As String
		Get
			Return myCompareOP
		End Get
		Set(ByVal myValue As String)
			myCompareOP = myValue
		End Set
	End Property

	Public Property AndOrOP() As String
		Get
			Return myAndOrOP
		End Get
		Set(ByVal myValue As String)
			myAndOrOP = myValue
		End Set
	End Property

End Class
