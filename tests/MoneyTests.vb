'Merchandise and gift cards: sell, create, check, reduce and cancel.
Public Class MoneyTests
    <Fact>
    Public Sub CurrentBalanceShowsWhatIsLeftAndRetriesAnUnknownCard()
        Dim main As frmMain = OpenProject()
        ' The unknown number comes first. Answering Retry to the not-found message makes the
        ' prompt ask again, and the queued 1001 then produces the balance message.
        Type("Gift Card Number", "9999")
        Answer("could not find this card", "Retry")
        Type("Gift Card Number", "1001")
        main.MenuItem28.PerformClick()
        Assert.Contains("Gift Card Amount: This card (1001) has: $25.00 remaining.", Shown)
    End Sub

    <Fact>
    Public Sub ReduceAsAUserNeedsTheAdminPassword()
        ' The test logs in as a non-admin user instead of calling OpenProject, so a reduction has
        ' to pass the admin password prompt.
        Dim main As frmMain = OpenMain()
        LogIn(main, "user", "user")
        UseDialog(Of frmRefundGiftCard)(
            Sub(f)
                f.GCardNumTxt.Text = "1001"
                f.Button1.PerformClick()
                f.Reductiontext.Text = "10"
                ' The first prompt gets the user's own credentials, so the first GO is refused
                ' with the not-ADMIN message. The second GO gets admin credentials plus the queued
                ' Yes to the apply-back question.
                AdminPassword("user", "user")
                ClickIdle(f.GOButn)
                AdminPassword("admin", "admin")
                Answer("APPLY BACK TO THIS GIFT CARD: $10.00", "Yes")
                ClickIdle(f.GOButn)
                ClickIdle(f.EXITButn)
            End Sub)
        ' Everything above is only queued. It runs once this click shows the dialog, and OpenMenu
        ' rethrows any exception the act raised.
        OpenMenu(main.MenuItem30)
        Assert.Contains("Sorry: This entry was not found to be an 'ADMIN' Level user...", Shown)
        Assert.Contains("Thanks: The GIFT CARD operation is complete.", Shown)
        Dim card As DataRow = DbRows(0, "SELECT * FROM [GiftCardsTbl] WHERE [GiftCardID]='1001'")(0)
        ' Card 1001 holds $25.00 (see the balance message), and the reduction of 10 leaves 15.
        Assert.Equal(15D, card("GiftCardAmount"))
        Assert.Equal(4, CInt(card("LastTransactionType")))
        ' Ordering by PurchCategory puts the existing sale row before the new refund row with
        ' category 56.
        Dim fin As DataRowCollection = DbRows(0, "SELECT * FROM [GCFinancials] WHERE [GiftCardID]='1001' ORDER BY [PurchCategory]")
        Assert.Equal("SOLD/REFUND", fin(0)("TransactionType"))
        Assert.Equal("REFUND", fin(1)("TransactionType"))
        Assert.Equal(56, CInt(fin(1)("PurchCategory")))
        Assert.Equal(10D, fin(1)("AmountThisSeat"))
        Assert.Equal(1L, CLng(fin(1)("CustomerID")))
        ' The log row carries the logged-in name `user`, even though admin credentials authorised
        ' the reduction.
        Assert.Equal(1, DbRows(2, "SELECT * FROM [Transactions] WHERE [TransType]='REFUND' AND [Amount]='10' AND [LoginName]='user'").Count)
    End Sub

    <Fact>
    Public Sub ReducingACardToNothingMarksItRedeemed()
        Dim main As frmMain = OpenProject()
        UseDialog(Of frmRefundGiftCard)(
            Sub(f)
                f.GCardNumTxt.Text = "1001"
                f.Button1.PerformClick()
                f.GCardNumTxt.Text = "1002"
                ' 11 is refused as more than the balance, and 10 is then accepted. Card 1002 holds
                ' exactly 10 (compare the 10 still on it in the tender test), so it is reduced to
                ' nothing.
                f.Reductiontext.Text = "11"
                ClickIdle(f.GOButn)
                f.Reductiontext.Text = "10"
                ClickIdle(f.GOButn)
                ClickIdle(f.EXITButn)
            End Sub)
        OpenMenu(main.MenuItem30)
        Assert.Contains("Sorry: The card Reduction Amount is greater than the card's current balance...", Shown)
        ' A full reduction leaves LastTransactionType 3, where the partial one above left 4.
        Assert.Equal(3, CInt(DbRows(0, "SELECT * FROM [GiftCardsTbl] WHERE [GiftCardID]='1002'")(0)("LastTransactionType")))
        Type("Gift Card Number", "1002")
        main.MenuItem28.PerformClick()
        Assert.Contains("Gift Card Amount: This card has been completely redeemed...", Shown)
    End Sub

    <Fact>
    Public Sub CancelDeletesTheCardAndLogsIt()
        Dim main As frmMain = OpenProject()
        UseDialog(Of frmRefundGiftCard)(
            Sub(f)
                f.GCardNumTxt.Text = "1002"
                ' The confirmation is queued before Cancel is clicked. Answering OK lets the
                ' deletion go ahead.
                Answer("Cancel Gift Card: 1002 ?", "OK")
                ClickIdle(f.CancelButn)
                ClickIdle(f.EXITButn)
            End Sub)
        OpenMenu(main.MenuItem30)
        Assert.Equal(0, DbRows(0, "SELECT * FROM [GiftCardsTbl] WHERE [GiftCardID]='1002'").Count)
        Dim fin As DataRow = DbRows(0, "SELECT * FROM [GCFinancials] WHERE [GiftCardID]='1002' AND [TransactionType]='CANCEL'")(0)
        ' The card row is gone, but its CANCEL record stays in GCFinancials with category 59.
        Assert.Equal(59, CInt(fin("PurchCategory")))
    End Sub

    <Fact>
    Public Sub MerchandiseSaleWithABuyerAndAGiftCardPrintsAReceipt()
        Dim main As frmMain = OpenProject()
        ' Taken before the sale, so PdfText is given a time from before the receipt was produced.
        Dim since As Date = Now
        UseDialog(Of frmMerchandise)(
            Sub(f)
                ' Registered before btnFindCust so the customer search opened by that button is
                ' answered with SMITH.
                OnForm(Of frmCustomerInfo)(
                    Sub(c)
                        c.SearchText.Text = "SMITH"
                        c.OKButn.PerformClick()
                    End Sub)
                ClickIdle(f.btnFindCust)
                f.ChargeDesc.Text = "T-SHIRT"
                f.CreditAmttext.Text = "30"
                f.CashAmttext.Text = "25"
                f.GCAmtText.Text = "5"
                ' Worked example: the 30 due is met by 25 cash plus 5 from card 1002. The card
                ' held 10, so 5 remains, as asserted below.
                f.GCCardNumText.Text = "1002"
                Answer("Print Receipt?", "Yes")
                ClickIdle(f.AcceptButn)
            End Sub)
        OpenMenu(main.MenuItem25)
        Assert.Contains("OK!: Merchandise Sale Complete!", Shown)
        Dim sale As DataRow = DbRows(1, "SELECT * FROM [Financials] WHERE [TransactionType]='MERCH'")(0)
        Assert.Equal("SMITH, JOHN purchased T-SHIRT", sale("Memo"))
        ' TotalForSale has three |-separated parts. The 5 paid by gift card appears in none of
        ' them, and the third part is the credit card share (10|0|20 in the next test).
        Assert.Equal("25|0|0", sale("TotalForSale"))
        Assert.Equal(30D, sale("TotalAmtThisSale"))
        ' The buyer's name goes only into Memo; CustomerID stays 0.
        Assert.Equal(0L, CLng(sale("CustomerID")))
        Dim card As DataRow = DbRows(0, "SELECT * FROM [GiftCardsTbl] WHERE [GiftCardID]='1002'")(0)
        Assert.Equal(5D, card("GiftCardAmount"))
        Assert.Equal(1, CInt(card("LastTransactionType")))
        Dim receipt As String = PdfText(since, "This Is Your Receipt")
        Assert.Contains("MERCHANDISE SALE", receipt)
        Assert.Contains("$30.00", receipt)
    End Sub

    <Fact>
    Public Sub MerchandiseSplitBetweenCashAndCardKeepsTheCardsAuthorization()
        Dim main As frmMain = OpenProject()
        UseDialog(Of frmMerchandise)(
            Sub(f)
                f.ChargeDesc.Text = "MUG"
                f.CreditAmttext.Text = "30"
                f.CashAmttext.Text = "10"
                ' 10 cash plus 20 on card equals the 30 due, and the 20 shows as the third part of
                ' TotalForSale.
                f.CCAmtText.Text = "20"
                f.InfoText0.Text = "Brown"
                f.InfoText1.Text = "Ann"
                f.InfoText2.Text = "7 Elm St"
                f.InfoText3.Text = "62704"
                f.CardNumberText0.Text = "4111"
                f.CardNumberText1.Text = "1111"
                f.CardNumberText2.Text = "1111"
                f.CardNumberText3.Text = "1111"
                f.ExpMonthText.Text = "12"
                f.ExpYearText.Text = "29"
                Answer("Print Receipt?", "No")
                ClickIdle(f.AcceptButn)
            End Sub)
        OpenMenu(main.MenuItem25)
        Assert.Contains("OK!: Merchandise Sale Complete!", Shown)
        Dim sale As DataRow = DbRows(1, "SELECT * FROM [Financials] WHERE [TransactionType]='MERCH'")(0)
        Assert.Equal("10|0|20", sale("TotalForSale"))
        Assert.Equal("NO_AUTH", sale("AuthCode"))
    End Sub

    <Fact>
    Public Sub MerchandiseRefusesTenderThatMissesTheAmountOrTheCard()
        Dim main As frmMain = OpenProject()
        UseDialog(Of frmMerchandise)(
            Sub(f)
                f.ChargeDesc.Text = "MUG"
                f.CreditAmttext.Text = "30"
                f.CashAmttext.Text = "20"
                ' Cash 20 against 30 due triggers the first refusal. Card 9999 is unknown, which
                ' gives the second. Then 15 cash plus 15 on card 1002, which holds only 10, gives
                ' the third. Button1 then leaves without a sale.
                ClickIdle(f.AcceptButn)
                f.GCAmtText.Text = "10"
                f.GCCardNumText.Text = "9999"
                ClickIdle(f.AcceptButn)
                f.GCCardNumText.Text = "1002"
                f.CashAmttext.Text = "15"
                f.GCAmtText.Text = "15"
                ClickIdle(f.AcceptButn)
                ClickIdle(f.Button1)
            End Sub)
        OpenMenu(main.MenuItem25)
        ' The first shown message is skipped. The three after it are the refusals, in the order of
        ' the three Accept clicks.
        Assert.Equal({"Sorry: The amounts tendered do not match the AMOUNT DUE...",
                      "Sorry: This Card Number can not be found, Please check the entry and try again!" & vbCrLf & vbCrLf & "Please use another card and number...",
                      "Sorry: This gift card's value is less than the amount entered..." & vbCrLf & vbCrLf & "(The amount remaining on this card is: $10)"}, Shown.Skip(1).ToArray())
        Assert.Equal(0, DbRows(1, "SELECT * FROM [Financials] WHERE [TransactionType]='MERCH'").Count)
        ' The card still holds 10, so none of the refused attempts touched its balance.
        Assert.Equal(10D, DbRows(0, "SELECT * FROM [GiftCardsTbl] WHERE [GiftCardID]='1002'")(0)("GiftCardAmount"))
    End Sub

    <Fact>
    Public Sub CreateAGiftCardForACustomerRefusesANumberInUse()
        Dim main As frmMain = OpenProject()
        UseDialog(Of frmCustomerInfo)(
            Sub(c)
                c.SearchText.Text = "SMITH"
                UseDialog(Of frmMerchandise)(
                    Sub(f)
                        ' 1001 already belongs to a customer, so the first Accept is refused and
                        ' 2001 then succeeds.
                        f.CardNumbertxt.Text = "1001"
                        f.NewAmountText.Text = "50"
                        f.MailFeeCheck.Checked = False
                        ' Copying the amount due into cash makes the tender match. With a face
                        ' value of 50, the due comes out as 52 (see TotalAmtThisSale).
                        f.CashAmttext.Text = f.CreditAmttext.Text
                        ClickIdle(f.AcceptButn)
                        f.CardNumbertxt.Text = "2001"
                        Answer("Print Receipt?", "No")
                        ClickIdle(f.AcceptButn)
                    End Sub)
                ' The merchandise act is queued from within the customer dialog's act, because
                ' doGiftCardButn opens that dialog from the customer screen.
                ClickIdle(c.doGiftCardButn)
            End Sub)
        OpenMenu(main.MenuItem27)
        Assert.Contains("Just  a Reminder ---: This customer has already purchased the following Gift Cards:" & vbCrLf & "Card Number: 1001" & vbCrLf, Shown)
        Assert.Contains("Sorry: This Card Number Is Already In Use!" & vbCrLf & vbCrLf & "Please use another card and number...", Shown)
        Assert.Contains("OK!: Gift Card Sale Complete!", Shown)
        Dim card As DataRow = DbRows(0, "SELECT * FROM [GiftCardsTbl] WHERE [GiftCardID]='2001'")(0)
        ' In GiftCardsTbl the customer is the text "1_2"; GCFinancials stores the number 1. JONES
        ' gives "2_2" below.
        Assert.Equal("1_2", card("CustomerID"))
        Assert.Equal(50D, card("GiftCardAmount"))
        ' SoldInProject records the file name of the demo project that is open.
        Assert.Equal("Spring.mdb", card("SoldInProject"))
        Dim sold As DataRow = DbRows(0, "SELECT * FROM [GCFinancials] WHERE [GiftCardID]='2001'")(0)
        Assert.Equal("SOLD_GC", sold("TransactionType"))
        Assert.Equal(50, CInt(sold("PurchCategory")))
        Assert.Equal(1L, CLng(sold("CustomerID")))
        Assert.Equal(52D, sold("TotalAmtThisSale"))
        Assert.Equal("52|0|0", sold("TotalForSale"))
    End Sub

    <Fact>
    Public Sub ComplimentaryCardCostsNothing()
        Dim main As frmMain = OpenProject()
        UseDialog(Of frmCustomerInfo)(
            Sub(c)
                c.SearchText.Text = "JONES"
                UseDialog(Of frmMerchandise)(
                    Sub(f)
                        f.CardNumbertxt.Text = "2002"
                        f.NewAmountText.Text = "20"
                        f.CompCardChk.Checked = True
                        Answer("Print Receipt?", "No")
                        ClickIdle(f.AcceptButn)
                    End Sub)
                ClickIdle(c.doGiftCardButn)
            End Sub)
        OpenMenu(main.MenuItem27)
        Assert.Equal("2_2", DbRows(0, "SELECT * FROM [GiftCardsTbl] WHERE [GiftCardID]='2002'")(0)("CustomerID"))
        Dim sold As DataRow = DbRows(0, "SELECT * FROM [GCFinancials] WHERE [GiftCardID]='2002'")(0)
        ' A complimentary card gets category 57 instead of the 50 of a sold card. It records its
        ' face value of 20 per seat but 0 for the sale.
        Assert.Equal(57, CInt(sold("PurchCategory")))
        Assert.Equal(20D, sold("AmountThisSeat"))
        Assert.Equal(0D, sold("TotalAmtThisSale"))
    End Sub
