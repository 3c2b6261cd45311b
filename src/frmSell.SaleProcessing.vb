Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Threading

Partial Public Class frmSell
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Finishes the sale held in TheBigList in one of two ways. When doingXCHG is set, it swaps
    ''' each original seat for its paired replacement and returns early. Otherwise it gathers the
    ''' payment details, shows the confirmation dialogs and runs any card authorization. It then
    ''' writes each seat to its show table, Financials and Transactions, updates the customer, gift
    ''' cards and donor history, offers ticket printing and clears the form's sale state. A database
    ''' error inside a write loop is shown in a message box and the loop goes on to the next seat.
    ''' </summary>
    Private Sub doTheSale()

        ' rs1 is reused for every lookup: each block replaces it with a fresh getDatasetSubset
        ' result and clears and disposes it after reading.
        Dim rs1 As New DataSet

        Dim SaleDescr, usingCash As String

        ' NewSoldToValue holds a seat's plain name without a $PKG$ or $OTF$ tag; during an
        ' exchange it is reused for the replacement seat's name.
        Dim NewSoldToValue As String

        ' Items in TheBigList are pipe-separated: field 0 is the show's table name (also written
        ' as FullShowName), 1 the show, 2 the performance, 3 the seat's KnownAs text, 4 the seat
        ' amount, 5 the price code, 6 an index into ctlImage, and 8 an optional CSA category;
        ' these variables receive those fields.
        Dim ThePKG_ID, theFullShowName, theShowPerf, thisSeat, theSeats As String
        Dim CurrentAmthisSeat, AmountPaidForThis As Decimal
        Dim theCSAData, theTransType As String

        Dim EncryptedCardNumber, PNRef, Memo As String

        Dim PurchCategory As Integer

        Dim CreditAmt As Decimal

        Dim OneSeat As Decimal

        Dim theS3Data As String
        ' One OleDbCommand serves both the gift-card updates and the donor insert; each of those
        ' blocks sets its text and clears its parameters before binding its own values.
        Dim theCommand As New OleDbCommand

        Dim NewPriceCode As String = ""

        Dim ServiceCharge As Decimal = CDec(0.0)

        Dim CSACategory As String = ""

        ' TrimIDX serves two purposes: it is the position of the currency symbol in seat text, and
        ' it is the slot counter in the discount scan.
        Dim TrimIDX As Integer

        ' BL is reused for every split of a pipe-separated string, first of list items and then of
        ' AmountTendered, so its contents depend on which split ran last.
        Dim BL() As String
        Dim k As Integer
        Dim pos As Integer


        ' The loop pairs item k of the first half with item Count/2 + k of the second half; with
        ' four items, originals 0 and 1 pair with replacements 2 and 3. Each pass voids the
        ' original, claims the replacement and writes a SOLD_EXCHG financial row carrying the
        ' original sale's money fields.
        If doingXCHG Then
            'WE ARE doing an EXCHANGE

            'First DELETE the old seats first...

            For k = 0 To (TheBigList.Items.Count() / 2) - 1

                ' i indexes the replacement item paired with original k; it is read only after the
                ' original seat has been voided.
                Dim i As Integer = CInt(TheBigList.Items.Count() / 2 + k)

                BL = TheBigList.Items(k).ToString.Split("|")

                'The first half of TheBigList contains the original 'void' records
                'The second half of TheBigList contains info re: the POSSIBLE new associations.

                'First we will do the work needed to 'void' the original seats...

                theFullShowName = BL(0) : theShowPerf = BL(1) : theSeats = BL(2) : thisSeat = BL(3) : pos = CInt(Val(BL(6))) : NewPriceCode = BL(5) : AmountPaidForThis = 0.0

                ' "0" is written to the replacement seat's PkgID unless the original seat belongs
                ' to a package and a pkgID is found for it.
                ThePKG_ID = "0"

                NewSoldToValue = thisSeat 'so that if there are no seats to be changed... all seats are sold to the original "owner"

                ' Removing the first five characters of a package seat turns "$PKG$A2" into "A2",
                ' the plain name the chart row gets back when voided. The package ID is looked up
                ' by the full tagged text, since that is what the chart row holds while the seat
                ' is sold.
                If thisSeat.IndexOf("$PKG$") <> -1 Then
                    'The seat will be of the form $PKG$123 or $PKG$A2

                    NewSoldToValue = thisSeat.Substring(5)

                    rs1 = New DataSet
                    ' The show's own table is named by theFullShowName; only the first returned
                    ' row's pkgID is used, and if no row comes back ThePKG_ID stays "0".
                    rs1 = theDBClass.getDatasetSubset(1, "SELECT [pkgID] FROM [" & theFullShowName & "] WHERE [KnownAs]='" & Replace(thisSeat, "'", "''") & "'")

                    If theDBClass.DBErrorString <> "" Then
                        MsgBox("There was an error retrieving the PKG_ID: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        ' A lookup error ends the whole exchange here; originals handled in
                        ' earlier passes stay voided and their replacements stay claimed.
                        Exit Sub

                    Else

                        If Not rs1 Is Nothing Then
                            If rs1.Tables(0).Rows.Count <> 0 Then

                                'Only get here if there is at least something to deal with

                                ThePKG_ID = rs1.Tables(0).Rows(0).Item("PkgID")

                                rs1.Clear()
                                rs1.Dispose()
                                rs1 = Nothing

                            End If
                        End If

                    End If

                End If


                ' An on-the-fly seat keeps the text after the last "$OTF$" as its plain name, so
                ' "$OTF$B7" yields "B7"; any exception from Substring is swallowed.
                If thisSeat.LastIndexOf("$OTF$") <> -1 Then
                    Try : NewSoldToValue = thisSeat.Substring(thisSeat.LastIndexOf("$OTF$") + 5) : Catch ex As Exception : End Try
                End If
                'fix on the fly... if this is an OTF seat chosen for exchange

                rs1 = New DataSet
                ' Prior exchange rows (SOLD_EXCHG) are searched before the original SOLD row, so a
                ' seat already exchanged takes its money fields from the first exchange row in
                ' Timestamp order. The LIKE '%seat' test matches any stored seat text that ends
                ' with thisSeat.
                rs1 = theDBClass.getDatasetSubset(1, "SELECT * FROM [Financials] WHERE [CustomerID]=" & glbCustomerID & " and [FullShowName]='" & Replace(theFullShowName, "'", "''") & "' and [Seat] LIKE '%" & Replace(thisSeat, "'", "''") & "' and ([TransactionType]='SOLD_EXCHG') ORDER BY [Timestamp]")
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the EXCHANGE-FINANCIALS: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Exit Sub
                Else
                    ' The search falls back to the original SOLD row only when no exchange row
                    ' exists. Finding neither stops the exchange, since the money fields copied
                    ' below would be missing.
                    If rs1 Is Nothing OrElse rs1.Tables(0).Rows.Count = 0 Then
                        rs1 = New DataSet
                        rs1 = theDBClass.getDatasetSubset(1, "SELECT * FROM [Financials] WHERE [CustomerID]=" & glbCustomerID & " and [FullShowName]='" & Replace(theFullShowName, "'", "''") & "' and [Seat] LIKE '%" & Replace(thisSeat, "'", "''") & "' and ([TransactionType]='SOLD') ORDER BY [Timestamp]")
                        If theDBClass.DBErrorString <> "" Then
                            MsgBox("There was an error retrieving the EXCHANGE-FINANCIALS: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                            Exit Sub
                        Else
                            If rs1 Is Nothing OrElse rs1.Tables(0).Rows.Count = 0 Then
                                MsgBox("The original sale of this seat was not found!" & vbCrLf & vbCrLf & "I can not continue..." & vbCrLf & vbCrLf & "Please press 'Cancel Exchange'", MsgBoxStyle.Exclamation, "Sorry...")
                                Exit Sub
                            End If
                        End If
                    End If
                End If

                ' TotalAmtThisSale, OriginalAmt, PNRef and Memo from the first matching row are
                ' carried into the new SOLD_EXCHG row. TotalForSale replaces AmountTendered, which
                ' is later passed to PrintTickets. origAmount is form-level and keeps the last
                ' seat's value after the loop.
                theCSAData = rs1.Tables(0).Rows(0).Item("TotalAmtThisSale")
                origAmount = rs1.Tables(0).Rows(0).Item("OriginalAmt")
                PNRef = rs1.Tables(0).Rows(0).Item("PNRef")

                ServiceCharge = 0.0
                ' ServiceCharge is read only when Val of its text is non-zero, so a null or blank
                ' value stays 0 instead of failing the decimal conversion.
                If Val(rs1.Tables(0).Rows(0).Item("ServiceCharge").ToString) <> 0.0 Then
                    ServiceCharge = CDec(rs1.Tables(0).Rows(0).Item("ServiceCharge"))
                End If

                ServiceChargeValue = ServiceCharge
                ' A null CSACategory becomes an empty string so it can be concatenated into the
                ' insert below.
                CSACategory = IIf(Not IsDBNull(rs1.Tables(0).Rows(0).Item("CSACategory")), rs1.Tables(0).Rows(0).Item("CSACategory"), "")

                ' Appends the original's AmountThisSeat as a new trailing field to the item at
                ' mirror position Count - k - 1; with four items, pass 0 appends to item 3 and
                ' pass 1 to item 2. Only fields 0 to 3 of second-half items are read in this loop.
                TheBigList.Items(TheBigList.Items.Count() - k - 1) = TheBigList.Items(TheBigList.Items.Count() - k - 1) & "|" & rs1.Tables(0).Rows(0).Item("AmountThisSeat")
                'Put the original associated amount this seat into the bigList
                AmountTendered = rs1.Tables(0).Rows(0).Item("TotalForSale")

                Memo = rs1.Tables(0).Rows(0).Item("Memo")

                CurrentAmthisSeat = rs1.Tables(0).Rows(0).Item("AmountThisSeat")
                AmountPaidForThis = CurrentAmthisSeat

                ' The type marks the old rows: a SOLD source makes them SOLD/EXCHANGE, a
                ' SOLD_EXCHG source makes them SOLD/EXCHG2. Neither value matches the search
                ' above, so a later exchange of the replacement seat finds only the new SOLD_EXCHG
                ' row.
                If rs1.Tables(0).Rows(0).Item("TransactionType") = "SOLD" Then
                    theTransType = "SOLD/EXCHANGE"
                    'This transaction is the first in this EXCHANGE/XCHG transaction
                Else
                    theTransType = "SOLD/EXCHG2"
                    'This transaction must be the SECOND in this exch/xchg transaction
                End If

                rs1.Clear()
                rs1.Dispose()
                rs1 = Nothing


                'NOW, we need to get the 'default amount' from the hidden field in that maint sub
                '(if GlbPriceLevel = 0, which should be for a 'regular user'

                'If glbPriceLevel = 0, then the sale must be a sale of empty seats...
                'therefore, we should grab the current default amount...

                rs1 = New DataSet
                ' The chart's amountPaid, when the row exists, overrides the Financials amount in
                ' AmountPaidForThis. It must be read before the void below zeroes AmountPaid and
                ' renames KnownAs, after which this lookup would miss.
                rs1 = theDBClass.getDatasetSubset(1, "SELECT amountPaid FROM [" & theFullShowName & "]  WHERE [KnownAs]='" & Replace(thisSeat, "'", "''") & "'")

                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the EXCHANGE-SEAT CHART INFO: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Exit Sub
                Else
                    'Only get here if there is at least something to deal with
                    If Not rs1 Is Nothing Then
                        If rs1.Tables(0).Rows.Count <> 0 Then

                            AmountPaidForThis = rs1.Tables(0).Rows(0).Item("amountPaid")

                        End If
                    End If

                    rs1.Clear()
                    rs1.Dispose()
                    rs1 = Nothing

                End If

                Try
                    ' Retypes every Financials row for this customer, show and seat pattern, not
                    ' just the row read above; a failure is only reported and the exchange goes
                    ' on.
                    If theDBClass.doProjectExecute("UPDATE [Financials] SET [TransactionType]='" & theTransType & "' WHERE [CustomerID]=" & glbCustomerID & " and [FullShowName]='" & Replace(theFullShowName, "'", "''") & "' and [Seat] LIKE '%" & Replace(thisSeat, "'", "''") & "'") = False Then
                        MsgBox("Error UPDATING FINANCIAL(exchange)... Error was: " & theDBClass.DBErrorString, MsgBoxStyle.Exclamation, "Sorry")
                    End If
                Catch ex As Exception
                    MsgBox("Error UPDATING FINANCIAL(exchange)... Error was: " & ex.Message, MsgBoxStyle.Exclamation, "Sorry")
                End Try


                'Now we can actually 'void' the original AssocSeat (regardless of the category)...

                Try
                    ' Voids the original: KnownAs goes back to the plain seat name (unchanged for
                    ' an untagged seat), and Owner, PurchCategory and AmountPaid are zeroed. This
                    ' must follow every lookup keyed on the tagged KnownAs text, because that text
                    ' no longer exists in the chart afterwards.
                    If theDBClass.doProjectExecute("UPDATE [" & theFullShowName & "] SET [KnownAs]='" & Replace(NewSoldToValue, "'", "''") & "',[Owner]=0,[PurchCategory]=0,[DateSold]='" & Format(Now, "MM/dd/yy hh:mm tt") & "', [AmountPaid]=0 WHERE [KnownAs]='" & Replace(thisSeat, "'", "''") & "'") = False Then
                        MsgBox("Error UPDATING Seating Chart(" & theFullShowName & ")(exchange)... Error was: " & theDBClass.DBErrorString, MsgBoxStyle.Exclamation, "Sorry")
                    End If

                Catch ex As Exception
                    MsgBox("Error UPDATING Seating Chart(" & theFullShowName & ")(exchange)... Error was: " & theDBClass.DBErrorString, MsgBoxStyle.Exclamation, "Sorry")
                End Try

                Try

                    ' This is a zero-amount audit row; any exception from doTransaction is
                    ' ignored, so a failed log does not stop the exchange.
                    theDBClass.doTransaction("INSERT INTO [Transactions] ([Timestamp],[TransType], [LoginName], [Amount], [CustomerID], [Seats], [Show], [Performance], [MEMO] ) VALUES ('" & Format(Now, "MM/dd/yy hh:mm:ss tt") & "', 'EXCHANGE', '" & LorleLin.glbLoginName & "', '0', " & LorleLin.glbCustomerID & ",'" & Replace(NewSoldToValue, "'", "''") & "','" & Replace(theShowPerf, "'", "''") & "','" & theSeats & "', 'This original seat was exchanged');")

                Catch ex As Exception
                End Try


                'Make an offset from the regular list (for the exchange seats...)
                Dim BL2() As String = TheBigList.Items(i).ToString.Split("|")

                'Grab the show name and perf and seat location from the TheBigList2()
                theFullShowName = BL2(0)
                theShowPerf = BL2(1)
                theSeats = BL2(2)
                NewSoldToValue = BL2(3)
                ' theS3Data is the KnownAs text the replacement seat will carry. It copies the
                ' $PKG$ or $OTF$ tag of the original so the replacement is handled the same way in
                ' a later exchange. If the original held both tags, the $OTF$ form wins because it
                ' is assigned second.
                theS3Data = NewSoldToValue
                If thisSeat.IndexOf("$PKG$") <> -1 Then
                    theS3Data = "$PKG$" & NewSoldToValue
                End If
                If thisSeat.IndexOf("$OTF$") <> -1 Then
                    theS3Data = "$OTF$" & NewSoldToValue
                End If

                ' NewPriceCode still holds the original item's code. A letter such as "G" gives
                ' Val 0, so the replacement records no amount paid, while a numeric quote keeps
                ' the amount found above.
                If Val(NewPriceCode) = 0.0 Then
                    AmountPaidForThis = 0.0
                End If

                'Let the transaction type be the dummy new one
                PurchCategory = 9

                Try
                    ' Claims the replacement seat, found by its current plain name. It receives
                    ' the package ID, the tagged name, the price code, this customer as owner, the
                    ' placeholder category 9 and the amount.
                    If theDBClass.doProjectExecute("UPDATE [" & theFullShowName & "] SET [PkgID]='" & ThePKG_ID & "', [KnownAs]='" & Replace(theS3Data, "'", "''") & "', [PriceNumQuoted]='" & NewPriceCode & "', [Owner]=" & LorleLin.glbCustomerID & ",[PurchCategory]=" & PurchCategory & ",[DateSold]='" & Format(Now, "MM/dd/yy hh:mm tt") & "', [AmountPaid]=" & AmountPaidForThis & " WHERE [KnownAs]='" & Replace(NewSoldToValue, "'", "''") & "'") = False Then

                        'Error updating seating chart
                        MsgBox("Error UPDATING Seating Chart(exchange)... Error was: " & theDBClass.DBErrorString, MsgBoxStyle.Exclamation, "Sorry")

                    End If
                Catch ex As Exception
                    MsgBox("Error UPDATING Seating Chart(exchange)... Error was: " & ex.Message, MsgBoxStyle.Exclamation, "Sorry")
                End Try

                ' Letter price codes map to negative purchase categories for the Financials row
                ' only: G to -96, C to -99, H to -98, R to -97. Any other code keeps 9, and the
                ' chart row above was already written with 9.
                If Val(NewPriceCode) = 0.0 Then
                    'Determine purchase category based on pr_code...
                    Select Case NewPriceCode
                        Case "G" : PurchCategory = -96
                        Case "C" : PurchCategory = -99
                        Case "H" : PurchCategory = -98
                        Case "R" : PurchCategory = -97
                    End Select
                End If

                Try
                    ' Writes the replacement's SOLD_EXCHG row, copying service charge, CSA
                    ' category, totals, original amount, memo and card reference from the old
                    ' sale. PriceModel comes from the ctlImage entry at the original item's
                    ' position field, and DiscountAmt stores the discount and coupon joined by
                    ' "|".
                    If theDBClass.doProjectExecute("INSERT INTO [Financials] ([AcrossTheSale], [CSACategory], [ServiceCharge], [PriceModel], [PurchCategory], [PriceCode], [Internet], [TransactionType], [timestamp],[FullShowName],[Seat],[CustomerID],[TotalForSale],[TotalAmtThisSale],[AmountThisSeat],[DiscountAmt],[OriginalAmt],[Show],[Performance],[Memo], [PNRef]) VALUES ('" & glbAlwaysFee + glbMailingFee & "','" & CSACategory & "', '" & ServiceCharge & "'," & ctlImage(pos).PrModel & "," & PurchCategory & ", " & Val(NewPriceCode) & ", False,'SOLD_EXCHG', '" & Format(Now, "MM/dd/yy hh:mm:ss tt") & "','" & Replace(theFullShowName, "'", "''") & "','" & Replace(theS3Data, "'", "''") & "'," & LorleLin.glbCustomerID & ",'" & AmountTendered & "','" & theCSAData & "'," & CurrentAmthisSeat & ",'" & DiscountValue & "|" & discCoupon & "','" & origAmount & "','" & Replace(theShowPerf, "'", "''") & "','" & theSeats & "'," & Memo & ",'" & PNRef & "')") = False Then

                        MsgBox("Error INSERTING FINANCIAL(exchange)... Error was: " & theDBClass.DBErrorString, MsgBoxStyle.Exclamation, "Sorry")

                    End If
                Catch ex As Exception
                    MsgBox("Error INSERTING FINANCIAL(exchange)... Error was: " & ex.Message, MsgBoxStyle.Exclamation, "Sorry")
                End Try


                Try

                    ' A second audit row, for the replacement seat, is logged the same way with
                    ' its result ignored.
                    theDBClass.doTransaction("INSERT INTO [Transactions] ([Timestamp],[TransType], [LoginName], [Amount], [CustomerID], [Seats], [Show], [Performance], [MEMO] ) VALUES ('" & Format(Now, "MM/dd/yy hh:mm:ss tt") & "', 'EXCHANGE', '" & LorleLin.glbLoginName & "', '0', " & LorleLin.glbCustomerID & ",'" & Replace(NewSoldToValue, "'", "''") & "','" & Replace(theShowPerf, "'", "''") & "','" & theSeats & "', 'The  exchanged seat');")

                Catch ex As Exception
                End Try


            Next


            ' MsgBox returns a MsgBoxResult, stored in the Integer k and compared with
            ' MsgBoxResult.Yes. AmountTendered here holds the TotalForSale of the last original
            ' seat processed.
            k = MsgBox("Print tickets?" & vbCrLf & vbCrLf & "(RESERVED seat tickets will not be printed now... they will when converted to a sale)", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "")

            If k = MsgBoxResult.Yes Then
                PrintTickets(AmountTendered)
            End If

            ' After the exchange, the list, customer, amounts and buttons are reset.
            TheBigList.Items.Clear()

            MsgBox("This EXCHANGE Has Been Completed", MsgBoxStyle.OkOnly, "Thank You!")

            XCHGSeatsList.Text = "Sold Seats to XCHG"

            seatsSelected = 0
            SeatsLbl2.Text = "Seats Selected #" & seatsSelected

            SeatList.Items.Clear()
            PRList.Items.Clear()

            glbCustomerID = 0
            currentPrModel = 0
            TheAmountDue = 0.0
            AmountTendered = ""

            AmountDueLbl.Text = "Amount Due: " & theDBClass.GetCurrencySymbol & "..."

            RetAllButn.Enabled = False
            LNameText.Text = ""
            FNameText.Text = ""
            SubscrChk.Checked = False
            ExchangeButn.Enabled = False

            ' Runs the performance-selection handler directly, passing placeholder sender and
            ' arguments.
            PerfList_SelectedIndexChanged(New Object, New System.EventArgs)

            ' Leaving here keeps the exchange from falling into the regular sale path below.
            Exit Sub

        End If

        'If we get here we are talking about doing a regular sale, 
        'NOT an exchange...

        usingCash = ""

        Dim firstAmt As Decimal = 0.0
        ' AmountTendered is expected to hold at least three pipe-separated amounts: cash, check
        ' and credit card. firstAmt sums them, and usingCash names each non-zero part in that
        ' order. "20|0|15" gives 35 and "For CASH and a CREDIT CARD"; "0|25|0" gives "Using a
        ' CHECK". Fewer than three fields raises an index error.
        BL = AmountTendered.Split("|")

        firstAmt = CDec(Val(BL(0)))
        If firstAmt <> 0.0 Then
            usingCash = "For CASH"
        End If

        firstAmt = firstAmt + CDec(Val(BL(1)))
        If usingCash = "" Then
            If Val(BL(1)) <> 0.0 Then
                usingCash = "Using a CHECK"
            End If
        Else
            If Val(BL(1)) <> 0.0 Then
                usingCash = usingCash & " and a CHECK"
            End If
        End If

        firstAmt = firstAmt + CDec(Val(BL(2)))
        If usingCash = "" Then
            If Val(BL(2)) <> 0.0 Then
                usingCash = "Using a CREDIT CARD"
            End If
        Else

            If Val(BL(2)) <> 0.0 Then
                usingCash = usingCash & " and a CREDIT CARD"
            End If
        End If

        ' Gift-card wording is added only when exactly one card is counted and GCardAmount is
        ' non-zero; the gift-card amount is not added to firstAmt.
        If GCardCount = 1 Then
            'There is a gift card in play...
            If usingCash = "" Then
                If Val(GCardAmount) <> 0.0 Then
                    usingCash = "Using a GIFT CARD"
                End If
            Else
                If Val(GCardAmount) <> 0.0 Then
                    usingCash = usingCash & " and a GIFT CARD"
                End If
            End If
        End If


        ' The donation text is appended after any payment wording, with the amount formatted as
        ' currency.
        If CanDoDonor Then
            If glbDonorAmt <> 0.0 Then
                usingCash = usingCash & " with a donation of: " & Format(glbDonorAmt, "currency")
            End If
        End If

        ' A customer ID of 0 is refused only when money is due, so a zero total, such as an
        ' all-comp sale, may go ahead without a customer.
        If glbCustomerID = 0 And firstAmt > 0.0 Then

            MsgBox("You have somehow 'lost' the customer retrieved from the search/add" & vbCrLf & "(maybe by trying to check another seat's owner?" & vbCrLf & vbCrLf & "Please re-search the customer", MsgBoxStyle.Information, "Sorry")
            LNameText.Text = ""
            LNameText.Focus()
            Exit Sub

        End If

        ' When TSSFREE is -1 and the media menu item is checked, the media-source form is shown as
        ' a modeless MDI child. This method then polls every 250 ms, pumping messages with
        ' DoEvents, until waitForMe becomes False. In every other case MediaIndex is simply set to
        ' -1.
        If TSSFREE = -1 Then
            'If we are a version which asks for media source,
            'and our menu for media sources is set to modify..
            '(whether or not a customer is new or old...)
            If frmMain.Form.MenuItem8.Checked Then

                'get the new media index...

                MediaIndex = -1

                Dim Form3 As New frmMediaSource()

                Form3.MdiParent = frmMain.Form
                waitForMe = True
                Form3.Show()
                While waitForMe
                    Thread.Sleep(250)
                    Application.DoEvents()
                End While
            Else
                MediaIndex = -1
            End If
        Else
            MediaIndex = -1
        End If

        rs1 = New DataSet

        ' CSA settings come from the first row of the CSA table; a read error aborts the sale
        ' before anything is written.
        rs1 = theDBClass.getDatasetSubset(1, "SELECT useCSA FROM [CSA]")

        If theDBClass.DBErrorString <> "" Then

            MsgBox("There was an error retrieving the COMP_SEAT_ACTIONs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Exit Sub

        Else

            'Only get here if there is at least something to deal with

            If Not rs1 Is Nothing Then
                If rs1.Tables(0).Rows.Count <> 0 Then

                    Dim useCSA As Boolean = rs1.Tables(0).Rows(0).Item("useCSA")

                    If useCSA Then
                        'go to CSA form
                        Dim Form3 As New frmCompSA


                        Form3.txtHidden.Text = "0"

                        ' Descriptions use fixed columns: the show is cut to 18 characters and
                        ' padded to 19, the performance is appended, the whole is cut to 55 and
                        ' padded to 56, then the seat follows. Everything up to and including the
                        ' last currency symbol in the seat is dropped, so with "$" as the symbol
                        ' "$PKG$A2" shows as "A2".
                        For k = TheBigList.Items.Count() - 1 To 0 Step -1
                            BL = TheBigList.Items(k).ToString.Split("|")

                            SaleDescr = BL(1).Trim 'showname
                            If SaleDescr.Length > 18 Then
                                SaleDescr = SaleDescr.Substring(0, 18)
                            End If

                            SaleDescr = SaleDescr & Space(19 - SaleDescr.Length)
                            SaleDescr = SaleDescr & BL(2).Trim 'performance

                            If SaleDescr.Length > 55 Then
                                SaleDescr = SaleDescr.Substring(0, 55)
                            End If

                            SaleDescr = SaleDescr & Space(56 - SaleDescr.Length)

                            thisSeat = BL(3).Trim 'seat
                            TrimIDX = thisSeat.LastIndexOf(theDBClass.GetCurrencySymbol)

                            If TrimIDX <> -1 Then
                                SaleDescr = SaleDescr & thisSeat.Substring(TrimIDX + 1)
                            Else
                                SaleDescr = SaleDescr & thisSeat
                            End If


                            NewPriceCode = BL(5).Trim 'price code

                            Select Case NewPriceCode

                                Case "C"
                                    'We are interested in commission seats only...
                                    'The list of seats will be for display (only first set)
                                    'The L! list will be filled with the actual info we want to come back

                                    Form3.List1.Items.Add(SaleDescr & Space(100) & "|" & CStr(k))
                                    ' Each commission line ends with 100 spaces, "|" and the list
                                    ' index k, keeping the index out of view but recoverable by
                                    ' splitting on "|"; txtHidden counts the lines.
                                    Form3.txtHidden.Text = CStr(Val(Form3.txtHidden.Text) + 1.0)

                            End Select

                        Next

                        ' CompleteTheSale is cleared first so a value left from an earlier sale
                        ' cannot carry through. The modal dialog must leave it True for the sale
                        ' to continue; with no "C" seats the dialog is skipped.
                        CompleteTheSale = False

                        If Form3.List1.Items.Count() = 0 Then
                            'Skip because there are no commission seats
                        Else

                            Form3.ShowDialog()

                            If CompleteTheSale = False Then
                                Exit Sub
                            End If

                        End If

                    End If

                    rs1.Clear()
                    rs1.Dispose()
                    rs1 = Nothing

                End If

            End If

        End If


        Dim Form2 As New frmCompleteTheSale

        ' The confirmation form shows the customer's first and last name, or "FAST SALE" when the
        ' ID is -1 or 0.
        If glbCustomerID <> -1 And glbCustomerID <> 0 Then

            rs1 = New DataSet
            rs1 = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & glbCustomerID)

            If theDBClass.DBErrorString <> "" Then

                MsgBox("There was an error retrieving the CUSTOMER: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Exit Sub

            Else

                'Only get here if there is at least something to deal with
                If Not rs1 Is Nothing Then
                    If rs1.Tables(0).Rows.Count <> 0 Then

                        Form2.nLbl.Text = rs1.Tables(0).Rows(0).Item("FirstName") & " " & rs1.Tables(0).Rows(0).Item("LastName")

                        rs1.Clear()
                        rs1.Dispose()
                        rs1 = Nothing

                    End If
                End If

            End If

        Else

            Form2.nLbl.Text = "FAST SALE"

        End If

        Form2.Text = "Complete This Sale..."

        Form2.TheLabel.Text = "Check the information presented here, then press 'OK' to complete the sale..."

        Form2.DefLbl.Text = "" 'THIS NOW IS THE "# PURCHASED" LINE

        '== We are using SaleLbl1 &2 to display cash/checkcredit different from SaleLbl0
        Form2.SaleLbl1.Text = ""
        ' With one gift card in play, the total shown is firstAmt plus GCardAmount, and firstAmt
        ' is shown as the part still due.
        If GCardCount = 1 Then
            'There is a gift card in play...
            Form2.SaleLbl0.Text = "Total Purchase Amount: " & Format(firstAmt + GCardAmount, "currency") & " Gift Card Portion: " & Format(GCardAmount, "currency")
            Form2.SaleLbl1.Text = " Amount Due: " & Format(firstAmt, "currency")
        Else
            Form2.SaleLbl0.Text = "Total Amount Due: " & Format(firstAmt, "currency")
        End If
        '== End of July-2-2012 change

        CompleteTheSale = False

        ' Seats are listed in reverse list order, in the same column layout as the commission
        ' list.
        For k = TheBigList.Items.Count() - 1 To 0 Step -1

            BL = TheBigList.Items(k).ToString.Split("|")

            SaleDescr = BL(1).Trim 'showname
            If SaleDescr.Length > 18 Then
                SaleDescr = SaleDescr.Substring(0, 18)
            End If

            SaleDescr = SaleDescr & Space(19 - SaleDescr.Length)
            SaleDescr = SaleDescr & BL(2).Trim 'performance

            If SaleDescr.Length > 55 Then
                SaleDescr = SaleDescr.Substring(0, 55)
            End If

            SaleDescr = SaleDescr & Space(56 - SaleDescr.Length)

            thisSeat = BL(3).Trim 'seat
            TrimIDX = thisSeat.LastIndexOf(theDBClass.GetCurrencySymbol)
            If TrimIDX <> -1 Then
                SaleDescr = SaleDescr & thisSeat.Substring(TrimIDX + 1)
            Else
                SaleDescr = SaleDescr & thisSeat
            End If

            Form2.List1.Items.Add(SaleDescr)

        Next

        Form2.List1.Items.Add("")
        Form2.List1.Items.Add("--------> " & usingCash & " <--------")

        ' Two extra lines, a blank and the payment description, follow the seats, so the count
        ' subtracts 2: three seats give five items and "# Seats Purchased: 3".
        Form2.DefLbl.Text = "# Seats Purchased: " & (Form2.List1.Items.Count() - 2)

        BL = AmountTendered.Split("|")

        ' Credit is detected by comparing the third field as text with "0", so only that exact
        ' text means no card payment; "0.00" would request authorization.
        If BL(2) <> "0" Then

            Form2.CompleteSaleButn.Text = "Do Credit Authorization"

        End If

        Form2.ShowDialog()

        ' The dialog must leave CompleteTheSale True, and an empty AmountTendered afterwards also
        ' stops the sale. BL still holds the split taken before the dialog, and the credit
        ' decision below uses it.
        If CompleteTheSale = False Then
            Exit Sub
        End If

        If AmountTendered = "" Then
            MsgBox("Please re-select a 'payment type'...", MsgBoxStyle.OkOnly, "Try Again")
            Exit Sub
        End If


        Dim CreditAuthMsg, CreditAuthString, SalesRegister As String

        ' The exchange button stays disabled while the sale is processed; the card-error exits
        ' turn it back on.
        ExchangeButn.Enabled = False


        Me.Cursor = Cursors.WaitCursor

        If BL(2) <> "0" Then


            ' For a fast sale (ID -1 or 0), billing data comes from glbHouseNumber and glbZipCode;
            ' otherwise it comes from the customer record.
            CreditAmt = Val(BL(2))

            Dim ccc As New CreditCls()

            If glbCustomerID = -1 Or glbCustomerID = 0 Then

                ccc.setStreet = glbHouseNumber
                ccc.setZip = glbZipCode

            Else

                rs1 = New DataSet
                rs1 = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & glbCustomerID)

                If theDBClass.DBErrorString <> "" Then

                    'Error retrieving info
                    MsgBox("There was an error retrieving the CUSTOMER: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Me.Cursor = Cursors.Default
                    ExchangeButn.Enabled = True
                    Exit Sub

                Else

                    'Only get here if there is at least something to deal with
                    If Not rs1 Is Nothing Then
                        If rs1.Tables(0).Rows.Count <> 0 Then

                            ccc.setStreet = rs1.Tables(0).Rows(0).Item("AddLine1")
                            ccc.setLName = rs1.Tables(0).Rows(0).Item("LastName")
                            ccc.setFName = rs1.Tables(0).Rows(0).Item("FirstName")
                            ccc.setPhone = IIf(IsDBNull(rs1.Tables(0).Rows(0).Item("Telephone")), "", rs1.Tables(0).Rows(0).Item("Telephone"))
                            ccc.setEmail = IIf(IsDBNull(rs1.Tables(0).Rows(0).Item("email")), "", rs1.Tables(0).Rows(0).Item("email"))
                            ccc.setProv = rs1.Tables(0).Rows(0).Item("State")
                            ccc.setCity = rs1.Tables(0).Rows(0).Item("city")

                            ' A first address line that does not start with a digit and contains
                            ' none of "PO", "P O" or "P.O." (a substring search on the upper-cased
                            ' text) makes AddLine2 the street. AddLine2 must start with a number
                            ' or contain one of those markers; otherwise the sale stops before any
                            ' authorization.
                            If Not (IsNumeric((Microsoft.VisualBasic.Left(rs1.Tables(0).Rows(0).Item("AddLine1").ToString, 1)))) Then
                                If (rs1.Tables(0).Rows(0).Item("AddLine1").ToString.ToUpper.IndexOf("PO") = -1) And (rs1.Tables(0).Rows(0).Item("AddLine1").ToString.ToUpper.IndexOf("P O") = -1) And (rs1.Tables(0).Rows(0).Item("AddLine1").ToString.ToUpper.IndexOf("P.O.") = -1) Then

                                    'Should not get here unless they did not enter a numeric street number (or PO Box)
                                    If Not IsDBNull(rs1.Tables(0).Rows(0).Item("AddLine2")) AndAlso rs1.Tables(0).Rows(0).Item("AddLine2").ToString <> "" Then

                                        If Not (IsNumeric(rs1.Tables(0).Rows(0).Item("AddLine2").ToString.Split(" "c)(0))) Then

                                            If (rs1.Tables(0).Rows(0).Item("AddLine2").ToString.ToUpper.IndexOf("PO") = -1) And (rs1.Tables(0).Rows(0).Item("AddLine2").ToString.ToUpper.IndexOf("P O") = -1) And (rs1.Tables(0).Rows(0).Item("AddLine2").ToString.ToUpper.IndexOf("P.O.") = -1) Then

                                                MsgBox("The Address Line seems improperly entered (no street number or PO Box?)", MsgBoxStyle.Critical, "Sorry")
                                                Me.Cursor = Cursors.Default
                                                Exit Sub

                                            End If

                                        End If

                                        ccc.setStreet = rs1.Tables(0).Rows(0).Item("AddLine2").ToString

                                    Else

                                        MsgBox("The Address Line seems improperly entered (no street number or PO Box?)", MsgBoxStyle.Critical, "Sorry")
                                        Me.Cursor = Cursors.Default
                                        Exit Sub

                                    End If

                                End If

                            End If

                            ccc.setZip = rs1.Tables(0).Rows(0).Item("Zip")

                            rs1.Clear()
                            rs1.Dispose()
                            rs1 = Nothing

                        End If
                    End If

                End If
            End If

            ' A card number shorter than 15 characters is refused before any call to the card
            ' processor.
            If creditCardNumber.Length < 15 Then
                MsgBox("Card number got lost..." & vbCrLf & vbCrLf & "Please click the Payment Button again.", MsgBoxStyle.Exclamation, "Sorry")
                Me.Cursor = Cursors.Default
                ExchangeButn.Enabled = True
                Exit Sub
            End If

            ccc.theCreditCardNumber = creditCardNumber
            ccc.theCreditCardExpires = CreditCardExpires
            ccc.setCID = glbCID
            ccc.theAmount = CStr(CreditAmt)

            ' The outcome is read from CreditAuthDetail rather than from the message getAuth
            ' returns.
            CreditAuthMsg = ccc.getAuth()

            Me.Cursor = Cursors.Default

            ' Error 112 is treated as an address, zip or card-number mismatch and logged with zero
            ' amount. Any other non-zero error is logged as CREDIT DENIED with the returned
            ' description. Both end the sale with nothing written to the show tables or
            ' Financials.
            If CreditAuthDetail.ErrNumber = 112 Then

                MsgBox("Card Authorization Problem... " & vbCrLf & vbCrLf & "Either the Address (or house number if 'Fast Sale'), the Zipcode, or the Card number is incorrect" & vbCrLf & vbCrLf & "You may have mis-entered the credit card number, select 'CASH' then 'OTHER' to regain access to the Credit Card information," & vbCrLf & vbCrLf & "or you may cancel this sale completely using the 'Return Seats' button on the 'Seat Selection' tab", MsgBoxStyle.Critical, "Sorry")

                ExchangeButn.Enabled = True

                'Make an entry into the transactions table re: bad credit card info...

                If theDBClass.doTransaction("INSERT INTO [Transactions] ([Timestamp],[TransType], [LoginName], [Amount], [CustomerID], [MEMO] ) VALUES ('" & Format(Now, "MM/dd/yy hh:mm:ss tt") & "', 'SALE', '" & LorleLin.glbLoginName & "', '0', " & LorleLin.glbCustomerID & ", 'Credit Auth Failed');") = False Then

                End If

                Exit Sub

            ElseIf CreditAuthDetail.ErrNumber <> 0 Then

                Try
                    theDBClass.doTransaction("INSERT INTO [Transactions] ([Timestamp],[TransType], [LoginName], [Amount], [CustomerID], [Seats], [Show], [Performance], [MEMO] ) VALUES ('" & Format(Now, "MM/dd/yy hh:mm:ss tt") & "', 'CREDIT DENIED', '" & LorleLin.glbLoginName & "', '" & ccc.theAmount & "', " & LorleLin.glbCustomerID & ",'','','', 'ERROR RETURNED FROM AUTHORIZATION WAS: " & Replace(CreditAuthDetail.ErrDescr, "'", "''") & "');")

                Catch ex As Exception
                End Try

                MsgBox("Credit Card Authority Returned This Error..." & vbCrLf & vbCrLf & CreditAuthDetail.ErrDescr & vbCrLf & vbCrLf & "============================================" & vbCrLf & "Card Number: " & ccc.theCreditCardNumber & "  Card Expires: " & ccc.theCreditCardExpires & "  Amount: " & ccc.theAmount & vbCrLf & "AuthString: " & CreditAuthDetail.authNumber & vbCrLf & "============================================" & vbCrLf & vbCrLf & "You may Try Again," & vbCrLf & vbCrLf & "or choose an alternative payment option, such as Cash or Check, " & vbCrLf & vbCrLf & "or cancel this sale completely using the 'Return Seats' button on the 'Seat Selection' tab", MsgBoxStyle.Critical, "Sorry")

                ExchangeButn.Enabled = True

                Exit Sub

            End If

            ' After success, authNumber and PNRef are kept for the Financials rows; the reference
            ' is shown unless either value is "NO_AUTH".
            CreditAuthString = CreditAuthDetail.authNumber
            PNRef = CreditAuthDetail.PNRef

            If CreditAuthString <> "NO_AUTH" And PNRef <> "NO_AUTH" Then

                MsgBox("Reference Code:" & PNRef, MsgBoxStyle.OkOnly, "Credit Card Authorized")

            End If

            'Should be able to save the credit card information now for later reports

            Dim MyCrypto As New cypher

            ' Only this encrypted form of the card number is written to Financials, the customer
            ' record and the donor history.
            EncryptedCardNumber = MyCrypto.EncryptString(creditCardNumber, "<ENCRYPTION_KEY>", "<ENCRYPTION_IV>")

        Else

            ' Without a card payment the card fields are cleared, so the rows below store empty
            ' card values and the customer update takes the branch that leaves card data alone.
            creditCardNumber = ""
            CreditCardExpires = ""
            EncryptedCardNumber = ""

        End If

        If TSSFREE = -1 Then
            'if our demo program and the menu setting was to modify
            If frmMain.Form.MenuItem8.Checked Then
                ' In this mode the AuthCode column carries the media index instead of an
                ' authorization code. When neither branch set CreditAuthString it is Nothing and
                ' concatenates as empty text.
                CreditAuthString = MediaIndex
            End If

        End If


        ' SalesRegister is written to Memo in every row of this sale to tie them together. Its
        ' parts are not zero-padded, so a time of 9:05:03 adds "953".
        SalesRegister = Year(Now) & Month(Now) & Microsoft.VisualBasic.DateAndTime.Day(Now) & Hour(Now) & Minute(Now) & Second(Now)

        ' For PERSALE fees the service charge is left as is; otherwise glbAlwaysFee is added once
        ' per seat. A charge of 2, a fee of 1.5 and four seats give 8, and each seat row below
        ' stores 8 / 4 = 2.
        If glbAlwaysFeeType = "PERSALE" Then
            ServiceChargeValue = CDbl(ServiceChargeValue)
        Else
            ServiceChargeValue = CDbl(ServiceChargeValue) + glbAlwaysFee * TheBigList.Items.Count()
        End If

        DiscountValue = 0

        ' Seats are written last to first, so k = 0, the first list item, is the final pass and
        ' also writes the sale-wide row.
        For k = TheBigList.Items.Count() - 1 To 0 Step -1

            BL = TheBigList.Items(k).ToString.Split("|")

            theFullShowName = BL(0).Trim : theShowPerf = BL(1).Trim : theSeats = BL(2).Trim : thisSeat = BL(3).Trim : CurrentAmthisSeat = CDec(Val(BL(4).Trim)) : pos = CInt(Val(BL(6).Trim))

            ' NewPriceCode becomes the numeric value of the code as text: "3" stays "3", while a
            ' letter such as "G" becomes "0", which sends it to the category mapping.
            NewPriceCode = CStr(Val(BL(5).Trim))

            PurchCategory = 9 '9=DUMMY CATEGORY

            If CDbl(NewPriceCode) = 0.0 Then 'we need to figure out the new Purchase Category

                Select Case BL(5).Trim
                    Case "G" : PurchCategory = -96
                    Case "C" : PurchCategory = -99
                    ' An "H" code also switches glbCustomerID to -1 for the rest of the method.
                    Case "H"
                        PurchCategory = -98
                        glbCustomerID = -1
                    Case "R"
                        PurchCategory = -97
                End Select

                AmountPaidForThis = 0.0

            Else
                'Now we know the PR-is a NUMBER (ie quote #)
                AmountPaidForThis = CurrentAmthisSeat

            End If


            ' Only commission seats (-99) take a CSA category, from the ninth field; a missing
            ' field leaves it empty.
            CSACategory = ""
            If PurchCategory = -99 Then
                CSACategory = ""
                Try
                    CSACategory = BL(8)
                Catch ex As Exception
                End Try

            End If


            Try
                ' The seat chart gets the raw price code and category 9 whatever PurchCategory was
                ' computed; the computed category goes only into Financials.
                If theDBClass.doProjectExecute("UPDATE [" & theFullShowName & "] SET [PriceNumQuoted]='" & BL(5).Trim & "', [Owner]=" & LorleLin.glbCustomerID & ",[PurchCategory]=" & 9 & ",[DateSold]='" & Format(Now, "MM/dd/yy hh:mm tt") & "', [AmountPaid]=" & AmountPaidForThis & " WHERE [KnownAs]='" & Replace(thisSeat, "'", "''") & "'") = False Then

                    'Error updating seating chart
                    MsgBox("Error updating seating chart (" & theFullShowName & ")... Error was: " & theDBClass.DBErrorString, MsgBoxStyle.Exclamation, "Sorry")

                End If

            Catch ex As Exception

                MsgBox("Error updating seating chart (" & theFullShowName & ")... Error was: " & ex.Message, MsgBoxStyle.Exclamation, "Sorry")
            End Try

            ' origAmount is the whole sale's TheAmountDue and is repeated on each seat row.
            origAmount = TheAmountDue

            'We have to do this so that if this is a sale from an exchanged seat the financials will not be doubled!

            If LorleLin.doingConvert Then
                Try
                    ' When converting, earlier Financials rows for this seat, show and performance
                    ' with category -97, -98 or -99 are deleted before the new SOLD row is added.
                    ' This covers rows belonging to this customer or to -1.
                    If theDBClass.doProjectExecute("DELETE * FROM [Financials] WHERE [seat]='" & Replace(thisSeat, "'", "''") & "' and ([CustomerID]=" & LorleLin.glbCustomerID & " or [CustomerID]=-1) and ([PurchCategory]=-97 or [PurchCategory]=-98 or [PurchCategory]=-99) and [FullShowName]='" & Replace(theFullShowName, "'", "''") & "' and [Performance]='" & theSeats & "'") = False Then
                        MsgBox("Error Deleting item from FINANCIALS... Error was: " & theDBClass.DBErrorString, MsgBoxStyle.Exclamation, "Sorry")
                    End If
                Catch ex As Exception
                    MsgBox("Error Deleting item from FINANCIALS... Error was: " & ex.Message, MsgBoxStyle.Exclamation, "Sorry")
                End Try
            End If

            Try
                ' The on-screen seat control is updated only when the show list's selected entry
                ' names this seat's show; with no selection, the exception is swallowed.
                Dim A() As String = ShowNamesList.SelectedItem.ToString.Split("|")
                If (A(0).Trim = BL(1)) Then
                    ctlImage(pos).CustomerID = glbCustomerID
                    ctlImage(pos).PriceQuote = NewPriceCode

                End If

            Catch ex As Exception
            End Try

            ' Scans discData slots 0 to 250 for the first entry that applies; each entry is a key,
            ' "_::_" and a value. ALLSHOWS is left in place. ACROSS_THE_SALE is divided by the
            ' seat count and its slot cleared, so "ACROSS_THE_SALE_::_10" with four seats gives
            ' 2.5. A show-name key applies to its show once and is then cleared.
            TrimIDX = 0
            Do
                If discData(TrimIDX) <> "" Then
                    Dim p As Integer = discData(TrimIDX).IndexOf("_::_")
                    If discData(TrimIDX).StartsWith("ALLSHOWS") Then
                        'This is the global discount percent
                        DiscountValue = discData(250).Substring(p + 4)
                        Exit Do

                    ElseIf discData(TrimIDX).StartsWith("ACROSS_THE_SALE") Then
                        'This is the right-side "ACROSS_THE_SALE" amount
                        DiscountValue = CDbl(discData(TrimIDX).Substring(p + 4)) / TheBigList.Items.Count()
                        discData(TrimIDX) = ""
                        Exit Do

                    Else
                        If theFullShowName = discData(TrimIDX).Substring(0, p) Then
                            'if the given show matches the show given...
                            DiscountValue = discData(TrimIDX).Substring(p + 4)
                            discData(TrimIDX) = ""
                            Exit Do
                        End If

                    End If
                End If
                TrimIDX = TrimIDX + 1
            Loop Until TrimIDX = 251 'If we find a match then drop out of here!


            'We only want to record comp'd items as sold (if we are here, we are doing the sale...)
            If PurchCategory = -97 Or PurchCategory = -99 Then

                Try
                    If theDBClass.doTransaction("INSERT INTO [Transactions] ([Timestamp],[TransType], [LoginName], [Amount], [CustomerID], [Seats], [Show], [Performance], [MEMO] ) VALUES ('" & Format(Now, "MM/dd/yy hh:mm:ss tt") & "', 'SALE', '" & LorleLin.glbLoginName & "', '" & AmountTendered & "', " & LorleLin.glbCustomerID & ",'" & Replace(thisSeat, "'", "''") & "','" & Replace(theShowPerf, "'", "''") & "','" & theSeats & "', 'Seat SOLD; PrCode: " & BL(5).Trim & "');") = False Then

                        'Do Nothing for now

                    End If
                Catch ex As Exception
                End Try
            End If

            ' List1 item k must line up with TheBigList item k; its first field supplies the
            ' PriceModel column.
            Dim BL2() As String = List1.Items(k).ToString.Split("|")

            ' A performance that is not a date produces a warning, but the seat is still written.
            If Not IsDate(theSeats) Then

                'Get the original probably bad big list item

                Dim BBL2() As String = TheBigList.Items(k).ToString.Split("|")

                If Not IsDate(BBL2(2).Trim) Then
                    MsgBox("PERFORMANCE STRING IS NOT A DATE! with nothing to be done about it" & vbCrLf & vbCrLf & "BigListItem was: " & TheBigList.Items(k), MsgBoxStyle.Critical, "Sorry")
                Else
                    'All is not lost...

                    theSeats = BBL2(2).Trim 'because theSeats is erroneous for some reason...

                    MsgBox("PERFORMANCE STRING IS NOT A DATE! But I am fixing it on the fly!" & vbCrLf & vbCrLf & "BigListItem was: " & TheBigList.Items(k), MsgBoxStyle.Critical, "Sorry")

                End If

            End If

            Try

                ' The two inserts differ only in AcrossTheSale: the fee plus the mailing fee for
                ' PERSALE, the mailing fee alone otherwise. ServiceCharge is the per-seat share.
                If glbAlwaysFeeType = "PERSALE" Then
                    'we will divide the amount to spread over the number of seats in the sale:

                    If theDBClass.doProjectExecute("INSERT INTO [Financials] ([AcrossTheSale], [CSACategory], [TotalAmtThisSale], [PriceModel], [PurchCategory], [PriceCode], [Internet], [TransactionType], [timestamp], [CheckNumber], [FullShowName],[Seat],[CustomerID],[CreditCardNumber],[PNRef],[AuthCode],[TotalForSale],[AmountThisSeat],[DiscountAmt],[OriginalAmt],[ServiceCharge],[Show],[Performance],[Memo]) VALUES ('" & glbAlwaysFee + glbMailingFee & "','" & CSACategory & "','" & origAmount & "'," & BL2(0).Trim & "," & PurchCategory & "," & NewPriceCode & ",False, 'SOLD', '" & Format(Now, "MM/dd/yy hh:mm:ss tt") & "','" & Replace(glbCheckNumber, "'", "''") & "','" & Replace(theFullShowName, "'", "''") & "','" & Replace(thisSeat, "'", "''") & "'," & LorleLin.glbCustomerID & ",'" & EncryptedCardNumber & "','" & PNRef & "','" & CreditAuthString & "','" & AmountTendered & "'," & CurrentAmthisSeat & ",'" & DiscountValue & "|" & discCoupon & "','" & AmountPaidForThis & "','" & ServiceChargeValue / TheBigList.Items.Count() & "','" & Replace(theShowPerf, "'", "''") & "','" & theSeats & "','" & SalesRegister & "')") = False Then
                        MsgBox("Error Inserting FINANCIAL... Error was: " & theDBClass.DBErrorString, MsgBoxStyle.Exclamation, "Sorry")
                    End If
                Else
                    If theDBClass.doProjectExecute("INSERT INTO [Financials] ([AcrossTheSale], [CSACategory], [TotalAmtThisSale], [PriceModel], [PurchCategory], [PriceCode], [Internet], [TransactionType], [timestamp], [CheckNumber], [FullShowName],[Seat],[CustomerID],[CreditCardNumber],[PNRef],[AuthCode],[TotalForSale],[AmountThisSeat],[DiscountAmt],[OriginalAmt],[ServiceCharge],[Show],[Performance],[Memo]) VALUES ('" & glbMailingFee & "','" & CSACategory & "','" & origAmount & "'," & BL2(0).Trim & "," & PurchCategory & "," & NewPriceCode & ",False, 'SOLD', '" & Format(Now, "MM/dd/yy hh:mm:ss tt") & "','" & Replace(glbCheckNumber, "'", "''") & "','" & Replace(theFullShowName, "'", "''") & "','" & Replace(thisSeat, "'", "''") & "'," & LorleLin.glbCustomerID & ",'" & EncryptedCardNumber & "','" & PNRef & "','" & CreditAuthString & "','" & AmountTendered & "'," & CurrentAmthisSeat & ",'" & DiscountValue & "|" & discCoupon & "','" & AmountPaidForThis & "','" & ServiceChargeValue / TheBigList.Items.Count() & "','" & Replace(theShowPerf, "'", "''") & "','" & theSeats & "','" & SalesRegister & "')") = False Then
                        MsgBox("Error Inserting FINANCIAL... Error was: " & theDBClass.DBErrorString, MsgBoxStyle.Exclamation, "Sorry")
                    End If

                End If
            Catch ex As Exception
                MsgBox("Error Inserting FINANCIAL... Error was: " & ex.Message, MsgBoxStyle.Exclamation, "Sorry")
            End Try

            'Do the "AcrossTheSale" if this is the first 'seat' in TheBigList
            If k = 0 Then

                Try
                    If glbAlwaysFeeType = "PERSALE" Then
                        If theDBClass.doProjectExecute("INSERT INTO [Financials] ([AcrossTheSale], [TransactionType], [TotalAmtThisSale], [timestamp], [CheckNumber], [FullShowName],[Seat],[CustomerID],[CreditCardNumber],[PNRef],[AuthCode],[TotalForSale],[AmountThisSeat],[DiscountAmt],[OriginalAmt],[ServiceCharge],[Show],[Performance],[Memo]) VALUES ('" & glbAlwaysFee + glbMailingFee & "','SALEWIDE','" & origAmount & "','" & Format(Now, "MM/dd/yy hh:mm:ss tt") & "','" & Replace(glbCheckNumber, "'", "''") & "','" & Replace(theFullShowName, "'", "''") & "','" & Val(TheBigList.Items.Count()) & "'," & LorleLin.glbCustomerID & ",'" & EncryptedCardNumber & "','" & PNRef & "','" & CreditAuthString & "','" & AmountTendered & "'," & CurrentAmthisSeat & ",'" & DiscountValue * TheBigList.Items.Count() & "|" & discCoupon & "','" & AmountPaidForThis & "','" & ServiceChargeValue & "','" & Replace(theShowPerf, "'", "''") & "','" & theSeats & "','" & SalesRegister & "')") = False Then
                            MsgBox("Error Inserting FINANCIAL (AcrossTheSale)... Error was: " & theDBClass.DBErrorString, MsgBoxStyle.Exclamation, "Sorry")
                        End If

                    Else
                        If theDBClass.doProjectExecute("INSERT INTO [Financials] ([AcrossTheSale], [TransactionType], [TotalAmtThisSale], [timestamp], [CheckNumber], [FullShowName],[Seat],[CustomerID],[CreditCardNumber],[PNRef],[AuthCode],[TotalForSale],[AmountThisSeat],[DiscountAmt],[OriginalAmt],[ServiceCharge],[Show],[Performance],[Memo]) VALUES ('" & glbMailingFee & "','SALEWIDE','" & origAmount & "','" & Format(Now, "MM/dd/yy hh:mm:ss tt") & "','" & Replace(glbCheckNumber, "'", "''") & "','" & Replace(theFullShowName, "'", "''") & "','" & Val(TheBigList.Items.Count()) & "'," & LorleLin.glbCustomerID & ",'" & EncryptedCardNumber & "','" & PNRef & "','" & CreditAuthString & "','" & AmountTendered & "'," & CurrentAmthisSeat & ",'" & DiscountValue * TheBigList.Items.Count() & "|" & discCoupon & "','" & AmountPaidForThis & "','" & ServiceChargeValue & "','" & Replace(theShowPerf, "'", "''") & "','" & theSeats & "','" & SalesRegister & "')") = False Then
                            MsgBox("Error Inserting FINANCIAL (AcrossTheSale)... Error was: " & theDBClass.DBErrorString, MsgBoxStyle.Exclamation, "Sorry")
                        End If

                    End If
                Catch ex As Exception
                End Try

            End If

            'End of insert of the across the sale code...
            'This needs to be done right here if we have a discount
            If DiscountValue > 0 Then
                'RECORD THE DISCOUNT IN THE TRANSACTIONS TABLE

                If LoginLevel = 1 Then
                    SaleDescr = "ADMIN"
                ElseIf LoginLevel = 0 Then
                    SaleDescr = "USER"
                Else
                    SaleDescr = "RPT_ONLY"
                End If


                Try
                    theDBClass.doTransaction("INSERT INTO [Transactions] ([Timestamp],[TransType], [LoginLevel], [LoginName], [Amount], [Memo] ) VALUES ('" & Format(Now, "MM/dd/yy hh:mm:ss tt") & "', 'DISCOUNT', '" & SaleDescr & "','" & LorleLin.glbLoginName & "', '" & DiscountValue & "', ' On this sale: " & AmountTendered & "');")

                Catch ex As Exception
                End Try


            End If '/end of transaction table entry if there is a discount

        Next

        ' Customers with an ID above 0 get the last sale date, and glbCustComment is appended to
        ' MemoData after a line break. Card type, encrypted number and expiry are saved only when
        ' both card values are present.
        If LorleLin.glbCustomerID > 0 Then
            'Update the last sales date
            'and the credit card info (if present...)

            If creditCardNumber = "" Or CreditCardExpires = "" Then

                Try
                    If theDBClass.doCustomerExecute("UPDATE [theCustomers] SET [LastSaleDate]='" & Format(Now, "MM/dd/yy") & "', MemoData = MemoData + '" & Chr(13) & Chr(10) & Replace(glbCustComment, "'", "''") & "' WHERE [CustomerID] = " & LorleLin.glbCustomerID) = False Then

                        MsgBox("Error UPDATING Customers... Error was: " & theDBClass.DBErrorString, MsgBoxStyle.Exclamation, "Sorry")
                    End If

                Catch ex As Exception
                    MsgBox("Error UPDATING Customers... Error was: " & ex.Message, MsgBoxStyle.Exclamation, "Sorry")
                End Try

            Else

                Try
                    If theDBClass.doCustomerExecute("UPDATE [theCustomers] SET [LastSaleDate]='" & Format(Now, "MM/dd/yy") & "' ,[CardType]='" & glbCardType & "', [CreditCardNumber]='" & EncryptedCardNumber & "', [CardExpires]='" & CreditCardExpires & "', MemoData = MemoData + '" & Chr(13) & Chr(10) & Replace(glbCustComment, "'", "''") & "' WHERE [CustomerID]=" & LorleLin.glbCustomerID) = False Then

                        MsgBox("Error UPDATING Customers... Error was: " & theDBClass.DBErrorString, MsgBoxStyle.Exclamation, "Sorry")
                    End If

                Catch ex As Exception
                    MsgBox("Error UPDATING Customers... Error was: " & ex.Message, MsgBoxStyle.Exclamation, "Sorry")
                End Try

            End If

        End If


        ' The running seat count grows by the number of seats just sold before the labels are
        ' refreshed.
        SeatsSold = SeatsSold + TheBigList.Items.Count()

        SeatsSoldLabels()

        ' Gift cards are drawn in order until GCardAmount, the amount to redeem, is used up. A
        ' card whose balance fits inside it is zeroed (type 3) and its balance subtracted. The
        ' first card larger than the remainder is reduced by it (type 1), and GCardAmount becomes
        ' 0, ending the loop. With 30 to redeem and cards of 20 and 50, the first is zeroed and
        ' the second is left with 40.
        If GCardCount > 0 Then
            'We have to update the gift certificate table refelct the "used amounts"...
            'after I deduct 1 from the count (from the program, no we actually have to NOT do that since the form counts from 0 up!)

            For k = 0 To GCardCount

                rs1 = New DataSet
                rs1 = theDBClass.getDatasetSubset(0, "SELECT * FROM [GiftCardsTbl] WHERE [GiftCardID]='" & Replace(GCardNumbers(k).Trim, "'", "''") & "'")

                If theDBClass.DBErrorString <> "" Then

                    'Error finding gift card info
                    MsgBox("There was an error retrieving the GIFT_CARD_INFO: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Exit Sub

                Else

                    'Only get here if there is at least something to deal with
                    If Not rs1 Is Nothing Then
                        If rs1.Tables(0).Rows.Count <> 0 Then

                            theCommand.Connection = theDBClass.CustomerDBConn

                            If GCardAmount >= rs1.Tables(0).Rows(0).Item("GiftCardAmount") Then

                                GCardAmount = GCardAmount - rs1.Tables(0).Rows(0).Item("GiftCardAmount")
                                ' OleDb binds ? placeholders by position, so parameters must be
                                ' added in the order the placeholders appear; their names are not
                                ' used for matching.
                                theCommand.CommandText = "UPDATE [GiftCardsTbl] SET [GiftCardAmount]='0', [LastTransactionType]=" & 3 & " WHERE [GiftCardID]=?"
                                theCommand.Parameters.Clear()
                                theCommand.Parameters.AddWithValue("@GiftCardID", GCardNumbers(k).Trim)

                                MsgBox("Gift Card: " & GCardNumbers(k) & " has been fully redeemed.", MsgBoxStyle.Information, "Gift Card Redeemed")

                            Else
                                theCommand.CommandText = "UPDATE [GiftCardsTbl] SET [LastTransactionType]=" & 1 & ", [GiftCardAmount]=? WHERE [GiftCardID]=?"
                                theCommand.Parameters.Clear()
                                theCommand.Parameters.AddWithValue("@GiftCardAmount", CStr(rs1.Tables(0).Rows(0).Item("GiftCardAmount") - GCardAmount))
                                theCommand.Parameters.AddWithValue("@GiftCardID", GCardNumbers(k).Trim)

                                'Set the Gift card's amount to 0 to get out of the loop...
                                GCardAmounts(k) = GCardAmount
                                GCardAmount = 0

                            End If

                            rs1.Clear()
                            rs1.Dispose()
                            rs1 = Nothing

                        End If
                    End If

                End If

                Try
                    theCommand.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Error UPDATING GiftCardTable... Error was: " & ex.Message, MsgBoxStyle.Exclamation, "Sorry")
                End Try

                ' The GCFinancials row takes its amounts from GCardAmounts(k); on the partial-use
                ' branch, that entry is the amount taken from this card.
                OneSeat = GCardAmounts(k)

                Try
                    If theDBClass.doCustomerExecute("INSERT INTO [GCFinancials] ([TotalAmtThisSale], [PurchCategory], [TransactionType], [timestamp],[CustomerID],[TotalForSale], [AmountThisSeat],[OriginalAmt],[Memo],[FullShowName],[Seat],[CreditCardNumber],[PNRef],[AuthCode],[Show],[Performance], [GiftCardID]) VALUES ('" & OneSeat & "',55,'REDEEM_GC', '" & Format(Now, "MM/dd/yy hh:mm:ss tt") & "'," & LorleLin.glbCustomerID & ",'" & OneSeat & "','" & OneSeat & "','" & OneSeat & "','" & SalesRegister & "','" & Replace(theFullShowName, "'", "''") & "','" & Replace(thisSeat, "'", "''") & "','" & EncryptedCardNumber & "','" & PNRef & "','" & CreditAuthString & "','" & Replace(theShowPerf, "'", "''") & "','" & theSeats & "', '" & Replace(GCardNumbers(k).Trim, "'", "''") & "')") = False Then

                        MsgBox("Error INSERTING GCFINANCIAL... Error was: " & theDBClass.DBErrorString, MsgBoxStyle.Exclamation, "Sorry")

                    End If

                Catch ex As Exception
                    MsgBox("Error INSERTING GCFINANCIAL... Error was: " & ex.Message, MsgBoxStyle.Exclamation, "Sorry")
                End Try

                If GCardAmount = 0.0 Then
                    Exit For
                End If

            Next

        End If

        If CanDoDonor Then

            If glbDonorAmt <> 0.0 Then

                If glbDonorCampID <> -1 Then

                    ' Donations go to a separate donor database, with amount, payment text, check
                    ' number and encrypted card bound as positional parameters. The Format pattern
                    ' escapes / and :, so the date literal keeps those separators under any
                    ' regional settings. An insert failure ends the method here.
                    theDBClass.glbDBConnect("MT_DBases\ZALVINIADonor.mdb")
                    theCommand.Connection = theDBClass.glbDBConn
                    theCommand.CommandText = "INSERT INTO [history] ([CampaignID], [customerID], [Amount], [theDate], [isPledge], [fromInternet], [ccc], [checkNum], [ccnum]) VALUES (" & glbDonorCampID & ", " & glbCustomerID & ", ?, #" & Format(Now, "MM\/dd\/yy hh\:mm\:ss tt") & "# ,FALSE ,FALSE, ?, ?, ?)"
                    theCommand.Parameters.Clear()
                    theCommand.Parameters.AddWithValue("@Amount", CStr(glbDonorAmt))
                    theCommand.Parameters.AddWithValue("@ccc", AmountTendered & "")
                    theCommand.Parameters.AddWithValue("@checkNum", glbCheckNumber & "")
                    theCommand.Parameters.AddWithValue("@ccnum", EncryptedCardNumber & "")
                    Try
                        theCommand.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox("There was an ERROR adding to the Donor History: " & ex.Message, MsgBoxStyle.Information, "Sorry")
                        Exit Sub
                    End Try
                    MsgBox("Donation recorded.", MsgBoxStyle.Exclamation, "OK")

                End If

            End If

        End If
        ' Gift-card state is cleared only after the redemption loop, because that loop reads and
        ' reduces it.
        GCardAmount = 0.0
        GCardCount = 0

        doGiftCard = 0

        k = MsgBox("Print tickets?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "")

        ' vbYes has the same value as MsgBoxResult.Yes returned by MsgBox.
        If k = vbYes Then
            PrintTickets(AmountTendered)
        End If

        ' The final reset clears the lists, card data, customer, discount and amounts so the next
        ' sale starts empty, and the exchange button is re-enabled.
        TheBigList.Items.Clear()
        List1.Items.Clear()

        Me.Cursor = Cursors.Default

        SalesSoFarButn.Visible = False
        ExchangeButn.Enabled = True

        glbCardType = ""
        creditCardNumber = ""
        CreditCardExpires = ""
        glbCustomerID = 0

        LNameText.Text = ""
        FNameText.Text = ""
        SubscrChk.Checked = False

        SeatList.Items.Clear()
        PRList.Items.Clear()

        currentPrModel = 0
        TheAmountDue = 0.0
        AmountTendered = ""
        DiscountValue = 0
        ServiceChargeValue = 0
        AmountDueLbl.Text = "Amount Due: " & theDBClass.GetCurrencySymbol & "..."

        RetAllButn.Enabled = False

    End Sub

End Class
