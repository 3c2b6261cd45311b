Partial Public Class frmSellPKG
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs either a package exchange (when doingXCHG is nonzero) or a package sale, and writes the
    ''' result to the seating-chart tables, Financials, Transactions, the customer record, gift
    ''' cards and donor history. The exchange path ends with its own Exit Sub, so nothing after that
    ''' block runs for an exchange. Every database error shows a message box: failed lookups usually
    ''' stop the procedure, while failed updates and inserts are reported and then skipped.
    ''' </summary>
    Private Sub doTheSale()

        Dim objCC As CreditCls
        Dim frmCTheS As frmCompleteTheSale
        Dim dsx As DataSet
        Dim gCAmt As Decimal
        Dim Units() As String
        Dim Units2() As String
        Dim Unitsc() As String
        Dim TheItem As String
        Dim x, y, z, z2, i As Integer
        Dim n As Integer
        Dim PerfPrice As Decimal
        Dim NP As String
        Dim aUnits() As String
        Dim ddstr As String
        Dim CashPortion As Decimal
        Dim MiscStr As String
        Dim XMLStr As String
        Dim Srv As Decimal
        Dim [CObj] As Object
        Dim theDate As String
        Dim dsy As DataSet
        Dim ShowName As String
        Dim CKStr As String
        Dim TheChartNames() As String
        Dim CNS As Integer
        Dim placeReplace As Boolean
        Dim ChartNam As String
        Dim TempShowName As Decimal
        Dim TheCheckNumber, CheckNumber As String
        Dim HunksO, ppAmount() As String
        Dim ppc, ppm, memoPP, memoIC As String
        Dim pamYoung As Decimal
        Dim z8 As String
        Dim ChartName As String
        Dim pPrice() As String
        Dim Imz As Integer
        Dim theSeat As String
        Dim theSeat2 As String
        Dim seatHDR As String
        Dim showstr As String
        Dim clHasDonation As Boolean
        Dim PNRef, AuthCode, DateRunning, DateRunningHold As String
        Dim TheCreditCardNumber As String
        Dim cypherString As String
        Dim curchart As String
        Dim elcont As New cypher
        Dim TCH As String
        Dim thisCmd As New System.Data.OleDb.OleDbCommand
        Dim HoldSeatUnsold, HoldPKGID As String
        Dim HoldType As Integer
        Dim HoldAmountPaid, HoldDiscountAmt As Decimal
        Dim HoldCustomerID As Long
        Dim Imx As Integer
        Dim z3 As Integer
        Dim pkgtotalPaid As Decimal
        Dim cycleNumber As Integer
        Dim HoldAmountPaid2 As Integer
        Dim upc As Boolean
        Dim amts() As Decimal
        Dim AmountFull As String
        Dim HoldAmountPaid3 As Decimal
        Dim TheMemo As String
        Dim thePerfs() As String
        Dim aVenue As String
        Dim aPerf As String
        Dim PRS As String
        Dim ShowNms() As String
        Dim thisShow As Integer
        Dim aTime As Date
        Dim pCode As Integer
        Dim TheSNames(0) As String
        Dim TrTicketID As String
        Dim CustomerID As Integer
        Dim AmountPaid As Decimal
        Dim SeatsIDList As String
        Dim Memo As String
        Dim bigPRC As String
        Dim aPos As Integer

        DateRunning = ""
        DateRunningHold = ""
        aPerf = ""
        ShowName = ""
        CKStr = ""
        TCH = ""
        TrTicketID = ""
        TheCheckNumber = ""
        pcode = 0
        PRS = ""
        TheCreditCardNumber = ""
        PNRef = ""
        HoldSeatUnsold = ""
        curchart = ""
        AuthCode = ""
        HoldPKGID = ""
        seatHDR = ""
        memoPP = ""
        memoIC = ""
        HoldCustomerID = 0
        HoldAmountPaid = 0
        HoldAmountPaid2 = 0
        ChartName = ""
        clHasDonation = False
        cypherString = ""
        theSeat = ""
        theSeat2 = ""
        aVenue = ""
        showstr = ""
        SeatsIDList = ""
        Memo = ""
        TheMemo = ""
        objCC = New CreditCls
        ReDim TheChartNames(0)
        thisShow = 0
        Dim HoldKitCode As String
        aTime = #12:00:00 AM#

        ' The arrays are indexed from 1 to theChartMAX, one slot per chart in theCharts. The sale
        ' path also uses amts(0) as a scratch slot for the current allocation amount.
        ReDim amts(theChartMAX)
        ReDim TheSNames(theChartMAX)
        ReDim TheChartNames(theChartMAX)

        thisCmd.Connection = theDBClass.ProjectDBConn()
        If doingXCHG <> 0 Then
            '-- These transactions are a bit more involved.
            '-- 1. Update each originaly SOLD seat to be SOLD/EXCHANGED
            '-- 2. Add a new Financial to show that the original seât was EXCHANGED(in reference to a particular packaged show/concert)
            '-- 3. Update each newly SOLD/EXCHANGED seat to be associated with the now exchanged PACKAGE
            '-- 4. And add a new financial showing that original SOLD seat was exchanged
            For x = 0 To CInt(TheBigList.Items.Count / 2 - 1)
                y = CInt(TheBigList.Items.Count / 2 + x)
                ' The pipe-separated fields used are: 0 chart name, 1 package seat-ID list, 2 seat
                ' name as stored, 4 kit/price code, and 5 an index into ctlImage. CustomerID here
                ' holds that index; the real customer number is read as
                ' ctlImage(CustomerID).CustomerID.
                Units = TheBigList.Items(x).ToString.Split("|")
                ChartName = Units(0).Trim
                seatHDR = Units(2)
                CustomerID = Val(Units(5))
                HoldKitCode = Units(4)
                PerfPrice = 0
                cycleNumber = 0
                SeatsIDList = Units(1)
                ' Drops the first five characters, which is the length of the "$PKG$" prefix. For
                ' example, "$PKG$A12" gives "A12". A seat name shorter than five characters throws
                ' here.
                theSeat = seatHDR.Substring(5)
                HoldDiscountAmt = 0
                placeReplace = False
                AmountTendered = ""
                z3 = 0
                ' The first pass writes nothing. It only checks that every chart still has a sold
                ' row for this seat. Setting z3 = 1 on the first miss stops this pair before any
                ' of its performances are updated.
                For z = 1 To theChartMAX
                    dsx = New DataSet

                    ' In Financials, a seat counts as currently held by the customer when its row
                    ' has type SOLD, SOLD_EXCHG or SOLD/EXCHG2. The same three-way filter is
                    ' repeated in the second pass and in the UPDATE statements.
                    dsx = theDBClass.getDatasetSubset(1, "SELECT * FROM [Financials] WHERE [CustomerID]=" & ctlImage(CustomerID).CustomerID & " and [FullShowName]='" & theCharts(z) & "'" & " and [Seat]='" & SqlLiteralText(seatHDR) & "'" & " and ([TransactionType]='SOLD' or [TransactionType]='SOLD_EXCHG' or [TransactionType]='SOLD/EXCHG2')", "")

                    ' A non-empty DBErrorString after any query aborts the whole procedure. Rows
                    ' already written for earlier pairs stay in place.
                    If theDBClass.DBErrorString <> "" Then
                        MsgBox("There was an error retrieving the PrModelCatNames: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        Exit Sub
                    End If

                    If Not (dsx Is Nothing) AndAlso (dsx.Tables(0).Rows.Count <> 0) Then
                        dsx.Clear()
                        dsx.Dispose()
                        dsx = Nothing
                    Else
                        z3 = 1
                        Exit For
                    End If
                Next
                If z3 = 1 Then
                    MsgBox("At least one seat of this packaged set (" & seatHDR & ") may have already been exchanged!" & vbCrLf & _
                           "Or has a performance common with another package." & vbCrLf & vbCrLf & _
                           "Try the other packages, or exchange the remainder of the package seats manually...", MsgBoxStyle.Information, "Sorry...")
                    Exit Sub
                End If

                ' The second pass repeats the same query per chart. This time it copies the
                ' original row's values and then releases the old seat.
                For z = 1 To theChartMAX ' chartMAX
                    dsx = New DataSet
                    dsx = theDBClass.getDatasetSubset(1, "SELECT * FROM [Financials] WHERE [CustomerID]=" & ctlImage(CustomerID).CustomerID & " and [FullShowName]='" & theCharts(z) & "'" & " and [Seat]='" & SqlLiteralText(seatHDR) & "'" & " and ([TransactionType]='SOLD' or [TransactionType]='SOLD_EXCHG' or [TransactionType]='SOLD/EXCHG2')", "")

                    If theDBClass.DBErrorString <> "" Then
                        MsgBox("There was an error retrieving the PrModelCatNames: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        Exit Sub
                    End If

                    If Not (dsx Is Nothing) AndAlso (dsx.Tables(0).Rows.Count <> 0) Then

                        '-- update each fully paid seat, incl TotalForSale Memo PNRef

                        aPerf = dsx.Tables(0).Rows(0)("TotalAmtThisSale")
                        PNRef = dsx.Tables(0).Rows(0)("PNRef")
                        amts(z) = dsx.Tables(0).Rows(0)("AmountThisSeat")
                        HoldAmountPaid = amts(z)
                        TheChartNames(z) = dsx.Tables(0).Rows(0)("Show")
                        TheSNames(z) = Format(CDate(dsx.Tables(0).Rows(0)("Performance")), "ddd MMM dd, yyyy hh:mmtt")
                        If (AmountTendered = "") Then
                            AmountTendered = dsx.Tables(0).Rows(0)("TotalForSale")
                        End If
                        Memo = dsx.Tables(0).Rows(0)("Memo")

                        AmountPaid = CDec(dsx.Tables(0).Rows(0)("AmountThisSeat"))
                        ' Kit codes G, C and R from the list item are kept. Any other code is
                        ' replaced by the PriceCode stored on the original sale row.
                        If (HoldKitCode <> "G" And HoldKitCode <> "C" And HoldKitCode <> "R") Then
                            HoldKitCode = dsx.Tables(0).Rows(0)("PriceCode")
                        End If
                        ' Only the first nonzero OriginalAmt read across the charts is kept. It
                        ' becomes the price of the replacement entry and its OriginalAmt.
                        If (HoldDiscountAmt = 0) Then
                            HoldDiscountAmt = dsx.Tables(0).Rows(0)("OriginalAmt")
                        End If
                        ' Srv is overwritten on each chart. The replacement rows therefore all get
                        ' the service charge of the last chart read.
                        Srv = 0
                        If (Val(dsx.Tables(0).Rows(0)("ServiceCharge")) <> 0) Then
                            Srv = dsx.Tables(0).Rows(0)("ServiceCharge")
                        End If

                        ' A first-time SOLD row becomes SOLD/EXCHANGE. A row that already came
                        ' from an exchange (SOLD_EXCHG or SOLD/EXCHG2) becomes SOLD/EXCHG2.
                        If (dsx.Tables(0).Rows(0)("TransactionType") = "SOLD") Then
                            thisCmd.CommandText = "UPDATE [Financials] SET [timestampUpdate]='" & Format(Now, "MM/dd/yy hh:mm:ss tt") & "', [TransactionType]='SOLD/EXCHANGE' WHERE [CustomerID]=" & ctlImage(CustomerID).CustomerID & " and [FullShowName]='" & theCharts(z) & "' and [Seat]=? and ([TransactionType]='SOLD' or [TransactionType]='SOLD_EXCHG' or [TransactionType]='SOLD/EXCHG2')"
                        Else
                            thisCmd.CommandText = "UPDATE [Financials] SET [timestampUpdate]='" & Format(Now, "MM/dd/yy hh:mm:ss tt") & "', [TransactionType]='SOLD/EXCHG2'WHERE [CustomerID]=" & ctlImage(CustomerID).CustomerID & " and [FullShowName]='" & theCharts(z) & "' and [Seat]=? and ([TransactionType]='SOLD' or [TransactionType]='SOLD_EXCHG' or [TransactionType]='SOLD/EXCHG2')"
                        End If
                        thisCmd.Parameters.Clear()
                        ' OleDb binds ? placeholders by position, not by name. The order of the
                        ' AddWithValue calls must match the order of the ? marks in CommandText.
                        thisCmd.Parameters.AddWithValue("@Seat", SqlTextValue(seatHDR))
                        Try
                            thisCmd.ExecuteNonQuery()
                        Catch ecb As Exception
                            MsgBox("Error UPDATING FINANCIAL...Error was: " & ecb.Message, MsgBoxStyle.Exclamation, "Sorry")
                        End Try
                        ' Releases the old seat in that performance's chart table. KnownAs goes
                        ' back to the unprefixed name, and Owner and PurchCategory are set to 0.
                        ' The first parameter fills the SET value and the second the WHERE value.
                        thisCmd.CommandText = "UPDATE [" & dsx.Tables(0).Rows(0)("FullShowName") & "] SET [KnownAs]=?,[Owner]=0,[PurchCategory]=0,[DateSold]='" & Format(Now, "MM/dd/yy hh:mm tt") & "', [AmountPaid]=" & HoldAmountPaid & " WHERE [KnownAs]=?"
                        thisCmd.Parameters.Clear()
                        thisCmd.Parameters.AddWithValue("@KnownAs", SqlTextValue(theSeat))
                        thisCmd.Parameters.AddWithValue("@OldKnownAs", SqlTextValue(seatHDR))

                        Try
                            thisCmd.ExecuteNonQuery()
                        Catch ecb As Exception
                            MsgBox("Error UPDATING Seating Chart...Error was: " & ecb.Message, MsgBoxStyle.Exclamation, "Sorry")
                        End Try

                        Try
                            ' Logs a zero-amount EXCHANGE entry for the old seat. Any exception
                            ' here is caught and ignored, so a failed log does not stop the
                            ' exchange.
                            theDBClass.doTransaction("INSERT INTO [Transactions] ([Timestamp],[TransType], [LoginName], [Amount], [CustomerID], [Seats], [Show], [Performance], [MEMO] ) VALUES ('" & Format(Now, "MM/dd/yy hh:mm:ss tt") & "', 'EXCHANGE', '" & glbLoginName & "', '0', " & glbCustomerID & "," & "'" & SqlLiteralText(theSeat) & "','" & SqlLiteralText(dsx.Tables(0).Rows(0)("Show")) & "','" & Format(dsx.Tables(0).Rows(0)("Performance"), "ddd MMM dd, yyyy hh:mmtt") & "', " & "'" & "This original PKG seat was exchanged" & "');")
                        Catch ecb As Exception

                        End Try

                        dsx.Clear()
                        dsx.Dispose()
                        dsx = Nothing
                    Else
                        ' The pre-check above makes this rare. If it happens, updates already
                        ' executed for earlier charts of this seat and for earlier pairs remain in
                        ' the database.
                        MsgBox("The original sale of this seat was not found!" & vbCrLf & vbCrLf & _
                               "I can not continue..." & vbCrLf & vbCrLf & _
                               "Please press 'Cancel Exchange'", MsgBoxStyle.Information, "Sorry...")
                        Exit Sub
                    End If

                Next
                ' The replacement item uses the same field layout. Field 2 is the new seat name,
                ' field 5 its ctlImage index, and field 6 is copied into the List1 entry.
                Units2 = TheBigList.Items(y).ToString.Split("|")
                theSeat = Units2(2)
                CustomerID = Val(Units2(5))
                '-- add the NEW(exchanged) seat to the list , so the "amount collected" will be 1 seat amount larger.
                List1.Items.Add(HoldDiscountAmt & "|" & Units2(6) & "||" & CustomerID)

                ' Adds the "$PKG$" prefix only if the seat name does not already contain it, so
                ' the marker never appears twice.
                HoldPKGID = theSeat

                If (theSeat.IndexOf("$PKG$") = -1) Then
                    HoldPKGID = "$PKG$" & theSeat
                End If

                ' A numeric price code keeps PurchCategory 9. Val returns 0 for letters, so G maps
                ' to -96, C to -99, H to -98 and R to -97. A literal code of "0" also enters this
                ' block but matches no letter, so it stays 9.
                HoldType = 9
                If (Val(HoldKitCode) = 0) Then
                    bigPRC = HoldKitCode
                    If (bigPRC = "G") Then
                        HoldType = -96
                    End If
                    If (bigPRC = "C") Then
                        HoldType = -99
                    End If
                    If (bigPRC = "H") Then
                        HoldType = -98
                    End If
                    If (bigPRC = "R") Then
                        HoldType = -97
                    End If
                End If
                For z = 1 To theChartMAX ' chartMAX
                    HoldAmountPaid = amts(z)
                    ' Zero-value kit codes record AmountPaid 0 in the chart table. The Financials
                    ' insert below still uses amts(z) for AmountThisSeat.
                    If (Val(HoldKitCode) = 0) Then HoldAmountPaid = 0
                    ' Assigns the replacement seat to the package: PkgID becomes the original
                    ' seat-ID list, KnownAs gets the $PKG$ name, and Owner becomes glbCustomerID.
                    ' This relies on theCharts(z) naming the same performance for the old and the
                    ' new seat.
                    thisCmd.CommandText = "UPDATE [" & theCharts(z) & "] SET [PkgID]='" & SqlLiteralText(SeatsIDList) & "', " & "[KnownAs]=?, [PriceNumQuoted]='" & SqlLiteralText(HoldKitCode) & "', [Owner]=" & glbCustomerID & ",[PurchCategory]=" & HoldType & ",[DateSold]='" & Format(Now, "MM/dd/yy hh:mm tt") & "', [AmountPaid]=" & HoldAmountPaid & " WHERE [KnownAs]=?"
                    thisCmd.Parameters.Clear()
                    thisCmd.Parameters.AddWithValue("@KnownAs", SqlTextValue(HoldPKGID))
                    thisCmd.Parameters.AddWithValue("@OldKnownAs", SqlTextValue(theSeat))
                    Try
                        thisCmd.ExecuteNonQuery()
                    Catch ecb As Exception
                        MsgBox("Error UPDATING Seating Chart(Exchange)...Error was: " & ecb.Message, MsgBoxStyle.Exclamation, "Sorry")

                    End Try
                    ' Writes a SOLD_EXCHG row per chart. It carries over TotalForSale,
                    ' TotalAmtThisSale, PNRef, Memo, the show and the performance text from the
                    ' original row. PriceModel comes from the replacement seat's ctlImage entry.
                    thisCmd.CommandText = "INSERT INTO [Financials] ([ServiceCharge], [PriceModel], [PurchCategory], [PriceCode], [Internet], [TransactionType], [timestamp],[FullShowName],[Seat],[CustomerID],[TotalForSale],[TotalAmtThisSale],[AmountThisSeat],[DiscountAmt],[OriginalAmt],[Show],[Performance],[Memo], [PNRef]) VALUES ('" & Srv & "'," & ctlImage(CustomerID).PrModel & "," & HoldType & ", " & Val(HoldKitCode) & ", False,'SOLD_EXCHG', '" & Format(Now, "MM/dd/yy hh:mm:ss tt") & "','" & theCharts(z) & "',?," & glbCustomerID & ",'" & AmountTendered & "','" & aPerf & "'," & "" & amts(z) & ",'" & DiscountValue & "|" & discCoupon & "','" & HoldDiscountAmt & "','" & TheChartNames(z) & "','" & TheSNames(z) & "','" & SqlLiteralText(Memo) & "','" & PNRef & "')"
                    thisCmd.Parameters.Clear()
                    thisCmd.Parameters.AddWithValue("@Seat", SqlTextValue(HoldPKGID))
                    Try
                        thisCmd.ExecuteNonQuery()
                    Catch ecb As Exception
                        MsgBox("Error INSERTING FINANCIAL(Exchange)...Error was: " & ecb.Message, MsgBoxStyle.Exclamation, "Sorry")
                    End Try

                    Try
                        theDBClass.doTransaction("INSERT INTO [Transactions] ([Timestamp],[TransType], [LoginName], [Amount], [CustomerID], [Seats], [Show], [Performance], [MEMO] ) VALUES ('" & Format(Now, "MM/dd/yy hh:mm:ss tt") & "', 'EXCHANGE', '" & glbLoginName & "', '0', " & glbCustomerID & ",'" & SqlLiteralText(HoldPKGID) & "','" & TheChartNames(z) & "','" & TheSNames(z) & "', " & "'" & "The  exchanged seat');")
                    Catch ecb As Exception

                    End Try
                Next
            Next

            ' MsgBox returns 6 when the user presses Yes.
            n = MsgBox("Print tickets?" & vbCrLf & vbCrLf & _
               "(RESERVED seat tickets will not be printed now... they will when converted to a sale)", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "")
            If (n = 6) Then
                PrintTickets()
            End If


            ' Clears the exchange lists and counters and resets the customer fields and amount
            ' display. RefreshButn_Click is then called to reload the screen before leaving.
            TheBigList.Items.Clear()

            MsgBox("This EXCHANGE Has Been Completed", MsgBoxStyle.OkOnly, "Thank You!")

            XCHGSeatsList.Text = "Sold Seats to XCHG"
            seatsSelected = 0

            SeatsLbl2.Text = "Seats Selected #" & seatsSelected

            seatList.Items.Clear()
            PRList.Items.Clear()

            glbCustomerID = 0
            currentPrModel = 0
            TheAmountDue = 0
            AmountTendered = ""
            AmountDueLbl.Text = "Amount Due: " & theDBClass.GetCurrencySymbol & "..."

            RetAllButn.Enabled = False
            LNameText.Text = ""
            FNameText.Text = ""
            SubscrChk.Checked = False
            RefreshButn_Click(New Object, New System.EventArgs)

            ' turn off eXchange buttons
            ExchangeButn.Enabled = False
            CnvertReturnSeatsButn.Enabled = False

            List1.Items.Clear()

            Exit Sub


        End If
        HoldAmountPaid = 0
        For y = 0 To List1.Items.Count - 1
            Units = List1.Items(y).ToString.Split("|")
            If (Val(Units(0)) > 0) Then
                HoldAmountPaid += CDec(Val(Units(0)))
            End If
        Next

        AmountFull = ""
        ddstr = ""
        HoldAmountPaid3 = 0

        ' AmountTendered is expected as cash|check|card, with at least three pipe fields. An empty
        ' value means no payment type has been chosen yet.
        If (AmountTendered = "") Then
            MsgBox("Please re-select a 'payment type'...", MsgBoxStyle.OkOnly, "Try Again")
            Exit Sub
        End If
        ' HoldAmountPaid3 becomes cash + check + card, and AmountFull names each nonzero tender.
        ' For example, "20|0|35.50" gives 55.50 and "For CASH and a CREDIT CARD".
        Units = AmountTendered.Split("|")
        HoldAmountPaid3 = CDec(Val(Units(0)))

        If (HoldAmountPaid3 <> 0) Then AmountFull = "For CASH"
        HoldAmountPaid3 += CDec(Val(Units(1)))
        If (AmountFull = "") Then
            If (Val(Units(1)) <> 0) Then AmountFull = "Using a CHECK"
        Else
            If (Val(Units(1)) <> 0) Then AmountFull &= " and a CHECK"
        End If
        HoldAmountPaid3 += CDec(Val(Units(2)))


        If (AmountFull = "") Then
            If (Val(Units(2)) <> 0) Then AmountFull = "Using a CREDIT CARD"
        Else
            If (Val(Units(2)) <> 0) Then AmountFull &= " and a CREDIT CARD"
        End If


        ' A gift card is added to the wording only when exactly one card is in use. The
        ' description then depends on GCardAmount being nonzero.
        If (GCardCount = 1) Then
            ppm = GCardAmount
            If (AmountFull = "") Then
                If (Val(ppm) <> 0) Then AmountFull = "Using a GIFT CARD"
            Else
                If (Val(ppm) <> 0) Then AmountFull &= " and a GIFT CARD"
            End If
        End If
        frmCTheS = New frmCompleteTheSale

        ' A customer ID of 0 or -1 is treated as a FAST SALE with no name lookup. Any other ID
        ' shows the customer's first and last name.
        If Not (glbCustomerID = -1 Or glbCustomerID = 0) Then
            dsx = New DataSet
            dsx = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & glbCustomerID, "")
            If (theDBClass.DBErrorString <> "") Then
                MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Exit Sub
            End If
            If Not (dsx Is Nothing) Then
                If (dsx.Tables(0).Rows.Count <> 0) Then
                    frmCTheS.nLbl.Text = dsx.Tables(0).Rows(0)("FirstName") & " " & dsx.Tables(0).Rows(0)("LastName")
                    dsx.Clear()
                    dsx.Dispose()
                    dsx = Nothing

                End If
            End If
        Else
            frmCTheS.nLbl.Text = "FAST SALE"
        End If

        frmCTheS.Text = "Complete This Sale..."
        frmCTheS.TheLabel.Text = "Check the information presented here, then press 'OK' to complete the sale..."

        CompleteTheSale = False

        ' On-the-fly packages list each performance from PerfList ("show~performance"). The show
        ' is cut to 17 characters and padded so the performance starts in column 19. A
        ' 22-character title keeps 17 characters plus one space.
        If (isOTFPKG = False) Then
            frmCTheS.List1.Items.Add("PACKAGE SALE: " & ShowNamesList.Text)
            frmCTheS.DefLbl.Text = "Package Being Sold: " & ShowNamesList.Text.ToUpper
        Else
            frmCTheS.List1.Items.Add("OTF PACKAGE SALE")
            frmCTheS.DefLbl.Text = ""

            For xx = 0 To PerfList.Items.Count - 1
                Units = PerfList.Items.Item(xx).ToString.Split("~")
                ppm = Units(0).Trim()
                If (ppm.Length > 17) Then
                    ppm = Units(0).Substring(0, 17)
                End If
                ppm &= Space(18 - ppm.Length)
                ppm &= Units(1).Trim()
                frmCTheS.List1.Items.Add(ppm)
            Next
        End If

        frmCTheS.List1.Items.Add("")

        ' Each seat is shown indented 57 spaces, using the name its ctlImage entry currently
        ' holds.
        HoldAmountPaid = 0
        For y = 0 To List1.Items.Count - 1
            Units = List1.Items(y).ToString.Split("|")
            HoldAmountPaid += CDec(Val(Units(0)))

            ppm = Space(57)
            ppm &= ctlImage(CInt(Units(3))).KnownAs
            frmCTheS.List1.Items.Add(ppm)
        Next

        frmCTheS.List1.Items.Add("")
        frmCTheS.List1.Items.Add("--------> " & AmountFull & " <--------")
        frmCTheS.SaleLbl1.Text = ""
        ' With a gift card, the total shown is tenders plus GCardAmount. The amount due excludes
        ' the gift card portion.
        If (GCardCount = 1) Then
            frmCTheS.SaleLbl0.Text = "Total Purchase Amount: " & Format(CDec(HoldAmountPaid3 + GCardAmount), "currency") & " Gift Card Portion: " & Format(GCardAmount, "currency")
            frmCTheS.SaleLbl1.Text = " Amount Due: " & Format(CDec(HoldAmountPaid3), "currency")
        Else
            frmCTheS.SaleLbl0.Text = "Total Amount Due: " & Format(CDec(HoldAmountPaid3), "currency")
        End If
        ' CompleteTheSale is set to False before the dialog opens. Nothing is sold unless it is
        ' True when the dialog closes.
        frmCTheS.ShowDialog()
        If Not (CompleteTheSale) Then Exit Sub
        ExchangeButn.Enabled = False

        Me.Cursor = Cursors.WaitCursor

        Units = AmountTendered.Split("|")

        ' The card path starts only when the third tender field is nonzero. pamYoung holds that
        ' card amount, which is what gets authorized.
        If (Val(Units(2)) <> 0) Then ' Did he say he was using a credit card?
            pamYoung = 0

            Imz = InStrRev(AmountTendered, "|")

            pamYoung = CDec(Val(Units(2)))

            Me.Cursor = Cursors.WaitCursor

            ' Street validation before authorization. If AddLine1 starts with a digit, it is the
            ' street. If it contains "PO", "P O" or "P.O." anywhere, no street is set. Otherwise
            ' AddLine2 is used when it starts with a number or contains a PO marker, and it is
            ' rejected if not. For example, AddLine1 "Suite 4" with AddLine2 "12 Main St" uses
            ' AddLine2.
            If Not (glbCustomerID = -1 Or glbCustomerID = 0) Then

                dsx = New DataSet
                dsx = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & glbCustomerID, "")
                If (theDBClass.DBErrorString <> "") Then
                    MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Exit Sub
                End If
                If Not (dsx Is Nothing) Then
                    If (dsx.Tables(0).Rows.Count <> 0) Then
                        objCC.setStreet = ""
                        If Not (IsNumeric(Microsoft.VisualBasic.Left(dsx.Tables(0).Rows(0)("AddLine1").ToString, 1))) Then
                            If (dsx.Tables(0).Rows(0)("AddLine1").ToString.ToUpper.IndexOf("PO") = -1 And _
                            dsx.Tables(0).Rows(0)("AddLine1").ToString.ToUpper.IndexOf("P O") = -1 And _
                            dsx.Tables(0).Rows(0)("AddLine1").ToString.ToUpper.IndexOf("P.O.") = -1) Then
                                If Not (IsDBNull(dsx.Tables(0).Rows(0)("AddLine2"))) AndAlso (dsx.Tables(0).Rows(0)("AddLine2").ToString <> "") Then
                                    If Not (IsNumeric(dsx.Tables(0).Rows(0)("AddLine2").ToString.Split(" "c)(0))) Then
                                        If (dsx.Tables(0).Rows(0)("AddLine2").ToString.ToUpper.IndexOf("PO") = -1 And _
                                        dsx.Tables(0).Rows(0)("AddLine2").ToString.ToUpper.IndexOf("P O") = -1 And _
                                        dsx.Tables(0).Rows(0)("AddLine2").ToString.ToUpper.IndexOf("P.O.") = -1) Then

                                            MsgBox("The Address Line seems improperly entered (no street number or PO Box?)", MsgBoxStyle.Critical, "Sorry")
                                            Me.Cursor = Cursors.Default
                                            Exit Sub
                                        End If

                                    End If
                                    objCC.setStreet = dsx.Tables(0).Rows(0)("AddLine2").ToString
                                Else
                                    MsgBox("The Address Line seems improperly entered (no street number or PO Box?)", MsgBoxStyle.Critical, "Sorry")
                                    Me.Cursor = Cursors.Default
                                    Exit Sub
                                End If
                            End If
                        Else
                            objCC.setStreet = dsx.Tables(0).Rows(0)("AddLine1").ToString
                        End If
                        objCC.setZip = dsx.Tables(0).Rows(0)("Zip").ToString
                        dsx.Clear()
                        dsx.Dispose()
                        dsx = Nothing
                    End If
                End If
            Else
                ' A card charge needs a customer record for the street and zip, so a customer ID
                ' of 0 or -1 stops here.
                MsgBox("Packages may not be sold as FAST SALEs.", MsgBoxStyle.Critical, "Sorry")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            objCC.theCreditCardNumber = creditCardNumber
            objCC.theCreditCardExpires = CreditCardExpires
            objCC.theAmount = pamYoung
            ' The authorization result is read from CreditAuthDetail, not from objCC. The card
            ' number is encrypted afterwards, and that encrypted value is what is stored in
            ' Financials, the customer record, gift card rows and donor history.
            objCC.getAuth()
            TheCreditCardNumber = elcont.EncryptString(creditCardNumber, "ENCRYPTION_KEY_PLACEHOLDER", "ENCRYPTION_IV_PLACEHOLDER")

            Me.Cursor = Cursors.Default


            ' Error 112 gets its own message blaming the address, zipcode or card number, and
            ' nothing is logged. Any other nonzero error writes a CREDIT DENIED entry to
            ' Transactions and aborts.
            If (CreditAuthDetail.ErrNumber = 112) Then
                MsgBox("Credit Card Authority Returned This Error: " & CreditAuthDetail.ErrDescr & vbCrLf & vbCrLf & "Either the Address, the Zipcode, or the Card number is incorrect" & vbCrLf & vbCrLf & _
                       "You may have mis-entered the credit card number, select 'CASH' then 'OTHER' to regain access to the Credit Card information," & vbCrLf & vbCrLf & _
                       "or you may cancel this sale completely using the 'Return Seats' button on the 'Seat Selection' tab", MsgBoxStyle.Critical, "Sorry")
                Exit Sub
            End If

            If (CreditAuthDetail.ErrNumber <> 0) Then
                Try
                    theDBClass.doTransaction("INSERT INTO [Transactions] ([Timestamp],[TransType], [LoginName], [Amount], [CustomerID], [Seats], [Show], [Performance], [MEMO] ) VALUES ('" & Format(Now, "MM/dd/yy hh:mm:ss tt") & "', 'CREDIT DENIED', '" & glbLoginName & "', '" & objCC.theAmount & "', " & glbCustomerID & ",'','','', " & "'" & "ERROR RETURNED FROM AUTHORIZATION WAS: " & SqlLiteralText(CreditAuthDetail.ErrDescr) & "');")
                Catch ex1cvq As Exception
                End Try
                MsgBox("Credit Card Authority Returned This Error: " & CreditAuthDetail.ErrDescr & vbCrLf & vbCrLf & "You may Try Again, " & vbCrLf & vbCrLf & _
                       "or choose an alternative payment option, such as Cash or Check, " & vbCrLf & vbCrLf & _
                       "or cancel this sale completely using the 'Return Seats' button on the 'Seat Selection' tab", MsgBoxStyle.Critical, "Sorry")
                Exit Sub
            End If
            AuthCode = CreditAuthDetail.authNumber
            PNRef = CreditAuthDetail.PNRef
            ' The sale still proceeds when either value is "NO_AUTH". In that case only the
            ' confirmation popup is skipped.
            If (PNRef <> "NO_AUTH" And AuthCode <> "NO_AUTH") Then MsgBox("Authorization Code:" & AuthCode, MsgBoxStyle.OkOnly, "Credit Card Authorized")
        Else
            creditCardNumber = ""
            CreditCardExpires = ""
        End If

        Dim HoldAmountPaid4 As Decimal = 0
        HoldAmountPaid4 = CDec(Val(Units(0)))

        HoldAmountPaid4 += Val(Units(1))
        HoldAmountPaid4 += Val(Units(2))


        ' Builds a sale stamp from date and time parts without zero padding, so different times
        ' can produce the same digits. For example, month 1 day 12 and month 11 day 2 both give
        ' "112". All rows of this sale share it.
        TheMemo = Year(Now) & Month(Now) & Microsoft.VisualBasic.Day(Now) & Hour(Now) & Minute(Now) & Second(Now)

        ' Spreads the service charge evenly over every seat-performance row. For example, 30 over
        ' 2 seats and 3 charts gives 5 per row.
        If (Val(ServiceChargeValue) > 0) Then
            ServiceChargeValue = CDbl(ServiceChargeValue) / CInt(List1.Items.Count * theChartMAX)
        End If


        NP = ""

        For y = 0 To List1.Items.Count - 1
            aUnits = List1.Items(y).ToString.Split("|")

            cycleNumber = CInt(Val(aUnits(1)))
            ' this variable HoldAmountPaid2 is the "BASEPRICE"...
            HoldAmountPaid2 = CInt(Val(aUnits(2)))

            NP = CType(Val(aUnits(2)), String)

            HoldType = 9
            Dim PrQuote As String
            ' Of the special codes, only G counts toward SeatsREALLYSold. Special seats record 0
            ' as their original amount, while priced seats use field 0 and are counted.
            If (HoldAmountPaid2 = 0) Then
                PrQuote = ctlImage(CInt(aUnits(3))).PriceQuote
                If (PrQuote = "G") Then
                    HoldType = -96
                    SeatsREALLYSold += 1
                    NP = "G"
                ElseIf (PrQuote = "C") Then
                    HoldType = -99
                    NP = "C"
                ElseIf (PrQuote = "H") Then
                    HoldType = -98
                    NP = "H"
                ElseIf (PrQuote = "R") Then
                    HoldType = -97
                    NP = "R"
                End If
                HoldAmountPaid = 0
            Else
                HoldAmountPaid = CDec(Val(aUnits(0)))
                SeatsREALLYSold += 1
            End If


            seatHDR = ctlImage(CInt(aUnits(3))).KnownAs
            ' A regular package sale renames the seat with the $PKG$ prefix, added once. Convert
            ' and OTF sales keep the current name, and OTF adds "$OTF$" when binding the
            ' parameters.
            If (Not doingConvert And Not isOTFPKG) Then
                If (ctlImage(CInt(aUnits(3))).KnownAs.IndexOf("$PKG$") <> -1) Then
                    TCH = ctlImage(CInt(aUnits(3))).KnownAs
                Else
                    TCH = "$PKG$" & ctlImage(CInt(aUnits(3))).KnownAs
                End If
            Else
                TCH = seatHDR
            End If
            ctlImage(CInt(aUnits(3))).CustomerID = glbCustomerID
            origAmount = TheAmountDue
            ' A convert first deletes every Financials row for this seat name and customer. There
            ' is no show filter, so rows for all performances go before the new ones are inserted.
            If (doingConvert <> 0) Then
                thisCmd.CommandText = "DELETE * FROM [Financials] WHERE [seat]=? and [CustomerID]=" & glbCustomerID
                thisCmd.Parameters.Clear()
                thisCmd.Parameters.AddWithValue("@Seat", SqlTextValue(seatHDR))
                Try
                    thisCmd.ExecuteNonQuery()
                Catch ecb As Exception
                    MsgBox("Error DELETING FINANCIAL(convert)...Error was: " & ecb.Message, MsgBoxStyle.Exclamation, "Sorry")
                End Try
            End If
            For z = 1 To theChartMAX
                ' PerfList item z-1 must describe chart z as "show~performance". PerfList needs at
                ' least theChartMAX items, in theCharts order.
                thePerfs = PerfList.Items(z - 1).ToString.Split("~")
                ppm = thePerfs(0).Trim()
                ShowName = thePerfs(1).Trim()

                dsx = New DataSet
                ' The seat's PriceModel in the chart table replaces the cycle number from the
                ' list. If no row matches, the list value is kept.
                dsx = theDBClass.getDatasetSubset(1, "SELECT [PriceModel] FROM [" & theCharts(z) & "] WHERE [KnownAs]='" & SqlLiteralText(seatHDR) & "'", "")
                If (theDBClass.DBErrorString <> "") Then
                    MsgBox("There was an error retrieving the ALLOCATIONs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Exit Sub
                End If
                If Not (dsx Is Nothing) Then
                    If (dsx.Tables(0).Rows.Count <> 0) Then
                        cycleNumber = CInt(dsx.Tables(0).Rows(0)("PriceModel"))
                        dsx.Clear()
                        dsx.Dispose()
                        dsx = Nothing
                    End If
                End If

                If Not (isOTFPKG) Then
                    dsx = New DataSet


                    ' Reads the allocation for this price number, using column 1 when the number
                    ' is 0. For example, base price 3 and model 7 read [AllocAmount3] where
                    ' ModelID=7. A missing model falls back to ModelID 1, and if that is missing
                    ' too, amts(0) keeps its previous value.
                    dsx = theDBClass.getDatasetSubset(1, "SELECT [AllocAmount" & IIf(HoldAmountPaid2 = 0, 1, HoldAmountPaid2) & "] FROM [PriceModels_" & ppm & "] WHERE [ModelID]=" & cycleNumber, "")

                    If (theDBClass.DBErrorString <> "") Then
                        MsgBox("There was an error retrieving the ALLOCATIONs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        Exit Sub
                    End If
                    If Not (dsx Is Nothing) AndAlso (dsx.Tables(0).Rows.Count <> 0) Then
                        amts(0) = dsx.Tables(0).Rows(0)("AllocAmount" & IIf(HoldAmountPaid2 = 0, 1, HoldAmountPaid2))
                        dsx.Clear()
                        dsx.Dispose()
                        dsx = Nothing
                    Else
                        dsx = New DataSet
                        dsx = theDBClass.getDatasetSubset(1, "SELECT [AllocAmount" & IIf(HoldAmountPaid2 = 0, 1, HoldAmountPaid2) & "] FROM [PriceModels_" & ppm & "] WHERE [ModelID]=1", "")

                        If (theDBClass.DBErrorString <> "") Then
                            MsgBox("There was an error retrieving the ALLOCATIONs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                            Exit Sub
                        End If
                        If Not (dsx Is Nothing) Then
                            If (dsx.Tables(0).Rows.Count <> 0) Then
                                amts(0) = dsx.Tables(0).Rows(0)("AllocAmount" & IIf(HoldAmountPaid2 = 0, 1, HoldAmountPaid2))
                                dsx.Clear()
                                dsx.Dispose()
                                dsx = Nothing
                            End If
                        End If
                    End If
                    ' ShowNamesList.Text is read as name|id. The id is written unquoted as PkgID.
                    ShowNms = ShowNamesList.Text.Split("|")
                    thisCmd.CommandText = "UPDATE [" & theCharts(z) & "] SET [PkgID]=" & ShowNms(1) & ",[PriceNumQuoted]=" & IIf(HoldAmountPaid2 = 0, 1, HoldAmountPaid2) & ", [KnownAs]=?, [Owner]=" & glbCustomerID & ",[PurchCategory]=" & HoldType & ",[DateSold]='" & Format(Now, "MM/dd/yy hh:mm tt") & "', [AmountPaid]=" & amts(0) & " WHERE [KnownAs]=?"
                    thisCmd.Parameters.Clear()
                    thisCmd.Parameters.AddWithValue("@KnownAs", SqlTextValue(TCH))
                    thisCmd.Parameters.AddWithValue("@OldKnownAs", SqlTextValue(seatHDR))

                    Try
                        thisCmd.ExecuteNonQuery()
                    Catch ecb As Exception
                        MsgBox("Error UPDATING Seat Chart...Error was: " & ecb.Message, MsgBoxStyle.Exclamation, "Sorry")
                    End Try
                    ' Regular-sale Financials row: TotalAmtThisSale is the amount due before the
                    ' sale, OriginalAmt is the list price (0 for special seats) and AmountThisSeat
                    ' is the allocation. The full discount is written on every row. The parameters
                    ' bind CheckNumber first, then Seat.
                    thisCmd.CommandText = "INSERT INTO [Financials] ([TotalAmtThisSale], [PriceModel], [PurchCategory], [PriceCode], [Internet], [TransactionType], [timestamp], [CheckNumber], [FullShowName],[Seat],[CustomerID],[CreditCardNumber],[PNRef],[AuthCode],[TotalForSale], [AmountThisSeat], [DiscountAmt],[OriginalAmt],[ServiceCharge],[Show],[Performance],[Memo]) VALUES ('" & origAmount & "'," & cycleNumber & "," & HoldType & "," & HoldAmountPaid2 & " ,False,'SOLD', '" & Format(Now, "MM/dd/yy hh:mm:ss tt") & "',?,'" & theCharts(z) & "',?," & glbCustomerID & ",'" & TheCreditCardNumber & "','" & PNRef & "','" & AuthCode & "','" & AmountTendered & "'," & amts(0) & ",'" & DiscountValue & "|" & discCoupon & "','" & HoldAmountPaid & "','" & ServiceChargeValue & "','" & ppm & "','" & ShowName & "', '" & TheMemo & "')"
                    thisCmd.Parameters.Clear()
                    thisCmd.Parameters.AddWithValue("@CheckNumber", SqlTextValue(glbCheckNumber))
                    thisCmd.Parameters.AddWithValue("@Seat", SqlTextValue(TCH))
                    Try
                        thisCmd.ExecuteNonQuery()
                    Catch ecb As Exception
                        MsgBox("Error INSERTING FINANCIAL...Error was: " & ecb.Message, MsgBoxStyle.Exclamation, "Sorry")
                    End Try
                Else ' OTFPKG EXISTS

                    ' OTF sales price each performance from the CategoryN column of the seat's
                    ' price model. Unlike the regular path there is no ModelID 1 fallback, so a
                    ' missing row aborts.
                    amts(0) = 0

                    dsx = New DataSet

                    ' 20080711
                    dsx = theDBClass.getDatasetSubset(1, "SELECT [Category" & IIf(HoldAmountPaid2 = 0, 1, HoldAmountPaid2) & "] FROM [PriceModels_" & ppm & "] WHERE [ModelID]=" & cycleNumber, "")


                    If (theDBClass.DBErrorString <> "") Then
                        MsgBox("There was an error retrieving the COSTAMOUNTs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        Exit Sub
                    End If
                    If Not (dsx Is Nothing) AndAlso (dsx.Tables(0).Rows.Count <> 0) Then
                        HoldAmountPaid = dsx.Tables(0).Rows(0)("Category" & IIf(HoldAmountPaid2 = 0, 1, HoldAmountPaid2))
                        dsx.Clear()
                        dsx.Dispose()
                        dsx = Nothing
                    Else
                        MsgBox("There was an error retrieving the COSTAMOUNTs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        Exit Sub
                    End If

                    ' The chart row always gets PurchCategory 9 here, while the Financials row
                    ' below keeps HoldType. NP carries the price number or the G/C/H/R letter.
                    thisCmd.CommandText = "UPDATE [" & theCharts(z) & "] SET [PriceNumQuoted]='" & NP & "', [KnownAs]=?, [Owner]=" & glbCustomerID & ",[PurchCategory]=" & 9 & ",[DateSold]='" & Format(Now, "MM/dd/yy hh:mm tt") & "', [AmountPaid]=" & HoldAmountPaid & " WHERE [KnownAs]=?"
                    thisCmd.Parameters.Clear()
                    thisCmd.Parameters.AddWithValue("@KnownAs", "$OTF$" & SqlTextValue(TCH))
                    thisCmd.Parameters.AddWithValue("@OldKnownAs", SqlTextValue(seatHDR))
                    Try
                        thisCmd.ExecuteNonQuery()
                    Catch ecb As Exception
                        MsgBox("Error UPDATING Seat Chart...Error was: " & ecb.Message, MsgBoxStyle.Exclamation, "Sorry")
                    End Try
                    ' The discount is divided evenly across the charts. For example, a 12 discount
                    ' over 3 performances writes 4 on each row.
                    thisCmd.CommandText = "INSERT INTO [Financials] ([TotalAmtThisSale], [PriceModel], [PurchCategory], [PriceCode], [Internet], [TransactionType], [timestamp], [CheckNumber], [FullShowName],[Seat],[CustomerID],[CreditCardNumber],[PNRef],[AuthCode],[TotalForSale], [AmountThisSeat], [DiscountAmt],[OriginalAmt],[ServiceCharge],[Show],[Performance],[Memo]) VALUES ('" & origAmount & "'," & cycleNumber & "," & HoldType & "," & HoldAmountPaid2 & " ,False,'SOLD', '" & Format(Now, "MM/dd/yy hh:mm:ss tt") & "',?,'" & theCharts(z) & "',?," & glbCustomerID & ",'" & TheCreditCardNumber & "','" & PNRef & "','" & AuthCode & "','" & AmountTendered & "'," & HoldAmountPaid & ",'" & CDbl(DiscountValue) / theChartMAX & "|" & discCoupon & "','" & HoldAmountPaid & "','" & ServiceChargeValue & "','" & ppm & "','" & ShowName & "', '" & TheMemo & "')"
                    thisCmd.Parameters.Clear()
                    thisCmd.Parameters.AddWithValue("@CheckNumber", SqlTextValue(glbCheckNumber))
                    thisCmd.Parameters.AddWithValue("@Seat", "$OTF$" & SqlTextValue(TCH))
                    Try
                        thisCmd.ExecuteNonQuery()
                    Catch ecb As Exception
                        MsgBox("Error INSERTING FINANCIAL...Error was: " & ecb.Message, MsgBoxStyle.Exclamation, "Sorry")
                    End Try

                End If
            Next
            ' After all charts are written, the in-memory seat picks up its new name and price
            ' code, so the form's seat state matches the tables.
            ctlImage(CInt(aUnits(3))).KnownAs = TCH
            ctlImage(CInt(aUnits(3))).PriceQuote = aUnits(2)

        Next

        ' SeatsSold grows by one per seat, not per seat-performance row.
        SeatsSold += List1.Items.Count
        SeatsSoldLabels()
        ' Marks the customer as a subscriber and stamps the last sale date. It appends a line
        ' break plus glbCustComment to MemoData, and stores the card type, encrypted number and
        ' expiry only when both card fields are set.
        If Not (glbCustomerID <= 0) Then
            If (CreditCardNumber = "" Or CreditCardExpires = "") Then
                thisCmd.CommandText = "UPDATE [theCustomers] SET [Subscriber]=True, [LastSaleDate]='" & Format(Now, "MM/dd/yy") & "', MemoData = MemoData + ? WHERE [CustomerID]=" & glbCustomerID
            Else
                thisCmd.CommandText = "UPDATE [theCustomers] SET [Subscriber]=True, [LastSaleDate]='" & Format(Now, "MM/dd/yy") & "' ,[CardType]='" & glbCardType & "', [CreditCardNumber]='" & TheCreditCardNumber & "', [CardExpires]='" & CreditCardExpires & "', MemoData = MemoData + ? WHERE [CustomerID]=" & glbCustomerID
            End If
            thisCmd.Parameters.Clear()
            thisCmd.Parameters.AddWithValue("@MemoData", Chr(13) & Chr(10) & glbCustComment)
            thisCmd.Connection = theDBClass.CustomerDBConn
            Try
                thisCmd.ExecuteNonQuery()
            Catch ex10 As Exception
                MsgBox("Error UPDATING Customer...Error was: " & ex10.Message, MsgBoxStyle.Exclamation, "Sorry")

            End Try
            thisCmd.Parameters.Clear()

        End If

        Me.Cursor = Cursors.Default

        '-- update Gift Card Info, add GCFinancials.. ( if a gift card(s) used )...
        '-------------------------------------------------------------------------
        If (GCardCount > 0) Then
            ' Gift cards are applied in order, from index 0 up to GCardCount inclusive. A card
            ' whose balance fits within the remaining GCardAmount is set to 0 with type 3.
            ' Otherwise the card keeps the balance minus what remains, with type 1, and the loop
            ' ends. For example, 50 due against cards of 30 and 40 zeroes the first card and
            ' leaves 20 on the second.
            For Imx = 0 To GCardCount
                dsx = New DataSet
                dsx = theDBClass.getDatasetSubset(0, "SELECT * FROM [GiftCardsTbl] WHERE [GiftCardID]='" & SqlLiteralText(GCardNumbers(Imx)) & "'", "")
                If (theDBClass.DBErrorString <> "") Then
                    MsgBox("There was an error retrieving the GIFT_CARD_INFO: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Exit Sub
                End If
                If Not (dsx Is Nothing) Then
                    If (dsx.Tables(0).Rows.Count <> 0) Then
                        thisCmd.Connection = theDBClass.CustomerDBConn
                        'gift card amount ZEROed-out...
                        If (GCardAmount >= dsx.Tables(0).Rows(0)("GiftCardAmount")) Then

                            GCardAmount -= dsx.Tables(0).Rows(0)("GiftCardAmount")

                            thisCmd.CommandText = "UPDATE [GiftCardsTbl] SET [GiftCardAmount]='0', [LastTransactionType]=" & 3 & " WHERE [GiftCardID]=?"
                            thisCmd.Parameters.Clear()
                            thisCmd.Parameters.AddWithValue("@GiftCardID", SqlTextValue(GCardNumbers(Imx)))

                            MsgBox("Gift Card: " & GCardNumbers(Imx) & " has been fully redeemed.", MsgBoxStyle.Information, "Gift Card Redeemed")

                        Else
                            thisCmd.CommandText = "UPDATE [GiftCardsTbl] SET [LastTransactionType]=" & 1 & ", [GiftCardAmount]='" & dsx.Tables(0).Rows(0)("GiftCardAmount") - GCardAmount & "' WHERE [GiftCardID]=?"
                            thisCmd.Parameters.Clear()
                            thisCmd.Parameters.AddWithValue("@GiftCardID", SqlTextValue(GCardNumbers(Imx)))

                            'Huh, this gift card has some monies left over...
                            GCardAmounts(Imx) = GCardAmount
                            GCardAmount = 0

                        End If

                        Try
                            thisCmd.ExecuteNonQuery()
                        Catch ex3 As Exception
                            MsgBox("Error UPDATING GiftCardTable...Error was: " & ex3.Message, MsgBoxStyle.Exclamation, "Sorry")
                        End Try

                        dsx.Clear()
                        dsx.Dispose()
                        dsx = Nothing

                    End If
                End If

                gCAmt = GCardAmounts(Imx)
                Try
                    ' One REDEEM_GC row is written per card processed, using the same amount in
                    ' every amount column. ChartName, showstr and DateRunning are not assigned on
                    ' the sale path, so they keep their initial values, and seatHDR holds the last
                    ' seat of the loop.
                    If Not theDBClass.doCustomerExecute("INSERT INTO [GCFinancials] ([TotalAmtThisSale], [PurchCategory], [TransactionType], [timestamp],[CustomerID],[TotalForSale], [AmountThisSeat],[OriginalAmt],[Memo],[FullShowName],[Seat],[CreditCardNumber],[PNRef],[AuthCode],[Show],[Performance], [GiftCardID]) VALUES ('" & _
                        gCAmt & "',55,'" & _
                        "REDEEM_GC', '" & Format(Now, "MM/dd/yy hh:mm:ss tt") & "'," & _
                        glbCustomerID & ",'" & _
                        gCAmt & "','" & _
                        gCAmt & "','" & _
                        gCAmt & "','" & _
                        TheMemo & "','" & _
                        ChartName & "','" & _
                        SqlLiteralText(seatHDR) & "','" & _
                        TheCreditCardNumber & "','" & _
                        PNRef & "','" & _
                        AuthCode & "','" & _
                        showstr & "','" & _
                        DateRunning & "', '" & SqlLiteralText(GCardNumbers(Imx)) & "')") Then
                        MsgBox("Error INSERTING GCFINANCIAL...Error was: " & theDBClass.DBErrorString, MsgBoxStyle.Exclamation, "Sorry")
                    End If

                Catch ex4 As Exception
                    MsgBox("Error INSERTING GCFINANCIAL...Error was: " & ex4.Message, MsgBoxStyle.Exclamation, "Sorry")
                End Try
                If (GCardAmount = 0) Then Exit For

            Next

        End If
        ' The donation is written to a separate donor database, and thisCmd is switched to that
        ' connection. A failed insert exits before the gift card reset, the print prompt and the
        ' form reset.
        If (CanDoDonor) Then
            If (Val(glbDonorAmt) > 0) Then
                theDBClass.glbDBConnect("MT_DBases\ZALVINIADonor.mdb")

                thisCmd.Connection = theDBClass.glbDBConn

                thisCmd.CommandText = "INSERT INTO [history] ([CampaignID], [customerID], [Amount], [theDate], [isPledge], [fromInternet], [ccc], [checkNum], [ccnum]) " & _
                    "VALUES (" & _
                    glbDonorCampID & ", " & _
                    glbCustomerID & ", '" & _
                    glbDonorAmt & "', '" & _
                    Format(Now, "MM/dd/yy hh:mm:ss tt") & "',FALSE ,FALSE, '" & _
                    AmountTendered & "', ?, '" & _
                    TheCreditCardNumber & "')"
                thisCmd.Parameters.Clear()
                thisCmd.Parameters.AddWithValue("@checkNum", SqlTextValue(glbCheckNumber))

                Try
                    thisCmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("There was an ERROR adding to the Donor History: " & ex.Message, MsgBoxStyle.Information, "Sorry")
                    Exit Sub
                End Try
                MsgBox("Donation recorded.", MsgBoxStyle.Exclamation, "OK")
            End If
        End If
        ' Gift card state is cleared only after the card rows have been written, so a later sale
        ' starts with no cards.
        GCardAmount = 0
        GCardCount = 0
        doGiftCard = 0

        n = MsgBox("Print tickets?" & vbCrLf & vbCrLf & _
           "(RESERVED seat tickets will not be printed.)", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "")
        If (n = 6) Then
            PrintTickets()
        End If

        List1.Items.Clear()
        seatList.Items.Clear()
        List1.Items.Clear()
        PRList.Items.Clear()

        ' Resets the customer and payment state for the next sale. Only the sale path clears
        ' DiscountValue and ServiceChargeValue; the exchange path leaves them as they were.
        glbCustomerID = 0
        currentPrModel = 0
        TheAmountDue = 0
        AmountTendered = ""
        AmountDueLbl.Text = "Amount Due: " & theDBClass.GetCurrencySymbol & "..."

        RetAllButn.Enabled = False
        LNameText.Text = ""
        FNameText.Text = ""
        SubscrChk.Checked = False
        DiscountValue = 0
        ServiceChargeValue = 0
    End Sub

    ''' <summary>
    ''' Turns Nothing or DBNull into an empty string and anything else into its ToString text.
    ''' Parameters built with it therefore bind as text, never as a null.
    ''' </summary>
    Private Shared Function SqlTextValue(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return value.ToString()
    End Function

    ''' <summary>
    ''' Doubles every single quote so the text can sit inside a quoted SQL literal. For example,
    ''' "Kid's Row" becomes "Kid''s Row".
    ''' </summary>
    Private Shared Function SqlLiteralText(ByVal value As Object) As String
        Return SqlTextValue(value).Replace("'", "''")
    End Function

End Class
