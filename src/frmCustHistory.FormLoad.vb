' Shows a customer's sales history or, when doingRefund is set, a refund panel for the same
' customer. On load it sets the UI culture, fills captions from resources, copies the customer
' fields from frmCustomerInfo.form and builds a masked card number from a "card|expiry" string,
' then fills the list through loadList. The sort option buttons reload that list with an index
' from 1 to 5. The print button cuts fields out of the selected List1 row and the HList row at the
' same index and hands them to frmReportTrans.
Imports System.Globalization
Partial Public Class frmCustHistory
    Inherits System.Windows.Forms.Form

    Private Sub EXITButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EXITButn.Click
        ' Disposing the form closes it.
        Me.Dispose()
    End Sub

    Private Sub frmCustHistory_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The culture is set before the resource lookups below so that My.Resources returns
        ' strings in that language.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(useLanguage)

        GOButn.Text = My.Resources.myControls.ok
        EXITButn.Text = My.Resources.myControls.EXIT1
        Button1.Text = My.Resources.myControls.Print_Transaction_History

        Me.Text = My.Resources.myLabels.frm_Customer_Sales_History
        Label1.Text = My.Resources.myLabels.This_Customer
        Label2.Text = My.Resources.myLabels.last
        Label3.Text = My.Resources.myLabels.first
        Label8.Text = My.Resources.myLabels.Card_Number
        Label9.Text = My.Resources.myLabels.Expires
        Label10.Text = My.Resources.myLabels.email

        RBSelect.Text = My.Resources.myLabels.Simple_Select
        RBSelect1.Text = My.Resources.myLabels.Extended_Select
        completeHistChk.Text = My.Resources.myLabels.Show_Complete_History

        ReFrame.Text = My.Resources.myLabels.Select_seats_to_be_refunded
        Label13.Text = My.Resources.myLabels.Apply_This_Amount
        Label15.Text = My.Resources.myLabels.Add_any_additional_amount_here
        Label17.Text = My.Resources.myLabels.Refund_As

        RadioButton3.Text = My.Resources.myLabels.Cash
        RadioButton1.Text = My.Resources.myLabels.Credit
        RadioButton2.Text = My.Resources.myLabels.Check

        If Not doingRefund Then
            ReFrame.Visible = False
            ' Replaces the localized title set above with fixed text that depends on the mode.
            Me.Text = "Customer Sales History"
            SortByOpt5.Visible = False

        Else
            ReFrame.Visible = True
            Me.Text = "Customer Refund"

        End If

        Infotext0.Text = frmCustomerInfo.form.InfoText0.Text
        Infotext1.Text = frmCustomerInfo.form.InfoText1.Text
        Infotext2.Text = frmCustomerInfo.form.InfoText2.Text
        Infotext3.Text = frmCustomerInfo.form.InfoText3.Text
        Infotext4.Text = frmCustomerInfo.form.InfoText4.Text
        Infotext5.Text = frmCustomerInfo.form.InfoText5.Text
        Infotext6.Text = frmCustomerInfo.form.InfoText6.Text


        Dim incomingCardExp As String = frmCustomerInfo.form.HCardNum.Text
        Dim theCard As String
        ' The hidden field must contain a "|", or tempRes(1) throws; the part before it is the
        ' card and the part after it is the expiry.
        Dim tempRes() As String = incomingCardExp.Split(CChar("|"))
        CardNumText.Text = ""
        HCardNumText.Text = ""
        ExpText.Text = ""
        ' The card is shown only when an expiry is present.
        If tempRes(1) <> "" Then
            theCard = tempRes(0)
            ExpText.Text = tempRes(1)

            ' now seperate last 4 digits
            If theCard <> "" Then
                HCardNumText.Text = theCard
                ' Takes 4 characters at a time, or whatever is left when fewer remain. So 16 digits
                ' split 4-4-4-4 and 15 digits split 4-4-4-3.
                While theCard <> ""
                    ' Only LoginLevel 1 sees real digit groups; every other level gets "XXXX" for
                    ' each group.
                    If LoginLevel = 1 Then
                        CardNumText.Text += theCard.Substring(0, Math.Min(4, theCard.Length)) + "-"
                    Else
                        CardNumText.Text += "XXXX-"
                    End If
                    theCard = theCard.Substring(Math.Min(4, theCard.Length))
                End While
                ' Drops the trailing "-" left by the loop.
                CardNumText.Text = CardNumText.Text.Substring(0, CardNumText.Text.Length - 1)
                ' The first character can only be "3" when digits are shown, so masked numbers
                ' always take the last-4 branch. For example, a 15-digit card at level 1 gives
                ' "3782-8224-6310-005" and keeps its real last 3 digits, while any masked card
                ' gives "XXXX-XXXX-XXXX-XXXX" and then gets its last 4 real digits.
                If CardNumText.Text.Substring(0, 1) = "3" Then
                    CardNumText.Text = CardNumText.Text.Substring(0, CardNumText.Text.Length - 3) + tempRes(0).ToString.Substring(tempRes(0).ToString.Length - 3)
                Else
                    CardNumText.Text = CardNumText.Text.Substring(0, CardNumText.Text.Length - 4) + tempRes(0).ToString.Substring(tempRes(0).ToString.Length - 4)
                End If

            End If ' endif<> ""
        End If ' endif<> ""
        ' Sort index 1 matches the first sort option.
        loadList(1)
        ' Credit is the default refund method.
        RadioButton1.Checked = True
        Label6.Text = STATEStr
        Label7.Text = ZIPPOSTALStr

    End Sub

    ''' <summary>
    ''' One handler serves all five options and maps SortByOpt0 through SortByOpt4 to loadList 1
    ''' through 5.
    ''' </summary>
    Private Sub SortByOpt0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    SortByOpt4.CheckedChanged, SortByOpt3.CheckedChanged, SortByOpt2.CheckedChanged, SortByOpt1.CheckedChanged, _
    SortByOpt0.CheckedChanged
        If SortByOpt0.Checked Then
            loadList(1)
        ElseIf SortByOpt1.Checked Then
            loadList(2)
        ElseIf SortByOpt2.Checked Then
            loadList(3)
        ElseIf SortByOpt3.Checked Then
            loadList(4)
        ElseIf SortByOpt4.Checked Then
            loadList(5)
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim reportForm As New frmReportTrans()
        ' With no selection, the report gets empty filters.
        If List1.SelectedItems.Count = 0 Then
            reportForm.thePerfDT = ""
            reportForm.theSeat = ""
            reportForm.theShowName = ""
        ElseIf List1.Items(List1.SelectedIndex).ToString.IndexOf("Merch") = -1 Then
            ' The seat sits at fixed columns 34 to 48. For "A12 ($25.00)", "($" is at index 4, and
            ' cutting one character before it leaves "A12".
            reportForm.theSeat = (List1.Items(List1.SelectedIndex).ToString).Substring(34, 15).Trim
            reportForm.theSeat = reportForm.theSeat.Substring(0, reportForm.theSeat.IndexOf("($") - 1)


            ' HList is read at List1's index. Its first "|" field loses three leading characters
            ' and everything from its last "_" to give the show name.
            Dim tempRes1() As String = HList.Items(List1.SelectedIndex).ToString.Split(CChar("|"))
            Dim tempRes4 As String = tempRes1(0)
            Dim tempRes5 As String = tempRes4.Substring(3)
            reportForm.theShowName = tempRes5.Substring(0, tempRes5.LastIndexOf("_"))

            ' The performance date and time sit at fixed columns 76 to 101 of the row.
            reportForm.thePerfDT = (List1.Items(List1.SelectedIndex).ToString).Substring(76, 26).Trim
        End If
        reportForm.ShowDialog()
    End Sub

End Class
