Option Compare Text

Imports System.ComponentModel
Imports System.Data.SQLite

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

#Region "Kombinationstabelle berechnen"

    ''' <summary>
    ''' Runs bwGenerate the way saveAllAsync runs bwSave and returns only when the table is ready,
    ''' cancelled or failed.
    ''' </summary>
    Private Sub generatetable()
        ' Does nothing while a calculation is already running. Otherwise it resets the progress
        ' bar, starts the worker and pumps messages with DoEvents until the worker stops. The
        ' progress and completed handlers therefore run on this thread in between, and the caller
        ' sees the finished state.
        If Not bwGenerate.IsBusy Then
            toolStripProgressBar1.Value = 0
            toolStripProgressBar1.Maximum = 100
            toolStripProgressBar1.Visible = True
            ToolStripDropDownButtonCancel.Visible = True
            toolStripStatusLabelStatus.Text = "Berechnung läuft..."
            bwGenerate.RunWorkerAsync()
            Do
                Application.DoEvents()
            Loop While bwGenerate.IsBusy
            toolStripProgressBar1.Visible = False
            ToolStripDropDownButtonCancel.Visible = False
            ToolStripDropDownButtonCancel.Text = "Abbrechen"
            ToolStripDropDownButtonCancel.Image = My.Resources.stop_32
        End If
    End Sub

    ''' <summary>
    ''' Worker thread: builds table RESULT (ID, E0.. per value, R0.. per rule, MARK) and applies the
    ''' rules. It touches no control; an exception arrives in e.Error of the completed handler.
    ''' </summary>
    Private Sub bw_GenerateTable(ByVal sender As Object, ByVal e As DoWorkEventArgs)
        Dim command As New SQLiteCommand(ConnectionWork)
        Dim areas As New List(Of FieldArea)
        Dim iFirst As Integer = 0
        Dim iFull As Integer = 1
        Dim iRows As Integer = 1
        Dim i As Integer

        ' The attribute and rule tables are first rewritten from memory. forCalc True keeps that
        ' call away from bwSave.
        saveAllToDB(True)

        ' One field area per attribute: the global value columns it owns, random or not.
        For i = 0 To giNumberOfAttributes - 1
            ' fromField and toField are global value column numbers. Example: attributes with 3
            ' and 2 values get areas 0-2 and 3-4, iFirst ends at 5, and the columns are E0 to E4.
            areas.Add(New FieldArea With {.isRandom = (gcAttributes(i).RelevanceID = 2), .fromField = iFirst, .toField = iFirst + gcAttributes(i).NumberOfValues - 1})
            iFirst += gcAttributes(i).NumberOfValues
            If gcAttributes(i).NumberOfValues > 0 Then
                ' Relevance 0 multiplies into iFull. Relevance 1 only needs as many rows as its
                ' largest value count. Relevance 2 adds no rows, and attributes without values are
                ' left out.
                If gcAttributes(i).RelevanceID = 0 Then iFull *= gcAttributes(i).NumberOfValues
                If gcAttributes(i).RelevanceID = 1 Then iRows = Math.Max(iRows, gcAttributes(i).NumberOfValues)
            End If
        Next
        ' Example: relevance 0 attributes with 3 and 2 values and a relevance 1 attribute with 4
        ' values give iFull 6 and iRows 6. With no relevance 0 attribute, iFull stays 1 and iComb
        ' is always 0.
        iRows = Math.Max(iRows, iFull)

        ' RESULT is dropped and created outside the transaction, so a cancelled run leaves an
        ' empty table.
        command.CommandText = "DROP TABLE IF EXISTS RESULT"
        command.ExecuteNonQuery()
        Dim sCreate As String = "CREATE TABLE RESULT (ID integer primary key"
        For i = 0 To iFirst - 1
            sCreate &= ", E" & i.ToString & " integer"
        Next
        For i = 0 To giNumberOfRules - 1
            sCreate &= ", R" & i.ToString & " integer"
        Next
        command.CommandText = sCreate & ", MARK integer)"
        command.ExecuteNonQuery()

        Dim transaction As SQLiteTransaction = ConnectionWork.BeginTransaction()
        For iRow As Integer = 0 To iRows - 1
            ' Cancellation is checked once per row, and the rollback discards every row inserted
            ' so far.
            If bwGenerate.CancellationPending Then
                transaction.Rollback()
                e.Cancel = True
                Exit Sub
            End If
            ' "Vollständig" attributes count like digits, the last one fastest; past their product
            ' the combinations start again from the first.
            Dim iComb As Integer = iRow Mod iFull
            ' listFields and listValues are the shared lists that SQL_Build_INSERT reads, so they
            ' are refilled for each row. Each attribute with values sets one of its E columns to
            ' 1, and its other columns stay NULL.
            listFields.Clear()
            listValues.Clear()
            listFields.Add("ID")
            listValues.Add(iRow + 1)
            ' Going from the last attribute to the first makes the last one the fastest digit.
            ' With counts 3 and 2, iRow 3 gives iComb 3. The last attribute takes 3 Mod 2 = 1
            ' (E4), iComb becomes 1, and the first takes 1 Mod 3 = 1 (E1).
            For i = giNumberOfAttributes - 1 To 0 Step -1
                Dim iCount As Integer = gcAttributes(i).NumberOfValues
                If iCount > 0 Then
                    Dim iField As Integer
                    If areas(i).isRandom Then
                        iField = GetRandomNum(areas(i).fromField, areas(i).toField)
                    ElseIf gcAttributes(i).RelevanceID = 1 Then
                        ' Cycles through its values by row number alone, independent of the other
                        ' attributes.
                        iField = areas(i).fromField + iRow Mod iCount
                    Else
                        iField = areas(i).fromField + iComb Mod iCount
                        iComb \= iCount
                    End If
                    listFields.Add("E" & iField.ToString)
                    listValues.Add(1)
                End If
            Next
            command.CommandText = SQL_Build_INSERT("RESULT")
            command.ExecuteNonQuery()
            ' Reports every 1000th row, scaled into 0 to 80. Row 5000 of 10000 reports 40.
            If iRow Mod 1000 = 0 Then bwGenerate.ReportProgress(CInt(iRow * 80 / iRows))
        Next
        transaction.Commit()

        ' Each rule in order: "Markiere" (1) sets its column, "Lösche" (0) deletes the rows.
        Dim sNoRule As String = ""
        ' Rules run in list order, so rows deleted by a "Lösche" rule are gone before later rules
        ' are applied.
        For i = 0 To giNumberOfRules - 1
            If GcRules(i).Action = 1 Then
                command.CommandText = "UPDATE RESULT SET R" & i.ToString & " = 1" & GetSqlQuery(i)
            ElseIf GcRules(i).Action = 0 Then
                command.CommandText = "DELETE FROM RESULT" & GetSqlQuery(i)
            End If
            command.ExecuteNonQuery()
            ' Collects one condition per rule. Two rules give " WHERE R0 IS NULL AND R1 IS NULL".
            sNoRule &= If(sNoRule = "", " WHERE ", " AND ") & "R" & i.ToString & " IS NULL"
        Next
        bwGenerate.ReportProgress(90)

        ' MARK becomes 1 on every row that no "Markiere" rule set. With no rules, sNoRule is empty
        ' and every row is marked.
        command.CommandText = "UPDATE RESULT SET MARK = 1" & sNoRule
        command.ExecuteNonQuery()
        command.Dispose()

        CountCombinations()
        bwGenerate.ReportProgress(100)
    End Sub

    Private Sub bw_GenerateProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs)
        ' Raised on the thread that called RunWorkerAsync, so the progress bar can be set here.
        toolStripProgressBar1.Value = e.ProgressPercentage
    End Sub

    Private Sub bw_GenerateRunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)
        ' An error is checked before cancellation, and both flag the result as not up to date. On
        ' success the table is shown and the fourth tab is selected.
        If Not IsNothing(e.Error) Then
            toolStripStatusLabelStatus.Text = "Bereit"
            ResultIsUpToDate(False)
            MsgBox("Fehler bei der Berechnung:" & Environment.NewLine & e.Error.Message, MsgBoxStyle.Exclamation, "Fehler")
        ElseIf e.Cancelled Then
            toolStripStatusLabelStatus.Text = "Berechnung wurde abgebrochen"
            ResultIsUpToDate(False)
        Else
            toolStripStatusLabelStatus.Text = "Bereit"
            removeFilterBlocks()
            ShowResultTable()
            ResultIsUpToDate(True)
            tabControlDefinitions.SelectTab(3)
        End If
    End Sub

    ''' <summary>
    ''' Shows the whole table RESULT from page 1 with its counters, after a calculation or when a
    ''' project with a computed table is opened.
    ''' </summary>
    Private Sub ShowResultTable()
        ' No filter, the first page of 1000 rows, and the page limit set to the full count.
        gsResultQuery = "SELECT * FROM RESULT"
        giPageStart = 1
        giPageEnd = 1000
        giPageMax = giNumberOfCombinations
        giNumberOfFilteredCombinations = giNumberOfCombinations
        FillDatagridViewResult(True)
        ToolStripStatusLabelCntAll.Text = giNumberOfCombinations.ToString
        ToolStripStatusLabelCntFiltered.Text = giNumberOfCombinations.ToString
        ToolStripStatusLabelCntUndef.Text = giNumberOfUndefCombinbations.ToString
        ' Defined combinations are the total minus the undefined ones.
        ToolStripStatusLabelCntDef.Text = (giNumberOfCombinations - giNumberOfUndefCombinbations).ToString
        ' Both filter buttons are disabled because the unfiltered table is shown.
        ToolStripButtonFilterReset.Enabled = False
        ToolStripButtonFilter2Rule.Enabled = False
        SplitContainerResult.Visible = True
    End Sub

#End Region

End Class
