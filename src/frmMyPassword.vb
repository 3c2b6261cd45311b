Imports System.Windows.Forms.Form
Imports System.threading
Imports System.Globalization
Imports System.Windows.forms

''' <summary>
''' Lets the logged-on user change their password. Enter in the current-password box moves focus to
''' the new one, and Enter there moves it to the confirmation box. The exit button checks that the
''' two new entries match and that theDBClass accepts the current password, then runs an UPDATE
''' against ZALVINIA_USERS and closes. Cancel closes without writing anything. Load sets the UI
''' culture from useLanguage before it fills in the captions.
''' </summary>
Public Class frmMyPassword
    Private Sub Old_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles oldPWord.KeyPress
        ' Handled stops the Enter keypress from being processed further once focus has moved on.
        If e.KeyChar = Chr(Keys.Enter) Then

            newPWord.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub ExitButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButn.Click
        ' This match check runs before any database call, so a mistyped confirmation never reaches
        ' theDBClass.
        If newPWord.Text <> newPWordAgain.Text Then
            MsgBox("The new passwords do not match.", MsgBoxStyle.Exclamation, "sorry")
            newPWordAgain.Focus()
            Exit Sub
        End If
        If Not theDBClass.decodePassword(glbLoginName, oldPWord.Text, 0, Nothing) Then
            MsgBox(My.Resources.myMessages.PassErr, MsgBoxStyle.Exclamation, "sorry")
            oldPWord.Focus()
            Exit Sub
        End If
        ' The WHERE clause also requires the typed old password, so the row changes only if the
        ' stored value equals it. Single quotes are doubled so each value stays inside its quoted
        ' literal.
        theDBClass.doCustomerExecute("UPDATE ZALVINIA_USERS SET [password]='" & Replace(newPWord.Text, "'", "''") & "' WHERE [userName]='" & Replace(glbLoginName, "'", "''") & "' and [password]='" & Replace(oldPWord.Text, "'", "''") & "'")
        ' An empty DBErrorString is treated as success. The form is disposed either way, so a
        ' failed update still closes it after the message.
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error updating the password: " & theDBClass.DBErrorString, MsgBoxStyle.Critical, "sorry")
        End If
        Me.Dispose()
    End Sub

    Private Sub CancelButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButn.Click
        Me.Dispose()
    End Sub

    Private Sub newPWord_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles newPWord.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
            newPWordAgain.Focus()

        End If
    End Sub

    Private Sub frmMyPassword_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This must come first, because My.Resources looks up each string by the current UI
        ' culture.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(useLanguage)

        ExitButn.Text = My.Resources.myControls.EXIT1
        CancelButn.Text = My.Resources.myControls.cancel

        Me.Text = My.Resources.myLabels.frm_Change_my_Password
        Label1.Text = My.Resources.myLabels.This_action_allows_the_logged_on_user
        Label2.Text = My.Resources.myLabels.Current_Password
        Label3.Text = My.Resources.myLabels.New_Password
        Label4.Text = My.Resources.myLabels.New_Password_Again

    End Sub
End Class
