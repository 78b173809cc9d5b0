' Generates Visual Basic source text from the attribute and rule model plus the rows of the
' combination result query. It also merges several rules into one new rule, opens the license page
' and disposes the form. GenCodeVB emits enums for the actions and attributes, then one If/ElseIf
' branch per result row. ReplaceForCode and DelSpecChar turn display names into identifiers, so
' enum members and condition lines spell every name the same way. The consolidate handler appends
' the merged rule to GcRules and then refreshes the rule grid, the tree view and the rule-line
' view. Option Compare Text makes plain string comparisons such as = "1" and = "Markiere" ignore
' case.
Option Compare Text

Imports System.Data.SQLite
Imports System.ComponentModel
Imports OfficeOpenXml
Imports OfficeOpenXml.Style
Imports System.Runtime.InteropServices

Imports System.Drawing.Imaging
Imports System.Diagnostics

Partial Public Class FrmMain
    Inherits Form

#Region "Code generation"

    ''' <summary>
    ''' Builds the program line by line in listProc and shows it in a frmCode window: a module with
    ''' an Aktionen enum, one enum per attribute, a sample Main, and an ermittleAktionen function
    ''' whose If/ElseIf chain comes from the result query.
    ''' </summary>
    Private Sub GenCodeVB()
        Dim sParameter As String = ""
        Dim listProc As New List(Of String)
        Dim sTemp As String = ""
        Dim sValue As String = ""

        ' listFields holds one entry per attribute value, attribute by attribute, and listRules
        ' holds one entry per rule plus Undefiniert. Their order must match the column order of
        ' the result query, because the reader loop maps column positions onto these lists by
        ' index.
        Dim listFields As New List(Of Fields)
        Dim listRules As New List(Of Rules)
        Dim bFirstLine As Boolean = False
        Dim sNNTerm As String = "If "

        Dim i As Integer = 0
        Dim r As Integer = 0
        Dim reader As SQLite.SQLiteDataReader
        Dim dt As DataTable = New DataTable
        Dim da As SQLiteDataAdapter = New SQLiteDataAdapter

        ' An enabled reset button means a filter is active, and the result query reflects it, so
        ' the generated branches only cover the filtered rows.
        If ToolStripButtonFilterReset.Enabled = True Then
            MsgBox("Die Berechnung bzw. Ausgabe erfolgt unter Berücksichtigung des aktiven Filters." + vbNewLine + vbNewLine + "Deaktivieren Sie ggf. den Filter im Reiter 'Kombinationstabelle' (Funktion 'Filter zurücksetzen')", vbOKOnly + vbInformation, "Aktiver Filter")
        End If

        'Attributliste aufbauen
        For i = 0 To gcAttributes.Count - 1
            For r = 0 To gcAttributes(i).NumberOfValues - 1
                listFields.Add(New Fields With {.Attribute = ReplaceForCode(Trim(gcAttributes(i).AttributeName)), .Element = ReplaceForCode(Trim(gcAttributes(i)(r).ValueName))})
            Next
        Next
        'KO-Liste aufbauen
        For i = 0 To GcRules.Count - 1
            listRules.Add(New Rules With {.Rulename = ReplaceForCode(Trim(GcRules(i).RuleName)), .Ruleinfo = GcRules(i).Information})
        Next
        ' The extra Undefiniert entry makes listRules one longer than GcRules, so the action loop
        ' below also reads one column for it.
        listRules.Add(New Rules With {.Rulename = "Undefiniert", .Ruleinfo = "Zu dieser Konstellation gibt es kein definiertes Ergebnis!"})

        'VB aufbauen
        listProc.Add("Module qsbaseone")
        listProc.Add("'")
        listProc.Add("' Enumerationen")
        listProc.Add("'")
        listProc.Add("Enum Aktionen")
        For i = 0 To GcRules.Count - 1
            listProc.Add(vbTab + ReplaceForCode(Trim(GcRules(i).RuleName)))
        Next
        listProc.Add(vbTab + "Undefiniert")
        listProc.Add("End Enum")
        listProc.Add("")
        For i = 0 To gcAttributes.Count - 1
            sTemp = ReplaceForCode(Trim(gcAttributes(i).AttributeName))
            listProc.Add("Enum " + sTemp)
            For r = 0 To gcAttributes(i).NumberOfValues - 1
                sValue = ReplaceForCode(Trim(gcAttributes(i)(r).ValueName))
                ' Only the first value of each attribute goes into the sample call, and the last
                ' attribute closes the bracket. For Farbe {Rot, Blau} and Groesse {Klein} this
                ' gives "Farbe.Rot, Groesse.Klein)", which is appended to "ermittleAktionen(" in
                ' Main.
                If r = 0 Then
                    If i = gcAttributes.Count - 1 Then
                        sParameter = sParameter + sTemp + "." + sValue + ")"
                    Else
                        sParameter = sParameter + sTemp + "." + sValue + ", "
                    End If
                End If
                listProc.Add(vbTab + sValue)
            Next
            listProc.Add("End Enum")
            listProc.Add("")
        Next

        listProc.Add("")
        listProc.Add("'")
        listProc.Add("' Prozedur: Main")
        listProc.Add("'")
        listProc.Add("Sub Main()")
        listProc.Add("    Dim listeAktionen As New List(Of Aktionen)")
        listProc.Add("")
        listProc.Add("    '...Beispiel-Aufruf")
        listProc.Add("    listeAktionen = ermittleAktionen(" + sParameter)
        listProc.Add("")
        listProc.Add("    '...Ergebnis anzeigen")
        listProc.Add("    For Each aktionen In listeAktionen")
        listProc.Add("        Console.WriteLine(aktionen.ToString)")
        listProc.Add("    Next")
        listProc.Add("")
        listProc.Add("    Console.Write(""Fertig! Beliebige Taste drücken... "")")
        listProc.Add("    Console.ReadKey(True)")
        listProc.Add("End Sub")

        listProc.Add("")
        listProc.Add("")
        listProc.Add("'")
        listProc.Add("' Funktion: ermittleAktionen")
        listProc.Add("'")
        ' Each parameter is named attr_ plus the attribute identifier and typed with that
        ' attribute's enum. Every parameter but the last ends with a line continuation, and the
        ' last one closes the list and declares the return type.
        listProc.Add("Function ermittleAktionen( _")
        ' sParameter is cleared because from here on it holds each condition line rather than the
        ' sample arguments.
        sParameter = ""
        For i = 0 To gcAttributes.Count - 1
            If i <> gcAttributes.Count - 1 Then
                listProc.Add(vbTab + "attr_" + ReplaceForCode(Trim(gcAttributes(i).AttributeName)) + " AS " + ReplaceForCode(Trim(gcAttributes(i).AttributeName)) + ", _")
            Else
                listProc.Add(vbTab + "attr_" + ReplaceForCode(Trim(gcAttributes(i).AttributeName)) + " AS " + ReplaceForCode(Trim(gcAttributes(i).AttributeName)) + ") As List(Of Aktionen)")
            End If
        Next
        listProc.Add("")
        listProc.Add(vbTab + "Dim listeAktionen As New List(Of Aktionen)")
        listProc.Add("")

        ' Column 0 is not read. Columns 1 to listFields.Count are the attribute values, and the
        ' columns after them are the actions, each cell holding "1" when it applies.
        reader = (New SQLiteCommand(ConnectionWork) With {.CommandText = gsResultQuery}).ExecuteReader()
        While reader.Read
            bFirstLine = True
            'BEDINGUNG AUFBAUEN
            For i = 1 To listFields.Count
                ' Each "1" in a value column adds one comparison line ending in " And _". The
                ' first line of the whole chain starts with "If", and the first line of each later
                ' row starts with "ElseIf", because sNNTerm switches after first use.
                If reader.Item(i).ToString = "1" Then
                    If bFirstLine Then
                        sParameter = vbTab + sNNTerm
                        sNNTerm = "ElseIf "
                        bFirstLine = False
                    Else
                        If i > 1 Then
                            sParameter = vbTab
                        Else
                            sParameter = ""
                        End If
                    End If
                    sParameter = sParameter + "attr_" + listFields(i - 1).Attribute + " = " + listFields(i - 1).Attribute + "." + listFields(i - 1).Element + " And _"
                    listProc.Add(sParameter)
                End If
            Next
            ' Cuts the trailing " And _" (6 characters) off the row's last comparison and puts
            ' back a bare continuation " _", so the condition flows into the following Then line.
            listProc(listProc.Count - 1) = Strings.Left(listProc(listProc.Count - 1), listProc(listProc.Count - 1).Length - 6) + " _"
            listProc.Add(vbTab + "Then")
            'DAZUGEHÖRIGE AKTIONEN
            For r = listFields.Count + 1 To listFields.Count + listRules.Count
                If reader.Item(r).ToString = "1" Then
                    listProc.Add(vbTab + vbTab + "listeAktionen.Add(Aktionen." + listRules(r - 1 - listFields.Count).Rulename + ")")
                End If
            Next
            listProc.Add("")
        End While
        reader.Close()

        ' The closing Else branch catches every combination not matched by a result row and
        ' returns Undefiniert.
        listProc.Add(vbTab + "Else")
        listProc.Add(vbTab + vbTab + "listeAktionen.Add(Aktionen.Undefiniert)")
        listProc.Add(vbTab + "End If")
        listProc.Add(vbTab + "")
        listProc.Add(vbTab + "Return listeAktionen")
        listProc.Add("")
        listProc.Add("End Function")

        listProc.Add("")
        listProc.Add("End Module")

        ' The form is shown modeless. Setting the local variable to Nothing only drops this
        ' reference, and the window stays open.
        Dim frmCodeVB As frmCode
        frmCodeVB = New frmCode
        frmCodeVB.Text = "VB Code"
        For i = 0 To listProc.Count - 1
            frmCodeVB.txtCode.AppendText(listProc(i) + vbNewLine)
        Next
        frmCodeVB.Show()
        frmCodeVB = Nothing
    End Sub

    ''' <summary>
    ''' Turns a display name into a Visual Basic identifier and returns an empty input unchanged.
    ''' Example: "3 Tür &gt; 5" becomes "_3 Tür &gt; 5", then "_3_Tuer__gr__5", and collapsing
    ''' double underscores gives "_3_Tuer_gr_5".
    ''' </summary>
    Private Function ReplaceForCode(ReplText As String) As String
        Dim strReplaceTemp As String = ReplText

        If strReplaceTemp.Length > 0 Then
            ' An identifier cannot start with a digit, so a leading underscore is added first.
            If InStr("0123456789", Strings.Left(strReplaceTemp, 1), vbTextCompare) > 0 Then
                strReplaceTemp = "_" + strReplaceTemp
            End If
            strReplaceTemp = Replace(strReplaceTemp, " ", "_", , , vbTextCompare)
            strReplaceTemp = Replace(strReplaceTemp, "ä", "ae", , , vbTextCompare)
            strReplaceTemp = Replace(strReplaceTemp, "ü", "ue", , , vbTextCompare)
            strReplaceTemp = Replace(strReplaceTemp, "ö", "oe", , , vbTextCompare)
            strReplaceTemp = Replace(strReplaceTemp, "Ä", "Ae", , , vbTextCompare)
            strReplaceTemp = Replace(strReplaceTemp, "Ü", "Ue", , , vbTextCompare)
            strReplaceTemp = Replace(strReplaceTemp, "Ö", "Oe", , , vbTextCompare)
            strReplaceTemp = Replace(strReplaceTemp, "ß", "ss", , , vbTextCompare)
            strReplaceTemp = Replace(strReplaceTemp, ">", "_gr_", , , vbTextCompare)
            strReplaceTemp = Replace(strReplaceTemp, "<", "_kl_", , , vbTextCompare)
            strReplaceTemp = Replace(strReplaceTemp, "=", "_gl_", , , vbTextCompare)
            ' A single pass replaces each non-overlapping "__", so the underscores that the
            ' comparison-sign replacements add next to spaces collapse to one.
            strReplaceTemp = Replace(strReplaceTemp, "__", "_", , , vbTextCompare)
            strReplaceTemp = DelSpecChar(strReplaceTemp)
        End If

        Return strReplaceTemp
    End Function

    ''' <summary>
    ''' Keeps only ASCII digits, letters and the underscore, judged by each character's Asc code,
    ''' and drops everything else. An empty source returns an empty string.
    ''' </summary>
    Function DelSpecChar(ByVal strSource As String) As String
        Dim iPosAct As Integer = 0
        Dim strResult As String = ""
        If strSource.Length > 0 Then
            For iPosAct = 1 To strSource.Length
                Dim AscCode As Integer = Asc(Mid(strSource, iPosAct, 1))
                ' 0-9, A-Z, a-z, _
                If (AscCode >= 48 AndAlso AscCode <= 57) OrElse (AscCode >= 65 AndAlso AscCode <= 90) OrElse AscCode = 95 OrElse (AscCode >= 97 AndAlso AscCode <= 122) Then
                    strResult += Mid(strSource, iPosAct, 1)
                End If
            Next
        End If
        Return strResult
    End Function

