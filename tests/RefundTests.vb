'Refunds: a customer's seats (Refunds > Customer) and fast sales (Refunds > Fast Sale).
Public Class RefundTests
    ''' <summary>
    ''' One refund dialog runs several attempts in a row. All the messages are checked afterwards
    ''' through Shown.
    ''' </summary>
    <Fact>
    Public Sub CustomerRefundWithoutACardGoesOnInCashAndRecordsTheExtra()
        Dim main As frmMain = OpenProject()
        ' Customer 1 gets an encrypted stored card, so the history dialog opens with a card number
        ' filled in.
        Assert.True(theDBClass.doCustomerExecute("UPDATE [theCustomers] SET [CreditCardNumber]='" & New cypher().EncryptString("4111111111111111", "", "") & "', [CardExpires]='12/30' WHERE [CustomerID]=1"))
        UseDialog(Of frmCustomerInfo)(
            Sub(c)
                c.SearchText.Text = "SMITH"
                ' The handler for the history dialog is set up before HistoryButn, the button that
                ' opens it, is clicked further down.
                UseDialog(Of frmCustHistory)(
                    Sub(h)
                        Assert.Equal("Customer Refund", h.Text)
                        ' The first listed seat is A1, bought for 30. The 5 typed in RefText is
                        ' the extra: 30 + 5 gives the $35.00 in every confirmation, and a CREDIT
                        ' row of 5|0|0 at the end.
                        h.List1.SelectedIndex = 0
                        h.RefText.Text = "5"
                        'a card number typed too short is called malformed
                        Dim stored As String = h.CardNumText.Text
                        ' Three digits trip the malformed check. Answering No to going on in cash
                        ' ends this attempt with nothing refunded.
                        h.CardNumText.Text = "411"
                        Answer("appears malformed", "No")
                        ClickIdle(h.GOButn)
                        ' The stored number is put back so the next attempt goes to the stored
                        ' card.
                        h.CardNumText.Text = stored
                        'to the stored card with no first address line: the address is refused
                        h.Infotext2.Text = ""
                        ' The confirmation is answered Yes, yet the empty first address line stops
                        ' the refund with the address message. The seat stays sold for the
                        ' attempts after it.
                        Answer("You are about to REFUND: $35.00", "Yes")
                        ClickIdle(h.GOButn)
                        ' With the card number cleared, every later attempt meets "No credit card
                        ' number was found" and is answered Yes to go on in cash.
                        h.CardNumText.Text = ""
                        'a seat that cannot be returned stops the refund with the error
                        Assert.True(theDBClass.doProjectExecute("CREATE TRIGGER [locked] BEFORE UPDATE ON [SC_Tempest_2] BEGIN SELECT RAISE(ABORT, 'locked'); END"))
                        ' The replies are set up in the order the prompts are shown. The trigger
                        ' aborts any update of the seat table, so returning A1 fails before the
                        ' receipt question matters.
                        Answer("No credit card number was found", "Yes")
                        Answer("You are about to REFUND: $35.00", "Yes")
                        Answer("REFUND RECEIPT?", "No")
                        ClickIdle(h.GOButn)
                        ' The trigger is dropped at once so the next attempts can return the seat.
                        Assert.True(theDBClass.doProjectExecute("DROP TRIGGER [locked]"))
                        'a refund whose record cannot be written says so and stops; the next try refunds the seat
                        Assert.True(theDBClass.doProjectExecute("CREATE TRIGGER [locked] BEFORE INSERT ON [Financials] WHEN NEW.[TransactionType]='REFUND' BEGIN SELECT RAISE(ABORT, 'locked'); END"))
                        Answer("You are about to REFUND: $35.00", "Yes")
                        Answer("REFUND RECEIPT?", "No")
                        ClickIdle(h.GOButn)
                        Assert.True(theDBClass.doProjectExecute("DROP TRIGGER [locked]"))
                        ' The completion message must not have appeared yet, because both locked
                        ' attempts stopped short of it.
                        Assert.DoesNotContain("Thanks: The REFUND operation is complete.", Shown)
                        ' RadioButton1 is checked for the final attempt, the one expected to
                        ' complete.
                        h.RadioButton1.Checked = True
                        Answer("No credit card number was found", "Yes")
                        Answer("You are about to REFUND: $35.00", "Yes")
                        Answer("REFUND RECEIPT?", "No")
                        ClickIdle(h.GOButn)
                        ' Closing the history dialog returns control to the customer dialog's
                        ' handler, which then clicks ExitButn.
                        ClickIdle(h.EXITButn)
                    End Sub)
                ClickIdle(c.HistoryButn)
                ClickIdle(c.ExitButn)
            End Sub)
        ' Opening MenuItem34 starts the chain: the customer dialog handler runs, HistoryButn opens
        ' the history dialog, and every attempt above runs inside this call.
        OpenMenu(main.MenuItem34)
        ' Because no card was used, the confirmation names 'CASH' as the refund form.
        Assert.Contains(Shown, Function(m) m.StartsWith("Are You Sure?: You are about to REFUND: $35.00 (and return seats to 'Available'.)" & vbCrLf & vbCrLf & "as 'CASH'."))
        Assert.Contains("Continue as a Cash Refund?: The credit card number appears malformed...", Shown)
        Assert.Contains("Sorry: The Address Line seems improperly entered (no street number or PO Box?)", Shown)
        Assert.Contains(Shown, Function(m) m.StartsWith("Sorry: There was an error returning the seat: ") AndAlso m.Contains("locked"))
        Assert.Contains(Shown, Function(m) m.StartsWith("Sorry: There was an error recording the REFUND in the FINANCIALS: ") AndAlso m.Contains("locked"))
        Assert.Contains("Thanks: The REFUND operation is complete.", Shown)
        Dim seat As DataRow = DbRows(1, "SELECT * FROM [SC_Tempest_2] WHERE [KnownAs]='A1'")(0)
        ' Owner 0 and PurchCategory 0 show that A1 has gone back to available.
        Assert.Equal(0L, CLng(seat("Owner")))
        Assert.Equal(0, CInt(seat("PurchCategory")))
        ' With SALEWIDE rows left out, three rows remain in theID order: the sale marked
        ' SOLD/REFUND, the REFUND for A1, and the CREDIT for the extra 5.
        Dim fin As DataRowCollection = DbRows(1, "SELECT * FROM [Financials] WHERE [CustomerID]=1 AND [TransactionType]<>'SALEWIDE' ORDER BY [theID]")
        Assert.Equal({"SOLD/REFUND", "REFUND", "CREDIT"}, fin.Cast(Of DataRow).Select(Function(r) CStr(r("TransactionType"))).ToArray())
        Assert.Equal("A1", fin(1)("Seat"))
        ' Only the completed attempt's REFUND row exists, since the trigger aborted the other
        ' insert. It holds the seat's 30 in the first tender part.
        Assert.Equal("30|0|0", fin(1)("TotalForSale"))
        Assert.Equal(30D, fin(1)("AmountThisSeat"))
        Assert.Equal("5|0|0", fin(2)("TotalForSale"))
        ' The Transactions log holds two REFUND rows for customer 1.
        Assert.Equal(2, DbRows(2, "SELECT * FROM [Transactions] WHERE [TransType]='REFUND' AND [CustomerID]=1").Count)
    End Sub

    <Fact>
    Public Sub RefundToANewGiftCardAsAUserNeedsTheAdminPassword()
        Dim main As frmMain = OpenMain()
        ' Logging in as "user" is what makes the gift-card refund ask for the admin password.
        LogIn(main, "user", "user")
        Answer("leave the current project", "Yes")
        ' The leave-project prompt is answered Yes before mnuProjects is clicked, which opens the
        ' project again under the new login.
        main.mnuProjects.PerformClick()
        'Smith also holds the fast-sale seat A2 ($25) and the comp seat B1
        Assert.True(theDBClass.doProjectExecute("UPDATE [Financials] SET [CustomerID]=1 WHERE [Seat] IN ('A2', 'B1')"))
        UseDialog(Of frmCustomerInfo)(
            Sub(c)
                c.SearchText.Text = "SMITH"
                UseDialog(Of frmCustHistory)(
                    Sub(h)
                        Dim pick As Action(Of String()) = Sub(seats)
                                                              For i As Integer = 0 To h.List1.Items.Count - 1
                                                                  ' Substring(34, 3) reads the seat from its fixed
                                                                  ' place in each list line, and Trim drops the
                                                                  ' padding after a two-character seat. SetSelected
                                                                  ' runs for every item, so seats not named are
                                                                  ' deselected.
                                                                  h.List1.SetSelected(i, seats.Contains(h.List1.Items(i).ToString.Substring(34, 3).Trim))
                                                              Next
                                                          End Sub
                        pick({"A2"})
                        h.RadioButton3.Checked = True
                        ' The new card 3001 is to get 25, A2's fast-sale price.
                        h.GCNumber.Text = "3001"
                        h.GCAmount.Text = "25"
                        'the new card is not written: that is said, and the next try creates it
                        Assert.True(theDBClass.doCustomerExecute("CREATE TRIGGER [locked] BEFORE INSERT ON [GiftCardsTbl] BEGIN SELECT RAISE(ABORT, 'locked'); END"))
                        Answer("CREATE A NEW CARD?", "Yes")
                        ' A wrong admin password is given on this attempt. Both the password
                        ' refusal and the add error must be among the messages checked at the end.
                        AdminPassword("admin", "wrong")
                        ClickIdle(h.GOButn)
                        Assert.True(theDBClass.doCustomerExecute("DROP TRIGGER [locked]"))
                        'the card is made but its balance is not set: that is said, and the refund is not called complete
                        Assert.True(theDBClass.doCustomerExecute("CREATE TRIGGER [locked] BEFORE UPDATE ON [GiftCardsTbl] BEGIN SELECT RAISE(ABORT, 'locked'); END"))
                        Answer("CREATE A NEW CARD?", "Yes")
                        ' The correct password lets the card row be added ("Card Added" is shown
                        ' once), but the trigger aborts setting its balance.
                        AdminPassword("admin", "admin")
                        Answer("REFUND RECEIPT?", "No")
                        ClickIdle(h.GOButn)
                        Assert.True(theDBClass.doCustomerExecute("DROP TRIGGER [locked]"))
                        'two seats, one a comp, go to the card whole: neither is left with a negative cash part
                        pick({"A1", "B1"})
                        ' The card now exists, so no CREATE prompt is expected. 30 is A1's 30 plus
                        ' the comp B1's 0. The final balance of 30 shows that the earlier 25 never
                        ' reached the card.
                        h.GCAmount.Text = "30"
                        AdminPassword("admin", "admin")
                        Answer("REFUND RECEIPT?", "No")
                        ClickIdle(h.GOButn)
                        ClickIdle(h.EXITButn)
                    End Sub)
                ClickIdle(c.HistoryButn)
                ClickIdle(c.ExitButn)
            End Sub)
        OpenMenu(main.MenuItem34)
        ' Assert.Single holds because only the second attempt added the card. The first was
        ' aborted, and the third finds the card already there.
        Assert.Single(Shown, "Card Added: Gift Card: 3001 was added.")
        Assert.Contains(Shown, Function(m) m.StartsWith("Sorry: There was an error adding the Gift Card: ") AndAlso m.Contains("locked"))
        Assert.Contains("Sorry: The password is incorrect.", Shown)
        Assert.Contains(Shown, Function(m) m.StartsWith("Sorry: There was an error updating the Gift Card: ") AndAlso m.Contains("locked"))
        ' Only the last attempt completes, so the completion message appears exactly once.
        Assert.Single(Shown, "Thanks: The REFUND operation is complete.")
        Assert.Contains(Shown, Function(m) m.StartsWith("Are You Sure?: You are about to REFUND and return seats to 'Available'."))
        Dim card As DataRow = DbRows(0, "SELECT * FROM [GiftCardsTbl] WHERE [GiftCardID]='3001'")(0)
        Assert.Equal("1_2", card("CustomerID"))
        Assert.Equal(30D, card("GiftCardAmount"))
        Assert.Equal(58, CInt(card("LastTransactionType")))
        Dim refunds As DataRowCollection = DbRows(1, "SELECT * FROM [Financials] WHERE [TransactionType]='REFUND'")
        ' There is one REFUND row per refunded seat (A2, A1 and B1). Each has 0|0|0 because the
        ' whole value went to the gift card rather than to a tender.
        Assert.Equal(3, refunds.Count)
        Assert.All(refunds.Cast(Of DataRow), Sub(r) Assert.Equal("0|0|0", r("TotalForSale")))
        Assert.Equal(0L, CLng(DbRows(1, "SELECT * FROM [SC_Tempest_2] WHERE [KnownAs]='A1'")(0)("Owner")))
    End Sub

    <Fact>
    Public Sub FastSaleRefundCreditsTheCardThroughTheGateway()
        Dim main As frmMain = OpenProject()
        UseDialog(Of frmRefundFastSale)(
            Sub(f)
                ' Refresh loads the fast sales, and exactly one, seat A2, is expected.
                ClickIdle(f.RefreshButn)
                Assert.Equal(1, f.List1.Items.Count)
                f.List1.SelectedIndex = 0
                ' With VoidCardChk checked and a full card number and expiry entered, the refund
                ' goes to that card as a CREDIT.
                f.VoidCardChk.Checked = True
                f.CardNumberText0.Text = "4111"
                f.CardNumberText1.Text = "1111"
                f.CardNumberText2.Text = "1111"
                f.CardNumberText3.Text = "1111"
                f.ExpMonthText.Text = "12"
                f.ExpYearText.Text = "30"
                Answer("You are about to REFUND: $25.00", "Yes")
                ClickIdle(f.GoButn)
                ClickIdle(f.EXITButn)
            End Sub)
        OpenMenu(main.MenuItem35)
        Assert.Contains(Shown, Function(m) m.EndsWith("as a 'CREDIT' to a CREDIT CARD."))
        Assert.Contains("Thanks: The REFUND operation is complete.", Shown)
        Assert.Equal(0L, CLng(DbRows(1, "SELECT * FROM [SC_Tempest_2] WHERE [KnownAs]='A2'")(0)("Owner")))
        ' The fast-sale row, marked by CustomerID -1, becomes SOLD/REFUND.
        Assert.Equal("SOLD/REFUND", DbRows(1, "SELECT * FROM [Financials] WHERE [Seat]='A2' AND [CustomerID]=-1 AND [PurchCategory]=9")(0)("TransactionType"))
        Dim refund As DataRow = DbRows(1, "SELECT * FROM [Financials] WHERE [TransactionType]='REFUND'")(0)
        ' 25 sits in the third part of the split, the credit part, both in Financials and in the
        ' Transactions log.
        Assert.Equal("0|0|25", refund("TotalForSale"))
        Assert.Equal("NO_AUTH", refund("PNRef"))
        Assert.Equal(0L, CLng(refund("CustomerID")))
        Assert.Equal("0|0|25", DbRows(2, "SELECT * FROM [Transactions] WHERE [TransType]='REFUND'")(0)("Amount"))
    End Sub

    <Fact>
    Public Sub FastSaleRefundToAnIncompleteCardStopsUntouched()
        Dim main As frmMain = OpenProject()
        UseDialog(Of frmRefundFastSale)(
            Sub(f)
                ClickIdle(f.RefreshButn)
                f.List1.SelectedIndex = 0
                f.VoidCardChk.Checked = True
                ' Only the first of the four card-number boxes is filled, so no card number is
                ' found.
                f.CardNumberText0.Text = "4111"
                ' Declining to go on without a card must leave everything untouched: A2 still has
                ' Owner -1, and no row other than SOLD or SALEWIDE is written.
                Answer("No credit card number was found", "No")
                ClickIdle(f.GoButn)
                ClickIdle(f.EXITButn)
            End Sub)
        OpenMenu(main.MenuItem35)
        Assert.Equal(-1L, CLng(DbRows(1, "SELECT * FROM [SC_Tempest_2] WHERE [KnownAs]='A2'")(0)("Owner")))
        Assert.Equal(0, DbRows(1, "SELECT * FROM [Financials] WHERE [TransactionType]<>'SOLD' AND [TransactionType]<>'SALEWIDE'").Count)
    End Sub
End Class
