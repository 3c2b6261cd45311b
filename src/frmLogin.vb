Public Class frmLogin

    Private Sub AdminName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AdminName.KeyPress
        If e.KeyChar = ChrW(Keys.Return) Then
            AdminPWord.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub AdminPWord_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AdminPWord.KeyPress
        If e.KeyChar = ChrW(Keys.Return) Then
            e.Handled = True
            ' Pressing Enter here submits, as OK does.
            OKButn_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Logs the user in: the LogIn row, the menus MenuItem2_Click disables at LogOut (plus Mailing
    ''' List and Customer Info), and the preferences UserPrefs saved. A wrong name or password
    ''' leaves the dialog open and the user logged out.
    ''' </summary>
    Private Sub OKButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButn.Click
        Dim mList() As String
        Dim i As Integer
        Dim aUsr As String = "RPT_ONLY"

        If theDBClass.decodePassword(AdminName.Text, AdminPWord.Text, LoginLevel, mList) = False Then
            MsgBox(My.Resources.myMessages.PassErr, MsgBoxStyle.Exclamation, "Sorry")
            AdminPWord.Focus()
            Exit Sub
        End If
        glbLoginName = AdminName.Text
        If LoginLevel = 1 Then aUsr = "ADMIN"
        If LoginLevel = 0 Then aUsr = "USER"
        Dim logCmd As New OleDb.OleDbCommand("INSERT INTO [Transactions] ([Timestamp],[TransType], [LoginLevel], [LoginName] ) VALUES (?, 'LogIn', ?, ?);", theDBClass.TransDBConn)
        logCmd.Parameters.AddWithValue("@Timestamp", Format(Now, "MM/dd/yy hh:mm:ss tt"))
        logCmd.Parameters.AddWithValue("@LoginLevel", aUsr)
        logCmd.Parameters.AddWithValue("@LoginName", glbLoginName)
        logCmd.ExecuteNonQuery()

        With frmMain.Form
            .MenuItem2.Text = "LogOut!"
            .MenuItem3.Enabled = True
            .MenuItem4.Enabled = True
            .MenuItem6.Enabled = True
            .MenuItem7.Enabled = True
            .MenuItem8.Enabled = True
            .MenuItem20.Enabled = True
            .aMnuGCode.Enabled = True
            .MenuItem36.Enabled = True
            .MenuItem39.Enabled = True
            ' mList holds screenLeft, screenTop, printReceipt, printMail, useMatrix and
            ' lastProject, as UserPrefs wrote them.
            .Left = Val(mList(0))
            .Top = Val(mList(1))
            .MenuItem6.Checked = (mList(2) = "YES")
            .MenuItem7.Checked = (mList(3) = "YES")
            .MenuItem8.Checked = (mList(4) = "YES")
            For i = 1 To MAXMainMenuItems + 1
                .MenuItem1.MenuItems(8 + i).Enabled = True
            Next
            ' The last project is checked and named first, because mnuProjects_Click with
            ' ignoreThis set only reconnects thisProject and enables the project menus.
            For i = 1 To MAXMainMenuItems + 1
                If mList(5) <> "" And .MenuItem1.MenuItems(8 + i).Text = mList(5) Then
                    thisProject = mList(5)
                    .MenuItem1.MenuItems(8 + i).Checked = True
                    .Text = "Ticket Selling Software - " & thisProject
                    ignoreThis = True
                    .mnuProjects_Click(Nothing, Nothing)
                    ignoreThis = False
                    Exit For
                End If
            Next
        End With
        Me.Dispose()
    End Sub

    Private Sub CancelButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButn.Click
        Me.Dispose()
    End Sub

    Private Sub frmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set the culture before the resource lookups below, or the captions load in the default
        ' language.
        Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(useLanguage)
        Me.Text = My.Resources.myLabels.frm_login
        Label2.Text = My.Resources.myLabels.Administrator_Name
        Label3.Text = My.Resources.myLabels.password
        OKButn.Text = My.Resources.myControls.ok
        CancelButn.Text = My.Resources.myControls.cancel
    End Sub
End Class
