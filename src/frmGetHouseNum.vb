' Collects a house number and zip code, checks them, and returns them through the shared
' glbHouseNumber and glbZipCode values before disposing the form. Cancel sets both to empty
' strings, so a caller can tell a cancelled entry from a confirmed one. Enter moves from the house
' field to the zip field, then runs the OK check.
Imports System.Globalization
Imports System.Threading

Public Class frmGetHouseNum

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        glbHouseNumber = ""
        glbZipCode = ""
        Me.Dispose()

    End Sub

    Private Sub ExitButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButn.Click

        ' Val reads leading digits, so "0" or "00" gives 0 and is refused, while "12" passes.
        If (HouseNumText.Text = "") Or Val(HouseNumText.Text) = 0 Then
            MsgBox("Please enter a non-zero, numeric house number...", vbInformation, "Sorry")
            HouseNumText.Focus()
            Exit Sub
        End If
        ' A zip such as "12345-6789" passes because Val stops at the hyphen and returns 12345, but
        ' a lone "-" gives 0 and is refused.
        If (ZipCodeText.Text = "") Or Val(ZipCodeText.Text) = 0 Then
            MsgBox("Please enter a non-zero, numeric zip code...", vbInformation, "Sorry")
            ZipCodeText.Focus()
            Exit Sub
        End If
        glbHouseNumber = HouseNumText.Text
        glbZipCode = ZipCodeText.Text
        Me.Dispose()
    End Sub

    Private Sub HouseNumText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles HouseNumText.KeyPress

        If e.KeyChar() = ChrW(Keys.Enter) Then 'catches the Enter key..
            e.Handled = True
            ZipCodeText.Focus()
            Exit Sub
        End If

        ' Only digits and control characters such as Backspace get through, and any other key is
        ' swallowed.
        If Not IsNumeric(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub ZipCodeText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ZipCodeText.KeyPress

        If e.KeyChar() = ChrW(Keys.Enter) Then 'catches the Enter key..
            e.Handled = True
            ' Runs the OK button's checks, so Enter either reports the first bad field or stores
            ' both values and closes the form.
            ExitButn_Click(sender, e)
            Exit Sub
        End If

        If Not IsNumeric(e.KeyChar) And Not Char.IsControl(e.KeyChar) And e.KeyChar.ToString <> "-" Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub frmGetHouseNum_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The culture is set before the resource lookups below so that they return text in the
        ' chosen language.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(useLanguage)

        Button3.Text = My.Resources.myControls.cancel
        ExitButn.Text = My.Resources.myControls.ok

        Me.Text = My.Resources.myLabels.frm_FAST_SALE_Requires
        Label9.Text = My.Resources.myLabels.Fast_sale_Requires
        Label5.Text = My.Resources.myLabels.House_Number
        Label7.Text = My.Resources.myLabels.Zip_Code
        Label8.Text = My.Resources.myLabels.House_Number_Examples
        Label10.Text = My.Resources.myLabels.Customer_lives_at1
        Label11.Text = My.Resources.myLabels.Customer_lives_at2

    End Sub

End Class
