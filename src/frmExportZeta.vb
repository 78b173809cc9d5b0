' Exports the result combinations of a SQLite query as an XML table of test cases, one row per
' combination. The user first picks a target file, which enables the OK button. The OK handler
' then flattens the global attribute values and rules into lists in the same order as the query's
' flag columns. It reads each result row and writes fixed columns plus HTML lists of the set
' values and rules inside CDATA sections, and closes the form whether the export succeeds or
' fails.
Option Compare Text

Imports System.IO
Imports System.Data.SQLite

Public Class frmExportZeta

    ''' <summary>
    ''' Target path set by btnFileSelect_Click; btnOK is only enabled once this holds a chosen file.
    ''' </summary>
    Private sFilename As String
    ''' <summary>
    ''' One entry per attribute value; entry k describes reader column k+1.
    ''' </summary>
    Private Structure Fields
        Public Attribute As String
        Public Element As String
    End Structure

    ''' <summary>
    ''' One entry per rule flag column, in the order those columns follow the value columns.
    ''' </summary>
    Private Structure Rules
        Public Rulename As String
        Public Ruleinfo As String
    End Structure

    Private Sub btnFileSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFileSelect.Click
        Dim FileDiag As New SaveFileDialog
        FileDiag.Filter = "XML-Datei|*.xml"
        FileDiag.Title = "Speichern unter..."
        FileDiag.DefaultExt = "xml"
        FileDiag.ShowDialog()

        ' Cancelling the dialog leaves FileName empty, so OK is disabled and btnOK_Click cannot
        ' run with no path.
        If FileDiag.FileName = "" Then
            btnOK.Enabled = False
            Exit Sub
        End If

        sFilename = FileDiag.FileName
        txtFileName.Text = sFilename

        btnOK.Enabled = True

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        Dim sFileInfo As New FileInfo(sFilename)
        Dim SqlAdapter As New SQLiteDataAdapter
        Dim SqlTable As New DataTable
        Dim SqlCommand As SQLiteCommand
        Dim iTeller As Integer = 0
        Dim i As Integer
        Dim j As Integer

        Dim lFields As New List(Of Fields)
        Dim lRules As New List(Of Rules)

        Dim sCombNR As String
        Dim sSteps As String
        Dim sResults As String
        ' Taken once, so every exported row carries the same modification timestamp.
        Dim sAktuellesDatum As String = DateTime.Now.ToString("dd.MM.yyyy HH:mm")
        Dim cQuote As Char = ControlChars.Quote
        Dim sZusatzInfo As String = ""

        'Datei zum Schreiben öffnen       
        Dim oWriteFile As New StreamWriter(sFilename, False)

        Try

            Application.UseWaitCursor = True

            ' The bar is only refreshed every 100 rows, so after 250 rows it shows 200.
            ProgressBar1.Maximum = giNumberOfCombinations
            ProgressBar1.Visible = True

            'Struktur der Spaltennamen zusammenstellen
            For j = 0 To gcAttributes.Count - 1
                For i = 0 To gcAttributes(j).NumberOfValues - 1
                    lFields.Add(New Fields With {
                        .Attribute = gcAttributes(j).AttributeName,
                        .Element = gcAttributes(j)(i).ValueName})
                Next
            Next

            For j = 0 To GcRules.Count - 1
                ' Extra rule information is wrapped in braces; empty information adds nothing
                ' after the rule name.
                If GcRules(j).Information = "" Then
                    sZusatzInfo = ""
                Else
                    sZusatzInfo = "{" & GcRules(j).Information & "}"
                End If

                lRules.Add(New Rules With {
                        .Rulename = GcRules(j).RuleName,
                        .Ruleinfo = sZusatzInfo})
            Next

            ' Appended last so it maps to the final flag column, after all defined rules.
            lRules.Add(New Rules With {
                .Rulename = "Undefiniert",
                .Ruleinfo = "{Zu dieser Konstellation gibt es kein definiertes Ergebnis!}"})

            'Ergebnistabelle auslesen
            SqlCommand = New SQLite.SQLiteCommand(ConnectionWork)

            ' The limit is appended to the query text, so gsResultQuery must end where a LIMIT
            ' clause can follow.
            If ONELicense.LiteMode = True Then
                MsgBox("In der Lite Edition werden nur die ersten 10 Kombinationen exportiert...", vbInformation, "Sie nutzen die Lite Edition")
                SqlCommand.CommandText = gsResultQuery & " LIMIT 10"
            Else
                SqlCommand.CommandText = gsResultQuery
            End If


            Dim SqlReader As SQLiteDataReader = SqlCommand.ExecuteReader()

            oWriteFile.WriteLine("<table>")

            While SqlReader.Read

                If iTeller Mod 100 = 0 Then
                    ProgressBar1.Value = iTeller
                End If

                iTeller += 1

                sCombNR = SqlReader.Item(0).ToString()

                oWriteFile.WriteLine("<row>")
                oWriteFile.WriteLine("<col name =" & cQuote & "TestCase_ID" & cQuote & ">" & sCombNR & "</col>")
                oWriteFile.WriteLine("<col name =" & cQuote & "TestCase_Title" & cQuote & ">Ref. " & sCombNR & "</col>")
                ' The user name is escaped because it is written as XML element text.
                oWriteFile.WriteLine("<col name =" & cQuote & "TestCase_DescriptionFullHtml" & cQuote & ">TORLEMEX ONE - Referenz: " & sCombNR & " (Datei: " & Security.SecurityElement.Escape(gsDatabaseUser) & ")</col>")
                oWriteFile.WriteLine("<col name =" & cQuote & "TestVariant_Title" & cQuote & ">Primäre Variante</col>")
                oWriteFile.WriteLine("<col name =" & cQuote & "TestVariant_DateModified" & cQuote & ">" & sAktuellesDatum & "</col>")
                ' CDATA keeps the <p> and <br> tags as literal HTML inside the XML.
                oWriteFile.WriteLine("<col name =" & cQuote & "TestVariant_ExpectedResultsFullHtml" & cQuote & "><![CDATA[")

                sResults = "<p>"
                ' Rule flags follow the value columns. With 5 attribute values and 2 rules plus
                ' the undefined entry, i runs 6 to 8, and i - 1 - 5 gives list indices 0 to 2.
                For i = lFields.Count + 1 To lFields.Count + lRules.Count
                    If SqlReader.Item(i).ToString() = "1" Then
                        sResults = sResults & lRules(i - 1 - lFields.Count).Rulename & " " & lRules(i - 1 - lFields.Count).Ruleinfo & "<br>"
                    End If
                Next
                sResults = sResults & "</p>" & "]]></col>"
                oWriteFile.WriteLine(sResults)

                oWriteFile.WriteLine("<col name =" & cQuote & "TestVariant_TestStepsFullHtml" & cQuote & "><![CDATA[")

                sSteps = "<p>"
                ' Columns 1 to lFields.Count hold one flag per attribute value; "1" means that
                ' value belongs to this combination.
                For i = 1 To lFields.Count
                    If SqlReader.Item(i).ToString() = "1" Then
                        sSteps = sSteps & lFields(i - 1).Attribute & " = " & lFields(i - 1).Element & "<br>"
                    End If
                Next
                sSteps = sSteps & "</p>" & "]]></col>"
                oWriteFile.WriteLine(sSteps)

                oWriteFile.WriteLine("</row>")

            End While

            oWriteFile.WriteLine("</table>")

            SqlReader.Close()

            oWriteFile.Close()
            Application.UseWaitCursor = False

            ProgressBar1.Visible = False

            MsgBox("Datei mit den Testfällen wurde erstellt.", vbOKOnly, "Fertig!")
            Me.Close()

        Catch ex As Exception

            ' On any failure the writer is closed, a message is shown and the form closes.
            oWriteFile.Close()
            Application.UseWaitCursor = False

            ProgressBar1.Visible = False

            MsgBox("Datei kann nicht angelegt werden." & Environment.NewLine &
                         "Bitte wenden Sie sich gegebenfalls an den Support (support@torlemex.example)", vbExclamation, "Fehler")
            Me.Close()

        End Try


    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub


End Class
