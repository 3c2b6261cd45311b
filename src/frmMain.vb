' Main MDI window: it checks the mapped drive at start-up, builds the Help and project menus from
' shared arrays and the Projects folder, and sends each menu choice to a dialog or child form.
' Mode flags such as doingXCHG, doingConvert, doGiftCard and fromMainMenu are set before a form
' opens, and some are reset after a modal form returns. Selecting a project reconnects the project
' database and enables the selling menus. Logging out or exiting writes the user's preferences
' back to ZALVINIA_Users. Exiting then closes every database connection and ends the process.
Imports System.Runtime.InteropServices
Imports System.Drawing.Color
Imports System.Data
Imports System.IO
Imports ebCrypt.ebBlockCipher
Imports ebCrypt


Public Class frmMain

    ''' <summary>
    ''' Shared handle to the running main window. It is assigned at the top of frmMain_Load and set
    ''' back to Nothing in CloseEmAll.
    ''' </summary>
    Public Shared Form As frmMain

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim i As Integer
        Dim mResult As System.Windows.Forms.DialogResult
        ' Answering No only cancels the close. Answering Yes closes the MDI children from the last
        ' index down, saves preferences, shuts the databases and ends the process with End.
        mResult = MsgBox("Are You Sure You Want To EXIT ZALVINIA?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Are You Sure?")
        If mResult = DialogResult.No Then
            e.Cancel = True '  /* keep form open */
            Return
        Else
            For i = Me.MdiChildren.Length - 1 To 0 Step -1
                Me.MdiChildren(i).Close()
            Next
        End If
        ' UserPrefs runs after the children are closed. It can also trigger the logout handler,
        ' which writes a LogOut transaction before the connections are closed in CloseEmAll.
        UserPrefs()
        CloseEmAll()
        Me.Dispose()
        End
    End Sub

    ''' <summary>
    ''' frmMain.Form is set first so other code can reach this window during start-up.
    ''' LorleLin.Init must run before driveMap is read.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        frmMain.Form = Me
        Me.Size = New System.Drawing.Size(1024, 753)

        thisProject = "NO OPEN PROJECT"
        FrmSplash.ShowDialog()
        LorleLin.Init()
        ' If the project database is missing under the mapped drive, start-up stops here.
        ' validOperations never runs, and the Help and project menus stay as designed.
        If Not System.IO.File.Exists(LorleLin.driveMap & "\MT_DBases\MT_Project.mdb") Then
            MsgBox("It appears that your Mapped Drive (Found in the ZALVINIA.config File) is either incorrect, no longer mapped (you may have to simply re-connect using File Explorer), or the networkis down!" & vbCrLf & vbCrLf _
             & "You should *not* continue until this is resolved", MsgBoxStyle.Critical, "This is a SEVERE Startup Problem!")
            Exit Sub
        End If
        Call getSelfHelp()
        mnuSelfHelp.Text = ""
        mnuSelfHelp.Enabled = False
        Dim xCntr As System.Int32
        Dim xCntr2 As System.Int32
        xCntr2 = 0
        Dim aMenuItem As MenuItem
        ' The first non-empty description goes into the designer item mnuSelfHelp. Each later one
        ' is inserted into helpMenu at position xCntr2 + 3. That offset of 3 is what
        ' mnuSelfHelp_Click subtracts to find the array slot, so item 4 opens selfHelpArray(1, 1).
        For xCntr = 0 To MAXHelpFileID - 1
            If selfHelpArray(xCntr, 0) <> "" Then
                If xCntr2 <> 0 Then

                    aMenuItem = New MenuItem
                    aMenuItem.Text = selfHelpArray(xCntr, 0)
                    AddHandler aMenuItem.Click, AddressOf mnuSelfHelp_Click
                    helpMenu.MenuItems.Add(xCntr2 + 3, aMenuItem)

                    xCntr2 = xCntr2 + 1
                Else
                    mnuSelfHelp.Text = selfHelpArray(0, 0)
                    mnuSelfHelp.Enabled = True
                    xCntr2 = xCntr2 + 1
                End If
            End If
        Next

        ' Nine help entries is the limit. The Add Help File item is disabled once MAXHelpFileID
        ' reaches 9, which matches the check in MenuItem52_Click.
        If MAXHelpFileID = 9 Then
            MenuItem52.Enabled = False
        End If

        Dim cntr As Integer
        Dim aryTest As String()
        Dim found As Integer
        aryTest = Directory.GetFiles(LorleLin.driveMap & "\Projects", "*.mdb")
        MAXMainMenuItems = 0

        mnuProjects.Text = ""
        ' With no .mdb files, UBound returns -1, so the loop does not run. mnuProjects keeps an
        ' empty caption and MAXMainMenuItems stays 0.
        For cntr = 0 To UBound(aryTest)
            ' Strips the folder and the 4-character extension. For example, "X:\Projects\Show.mdb"
            ' has its last backslash at index 11, so Substring(12) gives "Show.mdb", and dropping
            ' 4 characters leaves "Show".
            found = aryTest(cntr).Replace("/", "\").LastIndexOf("\")
            aryTest(cntr) = aryTest(cntr).Substring(found + 1)
            aryTest(cntr) = aryTest(cntr).Substring(0, aryTest(cntr).Length - 4)
            ' The first project names mnuProjects. Later ones are inserted into MenuItem1 at 8 +
            ' cntr, starting disabled. With three files, positions 9 and 10 are added and
            ' MAXMainMenuItems ends at 2. The other handlers then walk 8 + i for i = 1 to 3.
            If cntr = 0 Then
                mnuProjects.Text = aryTest(0)
                mnuProjects.Enabled = False
            Else
                aMenuItem = New MenuItem
                aMenuItem.Text = aryTest(cntr)
                AddHandler aMenuItem.Click, AddressOf mnuProjects_Click
                MenuItem1.MenuItems.Add(8 + cntr, aMenuItem)
                MenuItem1.MenuItems(8 + cntr).Enabled = False
            End If
            MAXMainMenuItems = cntr
        Next

        'test to see if the ENvelope  ticket exists in tickets!
        Dim Env2Check As String = "MT_DBases\Tickets.mdb"
        ' Stays -1 unless the template row named "Envelope Ticket" is found in TTemplateIDs.
        glbEnvTicketID = -1
        Dim myinfoset As New System.Data.DataSet
        myinfoset = theDBClass.getGlbDataset(Env2Check, "SELECT [anID] FROM [TTemplateIDs] WHERE [TicketTemplateName]='" & "Envelope Ticket" & "'")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the THE_TICKETs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End If
        ' Rows.Count is used as a Boolean here, so any non-zero count counts as found. Only the
        ' first row's anID is kept.
        If Not myinfoset Is Nothing AndAlso myinfoset.Tables(0).Rows.Count Then
            glbEnvTicketID = myinfoset.Tables(0).Rows(0)("anID")
            myinfoset.Clear()
            myinfoset.Dispose()
            myinfoset = Nothing
        Else
            MsgBox("The ENVELOPE TICKET template is missing!" & vbCrLf & vbCrLf & "Please notify the Administrator!", MsgBoxStyle.Critical, _
                        "A severe error has been detected")
            Exit Sub
        End If
        ' For IM_PELRADOR the golden-age item starts disabled. mnuProjects_Click re-reads the
        ' matching per-project setting later.
        If IM_PELRADOR Then
            aMnuGCode.Enabled = False
            aMnuGCode.Text = "Allow Golden Age Pass"
        End If
        doGiftCard = 0
        validOperations()
    End Sub

    ''' <summary>
    ''' Saves the user's window position, the three File toggles and the checked project. It writes
    ''' only when a ZALVINIA_Users row matches glbLoginName. Apostrophes are doubled so names are safe
    ''' inside the SQL literals.
    ''' </summary>
    Private Sub UserPrefs()
        Dim i As Integer
        ' With no login name, no database work is done. The logout check and the closing of child
        ' windows below still run.
        If glbLoginName <> "" Then
            Dim myinfoset As New System.Data.DataSet
            myinfoset = theDBClass.getDatasetSubset(0, "SELECT * FROM [ZALVINIA_Users] WHERE [userName]='" & Replace(glbLoginName, "'", "''") & "'", "")
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the THE_CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Exit Sub
            End If
            If Not myinfoset Is Nothing Then
                If myinfoset.Tables(0).Rows.Count Then
                    Dim aProjChecked As String
                    aProjChecked = ""
                    ' Takes the caption of the first checked project item in positions 9 to 9 +
                    ' MAXMainMenuItems. It stays empty when none is checked, and an empty
                    ' lastProject is then stored.
                    For i = 1 To MAXMainMenuItems + 1
                        If MenuItem1.MenuItems(8 + i).Checked Then
                            aProjChecked = MenuItem1.MenuItems(8 + i).Text

                            Exit For
                        End If
                    Next
                    ' Left and Top are the form's own screen position, written as numbers. The
                    ' three File toggles are stored as the strings YES or NO.
                    theDBClass.doCustomerExecute("UPDATE [ZALVINIA_Users] SET [screenLeft]=" & Left & ", [screenTop]=" & Top & ",[printReceipt]='" _
                     & IIf(MenuItem6.Checked, "YES", "NO") & "',[printMail]='" & IIf(MenuItem7.Checked, "YES", "NO") & "',[useMatrix]='" _
                     & IIf(MenuItem8.Checked, "YES", "NO") & "',[lastProject]='" & Replace(aProjChecked, "'", "''") & "' WHERE [userName]='" & Replace(glbLoginName, "'", "''") & "'")
                    myinfoset.Clear()
                    myinfoset.Dispose()
                    myinfoset = Nothing
                End If
            End If
        End If
        ' When the File menu's first item reads "LogOut!", a user is still logged in. The logout
        ' handler is called with Nothing arguments so the LogOut transaction is recorded.
        If MenuItem1.MenuItems(0).Text = "LogOut!" Then
            MenuItem2_Click(Nothing, Nothing)
        End If

        For i = 0 To Me.MdiChildren.Length - 1
            Me.MdiChildren(i).Close()
        Next

    End Sub

    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        Dim i As Integer
        Dim mResult As System.Windows.Forms.DialogResult
        ' Same exit sequence as frmMain_FormClosing. Here the No answer just returns, because
        ' there is no close event to cancel.
        mResult = MsgBox("Are You Sure You Want To EXIT ZALVINIA?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Are You Sure?")
        If mResult = DialogResult.No Then
            Exit Sub
        Else
            For i = Me.MdiChildren.Length - 1 To 0 Step -1
                Me.MdiChildren(i).Close()
            Next

        End If
        UserPrefs()
        CloseEmAll()
        Me.Dispose()
        End
    End Sub
    ''' <summary>
    ''' Form is cleared before the connections close. Each close has its own empty Try, so a failure
    ''' on one database does not stop the others from closing.
    ''' </summary>
    Public Sub CloseEmAll()
        Form = Nothing
        MessageBox.Show("Goodbye!", "ZALVINIA is closing!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Try
            theDBClass.CloseCustomerDB()
        Catch ex As Exception
        End Try
        Try
            theDBClass.CloseProjectDB()
        Catch ex As Exception
        End Try
        Try
            theDBClass.CloseGlbDB()
        Catch ex As Exception
        End Try
        Try
            theDBClass.CloseTransDB()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MenuItem45_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem45.Click
        FrmSplash.ShowDialog()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Dim i As Integer
        Dim aProjChecked As String
        aProjChecked = ""
        ' The caption doubles as the login state: "LogOut!" means a user is logged in, and
        ' anything else shows the login dialog.
        If MenuItem2.Text = "LogOut!" Then
            Dim myinfoset As New System.Data.DataSet
            myinfoset = theDBClass.getDatasetSubset(0, "SELECT * FROM [ZALVINIA_Users] WHERE [userName]='" & Replace(glbLoginName, "'", "''") & "'", "")
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the THE_CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Exit Sub
            End If
            If Not myinfoset Is Nothing Then
                ' The preferences update only runs if the user row exists. The windows are closed
                ' and the menus disabled either way.
                If myinfoset.Tables(0).Rows.Count Then
                    For i = 1 To MAXMainMenuItems + 1
                        If MenuItem1.MenuItems(8 + i).Checked Then
                            aProjChecked = MenuItem1.MenuItems(8 + i).Text
                            Exit For
                        End If
                    Next
                    theDBClass.doCustomerExecute("UPDATE [ZALVINIA_Users] SET [screenLeft]=" & Left & ", [screenTop]=" & Top & ",[printReceipt]='" _
                     & IIf(MenuItem6.Checked, "YES", "NO") & "',[printMail]='" & IIf(MenuItem7.Checked, "YES", "NO") & "',[useMatrix]='" _
                     & IIf(MenuItem8.Checked, "YES", "NO") & "',[lastProject]='" & Replace(aProjChecked, "'", "''") & "' WHERE [userName]='" & Replace(glbLoginName, "'", "''") & "'")
                    myinfoset.Clear()
                    myinfoset.Dispose()
                    myinfoset = Nothing
                End If
            End If
            ' After logout, every project item and the selling, report and account items are
            ' disabled. The caption switches to LogIn, so the next click opens frmLogin.
            For i = Me.MdiChildren.Length - 1 To 0 Step -1
                Me.MdiChildren(i).Close()
            Next
            MenuItem8.Enabled = False
            MenuItem4.Enabled = False
            MenuItem3.Enabled = False
            MenuItem13.Enabled = False
            MenuItem31.Enabled = False
            MenuItem32.Enabled = False
            MenuItem33.Enabled = False
            MenuItem4.Enabled = False
            MenuItem6.Enabled = False
            MenuItem7.Enabled = False
            MenuItem2.Text = "LogIn"
            MenuItem26.Enabled = False
            aMnuGCode.Enabled = False
            MenuItem20.Enabled = False
            Me.Text = "Ticket Selling Software"
            For i = 1 To MAXMainMenuItems + 1
                MenuItem1.MenuItems(8 + i).Enabled = False
            Next
            Dim aUsr As String
            ' LoginLevel 1 is recorded as ADMIN and 0 as USER. Any other value, such as 2, is
            ' recorded as RPT_ONLY.
            If LoginLevel = 1 Then
                aUsr = "ADMIN"
            ElseIf LoginLevel = 0 Then
                aUsr = "USER"
            Else
                aUsr = "RPT_ONLY"
            End If

            ' The timestamp uses a 12-hour clock with AM/PM, for example "03/14/24 02:05:09 PM".
            ' glbLoginName is cleared only after this insert, because the insert reads it.
            theDBClass.doTransaction("INSERT INTO [Transactions] ([Timestamp],[TransType], [LoginLevel], [LoginName] ) VALUES ('" _
             & Format(Now, "MM/dd/yy hh:mm:ss tt") & "', 'LogOut', '" & aUsr & "','" _
             & Replace(glbLoginName, "'", "''") & "');")
            glbLoginName = ""
        Else
            For i = 1 To MAXMainMenuItems + 1
                MenuItem1.MenuItems(8 + i).Checked = False
            Next
            frmLogin.ShowDialog()
        End If
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        frmPickProject.ShowDialog()
    End Sub
    ''' <summary>
    ''' When ignoreThis is set, the menu state and thisProject are left alone. The project database
    ''' is still reconnected using the current thisProject.
    ''' </summary>
    Public Sub mnuProjects_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProjects.Click
        Dim i As Integer
        Dim mResult As System.Windows.Forms.DialogResult
        Dim found As Integer
        If Not ignoreThis Then
            Dim aItem As System.Windows.Forms.MenuItem = CType(sender, System.Windows.Forms.MenuItem)
            ' found is the clicked item's position within MenuItem1, so it indexes the same
            ' collection that the check loop walks.
            found = aItem.Index
            ' Only switching to an unchecked project asks for confirmation. Clicking the current
            ' project closes its windows and reconnects without asking.
            If Not MenuItem1.MenuItems(found).Checked Then
                mResult = MsgBox("You are about to leave the current project... All windows will be automatically closed...OK?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Are You Sure?")
                If mResult <> DialogResult.Yes Then
                    Exit Sub
                End If
            End If
            For i = Me.MdiChildren.Length - 1 To 0 Step -1
                Me.MdiChildren(i).Close()
            Next
            For i = 1 To MAXMainMenuItems + 1
                MenuItem1.MenuItems(8 + i).Checked = False
            Next

            Me.Text = "Ticket Selling Software - " & MenuItem1.MenuItems(found).Text
            thisProject = MenuItem1.MenuItems(found).Text
            MenuItem1.MenuItems(found).Checked = True
        End If

        ' The old project connection is closed first, and any error from that close is ignored.
        ' Then "<project>.mdb" is opened, for example "Show.mdb" for thisProject "Show".
        Try
            theDBClass.CloseProjectDB()
        Catch ex As Exception
        End Try
        theDBClass.ProjectDBConnect(thisProject & ".mdb")

        MenuItem13.Enabled = True
        MenuItem14.Enabled = True
        MenuItem17.Enabled = True
        MenuItem31.Enabled = True
        MenuItem33.Enabled = True
        MenuItem32.Enabled = True
        MenuItem26.Enabled = True
        MenuItem20.Enabled = True
        MenuItem22.Enabled = True
        MenuItem23.Enabled = True
        'need really to be doing this all the time
        AllowGoldenAgePass = False
        If IM_PELRADOR Then

            Try
                If myAppSettingsCollection.Item("GCode_" & thisProject).Value = "Y" Then
                    AllowGoldenAgePass = True
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub
   
    ''' <summary>
    ''' The frmSell entries differ only in the mode flags, where -1 means on and 0 means off. All
    ''' zeros means a plain sale. MenuItem31 turns on reprint, MenuItem22 convert and MenuItem17
    ''' exchange.
    ''' </summary>
    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        doingCancel = 0
        doingXCHG = 0
        doingRePrint = 0
        doingConvert = 0
        frmSell.MdiParent = Me
        frmSell.Show()

    End Sub

    Private Sub MenuItem40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem40.Click
        ''new code.. need to put in the lastname if this thing is on some form!
        searchLastName = ""
        frmCustomerInfo.emptyStrings()
        doingRefund = 0
        Dim mFName As String
        ' Prefers the name on an open frmSell. If touching frmSell.form throws, it falls back to
        ' frmSellPKG. If that also throws, the customer list is cleared and the history button
        ' caption is reset.
        Try
            frmSell.form.BringToFront()
            searchLastName = frmSell.form.LNameText.Text
            mFName = frmSell.form.FNameText.Text
            If searchLastName = "" Then
                frmCustomerInfo.List1.Items.Clear()
            End If
        Catch ex As Exception
            Try
                frmSellPKG.Form.BringToFront()
                searchLastName = frmSellPKG.Form.LNameText.Text
                mFName = frmSellPKG.Form.FNameText.Text
            Catch ex2 As Exception
                frmCustomerInfo.List1.Items.Clear()
                frmCustomerInfo.HistoryButn.Text = "Sales History"
            End Try
        End Try
        doGiftCard = 0
        waitForMe = True
        fromMainMenu = True
        ' The load handler is called directly so the dialog is primed before ShowDialog.
        frmCustomerInfo.frmCustomerInfo_Load(sender, e)
        ' Stepping the index 0, 1, 0 changes it each time, so the list's change handling runs even
        ' when it was already 0.
        frmCustomerInfo.SearchList.SelectedIndex = 0
        frmCustomerInfo.SearchList.SelectedIndex = 1
        frmCustomerInfo.SearchList.SelectedIndex = 0
        frmCustomerInfo.SearchText.Text = searchLastName

        ' If both lookups failed, mFName is Nothing, which compares equal to "" here, so no row is
        ' preselected. Like matches, for example, "Smith, John" followed by anything.
        If mFName <> "" Then
            Dim i As Integer
            For i = 0 To frmCustomerInfo.List1.Items.Count - 1
                If frmCustomerInfo.List1.Items(i).ToString Like searchLastName & ", " & mFName & "*" Then
                    frmCustomerInfo.List1.SelectedIndex = i
                    Exit For
                End If
            Next
        End If

        frmCustomerInfo.ShowDialog()
        searchLastName = ""
        fromMainMenu = False
    End Sub

    Private Sub MenuItem42_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem42.Click
        ' fromMainMenu is set only while the modal dialog is open, so the dialog can tell it was
        ' started from this menu.
        fromMainMenu = True
        frmAddCustomer.ShowDialog()
        fromMainMenu = False

    End Sub

    Private Sub MenuItem27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem27.Click
        doingRefund = 0
        ' doGiftCard = 1 puts the customer dialog into gift-card mode. It and glbCustomerID are
        ' reset to 0 once the modal dialog closes.
        doGiftCard = 1
        frmCustomerInfo.SearchText.Text = ""
        frmCustomerInfo.List1.Items.Clear()
        frmCustomerInfo.HistoryButn.Text = "Sales History"
        frmCustomerInfo.emptyStrings()
        comingFrom = ""
        frmCustomerInfo.ShowDialog()
        doGiftCard = 0
        glbCustomerID = 0

    End Sub

    Private Sub MenuItem28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem28.Click
        Dim myGiftInfo As System.Data.DataSet
        ' Repeats until a card is found or Retry is declined. A cancelled InputBox returns an
        ' empty string, and that string is searched like any other number.
        Do
            Dim aGiftCardNumber As String
            aGiftCardNumber = InputBox("Please enter the Gift Card Number...", "Find the value remaining on a Gift Card", "", -1, -1)
            myGiftInfo = New System.Data.DataSet
            myGiftInfo = theDBClass.getDatasetSubset(0, "Select * from [GiftCardsTbl] Where [GiftCardID]= '" & Replace(aGiftCardNumber, "'", "''") & "'", "")
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the THE_CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Exit Sub
            End If
            If Not myGiftInfo Is Nothing AndAlso myGiftInfo.Tables(0).Rows.Count Then
                ' LastTransactionType 3 is treated as fully redeemed. The dataset is released here
                ' because this path returns before the cleanup after the loop.
                If myGiftInfo.Tables(0).Rows(0)("LastTransactionType") = 3 Then
                    MsgBox("This card has been completely redeemed...", MsgBoxStyle.Information, "Gift Card Amount")
                    myGiftInfo.Clear()
                    myGiftInfo.Dispose()
                    myGiftInfo = Nothing
                    Exit Sub
                Else
                    ' Format with "currency" uses the machine's regional currency format, for
                    ' example $12.50.
                    MsgBox("This card (" & aGiftCardNumber & ") has: " & Format(myGiftInfo.Tables(0).Rows(0)("GiftCardAmount"), "currency") & " remaining.", MsgBoxStyle.Information, "Gift Card Amount")
                    Exit Do
                End If
            Else
                Dim mResult As System.Windows.Forms.DialogResult
                mResult = MsgBox("I could not find this card number, please try again...", MsgBoxStyle.Information + MsgBoxStyle.RetryCancel, "Sorry")
                If mResult <> System.Windows.Forms.DialogResult.Retry Then
                    Exit Sub
                End If
            End If
        Loop
        myGiftInfo.Clear()
        myGiftInfo.Dispose()
        myGiftInfo = Nothing
        Exit Sub
    End Sub

  
    Private Sub MenuItem30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem30.Click
        frmRefundGiftCard.ShowDialog()
    End Sub

    Private Sub MenuItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem25.Click
        doGiftCard = 0
        frmMerchandise.ShowDialog()

    End Sub

    Private Sub MenuItem41_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem41.Click
        ' glbAddChg is 0 when billing and mailing addresses are the same, and 1 when they differ.
        ' frmAddChange reads it after this prompt.
        glbAddChg = 0
        Dim mResult As System.Windows.Forms.DialogResult
        mResult = MsgBox("Will the BILLING and MAILING addresses be the same?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Customer Address Change")
        If mResult = DialogResult.No Then
            glbAddChg = 1
        End If
        frmAddChange.ShowDialog()
        searchLastName = ""
    End Sub

    Private Sub MenuItem44_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem44.Click
        ' If the report window already exists, it is raised. If accessing it throws, a new MDI
        ' child is created instead.
        Try
            frmCustReport.form.BringToFront()
        Catch ex As Exception
            frmCustReport.MdiParent = Me
            frmCustReport.Show()
        End Try
    End Sub

    Private Sub MenuItem37_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem37.Click
        doGiftCard = 0
        frmAddCustomer.ShowDialog()
    End Sub


    Private Sub MenuItem38_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem38.Click
        frmLabels.ShowDialog()
    End Sub

    Private Sub MenuItem48_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem48.Click
        StartDoc(Application.StartupPath & "\Documents\ZALVINIA_Client.pdf")
    End Sub

    Private Sub MenuItem52_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem52.Click
        ' FileName is cleared first, so a cancelled dialog leaves it empty and the method returns
        ' before anything is saved.
        OpenFileDialog1.Title = "Add a new self-help file..."
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "*.* (all files)|*.*"
        OpenFileDialog1.InitialDirectory = Application.StartupPath
        OpenFileDialog1.ShowDialog()
        If OpenFileDialog1.FileName = "" Then
            Exit Sub
        End If
        Dim ADesc As String
        ADesc = InputBox("Please Enter a 'description' for the file: " & OpenFileDialog1.FileName, "Self Help File", "", -1, -1)
        If ADesc <> "" Then
            ' The & operator binds more loosely than +, so with MAXHelpFileID = 2 the keys are
            ' "Help_File_3" and "Help_Description_3". Config keys are 1-based, while the array
            ' slot below is 0-based (2).
            myConfigFile.appSettingsCollection.Update("Help_File_" & MAXHelpFileID + 1, OpenFileDialog1.FileName)
            myConfigFile.appSettingsCollection.Update("Help_Description_" & MAXHelpFileID + 1, ADesc)
            myConfigFile.appSettingsCollection.Save()
            selfHelpArray(MAXHelpFileID, 0) = ADesc
            selfHelpArray(MAXHelpFileID, 1) = OpenFileDialog1.FileName
            ' Mirrors the start-up layout: slot 0 uses the designer item mnuSelfHelp, and slot n
            ' is inserted at helpMenu position 3 + n.
            If MAXHelpFileID > 0 Then
                Dim aMenuItem As MenuItem
                aMenuItem = New MenuItem
                aMenuItem.Text = selfHelpArray(MAXHelpFileID, 0)
                AddHandler aMenuItem.Click, AddressOf mnuSelfHelp_Click
                helpMenu.MenuItems.Add(3 + MAXHelpFileID, aMenuItem)
            Else
                mnuSelfHelp.Text = selfHelpArray(0, 0)
                mnuSelfHelp.Enabled = True
            End If

            MAXHelpFileID = MAXHelpFileID + 1
            If MAXHelpFileID = 9 Then
                MenuItem52.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps the clicked item back to its array slot by subtracting 3 from its helpMenu position.
    ''' mnuSelfHelp is forced to 3 so it opens slot 0.
    ''' </summary>
    Public Sub mnuSelfHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelfHelp.Click
        Dim aItem As System.Windows.Forms.MenuItem = CType(sender, System.Windows.Forms.MenuItem)
        Dim found As Integer
        found = aItem.Index
        If aItem Is mnuSelfHelp Then
            found = 3
        End If
        StartDoc(selfHelpArray(found - 3, 1))
    End Sub

    Private Sub MenuItem34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem34.Click
        ' Puts the customer dialog into refund mode, with the sales history button shown, Panel2
        ' hidden and CompChk enabled. The search and list are cleared before it opens.
        doingRefund = -1
        frmCustomerInfo.HistoryButn.Visible = True
        frmCustomerInfo.Panel2.Visible = False
        doingRefund = -1
        frmCustomerInfo.CompChk.Enabled = True
        frmCustomerInfo.CompChk.Visible = True
        doGiftCard = 0
        frmCustomerInfo.SearchText.Text = ""
        frmCustomerInfo.List1.Items.Clear()
        frmCustomerInfo.emptyStrings()
        fromMainMenu = True
        frmCustomerInfo.ShowDialog()
        fromMainMenu = False
    End Sub

    Private Sub MenuItem35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem35.Click
        ' Sets the shared glbCustomerID to -1 before the fast-sale refund dialog opens.
        glbCustomerID = -1
        frmRefundFastSale.ShowDialog()
    End Sub

    Private Sub MenuItem32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem32.Click
        fromMainMenu = True
        ' Opens the report as a non-modal MDI child. Because Show returns at once, fromMainMenu is
        ' True only during the Show call itself.
        frmReport.MdiParent = Me
        frmReport.Show()
        fromMainMenu = False

    End Sub

    Private Sub MenuItem31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem31.Click
        doingCancel = 0
        doingXCHG = 0
        doingRePrint = -1
        doingConvert = 0
        frmSell.MdiParent = Me
        frmSell.Show()
    End Sub

    Private Sub MenuItem22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem22.Click

        doingCancel = 0
        doingXCHG = 0
        doingRePrint = 0
        doingConvert = -1
        frmSell.MdiParent = Me
        frmSell.Show()
    End Sub


    Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
        doingCancel = 0
        doingXCHG = -1
        doingRePrint = 0
        doingConvert = 0
        frmSell.MdiParent = Me
        frmSell.Show()
    End Sub

    ''' <summary>
    ''' The package entries set only the cancel, exchange and convert flags. They leave doingRePrint
    ''' at whatever value it last had. isOTFPKG is False for a normal package sale.
    ''' </summary>
    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        doingCancel = 0
        doingXCHG = 0
        doingConvert = 0
        isOTFPKG = False
        frmSellPKG.MdiParent = Me
        frmSellPKG.Show()
    End Sub
    Private Sub MenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
        doingCancel = 0
        doingXCHG = -1
        doingConvert = 0
        isOTFPKG = False
        frmSellPKG.MdiParent = Me
        frmSellPKG.Show()
    End Sub

    Private Sub MenuItem23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem23.Click

        doingCancel = 0
        doingXCHG = 0
        doingConvert = -1
        isOTFPKG = False
        frmSellPKG.MdiParent = Me
        frmSellPKG.Show()
    End Sub

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        ' isOTFPKG is set before the dialog opens. The package sale form is opened only if it is
        ' still True when frmOTFPKG closes.
        isOTFPKG = True
        doingConvert = 0
        doingCancel = 0
        doingXCHG = 0
        doingRePrint = 0
        frmOTFPKG.ShowDialog()
        If isOTFPKG Then
            frmSellPKG.MdiParent = Me
            frmSellPKG.Show()
        End If
    End Sub

    ''' <summary>
    ''' MenuItem6, 7 and 8 are plain check toggles. UserPrefs stores them as printReceipt, printMail
    ''' and useMatrix.
    ''' </summary>
    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        If MenuItem8.Checked Then
            MenuItem8.Checked = False
        Else
            MenuItem8.Checked = True
        End If

    End Sub

    

    Private Sub aMnuGCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles aMnuGCode.Click
        ' The item only acts for IM_PELRADOR. For everyone else the click does nothing.
        If IM_PELRADOR Then
            frmAllowGPass.ShowDialog()
        End If
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        If MenuItem7.Checked Then
            MenuItem7.Checked = False
        Else
            MenuItem7.Checked = True
        End If
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        ' Preferences are saved first, and that step logs out any current user. All project items
        ' are then unchecked before the login dialog opens.
        UserPrefs()
        Dim i As Integer
        For i = 1 To MAXMainMenuItems + 1
            MenuItem1.MenuItems(8 + i).Checked = False
        Next
        frmLogin.ShowDialog()
    End Sub

    Private Sub MenuItem20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem20.Click
        frmMyPassword.ShowDialog()

    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        If MenuItem6.Checked Then
            MenuItem6.Checked = False
        Else
            MenuItem6.Checked = True
        End If

    End Sub
End Class
