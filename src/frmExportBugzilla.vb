' Exports result combinations as CSV test cases, one line per row of a database query. The user
' first picks a target file, which enables OK. The OK handler then flattens every attribute value
' and every rule into two ordered lists whose positions match the query's columns after the first.
' In each row, the columns that read "1" become HTML ordered lists of test steps and expected
' results, written next to fixed product, status, priority and category values taken from the
' form. Text comparison mode makes the string tests against "" and "1" case-insensitive.
Option Compare Text

Imports System.IO
Imports System.Data.SQLite
Imports System.Windows.Forms.Application


Public Class frmExportBugzilla
    ''' <summary>
    ''' Set only by the file dialog handler. OK stays disabled until it holds a name, so the export
    ''' handler can open it directly.
    ''' </summary>
    Private sFilename As String

    ''' <summary>
    ''' One attribute/value pair. Its position in the list decides which query column it is read
    ''' from.
    ''' </summary>
    Private Structure Fields
        Public Attribute As String
        Public Element As String
    End Structure

    ''' <summary>
    ''' A rule name and its information text, already wrapped in braces or left empty.
    ''' </summary>
    Private Structure Rules
        Public Rulename As String
        Public Ruleinfo As String
    End Structure

    Private Sub btnFileSelect_Click(sender As Object, e As EventArgs) Handles btnFileSelect.Click
        Dim fd As New SaveFileDialog With {.Filter = "CSV-Datei|*.csv", .Title = "Speichern unter...",
            .DefaultExt = "csv"}

        fd.ShowDialog()

        ' An empty name means no file was chosen, so OK is disabled again even if an earlier
        ' choice existed.
        If fd.FileName <> "" Then
            sFilename = fd.FileName
            txtFileName.Text = sFilename
            btnOK.Enabled = True
        Else
            btnOK.Enabled = False
        End If

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) _
        Handles btnOK.Click

        Application.UseWaitCursor = True

        Dim fInfo As New FileInfo(sFilename)
        Dim sAdapter As New SQLiteDataAdapter
        Dim dtResults As New DataTable
        Dim sCommand As SQLiteCommand
        Dim readerResults As SQLiteDataReader

        Dim ResultFields As New List(Of Fields)
        Dim ResultRules As New List(Of Rules)

        Dim iAtr As Integer
        Dim iElm As Integer
        Dim iRul As Integer

        Dim sResult As String
        Dim sName As String
        Dim sProduct As String
        Dim sPriority As String
        Dim sCaseStatus As String
        Dim sCategory As String
        Dim sDefaultTester As String
        Dim sReference As String

        Dim oDate As System.DateTime = DateTime.Now
        Dim sFormatDate As String
        Dim cQuote As Char

        Dim iTestcase As Integer
        Dim sSteps As String
        Dim sResults As String

        Dim swFile As StreamWriter

        ' Taken once, so every exported line carries the same timestamp.
        sFormatDate = oDate.ToString("yyyy-MM-dd HH:mm:ss")
        cQuote = ControlChars.Quote

        iTestcase = 0
        sSteps = ""

        ' Variablenkonstanten aus Form-Felder zuweisen

        swFile = New StreamWriter(sFilename, False)

        sProduct = txtProduct.Text
        sPriority = txtPriority.Text
        sCaseStatus = txtCaseStatus.Text
        sCategory = txtCategory.Text
        sDefaultTester = txtDefaultTester.Text

        ' werfe alle Felder in Liste 

        For iAtr = 0 To gcAttributes.Count - 1
            ' Flattened attribute by attribute, then value by value. This order must match the
            ' order of the result columns.
            For iElm = 0 To gcAttributes(iAtr).NumberOfValues - 1
                ResultFields.Add(New Fields With {.Attribute = gcAttributes(iAtr).AttributeName,
                                                  .Element = gcAttributes(iAtr).Item(iElm).ValueName})
            Next
        Next

        ' Rules keep their order, and a fixed undefined-result entry is appended after them so
        ' that it maps to the last column.
        For iRul = 0 To GcRules.Count - 1
            If GcRules(iRul).Information = "" Then
                sResult = ""
            Else
                sResult = "{" & GcRules(iRul).Information & "}"
            End If

            ResultRules.Add(New Rules With {.Rulename = GcRules(iRul).RuleName, .Ruleinfo = sResult})
        Next

        ' Undefinierten Relut hinzufügen
        ResultRules.Add(New Rules With {.Rulename = "Undefiniert",
                                        .Ruleinfo = "{Zu dieser Konstellation gibt es kein definiertes Ergebnis!}"})

        ' Ergebnisquery für Werte
        sCommand = New SQLiteCommand(ConnectionWork)

        ' In lite mode, LIMIT 10 is appended directly to gsResultQuery, so the query text must end
        ' where a LIMIT clause can follow.
        If ONELicense.LiteMode = True Then
            MsgBox("In der Lite Edition werden nur die ersten 10 Kombinationen exportiert...",
                   MsgBoxStyle.Information, "Sie nutzen die Lite Edition")
            sCommand.CommandText = gsResultQuery & " LIMIT 10"
        Else
            sCommand.CommandText = gsResultQuery
        End If


        ' Column 0 holds the case name. Each later column holds a flag, and only the text "1"
        ' counts as set.
        readerResults = sCommand.ExecuteReader

        While readerResults.Read = True

            sName = readerResults.Item(0).ToString
            sReference = "TORLEMEX ONE - Ref." & sName

            ' Testschritte zusammenbauen
            sSteps = "<ol>"

            ' Columns 1 to N map to ResultFields(0 to N-1). With two attributes of 2 and 3 values,
            ' N is 5, and column 3 is the first value of the second attribute.
            For iAtr = 1 To ResultFields.Count
                ' Testschritte zusammenbauen
                If readerResults.Item(iAtr).ToString = "1" Then
                    sSteps = sSteps & "<li>" & ResultFields(iAtr - 1).Attribute & " = " & ResultFields(iAtr - 1).Element &
                             "</li>"
                End If
            Next
            sSteps = sSteps & "</ol>"

            ' Ergebnisse zusammenbauen
            sResults = "<ol>"

            ' Rule columns follow the field columns. With 5 fields and 3 rules, columns 6 to 8 are
            ' read, and column 8 gives index 8-1-5 = 2, the appended undefined entry.
            For iRul = ResultFields.Count + 1 To ResultFields.Count + ResultRules.Count
                If readerResults.Item(iRul).ToString = "1" Then
                    sResults = sResults & "<li>" & ResultRules(iRul - 1 - ResultFields.Count).Rulename & " " &
                               ResultRules(iRul - 1 - ResultFields.Count).Ruleinfo & "</li>"
                End If
            Next
            sResults = sResults & "</ol>"

            ' Testfall zusammengestellt, jetzt in Datei schreiben
            iTestcase = iTestcase + 1

            ' The empty fields between commas keep each value at its fixed CSV position. Each line
            ' ends with 1 and the case counter, which starts at 1. A quote inside a quoted field is
            ' doubled.
            swFile.WriteLine(
                cQuote & sProduct.Replace(cQuote, cQuote & cQuote) & cQuote & ",," _
                & cQuote & sReference & cQuote & ",,," _
                & cQuote & sCaseStatus.Replace(cQuote, cQuote & cQuote) & cQuote & "," _
                & cQuote & sPriority.Replace(cQuote, cQuote & cQuote) & cQuote & "," _
                & cQuote & sCategory.Replace(cQuote, cQuote & cQuote) & cQuote & ",,," _
                & cQuote & "00:00:00" & cQuote & "," _
                & cQuote & "NO" & cQuote & ",,,,,,,,,,," _
                & cQuote & sSteps.Replace(cQuote, cQuote & cQuote) & cQuote & "," _
                & cQuote & sResults.Replace(cQuote, cQuote & cQuote) & cQuote & "," _
                & cQuote & sFormatDate & cQuote & ",1," _
                & iTestcase.ToString)

        End While

        readerResults.Close()

        ' Closing the writer flushes the buffered lines to disk before the completion message is
        ' shown.
        swFile.Close()

        Application.UseWaitCursor = False

        MsgBox("Datei mit den Testfällen wurde erstellt.", MsgBoxStyle.OkOnly, "Fertig!")
        Me.Close()

    End Sub

    ''' <summary>
    ''' Closes the form without writing any file.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