End Class

'The dialogs' helpers of the money, refund and package tests.
Friend Module MoneyDialogs
    ''' <summary>
    ''' Shared by RunAct and OpenMenu: it holds the exception of the last failing act and is reset
    ''' by each OpenMenu.
    ''' </summary>
    Private failure As Exception

    'Like OnForm, but the act runs once the watcher has let go of the form, so the dialogs it opens are answered in turn.
    'A failing act closes the form; OpenMenu reports it.
    Public Sub UseDialog(Of T As Form)(ByVal act As Action(Of T))
        ' BeginInvoke posts RunAct to the form's message queue, so the act starts after the OnForm
        ' callback has returned.
        OnForm(Of T)(Sub(f) f.BeginInvoke(New MethodInvoker(Sub() RunAct(act, f))))
    End Sub

    Private Sub RunAct(Of T As Form)(ByVal act As Action(Of T), ByVal f As T)
        Try
            act(f)
        Catch ex As Exception
            failure = ex
            ' Disposing the form ends the dialog, so the click in OpenMenu returns instead of
            ' waiting on an open modal window.
            f.Dispose()
        End Try
    End Sub

    'Clicks a menu item whose dialog the queued acts drive.
    Public Sub OpenMenu(ByVal item As MenuItem)
        ' Cleared first, so an exception left by an earlier dialog is not blamed on this one.
        failure = Nothing
        item.PerformClick()
        ' Checked after the click returns. The act's exception is passed on as the inner
        ' exception.
        If failure IsNot Nothing Then Throw New Exception("The dialog's act failed", failure)
    End Sub

    'A button click once the dialogs before it have closed and the program is idle again.
    Public Sub ClickIdle(ByVal b As Button)
        Pump()
        ' CanSelect is false while the button or its form is hidden or disabled, so a click the
        ' user could not make fails here with the button's text.
        Assert.True(b.CanSelect, b.Text & " can not be clicked")
        b.PerformClick()
    End Sub

    Public Sub AdminPassword(ByVal name As String, ByVal password As String)
        OnForm(Of frmPassword)(
            Sub(p)
                p.AdminName.Text = name
                p.AdminPWord.Text = password
                p.ExitButn.PerformClick()
            End Sub)
    End Sub

    'db: 0 customers, 1 project, 2 transactions
    Public Function DbRows(ByVal db As Integer, ByVal sql As String) As DataRowCollection
        Dim ds As DataSet
        ' Database 2 is read from a fixed file path. 0 and 1 are passed on as an index to
        ' getDatasetSubset.
        If db = 2 Then ds = theDBClass.getGlbDataset("MT_DBases\Transactions.mdb", sql) Else ds = theDBClass.getDatasetSubset(db, sql, "")
        ' Checked before the table is read, so a query error fails with the error text instead of
        ' surfacing later.
        Assert.Equal("", theDBClass.DBErrorString)
        Return ds.Tables(0).Rows
    End Function
End Module
