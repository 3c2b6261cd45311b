'The Reports window (frmReport) run as a user runs it on the demo project Spring: pick the report type, the show and
'performance, the timeframe, then Run Report, and read the report as it prints. The demo sales are on performance 2.
Public Class ReportTests
    ''' <summary>
    ''' AddHours(19.5) puts both performances at 7:30 PM, one and two weeks from today. The expected
    ''' report rows are built from these values, so they must match the demo performance times.
    ''' </summary>
    Private ReadOnly perf1 As Date = Today.AddDays(7).AddHours(19.5)
    Private ReadOnly perf2 As Date = Today.AddDays(14).AddHours(19.5)

    'The demo project open and Reports clicked.
    Private Function OpenReports() As frmReport
        Dim main As frmMain = OpenProject()
        ' Clearing the default instance makes MenuItem32 build a new frmReport instead of reusing
        ' one left open by an earlier test.
        Global.LorleLin.My.MyProject.Forms.frmReport = Nothing
        main.MenuItem32.PerformClick()
        Pump()
        ' Shown is cleared so the assertions see only messages raised by the report steps.
        Shown.Clear()
        Return frmReport.form
    End Function

    'Picks the type and the show, ticks "Use ALL DATA" unless told not to, runs the report and returns its texts.
    Private Function Run(ByVal f As frmReport, ByVal type As String, Optional ByVal show As String = "Tempest", Optional ByVal allData As Boolean = True) As List(Of String)
        ' IndexOf needs the exact item text, including its leading " - ".
        f.RptTypeList.SelectedIndex = f.RptTypeList.Items.IndexOf(type)
        ' FindString matches the start of an item, so "Tempest" picks the first show whose name
        ' begins with it.
        f.ShowNamesList.SelectedIndex = f.ShowNamesList.FindString(show)
        f.UseAllCheck.Checked = allData
        f.GOButn.PerformClick()
        Pump()
        Return Texts(f)
    End Function

    'The report as printed, one line of the PDF a string with its spaces run together and today's date-times read as
    '"TODAY": every page with Print All Pages, or one page paged to and printed with Print This Page.
    Private Function Texts(ByVal f As frmReport, Optional ByVal page As Integer = 0) As List(Of String)
        Dim since As Date = Now
        ' The page is set before Button1 is clicked, so the page being shown is the one printed.
        If page <> 0 Then f.PScroll.Value = page
        If page = 0 Then f.PrintButn.PerformClick() Else f.Button1.PerformClick()
        ' PdfText is told how many pages to expect: every page of the scroll bar's range, or just
        ' 1.
        Dim text As String = PdfText(since, "Page: ", If(page = 0, f.PScroll.Maximum, 1))
        Dim stamp As New Text.RegularExpressions.Regex(Format(Now, "M/d/yyyy") & " \d+:\d\d:\d\d [AP]M")
        ' Splitting on spaces and rejoining with one space collapses the layout padding pdftotext
        ' adds, so "Smith,   John" becomes "Smith, John". Each of today's date-times then becomes
        ' TODAY, giving rows like "Smith, John TODAY ...".
        Return text.Split(ControlChars.Lf).Select(Function(s) stamp.Replace(String.Join(" ", s.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)), "TODAY")).ToList()
    End Function

    'Changes the demo project's rows as the program's own sales and refunds write them.
    Private Sub Project(ByVal sql As String)
        ' The database's error string becomes the assertion message, so failing SQL reports its
        ' cause.
        Assert.True(theDBClass.doProjectExecute(sql), theDBClass.DBErrorString)
    End Sub

    <Fact>
    Public Sub PromoterInformationCountsEachPerformancesSales()
        Dim rows As List(Of String) = Run(OpenReports(), " - One Show")
        ' Performance 1 has no sales. Performance 2 has two seats for $55.00 (30 + 25), so the
        ' totals row equals performance 2's figures.
        Assert.Contains("Tempest " & Format(perf1, "MM/dd/yy hh:mm tt") & " 0 $0.00 - $0.00 => $0.00 0/0/0 $0.00 $0.00", rows)
        Assert.Contains("Tempest " & Format(perf2, "MM/dd/yy hh:mm tt") & " 2 $55.00 - $0.00 => $55.00 1/0/1 $0.00 $55.00", rows)
        Assert.Contains("2 $55.00 - $0.00 => $55.00 1/0/1 $0.00 $55.00", rows)
    End Sub

    <Fact>
    Public Sub ReservationsEachPerformanceShowTheReservedSeatOnItsPerformancesPage()
        Dim f As frmReport = OpenReports()
        Run(f, " - Reserved ... One Show - Each Performance")
        ' One page per performance. The reserved seat A3 belongs to performance 2, so page 1 must
        ' not list it.
        Assert.Equal(2, f.AxViewPro1.TotalPages)
        Assert.DoesNotContain(Texts(f, 1), Function(s) s.EndsWith(" A3"))
        Dim page2 As List(Of String) = Texts(f, 2)
        Assert.Contains(Format(perf2, "M/d/yyyy h:mm:ss tt"), page2)
        Assert.Contains("Jones, Mary TODAY A3", page2)
    End Sub

    <Fact>
    Public Sub CompSummaryCountsEachOwnersCompSeats()
        Dim rows As List(Of String) = Run(OpenReports(), " - Summary ... One Show - All Performances")
        ' Mary Jones owns the one comp seat, so both her count and the total are 1.
        Assert.Contains("Jones, Mary 1", rows)
        Assert.Contains("Total 1", rows)
    End Sub

    <Fact>
    Public Sub CompsByCategoryListEachCategorysComps()
        Dim rows As List(Of String) = Run(OpenReports(), " - Summary ... By Category")
        Assert.Contains("Jones, Mary TODAY 1", rows)
        ' Every category is listed even when it is empty, which is why Sponsor shows 0.
        Assert.Contains("Press 1", rows)
        Assert.Contains("Sponsor 0", rows)
    End Sub

    <Fact>
    Public Sub DiscountSummaryTotalsEachCouponLeavingOutSaleWideRows()
        Dim f As frmReport = OpenReports()
        ' DiscountAmt is "amount|code". SPRING10 totals 5.00 over Smith's 30.00 sale, and MANUAL
        ' shows in brackets as 2.00 over A2's 25.00. Any SALEWIDE row of customer 1 gets SPRING10
        ' too, so a count of 1 shows such rows are skipped.
        Project("UPDATE [Financials] SET [DiscountAmt]='5|SPRING10' WHERE [CustomerID]=1")
        Project("UPDATE [Financials] SET [DiscountAmt]='2|MANUAL' WHERE [Seat]='A2'")
        Dim rows As List(Of String) = Run(f, " - Summary", "ALL")
        Assert.Contains("SPRING10 1 5.00 30.00", rows)
        Assert.Contains("<< MANUAL >> 1 2.00 25.00", rows)
    End Sub

    <Fact>
    Public Sub SeatingForOnePerformanceListsTheOwnersOfItsSeats()
        Dim f As frmReport = OpenReports()
        ' Choosing this type brings up the performance list. GO without a performance raises the
        ' message checked below.
        f.RptTypeList.SelectedIndex = f.RptTypeList.Items.IndexOf(" - One Performance")
        Assert.True(f.cboxPerformances.Visible)
        f.ShowNamesList.SelectedIndex = 0
        Assert.Equal(2, f.cboxPerformances.Items.Count)
        f.GOButn.PerformClick()
        Assert.Contains("Sorry: Please select a PERFORMANCE for this report...", Shown)

        ' Index 1 is performance 2, where the demo sales are.
        f.cboxPerformances.SelectedIndex = 1
        f.GOButn.PerformClick()
        Dim rows As List(Of String) = Texts(f, 1)
        'the performance's few seats make one page, with no page of only its heading after it
        Assert.Equal(1, f.PScroll.Maximum)
        Assert.Contains("Performance: " & Format(perf2, "ddd MMM dd, yyyy hh:mmtt"), rows)
        ' After the column heading, with blank lines dropped, the first three rows are the owned
        ' seats in name order. The fast-sale seat A2 has no owner name and is absent.
        Assert.Equal({"Jones, Mary A3", "Jones, Mary B1", "Smith, John A1"}, rows.SkipWhile(Function(s) s <> "Last, First name Seat").Skip(1).Where(Function(s) s <> "").Take(3))
        Assert.DoesNotContain(rows, Function(s) s.EndsWith(" A2"))
    End Sub

    <Fact>
    Public Sub GiftCardSalesSummaryTotalsTheCardsSoldAndTheCardBrands()
        Dim f As frmReport = OpenReports()
        ' The credit-paid card adds $20.00 to the $35.00 of the demo cards (25 + 10), making
        ' $55.00. The 4111 number is counted under VISA/MASTERCARD.
        GiftCardSold("0|0|20", "4111111111111111")
        Dim rows As List(Of String) = Run(f, " - Sales Summary")
        Assert.Contains("Jones, Mary (1002) TODAY 10.00 0.00 0.00 10.00", rows)
        Assert.Contains("Smith, John (1001) TODAY 25.00 0.00 0.00 25.00", rows)
        Assert.Contains("$35.00 $0.00 $20.00 $55.00", rows)
        Assert.Contains("VISA/MASTERCARD: $20.00", rows)
    End Sub

    <Fact>
    Public Sub GiftCardBalancesInCardOrderAndOnlyTheZeroBalances()
        Dim f As frmReport = OpenReports()
        Dim rows As List(Of String) = Run(f, " - Report by Card Number Order")
        ' The range check makes 1001 appear before 1002. A missing 1001 gives an index of -1 and
        ' fails the lower bound.
        Assert.InRange(rows.IndexOf("1001 Smith, John $25.00 TODAY"), 0, rows.IndexOf("1002 Jones, Mary $10.00 TODAY") - 1)
        f.GCOption2.Checked = True
        ' The demo cards all have balances, so with GCOption2 checked, no 100x card may be listed.
        Assert.DoesNotContain(Run(f, " - Report by Card Number Order"), Function(s) s.StartsWith("100"))
    End Sub

    <Fact>
    Public Sub CardReceiptsListEachCardSaleAndInternetSalesOnlyWebOrders()
        Dim f As frmReport = OpenReports()
        Dim card As New cypher
        ' Smith's rows become a $31 internet credit sale with a Visa number, and the fast sale
        ' becomes $26 on a Discover number. The cash gift card of 20 is not a card receipt, so it
        ' must not change the DISCOVER total.
        Project("UPDATE [Financials] SET [TotalForSale]='0|0|31', [Internet]=True, [PNRef]='NO_AUTH', [CreditCardNumber]='" & card.EncryptString("4111111111111111", "", "") & "' WHERE [CustomerID]=1")
        Project("UPDATE [Financials] SET [TotalForSale]='0|0|26', [PNRef]='NO_AUTH', [CreditCardNumber]='" & card.EncryptString("6011000000000004", "", "") & "' WHERE [CustomerID]=-1")
        GiftCardSold("20|0|0", "")
        Dim rows As List(Of String) = Run(f, " - Credit Card Receipts")
        Assert.Contains("Smith, John(I) TODAY (V)4111111111111111 NO_AUTH 31.00", rows)
        Assert.Contains("Fast Sale TODAY (D)6011000000000004 NO_AUTH 26.00", rows)
        Assert.Contains("DISCOVER: $26.00", rows)

        ' The internet report keeps only the Smith row (marked "(I)"), shows its amount without
        ' cents, and totals VISA/MASTERCARD at $31.00.
        rows = Run(f, " - Internet Ticket Sales")
        Assert.Contains("Smith, John(I) TODAY (V)4111111111111111 NO_AUTH 31", rows)
        Assert.DoesNotContain(rows, Function(s) s.StartsWith("Fast Sale"))
        Assert.Contains("VISA/MASTERCARD: $31.00", rows)
    End Sub

    <Fact>
    Public Sub MediaSourcesCountTheSeatsTaggedWithEachSource()
        Dim f As frmReport = OpenReports()
        ' Both sales get the same AuthCode, so their two seats are counted under one source on the
        ' Newspaper row.
        Project("UPDATE [Financials] SET [AuthCode]='10' WHERE [CustomerID] IN (1, -1)")
        Dim rows As List(Of String) = Run(f, " - Media Sources")
        Assert.Contains("Media Sources - Tempest", rows)
        Assert.Contains("Newspaper: 2 WSPR FM Website", rows)
    End Sub

    <Fact>
    Public Sub MerchandiseSplitsEachSaleByTender()
        Dim f As frmReport = OpenReports()
        ' The MERCH row copies A1's timestamp so it falls in the reported period. Its 10|5|0 split
        ' shows as $10.00 cash, $5.00 check with {1234}, and a $15.00 total.
        Project("INSERT INTO [Financials] ([TransactionType], [timestamp], [CheckNumber], [TotalForSale], [Memo], [PurchCategory], [CustomerID], [AmountThisSeat]) " &
                "SELECT 'MERCH', [timestamp], '1234', '10|5|0', 'JONES, MARY purchased 2 Posters', 9, 2, 15 FROM [Financials] WHERE [Seat]='A1'")
        Dim rows As List(Of String) = Run(f, " - Merchandise")
        Assert.Contains("Jones, Mary TODAY $10.00 $5.00{1234} $0.00 $15.00", rows)
        Assert.Contains("Merchandise... 2 Posters :", rows)
        Assert.Contains("Grand Totals $10.00 $5.00 $0.00 $15.00", rows)
    End Sub

    <Fact>
    Public Sub CustomerReceiptsSplitEverySaleAndGiftCardByTender()
        Dim rows As List(Of String) = Run(OpenReports(), " - Customer Receipts")
        ' The grand total $92.00 is 26 + 31 + 10 + 25: the two ticket sales plus the two demo gift
        ' cards.
        Assert.Contains("Fast Sale TODAY $26.00 $0.00 $0.00 {$0.00}", rows)
        Assert.Contains("Smith, John TODAY $31.00 $0.00 $0.00 {$0.00}", rows)
        Assert.Contains("Tempest " & Format(perf2, "ddd MMM dd, yyyy hh:mmtt") & " -- A3, B1,", rows)
        Assert.Contains("Jones, Mary TODAY $10.00 0.00 0.00", rows)
        Assert.Contains("$92.00 $0.00 $0.00 {$0.00}", rows)
    End Sub

    <Fact>
    Public Sub NamesAndTicketsCountEachBuyersSeats()
        Dim rows As List(Of String) = Run(OpenReports(), " - One Show - Names and # Tickets, All Perfs")
        ' Jones owns A3 and B1 and Smith owns A1, hence the counts 2 and 1.
        Assert.Contains("Jones, Mary 217-555-0102 2", rows)
        Assert.Contains("Smith, John 217-555-0101 1", rows)
    End Sub

    <Fact>
    Public Sub SalesSummaryTotalsEachPriceForTheShowAndForEachPerformance()
        Dim f As frmReport = OpenReports()
        Dim rows As List(Of String) = Run(f, " - One Show - All Performances")
        Assert.Contains("Orchestra Seating -- Adult $30.00 1 $30.00 $0.00 $30.00", rows)
        Assert.Contains("Orchestra Seating -- Senior $25.00 1 $25.00 $0.00 $25.00", rows)
        Assert.Contains("Comp Seats 1", rows)
        Assert.Contains("Reserved Seats 1", rows)
        ' Only the two priced seats count as sold, for 55.00. The comp and the reserved seat are
        ' counted on their own rows.
        Assert.Contains("2 Tickets Sold: 55.00", rows)
        Assert.Contains("Grand Total(minus Gift Cards): $55.00", rows)

        rows = Run(f, " - One Show - Each Performance")
        ' Where keeps page order: performance 1 with no sales first, then performance 2.
        Assert.Equal({"0 Tickets Sold: 0.00", "2 Tickets Sold: 55.00"}, rows.Where(Function(s) s.EndsWith(" Tickets Sold: 0.00") Or s.EndsWith(" Tickets Sold: 55.00")))
    End Sub

    <Fact>
    Public Sub SalesActivityListsEachSoldSeatWithItsTotal()
        Dim rows As List(Of String) = Run(OpenReports(), " - Show & Performance Sales Activity")
        Dim perf As String = Format(perf2, "ddd MMM dd, yyyy hh:mmtt")
        ' Starting at the first Smith row and skipping blanks, the next three rows are the two
        ' sales followed by their $55.00 total.
        Assert.Equal({"Smith, John TODAY " & perf & " A1 $30.00 $0.00 $30.00", "Fast Sale TODAY " & perf & " A2 $25.00 $0.00 $25.00", "$55.00"}, rows.SkipWhile(Function(s) Not s.StartsWith("Smith")).Where(Function(s) s <> "").Take(3))
        Assert.Contains("Complimentary Seats: 1", rows)
        Assert.Contains("Reserved Seats: 1", rows)
    End Sub

    'A gift card sold to Smith as frmMerchandise records it, paid with `tender` ("cash|check|credit") and the card `number`.
    Private Sub GiftCardSold(ByVal tender As String, ByVal number As String)
        Assert.True(theDBClass.doCustomerExecute("INSERT INTO [GCFinancials] ([TransactionType], [PurchCategory], [timestamp], [CustomerID], [GiftCardID], [AmountThisSeat], [TotalAmtThisSale], [TotalForSale], [Memo], [CreditCardNumber], [PNRef], [AuthCode]) " &
            "SELECT 'SOLD_GC', 50, [timestamp], 1, '1003', 20, 20, '" & tender & "', [Memo], '" & New cypher().EncryptString(number, "", "") & "', 'NO_AUTH', '' FROM [GCFinancials] WHERE [GiftCardID]='1001'"), theDBClass.DBErrorString)
    End Sub

    'Smith holds seat C1 of the Season package, whose first performance is Tempest 1.
    Private Sub SellSeasonSeat()
        ' C1 of Tempest 1 becomes Smith's package seat. It is renamed, given PkgID 1, and given
        ' A1's DateSold so it falls in the same timeframe.
        Project("UPDATE [SC_Tempest_1] SET [KnownAs]='$PKG$C1', [PkgID]=1, [PurchCategory]=9, [Owner]=1, [DateSold]=(SELECT [DateSold] FROM [SC_Tempest_2] WHERE [KnownAs]='A1') WHERE [KnownAs]='C1'")
    End Sub

    <Fact>
    Public Sub SubscriptionSummaryCountsPackageSeatsAtThePackagePrice()
        Dim f As frmReport = OpenReports()
        SellSeasonSeat()
        ' The seat is counted at the $50.00 package price rather than a seat price.
        Assert.Contains("Package Name: Season ... SOLD SEATS: 1 ... $50.00", Run(f, " - Subscription Sales Summary"))
    End Sub

    <Fact>
    Public Sub SubscribersListNamesEachPackageHolder()
        Dim f As frmReport = OpenReports()
        SellSeasonSeat()
        Assert.Contains("Smith, John $PKG$C1 Season", Run(f, " - Subscribers List Detail"))
    End Sub

    <Fact>
    Public Sub SettlementAddsDonationsAndGiftCardsToTheSales()
        Dim rows As List(Of String) = Run(OpenReports(), " - Settlement Report ... Full")
        Assert.Contains("Smith, John TODAY $50.00 $0.00 $0.00", rows)
        Assert.Contains("Jones, Mary TODAY $10.00 $0.00 $0.00", rows)
        Assert.Contains("Grand Totals $142.00 $0.00 $0.00 $0.00", rows)
        Assert.Contains("Tempest 57.00 0.00 0.00 0.00 0.00 0.00 0.00", rows)
    End Sub

    <Fact>
    Public Sub CustomerReceiptsTotalsAddEveryProjectAndTheGiftCards()
        Dim rows As List(Of String) = Run(OpenReports(), " - Customer Receipts Totals")
        Assert.Contains(rows, Function(s) s.StartsWith("Spring $57.00 $0.00 $0.00 "))
        Assert.Contains(rows, Function(s) s.StartsWith("GIFT CARDS SOLD $35.00 $0.00 $0.00 "))
        Assert.Contains(rows, Function(s) s.StartsWith("Grand Totals $92.00 $0.00 $0.00 "))
    End Sub

    <Fact>
    Public Sub SalesConcentrationCountsTheSalesInTheirHour()
        Dim rows As List(Of String) = Run(OpenReports(), " - Sales Concentration Detail")
        ' Every hour row contains " - " and a ":59 " end time, which tells them apart from the
        ' other report lines.
        Dim hours As List(Of String) = rows.Where(Function(s) s.Contains(" - ") AndAlso s.Contains(":59 ")).ToList()
        Assert.Equal(24, hours.Count)
        ' Exactly one of the 24 hour rows is non-zero, and it ends " 3 0", so all three counted
        ' sales fall in one hour.
        Assert.EndsWith(" 3 0", Assert.Single(hours, Function(s) Not s.EndsWith(" 0 0")))
    End Sub

    <Fact>
    Public Sub CustomersWithNoSalesLastMonthAreEveryCustomerWhoBoughtThisMonth()
        Dim f As frmReport = OpenReports()
        ' The type is chosen first so that VerisignChk and TFOption5 can be set for it. Run then
        ' selects the same type again with allData False, leaving them in place.
        f.RptTypeList.SelectedIndex = f.RptTypeList.Items.IndexOf(" - Customers with NO SALES")
        f.VerisignChk.Checked = False
        f.TFOption5.Checked = True
        Dim rows As List(Of String) = Run(f, " - Customers with NO SALES", "", False)
        Assert.Contains(rows, Function(s) s.StartsWith("Jones, Mary 217-555-0102 "))
        Assert.Contains(rows, Function(s) s.StartsWith("Smith, John 217-555-0101 "))
        Assert.Contains("Total Customer Count without Sales: 2", rows)
    End Sub

    <Fact>
    Public Sub RefundsListTheRefundedSeatUnderItsPerformance()
        Dim f As frmReport = OpenReports()
        Project("INSERT INTO [Financials] ([TransactionType], [timestamp], [FullShowName], [Seat], [CustomerID], [TotalForSale], [AmountThisSeat], [Show], [Performance], [Memo]) " &
                "SELECT 'REFUND', [timestamp], [FullShowName], [Seat], [CustomerID], '30|0|0', 30, [Show], [Performance], [Memo] FROM [Financials] WHERE [Seat]='A1'")
        For Each type As String In {" - One Show - Each Performance REFUNDs", " - All Shows - Each Performance REFUNDs"}
            Dim rows As List(Of String) = Run(f, type)
            Assert.Contains("Smith, John TODAY A1 $30.00", rows)
            Assert.Contains("Grand Total Refunds for this report: $30.00", rows)
        Next
        ' No message box may appear while either report runs.
        Assert.Empty(Shown)
    End Sub

    <Fact>
    Public Sub TypedDatesBecomeTheTimeframe()
        Dim f As frmReport = OpenReports()
        f.TFOption0.Checked = True
        ' Typing the dates switches the timeframe to TFOption6 by itself, as the next assertion
        ' checks. There were no sales in that range, so all totals are zero.
        f.Begintext.Text = "01/01/20"
        f.Endtext.Text = "12/31/20"
        Assert.True(f.TFOption6.Checked)
        Dim rows As List(Of String) = Run(f, " - Customer Receipts", "", False)
        Assert.Contains(rows, Function(s) s.StartsWith("Beginning: 01/01/20 "))
        Assert.Contains("$0.00 $0.00 $0.00 {$0.00}", rows)

        ' The begin date is kept and the end date moved to today, so the range now covers every
        ' demo sale and totals $92.00.
        f.TFOption0.Checked = True
        f.Endtext.Text = Format(Today, "MM/dd/yy")
        Assert.Contains("$92.00 $0.00 $0.00 {$0.00}", Run(f, " - Customer Receipts", "", False))
    End Sub

    <Fact>
    Public Sub PrintThisPagePrintsOnlyThePageShown()
        Dim f As frmReport = OpenReports()
        Run(f, " - Customer Receipts")
        f.PScroll.Value = 2
        Dim since As Date = Now
        f.Button1.PerformClick()
        Dim text As String = PdfText(since, "Sale-Wide Fee Total")
        ' pdftotext ends each page with a form feed, so one form feed means exactly one page was
        ' printed. "Fast Sale" is only on the first page.
        Assert.Equal(1, text.Count(Function(c) c = ControlChars.FormFeed))
        Assert.DoesNotContain("Fast Sale", text)
    End Sub

    <Fact>
    Public Sub LogoPickedWithItsButtonIsKeptAndPrinted()
        Dim f As frmReport = OpenReports()
        Assert.False(f.btnLogo.Enabled)
        f.chkWithLogo.Checked = True
        Assert.True(f.btnLogo.Enabled)
        Dim logo As String = IO.Path.Combine(driveMap, "logo.png")
        ' A 30 by 20 navy PNG is written for the button to pick.
        Using b As New Drawing.Bitmap(30, 20)
            Drawing.Graphics.FromImage(b).Clear(Drawing.Color.Navy)
            b.Save(logo, Drawing.Imaging.ImageFormat.Png)
        End Using
        Try
            PickFile(logo)
            f.btnLogo.PerformClick()
            Assert.Equal(logo, f.txtLogo.Text)
            ' The picked path is saved in the config under reportLogoImage.
            Assert.Contains("""reportLogoImage"" value=""" & logo & """", IO.File.ReadAllText(AppDomain.CurrentDomain.BaseDirectory & "ZALVINIA.config"))
            Run(f, " - Customer Receipts")
            ' Each printed report is expected to carry two images once the logo is on.
            Assert.Equal(2, PrintedImages())
            'the next start reads the logo back from the config
            LorleLin.Init()
            Run(f, " - Customer Receipts")
            Assert.Equal(2, PrintedImages())
            Assert.Empty(Shown)
        Finally
            ' Resetting in Finally keeps later tests from printing the logo even when an assertion
            ' above fails.
            UpdateConfig("reportLogoImage", "NONE")
        End Try
        f.chkWithLogo.Checked = False
        ' Unchecking the box disables the logo button again.
        Assert.False(f.btnLogo.Enabled)
    End Sub

    'The images of the PDF printed last (pdfimages lists two heading lines, then one line an image).
    Private Function PrintedImages() As Integer
        Dim p As Process = Process.Start(New ProcessStartInfo("pdfimages", "-list """ & NewestPdf() & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim lines As String() = p.StandardOutput.ReadToEnd().Split(ControlChars.Lf).Where(Function(l) l.Trim() <> "").ToArray()
        p.WaitForExit()
        ' The count subtracts the two heading lines, so a PDF with no images gives 0.
        Return lines.Length - 2
    End Function

    'The next file dialog gets `path` typed as its file name and Open.
    Private Sub PickFile(ByVal path As String)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each d As Form In New ArrayList(Application.OpenForms)
                                   ' The file dialog is found by its type name "DialogForm" and
                                   ' only while visible.
                                   If d.GetType().Name <> "DialogForm" OrElse Not d.Visible Then Continue For
                                   ' The timer stops before acting, so a later tick cannot type
                                   ' into a second dialog.
                                   t.Stop()
                                   ' The file-name box is the first control whose exact type is
                                   ' ComboBox in DropDown style. The exact type check leaves out
                                   ' combo boxes of derived types.
                                   AllControls(d).OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                                   Press(d, "Open")
                                   Exit For
                               Next
                           End Sub
        ' Only the timer starts here. The click that opens the file dialog must come right after,
        ' as btnLogo's does.
        t.Start()
    End Sub
End Class
