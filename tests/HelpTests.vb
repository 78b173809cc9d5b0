''' <summary>The HILFE menu: licence key entry, help files, info, update check and "Lizenz kaufen".</summary>
<Collection("ONE")>
Public Class HelpTests

    ''' <summary>
    ''' The folder three levels above the test assembly's folder; the update test finds the update
    ''' server script, and the files it serves, below it.
    ''' </summary>
    Private Shared ReadOnly Root As String = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(GetType(HelpTests).Assembly.Location), "..", "..", ".."))

    <Fact>
    Public Sub AnEnteredKeyIsRefusedAndTheLiteLimitStillHolds()
        Ui.NewProject()
        ' All three clicks run in one queued call: each btnEnterKey click opens an input box and
        ' then a message box, both answered before the next click runs, and btnLite ends the form.
        Dim enterKey = Ui.FormAnswer(Of ONE.frmLicenseEnter)(Sub(f)
                                                                 f.btnEnterKey.PerformClick()
                                                                 f.btnEnterKey.PerformClick()
                                                                 f.btnLite.PerformClick()
                                                             End Sub)
        ' Answers are used in the order the dialogs appear, so seen holds the form's title, then
        ' the prompt and refusal for the typed key, then the prompt and refusal for the empty key.
        Dim seen = Ui.Press("ToolStripMenuItemUpdateLicense", enterKey, Ui.InputBoxAnswer("ABCDE-FGHIJ-KLMNO-PQRST-UVWXY"), Ui.MsgBoxAnswer("OK"), Ui.InputBoxAnswer(""), Ui.MsgBoxAnswer("OK"))
        Assert.Equal({"Lizenz aktivieren", "Bitte geben Sie den Lizenzschlüssel ein.", "Der eingegebene Lizenzschlüssel ist nicht gültig!", "Bitte geben Sie den Lizenzschlüssel ein.", "Der eingegebene Lizenzschlüssel ist nicht gültig!"}, seen)
        Assert.True(ONELicense.LiteMode)
        ' From a new project, five presses reach the Lite limit without any dialog; the sixth is
        ' refused with a message and the count stays at 5.
        For i = 1 To 5
            Ui.Press("toolStripButtonAddAttribute")
        Next
        Assert.Equal("In der Lite Edition können maximal 5 Attribute verwendet werden.", Ui.Press("toolStripButtonAddAttribute", Ui.MsgBoxAnswer("OK"))(0))
        Assert.Equal(5, gcAttributes.Count)
    End Sub

    <Fact>
    Public Sub TheHelpMenuListsTheShippedHelpFileAndShowsIt()
        ' Menu items belong to the UI thread, so they are read there and copied to an array before
        ' their texts are checked.
        Dim items = Ui.OnUi(Function() Ui.Item(Of ToolStripMenuItem)("ToolStripMenuItemHelp").DropDownItems.Cast(Of ToolStripItem).ToArray())
        Assert.Equal({"Kurzanleitung"}, items.Select(Function(i) i.Text).ToArray())
        ' The help window is not modal: click, read and close it in separate steps on the UI thread.
        Dim help = Ui.OnUi(Function()
                               ' The click does not block, so the same call can find the window
                               ' among the dialogs; Single fails if none or several are open.
                               items(0).PerformClick()
                               Return Ui.Dialogs().OfType(Of ONE.frmHelp).Single()
                           End Function)
        Dim shown = Ui.OnUi(Function() help.Text & ": " & help.RichTextBox1.Text)
        Ui.OnUi(Function()
                    help.Close()
                    Return help.Visible
                End Function)
        ' No visible dialog may remain, or the next Run would throw on an unexpected dialog.
        Assert.Empty(Ui.Dialogs())
        Assert.StartsWith("Kurzanleitung: ", shown)
        Assert.Contains("Attribute und Werte", shown)
    End Sub

    <Fact>
    Public Sub InfoShowsTheProgramsNameAndVersion()
        Dim shown = ""
        ' The text is read inside the form's work on the UI thread, before OK closes the form.
        Ui.Press("ToolStripMenuItemInfo", Ui.FormAnswer(Of ONE.frmInfo)(Sub(f)
                                                                            shown = f.lblProduct.Text & " " & f.lblVersion.Text
                                                                            f.btnOK.PerformClick()
                                                                        End Sub))
        ' In the tests the running program is the test runner; the program itself carries ONE 1.5.0625.0.
        Assert.Equal(Application.ProductName & " Version " & Application.ProductVersion, shown)
        Dim own = GetType(ONE.FrmMain).Assembly
        Assert.Equal({"ONE", "1.5.0625.0"}, {own.GetCustomAttributes(GetType(Reflection.AssemblyProductAttribute), False).Cast(Of Reflection.AssemblyProductAttribute).Single().Product,
                                             own.GetCustomAttributes(GetType(Reflection.AssemblyInformationalVersionAttribute), False).Cast(Of Reflection.AssemblyInformationalVersionAttribute).Single().InformationalVersion})
    End Sub

    <Fact>
    Public Sub TheUpdateCheckOffersTheNewerVersionAndReportsAMissingServer()
        ' The folder is emptied first, so the byte comparison below can pass only with a file
        ' written during this run.
        Dim folder = Path.Combine(Path.GetTempPath(), "ONE-Tests", "Download")
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Directory.CreateDirectory(folder)
        ' The script listens on the port of the http_proxy variable, which this process shares
        ' with the program.
        Dim port = New Uri(Environment.GetEnvironmentVariable("http_proxy")).Port
        Dim server = Process.Start(New ProcessStartInfo("python3", $"""{Root}/stubs/update-server/update_server.py"" --port {port}") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim notes = ""
        Try
            ' Blocks until the script prints its first line, so the menu is pressed only after the
            ' server is running.
            server.StandardOutput.ReadLine()
            Dim seen = Ui.Press("NachUpdateToolStripMenuItem",
                                Ui.FormAnswer(Of ONE.frmUpdate)(Sub(f)
                                                                    notes = f.txtVersion.Text
                                                                    f.btnFileSelect.PerformClick()
                                                                    f.btnOK.PerformClick()
                                                                End Sub),
                                Ui.FolderAnswer(folder), Ui.MsgBoxAnswer("OK"))
            Assert.Equal("Neue Version 1.6.0101.0 ist verfügbar", seen(0))
            Assert.Equal("Setup-Datei wurde erfolgreich geladen.", seen(2))
        Finally
            ' The server is stopped even when an assertion fails, so no process keeps the port.
            server.Kill()
            server.WaitForExit()
        End Try
        Assert.Equal(3, notes.Split({Environment.NewLine}, StringSplitOptions.None).Length)
        Assert.Equal(IO.File.ReadAllBytes($"{Root}/stubs/update-server/files/downloads.example/ONE/SetupONE.zip"), IO.File.ReadAllBytes(Path.Combine(folder, "SetupOne.zip")))

        ' With the server stopped, the same menu item reports the failed search in one message
        ' box.
        Assert.Equal("Suche nach Produktupdate war leider nicht erfolgreich.", Ui.Press("NachUpdateToolStripMenuItem", Ui.MsgBoxAnswer("OK"))(0))
    End Sub

    <Fact>
    Public Sub BuyingALicenceOpensThePurchasePageInTheBrowser()
        Dim log = Path.Combine(Path.GetTempPath(), "ONE-Tests", "browser.log")
        ' The program runs in this process, so the variable set here is in its environment; the
        ' old log is deleted first so only this click's output is read.
        Directory.CreateDirectory(Path.GetDirectoryName(log))
        IO.File.Delete(log)
        Environment.SetEnvironmentVariable("ONE_BROWSER_LOG", log)
        Ui.Press("ToolStripMenuItemBuyLicense")
        ' WaitFor stops once the probe returns any non-Nothing string, here when the log exists
        ' and ends with a line feed.
        Ui.WaitFor(Function() If(IO.File.Exists(log) AndAlso IO.File.ReadAllText(log).EndsWith(vbLf), "", Nothing), "the browser stand-in")
        ' The log must hold exactly one line, the purchase page address.
        Assert.Equal({"http://license.example/lizenz-erwerben/"}, IO.File.ReadAllLines(log))
    End Sub
End Class