#End Region 'Code generation

#Region "Button: Konsolidieren"

    ''' <summary>
    ''' Runs only when the dialog returns OK. It builds a new rule from the chosen name, type and
    ''' information and copies in the lines of every checked rule.
    ''' </summary>
    Private Sub btnConsolidate_Click(sender As Object, e As EventArgs) Handles btnConsolidate.Click
        Dim objForm As frmConsolidate

        objForm = New frmConsolidate

        If objForm.ShowDialog = DialogResult.OK Then
            With objForm
                Dim objRule As ClassRules
                Dim objTempNode As TreeNode = New TreeNode
                Dim objTempNodeNew As TreeNode = New TreeNode
                Dim objrowRule As DataGridViewRow = New DataGridViewRow
                Dim objTempRow As DataGridViewRow = New DataGridViewRow
                Dim x As Integer = 0
                Dim gef As Integer = -1

                objRule = New ClassRules

                Do
                    If .checkedListActions.GetItemChecked(x) Then
                        gef = x
                    End If
                    x = x + 1
                Loop Until gef <> -1

                objRule.RuleName = .txtActionName.Text
                ' The type text maps to the Action code: "Markiere" gives 1 and anything else
                ' gives 0, matching the two labels written into the grid below.
                If .cmbType.Text = "Markiere" Then
                    objRule.Action = 1
                Else
                    objRule.Action = 0
                End If
                objRule.Information = .txtInformation.Text

                ' Each checked rule's lines are wrapped in brackets and joined with ODER. Rules A
                ' (2 lines) and B (1 line) become "(A1", "A2) ODER", "(B1)", and clearing the
                ' final operator leaves no dangling ODER after the last group.
                For i = 0 To .checkedListActions.Items.Count - 1
                    If .checkedListActions.GetItemChecked(i) Then
                        For r = 0 To GcRules(i).NumberOfRuleLines - 1
                            objRule.AddRuleLine(GcRules(i)(r))
                            If r = 0 Then
                                objRule(objRule.NumberOfRuleLines - 1).OpenBracket += "("
                            End If
                            If r = GcRules(i).NumberOfRuleLines - 1 Then
                                objRule(objRule.NumberOfRuleLines - 1).ClosedBracket += ")"
                                objRule(objRule.NumberOfRuleLines - 1).AndOrOP = "ODER"
                            End If
                        Next
                    End If
                Next
                objRule(objRule.NumberOfRuleLines - 1).AndOrOP = ""

                'TREEVIEW UND GCRULES
                GcRules.Add(objRule)
                ' The new rule's index is the old count, and the grid row added next is written at
                ' that same index.
                giNumberOfRules = giNumberOfRules + 1
                giSelectedRuleID = giNumberOfRules - 1

                'AKTIONSTABELLE 
                With dataGridViewRules
                    .Rows.Add()
                    .Item(0, giSelectedRuleID).Value = GcRules(giSelectedRuleID).RuleName
                    Select Case GcRules(giSelectedRuleID).Action
                        Case 0
                            .Item(1, giSelectedRuleID).Value = "Lösche"
                        Case 1
                            .Item(1, giSelectedRuleID).Value = "Markiere"
                    End Select
                    .Item(2, giSelectedRuleID).Value = GcRules(giSelectedRuleID).Information
                End With

                RefreshTreeview()
                ' _bTreeviewSelect is raised only while the new grid row is selected in code.
                _bTreeviewSelect = True
                dataGridViewRules.CurrentCell = dataGridViewRules(0, giSelectedRuleID)
                dataGridViewRules.Rows(giSelectedRuleID).Selected = True
                _bTreeviewSelect = False
                treeViewClasses.ExpandAll()

                ' After the rule lines of the new rule are shown, the last rule line is selected.
                ShowRuleLinesAndCheckRules(giSelectedRuleID)

                dataGridViewRuleLines.CurrentCell = dataGridViewRuleLines(0, dataGridViewRuleLines.Rows.Count - 1)
                dataGridViewRuleLines.Rows(dataGridViewRuleLines.Rows.Count - 1).Selected = True
            End With
        End If
    End Sub

#End Region 'Button: Konsolidieren

#Region "MenuStrip - Lizenz erwerben"

    ''' <summary>
    ''' Link für Lizenzerwerb aufrufen
    ''' </summary>
    Private Sub ToolStripMenuItemBuyLicense_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItemBuyLicense.Click
        ' Process.Start hands the address to the shell. If that throws a Win32Exception, the
        ' address is passed to xdg-open instead.
        Try
            Process.Start("http://license.example/lizenz-erwerben/")
        Catch ex As System.ComponentModel.Win32Exception
            ' Mono finds no shell to hand an address to; the desktop's xdg-open opens it.
            Process.Start("xdg-open", "http://license.example/lizenz-erwerben/")
        End Try
    End Sub

#End Region 'MenuStrip - Lizenz erwerben

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even when disposing the
        ' components container throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
