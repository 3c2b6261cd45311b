'Printing tickets from frmSell (after a sale, from the seat chart, and the "Print Other..." tabs) and the seat-chart screen.
Public Class PrintTicketTests
    Inherits SaleSteps

    ''' <summary>
    ''' Answering Yes to the print question after the sale should write one TICKET_PRINT row for
    ''' each seat sold, here A4 and A5 on performance 0.
    ''' </summary>
    <Fact>
    Public Sub SaleAnsweredYesPrintsItsTickets()
        Dim f As frmSell = OpenSell(0)
        PickCustomer(f, "SMITH", "JOHN")
        Price(f, "1"c, "A4", "A5")
        ' The time is taken before the payment, so the PdfText call below gets a start time that
        ' comes before the print.
        Dim since As Date = Now
        Pay(f, f.paymentButn0, Sub(p) p.OKButn.PerformClick(), print:="Yes")
        ' Printed sorts by Seats, so the expected A4, A5 order does not depend on the order the
        ' rows were written in.
        Assert.Equal({"A4", "A5"}, Printed("TICKET_PRINT"))
        'Each ticket's scan ID prints whole: a character off the page is not in the PDF's text
        Assert.Matches("(?s)01-01-000001.*01-01-000002", PdfText(since, "A5", 2).Replace(" ", ""))
        ' Rows(0) reads only the first TICKET_PRINT row returned. Its OrigSaleAmount must hold 64
        ' in the first of its three pipe-separated parts and 0 in the other two.
        Assert.Equal("64|0|0", Trans("SELECT [OrigSaleAmount] FROM [Transactions] WHERE [TransType]='TICKET_PRINT'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub SelectedSeatIsReprintedWithItsBuyerAndPrice()
        ' MenuItem31 opens the sell form on performance 1. The label check confirms it opened in
        ' its PRINT TICKETS mode before any seat is clicked.
        Dim f As frmSell = OpenSell(1, Function(m) m.MenuItem31)
        Assert.Equal("PRINT TICKETS", f.Label1.Text)
        ClickSeat(f, "A1")
        ' The reply is set up before the click that raises the "Selected Seats" message box.
        Answer("Selected Seats", "OK")
        Dim parts() As String = {"The Tempest", "A1", "John Smith", "$30.00", "Orchestra"}
        ' PrintToPdf keeps reading new PDFs until one's text contains every part. So the show,
        ' seat, buyer, price and section must all appear on the same printed ticket.
        Assert.True(PrintToPdf(Sub() Click(f.PrintSelectedButn), Function(text) parts.All(Function(part) text.Contains(part))))
        Assert.Equal({"A1"}, Printed("TICKET_REPRINT"))
    End Sub

    <Fact>
    Public Sub UnsoldSeatsPrintAsBlankStock()
        Dim f As frmSell = OpenSell(1, Function(m) m.MenuItem31)
        Answer("ALL UNSOLD TICKETS", "OK")
        Dim since As Date = Now
        Click(f.PrintUnsoldButn)
        'each barcode starts with the show's number
        Assert.Equal(14, Text.RegularExpressions.Regex.Matches(PdfText(since, "The Tempest", 14).Replace(" ", ""), "(?<![-\d])01-02-\d{6}").Count)
        Assert.Equal(14, f.AxViewPro1.TotalPages)
        ' '$$$' in OrigSaleAmount marks a row printed for an unsold seat, unlike the priced
        ' amounts of sold seats.
        Assert.Equal(14, Trans("SELECT * FROM [Transactions] WHERE [TransType]='TICKET_PRINT' AND [OrigSaleAmount]='$$$'").Rows.Count)
        ' A1 is sold, so it must not be among the blank-stock rows.
        Assert.DoesNotContain("A1", Printed("TICKET_PRINT"))
    End Sub

    <Fact>
    Public Sub AllSeatsPrintWithTheBuyersPaidPrice()
        Dim f As frmSell = OpenSell(1, Function(m) m.MenuItem31)
        Answer("ALL TICKETS", "OK")
        Click(f.PrintAllButn)
        Dim t As DataTable = Trans("SELECT [Seats], [OrigSaleAmount] FROM [Transactions] WHERE [TransType]='TICKET_PRINT'")
        ' All 18 seats of the performance are printed, whether sold or not.
        Assert.Equal(18, t.Rows.Count)
        ' Each row is turned into "seat|amount" so one comparison checks both columns. The sold
        ' seats A1 and A2 carry their paid 30 and 25, and the unsold A3 carries 0.
        Assert.Equal({"A1|30", "A2|25", "A3|0"}, t.Rows.Cast(Of DataRow).Where(Function(r) {"A1", "A2", "A3"}.Contains(r(0))).Select(Function(r) r(0) & "|" & r(1)))
    End Sub

    <Fact>
    Public Sub InternetSalesPrintOnceWhenOnlyUnprintedAreAsked()
        ' Other opens the print-other tabs on performance 1 and selects TabPage1.
        Dim f As frmSell = Other(1, Function(s) s.TabPage1)
        ' Only A1 is flagged as an internet purchase, so it is the one seat this tab can print.
        theDBClass.doProjectExecute("UPDATE [Financials] SET [Internet]=True WHERE [Seat]='A1'")
        f.ONLYUnprintedChk.Checked = True
        ' With ONLYUnprintedChk checked, the first run prints A1 and the second finds nothing left
        ' unprinted. That is why exactly one TICKET_PRINT(I) row is expected, not two.
        For i As Integer = 1 To 2
            Answer("ALL INTERNET PURCHASES", "OK")
            Click(f.Button1)
        Next
        Assert.Equal({"A1"}, Printed("TICKET_PRINT(I)"))
    End Sub

    <Fact>
    Public Sub RegularSalesPrintWithoutTheInternetOnes()
        Dim f As frmSell = Other(1, Function(s) s.TabPage6)
        ' A2 is flagged as internet, so this tab leaves it out and only A1 is recorded.
        theDBClass.doProjectExecute("UPDATE [Financials] SET [Internet]=True WHERE [Seat]='A2'")
        f.OrderOpt0.Checked = True
        Answer("ALL PURCHASES", "OK")
        Click(f.Button4)
        Assert.Equal({"A1"}, Printed("TICKET_PRINT(I)"))
        'with mailing labels, John Smith's label, with a line 2, comes before that of Mary Jones, who has no mailing line 2
        Assert.True(theDBClass.doProjectExecute("UPDATE [Financials] SET [PurchCategory]=9 WHERE [Seat]='B1'"))
        ' IIF gives customer 1 'Suite 5' and every other customer NULL. The two labels then differ
        ' only in their second address line.
        Assert.True(theDBClass.doCustomerExecute("UPDATE [theCustomers] SET [MAddLine2]=IIF([CustomerID]=1, 'Suite 5', NULL)"))
        ' With MenuItem7 checked, the print asks the Mailing Label question, which is answered Yes
        ' below.
        frmMain.Form.MenuItem7.Checked = True
        Answer("ALL PURCHASES", "OK")
        Answer("Mailing Label", "Yes")
        Click(f.Button4)
        ' FormDriver.Drawn returns the strings drawn on one viewer page, one label per page here.
        ' The "" in Mary Jones's list shows her empty second line still holds its place.
        Assert.Equal({"John Smith", "12 Main St", "Suite 5", "Springfield, IL", "62701"}, FormDriver.Drawn(f.AxViewPro1, 1))
        Assert.Equal({"Mary Jones", "45 Oak Ave", "", "Springfield, IL", "62702"}, FormDriver.Drawn(f.AxViewPro1, 2))
    End Sub

    <Fact>
    Public Sub RegularSalesReceiptsShowWhatWasPaidInCash()
        Dim f As frmSell = Other(1, Function(s) s.TabPage6)
        f.OrderOpt0.Checked = True
        ' TickOrEnv1 turns this tab's output from tickets into purchase receipts.
        f.TickOrEnv1.Checked = True
        Dim since As Date = Now
        Answer("ALL Purchase RECEIPTS", "OK")
        Click(f.Button4)
        Assert.Matches("(?s)John Smith.*\$31\.00", PdfText(since, "John Smith"))
    End Sub

    <Fact>
    Public Sub FastSaleReceiptsPrint()
        Dim f As frmSell = Other(1, Function(s) s.TabPage3)
        ' TickOrEnv1 makes the fast-sale tab print receipts. The receipt must show $26.00.
        f.TickOrEnv1.Checked = True
        Dim since As Date = Now
        Answer("FAST-SALE Purchase RECEIPTS", "OK")
        Click(f.Button3)
        Assert.Contains("$26.00", PdfText(since, "This Is Your Receipt"))
    End Sub

    <Fact>
    Public Sub SoldSeatsOfThePeriodAreReprinted()
        Dim f As frmSell = Other(1, Function(s) s.TabPage2)
        ' The re-print tab uses the timeframe Other chose. The sold seats A1 and A2 get
        ' TICKET_REPRINT rows.
        Answer("re-print ALL TICKET PURCHASES", "OK")
        Click(f.Button2)
        Assert.Equal({"A1", "A2"}, Printed("TICKET_REPRINT"))
    End Sub

    <Fact>
    Public Sub FastSalesOfThePeriodPrint()
        Dim f As frmSell = Other(1, Function(s) s.TabPage3)
        Answer("ALL FAST-SALE PURCHASES", "OK")
        Click(f.Button3)
        ' Only A2 is a fast sale, so it is the only seat this tab prints.
        Assert.Equal({"A2"}, Printed("TICKET_PRINT"))
    End Sub

    <Fact>
    Public Sub SeatChartScreenIsPrinted()
        Dim f As frmSell = OpenSell(0)
        ' pdfimages -list prints one line per image, giving its type, width and height. The regex
        ' matches an image exactly the form's size, that is, the screen capture.
        Dim shot As New Text.RegularExpressions.Regex("image +" & f.Width & " +" & f.Height & " ")
        ' The print dialog titled "Print" is answered OK, and pdfimages replaces pdftotext as the
        ' tool.
        Assert.True(PrintToPdf(Sub() Click(f.PrtScrnButn), AddressOf shot.IsMatch, "Print", "pdfimages -list {0}"))
    End Sub

    'The print-other tabs of the Print Tickets screen, for today's sales
    Private Function Other(ByVal perf As Integer, ByVal tab As Func(Of frmSell, TabPage)) As frmSell
        Dim f As frmSell = OpenSell(perf, Function(m) m.MenuItem31)
        ' The outer tab TabPage5 is selected before the inner tab, then TFOption1 sets the
        ' timeframe last.
        f.TabControl3.SelectedTab = f.TabPage5
        f.TabControl1.SelectedTab = tab(f)
        f.TFOption1.Checked = True
        Return f
    End Function

    Private Function Printed(ByVal kind As String) As String()
        ' Returns the Seats column as a sorted plain array, so the tests compare it against array
        ' literals.
        Return Trans("SELECT [Seats] FROM [Transactions] WHERE [TransType]='" & kind & "' ORDER BY [Seats]").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray()
    End Function

    'Runs the print; True once a new PDF in ~/PDF (where the printer writes) reads, through the tool's command, as `accepted` wants.
    'The print dialog titled `dialog`, which has no type of its own to wait for, gets OK.
    Private Function PrintToPdf(ByVal print As Action, ByVal accepted As Func(Of String, Boolean), Optional ByVal dialog As String = Nothing, Optional ByVal tool As String = "pdftotext -layout {0} -") As Boolean
        ' CreateDirectory also returns a directory that already exists, so FullName is valid on
        ' the first run and on later ones.
        Dim dir As String = IO.Directory.CreateDirectory(IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")).FullName
        ' The files already present are remembered, so only PDFs written by this print are read.
        Dim before As New HashSet(Of String)(IO.Directory.GetFiles(dir))
        Dim t As New Timer With {.Interval = 100}
        ' A Tick handler runs on the UI thread, so it can press the dialog while print() waits in
        ' that dialog's message loop.
        AddHandler t.Tick, Sub()
                               ' OpenForms is copied first because pressing OK closes the dialog,
                               ' which would change the collection during the loop.
                               For Each w As Form In New ArrayList(Application.OpenForms)
                                   ' When dialog is Nothing, VB string equality treats Nothing as
                                   ' "". Only a visible form with an empty title would then be
                                   ' pressed.
                                   If w.Visible AndAlso w.Text = dialog AndAlso Press(w, "OK") Then t.Stop()
                               Next
                           End Sub
        t.Start()
        print()
        ' Disposing stops the timer once print returns, so it cannot press a later dialog.
        t.Dispose()
        ' Up to 60 rounds of 250 ms, about 15 seconds, for a matching PDF to appear.
        For i As Integer = 1 To 60
            For Each pdf As String In IO.Directory.GetFiles(dir).Where(Function(p) Not before.Contains(p))
                ' The path is wrapped in double quotes inside the single-quoted bash -c string, so
                ' a path with spaces survives. The tool's {0} receives that quoted path.
                Dim p As Process = Process.Start(New ProcessStartInfo("bash", "-c '" & String.Format(tool, """" & pdf & """") & "'") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                ' Output is read to the end before WaitForExit, so a large text cannot fill the
                ' pipe and block the tool.
                Dim text As String = p.StandardOutput.ReadToEnd()
                p.WaitForExit()
                ' A PDF that does not match yet is read again next round, since the printer may
                ' still be writing it.
                If accepted(text) Then Return True
            Next
            Threading.Thread.Sleep(250)
        Next
        Return False
    End Function
End Class
