''' <summary>
''' Checks a name and password with theDBClass.decodePassword and reports the result in the shared
''' gAdminPword: "OK" for LoginLevel 1, "USER" for any other level, and empty on failure or cancel.
''' Pressing Enter in the name box moves focus to the password box, and Enter there runs the same
''' check as ExitButn.
''' </summary>
Public Class frmPassword

    Private Sub AdminName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AdminName.KeyPress

        If e.KeyChar = ChrW(Keys.Return) Then
            AdminPWord.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub ExitButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButn.Click

        Dim mList() As String
        ' This is set before the check, so it stays "OK" only when the check succeeds with
        ' LoginLevel 1.
        gAdminPword = "OK"

        If theDBClass.decodePassword(AdminName.Text, AdminPWord.Text, LoginLevel, mList) = False Then
            gAdminPword = ""
        Else
            'Ok; but what type?
            If LoginLevel <> 1 Then gAdminPword = "USER"
        End If
        Me.Dispose()
    End Sub

    Private Sub CancelButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButn.Click
        gAdminPword = ""
        Me.Dispose()
    End Sub

    Private Sub AdminPWord_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AdminPWord.KeyPress

        If e.KeyChar = ChrW(Keys.Return) Then
            e.Handled = True
            ' The key event args are passed on as EventArgs.
            ExitButn_Click(sender, e)
        End If
    End Sub

    Private Sub frmPassword_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The culture is set first so that the captions below come from the useLanguage resources.
        Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(useLanguage)
        ExitButn.Text = My.Resources.myControls.EXIT1
        CancelButn.Text = My.Resources.myControls.cancel

    End Sub
End Class
