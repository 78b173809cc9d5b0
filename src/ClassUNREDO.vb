''' <summary>
''' Captures an undo snapshot of the global editing state at construction time. The selection IDs
''' and the attribute and rule counts are always copied from the globals, and what else is kept
''' depends on the job element. Attribute clones all attributes and rules, and Value adds the
''' selected attribute's values without calling Clone plus cloned rules. Rule clones all rules,
''' Ruleline clones the selected rule's lines, and Comment keeps the comment text. The Value and
''' Ruleline cases index the globals with the selected attribute or rule ID, so that ID must be
''' valid.
''' </summary>
Public Class ClassUNREDO
	Public JobElement As Globals.eJobElement
	Public Attributes As New List(Of ClassAttributes)
	Public Values As New List(Of Globals.classValue)
	Public Rules As New List(Of ClassRules)
	Public RuleLines As New List(Of ClassRuleLines)
	Public Comment As String
	Public PosOby As Globals.ePosObj
	Public PosRow As Integer = -1
	Public PosCol As Integer = -1
	Public iSelectedAttributeID As Integer = -1
	Public iSelectedValueID As Integer = -1
	Public iSelectedRuleID As Integer = -1
	Public iSelectedRuleLineID As Integer = -1
	Public iNumberOfAttributes As Integer = -1
	Public iNumberOfRules As Integer = -1

	Sub New(Element As eJobElement, Optional commenttext As String = "")
		iSelectedAttributeID = giSelectedAttributeID
		iSelectedValueID = giSelectedValueID
		iSelectedRuleID = giSelectedRuleID
		iSelectedRuleLineID = giSelectedRuleLineID
		iNumberOfAttributes = giNumberOfAttributes
		iNumberOfRules = giNumberOfRules

		JobElement = Element
		Select Case JobElement
			Case eJobElement.Attribute
				For i = 0 To gcAttributes.Count - 1
					Attributes.Add(gcAttributes(i).Clone)
				Next
				For i = 0 To GcRules.Count - 1
					Rules.Add(GcRules(i).Clone)
				Next
			Case eJobElement.Value
				For i = 0 To gcAttributes(giSelectedAttributeID).NumberOfValues - 1
					Values.Add(gcAttributes(giSelectedAttributeID)(i))
				Next
				For i = 0 To GcRules.Count - 1
					Rules.Add(GcRules(i).Clone)
				Next
			Case eJobElement.Rule
				For i = 0 To GcRules.Count - 1
					Rules.Add(GcRules(i).Clone)
				Next
			Case eJobElement.Ruleline
				For i = 0 To GcRules(giSelectedRuleID).NumberOfRuleLines - 1
					RuleLines.Add(GcRules(giSelectedRuleID)(i).Clone)
				Next
			Case eJobElement.Comment
				Comment = gsComment
		End Select
	End Sub

End Class
