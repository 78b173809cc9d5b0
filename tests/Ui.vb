Imports System.Reflection
Imports System.Threading

' One program, one UI thread: the test classes run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts ONE once per test run as the program starts (Sub Main of My.MyApplication on its own STA
''' thread, Load included), answers the licence dialog with the Lite choice, then runs each user
''' action on the UI thread and answers the modal dialogs it opens as a user would.
''' </summary>
Public Module Ui
    Public TimeoutMs As Integer = 30000
    Public Main As ONE.FrmMain
    ''' <summary>What the user saw at the start: the first dialog, the title and the tree.</summary>
    Public StartDialog As String, StartTitle As String, StartTree As String()
    Private ReadOnly Gate As New Object()
    Private Const Any As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic

    Public Sub Start()
        SyncLock Gate
            If Main IsNot Nothing Then Exit Sub
            Dim entry = GetType(ONE.FrmMain).Assembly.GetType("ONE.My.MyApplication").GetMethod("Main", Any)
            Dim t As New Thread(Sub() entry.Invoke(Nothing, {New String() {}}))
            t.SetApartmentState(ApartmentState.STA)
            t.IsBackground = True
            t.Start()
            Dim lic = WaitFor(Function() OpenForms().FirstOrDefault(Function(f) f.Visible AndAlso TypeOf f IsNot ONE.FrmMain), "the first dialog")
            StartDialog = lic.GetType().Name
            Click(lic, "Weiter mit der Lite Edition")
            Main = WaitFor(Function()
                               Dim shown = OpenForms().Where(Function(f) f.Visible).ToList()
                               Return If(shown.Count = 1 AndAlso shown(0).Text.EndsWith(".qon"), TryCast(shown(0), ONE.FrmMain), Nothing)
                           End Function, "the main window")
            OnUi(Sub()
                     StartTitle = Main.Text
                     Dim tree = Item(Of TreeView)("treeViewClasses")
                     StartTree = {tree.Nodes(0).Text, tree.Nodes(0).Nodes(0).Text.Trim, tree.Nodes(0).Nodes(1).Text.Trim}
                 End Sub)
        End SyncLock
    End Sub

    ''' <summary>A control or item of the main window by its name in the designer.</summary>
    Public Function Item(Of T)(name As String) As T
        Dim p = GetType(ONE.FrmMain).GetProperty(name, Any)
        If p IsNot Nothing Then Return DirectCast(p.GetValue(Main), T)
        Return DirectCast(GetType(ONE.FrmMain).GetField(name, Any).GetValue(Main), T)
    End Function

    ''' <summary>Runs action on the UI thread; each modal form that appears meanwhile goes to the next answer.
    ''' Returns what the answers read. On failure it cancels the dialogs still open.</summary>
    Public Function Run(action As Action, ParamArray answers As Func(Of Form, String)()) As List(Of String)
        Start()
        Dim seen As New List(Of String)
        Dim handled As New HashSet(Of Form)
        Dim ar = Main.BeginInvoke(action)
        Dim sw = Stopwatch.StartNew()
        Try
            While Not ar.IsCompleted
                Dim d = Dialogs().FirstOrDefault(Function(f) Not handled.Contains(f))
                If d IsNot Nothing Then
                    handled.Add(d)
                    If seen.Count >= answers.Length Then Throw New Exception("Unexpected dialog: " & d.GetType().FullName & " '" & d.Text & "' " & MessageOf(d))
                    seen.Add(answers(seen.Count)(d))
                End If
                If sw.ElapsedMilliseconds > TimeoutMs Then Throw New TimeoutException("Action did not finish")
                Thread.Sleep(30)
            End While
        Catch
            Dim until = sw.ElapsedMilliseconds + 5000
            While Not ar.IsCompleted AndAlso sw.ElapsedMilliseconds < until
                For Each d In Dialogs()
                    Try
                        d.BeginInvoke(New MethodInvoker(Sub() d.DialogResult = DialogResult.Cancel))
                    Catch
                    End Try
                Next
                Thread.Sleep(100)
            End While
            Throw
        End Try
        Main.EndInvoke(ar)
        If seen.Count < answers.Length Then Throw New Exception($"Only {seen.Count} of {answers.Length} expected dialogs appeared: " & String.Join(" | ", seen))
        Return seen
    End Function

    ''' <summary>Clicks a toolbar button or menu item of the main window.</summary>
    Public Function Press(name As String, ParamArray answers As Func(Of Form, String)()) As List(Of String)
        Return Run(Sub() Item(Of ToolStripItem)(name).PerformClick(), answers)
    End Function

    Public Function OnUi(Of T)(f As Func(Of T)) As T
        Start()
        Return DirectCast(Main.Invoke(f), T)
    End Function

    Public Sub OnUi(a As Action)
        Run(a)
    End Sub

    ''' <summary>"Neues Projekt", confirming the question about unsaved changes.</summary>
    Public Sub NewProject()
        Start()
        ' A test that failed in the middle of a cell edit leaves the program in edit mode.
        If gbEditMode Then Run(Sub()
                                   For Each name In {"DataGridViewAttributes", "DataGridViewValues", "dataGridViewRules", "dataGridViewRuleLines"}
                                       Item(Of DataGridView)(name).CancelEdit()
                                       Item(Of DataGridView)(name).EndEdit()
                                   Next
                                   Main.setEditMode(False)
                               End Sub)
        If gbProjectModified Then Press("ToolStripButtonProjectNew", MsgBoxAnswer("Yes")) Else Press("ToolStripButtonProjectNew")
    End Sub

    ''' <summary>Edits a grid cell as a user does: select it, type or choose the value, leave the cell.</summary>
    Public Function EditCell(gridName As String, col As Integer, row As Integer, value As String, ParamArray answers As Func(Of Form, String)()) As List(Of String)
        Dim g = Item(Of DataGridView)(gridName)
        ' First the click that makes the cell current, then the typing.
        Run(Sub()
                Dim page = TryCast(g.Parent, Control)
                While page IsNot Nothing AndAlso TypeOf page IsNot TabPage
                    page = page.Parent
                End While
                If page IsNot Nothing Then DirectCast(page.Parent, TabControl).SelectedTab = DirectCast(page, TabPage)
                g.CurrentCell = g(col, row)
            End Sub)
        Return Run(Sub()
                       g.CurrentCell = g(col, row)
                       If Not g.BeginEdit(True) OrElse g.EditingControl Is Nothing Then Throw New Exception($"{gridName}({col},{row}) cannot be edited: current {g.CurrentCell?.ColumnIndex},{g.CurrentCell?.RowIndex} edit mode {gbEditMode}")
                       Dim cb = TryCast(g.EditingControl, ComboBox)
                       If cb IsNot Nothing Then cb.SelectedItem = value Else g.EditingControl.Text = value
                       g.EndEdit()
                   End Sub, answers)
    End Function

    Public Function Cell(gridName As String, col As Integer, row As Integer) As String
        Return OnUi(Function() CStr(If(Item(Of DataGridView)(gridName)(col, row).Value, "").ToString))
    End Function

    ''' <summary>Adds an attribute with its values through the toolbar and the grids; returns its row.</summary>
    Public Function AddAttribute(name As String, relevance As String, ParamArray values As String()) As Integer
        Press("toolStripButtonAddAttribute")
        Dim row = giNumberOfAttributes - 1
        EditCell("DataGridViewAttributes", 0, row, name)
        If relevance <> "Vollständig" Then EditCell("DataGridViewAttributes", 1, row, relevance)
        If values.Length > 0 Then PasteValues(values)
        Return row
    End Function

    ''' <summary>Copies the values to the clipboard and pastes them into the selected attribute.</summary>
    Public Sub PasteValues(ParamArray values As String())
        Run(Sub() Clipboard.SetText(String.Join(vbCrLf, values)))
        Press("ToolStripButtonPasteValues")
    End Sub

    ''' <summary>"Berechnung starten"; returns when the table is shown.</summary>
    Public Function Calculate(ParamArray answers As Func(Of Form, String)()) As List(Of String)
        Return Press("ToolStripButtonGenerateTable", answers)
    End Function

    Public Function Text(name As String) As String
        Return OnUi(Function() Item(Of ToolStripItem)(name).Text)
    End Function

    ''' <summary>The texts of the tree's nodes below the given path of indexes.</summary>
    Public Function TreeTexts(ParamArray path As Integer()) As String()
        Return OnUi(Function()
                        Dim nodes = Item(Of TreeView)("treeViewClasses").Nodes
                        For Each i In path
                            nodes = nodes(i).Nodes
                        Next
                        Return nodes.Cast(Of TreeNode).Select(Function(n) n.Text.Trim).ToArray()
                    End Function)
    End Function

    ''' <summary>The filter block above a column of the combination table, once it is painted.</summary>
    Public Function FilterBlock(column As Integer) As ONE.ucCheckBoxList
        Return WaitFor(Function() OnUi(Function() Item(Of SplitContainer)("SplitContainerResult").Panel1.Controls.OfType(Of ONE.ucCheckBoxList)().FirstOrDefault(Function(c) c.Name = column.ToString)), "the filter block of column " & column)
    End Function

    ''' <summary>Adds an action ("Aktion n") and fills its lines: each line is
    ''' {open, attribute, compare, value, close, link}; a link on the last line adds the next.</summary>
    Public Sub AddAction(action As String, ParamArray lines As String()())
        Press("toolStripButtonRuleAdd")
        If action <> "Markiere" Then EditCell("dataGridViewRules", 1, giNumberOfRules - 1, action)
        For r = 0 To lines.Length - 1
            For c = 0 To 5
                If lines(r)(c) <> "" Then EditCell("dataGridViewRuleLines", c, r, lines(r)(c))
            Next
        Next
    End Sub

    ''' <summary>The rows of table RESULT in the work database, as the program wrote them.</summary>
    Public Function ResultRows(Optional where As String = "") As List(Of Dictionary(Of String, String))
        Return OnUi(Function()
                        Dim rows As New List(Of Dictionary(Of String, String))
                        Using cmd As New System.Data.SQLite.SQLiteCommand("SELECT * FROM RESULT " & where & " ORDER BY ID", ConnectionWork), r = cmd.ExecuteReader()
                            While r.Read()
                                Dim d As New Dictionary(Of String, String)
                                For i = 0 To r.FieldCount - 1
                                    d(r.GetName(i)) = r(i).ToString
                                Next
                                rows.Add(d)
                            End While
                        End Using
                        Return rows
                    End Function)
    End Function

    ''' <summary>A path in the tests' own folder, with no file there yet.</summary>
    Public Function NewFile(name As String) As String
        Dim folder = Path.Combine(Path.GetTempPath(), "ONE-Tests")
        Directory.CreateDirectory(folder)
        Dim file = Path.Combine(folder, name)
        If IO.File.Exists(file) Then IO.File.Delete(file)
        Return file
    End Function

    ' ---- answers: each acts through the dialog's UI thread and returns what the user reads ----

    ''' <summary>MsgBox: Mono's MessageBoxForm draws its text (field msgbox_text); buttons "Yes", "No", "OK".</summary>
    Public Function MsgBoxAnswer(button As String) As Func(Of Form, String)
        Return Function(f)
                   If f.GetType().Name <> "MessageBoxForm" Then Throw New Exception("Expected MsgBox, got " & f.GetType().FullName & " '" & f.Text & "'")
                   Dim text = MessageOf(f)
                   Click(f, button)
                   Return text
               End Function
    End Function

    Public Function MessageOf(f As Form) As String
        Dim fi = f.GetType().GetField("msgbox_text", Any)
        Return If(fi Is Nothing, "", CStr(fi.GetValue(f)))
    End Function

    ''' <summary>VB InputBox: a plain Form with a Label, a TextBox and "OK"/"Cancel".</summary>
    Public Function InputBoxAnswer(text As String) As Func(Of Form, String)
        Return Function(f)
                   Dim tb = WaitFor(Function() DirectCast(f.Invoke(New Func(Of TextBox)(Function() f.Controls.OfType(Of TextBox)().FirstOrDefault())), TextBox), "InputBox text box")
                   Dim prompt = CStr(f.Invoke(New Func(Of String)(Function() f.Controls.OfType(Of Label)().First().Text)))
                   f.Invoke(New MethodInvoker(Sub() tb.Text = text))
                   Click(f, "OK")
                   Return prompt
               End Function
    End Function

    ''' <summary>Save or open file dialog: types the path into Mono's file name box and presses its button.</summary>
    Public Function FileAnswer(path As String) As Func(Of Form, String)
        Return Function(f)
                   Dim dlg = TryCast(DialogOf(f), FileDialog)
                   If dlg Is Nothing Then Throw New Exception("Expected file dialog, got " & f.GetType().FullName & " '" & f.Text & "' " & MessageOf(f))
                   Dim name = DirectCast(Field(dlg, "fileNameComboBox"), ComboBox)
                   Dim ok = DirectCast(Field(dlg, "openSaveButton"), Button)
                   f.Invoke(New MethodInvoker(Sub() name.Text = path))
                   f.BeginInvoke(New MethodInvoker(Sub() ok.PerformClick()))
                   Return f.Text
               End Function
    End Function

    ''' <summary>Folder dialog: sets the chosen folder and presses OK.</summary>
    Public Function FolderAnswer(path As String) As Func(Of Form, String)
        Return Function(f)
                   Dim dlg = TryCast(DialogOf(f), FolderBrowserDialog)
                   If dlg Is Nothing Then Throw New Exception("Expected folder dialog, got " & f.GetType().FullName)
                   Dim ok = DirectCast(Field(dlg, "okButton"), Button)
                   f.Invoke(New MethodInvoker(Sub() dlg.SelectedPath = path))
                   f.BeginInvoke(New MethodInvoker(Sub() ok.PerformClick()))
                   Return f.Text
               End Function
    End Function

    ''' <summary>One of the program's own forms: lets test code work it on the UI thread, then returns its title.</summary>
    Public Function FormAnswer(Of T As Form)(work As Action(Of T)) As Func(Of Form, String)
        Return Function(f)
                   If TypeOf f IsNot T Then Throw New Exception("Expected " & GetType(T).Name & ", got " & f.GetType().FullName & " '" & f.Text & "' " & MessageOf(f))
                   Dim title = f.Text
                   f.BeginInvoke(New MethodInvoker(Sub() work(DirectCast(f, T))))
                   Return title
               End Function
    End Function

    ' ---- plumbing ----

    ''' <summary>Clicks the button whose text (without "&amp;") is text, once it exists.</summary>
    Public Sub Click(f As Form, text As String)
        Dim b = WaitFor(Function() DirectCast(f.Invoke(New Func(Of Button)(Function() Buttons(f).FirstOrDefault(Function(x) x.Text.Replace("&", "") = text))), Button), $"button '{text}' on '{f.Text}'")
        f.BeginInvoke(New MethodInvoker(Sub() b.PerformClick()))
    End Sub

    Private Function Buttons(c As Control) As List(Of Button)
        Dim r = c.Controls.OfType(Of Button)().ToList()
        For Each ch As Control In c.Controls
            r.AddRange(Buttons(ch))
        Next
        Return r
    End Function

    Private Function DialogOf(f As Form) As CommonDialog
        Dim fi = f.GetType().GetField("owner", Any)
        Return If(fi Is Nothing, Nothing, TryCast(fi.GetValue(f), CommonDialog))
    End Function

    Private Function Field(o As Object, name As String) As Object
        Dim t = o.GetType()
        While t IsNot Nothing
            Dim fi = t.GetField(name, Any Or BindingFlags.DeclaredOnly)
            If fi IsNot Nothing Then Return fi.GetValue(o)
            t = t.BaseType
        End While
        Throw New MissingFieldException(o.GetType().FullName, name)
    End Function

    Public Function OpenForms() As List(Of Form)
        For i = 1 To 20
            Try
                Return Application.OpenForms.Cast(Of Form)().ToList()
            Catch ex As InvalidOperationException
                Thread.Sleep(5)
            End Try
        Next
        Return New List(Of Form)
    End Function

    ''' <summary>Visible forms other than the main window: the open dialogs.</summary>
    Public Function Dialogs() As List(Of Form)
        Return OpenForms().Where(Function(f) f IsNot Main AndAlso f.Visible AndAlso Not f.IsDisposed).ToList()
    End Function

    Public Function WaitFor(Of T As Class)(probe As Func(Of T), what As String) As T
        Dim sw = Stopwatch.StartNew()
        Do
            Dim r = probe()
            If r IsNot Nothing Then Return r
            If sw.ElapsedMilliseconds > TimeoutMs Then Throw New TimeoutException("Timed out waiting for " & what)
            Thread.Sleep(30)
        Loop
    End Function
End Module

''' <summary>All test classes share the one running program; after the last test it is closed as a user
''' closes its window (the unsaved changes of the tests are let go), so that Mono ends cleanly.</summary>
<CollectionDefinition("ONE")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ProgramFixture)
End Class

Public Class ProgramFixture
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        If Ui.Main IsNot Nothing Then
            gbProjectModified = False
            Ui.Main.Invoke(New MethodInvoker(AddressOf Ui.Main.Close))
        End If
    End Sub
End Class
