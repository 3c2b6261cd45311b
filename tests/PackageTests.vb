'Package sales through the package seat chart: sell, OTF, exchange, convert and return.
Public Class PackageTests
    <Fact>
    Public Sub PackageSaleHoldsTheSeatInEveryPerformanceThenSellsIt()
        Dim main As frmMain = OpenProject()
        Dim f As frmSellPKG = OpenPackage(main.MenuItem15)
        ClickSeat(f, 1, 4)
        ' Clicking the seat alone holds it in both performances with category -9 before anything
        ' is sold.
        Assert.Equal({-9, -9}, Charts("A4").Select(Function(r) CInt(r("PurchCategory"))).ToArray())
        ' Price code 1 comes to 25 per performance, times two performances, for a due of 50.
        Assert.Equal("Amount Due: $50.00", Sell(f, "1"c, "SMITH"))
        ' After the sale the seat's KnownAs carries the $PKG$ prefix in both charts.
        For Each seat As DataRow In Charts("$PKG$A4")
            Assert.Equal(1L, CLng(seat("Owner")))
            Assert.Equal(9, CInt(seat("PurchCategory")))
            Assert.Equal(1L, CLng(seat("PkgID")))
            Assert.Equal(25D, seat("AmountPaid"))
        Next
        Dim sold As DataRowCollection = DbRows(1, "SELECT * FROM [Financials] WHERE [Seat]='$PKG$A4' ORDER BY [FullShowName]")
        ' Ordering by FullShowName makes the comparison independent of insertion order.
        Assert.Equal({"SC_Tempest_1", "SC_Tempest_2"}, sold.Cast(Of DataRow).Select(Function(r) CStr(r("FullShowName"))).ToArray())
        For Each r As DataRow In sold
            Assert.Equal("SOLD", r("TransactionType"))
            Assert.Equal(1L, CLng(r("CustomerID")))
            Assert.Equal(25D, r("AmountThisSeat"))
            ' Each row holds the whole sale's total, while AmountThisSeat is one performance's
            ' share.
            Assert.Equal("50|0|0", r("TotalForSale"))
        Next
        Assert.True(CBool(DbRows(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=1")(0)("Subscriber")))
    End Sub

    <Fact>
    Public Sub SeatTakenInOnePerformanceIsNotOfferedAndASaleNeedsACustomer()
        Dim main As frmMain = OpenProject()
        Dim f As frmSellPKG = OpenPackage(main.MenuItem15)
        ClickSeat(f, 1, 1)
        Assert.Equal("Smith", f.LNameText.Text)
        ' A1 belongs to Smith in performance 2 only. The click shows the owner but adds nothing to
        ' seatList, and performance 1's free copy is not held.
        Assert.Equal(0, f.seatList.Items.Count)
        Assert.Equal(0, CInt(Charts("A1")(0)("PurchCategory")))
        ClickSeat(f, 1, 6)
        ' A6 is unpriced, so payment is refused. Code 2 then prices it at 20 for each of two
        ' performances, giving 40.
        ClickIdle(f.paymentButn0)
        PressKey(f.PRList, "2"c)
        Assert.Equal("Amount Due: $40.00", f.AmountDueLbl.Text)
        OnForm(Of frmPayment)(Sub(p) p.OKButn.PerformClick())
        ' The payment is refused again because no customer was searched. RetAllButn then frees A6
        ' in both performances.
        ClickIdle(f.paymentButn0)
        ClickIdle(f.RetAllButn)
        Assert.Equal({"Sorry: Please assign a Price Code to all selected seats...(or use the 'Return Seats' button to remove the remaining un-Price Coded selections.)",
                      "Sorry: You must make this sale to a customer ..."}, Shown.Skip(1).ToArray())
        Assert.Equal({0, 0}, Charts("A6").Select(Function(r) CInt(r("PurchCategory"))).ToArray())
        Assert.Equal(0, DbRows(1, "SELECT * FROM [Financials] WHERE [Seat] LIKE '$PKG$%'").Count)
    End Sub

    <Fact>
    Public Sub OtfPackageAddsUpItsPerformancesAndSellsAndPrintsTheSeatInEach()
        Dim main As frmMain = OpenProject()
        UseDialog(Of frmOTFPKG)(
            Sub(o)
                o.List1.SelectedIndex = 0
                ClickIdle(o.AddButn)
                ' The same performance is added twice, and the second add is refused. Item 1 then
                ' gives the package its second performance.
                ClickIdle(o.AddButn)
                o.List1.ClearSelected()
                o.List1.SelectedIndex = 1
                ClickIdle(o.AddButn)
                ClickIdle(o.exitButton)
            End Sub)
        OpenMenu(main.MenuItem10)
        Assert.Contains("Sorry: This Show/Performance is already listed on the package...", Shown)
        ' The sale screen stays open after the OTF dialog exits and is reached through its Form
        ' property.
        Dim f As frmSellPKG = frmSellPKG.Form
        Assert.Equal(2, f.PerfList.Items.Count)
        ClickSeat(f, 3, 4)
        Dim since As Date = Now
        ' Price code 1 gives 20 per performance here, 40 in all, against 50 on the demo package.
        Assert.Equal("Amount Due: $40.00", Sell(f, "1"c, "SMITH", "Yes"))
        ' OTF tickets log the bare seat name; package tickets below log the $PKG$ name.
        Assert.Equal({"C4", "C4"}, Printed())
        Assert.Equal(2, Text.RegularExpressions.Regex.Matches(PdfText(since, "C4"), "Balcony +C4").Count)
        For Each seat As DataRow In Charts("$OTF$C4")
            Assert.Equal(1L, CLng(seat("Owner")))
            Assert.Equal(20D, seat("AmountPaid"))
        Next
        Dim sold As DataRowCollection = DbRows(1, "SELECT * FROM [Financials] WHERE [Seat]='$OTF$C4' AND [TransactionType]='SOLD'")
        Assert.Equal(2, sold.Count)
        Assert.Equal(20D, sold(0)("AmountThisSeat"))
    End Sub

    <Fact>
    Public Sub PackageTicketsPrintForEverySeatInEveryPerformance()
        Dim main As frmMain = OpenProject()
        Dim f As frmSellPKG = OpenPackage(main.MenuItem15)
        'Smith has no mailing address for the label
        Assert.True(theDBClass.doCustomerExecute("UPDATE [theCustomers] SET [MAddLine1]=NULL, [MCity]=NULL, [MState]=NULL, [MZip]=NULL WHERE [CustomerID]=1"))
        ' Set directly rather than clicked, so its state does not depend on where the toggle
        ' started.
        main.MenuItem7.Checked = True
        ClickSeat(f, 1, 4)
        ClickSeat(f, 1, 5)
        ' Of the two seats, one is priced with code 2 here and the other with code 1 in Sell. The
        ' receipt then totals 2 × 20 + 2 × 25 = 90.
        PressKey(f.PRList, "2"c)
        Dim since As Date = Now
        Sell(f, "1"c, "SMITH", "Yes")
        ' Called only for its own check that the label was printed; the returned text is not used.
        PdfText(since, "John Smith") 'the label prints
        ' Ordered by Seats, so the A4 rows come before A5 whatever order they printed in.
        Assert.Equal({"$PKG$A4", "$PKG$A4", "$PKG$A5", "$PKG$A5"}, Printed())
        'each seat prints its own allocation and category, and the receipt adds them up
        Dim tickets As String = PdfText(since, "Senior")
        Assert.Equal(2, Text.RegularExpressions.Regex.Matches(tickets, "Senior +\$20\.00").Count)
        Assert.Equal(2, Text.RegularExpressions.Regex.Matches(tickets, "Adult +\$25\.00").Count)
        Assert.Contains("$90.00", PdfText(since, "This Is Your Receipt"))
    End Sub

    <Fact>
    Public Sub ExchangeMovesTheSoldPackageSeatInEveryPerformance()
        Dim main As frmMain = OpenProject()
        SellAndClose(main, 4, "1"c, "SMITH")
        Dim f As frmSellPKG = OpenPackage(main.MenuItem18)
        Assert.Equal("XCHG PKG", f.Label1.Text)
        ClickSeat(f, 1, 4)
        ' The first click picks the sold A4 and the second picks B4, in row 2, as its replacement.
        ClickSeat(f, 2, 4)
        Answer("Print tickets?", "No")
        ClickIdle(f.ExchangeButn)
        Assert.Contains("Thank You!: This EXCHANGE Has Been Completed", Shown)
        ' A4 is found again under its bare name, free and unpriced, in both performances.
        For Each seat As DataRow In Charts("A4")
            Assert.Equal(0L, CLng(seat("Owner")))
            Assert.Equal(0, CInt(seat("PurchCategory")))
        Next
        For Each seat As DataRow In Charts("$PKG$B4")
            Assert.Equal(1L, CLng(seat("Owner")))
            Assert.Equal(9, CInt(seat("PurchCategory")))
        Next
        Assert.Equal(2, DbRows(1, "SELECT * FROM [Financials] WHERE [Seat]='$PKG$A4' AND [TransactionType]='SOLD/EXCHANGE'").Count)
        Assert.Equal(2, DbRows(1, "SELECT * FROM [Financials] WHERE [Seat]='$PKG$B4' AND [TransactionType]='SOLD_EXCHG' AND [CustomerID]=1").Count)
        Assert.Equal(2, DbRows(1, "SELECT * FROM [Financials] WHERE [Seat]='$PKG$B4' AND [TransactionType]='SOLD_EXCHG' AND [PriceModel]=1").Count)
        ' Four EXCHANGE rows are logged for this one seat exchanged across two performances.
        Assert.Equal(4, DbRows(2, "SELECT * FROM [Transactions] WHERE [TransType]='EXCHANGE'").Count)
    End Sub

    <Fact>
    Public Sub ConvertAPackageReservationIntoASale()
        Dim main As frmMain = OpenProject()
        SellAndClose(main, 5, "R"c, "JONES")
        For Each seat As DataRow In Charts("$PKG$A5")
            ' Code R reserves the seat with category -97 in both performances.
            Assert.Equal(-97, CInt(seat("PurchCategory")))
        Next
        Dim f As frmSellPKG = OpenPackage(main.MenuItem23)
        Assert.Equal("CNVRT PKG", f.Label1.Text)
        ClickSeat(f, 1, 5)
        ' Clicking the reserved seat on the convert screen fills in the holder's name.
        Assert.Equal("Jones", f.LNameText.Text)
        Assert.Equal("Amount Due: $50.00", Sell(f, "1"c, "JONES"))
        For Each seat As DataRow In Charts("$PKG$A5")
            Assert.Equal(9, CInt(seat("PurchCategory")))
            Assert.Equal(2L, CLng(seat("Owner")))
        Next
        ' Only two rows exist for the seat, both SOLD. No row is left with a reservation type.
        Dim fin As DataRowCollection = DbRows(1, "SELECT * FROM [Financials] WHERE [Seat]='$PKG$A5'")
        Assert.Equal(2, fin.Count)
        For Each r As DataRow In fin
            Assert.Equal("SOLD", r("TransactionType"))
            Assert.Equal(9, CInt(r("PurchCategory")))
            Assert.Equal("50|0|0", r("TotalForSale"))
        Next
    End Sub

    <Fact>
    Public Sub MakeAvailableReturnsAPackageReservation()
        Dim main As frmMain = OpenProject()
        SellAndClose(main, 5, "R"c, "JONES")
        Dim f As frmSellPKG = OpenPackage(main.MenuItem23)
        ClickSeat(f, 1, 5)
        ' The reservation is returned instead of converted, so the seat loses its prefix and is
        ' free again.
        ClickIdle(f.CnvertReturnSeatsButn)
        Assert.Contains("Reservation Returned: This Package Reservation to: Mary Jones has been returned. The seats have been returned to AVAILABLE.", Shown)
        For Each seat As DataRow In Charts("A5")
            Assert.Equal(0L, CLng(seat("Owner")))
            Assert.Equal(0, CInt(seat("PurchCategory")))
            Assert.Equal(0D, seat("AmountPaid"))
        Next
        ' Each performance's Financials row becomes RSRV/AVAIL.
        Assert.Equal({"RSRV/AVAIL", "RSRV/AVAIL"}, DbRows(1, "SELECT * FROM [Financials] WHERE [Seat]='$PKG$A5'").Cast(Of DataRow).Select(Function(r) CStr(r("TransactionType"))).ToArray())
    End Sub

    'Seat `col` of row A sold (or reserved, code R) on the package sale screen, which is then closed.
    Private Sub SellAndClose(ByVal main As frmMain, ByVal col As Integer, ByVal code As Char, ByVal lastName As String)
        Dim f As frmSellPKG = OpenPackage(main.MenuItem15)
        ClickSeat(f, 1, col)
        Sell(f, code, lastName)
        ' Closing the screen lets the next OpenPackage start with a fresh selection.
        ClickIdle(f.ExitButn)
    End Sub

    'Prices the selected seat with `code`, sells it to the customer found by `lastName` for cash and answers `print` to "Print tickets?"; gives the amount due before paying.
    Private Function Sell(ByVal f As frmSellPKG, ByVal code As Char, ByVal lastName As String, Optional ByVal print As String = "No") As String
        ' Pricing first makes AmountDueLbl show the due before the customer and payment steps.
        PressKey(f.PRList, code)
        Sell = f.AmountDueLbl.Text
        f.LNameText.Text = lastName
        OnForm(Of frmCustomerInfo)(Sub(c) c.OKButn.PerformClick())
        ClickIdle(f.SearchButn)
        ' The payment and complete-sale dialogs are queued in the order paymentButn0 opens them.
        OnForm(Of frmPayment)(Sub(p) p.OKButn.PerformClick())
        OnForm(Of frmCompleteTheSale)(Sub(c) c.CompleteSaleButn.PerformClick())
        Answer("Print tickets?", print)
        ClickIdle(f.paymentButn0)
    End Function

    'The package screen from its menu item, with the demo package picked.
    Private Function OpenPackage(ByVal item As MenuItem) As frmSellPKG
        item.PerformClick()
        Pump()
        ' Index 1 picks the demo package, and the pump lets its chart load before seats are
        ' clicked.
        frmSellPKG.Form.ShowNamesList.SelectedIndex = 1
        Pump()
        Return frmSellPKG.Form
    End Function

    'A click on a seat as the mouse does it. Seat (row, col) is drawn at Left 10 + 12 col, Top 14 row; the chart's MouseMove
    'snaps the pointer to that cell and puts the magnifier over the seat, whose Click takes it.
    Private Sub ClickSeat(ByVal f As frmSellPKG, ByVal row As Integer, ByVal col As Integer)
        ' Worked example for seat (1, 4): x = 12 × 5 + 5 = 65, which lies inside the cell spanning
        ' 58 to 70; y = 14 + 5 = 19, 5 below the row top of 14.
        Raise(f.mainPicture, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 12 * (col + 1) + 5, 14 * row + 5, 0))
        ' The point (5, 5) is relative to the magnifier, which the MouseMove above placed over the
        ' seat.
        Raise(f.ImgMagnify, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Raise(f.ImgMagnify, "OnClick", EventArgs.Empty)
        Pump()
    End Sub

    Private Sub PressKey(ByVal c As Control, ByVal key As Char)
        Raise(c, "OnKeyPress", New KeyPressEventArgs(key))
        Pump()
    End Sub

    Private Sub Raise(ByVal c As Control, ByVal handler As String, ByVal e As EventArgs)
        ' These handlers are protected, so they are reached through reflection on Control's
        ' non-public instance methods. Invoke still dispatches to overrides in the form's
        ' controls.
        GetType(Control).GetMethod(handler, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, New Object() {e})
    End Sub

    'The seats of the tickets printed, in order.
    Private Function Printed() As String()
        ' Seats is text, so $PKG$A4 sorts before $PKG$A5.
        Return DbRows(2, "SELECT [Seats] FROM [Transactions] WHERE [TransType]='TICKET_PRINT' ORDER BY [Seats]").Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray()
    End Function

    'The seat's row in the charts of performances 1 and 2.
    Private Function Charts(ByVal knownAs As String) As DataRow()
        ' Element 0 is performance 1 and element 1 is performance 2. Indexing (0) throws if a
        ' chart has no row with that name.
        Return {DbRows(1, "SELECT * FROM [SC_Tempest_1] WHERE [KnownAs]='" & knownAs & "'")(0), DbRows(1, "SELECT * FROM [SC_Tempest_2] WHERE [KnownAs]='" & knownAs & "'")(0)}
    End Function
End Class
