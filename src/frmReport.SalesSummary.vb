' Builds the multi-page Sales Summary in the AxViewPro1 preview control. It covers either every
' show listed in the theShows table or the first show named in ShowNamesList, as one section for
' all performances or one page per performance. For each show or performance, the form-level
' tallies (tSales, tDisc, tSCharge, GiftCardRedemption and the rest) are zeroed, getReportData or
' getOnePerfsData is called, genRptOutput prints the section, and the tallies are then added into
' running totals. A closing page prints sales, service charges, credits from Financials for the
' gStartDate to gEndDate window, discounts and a grand total. sumSectionDiscounts saves a show's
' discount tally before the next reset wipes it, and PScroll.Maximum is raised with every NewPage
' so the page label matches the page count.
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' whichType picks the layout. EACH_SHOW_ALL prints one all-performances section per show, and
    ''' EACH_SHOW_EACH prints one page per performance of every show. Any other value uses the first
    ''' name in ShowNamesList: |ALL gives one combined section, and anything else gives one page per
    ''' performance. Inside the loops, whichType is reused to hold the current show name.
    ''' </summary>
    Public Sub doSalesSummary(ByVal whichType As String)
        Dim i, j, k As Integer
        Dim theData As DataSet
        Dim gGDisc As Decimal
        Dim stPerf As String
        ' Running sum of tSales cells in rows 1..30 and columns 1..9 over every section printed;
        ' row 0 and column 0 are never added.
        Dim exTotal As Decimal = 0
        Dim tcredits As Decimal
        ' Only slot 1 of tSCharge is added from each section; the other slots are zeroed but never
        ' summed.
        Dim exSCharge As Decimal = 0
        ' Holds tDisc sums saved just before each per-show reset in the two EACH_SHOW modes; it
        ' stays 0 in the single-show branch.
        Dim gDiscPrior As Decimal = 0
        Dim theShows(30, 9) As Decimal
        Dim showNP() As String
        Dim thePShows As DataSet
        Dim tempDS As DataSet
        Dim tfDS As DataSet 'financials
        ' The show name is the text before the first |, or the whole text if there is none.
        ' Example: 'Hamlet | 3' gives 'Hamlet' after the Trim.
        showNP = ShowNamesList.Text.Split("|")
        showNP(0) = showNP(0).Trim
        ' The page counter starts at 1 for the first page, and each later NewPage call adds one to
        ' Maximum.
        PScroll.Minimum = 1
        PScroll.Maximum = 1
        lsum = 0
        ' StartDoc opens the document that every drawing call below writes into, until EndDoc near
        ' the end.
        AxViewPro1.StartDoc()
        AxViewPro1.Orientation = 1

        TopOfPage("Sales Summary")
        putWarning = True
        GiftCardRedemption = 0
        GiftCardRedemptionT = 0
        ' Clears every tally across the full 0..30 by 0..9 range before any data is gathered.
        ' Because of this, the first discount sum saved into gDiscPrior is 0.
        For i = 0 To 30
            For j = 0 To 9
                tSales(i, j) = 0
                theCounts(i, j) = 0
                AmountThisSeat(i, j) = 0
                tDisc(i, j) = 0
            Next j
            tHouse(i) = 0
            tComp(i) = 0
            tGold(i) = 0
            tReserved(i) = 0
            tSCharge(i) = 0
        Next i
        ' theMoneySums and theOtherSums are reset only here, once per report, and not between
        ' shows.
        For i = 1 To 11
            theMoneySums(i) = 0
        Next i
        For i = 1 To 3
            theOtherSums(i) = 0
        Next i
        theData = New DataSet()
        glbwhichType = ""
        Select Case whichType
            Case "EACH_SHOW_ALL"
                exTotal = 0
                exSCharge = 0
                theData = New DataSet()
                ' Each row of theShows names one show in its theShows column.
                theData = theDBClass.getDatasetSubset(1, "SELECT * FROM [theShows]", "")
                ' Any non-empty DBErrorString shows the message, resets the cursor and leaves the
                ' method, so none of the summary page is drawn.
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the THE_SHOWs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                thePShows = New DataSet()
                If Not theData Is Nothing Then
                    If theData.Tables(0).Rows.Count <> 0 Then

                        ' Rows are read from this copy, which is cleared and released once every
                        ' show has been printed.
                        thePShows = theData.Copy()
                        For j = 0 To thePShows.Tables(0).Rows.Count - 1
                            ' Saves the previous show's discount tally before the reset below
                            ' wipes tDisc. On the first pass tDisc is already zero, so nothing is
                            ' added.
                            gDiscPrior += sumSectionDiscounts()
                            GiftCardRedemption = 0
                            For z = 0 To 30
                                For k = 0 To 9
                                    tSales(z, k) = 0
                                    theCounts(z, k) = 0
                                    AmountThisSeat(z, k) = 0
                                    tDisc(z, k) = 0
                                Next k
                                tHouse(z) = 0
                                tComp(z) = 0
                                tGold(z) = 0
                                tReserved(z) = 0
                                tSCharge(z) = 0
                            Next z

                            ' Keeps only the text before the first underscore, for example
                            ' 'Hamlet_Main' becomes 'Hamlet'. A value without an underscore makes
                            ' IndexOf return -1, and Substring then throws.
                            whichType = thePShows.Tables(0).Rows(j).Item("theShows")
                            whichType = whichType.Substring(0, whichType.IndexOf("_"))
                            AxViewPro1.FontBold = False
                            AxViewPro1.FontItalic = True

                            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
                            AxViewPro1.FontSize = 16
                            ' CalcTextWidth is set first so that ObjectWidth holds this text's
                            ' width for the centering formula on the next line.
                            AxViewPro1.CalcTextWidth = whichType
                            ' Centers the text using half the page width minus half the text width
                            ' minus the left margin. Example: PageWidth 12240, ObjectWidth 2000
                            ' and MarginLeft 1440 give 6120 - 1000 - 1440 = 3680.
                            AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2) - AxViewPro1.MarginLeft
                            AxViewPro1.Text = whichType
                            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450

                            AxViewPro1.FontBold = True
                            AxViewPro1.FontItalic = False
                            AxViewPro1.FontSize = 12
                            AxViewPro1.CalcTextWidth = "All Performances"
                            AxViewPro1.ObjectAlign = 1
                            AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2) - AxViewPro1.MarginLeft
                            AxViewPro1.Text = "All Performances"

                            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
                            ' Both calls get the trimmed show name, and the tallies are read right
                            ' after genRptOutput returns.
                            getReportData(whichType)
                            genRptOutput(whichType, "YES")
                            ' This show's sales must be added here while the tallies still hold
                            ' them, because the next pass zeroes the arrays.
                            For ii = 1 To 30
                                For jj = 1 To 9
                                    exTotal += tSales(ii, jj)
                                Next jj
                            Next ii
                            exSCharge += tSCharge(1)
                            Me.GiftCardRedemptionT += GiftCardRedemption
                            ' No new page follows the last show, because the summary section
                            ' always opens its own page with NewPage.
                            If j <> thePShows.Tables(0).Rows.Count - 1 Then
                                AxViewPro1.NewPage()
                                TopOfPage("Sales Summary")
                                PScroll.Maximum = PScroll.Maximum + 1
                                PScroll.Visible = True
                                PageLbl.Visible = True
                            End If
                        Next j
                        thePShows.Clear()
                        thePShows.Dispose()
                        thePShows = Nothing

                    End If
                End If
            Case "EACH_SHOW_EACH"
                'this sets the pscroll maximum each time through
                theData = New DataSet()
                ' Same show list and same abort-on-error rule as the EACH_SHOW_ALL branch.
                theData = theDBClass.getDatasetSubset(1, "SELECT * FROM [theShows]", "")
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the THE_SHOWs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                exTotal = 0
                exSCharge = 0
                tempDS = New DataSet()
                If Not theData Is Nothing Then
                    If theData.Tables(0).Rows.Count <> 0 Then

                        ' The show list is copied because theData is reassigned below to each
                        ' show's performance table and disposed at the end of each pass.
                        tempDS = theData.Copy()
                        For i = 0 To tempDS.Tables(0).Rows.Count - 1
                            ' As in EACH_SHOW_ALL, this keeps the previous show's discounts before
                            ' the tallies are zeroed.
                            gDiscPrior += sumSectionDiscounts()
                            GiftCardRedemption = 0
                            For j = 0 To 30
                                For k = 0 To 9
                                    tSales(j, k) = 0
                                    theCounts(j, k) = 0
                                    AmountThisSeat(j, k) = 0
                                    tDisc(j, k) = 0
                                Next k
                                tHouse(j) = 0
                                tComp(j) = 0
                                tGold(j) = 0
                                tReserved(j) = 0
                                tSCharge(j) = 0
                            Next j
                            whichType = tempDS.Tables(0).Rows(i).Item("theShows")
                            whichType = whichType.Substring(0, whichType.IndexOf("_"))
                            AxViewPro1.FontSize = 14
                            AxViewPro1.FontBold = True
                            AxViewPro1.FontItalic = False
                            AxViewPro1.CalcTextWidth = whichType
                            AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2) - AxViewPro1.MarginLeft
                            AxViewPro1.Text = whichType
                            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
                            AxViewPro1.FontSize = 10
                            AxViewPro1.FontBold = False
                            AxViewPro1.FontItalic = False
                            theData = New DataSet()
                            ' Reads the table named after the show, where each row gives one
                            ' performance's Performances text and perfid.
                            theData = theDBClass.getDatasetSubset(1, "SELECT * FROM [" & whichType & "]", "")
                            If theDBClass.DBErrorString <> "" Then
                                MsgBox("There was an error retrieving the THE_SHOWs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                Me.Cursor = Cursors.Default
                                Exit Sub
                            End If
                            If Not theData Is Nothing Then
                                If theData.Tables(0).Rows.Count <> 0 Then
                                    For jk = 0 To theData.Tables(0).Rows.Count - 1


                                        ' Zeroed before each performance so that genRptOutput and
                                        ' the totals below see only that performance's data.
                                        GiftCardRedemption = 0
                                        For j = 0 To 30
                                            For k = 0 To 9
                                                tSales(j, k) = 0
                                                theCounts(j, k) = 0
                                                AmountThisSeat(j, k) = 0
                                                tDisc(j, k) = 0
                                            Next k
                                            tHouse(j) = 0
                                            tComp(j) = 0
                                            tGold(j) = 0
                                            tReserved(j) = 0
                                            tSCharge(j) = 0
                                        Next j
                                        ' stPerf must be convertible by CDate, because it is
                                        ' formatted as a date for the heading; otherwise CDate
                                        ' throws.
                                        stPerf = theData.Tables(0).Rows(jk).Item("Performances")
                                        getOnePerfsData(whichType, stPerf, theData.Tables(0).Rows(jk).Item("perfid"))

                                        AxViewPro1.FontBold = True
                                        AxViewPro1.FontItalic = False
                                        AxViewPro1.FontSize = 12
                                        ' The heading shows the abbreviated weekday and month, a
                                        ' two-digit day, a four-digit year, and the 12-hour time
                                        ' with an AM/PM marker.
                                        AxViewPro1.CalcTextWidth = Format(CDate(stPerf), "ddd MMM dd, yyyy hh:mmtt")
                                        AxViewPro1.ObjectAlign = 1
                                        AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2) - AxViewPro1.MarginLeft
                                        AxViewPro1.Text = Format(CDate(stPerf), "ddd MMM dd, yyyy hh:mmtt")

                                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
                                        ' YES is passed only for the show's last performance and
                                        ' NO for the others.
                                        genRptOutput(whichType, IIf(jk = theData.Tables(0).Rows.Count - 1, "YES", "NO"))
                                        ' Every performance except the last gets a fresh page with
                                        ' the show heading repeated. The page after the last one
                                        ' is opened by the outer loop or by the summary section.
                                        If jk <> theData.Tables(0).Rows.Count - 1 Then

                                            AxViewPro1.NewPage()
                                            TopOfPage("Sales Summary")
                                            PScroll.Maximum = PScroll.Maximum + 1
                                            PScroll.Visible = True
                                            PageLbl.Visible = True
                                            AxViewPro1.FontSize = 14
                                            AxViewPro1.FontBold = True
                                            AxViewPro1.FontItalic = False
                                            AxViewPro1.CalcTextWidth = whichType
                                            AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2) - AxViewPro1.MarginLeft
                                            AxViewPro1.Text = whichType
                                            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
                                            AxViewPro1.FontSize = 10
                                            AxViewPro1.FontBold = False
                                            AxViewPro1.FontItalic = False
                                        End If
                                        ' In this branch the totals are added after genRptOutput;
                                        ' the single-show branch below adds them before it.
                                        For ii = 1 To 30
                                            For jj = 1 To 9
                                                exTotal += tSales(ii, jj)
                                            Next jj
                                        Next ii
                                        exSCharge += tSCharge(1)
                                        Me.GiftCardRedemptionT += GiftCardRedemption
                                    Next jk
                                End If
                            End If
                            ' Each following show starts on a new page, and after the last show
                            ' the summary section opens one.
                            If i <> tempDS.Tables(0).Rows.Count - 1 Then
                                AxViewPro1.NewPage()
                                TopOfPage("Sales Summary")
                                PScroll.Maximum = PScroll.Maximum + 1
                                PScroll.Visible = True
                                PageLbl.Visible = True
                            End If
                            ' Releases this show's performance table; the next pass assigns a new
                            ' one.
                            theData.Clear()
                            theData.Dispose()
                            theData = Nothing

                        Next i
                        tempDS.Clear()
                        tempDS.Dispose()
                        tempDS = Nothing
                    End If
                End If
            Case Else
                ' Single-show mode, where the heading is the first name from ShowNamesList.
                AxViewPro1.FontSize = 14
                AxViewPro1.FontBold = True
                AxViewPro1.FontItalic = False
                AxViewPro1.CalcTextWidth = showNP(0)
                AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2) - AxViewPro1.MarginLeft
                AxViewPro1.Text = showNP(0)
                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
                AxViewPro1.FontSize = 10
                AxViewPro1.FontBold = False
                AxViewPro1.FontItalic = False
                ' |ALL prints one combined section for the named show instead of one page per
                ' performance.
                If whichType = "|ALL" Then
                    AxViewPro1.FontBold = True
                    AxViewPro1.FontItalic = False
                    AxViewPro1.FontSize = 12
                    AxViewPro1.CalcTextWidth = "All Performances"
                    AxViewPro1.ObjectAlign = 1
                    AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2) - AxViewPro1.MarginLeft
                    AxViewPro1.Text = "All Performances"
                    AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
                    ' Same gather, print and accumulate order as EACH_SHOW_ALL, applied to the one
                    ' show.
                    getReportData(showNP(0).Trim)
                    genRptOutput(showNP(0).Trim, "YES")
                    For ik = 1 To 30
                        For kj = 1 To 9
                            exTotal += tSales(ik, kj)
                        Next kj
                    Next ik
                    exSCharge += tSCharge(1)
                    GiftCardRedemptionT += GiftCardRedemption
                Else
                    tempDS = New DataSet()
                    ' Reads the named show's table, with one row per performance holding
                    ' Performances and PerfID.
                    tempDS = theDBClass.getDatasetSubset(1, "SELECT * FROM [" & showNP(0).Trim & "]", "")
                    If theDBClass.DBErrorString <> "" Then
                        MsgBox("There was an error retrieving the THE_SHOWs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If

                    tfDS = New DataSet()
                    ' The loop runs over this copy, and the original tempDS is cleared and
                    ' released after the loop.
                    tfDS = tempDS.Copy()
                    If Not tfDS Is Nothing Then
                        If tfDS.Tables(0).Rows.Count <> 0 Then
                            For l = 0 To tfDS.Tables(0).Rows.Count - 1

                                GiftCardRedemption = 0
                                For j = 0 To 30
                                    For k = 0 To 9
                                        tSales(j, k) = 0
                                        theCounts(j, k) = 0
                                        AmountThisSeat(j, k) = 0
                                        tDisc(j, k) = 0
                                    Next k
                                    tHouse(j) = 0
                                    tComp(j) = 0
                                    tGold(j) = 0
                                    tReserved(j) = 0
                                    tSCharge(j) = 0
                                Next j
                                stPerf = tfDS.Tables(0).Rows(l).Item("Performances")
                                ' Called with the show name, the performance text and that row's
                                ' PerfID, after the tallies have been zeroed.
                                getOnePerfsData(showNP(0).Trim, stPerf, tfDS.Tables(0).Rows(l).Item("PerfID"))
                                AxViewPro1.FontBold = True
                                AxViewPro1.FontItalic = False
                                AxViewPro1.FontSize = 12
                                AxViewPro1.CalcTextWidth = Format(CDate(stPerf), "ddd MMM dd, yyyy hh:mmtt")
                                AxViewPro1.ObjectAlign = 1
                                AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2) - AxViewPro1.MarginLeft
                                AxViewPro1.Text = Format(CDate(stPerf), "ddd MMM dd, yyyy hh:mmtt")

                                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
                                ' Here the totals are taken after getOnePerfsData returns but
                                ' before genRptOutput runs.
                                For jj = 1 To 30
                                    For kk = 1 To 9
                                        exTotal += tSales(jj, kk)
                                    Next kk
                                Next jj
                                exSCharge += tSCharge(1)
                                Me.GiftCardRedemptionT += GiftCardRedemption
                                ' As in EACH_SHOW_EACH, YES is passed only for the last
                                ' performance.
                                genRptOutput(showNP(0).Trim, IIf(l = tfDS.Tables(0).Rows.Count - 1, "YES", "NO"))
                                If l <> tfDS.Tables(0).Rows.Count - 1 Then
                                    AxViewPro1.NewPage()
                                    TopOfPage("Sales Summary")
                                    PScroll.Maximum = PScroll.Maximum + 1
                                    PScroll.Visible = True
                                    PageLbl.Visible = True
                                    AxViewPro1.FontSize = 14
                                    AxViewPro1.FontBold = True
                                    AxViewPro1.FontItalic = False
                                    AxViewPro1.CalcTextWidth = showNP(0).Trim
                                    AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2) - AxViewPro1.MarginLeft
                                    AxViewPro1.Text = showNP(0).Trim
                                    AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
                                    AxViewPro1.FontSize = 10
                                    AxViewPro1.FontBold = False
                                    AxViewPro1.FontItalic = False
                                End If
                            Next l
                            tempDS.Clear()
                            tempDS.Dispose()
                            tempDS = Nothing
                        End If
                    End If
                End If

        End Select

        ' The summary always starts on a page of its own, whichever branch ran.
        AxViewPro1.NewPage()
        TopOfPage("Sales Summary")
        PScroll.Maximum = PScroll.Maximum + 1
        PScroll.Visible = True
        PageLbl.Visible = True

        AxViewPro1.FontBold = True
        AxViewPro1.FontItalic = False
        AxViewPro1.FontSize = 12
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
        ' exTotal is the tSales sum gathered above, shown in the current currency format.
        AxViewPro1.CalcTextWidth = "Total: " & Format(exTotal, "currency")
        AxViewPro1.ObjectAlign = 1
        AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2) - AxViewPro1.MarginLeft
        AxViewPro1.Text = "Total: " & Format(exTotal, "currency")

        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
        AxViewPro1.CalcTextWidth = "Service Charges: " & Format(exSCharge, "currency")
        AxViewPro1.ObjectAlign = 1
        AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2) - AxViewPro1.MarginLeft
        AxViewPro1.Text = "Service Charges: " & Format(exSCharge, "currency")
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

        'Now get the CREDITS
        tcredits = 0
        ' Credits are Financials rows of type CREDIT for the first ShowNamesList name, with
        ' Timestamp between gStartDate and gEndDate inclusive. The EACH_SHOW modes filter on that
        ' same name.
        tempDS = New DataSet()
        ' Single quotes in the show name are doubled to keep the SQL string literal intact, and #
        ' delimits the date literals.
        tempDS = theDBClass.getDatasetSubset(1, "SELECT [TotalForSale], [Memo], [AmountThisSeat] FROM [Financials] WHERE ([show]='" & showNP(0).Replace("'", "''") & "' and " & _
                                            "[Timestamp]>= #" & JetDate(gStartDate) & "# and " & _
                                            "[Timestamp]<= #" & JetDate(gEndDate) & "#) and [TransactionType]='CREDIT'", "")
        ' A failed query aborts here, after the sales and service charge lines were already drawn.
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        If Not tempDS Is Nothing Then
            If tempDS.Tables(0).Rows.Count <> 0 Then
                For k = 0 To tempDS.Tables(0).Rows.Count - 1
                    ' Val reads the leading number of AmountThisSeat and returns 0 for text that
                    ' does not start with one. Example: amounts 10 and 5.50 give tcredits 15.5.
                    tcredits += (Val(tempDS.Tables(0).Rows(k).Item("AmountThisSeat")))

                Next k
                tempDS.Clear()
                tempDS.Dispose()
                tempDS = Nothing
            End If
        End If

        AxViewPro1.CurrentX = 0
        ' Credits are printed negated, so a tcredits of 15.5 appears as a negative currency
        ' amount.
        AxViewPro1.CalcTextWidth = "CREDITS Applied to This Show in the Timeframe For This Report: " & Format(tcredits * -1, "currency")

        AxViewPro1.ObjectAlign = 1
        AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2) - AxViewPro1.MarginLeft
        AxViewPro1.Text = "CREDITS Applied to This Show in the Timeframe For This Report: " & Format(tcredits * -1, "currency")
        ' The discount total is the per-show sums saved in gDiscPrior plus the tDisc cells 1..9 by
        ' 1..9 still holding the last section's data. This is the same range that
        ' sumSectionDiscounts adds.
        gGDisc = gDiscPrior
        For j = 1 To 9
            For k = 1 To 9
                gGDisc += tDisc(j, k)
            Next k
        Next j
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

        AxViewPro1.CalcTextWidth = "DISCOUNTS Applied in the Timeframe For This Report: " & Format(gGDisc * -1, "currency")

        AxViewPro1.ObjectAlign = 1
        AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2) - AxViewPro1.MarginLeft
        AxViewPro1.Text = "DISCOUNTS Applied in the Timeframe For This Report: " & Format(gGDisc * -1, "currency")

        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

        ' Grand total = exTotal + exSCharge - tcredits - GiftCardRedemptionT - gGDisc. Example:
        ' 1000 + 50 - 15.5 - 20 - 30 = 984.5.
        AxViewPro1.CalcTextWidth = "Grand Total(minus Gift Cards): " & Format(CDec(exTotal + exSCharge - tcredits - Me.GiftCardRedemptionT) - gGDisc, "currency")

        AxViewPro1.ObjectAlign = 1
        AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2) - AxViewPro1.MarginLeft
        AxViewPro1.Text = "Grand Total(minus Gift Cards): " & Format(CDec(exTotal + exSCharge - tcredits - Me.GiftCardRedemptionT) - gGDisc, "currency")
        ' EndDoc closes the document before page numbering is applied and page 1 is shown.
        AxViewPro1.EndDoc()
        PageNumbering()
        AxViewPro1.ShowPage(1)
        AxViewPro1.Action = 0
        ' PScroll.Maximum now equals the pages opened: 1 plus one for each NewPage call above.
        PageLbl.Text = "Page 1 of " & PScroll.Maximum
    End Sub

    ''' <summary>
    ''' Sums tDisc over rows and columns 1..9 only, skipping row 0, column 0 and rows 10..30.
    ''' Example: tDisc(1,1)=5 and tDisc(2,3)=2.5 give 7.5. It is called just before the tallies are
    ''' zeroed, so a show's discounts are kept in gDiscPrior.
    ''' </summary>
    Private Function sumSectionDiscounts() As Decimal
        Dim s As Decimal = 0
        For r As Integer = 1 To 9
            For c As Integer = 1 To 9
                s += tDisc(r, c)
            Next c
        Next r
        Return s
    End Function

End Class
