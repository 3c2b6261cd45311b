'Selling seats on frmSell (Sales menu): the tender dialog, allocations, returns, conversions, exchanges and the seat chart.
Public Class SaleTests
    Inherits SaleSteps

    ''' <summary>
    ''' Two seats at price code 1 cost $30 each, so the form shows $60. The tender dialog shows $64,
    ''' so the sale adds 4 on top, and the SOLD rows' ServiceCharge values account for 2 of it.
    ''' </summary>
    <Fact>
    Public Sub NamedCustomerBuysTwoSeatsForCash()
        Dim f As frmSell = OpenSell(0)
        PickCustomer(f, "SMITH", "JOHN")
        Price(f, "1"c, "A4", "A5")
        Assert.Equal("Amount Due: $60.00", f.AmountDueLbl.Text)
        Dim due As String = "", listed As String = ""
        ' The tender handler reads the dialog's own amount due before pressing OK. The
        ' confirmation handler captures the customer name and seat count that it lists.
        Pay(f, f.paymentButn0, Sub(p)
                                   due = p.AmountDueLbl.Text
                                   p.OKButn.PerformClick()
                               End Sub, Sub(c) listed = c.nLbl.Text & " " & c.DefLbl.Text)
        Assert.Equal("Amount Due $64.00", due)
        Assert.Equal("John Smith # Seats Purchased: 2", listed)
        ' The sale writes one SALEWIDE row, whose Seat column holds the seat count (2), plus one
        ' SOLD row per seat. The projection below therefore takes TotalAmtThisSale for the "2" row
        ' and AmountThisSeat for the others.
        Dim sold As DataTable = Rows("SELECT * FROM [Financials] WHERE [FullShowName]='SC_Tempest_1' ORDER BY [Seat]")
        Assert.Equal({"SALEWIDE|2|60", "SOLD|A4|30", "SOLD|A5|30"}, sold.Rows.Cast(Of DataRow).Select(Function(r) r("TransactionType") & "|" & r("Seat") & "|" & If(r("Seat") = "2", r("TotalAmtThisSale"), r("AmountThisSeat"))))
        Assert.All(sold.Rows.Cast(Of DataRow), Sub(r)
                                                   ' TotalForSale splits the sale by how it was paid:
                                                   ' cash first here, the card part last in the card
                                                   ' test, and only the cash part when a gift card pays
                                                   ' the rest. Every row of one sale carries the same
                                                   ' value.
                                                   Assert.Equal("64|0|0", r("TotalForSale"))
                                                   Assert.Equal(1, r("CustomerID"))
                                               End Sub)
        Assert.Equal(9, sold.Rows(1)("PurchCategory"))
        Assert.Equal(2D, sold.Rows.Cast(Of DataRow).Where(Function(r) r("TransactionType") = "SOLD").Sum(Function(r) CDec(Val(r("ServiceCharge")))))
        ' The chart table changes as well: each of the two seats gets owner 1, category 9 and $30
        ' paid.
        Assert.Equal(2, Rows("SELECT * FROM [SC_Tempest_1] WHERE [Owner]=1 AND [PurchCategory]=9 AND [AmountPaid]=30").Rows.Count)
        Assert.Equal(Today, CDate(Cust("SELECT [LastSaleDate] FROM [theCustomers] WHERE [CustomerID]=1").Rows(0)(0)).Date)
        ' The customer name box is empty once the sale completes.
        Assert.Equal("", f.LNameText.Text)
    End Sub

    ''' <summary>
    ''' A card sale with no live authorization is recorded with PNRef NO_AUTH. The whole one-seat
    ''' total of 33 goes in the card part of TotalForSale.
    ''' </summary>
    <Fact>
    Public Sub CardSaleIsApprovedOfflineAndTheCardKeptEncrypted()
        Dim f As frmSell = OpenSell(0)
        PickCustomer(f, "SMITH", "JOHN")
        Price(f, "1"c, "A4")
        Pay(f, f.paymentButn2, Sub(p)
                                   p.CardNumberText0.Text = "4111"
                                   p.CardNumberText1.Text = "1111"
                                   p.CardNumberText2.Text = "1111"
                                   p.CardNumberText3.Text = "1111"
                                   p.ExpMonthText.Text = "12"
                                   p.ExpYearText.Text = "29"
                                   p.OKButn.PerformClick()
                               End Sub)
        Dim sold As DataRow = Rows("SELECT * FROM [Financials] WHERE [Seat]='A4' AND [TransactionType]='SOLD'").Rows(0)
        Assert.Equal("0|0|33", sold("TotalForSale"))
        Assert.Equal("NO_AUTH", sold("PNRef"))
        ' What Financials stores differs from the typed number but decrypts back to it, so the
        ' plain number is not what the row holds.
        Assert.NotEqual("4111111111111111", sold("CreditCardNumber"))
        Assert.Equal("4111111111111111", New cypher().DecryptString(sold("CreditCardNumber"), "", ""))
        Dim c1 As DataRow = Cust("SELECT * FROM [theCustomers] WHERE [CustomerID]=1").Rows(0)
        ' The customer record takes the card type and the expiry built from the month and year
        ' boxes as MM/YY.
        Assert.Equal({"VISA", "12/29"}, {c1("CardType"), c1("CardExpires")})
    End Sub

    ''' <summary>
    ''' With no customer picked, the sale is a FAST SALE and is recorded with CustomerID -1.
    ''' </summary>
    <Fact>
    Public Sub FastSaleSellsToNoCustomerButNotCompOrReservedSeats()
        Dim f As frmSell = OpenSell(0)
        Price(f, "C"c, "B2")
        OnForm(Of frmPayment)(Sub(p) p.OKButn.PerformClick())
        ' A comp-priced seat makes the payment button refuse a fast sale. Return All then releases
        ' B2 before a plain seat is priced.
        Click(f.paymentButn0)
        Assert.Contains("Sorry: You may not use FAST SALE for a Complimentary or Reserved seat...", Shown)
        Click(f.RetAllButn)
        Price(f, "2"c, "A6")
        Dim name As String = ""
        Pay(f, f.paymentButn0, Sub(p) p.OKButn.PerformClick(), Sub(c) name = c.nLbl.Text)
        Assert.Equal("FAST SALE", name)
        ' A6 priced at code 2 sells for $25.
        Assert.Equal("-1|25|2", String.Join("|", Rows("SELECT [CustomerID], [AmountThisSeat], [PriceCode] FROM [Financials] WHERE [Seat]='A6'").Rows(0).ItemArray))
        ' B2 is back to category 0 in the chart, so the refused comp seat left nothing behind.
        Assert.Equal(0, Rows("SELECT * FROM [SC_Tempest_1] WHERE [KnownAs]='B2' AND [PurchCategory]<>0").Rows.Count)
    End Sub

    <Fact>
    Public Sub ReservedSeatGoesToTheCustomerFreeAndHouseSeatsOnlyToAFastSale()
        Dim f As frmSell = OpenSell(0)
        PickCustomer(f, "JONES", "MARY")
        Price(f, "H"c, "C1")
        OnForm(Of frmPayment)(Sub(p) p.OKButn.PerformClick())
        Click(f.paymentButn0)
        ' A house seat in a customer's sale is refused. The seat is then picked again and deleted
        ' from the price list.
        Assert.Contains("You can not include HOUSE SEATs in a customer sale", String.Join(vbLf, Shown))
        ClickSeat(f, "C1")
        Delete(f)
        Price(f, "R"c, "C2")
        ' With a reserved-priced seat in the sale, the second payment button is disabled.
        Assert.False(f.paymentButn1.Enabled)
        Pay(f, f.paymentButn0, Sub(p) p.OKButn.PerformClick())
        ' A reserved seat goes to the customer as category -97, with a zero seat amount and a zero
        ' total.
        Assert.Equal("-97|2|0|0|0|0", String.Join("|", Rows("SELECT [PurchCategory], [CustomerID], [AmountThisSeat], [TotalForSale] FROM [Financials] WHERE [Seat]='C2'").Rows(0).ItemArray))
        Assert.Equal("R|2", String.Join("|", Rows("SELECT [PriceNumQuoted], [Owner] FROM [SC_Tempest_1] WHERE [KnownAs]='C2'").Rows(0).ItemArray))
        ' Trans reads the separate transactions log, whose memo names the price code.
        Assert.Equal("Seat SOLD; PrCode: R", Trans("SELECT [MEMO] FROM [Transactions] WHERE [TransType]='SALE' AND [Seats]='C2'").Rows(0)(0))
        ' The customer is cleared after the sale, so the house seat now goes through as a fast
        ' sale: category -98, customer -1.
        Price(f, "H"c, "C1")
        Pay(f, f.paymentButn0, Sub(p) p.OKButn.PerformClick())
        Assert.Equal("-98|-1", String.Join("|", Rows("SELECT [PurchCategory], [CustomerID] FROM [Financials] WHERE [Seat]='C1'").Rows(0).ItemArray))
    End Sub

    ''' <summary>
    ''' frmCompSA lists the one comp seat. Choosing Sponsor and pressing Button2 assigns that
    ''' category before the sale completes, and the seat is recorded as -99.
    ''' </summary>
    <Fact>
    Public Sub CompSeatsAreAssignedACategoryInFrmCompSA()
        Dim f As frmSell = OpenSell(0)
        PickCustomer(f, "JONES", "MARY")
        Price(f, "C"c, "B2")
        Dim listed As Integer
        OnForm(Of frmCompSA)(Sub(s)
                                 listed = s.List1.Items.Count
                                 s.CSList.SelectedIndex = s.CSList.Items.IndexOf("Sponsor")
                                 s.Button2.PerformClick()
                                 s.CompleteSaleButn.PerformClick()
                             End Sub)
        Pay(f, f.paymentButn0, Sub(p) p.OKButn.PerformClick())
        Assert.Equal(1, listed)
        Assert.Equal("-99|Sponsor", String.Join("|", Rows("SELECT [PurchCategory], [CSACategory] FROM [Financials] WHERE [Seat]='B2'").Rows(0).ItemArray))
        Assert.Equal(1, Trans("SELECT * FROM [Transactions] WHERE [TransType]='SALE' AND [Seats]='B2'").Rows.Count)
    End Sub

    ''' <summary>
    ''' Clicking a free seat holds it by writing category -9 to the chart, which Held counts.
    ''' Clicking a held seat again releases it.
    ''' </summary>
    <Fact>
    Public Sub HeldSeatsAreReturnedAndExitWaitsForThem()
        Dim f As frmSell = OpenSell(0)
        ClickSeat(f, "A4")
        ClickSeat(f, "A5")
        Assert.Equal(2, Held())
        ClickSeat(f, "A5")
        Assert.Equal(1, Held())
        ' Priced at code 1, the remaining held seat A4 shows $30. Picking it and deleting it from
        ' the price list returns it and zeroes the amount.
        Key(f, "1"c)
        Assert.Equal("Amount Due: $30.00", f.AmountDueLbl.Text)
        ClickSeat(f, "A4")
        Delete(f)
        Assert.Equal("Amount Due: $0.00", f.AmountDueLbl.Text)
        Assert.Equal(0, Held())
        ClickSeat(f, "A6")
        ' Exit is refused while a seat is held, until Return All releases every held seat.
        Click(f.ExitButn)
        Assert.Contains("There are seats currently being 'held'", String.Join(vbLf, Shown))
        Click(f.RetAllButn)
        Assert.Equal(0, Held())
        'another station takes B3 between the read and the hold: the seat is refused
        Assert.True(theDBClass.doProjectExecute("CREATE TRIGGER [taken] BEFORE UPDATE OF [PurchCategory] ON [SC_Tempest_1] WHEN NEW.[PurchCategory]=-9 BEGIN SELECT RAISE(IGNORE); END"))
        ClickSeat(f, "B3")
        Assert.Contains("Sorry: This seat is being held by another user...", Shown)
        Assert.Equal("N0", ctlImage(Array.FindIndex(ctlImage, Function(c) c.KnownAs = "B3")).Tag)
        ' With no held seats, Exit closes the form and the Sales menu item is enabled again.
        Click(f.ExitButn)
        Assert.True(f.IsDisposed)
        Assert.True(frmMain.Form.MenuItem14.Enabled)
    End Sub

    <Fact>
    Public Sub ReservedSeatIsConvertedIntoASale()
        ' Opened through MenuItem22 on the second performance, whose chart is SC_Tempest_2, the
        ' form works in conversion mode.
        Dim f As frmSell = OpenSell(1, Function(m) m.MenuItem22)
        Assert.Equal("CNVRT A SEAT", f.Label1.Text)
        ' Picking reserved seat A3 fills in its owner's name. Pricing it at code 1 and paying
        ' turns it into a SOLD row at $30.
        ClickSeat(f, "A3")
        Assert.Equal("Jones", f.LNameText.Text)
        Key(f, "1"c)
        Pay(f, f.paymentButn0, Sub(p) p.OKButn.PerformClick())
        Assert.Equal("SOLD|9|2|30", String.Join(vbLf, Rows("SELECT [TransactionType], [PurchCategory], [CustomerID], [AmountThisSeat] FROM [Financials] WHERE [Seat]='A3'").Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray))))
        Assert.Equal("1|2", String.Join("|", Rows("SELECT [PriceNumQuoted], [Owner] FROM [SC_Tempest_2] WHERE [KnownAs]='A3'").Rows(0).ItemArray))
        'with a seat picked, the chart reloads with a seat that another station holds
        ClickSeat(f, "B1")
        ' The -9 on A6 is written straight to the table, so it is a hold the form did not make.
        ' Refresh redraws A6 with tag N4 while B1 is still picked.
        Assert.True(theDBClass.doProjectExecute("UPDATE [SC_Tempest_2] SET [PurchCategory]=-9 WHERE [KnownAs]='A6'"))
        Click(f.RefreshButn)
        Assert.Equal("N4", ctlImage(Array.FindIndex(ctlImage, Function(c) c.KnownAs = "A6")).Tag)
    End Sub

    <Fact>
    Public Sub CompSeatIsMadeAvailableAgain()
        ' CnvertReturnSeatsButn returns comp seat B1 to available: owner, category and amount paid
        ' all go to 0. Financials records RSRV/AVAIL beside the SALEWIDE row.
        Dim f As frmSell = OpenSell(1, Function(m) m.MenuItem22)
        ClickSeat(f, "B1")
        Click(f.CnvertReturnSeatsButn)
        Assert.Contains("Conversion Complete: The Seats have been returned to AVAILABLE.", Shown)
        Assert.Equal("0|0|0", String.Join("|", Rows("SELECT [Owner], [PurchCategory], [AmountPaid] FROM [SC_Tempest_2] WHERE [KnownAs]='B1'").Rows(0).ItemArray))
        Assert.Equal("RSRV/AVAIL", Rows("SELECT [TransactionType] FROM [Financials] WHERE [Seat]='B1' AND [TransactionType]<>'SALEWIDE'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub SoldSeatIsExchangedForOneOfTheSamePriceModel()
        ' MenuItem17 opens exchange mode. Picking sold seat A1 loads its owner and lists it as the
        ' seat being given up.
        Dim f As frmSell = OpenSell(1, Function(m) m.MenuItem17)
        ClickSeat(f, "A1")
        Assert.Equal("Smith|A1", f.LNameText.Text & "|" & f.XCHGSeatsList.Text)
        ' C1 uses another price model and is refused. A4 is accepted as the new seat.
        ClickSeat(f, "C1")
        Assert.Contains("You can not mix 'Price Models' when Exchanging seats", String.Join(vbLf, Shown))
        ClickSeat(f, "A4")
        Answer("Print tickets?", "No")
        Click(f.ExchangeButn)
        Assert.Contains("This EXCHANGE Has Been Completed", String.Join(vbLf, Shown))
        ' Both rows keep customer 1 and the original sale total of 31. A1 becomes SOLD/EXCHANGE
        ' and A4 SOLD_EXCHG, ownership moves from A1 to A4, and two EXCHANGE transactions are
        ' logged.
        Dim fin As DataTable = Rows("SELECT [Seat], [TransactionType], [CustomerID], [TotalForSale] FROM [Financials] WHERE [Seat] IN ('A1','A4') ORDER BY [Seat]")
        Assert.Equal({"A1|SOLD/EXCHANGE|1|31|0|0", "A4|SOLD_EXCHG|1|31|0|0"}, fin.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)))
        Assert.Equal("0|1", String.Join("|", Rows("SELECT [Owner] FROM [SC_Tempest_2] WHERE [KnownAs] IN ('A1','A4') ORDER BY [KnownAs]").Rows.Cast(Of DataRow).Select(Function(r) r(0))))
        Assert.Equal(2, Trans("SELECT * FROM [Transactions] WHERE [TransType]='EXCHANGE'").Rows.Count)
    End Sub

    <Fact>
    Public Sub SeatChartShowsOwnersCountsAndACustomersSeats()
        ' The second performance's chart counts 4 seats sold and 14 remaining. Hovering over the
        ' sold count narrows it to 2 once R, C and house seats are left out.
        Dim f As frmSell = OpenSell(1)
        Assert.Equal("Seats Sold: 4|Seats Remaining: 14", f.SeatsLbl0.Text & "|" & f.SeatsLbl1.Text)
        Raise(f.SeatsLbl0, "OnMouseHover", EventArgs.Empty)
        Assert.Equal("NOT including R,C, or House: 2", f.SectionLbl.Text)
        ' A2 belongs to a fast sale, so the name box shows (Fast Sale), and the section label
        ' shows the seat's section.
        ClickSeat(f, "A2")
        Assert.Equal("(Fast Sale)|A2|Orchestra", f.LNameText.Text & "|" & f.SelectedSeatLbl.Text & "|" & f.SectionLbl.Text)
        ClickSeat(f, "A3")
        Assert.Equal("Jones", f.LNameText.Text)
        Dim seats As New List(Of String)
        OnForm(Of frmCompleteTheSale)(Sub(c)
                                          seats.AddRange(c.List1.Items.Cast(Of Object).Select(Function(o) o.ToString().Trim()))
                                          c.CompleteSaleButn.PerformClick()
                                      End Sub)
        ' FindAllSeatsButn lists the picked customer's seats in frmCompleteTheSale. Each entry is
        ' the seat padded with 16 spaces, then its price code, and a final line counts the seats
        ' per code.
        Click(f.FindAllSeatsButn)
        Assert.Equal({"A3" & Space(16) & "R", "B1" & Space(16) & "C", "COUNTS... PriceCode 'R': 1, PriceCode 'C': 1,"}, seats)
        'row C moved to row 39 is drawn in the second quadrant only, and again when that quadrant is refreshed
        Assert.True(theDBClass.doProjectExecute("UPDATE [SC_Tempest_2] SET [Seats]='R039' || substr([Seats], 5) WHERE [Seats] LIKE 'R003%'"))
        Dim drawn As Func(Of Integer) = Function()
                                            Dim c1 As Integer = Array.FindIndex(ctlImage, Function(c) c.KnownAs = "C1")
                                            Return CType(f.mainPicture.Image, Drawing.Bitmap).GetPixel(ctlImage(c1).Left + 2, ctlImage(c1).Top + 2).ToArgb()
                                        End Function
        ' Refresh alone leaves C1 undrawn. QuadButn2 draws it, and a Refresh after that still
        ' does.
        Click(f.RefreshButn)
        Assert.Equal(0, drawn())
        Click(f.QuadButn2)
        Assert.NotEqual(0, drawn())
        Click(f.RefreshButn)
        Assert.NotEqual(0, drawn())
        'a chart that cannot be read is reported and leaves a picture that can still be drawn
        Assert.True(theDBClass.doProjectExecute("DROP TABLE [SC_Tempest_2]"))
        Click(f.RefreshButn)
        Assert.Contains(Shown, Function(m) m.StartsWith("Sorry: There was an error retrieving the SC_CHART: "))
        Assert.Equal(f.mainPicture.Width, f.mainPicture.Image.Width)
    End Sub

    <Fact>
    Public Sub SaleConfirmationAddsTheMemoAndShowsHistoryAndCancelWritesNothing()
        ' Cancel in the confirmation writes no Financials rows and leaves AmountTendered empty.
        Dim f As frmSell = OpenSell(0)
        PickCustomer(f, "SMITH", "JOHN")
        Price(f, "1"c, "A4")
        Pay(f, f.paymentButn0, Sub(p) p.OKButn.PerformClick(), Sub(c) c.CancelButn.PerformClick())
        Assert.Equal(0, Rows("SELECT * FROM [Financials] WHERE [FullShowName]='SC_Tempest_1'").Rows.Count)
        Assert.Equal("", AmountTendered)
        Dim history As String = ""
        ' Selecting the third tab and running its click handler fills the show history list. Text
        ' added to the comment box ends up at the end of the customer memo, after a line break.
        Pay(f, f.paymentButn0, Sub(p) p.OKButn.PerformClick(), Sub(c)
                                                                    c.TabControl1.SelectedIndex = 2
                                                                    Raise(c.TabControl1, "OnClick", EventArgs.Empty)
                                                                    history = String.Join(",", c.HistList.Items.Cast(Of Object))
                                                                    c.txtComment.Text &= "Wants an aisle seat"
                                                                End Sub)
        Assert.Equal("Tempest", history)
        Assert.Equal(2, Rows("SELECT * FROM [Financials] WHERE [FullShowName]='SC_Tempest_1'").Rows.Count)
        Assert.EndsWith(vbCrLf & "Wants an aisle seat", CStr(Cust("SELECT [MemoData] FROM [theCustomers] WHERE [CustomerID]=1").Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub GiftCardPaysPartOfTheSaleAndIsRedeemed()
        ' Gift card 9999 is not found and is reported. Card 1001 then covers $25 and cash the
        ' other $8 of the $33 total.
        Dim f As frmSell = OpenSell(0)
        PickCustomer(f, "SMITH", "JOHN")
        Price(f, "1"c, "A4")
        Dim portion As String = ""
        ' Boxed is needed because the not-found and redeemed message boxes appear while this
        ' handler is still running.
        Pay(f, f.paymentButn0, Boxed(Sub(p)
                                        p.GCCardNumText.Text = "9999"
                                        p.GCAmtText.Text = "25"
                                        p.CashAmtText.Text = "8"
                                        p.OKButn.PerformClick()
                                        p.GCCardNumText.Text = "1001"
                                        p.OKButn.PerformClick()
                                    End Sub), Sub(c) portion = c.SaleLbl0.Text)
        Assert.Contains("This Card Number can not be found", String.Join(vbLf, Shown))
        Assert.Equal("Total Purchase Amount: $33.00 Gift Card Portion: $25.00", portion)
        Assert.Contains("Gift Card Redeemed: Gift Card: 1001 has been fully redeemed.", Shown)
        ' Card 1001 drops to 0 with last transaction type 3, and GCFinancials gets a category 55
        ' REDEEM_GC row of 25 for A4. Financials keeps only the cash 8 in TotalForSale.
        Assert.Equal("0|3", String.Join("|", Cust("SELECT [GiftCardAmount], [LastTransactionType] FROM [GiftCardsTbl] WHERE [GiftCardID]='1001'").Rows(0).ItemArray))
        Assert.Equal("55|25|A4", String.Join("|", Cust("SELECT [PurchCategory], [AmountThisSeat], [Seat] FROM [GCFinancials] WHERE [TransactionType]='REDEEM_GC'").Rows(0).ItemArray))
        Assert.Equal("8|0|0", Rows("SELECT [TotalForSale] FROM [Financials] WHERE [Seat]='A4'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub PercentCouponDiscountsEachSeatByItsPrice()
        ' A4 at code 1 ($30) and A5 at code 2 ($25) take SPRING10 at 10%, giving 3.00 + 2.50 =
        ' 5.50 off. Then 55 - 5.50 + 4 = 53.50, the same 4 a two-seat sale adds. The earlier 150
        ' is refused first.
        Dim f As frmSell = OpenSell(0)
        PickCustomer(f, "SMITH", "JOHN")
        Price(f, "1"c, "A4")
        Price(f, "2"c, "A5")
        Dim seen As String = ""
        Pay(f, f.paymentButn0, Boxed(Sub(p)
                                        p.PercentRadio.Checked = True
                                        p.DiscText.Text = "150"
                                        p.ApplyButn.PerformClick()
                                        p.DiscText.Text = "10"
                                        p.CouponList.SelectedIndex = p.CouponList.Items.IndexOf("SPRING10")
                                        p.ApplyButn.PerformClick()
                                        seen = p.DiscLbl.Text & " " & p.AmountDueLbl.Text
                                        p.OKButn.PerformClick()
                                    End Sub))
        Assert.Contains("Sorry: A percent discount can not be more than 100...", Shown)
        Assert.Equal("Discount: $5.50 (SPRING10) Amount Due $53.50", seen)
        Assert.Equal({"A4 3.00|SPRING10", "A5 2.50|SPRING10"}, Rows("SELECT [Seat], [DiscountAmt] FROM [Financials] WHERE [TransactionType]='SOLD' AND [FullShowName]='SC_Tempest_1' ORDER BY [Seat]").Rows.Cast(Of DataRow).Select(Function(r) r(0) & " " & r(1)))
    End Sub

    <Fact>
    Public Sub DonationIsRecordedWithTheSale()
        ' A $10 donation to campaign 1 raises the cash amount from 33 to 43.00. The donor history
        ' row holds campaign 1, customer 1, 10, and the payment split 43|0|0.
        Dim f As frmSell = OpenSell(0)
        PickCustomer(f, "SMITH", "JOHN")
        Price(f, "1"c, "A4")
        Dim due As String = ""
        Pay(f, f.paymentButn0, Sub(p)
                                   p.DonorAmtText.Text = "10"
                                   p.DonorCampText.Text = "1"
                                   due = p.CashAmtText.Text
                                   p.OKButn.PerformClick()
                               End Sub)
        Assert.Equal("43.00", due)
        Assert.Contains("OK: Donation recorded.", Shown)
        Dim h As DataTable = theDBClass.getGlbDataset("MT_DBases\ZALVINIADonor.mdb", "SELECT [CampaignID], [customerID], [Amount], [ccc] FROM [history] WHERE [Amount]=10").Tables(0)
        Assert.Equal("1|1|10|43|0|0", String.Join("|", h.Rows(0).ItemArray))
    End Sub
End Class

'The steps of a sale on frmSell, shared with the ticket printing tests
Public MustInherit Class SaleSteps
    ''' <summary>
    ''' The project is opened and the given menu item clicked, MenuItem14 when none is given. The
    ''' second show and the given performance are then picked, with a Pump after each step so the
    ''' form's handlers run.
    ''' </summary>
    Protected Shared Function OpenSell(ByVal perf As Integer, Optional ByVal menu As Func(Of frmMain, MenuItem) = Nothing) As frmSell
        Dim main As frmMain = OpenProject()
        If menu Is Nothing Then menu = Function(m) m.MenuItem14
        menu(main).PerformClick()
        Pump()
        Dim f As frmSell = frmSell.form
        f.ShowNamesList.SelectedIndex = 1
        f.PerfList.SelectedIndex = perf
        Pump()
        Return f
    End Function

    'Last and first name typed (the boxes upper-case what is typed), then Search and OK on the customer found
    Protected Shared Sub PickCustomer(ByVal f As frmSell, ByVal last As String, ByVal first As String)
        ' The handler for the customer dialog is queued before Search is clicked, so it is ready
        ' when that dialog opens.
        f.LNameText.Text = last
        f.FNameText.Text = first
        OnForm(Of frmCustomerInfo)(Sub(c) c.OKButn.PerformClick())
        Click(f.SearchButn)
    End Sub

    'Each seat is clicked, then given the price code
    Protected Shared Sub Price(ByVal f As frmSell, ByVal code As Char, ByVal ParamArray seats() As String)
        ' All the seats are held first, then the code is pressed once for each seat.
        For Each s As String In seats
            ClickSeat(f, s)
        Next
        For Each s As String In seats
            Key(f, code)
        Next
    End Sub

    'The mouse moves over the seat on the chart and clicks the magnifier that follows it
    Protected Shared Sub ClickSeat(ByVal f As frmSell, ByVal seat As String)
        ' The seat's image is found in ctlImage, and the move lands 4 points inside its corner so
        ' the magnifier follows onto it. The mouse-down and click on the magnifier then pick the
        ' seat, and Pump(1) lets the form handle them.
        Dim i As Integer = Array.FindIndex(ctlImage, Function(c) c.KnownAs = seat)
        Raise(f.mainPicture, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, ctlImage(i).Left + 4, ctlImage(i).Top + 4, 0))
        Raise(f.ImgMagnify, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 4, 4, 0))
        Raise(f.ImgMagnify, "OnClick", EventArgs.Empty)
        Pump(1)
    End Sub

    Protected Shared Sub Key(ByVal f As frmSell, ByVal c As Char)
        ' The price code reaches the price list as a key press, as if typed there.
        Raise(f.PRList, "OnKeyPress", New KeyPressEventArgs(c))
    End Sub

    'The Delete key in the price list takes the selected priced seats out of the sale
    Protected Shared Sub Delete(ByVal f As frmSell)
        Raise(f.PRList, "OnKeyDown", New KeyEventArgs(Keys.Delete))
    End Sub

    Protected Shared Sub Raise(ByVal c As Control, ByVal name As String, ByVal e As EventArgs)
        ' The control's non-public instance method is found by name and invoked through
        ' reflection, raising the event the way input would. A name not found leaves GetMethod
        ' returning Nothing, so the call fails.
        c.GetType().GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, New Object() {e})
    End Sub

    Protected Shared Sub Click(ByVal b As Button)
        ' Pump after the click lets queued handlers and dialogs run before the test reads the
        ' form.
        b.PerformClick()
        Pump()
    End Sub

    'The tender dialog, the confirmation (looked at, then OK unless closed) and "Print tickets?" after pressing a payment button
    Protected Shared Sub Pay(ByVal f As frmSell, ByVal butn As Button, ByVal tender As Action(Of frmPayment), Optional ByVal confirm As Action(Of frmCompleteTheSale) = Nothing, Optional ByVal print As String = "No")
        ' Every handler is queued before the button is pressed. The confirmation may already have
        ' been closed by confirm, as Cancel does, so Complete is pressed only when it is still
        ' open.
        OnForm(Of frmPayment)(tender)
        OnForm(Of frmCompleteTheSale)(Sub(c)
                                          If confirm IsNot Nothing Then confirm(c)
                                          If Not c.IsDisposed Then c.CompleteSaleButn.PerformClick()
                                      End Sub)
        Answer("Print tickets?", print)
        Click(butn)
    End Sub

    'The harness's watcher waits while a dialog handler runs, so message boxes the dialog raises then are read and closed here
    Protected Shared Function Boxed(ByVal act As Action(Of frmPayment)) As Action(Of frmPayment)
        Return Sub(p)
                   ' Every 100 ms the timer looks for visible forms with a msgbox_text field,
                   ' records "title: text" in Shown and presses their first button. OpenForms is
                   ' copied into an ArrayList first, because closing a box changes that collection
                   ' during the loop. The timer is disposed once act returns.
                   Dim t As New Timer With {.Interval = 100}
                   AddHandler t.Tick, Sub()
                                          For Each w As Form In New ArrayList(Application.OpenForms)
                                              Dim text As Reflection.FieldInfo = w.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                              If text Is Nothing OrElse Not w.Visible Then Continue For
                                              Shown.Add(w.Text & ": " & CStr(text.GetValue(w)))
                                              w.Controls.OfType(Of Button)().First().PerformClick()
                                          Next
                                      End Sub
                   t.Start()
                   act(p)
                   t.Dispose()
               End Sub
    End Function

    Protected Shared Function Held() As Integer
        ' Category -9 is the hold marker in the first performance's chart.
        Return Rows("SELECT * FROM [SC_Tempest_1] WHERE [PurchCategory]=-9").Rows.Count
    End Function

    Protected Shared Function Rows(ByVal sql As String) As DataTable
        ' Rows reads the database theDBClass numbers 1, which holds the charts and Financials.
        ' Cust reads the one numbered 0, which holds customers and gift cards. Trans opens the
        ' transactions file by its path.
        Return theDBClass.getDatasetSubset(1, sql, "").Tables(0)
    End Function

    Protected Shared Function Cust(ByVal sql As String) As DataTable
        Return theDBClass.getDatasetSubset(0, sql, "").Tables(0)
    End Function

    Protected Shared Function Trans(ByVal sql As String) As DataTable
        Return theDBClass.getGlbDataset("MT_DBases\Transactions.mdb", sql).Tables(0)
    End Function
End Class
