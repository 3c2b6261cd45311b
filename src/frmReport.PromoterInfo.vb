Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports VB = Microsoft.VisualBasic


Partial Public Class frmReport
    Inherits System.Windows.Forms.Form


    Public Sub doPromoInfoReport()
        Dim j As Integer, k As Integer, l As Integer
        Dim n As Integer
        Dim theShowsDS As DataSet, theShowsNowDS As DataSet, theShowsNow As DataSet
        Dim showhitsNow As Integer, thesesales As Decimal
        Dim tCompCount As Integer
        Dim tTicketSale As Decimal
        Dim tHouseCount As Integer
        Dim tReserveds As Integer
        Dim tDiscs As Decimal, totalDiscount As Decimal, totalTixSold As Decimal
        Dim tSvcCharge As Decimal, tDiscount As Decimal, tTotalSales As Decimal
        Dim tTotalSvcCharge As Decimal, TotalSum As Integer
        Dim tFTotalSvcCharge As Decimal
        Dim FtHouseCount As Integer, FtComps As Integer, FtReserveds As Integer
        Dim dStartDate As Date
        Dim oleDBCmd1 As OleDbCommand
        Dim sqlString1 As String = ""
        Dim theShows As String = ""
        Dim j1 As Integer
        Dim TGoldTotal As Decimal
        Dim tTotalSoldTix As Integer
        Dim tempPerformance As String, tempName As String
        Dim tempArray() As String
        Dim agreementCount As Integer = 0

        tTicketSale = 0
        totalDiscount = 0
        tTotalSvcCharge = 0
        totalTixSold = 0
        TotalSum = 0
        ReDim tempArray(0)
        For j1 = 0 To 30
            ' tGold is cleared once before any show and summed only once, after all shows, so
            ' the GOLD CARD line covers every show handled.
            tGold(j1) = 0
        Next j1

        ' PScroll.Maximum doubles as the page count. It starts at 1, grows by one on each NewPage,
        ' and feeds "Page 1 of N".
        PScroll.Minimum = 1
        PScroll.Maximum = 1

        'Clean up previously generated database
        Try
            ' Errors from the delete are ignored. The copy overwrites any Report.mdb left there,
            ' and a failed copy stops the report.
            System.IO.File.Delete(Application.StartupPath & "\Reports\Report.mdb")
        Catch except As System.Exception
        End Try
        'get a fresh copy of the database
        Try
            System.IO.File.Copy(driveMap & "\MT_DBases\MT_Report.mdb", Application.StartupPath & "\Reports\Report.mdb", True)
        Catch except As System.Exception
            MsgBox("There was an error preparing the REPORT database: " & except.Message, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End Try

        'create the command with which to add and fetch
        oleDBCmd1 = New OleDbCommand()
        'open the connection to the database
        theDBClass.ArchDBConnect(Application.StartupPath & "\Reports\Report.mdb")
        oleDBCmd1.Connection = theDBClass.glbDBConn
        'build the initial command string (without the data) to add stuff to the database
        sqlString1 = "INSERT INTO [Fields] ("

        'Start out by getting all the shows from the database to filter by valid dates.
        theShowsDS = New DataSet
        theShowsNowDS = New DataSet
        ' "ONE" reports the show picked in ShowNamesList, "ALL" reports every show, and any other
        ' value reports only shows still on sale.
        If whichKind = "ONE" Then
            tempName = ShowNamesList.Text
            tempArray = tempName.Split("|")
            tempArray(0) = tempArray(0).Trim
            ' Only the text before the first "|" of the picked entry is used. LIKE with % matches
            ' every table whose name starts with it, and quotes are doubled for the SQL literal.
            theShowsDS = theDBClass.getDatasetSubset(1, "SELECT * FROM [theShows] WHERE [theShows] LIKE '" & tempArray(0).Replace("'", "''") & "%'", "")
        Else
            theShowsDS = theDBClass.getDatasetSubset(1, "SELECT * FROM [theShows]", "")
        End If
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the SHOWs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")

            ' Leaving here happens before StartDoc, so no preview is drawn.
            Exit Sub
        End If
        If Not theShowsDS Is Nothing Then
            ' With no shows the loop is skipped, and the report prints only the headings and zero
            ' totals.
            If theShowsDS.Tables(0).Rows.Count <> 0 Then

                theShowsNowDS = theShowsDS.Copy
                For n = 0 To theShowsNowDS.Tables(0).Rows.Count - 1

                    If whichKind = "ALL" Then
                        ' ALL and ONE start the count at 1, so the show is reported whatever its
                        ' dates. The on-sale branch starts at 0 and needs a current performance.
                        showhitsNow = 1
                        theShows = theShowsNowDS.Tables(0).Rows(n)("TheShows")
                        ' The show table name is the TheShows value up to its last underscore. A
                        ' value with no underscore makes Substring throw.
                        theShows = theShows.Substring(0, theShows.LastIndexOf("_"))
                    ElseIf whichKind = "ONE" Then
                        If n > 0 Then GoTo nextShowforsalr2
                        showhitsNow = 1
                        theShows = tempArray(0)
                    Else
                        'we go thru the shows and choose the ones that have a valid "GoesOnSale" date ("sale" in the past and "end of sale" in the future)
                        If Now < CDate(theShowsNowDS.Tables(0).Rows(n)("GoesOnSale")) Then GoTo nextShowforsalr2
                        ' Reached only when GoesOnSale is not in the future.
                        theShows = theShowsNowDS.Tables(0).Rows(n)("TheShows")
                        theShows = theShows.Substring(0, theShows.LastIndexOf("_"))
                        showhitsNow = 0

                    End If

                    'table names cannot hold brackets, so such a name cannot be a show table
                    If theShows.IndexOfAny(New Char() {"["c, "]"c}) >= 0 Then GoTo nextShowforsalr2

                    'Now, because there could be more than one show with different performance DATEs and the same NAME, we need to pick only ONES that have a performance date in the future (or today, if it is not yet over).
                    'So, search the Performances table for performances and check whether the date + 4 hours is past the performance DATE -- if it is, we have an OFFICIAL SHOW, if it's not -- go to next show
                    theShowsNow = New DataSet
                    ' The name goes inside [ ] as it stands. The bracket check above keeps it from
                    ' closing the identifier early.
                    theShowsNow = theDBClass.getDatasetSubset(1, "SELECT [Performances] FROM [" & theShows & "] ORDER BY [Performances]", "")
                    'bullet proofed for errors.
                    If theDBClass.DBErrorString <> "" Then
                        MsgBox("There was an error retrieving the PERFORMANCESs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        theShowsNowDS.Clear()
                        theShowsNowDS.Dispose()
                        theShowsNowDS = Nothing
                        oleDBCmd1.Dispose()
                        theDBClass.CloseGlbDB()
                        ' Leaving here stops the whole report. Rows already inserted stay in
                        ' Report.mdb until the next run deletes it.
                        Exit Sub
                    End If

                    If Not theShowsNow Is Nothing Then
                        If theShowsNow.Tables(0).Rows.Count <> 0 Then
                            For j = 0 To theShowsNow.Tables(0).Rows.Count - 1

                                If Hour(theShowsNow.Tables(0).Rows(j)("Performances")) + 4 >= 24 Then
                                    ' Take the start time plus 4 hours, rolled into the next day
                                    ' when the hour passes 23. DateSerial carries a day past month
                                    ' end into the next month. Example: a performance at 31 Jan
                                    ' 22:30 gives day 32, which becomes 1 Feb, and hour (22 + 4)
                                    ' Mod 24 = 2, so the cut-off is 1 Feb 02:30.
                                    dStartDate = CDate(CStr(DateValue(CStr(DateSerial(Year(theShowsNow.Tables(0).Rows(j)("Performances")), Month(theShowsNow.Tables(0).Rows(j)("Performances")), Microsoft.VisualBasic.Day(theShowsNow.Tables(0).Rows(j)("Performances")) + 1))) & " " & TimeValue(CStr((Hour(theShowsNow.Tables(0).Rows(j)("Performances")) + 4) Mod 24) & ":" & Minute(theShowsNow.Tables(0).Rows(j)("Performances")) & ":00")))
                                Else
                                    ' Same cut-off without a day change. For example, 19:15 gives
                                    ' 23:15 on the same date.
                                    dStartDate = CDate(CStr(DateValue(CStr(DateSerial(Year(theShowsNow.Tables(0).Rows(j)("Performances")), Month(theShowsNow.Tables(0).Rows(j)("Performances")), Microsoft.VisualBasic.Day(theShowsNow.Tables(0).Rows(j)("Performances"))))) & " " & TimeValue(CStr(Hour(theShowsNow.Tables(0).Rows(j)("Performances")) + 4) & ":" & Minute(theShowsNow.Tables(0).Rows(j)("Performances")) & ":00")))
                                End If
                                ' A performance counts as current until 4 hours after its start.
                                ' Rows are ordered by Performances, and the first current one is
                                ' enough to include the show.
                                If dStartDate > Now Then
                                    showhitsNow = showhitsNow + 1
                                    Exit For
                                End If
                            Next
                            theShowsNow.Clear()
                            theShowsNow.Dispose()
                            theShowsNow = Nothing
                        End If
                    End If
                    If showhitsNow > 0 Then

                        'initialize the UI and passed variables with 0's.
                        'set up hold and structure to hold all the data pulled in
                        'go thru the PERFORMANCEs table for this show and capture the data --- RECORDs dated before "TODAY" are to be added up, disregarded for "incoming progress information"
                        theShowsNow = New DataSet
                        theShowsNow = theDBClass.getDatasetSubset(1, "SELECT * FROM [" & theShows & "]", "")
                        'bulletproof for error.
                        If theDBClass.DBErrorString <> "" Then
                            MsgBox("There was an error retrieving the SHOWs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                            theShowsNowDS.Clear()
                            theShowsNowDS.Dispose()
                            theShowsNowDS = Nothing
                            theDBClass.CloseGlbDB()
                            Exit Sub
                        End If
                        If Not theShowsNow Is Nothing Then
                            If theShowsNow.Tables(0).Rows.Count <> 0 Then
                                For j = 0 To theShowsNow.Tables(0).Rows.Count - 1


                                    'Currently the performance DATEs are used to "mark" PERFORMANCES from each other inside the SHOW table
                                    tempPerformance = theShowsNow.Tables(0).Rows(j)("Performances")
                                    'the multitude of temporary values passed into [routine] to accumulate data for different and combined reports
                                    thesesales = 0
                                    tDiscs = 0
                                    tTotalSvcCharge = 0
                                    tCompCount = 0
                                    tHouseCount = 0
                                    tReserveds = 0
                                    tTotalSoldTix = 0

                                    'loop thru the 30 cost buckets' of sales information for the CURRENT PERFORMANCE
                                    For k = 0 To 30
                                        'loop thru the 10 seats available for each cost 'bucket'
                                        For l = 0 To 9
                                            'reinitialize our working variables to 0
                                            tSales(k, l) = 0
                                            ' Every working array is cleared for each performance,
                                            ' so the sums below hold only what is in them after
                                            ' getOnePerfsData for this one. The arrays must be sized
                                            ' to at least (30, 9) and (30).
                                            theCounts(k, l) = 0
                                            AmountThisSeat(k, l) = 0
                                            tDisc(k, l) = 0
                                        Next l
                                        'reinitialize our working variables to 0
                                        tHouse(k) = 0
                                        tComp(k) = 0
                                        tReserved(k) = 0
                                        tSCharge(k) = 0
                                    Next k
                                    Dim tempDataset As New DataSet
                                    ' theShowsNow is copied before getOnePerfsData and restored
                                    ' afterwards. That way row j and the loop bound still refer to
                                    ' the same rows, whatever the call leaves in it.
                                    tempDataset = theShowsNow.Copy
                                    getOnePerfsData(theShows, tempPerformance, theShowsNow.Tables(0).Rows(j)("Perfid"))
                                    theShowsNow = tempDataset.Copy
                                    tempDataset.Clear()
                                    tempDataset.Dispose()
                                    tempDataset = Nothing

                                    tDiscount = 0
                                    ' Totals start at index 1. Slot 0 of every array is cleared
                                    ' but never counted.
                                    For k = 1 To 30
                                        For l = 1 To 9
                                            thesesales = thesesales + tSales(k, l)
                                            tTotalSoldTix = tTotalSoldTix + theCounts(k, l)
                                            ' TotalSum, FtHouseCount, FtComps, FtReserveds and
                                            ' tFTotalSvcCharge run across all shows and feed the
                                            ' TOTALS row. The other counters restart for each
                                            ' performance.
                                            TotalSum = TotalSum + theCounts(k, l)
                                            tDiscount = tDiscount + tDisc(k, l)
                                        Next
                                        tHouseCount = tHouseCount + tHouse(k)
                                        FtHouseCount = FtHouseCount + tHouse(k)
                                        tCompCount = tCompCount + tComp(k)
                                        FtComps = FtComps + tComp(k)
                                        tReserveds = tReserveds + tReserved(k)
                                        FtReserveds = FtReserveds + tReserved(k)
                                        tTotalSvcCharge = tTotalSvcCharge + tSCharge(k)
                                        tFTotalSvcCharge = tFTotalSvcCharge + tSCharge(k)
                                    Next k

                                    'BUILD our final command string here with the fields in the program variables
                                    'our fields names (alias') are set up in the temporary database created by cleaning up the template database file before opening the data tables
                                    sqlString1 = "INSERT INTO [Fields] ("
                                    ' Field10 holds the performance value that orders the printed
                                    ' rows. Field2 holds the whole printed row as seven
                                    ' '|'-separated cells matching the heading columns.
                                    sqlString1 = sqlString1 & "[Field10], [Field2]) " & "VALUES ('" & theShowsNow.Tables(0).Rows(j)("Performances") & "', '"

                                    'Add this show's total to the TOTAL amount and discounts for all the shows
                                    tTotalSales = tTotalSales + thesesales
                                    totalDiscount = totalDiscount + tDiscount

                                    'build our SQL command
                                    sqlString1 = sqlString1 & theShows.Replace("'", "''") & "|" & Format(CDate(theShowsNow.Tables(0).Rows(j)("Performances")), "MM/dd/yy hh:mm tt") & "|" & tTotalSoldTix & "|" & _
                                       Format(thesesales, "currency") & " - " & Format(tDiscount, "currency") & " => " & Format(thesesales - tDiscount, "currency") & "|" & _
                                       tCompCount & " / " & tHouseCount & " / " & tReserveds & "|" & _
                                       Format(tTotalSvcCharge, "currency") & "|" & Format(thesesales + tTotalSvcCharge - tDiscount, "currency")
                                    sqlString1 = sqlString1 & "')"


                                    oleDBCmd1.CommandText = sqlString1

                                    Try
                                        'fire the command to add this data to the database.
                                        oleDBCmd1.ExecuteNonQuery()
                                        ' A failed insert is skipped without a message, so that
                                        ' performance does not appear in the printout. Only
                                        ' successful inserts are counted.
                                        agreementCount = agreementCount + 1
                                    Catch exceptError1 As Exception
                                    End Try
                                Next j
                                theShowsNow.Clear()
                                theShowsNow.Dispose()
                                theShowsNow = Nothing
                            End If
                        End If
                    End If
nextShowforsalr2:
                Next n
                theShowsNowDS.Clear()
                theShowsNowDS.Dispose()
                theShowsNowDS = Nothing
            End If
        End If

        'NOW that the DATABASE is set up and filled with relevant data, let's print the report

        'First, set the orientation to ... portrait
        AxViewPro1.StartDoc()
        AxViewPro1.Orientation = 1
        'Let's put our headings on top of the page
        If whichKind = "ALL" Then
            Call TopOfPage("Promoters Information Report - All Shows")
        ElseIf whichKind = "ONE" Then
            Call TopOfPage("Promoters Information Report - " & tempArray(0))
        Else
            Call TopOfPage("Promoters Information Report - Shows Still On Sale")
        End If

        'Now, for starters, let's put our two-line headings in place
        AxViewPro1.FontSize = 14
        AxViewPro1.FontBold = True
        AxViewPro1.FontItalic = False
        AxViewPro1.CalcTextWidth = "Promoter's Summary of Ticket Sales and Fees"
        ' This centres the title, with CurrentX offset by the left margin. For example, page
        ' 12240, text 6000 and margin 1440 give 6120 - 3000 - 1440 = 1680.
        AxViewPro1.CurrentX = AxViewPro1.PageWidth / 2 - AxViewPro1.ObjectWidth / 2 - AxViewPro1.MarginLeft
        AxViewPro1.Text = "Promoter's Summary of Ticket Sales and Fees"
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450

        'write out the heading line
        AxViewPro1.FontSize = 10
        AxViewPro1.FontBold = True
        AxViewPro1.FontItalic = False

        AxViewPro1.CurrentX = 250
        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.DT_CENTER
        ' Seven column widths, 13700 in total, so each table row must supply seven cells. The
        ' page-break headings below rely on this format still being set.
        AxViewPro1.TableFormat = "2300" & "|" & "1800" & "|" & "1000" & "|" & "4000" & "|" & "1800" & "|" & "1400" & "|" & "1400"
        AxViewPro1.Table = "|Performance|" & "Total " & "||Total|Total"
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 175
        AxViewPro1.Table = "Show|Date|Tkt Sold|" & theDBClass.GetCurrencySymbol & "Amt of Sales - " & theDBClass.GetCurrencySymbol & "Disc => |Comp/House/Rsrv|Serv. Fees|Sum"

        'time to print out the accumulated database information
        AxViewPro1.FontBold = False
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

        'Get the recently prepared information to print
        theShowsNow = New DataSet
        ' Report.mdb was opened as the global connection for the inserts. It is closed before
        ' getRPTDataset reads it back.
        theDBClass.CloseGlbDB()
        theShowsNow = theDBClass.getRPTDataset("\Reports\Report.mdb", "SELECT * FROM [Fields] ORDER BY [Field10]")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the REPORTs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Try
                theDBClass.CloseRPTDB()
            Catch except As Exception
            End Try
            Exit Sub
        End If
        If Not theShowsNow Is Nothing Then
            If theShowsNow.Tables(0).Rows.Count <> 0 Then
                For j = 0 To theShowsNow.Tables(0).Rows.Count - 1
                    AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.DT_RIGHT
                    AxViewPro1.Table = theShowsNow.Tables(0).Rows(j)("Field2")
                    AxViewPro1.CurrentY = AxViewPro1.CurrentY + 275

                    'see if we need a new page
                    If AxViewPro1.CurrentY > 9720 Then
                        AxViewPro1.NewPage()
                        'Let's put our headings on top of the page
                        If whichKind = "ALL" Then
                            Call TopOfPage("Promoters Information Report - All Shows")
                        ElseIf whichKind = "ONE" Then
                            Call TopOfPage("Promoters Information Report - " & tempArray(0))
                        Else
                            Call TopOfPage("Promoters Information Report - Shows Still On Sale")
                        End If

                        'Now, for starters, let's put our two-line headings in place
                        AxViewPro1.FontSize = 14
                        AxViewPro1.FontBold = True
                        AxViewPro1.FontItalic = False
                        AxViewPro1.CalcTextWidth = "Promoter's Summary of Ticket Sales and Fees"
                        AxViewPro1.CurrentX = AxViewPro1.PageWidth / 2 - AxViewPro1.ObjectWidth / 2 - AxViewPro1.MarginLeft
                        AxViewPro1.Text = "Promoter's Summary of Ticket Sales and Fees"
                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450

                        'write out the heading line
                        AxViewPro1.FontSize = 10
                        AxViewPro1.FontItalic = False
                        AxViewPro1.CurrentX = 250
                        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.DT_CENTER
                        AxViewPro1.Table = "|Performance|" & "Total " & "||Total|Total"
                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 175
                        AxViewPro1.Table = "Show|Date|Tkt Sold|" & theDBClass.GetCurrencySymbol & "Amt of Sales - " & theDBClass.GetCurrencySymbol & "Disc => |Comp/House/Rsrv|Serv. Fees|Sum"

                        'time to print out the accumulated database information
                        AxViewPro1.FontBold = False
                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

                        PScroll.Maximum = PScroll.Maximum + 1
                        PScroll.Visible = True
                        PageLbl.Visible = True


                    End If
                Next j
                theShowsNow.Clear()
                theShowsNow.Dispose()
                theShowsNow = Nothing
            End If
        End If
        ' This leaves room before the TOTALS block. If that passes 9720, the block moves to a new
        ' page with fresh headings.
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 375
        'see if we need a new page
        If AxViewPro1.CurrentY > 9720 Then
            AxViewPro1.NewPage()
            'Let's put our headings on top of the page
            If whichKind = "ALL" Then
                Call TopOfPage("Promoters Information Report - All Shows")
            ElseIf whichKind = "ONE" Then
                Call TopOfPage("Promoters Information Report - " & tempArray(0))
            Else
                Call TopOfPage("Promoters Information Report - Shows Still On Sale")
            End If

            'Now, for starters, let's put our two-line headings in place
            AxViewPro1.FontSize = 14
            AxViewPro1.FontBold = True
            AxViewPro1.FontItalic = False
            AxViewPro1.CalcTextWidth = "Promoter's Summary of Ticket Sales and Fees"
            AxViewPro1.CurrentX = AxViewPro1.PageWidth / 2 - AxViewPro1.ObjectWidth / 2 - AxViewPro1.MarginLeft
            AxViewPro1.Text = "Promoter's Summary of Ticket Sales and Fees"
            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450

            'write out the heading line
            AxViewPro1.FontSize = 10
            AxViewPro1.FontItalic = False
            AxViewPro1.CurrentX = 250
            AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.DT_CENTER
            AxViewPro1.Table = "|Performance|" & "Total " & "||Total|Total"
            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 175
            AxViewPro1.Table = "Show|Date|Tkt Sold|" & theDBClass.GetCurrencySymbol & "Amt of Sales - " & theDBClass.GetCurrencySymbol & "Disc => |Comp/House/Rsrv|Serv. Fees|Sum"

            AxViewPro1.FontBold = False

            PScroll.Maximum = PScroll.Maximum + 1
            PScroll.Visible = True
            PageLbl.Visible = True
        End If

        'We have ended the printing of the REPORT - Show Totals, Mark Y again for a new heading
        AxViewPro1.FontSize = 10
        AxViewPro1.FontBold = True
        AxViewPro1.CurrentX = 250
        AxViewPro1.Table = "TOTALS|||||"
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 150
        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.DT_RIGHT
        'make up the totals column
        AxViewPro1.Table = "||" & TotalSum & "|" & Format(tTotalSales, "currency") & " - " & Format(totalDiscount, "currency") & " => " & Format(tTotalSales - totalDiscount, "currency") & _
        "|" & FtComps & " / " & FtHouseCount & " / " & FtReserveds & "| " & Format(tFTotalSvcCharge, "currency") & "|" & Format(tTotalSales - totalDiscount + tFTotalSvcCharge, "currency")

        'Now, pull out the totals of the SALEWIDE fees taken out sale wide (even when the last sale was October 5 of last year for an event this year, as well --- pick the date time)
        theShowsNow = New DataSet
        ' Both ends of the gStartDate to gEndDate range are inclusive, and only SALEWIDE rows
        ' count, whichever show they belong to.
        theShowsNow = theDBClass.getDatasetSubset(1, "SELECT [AcrossTheSale] FROM [financials]" & _
                                                " WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) and" & _
                                                " ([TransactionType] = 'SALEWIDE')", "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the FINANCIALs(SALEWIDE): " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Me.Cursor = Cursors.Default
            theDBClass.CloseGlbDB()
            AxViewPro1.EndDoc()
            Try
                theDBClass.CloseRPTDB()
            Catch except As Exception
            End Try
            Exit Sub
        End If

        tSvcCharge = 0
        If Not theShowsNow Is Nothing Then
            If theShowsNow.Tables(0).Rows.Count <> 0 Then
                For j = 0 To theShowsNow.Tables(0).Rows.Count - 1
                    tSvcCharge = tSvcCharge + theShowsNow.Tables(0).Rows(j)("AcrossTheSale")
                Next j
                theShowsNow.Clear()
                theShowsNow.Dispose()
                theShowsNow = Nothing
            End If
        End If
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 275
        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.DT_LEFT
        AxViewPro1.CurrentX = 1500
        AxViewPro1.TableFormat = "2500" & "|" & "1000"
        AxViewPro1.Table = "Sale-Wide Fee Total: |" & Format(tSvcCharge, "currency")


        'OK, now, how about pulling out the total number of GOLD CARD takens so far.
        'add the GoldCards up
        TGoldTotal = 0
        ' Index 0 is left out, as in the per-performance totals.
        For j1 = 1 To 30
            TGoldTotal = TGoldTotal + tGold(j1)
        Next j1

        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 275
        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.DT_LEFT
        AxViewPro1.CurrentX = 1500
        AxViewPro1.TableFormat = "2500" & "|" & "1000"
        AxViewPro1.Table = "GOLD CARDs #: |" & TGoldTotal

        AxViewPro1.EndDoc()
        ' Page numbers are added after EndDoc, once the page count is known.
        PageNumbering()
        AxViewPro1.ShowPage(1)
        AxViewPro1.Action = 0
        PageLbl.Text = "Page 1 of " & PScroll.Maximum
        theDBClass.CloseGlbDB()
        Try
            theDBClass.CloseRPTDB()
        Catch except As Exception

        End Try

    End Sub

End Class
