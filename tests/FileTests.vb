''' <summary>Projects on disk: save, open, save as, recent files, examples, a file named at the start.</summary>
<Collection("ONE")>
Public Class FileTests

    ''' <summary>
    ''' One attribute with two values gives two combinations; Sequentiell is stored as RelevanceID
    ''' 1, Markiere as Action 1, and the line (Farbe &lt;&gt; rot) marks only grün.
    ''' </summary>
    Private Shared Sub MakeProject()
        Ui.NewProject()
        Ui.AddAttribute("Farbe", "Sequentiell", "rot", "grün")
        Ui.EditCell("DataGridViewAttributes", 2, 0, "Lackierung")
        Ui.EditCell("DataGridViewValues", 1, 1, "hell")
        Ui.AddAction("Markiere", {"(", "Farbe", "<>", "rot", ")", ""})
        Ui.EditCell("dataGridViewRules", 2, 0, "prüfen")
        Ui.Run(Sub() Ui.Item(Of RichTextBox)("rtbComments").Text = "Notiz zum Projekt")
        Ui.Calculate()
    End Sub

    <Fact>
    Public Sub ASavedProjectOpensAgainWithEverythingItHeld()
        Dim file = Ui.NewFile("Projekt.qon")
        MakeProject()
        ' An unnamed project makes Save ask for a file, so the first text seen is the save
        ' dialog's title; afterwards the project counts as unmodified.
        Assert.Equal("Speichern unter...", Ui.Press("ToolStripButtonSave", Ui.FileAnswer(file))(0))
        Assert.False(gbProjectModified)
        Ui.NewProject()
        Assert.Empty(gcAttributes)

        ' Opening restores the title, the attribute with relevance and information, the value
        ' information, the action with its line, the comment and the computed table: R0 is empty
        ' for rot and 1 for grün, two combinations, marked current.
        Ui.Press("ToolStripButtonProjectOpen", Ui.FileAnswer(file))
        Assert.Equal("Projekt.qon", Ui.OnUi(Function() Ui.Main.Text))
        Assert.Equal({"Farbe", "1", "Lackierung"}, {gcAttributes(0).AttributeName, gcAttributes(0).RelevanceID.ToString, gcAttributes(0).Information})
        Assert.Equal({"rot", "grün", "hell"}, {gcAttributes(0)(0).ValueName, gcAttributes(0)(1).ValueName, gcAttributes(0)(1).Information})
        Assert.Equal({"Aktion 1", "1", "prüfen"}, {GcRules(0).RuleName, GcRules(0).Action.ToString, GcRules(0).Information})
        Assert.Equal({"(Farbe <> rot)"}, Ui.TreeTexts(0, 1, 0))
        Assert.Equal("Notiz zum Projekt", Ui.OnUi(Function() Ui.Item(Of RichTextBox)("rtbComments").Text))
        Assert.Equal({"", "1"}, Ui.ResultRows().Select(Function(r) r("R0")).ToArray())
        Assert.Equal({"2", "Aktuell"}, {Ui.Text("ToolStripStatusLabelCntAll"), Ui.Text("ToolStripLabelRefreshNeeded")})
        Assert.False(gbProjectModified)

        ' Saving again asks nothing, even with the file removed meanwhile and a copy left over from
        ' an earlier save; "Speichern unter..." writes the other file and opens it.
        Ui.EditCell("DataGridViewAttributes", 2, 0, "neu")
        IO.File.Delete(file)
        IO.File.WriteAllText(gsDatabaseWork & "_", "")
        ' Save is given no answers. Opening the first file at the end shows neu, so this save
        ' wrote the file again after it had been deleted.
        Ui.Press("ToolStripButtonSave")
        Dim other = Ui.NewFile("Kopie.qon")
        ' Save as switches the window title to the new file, and the project keeps the edit.
        Ui.Press("ToolStripButtonSaveAs", Ui.FileAnswer(other))
        Assert.Equal("Kopie.qon", Ui.OnUi(Function() Ui.Main.Text))
        Assert.Equal("neu", gcAttributes(0).Information)
        Ui.Press("ToolStripMenuItemOpen", Ui.FileAnswer(file))
        Assert.Equal("neu", gcAttributes(0).Information)
    End Sub

    <Fact>
    Public Sub SavedAndOpenedFilesAreListedAndOpenFromThere()
        Dim file = Ui.NewFile("Zuletzt.qon")
        MakeProject()
        Ui.Press("speichernUnterToolStripMenuItem", Ui.FileAnswer(file))
        Ui.NewProject()
        ' The recent-files menu names the entry without its extension; clicking it opens the
        ' project and sets the title.
        Dim entry = Ui.OnUi(Function() Ui.Item(Of ToolStripMenuItem)("ToolStripMenuItemOpenLastFiles").DropDownItems.Cast(Of ToolStripItem).FirstOrDefault(Function(i) i.Text = "Zuletzt"))
        Assert.NotNull(entry)
        Ui.Run(Sub() entry.PerformClick())
        Assert.Equal({"Zuletzt.qon", "Farbe"}, {Ui.OnUi(Function() Ui.Main.Text), gcAttributes(0).AttributeName})
    End Sub

    <Fact>
    Public Sub TheShippedExampleOpensFromBeispiele()
        Ui.NewProject()
        ' The examples menu holds one entry; it opens with three attributes, three actions and a
        ' computed table of five combinations.
        Dim examples = Ui.OnUi(Function() Ui.Item(Of ToolStripMenuItem)("ToolStripMenuItemExamples").DropDownItems.Cast(Of ToolStripItem).ToArray())
        Assert.Equal({"Getränkeautomat"}, examples.Select(Function(i) i.Text).ToArray())
        Ui.Run(Sub() examples(0).PerformClick())
        Assert.Equal({"Getränk", "Größe", "Zucker"}, Ui.TreeTexts(0, 0))
        Assert.Equal({"Kein großer Espresso", "Milch anbieten", "Teebeutel ausgeben"}, Ui.TreeTexts(0, 1))
        Assert.Equal(5, Ui.ResultRows().Count)
        Assert.Equal("5", Ui.Text("ToolStripStatusLabelCntAll"))
    End Sub

    ''' <summary>The program started as its own process gets a display of its own, where xdotool works it.</summary>
    Private Shared ReadOnly Display As String = ":" & (60 + New Random().Next(30)).ToString

    ''' <summary>
    ''' Runs xdotool on the test display and returns its trimmed standard output, read to the end
    ''' before waiting for exit; an empty result from a search means no window matched.
    ''' </summary>
    Private Shared Function XDo(args As String) As String
        Dim psi As New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        psi.EnvironmentVariables("DISPLAY") = Display
        Using p = Process.Start(psi)
            Dim output = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output.Trim()
        End Using
    End Function

    Private Shared Sub WaitForWindow(title As String)
        ' xdotool treats --name as a pattern, hence the ^ and $ around exact titles; Ui.WaitFor
        ' repeats the search until it returns something other than Nothing.
        Ui.WaitFor(Function() If(XDo($"search --name ""{title}""") = "", Nothing, "found"), "a window named " & title)
    End Sub

    ''' <summary>Answers the window with a key, as a user would, until it is gone.</summary>
    Private Shared Sub Answer(title As String, key As String)
        WaitForWindow(title)
        ' Focuses the window, sends the key and waits 500 ms, repeating while a window of that
        ' title is still found, so a key sent before the window takes it is sent again.
        Ui.WaitFor(Function()
                       XDo($"search --name ""{title}"" windowfocus key {key}")
                       Threading.Thread.Sleep(500)
                       Return If(XDo($"search --name ""{title}""") = "", "gone", Nothing)
                   End Function, "the answer to " & title)
    End Sub

    <Fact>
    Public Sub AFileNamedAtTheStartIsOpenedAndAMissingOneIsReported()
        Dim file = Ui.NewFile("Start-Projekt.qon")
        MakeProject()
        Ui.Press("ToolStripButtonSave", Ui.FileAnswer(file))
        ' TMPDIR gives the started program's temporary files a folder of their own.
        Dim tmp = Path.Combine(Path.GetTempPath(), "ONE-Tests", "start-tmp")
        Directory.CreateDirectory(tmp)
        ' Xvfb provides a 1280x1024 display with 24-bit colour; getdisplaygeometry prints nothing
        ' until the display accepts connections.
        Using xvfb = Process.Start(New ProcessStartInfo("Xvfb", Display & " -screen 0 1280x1024x24") With {.UseShellExecute = False, .RedirectStandardError = True})
            Try
                Ui.WaitFor(Function() If(XDo("getdisplaygeometry") = "", Nothing, "ready"), "the display " & Display)
                ' The saved file must open and set the title; the name with .fehlt does not exist,
                ' so a message is answered with Return and an untitled project, Unbenannt 1.qon,
                ' is shown instead.
                For Each arg In {file, file & ".fehlt"}
                    Dim psi As New ProcessStartInfo("mono", $"""{GetType(ONE.FrmMain).Assembly.Location}"" ""{arg}""") With {.UseShellExecute = False}
                    psi.EnvironmentVariables("TMPDIR") = tmp
                    psi.EnvironmentVariables("DISPLAY") = Display
                    Using program = Process.Start(psi)
                        Try
                            ' A window titled Aktivierung ONE comes first at each start and is
                            ' closed with Escape.
                            Answer("Aktivierung ONE", "Escape")
                            If arg = file Then
                                WaitForWindow("^Start-Projekt.qon$")
                            Else
                                Answer("Datei nicht vorhanden!", "Return")
                                WaitForWindow("^Unbenannt 1.qon$")
                            End If
                        Finally
                            ' The program and the display are killed in Finally blocks, so a
                            ' failed wait leaves neither process running.
                            If Not program.HasExited Then program.Kill()
                        End Try
                    End Using
                Next
            Finally
                xvfb.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AFileThatIsNoProjectIsRefused()
        Ui.NewProject()
        Dim file = Ui.NewFile("kaputt.qon")
        IO.File.WriteAllText(file, "kein Projekt")
        ' Text that is no project is refused after the file dialog, so the message is the second
        ' text seen.
        Dim seen = Ui.Press("ToolStripButtonProjectOpen", Ui.FileAnswer(file), Ui.MsgBoxAnswer("OK"))
        Assert.Equal("Datei ist fehlerhaft oder keine torlemexONE-Datei.", seen(1))
        ' The refused file does not become the project's file: the next save asks for a name.
        Dim other = Ui.NewFile("danach.qon")
        Ui.AddAttribute("A", "Vollständig")
        Assert.Equal("Speichern unter...", Ui.Press("ToolStripButtonSave", Ui.FileAnswer(other))(0))
        Assert.True(IO.File.Exists(other))
    End Sub

    <Fact>
    Public Sub AFailedDatabaseWriteIsReportedAndTheNextSaveWorks()
        Dim file = Ui.NewFile("Doppelt.qon")
        Ui.NewProject()
        Ui.AddAttribute("A", "Vollständig", "a1")
        Ui.AddAttribute("B", "Vollständig", "b1")
        ' Giving B the name A makes the save fail: the error is the second text seen, no file is
        ' written and the project stays modified. After renaming it C, the same save as works and
        ' names the window.
        Ui.EditCell("DataGridViewAttributes", 0, 1, "A")
        Dim seen = Ui.Press("ToolStripButtonSaveAs", Ui.FileAnswer(file), Ui.MsgBoxAnswer("OK"))
        Assert.StartsWith("Fehler beim Speichern:", seen(1))
        Assert.False(IO.File.Exists(file))
        Assert.True(gbProjectModified)

        Ui.EditCell("DataGridViewAttributes", 0, 1, "C")
        Ui.Press("ToolStripButtonSaveAs", Ui.FileAnswer(file))
        Assert.Equal({"Doppelt.qon", "C"}, {Ui.OnUi(Function() Ui.Main.Text), gcAttributes(1).AttributeName})
    End Sub

    <Fact>
    Public Sub UnsavedChangesAreAskedAboutBeforeNewOrOpen()
        Ui.NewProject()
        Ui.AddAttribute("A", "Vollständig")
        ' Answering No to the unsaved-changes question cancels New, Open and Quit alike; Yes lets
        ' the menu's New discard the project.
        Dim seen = Ui.Press("ToolStripButtonProjectNew", Ui.MsgBoxAnswer("No"))
        Assert.StartsWith("Änderungen an dem aktuellen Projekt wurden noch nicht gespeichert.", seen(0))
        Assert.Equal({"A"}, Ui.TreeTexts(0, 0))
        Ui.Press("ToolStripButtonProjectOpen", Ui.MsgBoxAnswer("No"))
        Assert.Equal({"A"}, Ui.TreeTexts(0, 0))
        Assert.EndsWith("Wollen Sie trotzdem das Programm beenden?", Ui.Press("ToolStripMenuItemButtonQuit", Ui.MsgBoxAnswer("No"))(0))
        Assert.True(Ui.OnUi(Function() Ui.Main.Visible))
        Ui.Press("ToolStripMenuItemNewProject", Ui.MsgBoxAnswer("Yes"))
        Assert.Empty(Ui.TreeTexts(0, 0))
    End Sub
End Class
