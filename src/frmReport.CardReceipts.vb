' Builds a printable credit card receipts report for the gStartDate to gEndDate range and shows it
' in the AxViewPro1 preview; with isInternet set it builds an internet sales report instead.
' Ticket orders are read from financials. The non-internet report also reads gift card sales, gift
' card refunds, merchandise sales, and refunds or credits. Each becomes a pipe-delimited row in a
' fresh copy of the report database, and those rows are read back sorted by sale time and name,
' then drawn as table rows with page breaks and repeated headers. Running totals (totalNet and the
' per-card totalByCard slots) are kept across every section and printed at the end. Each failed
' read shows a message, resets the cursor and returns before EndDoc is reached.
Option Strict Off

Partial Public Class frmReport
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole report in one pass: page header, data collection into Report.mdb, then
    ''' printing from it. isInternet switches the titles, adds a Ship column, limits ticket rows to
    ''' Internet sales and skips every non-ticket section. The method also relies on form-level
    ''' state that is only used here and declared elsewhere: gStartDate and gEndDate, driveMap,
    ''' showCreditCard, thisProject, theDBClass, and the PScroll and PageLbl page controls.
    ''' </summary>
    Public Sub doCCRreport(ByVal isInternet As Boolean)
        ' Charged amount of the current order, taken from the third pipe field of TotalForSale. It
        ' is the amount credited to or taken from a totalByCard slot.
        Dim totalThisOrder As Decimal
        Dim totGrossGCsales As Decimal
        ' Grand total printed after the detail rows. Each section adjusts it with its own amount:
        ' the charged amount, the three-field merchandise sum, or the per-seat refund amount.
        Dim totalNet As Decimal
        Dim totalByDate As Decimal
        Dim strTemp As String
        Dim strAddr As String
        ' Despite its name, this holds the sale Timestamp text of the current row. That text is
        ' shown in the Sale Date column and, reformatted, is stored in Field10 as the sort key.
        Dim strCardNumber As String = ""
        ' Leading card digits that are compared with the first character of a decrypted card
        ' number. The index of the match picks both the cardName tag and the totalByCard slot.
        Dim showCreditCardTypes() As Integer
        Dim totalByCard() As Decimal
        Dim cardName As String = ""
        Dim strForSale As String = ""
        Dim Cust As String = ""
        Dim thisCustomer As Long
        Dim intTemp As Integer

        ' Both arrays have five slots, indexes 0 to 4. The matching loops only compare indexes 0
        ' to 3, so showCreditCardTypes(4) stays 0 and totalByCard(4) collects cards whose first
        ' digit matched none of the four.
        showCreditCardTypes = New Integer(4) {}
        totalByCard = New Decimal(4) {}

        ' Index order matters. Slots 0 and 2 are summed on the final VISA/MASTERCARD line, slot 1
        ' is printed as DISCOVER and slot 3 as AMEX, matching the (V), (D), (M) and (A) tags
        ' chosen below. Example: a decrypted number starting with 6 matches index 1.
        showCreditCardTypes(0) = 4
        showCreditCardTypes(1) = 6
        showCreditCardTypes(2) = 5
        showCreditCardTypes(3) = 3

        ' The page count starts at one page. Each NewPage below raises Maximum, and the closing
        ' label reads the final value.
        PScroll.Minimum = 1
        PScroll.Maximum = 1
        ' The document must be started before TopOfPage and any Table output; the EndDoc near the
        ' end closes it.
        AxViewPro1.StartDoc()
        AxViewPro1.Orientation = VIEWPR32Lib.enumOrientation.vpOrPortrait
        If isInternet Then
            TopOfPage("Internet Sales Report")
        Else
            TopOfPage("Credit Card Receipts Report")
        End If
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

        AxViewPro1.FontSize = 10
        AxViewPro1.FontBold = True
        AxViewPro1.FontItalic = False
        ' The header row is drawn as a table, and its TableFormat column widths must line up with
        ' the pipe-separated values of every data row printed later.
        AxViewPro1.CurrentX = 1000
        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.vpAlignCenter
        ' The normal report has five columns; the internet report adds a sixth, Ship, which is
        ' filled only by ticket rows that carry a TransType.
        If isInternet Then
            AxViewPro1.TableFormat = "2800|2500|2000|2000|2500|750"
            AxViewPro1.Table = "Last, First name|Sale Date|Card number|Auth Code|Amount|Ship"
        Else
            AxViewPro1.TableFormat = "2800|2500|2000|2000|2000"
            AxViewPro1.Table = "Last, First name|Sale Date|Card number|Auth Code|Amount"
        End If
        AxViewPro1.FontBold = False
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.vpAlignCenter
        ' aryFields holds a TotalForSale string split on the pipe. In every section index 2 is the
        ' charged amount, and a string with fewer than three fields would raise on that index.
        Dim aryFields() As String
        Dim sTemp As String = ""
        Dim thisShow As String
        Dim thisSeat As String
        Dim thisPerf As String
        Dim thisCustName As String
        Dim theTableName As String
        Try
            ' Each run starts from a fresh copy of MT_Report.mdb, so rows from the previous run
            ' are not carried over. A missing file on delete is ignored, the copy overwrites any
            ' leftover file, and a failed copy stops the report.
            IO.File.Delete(Application.StartupPath & "\Reports\Report.mdb")
        Catch excError As Exception
        End Try
        Try
            IO.File.Copy(driveMap & "\MT_DBases\MT_Report.mdb", Application.StartupPath & "\Reports\Report.mdb", True)
        Catch excError As Exception
            MsgBox("There was an error preparing the REPORT database: " & excError.Message, MsgBoxStyle.Information, "Sorry")
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try
        ' strForSale is appended only to the first ticket query, so the per-order follow-up
        ' queries inside the loop are not filtered on Internet.
        strForSale = ""
        If isInternet Then
            strForSale = " and [Internet] = True"
        End If

        ' lastCustomer and lastMemo remember the most recently processed row, so that consecutive
        ' rows with the same CustomerID and Memo produce a single report line.
        Dim lastCustomer As Long = -1
        Dim lastMemo As String = ""
        Dim thisDataset As New DataSet
        Dim tempDataSet As New DataSet
        Dim transType As String = ""

        'Start with Credit card receipts:
        thisDataset = theDBClass.getDatasetSubset(1, "SELECT distinct [theID], [Internet], [Memo], [TotalForSale], [CustomerID] FROM [financials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#)  and ([TransactionType] LIKE 'SOLD%' and [TransactionType] <> 'SOLD_EXCHG' and [TransactionType]<>'SOLD/EXCHG2') and [TotalForSale]<>'0|0|0' and [CreditCardNumber]<>''" & strForSale & " ORDER BY CustomerID", "")
        ' The query above picks SOLD rows in the date range, excluding the two exchange types,
        ' that have a non-zero TotalForSale and a card number, ordered by CustomerID. A non-empty
        ' DBErrorString after the call means the read failed.
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Me.Cursor = Cursors.Default
            Return
        End If
        If Not thisDataset Is Nothing Then
            If thisDataset.Tables(0).Rows.Count <> 0 Then
                ' The loop iterates over a copy because the thisDataset variable is reassigned by
                ' every follow-up query inside the loop.
                tempDataSet = thisDataset.Copy
                For intRecords As Integer = 0 To tempDataSet.Tables(0).Rows.Count - 1
                    'OK.  We've got CC receipts.  Which ones are unique CustomerID|Memo?
                    If (lastCustomer = tempDataSet.Tables(0).Rows(intRecords).Item("CustomerID")) And (lastMemo = tempDataSet.Tables(0).Rows(intRecords).Item("Memo")) Then
                        'We've already done this one
                    Else
                        ' Only a row that matches the immediately preceding processed row in both
                        ' CustomerID and Memo is skipped. ORDER BY CustomerID keeps each
                        ' customer's rows together, but it does not order their memos.
                        lastCustomer = tempDataSet.Tables(0).Rows(intRecords).Item("CustomerID")
                        lastMemo = tempDataSet.Tables(0).Rows(intRecords).Item("Memo")

                        'This is a unique customer|Memo chain.  Do it...
                        thisDataset = New DataSet
                        ' Finds the rows of the same order by exact TotalForSale and Memo text.
                        ' Single quotes are doubled so the values stay inside the SQL string
                        ' literals.
                        thisDataset = theDBClass.getDatasetSubset(1, "SELECT [Timestamp], [TransactionType] FROM [Financials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) and ([TransactionType] LIKE 'SOLD%' and [TransactionType]<>'SOLD_EXCHG' and [TransactionType]<>'SOLD/EXCHG2') and [TotalForSale]='" & tempDataSet.Tables(0).Rows(intRecords).Item("TotalForSale").ToString.Replace("'", "''") & "' and [Memo]='" & tempDataSet.Tables(0).Rows(intRecords).Item("Memo").ToString.Replace("'", "''") & "'", "")
                        If theDBClass.DBErrorString <> "" Then
                            MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                            Me.Cursor = Cursors.Default
                            Return
                        End If

                        If Not thisDataset Is Nothing Then
                            If thisDataset.Tables(0).Rows.Count <> 0 Then
                                ' The first matching row's Timestamp becomes the displayed sale
                                ' date and the Field10 sort key. If no row matches, the value from
                                ' the previous order remains.
                                strCardNumber = thisDataset.Tables(0).Rows(0).Item("TimeStamp")
                                theTableName = thisDataset.Tables(0).Rows(0).Item("TransactionType")
                                thisDataset.Clear()
                                thisDataset.Dispose()
                                thisDataset = Nothing
                            End If
                        End If

                        ' TotalForSale is a three-part pipe string. For example, "10|12|25" splits
                        ' into three fields, and the implicit conversion allowed by Option Strict
                        ' Off sets totalThisOrder to 25.
                        strTemp = tempDataSet.Tables(0).Rows(intRecords).Item("TotalForSale")
                        aryFields = strTemp.Split("|")
                        totalThisOrder = aryFields(2)

                        'OK.  This is filthy.  Why?
                        'This is a holdover from way back.  Originally, tickets were sold one at a time.
                        'Then the client wanted to sell them in batches of tickets, no matter if they were in the 
                        'same show/time or not.  It was a mess.  No matter if the batch was all the same
                        'price, the original code only used to show the FIRST full price in the group.
                        'So, this is all to fix that, and show the price of each ticket in the batch.
                        'If it isn't broken, don't fix it.  But if you're going to re-write this thing, 
                        'you may want to re-think the whole format of the crazy little TotalForSale
                        'variable.  OK?
                        strTemp = Format(aryFields(2), "currency")

                        If Val(aryFields(2)) = 0 Then
                            'This one was a customer buying gift certificates, and we've already captured
                            'those in the separate gift certificate section.
                        Else
                            ' strTemp holds the currency-formatted amount. CDec parses it back
                            ' under the current culture, so totalNet grows by the same value as
                            ' totalThisOrder.
                            totalNet += CDec(strTemp)
                            'Get the customer's name...
                            If (tempDataSet.Tables(0).Rows(intRecords).Item("CustomerID") <> 0) And (tempDataSet.Tables(0).Rows(intRecords).Item("CustomerID") <> -1) Then
                                ' CustomerID values 0 and -1 skip this lookup and produce a Fast
                                ' Sale line; any other id is looked up in theCustomers.
                                thisDataset = New DataSet
                                thisDataset = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & tempDataSet.Tables(0).Rows(intRecords).Item("CustomerID"), "")
                                If theDBClass.DBErrorString <> "" Then
                                    MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                    Me.Cursor = Cursors.Default
                                    Return
                                End If

                                If Not thisDataset Is Nothing AndAlso thisDataset.Tables(0).Rows.Count <> 0 Then
                                    ' Field1 text is "Last, First", an (I) suffix for internet
                                    ' sales, then a pipe. The sale time is appended below, so
                                    ' Field1 fills the first two columns, as in "Last,
                                    ' First(I)|<sale time>|".
                                    Cust = thisDataset.Tables(0).Rows(0).Item("LastName") & ", " & thisDataset.Tables(0).Rows(0).Item("FirstName") & IIf(tempDataSet.Tables(0).Rows(intRecords).Item("Internet"), "(I)", "") & "|"
                                    thisCustName = thisDataset.Tables(0).Rows(0).Item("LastName") & ", " & thisDataset.Tables(0).Rows(0).Item("FirstName")
                                    thisDataset.Clear()
                                    thisDataset.Dispose()
                                    thisDataset = Nothing
                                Else
                                    ' An id with no matching customer row still produces a line,
                                    ' under a placeholder name.
                                    Cust = "{Name Not Found}" & IIf(tempDataSet.Tables(0).Rows(intRecords).Item("Internet"), "(I)", "") & "|"
                                    thisCustName = "{Name Not Found}"
                                End If
                            Else
                                ' Fast Sale lines never get the (I) marker, even for internet
                                ' sales.
                                Cust = "Fast Sale" & "|"
                            End If
                            Cust = Cust & strCardNumber & "|"

                            If isInternet Then
                                'Get the method of shipping:
                                thisDataset = New DataSet
                                ' The shipping method is the TransType of the Transactions row
                                ' whose PurchCategory equals this financials row's theID. It
                                ' becomes the sixth column, and only in the internet report. If no
                                ' row matches, transType keeps the previous order's value, which
                                ' is empty at first.
                                thisDataset = theDBClass.getGlbDataset("MT_DBases\Transactions.mdb", "SELECT [TransType] FROM [Transactions] WHERE [PurchCategory]=" & tempDataSet.Tables(0).Rows(intRecords).Item("theID"))
                                If theDBClass.DBErrorString <> "" Then
                                    MsgBox("There was an error retrieving the TRANSACTIONs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                    Me.Cursor = Cursors.Default
                                    Return
                                End If

                                If Not thisDataset Is Nothing Then
                                    If thisDataset.Tables(0).Rows.Count <> 0 Then
                                        transType = "|" & thisDataset.Tables(0).Rows(0).Item("TransType")
                                        thisDataset.Clear()
                                        thisDataset.Dispose()
                                        thisDataset = Nothing
                                    End If
                                End If
                            End If
                            'Get each ticket in this batch:
                            strTemp = ""
                            thisDataset = New DataSet
                            ' Fetches each distinct seat of this order, also leaving out
                            ' SOLD/REFUND rows. The rows are sorted so that seats of one show and
                            ' performance are adjacent, and the seat grouping below depends on
                            ' that order.
                            thisDataset = theDBClass.getDatasetSubset(1, "SELECT distinct [Show], [Performance], [Seat], [CreditCardNumber], [PNRef] FROM [financials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) and ([TransactionType] LIKE 'SOLD%' and [TransactionType]<>'SOLD_EXCHG' and [TransactionType]<>'SOLD/EXCHG2' and [TransactionType]<>'SOLD/REFUND') and [TotalForSale]='" & tempDataSet.Tables(0).Rows(intRecords).Item("TotalForSale").ToString.Replace("'", "''") & "' and [Memo]='" & tempDataSet.Tables(0).Rows(intRecords).Item("Memo").ToString.Replace("'", "''") & "' ORDER BY [Show], [Performance], [Seat]", "")
                            If theDBClass.DBErrorString <> "" Then
                                MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                Me.Cursor = Cursors.Default
                                Return
                            End If

                            If Not thisDataset Is Nothing Then
                                If thisDataset.Tables(0).Rows.Count <> 0 Then
                                    ' Card details come from the first seat row only, and the
                                    ' whole order amount is tallied against that card.
                                    Dim tempCypher As New cypher
                                    strTemp = ""
                                    If Not IsDBNull(thisDataset.Tables(0).Rows(0).Item("CreditCardNumber")) Then
                                        ' The stored number is decrypted by the cypher class with
                                        ' fixed key and IV arguments. The plain digits are then
                                        ' classified by their first character and masked. If the
                                        ' column is null, strTemp stays empty and nothing is
                                        ' tallied.
                                        strTemp = tempCypher.DecryptString(thisDataset.Tables(0).Rows(0).Item("CreditCardNumber"), "CARD_KEY_PLACEHOLDER", "CARD_IV_PLACEHOLDER")
                                        'Get card type:
                                        For intTemp = 0 To 3
                                            ' Val of the first character is compared with each
                                            ' entry in turn. Example: a number starting with 5
                                            ' gives 5, which matches index 2, so totalByCard(2)
                                            ' grows by the order amount and the tag is (M).
                                            If showCreditCardTypes(intTemp) = Val(strTemp.Substring(0, 1)) Then
                                                'Tally:
                                                totalByCard(intTemp) += totalThisOrder
                                                Select Case intTemp
                                                    Case 0
                                                        cardName = "(V)"
                                                    Case 1
                                                        cardName = "(D)"
                                                    Case 2
                                                        cardName = "(M)"
                                                    Case 3
                                                        cardName = "(A)"
                                                End Select
                                                Exit For
                                            End If
                                        Next
                                        ' A For loop that finishes without Exit For leaves its
                                        ' variable one past the end, which is 4 here. An unmatched
                                        ' first digit therefore lands in the OTHER slot with the
                                        ' tag (?).
                                        If intTemp = 4 Then
                                            totalByCard(intTemp) += totalThisOrder
                                            cardName = "(?)"
                                        End If

                                        ' With showCreditCard off, only the last four digits are
                                        ' kept after the tag, as in "(V)xxxx-xxxx-xxxx-" followed
                                        ' by those four digits.
                                        If Not showCreditCard Then
                                            strTemp = cardName & "xxxx-xxxx-xxxx-" & strTemp.Substring(strTemp.Length - 4)
                                        Else
                                            strTemp = cardName & strTemp
                                        End If

                                    End If

                                    ' Field3 text is the card, then PNRef in the Auth Code column,
                                    ' then the amount with thousands separators. In the internet
                                    ' report the "|TransType" shipping column follows.
                                    strTemp = strTemp & "|" & thisDataset.Tables(0).Rows(0).Item("PNRef") & "|"
                                    strTemp = strTemp & Microsoft.VisualBasic.Format(totalThisOrder, "#,#00.00") & transType

                                    thisShow = thisDataset.Tables(0).Rows(0).Item("Show")
                                    thisSeat = thisDataset.Tables(0).Rows(0).Item("Seat")
                                    thisPerf = thisDataset.Tables(0).Rows(0).Item("Performance")
                                    ' Builds the seat list. The first row opens a group "Show
                                    ' Performance -- Seat, ". Later rows with the same show and
                                    ' performance add only their seat, and a change starts a new
                                    ' group prefixed with @. Example: rows (A,P1,1), (A,P1,2),
                                    ' (B,P2,5) give "A P1 -- 1, 2, @B P2 -- 5, ", which the
                                    ' printing loop splits on @ into two lines.
                                    sTemp = thisShow & " " & thisPerf & " -- " & thisSeat & ", "
                                    'Walk through each ticket sold in this batch:
                                    For intTemp = 1 To thisDataset.Tables(0).Rows.Count - 1
                                        If (thisShow = thisDataset.Tables(0).Rows(intTemp).Item("Show")) And (thisPerf = thisDataset.Tables(0).Rows(intTemp).Item("Performance")) Then
                                            sTemp = sTemp & thisDataset.Tables(0).Rows(intTemp).Item("Seat") & ", "
                                        Else
                                            thisShow = thisDataset.Tables(0).Rows(intTemp).Item("Show")
                                            thisPerf = thisDataset.Tables(0).Rows(intTemp).Item("Performance")
                                            sTemp = sTemp & "@" & thisDataset.Tables(0).Rows(intTemp).Item("Show") & " " & thisDataset.Tables(0).Rows(intTemp).Item("Performance") & " -- " & thisDataset.Tables(0).Rows(intTemp).Item("Seat") & ", "
                                        End If
                                    Next
                                    thisDataset.Clear()
                                    thisDataset.Dispose()
                                    thisDataset = Nothing

                                    'Write the info into the TEMP REPORT database:
                                    Dim cmdSQL As New OleDb.OleDbCommand
                                    ' Each insert uses theDBClass.glbDBConn after ArchDBConnect
                                    ' has been called with the path of the report copy. OleDb
                                    ' fills the positional ? markers in the order the parameters
                                    ' are added, not by their names.
                                    theDBClass.ArchDBConnect(Application.StartupPath & "\Reports\Report.mdb")
                                    cmdSQL.Connection = theDBClass.glbDBConn
                                    strAddr = "INSERT INTO [Fields] ("
                                    strAddr = strAddr & "[Field1], [Field3], [Field4], [Field10]) VALUES (?, ?, ?, ?)"
                                    cmdSQL.CommandText = strAddr
                                    cmdSQL.Parameters.AddWithValue("@Field1", Cust)
                                    cmdSQL.Parameters.AddWithValue("@Field3", strTemp)
                                    cmdSQL.Parameters.AddWithValue("@Field4", sTemp)
                                    ' Field10 is a year-first, zero-padded timestamp, so text
                                    ' ordering in the final ORDER BY matches time order. CDate
                                    ' raises if the stored Timestamp text cannot be parsed as a
                                    ' date.
                                    cmdSQL.Parameters.AddWithValue("@Field10", Microsoft.VisualBasic.Format(CDate(strCardNumber), "yyyy/MM/dd HH:mm:ss"))
                                    Try
                                        ' A failed insert is ignored. The order is then absent
                                        ' from the printed detail, although its amounts are
                                        ' already in totalNet and totalByCard.
                                        cmdSQL.ExecuteNonQuery()
                                    Catch excError As Exception
                                    End Try
                                End If
                            End If
                        End If
                    End If
                Next

                tempDataSet.Clear()
                tempDataSet.Dispose()
                tempDataSet = Nothing
            End If
        End If


        'MAKE SURE THAT WE DO NOT RUN GC SALES WHEN DOING INTERNET.
        If Not isInternet Then
            '====================
            'GIFT CERT section:
            thisDataset = New DataSet
            ' Gift card sales are SOLD_GC rows in the range, read from GCfinancials. The call
            ' passes 0 as the first argument, as the customer lookups do, while the financials
            ' reads pass 1.
            thisDataset = theDBClass.getDatasetSubset(0, "SELECT distinct [TotalForSale], [CustomerID], [Timestamp], [memo], [CreditCardNumber] FROM [GCfinancials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) and [TransactionType]='SOLD_GC'", "")
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Me.Cursor = Cursors.Default
                ' From this section on, read errors also call CloseGlbDB before returning.
                theDBClass.CloseGlbDB()
                Return
            End If

            If Not thisDataset Is Nothing Then
                If thisDataset.Tables(0).Rows.Count <> 0 Then
                    tempDataSet = thisDataset.Copy
                    For intRecords As Integer = 0 To tempDataSet.Tables(0).Rows.Count - 1
                        'Get the date of the sale:
                        strCardNumber = tempDataSet.Tables(0).Rows(intRecords).Item("TimeStamp")
                        ' Example: TotalForSale "25|25|20" adds 20 to the running gift total, to
                        ' totalNet and, below, to the card slot. The first two fields are only
                        ' displayed.
                        strTemp = tempDataSet.Tables(0).Rows(intRecords).Item("TotalForSale")
                        aryFields = strTemp.Split("|")
                        'Redeemable dollar value:
                        strTemp = Format(aryFields(0), "#,##0.00") & "|"
                        'Retail dollar value:
                        strTemp = strTemp & Format(aryFields(1), "#,##0.00") & "|"
                        'Charged amount (list price):
                        strTemp = strTemp & Format(aryFields(2), "#,##0.00") & "|"
                        ' totGrossGCsales is a running sum across gift card sales, so each row's
                        ' last field shows the cumulative total up to and including that sale.
                        totGrossGCsales += CDec(Val(aryFields(2)))
                        totalByDate += CDec(Val(aryFields(2)))
                        totalThisOrder = Val(aryFields(2))

                        'And the total:
                        strTemp = strTemp & "|" & Format(totGrossGCsales, "#,##0.00")

                        totalNet += totalThisOrder

                        'Get the customer's name...
                        thisCustomer = tempDataSet.Tables(0).Rows(intRecords).Item("CustomerID")
                        ' For a known customer, the amount fields built above are replaced by the
                        ' name and sale time. For a Fast Sale they are kept after the sale time.
                        If (thisCustomer <> -1) And (thisCustomer <> 0) Then
                            thisDataset = New DataSet
                            thisDataset = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & thisCustomer, "")
                            If theDBClass.DBErrorString <> "" Then
                                MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                Me.Cursor = Cursors.Default
                                theDBClass.CloseGlbDB()
                                Return
                            End If

                            If Not thisDataset Is Nothing AndAlso thisDataset.Tables(0).Rows.Count <> 0 Then
                                strTemp = thisDataset.Tables(0).Rows(0).Item("LastName") & ", " & thisDataset.Tables(0).Rows(0).Item("FirstName") & "|" & strCardNumber & "|"
                            Else
                                strTemp = "{Name Not Found}|" & strCardNumber & "|"
                            End If
                            thisDataset.Clear()
                            thisDataset.Dispose()
                            thisDataset = Nothing
                        Else
                            strTemp = "Fast Sale|" & strCardNumber & "|" & strTemp & "|"
                        End If

                        Dim tempCypher As New cypher
                        ' Cust is reused here as the card column. It stays a bare pipe when the
                        ' sale has no card number.
                        Cust = "|"
                        If Not IsDBNull(tempDataSet.Tables(0).Rows(intRecords).Item("CreditCardNumber")) Then
                            If tempDataSet.Tables(0).Rows(intRecords).Item("CreditCardNumber") <> "" Then
                                Cust = tempCypher.DecryptString(tempDataSet.Tables(0).Rows(intRecords).Item("CreditCardNumber"), "CARD_KEY_PLACEHOLDER", "CARD_IV_PLACEHOLDER")
                                'Get card type:
                                For intTemp = 0 To 3
                                    ' The first pass adds the sale to the slot for the card's
                                    ' leading digit. The second pass below repeats the same match
                                    ' only to choose the tag.
                                    If showCreditCardTypes(intTemp) = Val(Cust.Substring(0, 1)) Then
                                        'Tally:
                                        totalByCard(intTemp) += totalThisOrder
                                        Exit For
                                    End If
                                Next
                                ' No match leaves intTemp at 4, the OTHER slot.
                                If intTemp = 4 Then
                                    totalByCard(intTemp) += totalThisOrder
                                End If

                                'Get card type:
                                For intTemp = 0 To 3
                                    If showCreditCardTypes(intTemp) = Val(Cust.Substring(0, 1)) Then
                                        Select Case intTemp
                                            Case 0
                                                cardName = "(V)"
                                            Case 1
                                                cardName = "(D)"
                                            Case 2
                                                cardName = "(M)"
                                            Case 3
                                                cardName = "(A)"
                                        End Select
                                        Exit For
                                    End If
                                Next

                                If intTemp = 4 Then
                                    cardName = "(?)"
                                End If

                                If Not showCreditCard Then
                                    Cust = cardName & "xxxx-xxxx-xxxx-" & Cust.Substring(Cust.Length - 4) & "|"
                                Else
                                    Cust = cardName & Cust & "|"
                                End If

                            End If
                        End If

                        ' Only positive charged amounts get a report line, while totalNet and the
                        ' running total already include every row. Example Field3:
                        ' "(V)xxxx-xxxx-xxxx-1234||$20.00", where the double pipe leaves the Auth
                        ' Code column empty.
                        If Val(totalThisOrder) > 0 Then
                            Cust = Cust & "|" & Format(totalThisOrder, "currency")

                            Dim cmdSQL As New OleDb.OleDbCommand
                            theDBClass.ArchDBConnect(Application.StartupPath & "\Reports\Report.mdb")
                            cmdSQL.Connection = theDBClass.glbDBConn
                            strAddr = "INSERT INTO [Fields] ("
                            ' Field4 is the literal 'Gift Cards:', printed as the italic line
                            ' under the row.
                            strAddr = strAddr & "[Field1], [Field3], [Field4], [Field10]) VALUES (?, ?, 'Gift Cards:', ?)"
                            cmdSQL.CommandText = strAddr
                            cmdSQL.Parameters.AddWithValue("@Field1", strTemp)
                            cmdSQL.Parameters.AddWithValue("@Field3", Cust)
                            cmdSQL.Parameters.AddWithValue("@Field10", Microsoft.VisualBasic.Format(CDate(strCardNumber), "yyyy/MM/dd HH:mm:ss"))
                            Try
                                cmdSQL.ExecuteNonQuery()
                            Catch excError As Exception
                            End Try
                        End If
                    Next
                End If
            End If

            ' Gift card refunds use the same row layout as sales but are limited to REFUND rows
            ' with PurchCategory 56, and the running gift total restarts at zero.
            Dim gcNet As Decimal
            'Refunded GC sales -- 56:
            totGrossGCsales = 0
            thisDataset = New DataSet
            thisDataset = theDBClass.getDatasetSubset(0, "SELECT distinct [TotalForSale], [CustomerID], [Timestamp], [memo], [CreditCardNumber] FROM [GCfinancials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#)  and [TransactionType]='REFUND' and [PurchCategory]=56", "")
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the GC_FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Me.Cursor = Cursors.Default
                ' This error path closes the project database and reconnects to the file named by
                ' thisProject before returning.
                theDBClass.CloseProjectDB()
                theDBClass.ProjectDBConnect(thisProject & ".mdb")
                Return
            End If

            If Not thisDataset Is Nothing Then
                If thisDataset.Tables(0).Rows.Count <> 0 Then
                    tempDataSet = thisDataset.Copy
                    For intRecords As Integer = 0 To tempDataSet.Tables(0).Rows.Count - 1
                        'Get the date of the sale:
                        strCardNumber = tempDataSet.Tables(0).Rows(intRecords).Item("TimeStamp")
                        strTemp = tempDataSet.Tables(0).Rows(intRecords).Item("TotalForSale")
                        aryFields = strTemp.Split("|")
                        'Redeemable dollar value:
                        strTemp = Format(Val(aryFields(0)), "#,##0.00") & "|"
                        'Retail dollar value:
                        strTemp = strTemp & Format(Val(aryFields(1)), "#,##0.00") & "|"
                        'Charged amount (list price):
                        strTemp = strTemp & Format(Val(aryFields(2)), "#,##0.00") & "|"
                        ' totGrossGCsales again accumulates across refund rows, and gcNet collects
                        ' the negated charged amounts.
                        totGrossGCsales += CDec(Val(aryFields(2)))
                        gcNet -= CDec(Val(aryFields(2)))

                        totalThisOrder = Val(aryFields(2))
                        'And the total:
                        strTemp = strTemp & "|" & Format(totGrossGCsales, "#,##0.00")

                        totalNet += totalThisOrder
                        'Get the customer's name...
                        thisCustomer = tempDataSet.Tables(0).Rows(intRecords).Item("CustomerID")

                        If (thisCustomer <> -1) And (thisCustomer <> 0) Then
                            thisDataset = New DataSet
                            thisDataset = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & thisCustomer, "")
                            If theDBClass.DBErrorString <> "" Then
                                MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                Me.Cursor = Cursors.Default
                                theDBClass.CloseGlbDB()
                                Return
                            End If

                            If Not thisDataset Is Nothing AndAlso thisDataset.Tables(0).Rows.Count <> 0 Then
                                strTemp = thisDataset.Tables(0).Rows(0).Item("LastName") & ", " & thisDataset.Tables(0).Rows(0).Item("FirstName") & "|" & strCardNumber & "|"
                            Else
                                strTemp = "{Name Not Found}|" & strCardNumber & "|"
                            End If
                            thisDataset.Clear()
                            thisDataset.Dispose()
                            thisDataset = Nothing
                        Else
                            strTemp = "Fast Sale|" & strCardNumber & "|" & strTemp & "|"
                        End If

                        Dim tempCypher As New cypher
                        Cust = "|"
                        If Not IsDBNull(tempDataSet.Tables(0).Rows(intRecords).Item("CreditCardNumber")) Then
                            If tempDataSet.Tables(0).Rows(intRecords).Item("CreditCardNumber") <> "" Then
                                ' Here the decrypted number gets only a trailing pipe, with no tag
                                ' or masking. The card slot for its leading digit is reduced by
                                ' the refund amount.
                                Cust = tempCypher.DecryptString(tempDataSet.Tables(0).Rows(intRecords).Item("CreditCardNumber"), "CARD_KEY_PLACEHOLDER", "CARD_IV_PLACEHOLDER") & "|"
                                'Get card type:
                                For intTemp = 0 To 3
                                    If showCreditCardTypes(intTemp) = Val(Cust.Substring(0, 1)) Then
                                        'Tally:
                                        totalByCard(intTemp) -= totalThisOrder
                                        Exit For
                                    End If
                                Next
                                If intTemp = 4 Then
                                    totalByCard(intTemp) -= totalThisOrder
                                End If
                            End If
                        End If

                        'Write the info into the TEMP REPORT database:
                        If Val(totalThisOrder) > 0 Then
                            ' The negated amount, in the current culture's currency format,
                            ' follows two more pipes after the card column.
                            Cust = Cust & "||" & Format(-totalThisOrder, "currency")

                            Dim cmdSQL As New OleDb.OleDbCommand
                            theDBClass.ArchDBConnect(Application.StartupPath & "\Reports\Report.mdb")
                            cmdSQL.Connection = theDBClass.glbDBConn
                            strAddr = "INSERT INTO [Fields] ("
                            strAddr = strAddr & "[Field1], [Field3], [Field4], [Field10]) VALUES (?, ?, 'Gift Cards:', ?)"
                            cmdSQL.CommandText = strAddr
                            cmdSQL.Parameters.AddWithValue("@Field1", strTemp)
                            cmdSQL.Parameters.AddWithValue("@Field3", Cust)
                            cmdSQL.Parameters.AddWithValue("@Field10", Microsoft.VisualBasic.Format(CDate(strCardNumber), "yyyy/MM/dd HH:mm:ss"))
                            Try
                                cmdSQL.ExecuteNonQuery()
                            Catch excError As Exception
                            End Try
                        End If
                    Next
                End If
            End If

            'Merchandise:
            thisDataset = New DataSet
            ' Merchandise lines are MERCH rows in the range with a non-zero TotalForSale. Each row
            ' becomes its own line with no deduplication, and no copy is made because no nested
            ' query reuses thisDataset inside this loop.
            thisDataset = theDBClass.getDatasetSubset(1, "SELECT [Memo], [TotalForSale], [Timestamp], [CreditCardNumber], [PNRef] FROM [financials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#)  and [TransactionType]='MERCH' and [TotalForSale]<>'0|0|0'", "")
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the MERCHANDISE SALES: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Me.Cursor = Cursors.Default
                theDBClass.CloseGlbDB()
                Return
            End If

            If Not thisDataset Is Nothing Then
                If thisDataset.Tables(0).Rows.Count <> 0 Then
                    For intRecords As Integer = 0 To thisDataset.Tables(0).Rows.Count - 1
                        strCardNumber = thisDataset.Tables(0).Rows(intRecords).Item("TimeStamp")
                        strTemp = thisDataset.Tables(0).Rows(intRecords).Item("TotalForSale")
                        ' totGrossGCsales is reset for each row and becomes the sum of all three
                        ' TotalForSale fields. That sum is the amount shown and added to totalNet,
                        ' while totalThisOrder (field three alone) feeds the card tally. Example:
                        ' "5|3|10" shows 18 and tallies 10.
                        totGrossGCsales = 0
                        aryFields = strTemp.Split("|")
                        'Charged amount (list price):
                        If Val(aryFields(2)) = 0 Then
                            ' A zero charged amount jumps to the label just before Next, skipping
                            ' the row entirely.
                            GoTo MakeSkateAnother
                        Else
                            totGrossGCsales += CDec(Val(aryFields(0)))
                            totGrossGCsales += CDec(Val(aryFields(1)))
                            totGrossGCsales += CDec(Val(aryFields(2)))
                            totalNet += totGrossGCsales
                            totalThisOrder = Val(aryFields(2))
                        End If
                        ' The memo is read as a name, the word purchased, then the items. The text
                        ' before the word, minus the character just before it, becomes the name
                        ' column. Without the word, the whole memo is used.
                        If thisDataset.Tables(0).Rows(intRecords).Item("Memo").ToString.IndexOf("purchased") = -1 Then
                            Cust = thisDataset.Tables(0).Rows(intRecords).Item("Memo")
                        Else
                            Cust = thisDataset.Tables(0).Rows(intRecords).Item("Memo").ToString.Substring(0, thisDataset.Tables(0).Rows(intRecords).Item("Memo").ToString.IndexOf("purchased") - 1)
                        End If

                        strTemp = Cust & "|" & thisDataset.Tables(0).Rows(intRecords).Item("Timestamp") & "|"
                        'Write the info into the TEMP REPORT database:
                        sTemp = "Merchandise..." & thisDataset.Tables(0).Rows(intRecords).Item("Memo").ToString.Substring(thisDataset.Tables(0).Rows(intRecords).Item("Memo").ToString.IndexOf("purchased") + 9) & "   :"
                        Dim tempCypher As New cypher
                        Cust = "|"
                        If Not IsDBNull(thisDataset.Tables(0).Rows(intRecords).Item("CreditCardNumber")) Then
                            If thisDataset.Tables(0).Rows(intRecords).Item("CreditCardNumber") <> "" Then
                                Cust = tempCypher.DecryptString(thisDataset.Tables(0).Rows(intRecords).Item("CreditCardNumber"), "CARD_KEY_PLACEHOLDER", "CARD_IV_PLACEHOLDER")
                                'Get card type:
                                For intTemp = 0 To 3
                                    If showCreditCardTypes(intTemp) = Val(Cust.Substring(0, 1)) Then
                                        'Tally:
                                        totalByCard(intTemp) += totalThisOrder
                                        Exit For
                                    End If
                                Next
                                If intTemp = 4 Then
                                    totalByCard(intTemp) += totalThisOrder
                                End If
                            End If
                        End If

                        'Get card type:
                        For intTemp = 0 To 3
                            ' This tag lookup sits outside the card-number checks, so it reads
                            ' whatever Cust holds at this point.
                            If showCreditCardTypes(intTemp) = Val(Cust.Substring(0, 1)) Then
                                Select Case intTemp
                                    Case 0
                                        cardName = "(V)"
                                    Case 1
                                        cardName = "(D)"
                                    Case 2
                                        cardName = "(M)"
                                    Case 3
                                        cardName = "(A)"
                                End Select
                                Exit For
                            End If
                        Next

                        If intTemp = 4 Then
                            cardName = "(?)"
                        End If

                        If Not showCreditCard Then
                            Cust = cardName & "xxxx-xxxx-xxxx-" & Cust.Substring(Cust.Length - 4) & "|"
                        Else
                            Cust = cardName & Cust & "|"
                        End If
                        ' Field3 holds the tag and card, then PNRef, then the three-field sum as
                        ' currency.
                        Cust = Cust & thisDataset.Tables(0).Rows(intRecords).Item("PNRef") & "|"
                        Cust &= Format(totGrossGCsales, "currency")
                        Dim cmdSQL As New OleDb.OleDbCommand
                        theDBClass.ArchDBConnect(Application.StartupPath & "\Reports\Report.mdb")
                        cmdSQL.Connection = theDBClass.glbDBConn
                        strAddr = "INSERT INTO [Fields] ("
                        strAddr = strAddr & "[Field1], [Field3], [Field4], [Field10]) VALUES (?, ?, ?, ?)"
                        cmdSQL.CommandText = strAddr
                        cmdSQL.Parameters.AddWithValue("@Field1", strTemp)
                        cmdSQL.Parameters.AddWithValue("@Field3", Cust)
                        cmdSQL.Parameters.AddWithValue("@Field4", sTemp)
                        cmdSQL.Parameters.AddWithValue("@Field10", Microsoft.VisualBasic.Format(CDate(strCardNumber), "yyyy/MM/dd HH:mm:ss"))
                        Try
                            cmdSQL.ExecuteNonQuery()

                        Catch excError As Exception
                        End Try
' Target of the zero-amount skip; the For loop advances from here.
MakeSkateAnother:
                    Next

                    thisDataset.Clear()
                    thisDataset.Dispose()
                    thisDataset = Nothing
                End If

            End If

            'REFUNDs And negative credits
            thisDataset = New DataSet
            ' Refund and credit lines are REFUND or CREDIT rows from financials with a non-zero
            ' TotalForSale and a card number.
            thisDataset = theDBClass.getDatasetSubset(1, "SELECT [Seat], [show], [Performance], [Memo], [CustomerID], [AmountThisSeat], [TotalForSale], [TransactionType], [CreditCardNumber], [PNRef] FROM [financials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#)  and ([TransactionType]='REFUND' or [TransactionType]='CREDIT') and [TotalForSale]<>'0|0|0' and [CreditCardNumber]<>''", "")
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the REFUNDS: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Me.Cursor = Cursors.Default
                theDBClass.CloseGlbDB()
                Return
            End If

            If Not thisDataset Is Nothing Then
                If thisDataset.Tables(0).Rows.Count <> 0 Then
                    tempDataSet = thisDataset.Copy
                    For intRecords As Integer = 0 To tempDataSet.Tables(0).Rows.Count - 1
                        'Makes sure that any multi-seat (multiple refunds or sold & refunded) are
                        'only reported once.
                        thisDataset = New DataSet
                        ' The line's date is the Timestamp of the first REFUND or CREDIT row with
                        ' the same TotalForSale and Memo, so every seat of one refund shows the
                        ' same date.
                        thisDataset = theDBClass.getDatasetSubset(1, "SELECT [Timestamp] FROM [Financials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) and ([TransactionType]='REFUND' or [TransactionType]='CREDIT') and [TotalForSale]='" & tempDataSet.Tables(0).Rows(intRecords).Item("TotalForSale").ToString.Replace("'", "''") & "' and [Memo]='" & tempDataSet.Tables(0).Rows(intRecords).Item("Memo").ToString.Replace("'", "''") & "'", "")
                        If theDBClass.DBErrorString <> "" Then
                            MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                            Me.Cursor = Cursors.Default
                            theDBClass.CloseGlbDB()
                            Return
                        End If

                        If Not thisDataset Is Nothing Then
                            If thisDataset.Tables(0).Rows.Count <> 0 Then
                                strCardNumber = thisDataset.Tables(0).Rows(0).Item("TimeStamp")
                                thisDataset.Clear()
                                thisDataset.Dispose()
                                thisDataset = Nothing
                            End If
                        End If

                        aryFields = tempDataSet.Tables(0).Rows(intRecords).Item("TotalForSale").ToString.Split("|")
                        ' A zero charged amount in TotalForSale, or a zero AmountThisSeat below,
                        ' skips the row via the label before Next.
                        If Val(aryFields(2)) = 0 Then
                            GoTo MakeSkateAnotherSkate
                        End If
                        'Charged amount (list price):
                        strTemp = Format(tempDataSet.Tables(0).Rows(intRecords).Item("AmountThisSeat"), "(#,##0.00)")

                        If Val(tempDataSet.Tables(0).Rows(intRecords).Item("AmountThisSeat")) = 0 Then GoTo MakeSkateAnotherSkate
                        ' Refunds use the per-seat AmountThisSeat rather than TotalForSale and
                        ' subtract it from totalNet.
                        totalNet -= CDec(tempDataSet.Tables(0).Rows(intRecords).Item("AmountThisSeat"))

                        'Get the customer's name...
                        If Not (tempDataSet.Tables(0).Rows(intRecords).Item("CustomerID") = 0) And Not (tempDataSet.Tables(0).Rows(intRecords).Item("CustomerID") = -1) Then
                            thisDataset = New DataSet
                            thisDataset = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & tempDataSet.Tables(0).Rows(intRecords).Item("CustomerID"), "")
                            If theDBClass.DBErrorString <> "" Then
                                MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                Me.Cursor = Cursors.Default
                                theDBClass.CloseGlbDB()
                                Return
                            End If

                            If Not thisDataset Is Nothing AndAlso thisDataset.Tables(0).Rows.Count <> 0 Then
                                Cust = thisDataset.Tables(0).Rows(0).Item("LastName") & ", " & thisDataset.Tables(0).Rows(0).Item("FirstName") & "|"
                                thisDataset.Clear()
                                thisDataset.Dispose()
                                thisDataset = Nothing
                            Else
                                Cust = "{Name Not Found}|"
                            End If
                        Else
                            ' CustomerID 0 or -1 shows as Fast Sale, as in the other sections.
                            Cust = "Fast Sale|"
                        End If

                        ' strTemp becomes the name and refund date, replacing the formatted amount
                        ' computed above.
                        strTemp = Cust & strCardNumber & "|"

                        Dim tempCypher As New cypher
                        Cust = "|"
                        If Not IsDBNull(tempDataSet.Tables(0).Rows(intRecords).Item("CreditCardNumber")) Then
                            If tempDataSet.Tables(0).Rows(intRecords).Item("CreditCardNumber") <> "" Then
                                Cust = tempCypher.DecryptString(tempDataSet.Tables(0).Rows(intRecords).Item("CreditCardNumber"), "CARD_KEY_PLACEHOLDER", "CARD_IV_PLACEHOLDER")
                                'Get card type:
                                For intTemp = 0 To 3
                                    If showCreditCardTypes(intTemp) = Val(Cust.Substring(0, 1)) Then
                                        'Tally:
                                        totalByCard(intTemp) += Val(tempDataSet.Tables(0).Rows(intRecords).Item("AmountThisSeat"))
                                        Exit For
                                    End If
                                Next
                                If intTemp = 4 Then
                                    totalByCard(intTemp) += Val(tempDataSet.Tables(0).Rows(intRecords).Item("AmountThisSeat"))
                                End If
                            End If
                        End If

                        'Get card type:
                        For intTemp = 0 To 3
                            If showCreditCardTypes(intTemp) = Val(Cust.Substring(0, 1)) Then
                                Select Case intTemp
                                    Case 0
                                        cardName = "(V)"
                                    Case 1
                                        cardName = "(D)"
                                    Case 2
                                        cardName = "(M)"
                                    Case 3
                                        cardName = "(A)"
                                End Select
                                Exit For
                            End If
                        Next

                        If intTemp = 4 Then
                            cardName = "(?)"
                        End If

                        If Not showCreditCard Then
                            Cust = cardName & "xxxx-xxxx-xxxx-" & Cust.Substring(Cust.Length - 4) & "|"
                        Else
                            Cust = cardName & Cust & "|"
                        End If

                        ' Field3 ends with the seat amount in parentheses, written through Val, so
                        ' no currency sign or thousands separator appears; for example, 12.5
                        ' becomes "(12.5)".
                        Cust = Cust & tempDataSet.Tables(0).Rows(intRecords).Item("PNRef") & "|(" & Val(tempDataSet.Tables(0).Rows(intRecords).Item("AmountThisSeat")) & ")"

                        thisDataset = New DataSet
                        ' REFUND rows look up matching rows for this exact seat, while CREDIT rows
                        ' match on TotalForSale and Memo only. Only the first returned row's
                        ' TransactionType is read, to choose the Field4 text.
                        If tempDataSet.Tables(0).Rows(intRecords).Item("TransactionType") = "REFUND" Then
                            'Get all seats in this multi-seat (multiple refunds or sold & refunded) refund:
                            thisDataset = theDBClass.getDatasetSubset(1, "SELECT distinct [Seat], [TransactionType], [CreditCardNumber], [PNRef] FROM [financials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#)  and [TransactionType]='REFUND' and [TotalForSale]='" & tempDataSet.Tables(0).Rows(intRecords).Item("TotalForSale").ToString.Replace("'", "''") & "' and [Memo]='" & tempDataSet.Tables(0).Rows(intRecords).Item("Memo").ToString.Replace("'", "''") & "' and [Seat]='" & tempDataSet.Tables(0).Rows(intRecords).Item("Seat").ToString.Replace("'", "''") & "'", "")
                            If theDBClass.DBErrorString <> "" Then
                                MsgBox("There was an error retrieving the FINANCIALS: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                Me.Cursor = Cursors.Default
                                theDBClass.CloseGlbDB()
                                Return
                            End If
                        Else
                            'Get all seats in this multi-seat credit:
                            thisDataset = theDBClass.getDatasetSubset(1, "SELECT distinct [TransactionType], [CreditCardNumber], [PNRef] FROM [financials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#)  and [TransactionType]='CREDIT' and [TotalForSale]='" & tempDataSet.Tables(0).Rows(intRecords).Item("TotalForSale").ToString.Replace("'", "''") & "' and [Memo]='" & tempDataSet.Tables(0).Rows(intRecords).Item("Memo").ToString.Replace("'", "''") & "'", "")
                            If theDBClass.DBErrorString <> "" Then
                                MsgBox("There was an error retrieving the FINANCIALS: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                Me.Cursor = Cursors.Default
                                theDBClass.CloseGlbDB()
                                Return
                            End If
                        End If

                        ' If the lookup returns no row, sTemp keeps the text from the previous
                        ' line.
                        If Not thisDataset Is Nothing Then
                            If thisDataset.Tables(0).Rows.Count <> 0 Then
                                If thisDataset.Tables(0).Rows(0).Item("TransactionType") = "CREDIT" Then
                                    sTemp = "CREDIT..."
                                Else
                                    ' Performance is expected to hold a date from its fifth
                                    ' character on. It is formatted as weekday, month, day and
                                    ' 12-hour time, and CDate raises if that text is not a date.
                                    sTemp = "Refund for: " & tempDataSet.Tables(0).Rows(intRecords).Item("Show") & " - " & Microsoft.VisualBasic.Format(CDate(tempDataSet.Tables(0).Rows(intRecords).Item("Performance").ToString.Substring(4)), "ddd MMM, dd hhmm tt") & " - " & tempDataSet.Tables(0).Rows(intRecords).Item("Seat") & ", "
                                End If
                                thisDataset.Clear()
                                thisDataset.Dispose()
                                thisDataset = Nothing
                            End If
                        End If

                        Dim cmdSQL As New OleDb.OleDbCommand
                        theDBClass.ArchDBConnect(Application.StartupPath & "\Reports\Report.mdb")
                        cmdSQL.Connection = theDBClass.glbDBConn
                        strAddr = "INSERT INTO [Fields] ("
                        strAddr = strAddr & "[Field1], [Field3], [Field4], [Field10]) VALUES (?, ?, ?, ?)"
                        cmdSQL.CommandText = strAddr
                        cmdSQL.Parameters.AddWithValue("@Field1", strTemp)
                        cmdSQL.Parameters.AddWithValue("@Field3", Cust)
                        cmdSQL.Parameters.AddWithValue("@Field4", sTemp)
                        ' Same year-first sort key as the other sections; CType to Date converts
                        ' the text the same way CDate does.
                        cmdSQL.Parameters.AddWithValue("@Field10", Microsoft.VisualBasic.Format(CType(strCardNumber, Date), "yyyy/MM/dd HH:mm:ss"))
                        Try
                            cmdSQL.ExecuteNonQuery()
                        Catch excError As Exception
                        End Try
' Target of both zero-amount skips in the refund loop.
MakeSkateAnotherSkate:
                    Next
                    tempDataSet.Clear()
                    tempDataSet.Dispose()
                    tempDataSet = Nothing
                End If
            End If
            '=======================================================================
            'End Refunds and negative credits.
        End If

        AxViewPro1.FontBold = False
        AxViewPro1.FontItalic = False
        AxViewPro1.FontSize = 8
        ' Both CloseGlbDB calls happen before the report file is read through getRPTDataset.
        theDBClass.CloseGlbDB()

        'Now go execute that temp database:
        thisDataset = New DataSet
        theDBClass.CloseGlbDB()
        ' Rows come back sorted by Field10, the year-first sale time, and then by Field1, so lines
        ' from all sections are interleaved in time order.
        thisDataset = theDBClass.getRPTDataset("\Reports\Report.mdb", "SELECT * FROM [Fields] ORDER BY [Field10], [Field1] ")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the REPORTs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Me.Cursor = Cursors.Default
            theDBClass.CloseGlbDB()
            Try
                theDBClass.CloseRPTDB()
            Catch excError As Exception
            End Try
            Return
        End If

        If Not thisDataset Is Nothing Then
            If thisDataset.Tables(0).Rows.Count <> 0 Then
                For intRecords As Integer = 0 To thisDataset.Tables(0).Rows.Count - 1
                    ' Field1 and Field3 joined form one pipe-separated table row. Field1 ends with
                    ' a pipe, so the two parts fill consecutive columns of the current
                    ' TableFormat.
                    strTemp = thisDataset.Tables(0).Rows(intRecords).Item("Field1")
                    strTemp = strTemp & thisDataset.Tables(0).Rows(intRecords).Item("Field3")

                    AxViewPro1.FontBold = False
                    AxViewPro1.FontItalic = False
                    AxViewPro1.CurrentX = 1000
                    AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.vpAlignCenter
                    AxViewPro1.Table = strTemp
                    AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250

                    AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.vpAlignLeft
                    AxViewPro1.CurrentX = 1000
                    strTemp = thisDataset.Tables(0).Rows(intRecords).Item("Field4")
                    ' Field4 splits on @ into one italic line per show group for tickets, or a
                    ' single line for gift cards, merchandise and refunds.
                    aryFields = strTemp.Split("@")
                    For intTemp = 0 To UBound(aryFields)
                        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.vpAlignLeft
                        AxViewPro1.CurrentX = 1000
                        AxViewPro1.FontSize = 8
                        AxViewPro1.FontBold = False
                        AxViewPro1.FontItalic = True
                        AxViewPro1.Table = aryFields(intTemp)
                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 200
                        ' After each detail line, passing Y 9360 starts a new page. The title and
                        ' column header are reprinted at size 8, and the scroll bar gains a page.
                        If AxViewPro1.CurrentY > 9360 Then
                            AxViewPro1.NewPage()
                            If isInternet Then
                                TopOfPage("Internet Sales Report")
                            Else
                                TopOfPage("Credit Card Receipts Report")
                            End If
                            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

                            AxViewPro1.FontSize = 8
                            AxViewPro1.FontBold = True
                            AxViewPro1.FontItalic = False
                            AxViewPro1.CurrentX = 1000
                            AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.vpAlignCenter
                            If isInternet Then
                                AxViewPro1.TableFormat = "2800|2500|2000|2000|2500|750"
                                AxViewPro1.Table = "Last, First name|Sale Date|Card number|Auth Code|Amount|Ship"
                            Else
                                AxViewPro1.TableFormat = "2800|2500|2000|2000|2000"
                                AxViewPro1.Table = "Last, First name|Sale Date|Card number|Auth Code|Amount"
                            End If
                            AxViewPro1.FontBold = False
                            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
                            AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.vpAlignCenter
                            PScroll.Maximum = PScroll.Maximum + 1
                            PScroll.Visible = True
                            PageLbl.Visible = True
                        End If

                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250
                    Next
                Next
                thisDataset.Clear()
                thisDataset.Dispose()
                thisDataset = Nothing
            End If
        End If
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250
        AxViewPro1.FontBold = True
        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.vpAlignCenter
        ' The four leading pipes place the total in the fifth column, under Amount.
        AxViewPro1.Table = "||||TOTAL: " & Format(totalNet, "currency")

        AxViewPro1.CurrentX = 500
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
        ' A separate threshold of 8640 is checked before the card summary, and the summary moves
        ' to a new page with a fresh title when it is exceeded.
        If AxViewPro1.CurrentY > 8640 Then
            AxViewPro1.NewPage()
            PScroll.Maximum = PScroll.Maximum + 1
            PScroll.Visible = True
            PageLbl.Visible = True
            If isInternet Then
                TopOfPage("Internet Sales Report")
            Else
                TopOfPage("Credit Card Receipts Report")
            End If
            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

            AxViewPro1.FontSize = 10
            AxViewPro1.FontBold = False
            AxViewPro1.FontItalic = False
        End If

        AxViewPro1.TableFormat = "1500|1000"
        ' Slots 0 and 2 print as one line. Slot 4 holds amounts whose card's first digit matched
        ' none of the four listed types.
        AxViewPro1.Table = "VISA/MASTERCARD: |" & Format(totalByCard(0) + totalByCard(2), "currency")
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 175
        AxViewPro1.Table = "DISCOVER: |" & Format(totalByCard(1), "currency")
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 175
        AxViewPro1.Table = "AMEX: |" & Format(totalByCard(3), "currency")
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 175
        AxViewPro1.Table = "OTHER: |" & Format(totalByCard(4), "currency")

        ' EndDoc must come before PageNumbering and ShowPage. Closing the report database is then
        ' attempted, and any failure is ignored.
        AxViewPro1.EndDoc()
        PageNumbering()
        Try
            theDBClass.CloseRPTDB()
        Catch excError As Exception
        End Try
        ' The preview opens on page 1, and the label shows the page count kept in PScroll.Maximum.
        AxViewPro1.ShowPage(1)
        AxViewPro1.Action = VIEWPR32Lib.enumAction.vpPreview
        PageLbl.Text = "Page 1 of " & CType(PScroll.Maximum, String)
    End Sub

End Class
