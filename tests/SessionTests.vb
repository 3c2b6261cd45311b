'An exception in an event handler goes to the Application's ThreadException handler (a dialog): here it fails the test.
Public MustInherit Class GuardedTests
    Implements IDisposable

    ''' <summary>
    ''' Exceptions from ThreadException and from actions run by Later are collected here, and
    ''' Dispose asserts the list is empty, so a failure on the message loop still fails the test.
    ''' </summary>
    Protected ReadOnly thrown As New List(Of Exception)

    ''' <summary>
    ''' xUnit makes a fresh instance for each test, so each test has its own handler on the shared
    ''' event.
    ''' </summary>
    Protected Sub New()
        AddHandler Application.ThreadException, AddressOf Record
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The handler comes off before the assert, so a failed assert does not leave this finished
        ' instance collecting later tests' exceptions.
        RemoveHandler Application.ThreadException, AddressOf Record
        Assert.Empty(thrown)
    End Sub

    Private Sub Record(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
        thrown.Add(e.Exception)
    End Sub

    'Runs `act` later from the form's own message loop, as a user's click; an exception in it fails the test.
    Protected Sub Later(ByVal f As Form, ByVal act As Action)
        ' BeginInvoke only posts the call to the form's message queue and returns at once, so the
        ' caller can go on to show a modal dialog whose loop then runs the action.
        f.BeginInvoke(New MethodInvoker(Sub()
                                            Try
                                                act()
                                            Catch ex As Exception
                                                thrown.Add(ex)
                                            End Try
                                        End Sub))
    End Sub

    'The next visible form that `match` accepts (such as a common dialog, whose type is not public) is handed to `act`.
    Protected Shared Sub WhenShown(ByVal match As Func(Of Form, Boolean), ByVal act As Action(Of Form))
        ' A Forms timer ticks on the message loop, so it still fires while a modal dialog's own
        ' loop is running.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               ' The forms are copied first because act may open or close forms,
                               ' which would change OpenForms during the loop.
                               For Each f As Form In New ArrayList(Application.OpenForms)
                                   If f.Visible AndAlso match(f) Then
                                       ' The timer stops before act, because act may run a modal
                                       ' loop in which further ticks would hand the same form over
                                       ' again.
                                       t.Stop()
                                       act(f)
                                       Return
                                   End If
                               Next
                           End Sub
        t.Start()
    End Sub

    'The PDF viewer that the desktop's opener starts for `doc` is waited for; then it and the opener are closed.
    Protected Shared Function ViewerShowed(ByVal doc As String) As Boolean
        ' At most 100 scans 100 ms apart, which is about ten seconds before giving up.
        For i As Integer = 1 To 100
            Dim showing As New Dictionary(Of Integer, String)
            ' Each /proc entry's cmdline is read; entries that are not processes, or that end in
            ' the meantime, throw and are skipped by the empty Catch.
            For Each dir As String In IO.Directory.GetDirectories("/proc")
                Try
                    Dim line As String = IO.File.ReadAllText(dir & "/cmdline")
                    ' The directory name is the process id, and it keys the process's command
                    ' line.
                    If line.Contains(doc) Then showing(CInt(IO.Path.GetFileName(dir))) = line
                Catch ex As Exception
                End Try
            Next
            ' Nothing is killed until a process with "mupdf" in its command line names the
            ' document; then every process naming it, the viewer and its opener, is killed.
            If showing.Values.Any(Function(line) line.Contains("mupdf")) Then
                For Each id As Integer In showing.Keys
                    Try
                        ' A process that has already exited throws here and is ignored.
                        Process.GetProcessById(id).Kill()
                    Catch ex As Exception
                    End Try
                Next
                Return True
            End If
            Threading.Thread.Sleep(100)
        Next
        Return False
    End Function
End Class

'The session jobs of the File, About and Help menus: start, login, logout, change user and password, projects, toggles, exit.
Public Class SessionTests
    Inherits GuardedTests

    ''' <summary>
    ''' Rows(0) throws when no user has that name, so the helper is only for users known to exist.
    ''' </summary>
    Private Function Users(ByVal name As String) As DataRow
        Return theDBClass.getDatasetSubset(0, "SELECT * FROM [ZALVINIA_Users] WHERE [userName]='" & name & "'").Tables(0).Rows(0)
    End Function

    ''' <summary>
    ''' The Transactions database is queried by type and login name, so tests can count login and
    ''' logout records for one user.
    ''' </summary>
    Private Function Logged(ByVal type As String, ByVal name As String) As DataRowCollection
        Return theDBClass.getGlbDataset("MT_DBases\Transactions.mdb", "SELECT * FROM [Transactions] WHERE [TransType]='" & type & "' AND [LoginName]='" & name & "'").Tables(0).Rows
    End Function

    <Fact>
    Public Sub StartsWithTheDemoProjectInTheFileMenuAndOnlyLoginEnabled()
        Dim main As frmMain = OpenMain()
        Assert.Equal("Spring", main.mnuProjects.Text)
        Assert.False(main.mnuProjects.Enabled)
        Assert.Equal("Login", main.MenuItem2.Text)
        Assert.True(main.MenuItem12.Enabled)
        ' Or joins the four flags, so the assert passes only if every one of these menus is
        ' disabled.
        Assert.False(main.MenuItem4.Enabled Or main.MenuItem13.Enabled Or main.MenuItem39.Enabled Or main.MenuItem6.Enabled)
        Assert.Equal("NO OPEN PROJECT", thisProject)
        Assert.Equal(0, TSSFREE)
        Assert.Empty(Shown)
    End Sub

    <Fact>
    Public Sub LoginWithTheRightPasswordEnablesTheMenusAndAWrongOneKeepsThemOff()
        Dim main As frmMain = OpenMain()
        ' Later queues OK and then Cancel: OK tries the wrong password, and Cancel then closes the
        ' dialog that a failed login leaves open.
        OnForm(Of frmLogin)(Sub(f)
                                f.AdminName.Text = "admin"
                                f.AdminPWord.Text = "wrong"
                                Later(f, Sub()
                                             f.OKButn.PerformClick()
                                             f.CancelButn.PerformClick()
                                         End Sub)
                            End Sub)
        main.MenuItem2.PerformClick()
        Pump()
        Assert.Contains(Shown, Function(s) s.StartsWith("Sorry"))
        Assert.Equal("Login", main.MenuItem2.Text)
        Assert.False(main.MenuItem4.Enabled)
        ' A failed login writes no LogIn record.
        Assert.Empty(Logged("LogIn", "admin"))

        LogIn(main)
        Assert.Equal("LogOut!", main.MenuItem2.Text)
        Assert.True(main.MenuItem4.Enabled And main.mnuProjects.Enabled And main.MenuItem39.Enabled And main.MenuItem6.Enabled)
        ' MenuItem13 stays off after login until a project is opened, as the next tests show.
        Assert.False(main.MenuItem13.Enabled)
        Assert.Equal("ADMIN", Logged("LogIn", "admin")(0)("LoginLevel"))
        Assert.Equal("admin", glbLoginName)
    End Sub

    <Fact>
    Public Sub PickingTheProjectFromTheFileMenuAsksThenEnablesTheSalesMenus()
        Dim main As frmMain = OpenMain()
        LogIn(main)
        ' Answering No to the question leaves the project closed; the second pass answers Yes.
        Answer("leave the current project", "No")
        main.mnuProjects.PerformClick()
        Pump()
        Assert.False(main.MenuItem13.Enabled)
        Assert.Equal("NO OPEN PROJECT", thisProject)

        Answer("leave the current project", "Yes")
        main.mnuProjects.PerformClick()
        Pump()
        Assert.Equal("Ticket Selling Software - Spring", main.Text)
        Assert.Equal("Spring", thisProject)
        Assert.True(main.mnuProjects.Checked)
        Assert.True(main.MenuItem13.Enabled And main.MenuItem26.Enabled And main.MenuItem31.Enabled And main.MenuItem32.Enabled And main.MenuItem33.Enabled)
        Assert.NotEmpty(theDBClass.getDatasetSubset(1, "SELECT * FROM [theShows]").Tables(0).Rows)
    End Sub

    <Fact>
    Public Sub OpenProjectDialogDoesWhatTheFileMenuItemDoes()
        Dim main As frmMain = OpenMain()
        LogIn(main)
        OnForm(Of frmPickProject)(Sub(f)
                                      ' The dialog lists exactly one project, "Spring".
                                      Assert.Equal(New Object() {"Spring"}, f.ListBox1.Items.Cast(Of Object)().ToArray())
                                      f.OKButn.PerformClick()
                                  End Sub)
        main.MenuItem4.PerformClick()
        Pump()
        Assert.Equal("Ticket Selling Software - Spring", main.Text)
        Assert.Equal("Spring", thisProject)
        Assert.True(main.mnuProjects.Checked)
        Assert.True(main.MenuItem13.Enabled And main.MenuItem14.Enabled And main.MenuItem26.Enabled And main.MenuItem31.Enabled And main.MenuItem32.Enabled And main.MenuItem33.Enabled)
        Assert.NotEmpty(theDBClass.getDatasetSubset(1, "SELECT * FROM [theShows]").Tables(0).Rows)
    End Sub

    <Fact>
    Public Sub TogglesAndProjectAreSavedAtLogoutAndRestoredAtTheNextLogin()
        Dim main As frmMain = OpenProject()
        ' MenuItem6 is turned off and MenuItem7 and MenuItem8 on; the saved row below reads NO,
        ' YES, YES in that order.
        main.MenuItem6.PerformClick()
        main.MenuItem7.PerformClick()
        main.MenuItem8.PerformClick()
        main.MenuItem32.PerformClick()
        main.MenuItem44.PerformClick()
        Pump()
        ' Two MDI children are open before logout, and logout has to close both.
        Assert.Equal(2, main.MdiChildren.Length)
        main.MenuItem2.PerformClick()
        Pump()
        Assert.Empty(main.MdiChildren)
        ' After logout the item reads "LogIn", not the "Login" of startup.
        Assert.Equal("LogIn", main.MenuItem2.Text)
        Assert.Equal("Ticket Selling Software", main.Text)
        Assert.False(main.MenuItem13.Enabled Or main.MenuItem4.Enabled Or main.MenuItem6.Enabled Or main.mnuProjects.Enabled)
        Dim row As DataRow = Users("admin")
        Assert.Equal({"NO", "YES", "YES", "Spring"}, {row("printReceipt"), row("printMail"), row("useMatrix"), row("lastProject")})
        Assert.Equal("ADMIN", Logged("LogOut", "admin")(0)("LoginLevel"))
        Assert.Equal("", glbLoginName)

        ' The project is reset, so only the restore at login can set it back to "Spring".
        thisProject = "NO OPEN PROJECT"
        LogIn(main)
        Assert.False(main.MenuItem6.Checked)
        Assert.True(main.MenuItem7.Checked And main.MenuItem8.Checked)
        Assert.Equal("Ticket Selling Software - Spring", main.Text)
        Assert.Equal("Spring", thisProject)
        Assert.True(main.MenuItem13.Enabled)
    End Sub

    <Fact>
    Public Sub ChangeUserSavesThePreferencesLogsOutAndLogsTheNextUserIn()
        Dim main As frmMain = OpenProject()
        ' printMail is switched on, so the save done by Change User shows up as "YES".
        main.MenuItem7.PerformClick()
        OnForm(Of frmLogin)(Sub(f)
                                f.AdminName.Text = "user"
                                f.AdminPWord.Text = "user"
                                f.OKButn.PerformClick()
                            End Sub)
        main.MenuItem3.PerformClick()
        Pump()
        Assert.Equal("YES", Users("admin")("printMail"))
        Assert.Equal("Spring", Users("admin")("lastProject"))
        ' Change User logs the admin out exactly once.
        Assert.Single(Logged("LogOut", "admin"))
        Assert.Equal("USER", Logged("LogIn", "user")(0)("LoginLevel"))
        Assert.Equal("user", glbLoginName)
        Assert.Equal("LogOut!", main.MenuItem2.Text)
        ' The next user starts with the toggle off and no project, so the admin's preferences and
        ' project are not carried over.
        Assert.False(main.MenuItem7.Checked Or main.mnuProjects.Checked Or main.MenuItem13.Enabled)
    End Sub

    <Fact>
    Public Sub ChangeMyPasswordNeedsTheOldPasswordAndTheNewOneTwice()
        Dim main As frmMain = OpenMain()
        LogIn(main)
        'old, new, new again, and the password stored after EXIT
        For Each tried As String() In {New String() {"admin", "new1", "new2", "admin"}, New String() {"bad", "new1", "new1", "admin"}, New String() {"admin", "new1", "new1", "new1"}}
            ' The lambda captures this copy; the handler runs later, during the click.
            Dim entries As String() = tried
            OnForm(Of frmMyPassword)(Sub(f)
                                         f.oldPWord.Text = entries(0)
                                         f.newPWord.Text = entries(1)
                                         f.newPWordAgain.Text = entries(2)
                                         Later(f, Sub()
                                                      f.ExitButn.PerformClick()
                                                      ' A successful change closes and disposes the
                                                      ' dialog; after a rejected one it stays open, so
                                                      ' Cancel closes it.
                                                      If Not f.IsDisposed Then f.CancelButn.PerformClick()
                                                  End Sub)
                                     End Sub)
            main.MenuItem20.PerformClick()
            Pump()
            ' Mismatched new passwords and a wrong old one both keep "admin"; only the third try
            ' stores "new1".
            Assert.Equal(entries(3), Users("admin")("password"))
        Next
        ' Only the two rejected tries show a message, in order; the accepted one shows none.
        Assert.Equal({"sorry: The new passwords do not match.", "sorry: The password is incorrect."}, Shown.ToArray())
    End Sub

    <Fact>
    Public Sub AddingSelfHelpFilesSavesThemInTheConfigAndTheHelpMenu()
        ' The test writes the help entries into this config file, so its text is kept and written
        ' back in Finally.
        Dim config As String = AppDomain.CurrentDomain.BaseDirectory & "ZALVINIA.config"
        Dim saved As String = IO.File.ReadAllText(config)
        Try
            Dim main As frmMain = OpenMain()
            For Each desc As String In {"Seating guide", "Refund rules"}
                WhenShown(Function(f) f.GetType().Name = "DialogForm", Sub(f)
                                                                         ' The editable combo box (DropDown style) takes the
                                                                         ' path; the drop-down-list combos are passed over.
                                                                         AllControls(f).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = config
                                                                         Press(f, "Open")
                                                                         If f.Visible Then f.Close()
                                                                     End Sub)
                ' The dialog handler and the description are set up before the click, because the
                ' dialogs open during it.
                Type("description", desc)
                main.MenuItem52.PerformClick()
                Pump()
            Next
            Assert.Equal("Seating guide", main.mnuSelfHelp.Text)
            Assert.True(main.mnuSelfHelp.Enabled)
            ' The first file goes to mnuSelfHelp, and the second is added to the Help menu at
            ' index 4.
            Assert.Equal("Refund rules", main.helpMenu.MenuItems(4).Text)
            Assert.Equal(2, MAXHelpFileID)
            LorleLin.Init()
            getSelfHelp()
            ' Reading back from the config shows that both entries were written to the file, each
            ' as description, then path.
            Assert.Equal({"Seating guide", config, "Refund rules", config}, {selfHelpArray(0, 0), selfHelpArray(0, 1), selfHelpArray(1, 0), selfHelpArray(1, 1)})
        Finally
            IO.File.WriteAllText(config, saved)
        End Try
    End Sub

    <Fact>
    Public Sub AboutShowsTheVersionAndTheUsersGuideOpensInTheViewer()
        Dim main As frmMain = OpenMain()
        Dim version As String = ""
        OnForm(Of FrmSplash)(Sub(f)
                                 version = f.RevLabel.Text
                                 f.JustLeave()
                             End Sub)
        main.MenuItem45.PerformClick()
        Assert.Equal("Version " & Application.ProductVersion, version)
        'the program's own version is a plain number, which the one-line label holds whole
        Assert.Equal("1.0.0", GetType(FrmSplash).Assembly.GetCustomAttributes(GetType(Reflection.AssemblyInformationalVersionAttribute), False).Cast(Of Reflection.AssemblyInformationalVersionAttribute)().Single().InformationalVersion)
        main.MenuItem48.PerformClick()
        ' The guide is opened by the desktop's opener, so the test can only see the viewer as a
        ' process.
        Assert.True(ViewerShowed(Application.StartupPath & "/Documents/ZALVINIA_Client.pdf"))
        Pump()
        ' Opening the guide shows no message.
        Assert.Empty(Shown)
    End Sub

    <Fact>
    Public Sub ExitAsksSaysGoodbyeSavesThePreferencesAndEnds()
        FreshData()
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        Dim said As String = IO.Path.GetTempFileName()
        ' Exit ends the process through End, so ExitChild runs in its own mono process; -method
        ' runs only that test.
        Dim start As New ProcessStartInfo("mono", "xunit.console.exe LorleLin.Tests.dll -noappdomain -method LorleLin.Tests.SessionTests.ExitChild") With {.WorkingDirectory = dir, .UseShellExecute = False, .RedirectStandardOutput = True}
        ' The variable tells the child where to write what it was shown, and lets ExitChild do
        ' nothing in a normal run.
        start.EnvironmentVariables("LORLELIN_EXIT_CHILD") = said
        Dim child As Process = Process.Start(start)
        ' Output is read in the background so the child cannot block on a full pipe.
        child.StandardOutput.ReadToEndAsync()
        ' A child still running after 60 seconds is killed.
        If Not child.WaitForExit(60000) Then child.Kill()
        Assert.Equal(0, child.ExitCode)
        Dim lines As String() = IO.File.ReadAllLines(said)
        Assert.Equal("Are You Sure?: Are You Sure You Want To EXIT ZALVINIA?", lines(0))
        ' The confirmation comes first and the goodbye last; a "still running" line would mean
        ' Close returned without ending the process.
        Assert.Equal("ZALVINIA is closing!: Goodbye!", lines.Last())
        ' This process never logs in, so the one logout record is the child's.
        Assert.Single(Logged("LogOut", "admin"))
        Assert.Equal("YES", Users("admin")("printMail"))
        IO.File.Delete(said)
    End Sub

    'The child process of the test above: it ends at `End`, so what it was shown is written when the process exits.
    <Fact>
    Public Sub ExitChild()
        Dim said As String = Environment.GetEnvironmentVariable("LORLELIN_EXIT_CHILD")
        ' Returns at once when run in the normal suite without the variable.
        If said Is Nothing Then Return
        ' End ends the process without returning to the test, so the messages are written from
        ' ProcessExit.
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() IO.File.WriteAllLines(said, Shown)
        OnForm(Of FrmSplash)(Sub(f) f.JustLeave())
        Global.LorleLin.My.MyProject.Forms.frmMain.Show()
        Pump()
        ' Messages from startup are cleared, so the file starts with the exit confirmation.
        Shown.Clear()
        LogIn(frmMain.Form)
        ' printMail is switched on, so the parent can see that Exit saved it.
        frmMain.Form.MenuItem7.PerformClick()
        Answer("EXIT", "Yes")
        frmMain.Form.Close()
        ' This line runs only if Close returns without ending the process, and it then becomes the
        ' file's last line.
        Shown.Add("still running")
    End Sub
End Class
