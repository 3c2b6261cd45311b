'The tests' helpers: a fresh data folder for each test, and a user who answers the program's dialogs.
Public Module Harness
    'every message box shown, as "caption: text", in order
    Public Shown As New List(Of String)

    Private ReadOnly answers As New List(Of Func(Of Form, Boolean))
    Private ReadOnly seen As New HashSet(Of Form)
    <ThreadStatic> Private watcher As Timer

    'Builds a fresh data folder from the shipped scripts, points ZALVINIA.config at it and runs the program's Init.
    Public Function FreshData() As String
        Dim exeDir As String = AppDomain.CurrentDomain.BaseDirectory
        Dim dataDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "lorlelin-" & Guid.NewGuid().ToString("N"))
        Dim p As Process = Process.Start(New ProcessStartInfo("bash", """" & exeDir & "Data/build-data.sh"" """ & dataDir & """ """ & exeDir & """") With {.UseShellExecute = False})
        p.WaitForExit()
        Assert.Equal(0, p.ExitCode)
        Shown.Clear()
        answers.Clear()
        Watch()
        LorleLin.Init()
        Return dataDir
    End Function

    'A fresh data folder and the program's main window as it starts (the splash clicked away).
    Public Function OpenMain() As frmMain
        Global.LorleLin.My.MyProject.Forms.frmMain = Nothing
        FreshData()
        OnForm(Of FrmSplash)(Sub(f) f.JustLeave())
        Global.LorleLin.My.MyProject.Forms.frmMain.Show()
        Pump()
        'the demo data holds no licence key: each start says so (DataTests reads it) and runs FREE
        Shown.RemoveAll(Function(m) m.StartsWith("Renewal Key Not Found!: "))
        Return frmMain.Form
    End Function

    'File > Login as that user.
    Public Sub LogIn(ByVal main As frmMain, Optional ByVal name As String = "admin", Optional ByVal password As String = "admin")
        OnForm(Of frmLogin)(Sub(f)
                                f.AdminName.Text = name
                                f.AdminPWord.Text = password
                                f.OKButn.PerformClick()
                            End Sub)
        main.MenuItem2.PerformClick()
        Pump()
    End Sub

    'The main window, logged in as admin, with the demo project picked from the File menu.
    Public Function OpenProject() As frmMain
        Dim main As frmMain = OpenMain()
        LogIn(main)
        Answer("leave the current project", "Yes")
        main.mnuProjects.PerformClick()
        Pump()
        Return main
    End Function

    'The next message box whose caption or text holds `match` is answered with the button `button`.
    Public Sub Answer(ByVal match As String, ByVal button As String)
        Watch()
        answers.Add(Function(f As Form)
                        Dim text As String = MessageText(f)
                        If text Is Nothing OrElse Not (f.Text & ": " & text).Contains(match) Then Return False
                        Return Press(f, button)
                    End Function)
    End Sub

    'The next input box whose prompt holds `match` gets `typed` and OK.
    Public Sub Type(ByVal match As String, ByVal typed As String)
        Watch()
        answers.Add(Function(f As Form)
                        If f.GetType() IsNot GetType(Form) Then Return False
                        Dim prompt As Label = f.Controls.OfType(Of Label)().FirstOrDefault()
                        If prompt Is Nothing OrElse Not (f.Text & prompt.Text).Contains(match) Then Return False
                        f.Controls.OfType(Of TextBox)().First().Text = typed
                        Return Press(f, "OK")
                    End Function)
    End Sub

    'The next open form of type T is handed to `act` (set its fields, click its buttons) while it is modal.
    Public Sub OnForm(Of T As Form)(ByVal act As Action(Of T))
        Watch()
        answers.Add(Function(f As Form)
                        If Not TypeOf f Is T OrElse Not f.Visible Then Return False
                        act(DirectCast(f, T))
                        Return True
                    End Function)
    End Sub

    'Clicks the button whose text, without its access-key mark, is `text`.
    Public Function Press(ByVal f As Control, ByVal text As String) As Boolean
        For Each b As Button In AllControls(f).OfType(Of Button)()
            If b.Text.Replace("&", "").Trim().Equals(text, StringComparison.OrdinalIgnoreCase) Then
                b.PerformClick()
                Return True
            End If
        Next
        Return False
    End Function

    Public Function AllControls(ByVal parent As Control) As List(Of Control)
        Dim all As New List(Of Control)
        For Each c As Control In parent.Controls
            all.Add(c)
            all.AddRange(AllControls(c))
        Next
        Return all
    End Function

    'Lets the program's timers, paints and queued events run, and the message loop go idle as Application.Run does.
    Public Sub Pump(Optional ByVal times As Integer = 5)
        For i As Integer = 1 To times
            Application.DoEvents()
            Application.RaiseIdle(EventArgs.Empty)
            Threading.Thread.Sleep(20)
        Next
    End Sub

    'The text of the PDF printed since `since` that holds `marker` on at least `pages` pages (the printer writes it a few
    'seconds later).
    Public Function PdfText(ByVal since As Date, ByVal marker As String, Optional ByVal pages As Integer = 0) As String
        Dim dir As String = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        For i As Integer = 1 To 150
            For Each pdf As String In If(IO.Directory.Exists(dir), IO.Directory.GetFiles(dir, "*.pdf"), New String() {})
                If IO.File.GetLastWriteTime(pdf) < since Then Continue For
                Dim p As Process = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                Dim text As String = p.StandardOutput.ReadToEnd()
                p.WaitForExit()
                If text.Contains(marker) AndAlso text.Count(Function(c) c = ControlChars.FormFeed) >= pages Then Return text
            Next
            Threading.Thread.Sleep(200)
        Next
        Throw New TimeoutException("no PDF holds " & marker)
    End Function

    'The PDF the printer wrote last.
    Public Function NewestPdf() As String
        Return IO.Directory.GetFiles(IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF"), "*.pdf").OrderBy(Function(f) IO.File.GetLastWriteTime(f)).Last()
    End Function

    Private Function MessageText(ByVal f As Form) As String
        Dim field As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        If field Is Nothing Then Return Nothing
        Return CStr(field.GetValue(f))
    End Function

    Private Sub Watch()
        If watcher IsNot Nothing Then Return
        watcher = New Timer With {.Interval = 100}
        AddHandler watcher.Tick, AddressOf Look
        watcher.Start()
    End Sub

    'A message box that nothing waits for is read and closed with its first button, as a user presses OK.
    Private Sub Look(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In New ArrayList(Application.OpenForms)
            Dim text As String = MessageText(f)
            If text IsNot Nothing AndAlso Not f.Visible Then Continue For
            If text IsNot Nothing AndAlso seen.Add(f) Then Shown.Add(f.Text & ": " & text)
            Dim handled As Boolean = False
            For Each a As Func(Of Form, Boolean) In answers.ToArray()
                If a(f) Then
                    answers.Remove(a)
                    handled = True
                    Exit For
                End If
            Next
            If Not handled AndAlso text IsNot Nothing Then
                f.Controls.OfType(Of Button)().First().PerformClick()
            End If
        Next
    End Sub
End Module
