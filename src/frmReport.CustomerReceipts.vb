' Builds and prints a Customer Receipts report for the sales between gStartDate and gEndDate. It
' first clears the [Fields] table in a fresh copy of the report database. Four passes, over ticket
' sales, merchandise, refunds and credits, and gift-card sales, each write one row per receipt
' into [Fields] and add to running tender totals. Those rows are then read back in timestamp order
' and drawn as table lines in the AxViewPro1 document, with the page header repeated on overflow.
' A totals block and a breakdown by card type close the report before it is printed.
Option Strict Off
Option Explicit On

Imports System.IO
Imports VIEWPR32Lib

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs everything in one pass. Every query error shows a message, closes the global connection
    ''' and exits before EndDoc, so the document is left unfinished and nothing is printed.
    ''' </summary>
    Sub doCRreport()
        ' tDS holds each query result in turn and is replaced many times. tempDS2 holds a copy of
        ' the outer result set so that tDS can be reused for lookups inside the loops.
        Dim tDS As DataSet, tempDS2 As DataSet
        Dim tempStr As String = ""
        Dim tempStr2 As String = ""
        Dim pType As Integer
        Dim i As Integer
        ' Both arrays run from 0 to 4. Slots 0-3 line up with the card-type digits set below, and
        ' ccAMTs(4) collects cards whose first digit matches none of them. ccTypes(4) stays 0 and
        ' is never compared, because the matching loops run j from 0 to 3.
        Dim ccAMTs(4) As Decimal, ccTypes(4) As Integer
        Dim showName As String, seatName As String = "", tempLine As String = ""
        Dim rptCmd As OleDb.OleDbCommand
        Dim insertSQL As String, trDate As String = ""
        ' Receives the "@"-separated pieces of a detail line when the stored rows are printed.
        Dim tempArray() As String
        Dim j As Integer
        Dim CustomerID As Long
        Dim tmpAmt As Decimal
        ' CCAMT is the credit part of the current receipt and feeds the per-card buckets. GCAMT is
        ' the gift-card redemption found for a ticket sale. totAMT is the grand total across all
        ' receipts.
        Dim CCAMT As Decimal, GCAMT As Decimal, totAMT As Decimal
        ' Report-wide totals for the Cash, Check, Credit and GiftCard columns. Refunds and credits
        ' subtract from them.
        Dim AmtRec As Decimal, ChkRec As Decimal, CCRec As Decimal, GiftCardRec As Decimal
        ' Sum of [AcrossTheSale] over SALEWIDE rows. It is printed on its own and never added to
        ' totAMT.
        Dim SWFTOT As Decimal
        Dim tMerch As Decimal
        Dim wcEvent As String

        ' first digit of the card number: 4 = VISA, 6 = DISCOVER, 5 = MASTERCARD, 3 = AMEX, anything else = OTHER
        ccTypes(0) = 4
        ccTypes(1) = 6
        ccTypes(2) = 5
        ccTypes(3) = 3

        ' The page scroller starts at one page. Every NewPage below raises Maximum by one, so at
        ' the end it equals the page count.
        PScroll.Minimum = 1
        PScroll.Maximum = 1

        Me.AxViewPro1.StartDoc()
        Me.AxViewPro1.Orientation = enumOrientation.PROORIENT_PORTRAIT
        ' TopOfPage draws the page heading and leaves CurrentY below it. The column header is then
        ' placed 350 units lower.
        TopOfPage("Customer Receipts Report")

        Me.AxViewPro1.CurrentY = Me.AxViewPro1.CurrentY + 350
        Me.AxViewPro1.FontSize = 10
        Me.AxViewPro1.FontBold = True
        Me.AxViewPro1.FontItalic = False
        Me.AxViewPro1.CurrentX = 800
        Me.AxViewPro1.ObjectAlign = enumObjectAlign.PROALIGN_NONE
        ' Seven column widths, one for each header field below and one for each pipe-separated
        ' field in the receipt rows built later.
        Me.AxViewPro1.TableFormat = "2800|2800|1500|1500|1500|1500|1800"


        Me.AxViewPro1.Table = "Last, First name|Sale Date|Cash|Check|Credit|GiftCard|Total"
        Me.AxViewPro1.FontBold = False
        Me.AxViewPro1.CurrentY = Me.AxViewPro1.CurrentY + 350
        ' The totals must start at zero because every pass below only adds to them or subtracts
        ' from them.
        AmtRec = 0
        CCRec = 0
        ChkRec = 0
        totAMT = 0
        GiftCardRec = 0
        SWFTOT = 0
        ' Delete and copy failures are ignored. Copy overwrites the target, so a stale Report.mdb
        ' that could not be deleted is still replaced when the template copy succeeds.
        Try
            IO.File.Delete(Application.StartupPath & "\Reports\Report.mdb")
        Catch ex As Exception

        End Try
        Try
            IO.File.Copy(driveMap & "\MT_DBases\MT_Report.mdb", Application.StartupPath & "\Reports\Report.mdb", True)
        Catch ex As Exception

        End Try
        rptCmd = New OleDb.OleDbCommand

        ' Opens the report copy as the global connection. rptCmd uses that connection for the
        ' DELETE and for every INSERT until CloseGlbDB is called before the read-back.
        theDBClass.ArchDBConnect(Application.StartupPath & "\Reports\Report.mdb")
        rptCmd.Connection = theDBClass.glbDBConn
        ' Empties [Fields] so that only rows from this run are printed. An error here is
        ' swallowed.
        rptCmd.CommandText = "DELETE FROM [Fields]"
        Try
            rptCmd.ExecuteNonQuery()
        Catch ex As Exception

        End Try

        insertSQL = "INSERT INTO [Fields] ("
        tDS = New DataSet
        ' JetDate formats the dates for the #...# literals, and both bounds are inclusive.
        tDS = theDBClass.getDatasetSubset(1, "SELECT [AcrossTheSale] FROM [financials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) and ([TransactionType] = 'SALEWIDE')", "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the FINANCIALs(SALEWIDE): " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Me.Cursor = Cursors.Default
            theDBClass.CloseGlbDB()
            Exit Sub
        End If

        ' An empty result leaves SWFTOT at 0 and the report still prints "Sale-Wide Fee Total" as
        ' zero currency.
        If tDS IsNot Nothing Then
            If tDS.Tables(0).Rows.Count <> 0 Then
                For i = 0 To tDS.Tables(0).Rows.Count - 1
                    SWFTOT += tDS.Tables(0).Rows(i)("AcrossTheSale")
                Next
                tDS.Clear()
                tDS.Dispose()
                tDS = Nothing
            End If
        End If

        tDS = New DataSet
        tempDS2 = New DataSet
        ' DISTINCT on Internet, Memo, TotalForSale and CustomerID collapses the several seat rows
        ' of one sale into one receipt. SOLD_EXCHG and SOLD/EXCHG2 rows are left out of this pass.
        tDS = theDBClass.getDatasetSubset(1, "SELECT distinct [Internet], [Memo], [TotalForSale], [CustomerID] FROM [financials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#)  and ([TransactionType] LIKE 'SOLD%' and [TransactionType]<>'SOLD/EXCHG2' and [TransactionType]<>'SOLD_EXCHG')", "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Me.Cursor = Cursors.Default
            theDBClass.CloseGlbDB()
            Exit Sub
        End If

        If tDS IsNot Nothing Then
            If tDS.Tables(0).Rows.Count <> 0 Then
                ' The outer rows are copied into tempDS2 because tDS is reassigned to each lookup
                ' inside the loop.
                tempDS2 = tDS.Copy
                For i = 0 To tempDS2.Tables(0).Rows.Count - 1
                    tmpAmt = 0
                    GCAMT = 0
                    tDS = New DataSet
                    ' Finds the first matching non-SALEWIDE row for this receipt by its exact
                    ' TotalForSale and Memo strings, to get the timestamp and check number. Single
                    ' quotes are doubled so the values fit inside the SQL literals.
                    tDS = theDBClass.getDatasetSubset(1, "SELECT [Timestamp], [PurchCategory], [CheckNumber] FROM [Financials] WHERE [TransactionType]<>'SALEWIDE' and ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#)  and [TotalForSale]='" & tempDS2.Tables(0).Rows(i)("TotalForSale").ToString.Replace("'", "''") & "' and [Memo]='" & tempDS2.Tables(0).Rows(i)("Memo").ToString.Replace("'", "''") & "'", "")
                    If theDBClass.DBErrorString <> "" Then
                        MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        Me.Cursor = Cursors.Default
                        theDBClass.CloseGlbDB()
                        Exit Sub
                    End If
                    ' If the lookup finds no row, the whole receipt is skipped: nothing is written
                    ' to [Fields] and nothing is added to the totals.
                    If tDS IsNot Nothing Then
                        If tDS.Tables(0).Rows.Count <> 0 Then
                            ' Only the first matching row supplies the date and check number, even
                            ' when several rows match.
                            trDate = CStr(tDS.Tables(0).Rows(0)("TimeStamp"))
                            pType = tDS.Tables(0).Rows(0)("PurchCategory")
                            If tDS.Tables(0).Rows(0)("CheckNumber") IsNot System.DBNull.Value Then
                                glbCheckNumber = CStr(tDS.Tables(0).Rows(0)("CheckNumber"))
                            Else
                                glbCheckNumber = ""
                            End If
                            tDS.Clear()
                            tDS.Dispose()
                            tDS = Nothing
                            Dim strArr() As String
                            ' TotalForSale is read as "cash|check|credit". For example, "10|0|20"
                            ' gives a cash cell of 10, a check cell of 0, a credit cell of 20 and
                            ' tmpAmt = 30.
                            strArr = tempDS2.Tables(0).Rows(i)("TotalForSale").ToString.Split("|")
                            tempStr = Format(strArr(0), "currency") & "|"
                            tmpAmt += Val(strArr(0))
                            AmtRec += Val(strArr(0))
                            ' When a check number exists, it is appended to the check cell in
                            ' braces before the column separator.
                            tempStr = tempStr & Format(strArr(1), "currency") & IIf(glbCheckNumber <> "", "{" & glbCheckNumber & "}|", "|")
                            tmpAmt += Val(strArr(1))
                            ChkRec += Val(strArr(1))
                            tempStr = tempStr & Format(strArr(2), "currency") & "|"
                            tmpAmt += Val(strArr(2))
                            CCRec += Val(strArr(2))
                            ' CCAMT is replaced rather than added to. It holds only this receipt's
                            ' credit amount for the card-type bucket below.
                            CCAMT = Val(strArr(2))
                            tDS = New DataSet
                            ' Gift-card redemptions are matched by customer and Memo in
                            ' GCFinancials, not taken from TotalForSale.
                            tDS = theDBClass.getDatasetSubset(0, "SELECT [AmountThisSeat], [GiftCardID] FROM [GCFinancials] WHERE [TransactionType]='REDEEM_GC' and [CustomerID]=" & tempDS2.Tables(0).Rows(i)("CustomerID") & " and [Memo]='" & tempDS2.Tables(0).Rows(i)("Memo").ToString.Replace("'", "''") & "' and ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#)", "")
                            If theDBClass.DBErrorString <> "" Then
                                MsgBox("There was an error retrieving the GC_FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                Me.Cursor = Cursors.Default
                                theDBClass.CloseGlbDB()
                                Exit Sub
                            End If
                            If tDS IsNot Nothing Then
                                If tDS.Tables(0).Rows.Count <> 0 Then
                                    For j = 0 To tDS.Tables(0).Rows.Count - 1
                                        If IM_PELRADOR = True Then 'special case: redeemable gift cards (an "R" in the card ID) are not counted here
                                            ' With IM_PELRADOR set, a redemption whose GiftCardID
                                            ' contains "R" in any letter case adds nothing to
                                            ' GCAMT.
                                            If tDS.Tables(0).Rows(j)("GiftCardID").ToString.ToUpper().IndexOf("R") = -1 Then
                                                GCAMT += tDS.Tables(0).Rows(j)("AmountThisSeat")
                                            End If
                                        Else
                                            GCAMT += tDS.Tables(0).Rows(j)("AmountThisSeat")
                                        End If
                                    Next
                                    tDS.Clear()
                                    tDS.Dispose()
                                    tDS = Nothing
                                End If
                            End If
                            ' GCAMT goes into the GiftCard cell and into GiftCardRec but not into
                            ' tmpAmt. With "10|0|20" and 15 redeemed, the GiftCard cell shows 15
                            ' in braces and the Total cell shows 30.
                            tempStr = tempStr & "{" & Format(GCAMT, "currency") & "}|"
                            GiftCardRec += GCAMT

                            ' The row's total cell and totAMT hold only cash, check and credit.
                            tempStr = tempStr & Format(tmpAmt, "currency")
                            totAMT += tmpAmt
                            CustomerID = tempDS2.Tables(0).Rows(i)("CustomerID")
                            ' A CustomerID of -1 or 0 is labelled "Fast Sale" without a customer
                            ' lookup. Any other ID looks up the name.
                            If CustomerID <> -1 And CustomerID <> 0 Then
                                tDS = New DataSet
                                tDS = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & CustomerID, "")
                                If theDBClass.DBErrorString <> "" Then
                                    MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                    Me.Cursor = Cursors.Default
                                    theDBClass.CloseGlbDB()
                                    Exit Sub
                                End If
                                If tDS IsNot Nothing Then
                                    If tDS.Tables(0).Rows.Count <> 0 Then
                                        ' The customer name and the sale date are put in front of
                                        ' the amount cells, so Field1 ends up with seven cells.
                                        ' "(I)" marks a receipt whose Internet flag is true.
                                        tempStr = tDS.Tables(0).Rows(0)("LastName") & ", " & tDS.Tables(0).Rows(0)("FirstName") & IIf(CBool(tempDS2.Tables(0).Rows(i)("Internet")), "(I)", "") & "|" & trDate & "|" & tempStr
                                        tDS.Clear()
                                        tDS.Dispose()
                                        tDS = Nothing
                                    Else
                                        ' If the ID is not found in theCustomers, a fixed label
                                        ' takes the place of the name and the amounts are still
                                        ' kept.
                                        tempStr = "{Name Not Found}" & IIf(CBool(tempDS2.Tables(0).Rows(i)("Internet")), "(I)", "") & "|" & trDate & "|" & tempStr
                                    End If
                                End If
                            Else
                                tempStr = "Fast Sale" & "|" & trDate & "|" & tempStr
                            End If
                            tDS = New DataSet
                            ' Gets the show, performance and seat rows of the same receipt,
                            ' ordered by show and seat, to build the detail line. The first row
                            ' also supplies the card number.
                            tDS = theDBClass.getDatasetSubset(1, "SELECT distinct [Show], [Performance], [Seat], [CreditCardNumber] FROM [financials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) and ([TransactionType] LIKE 'SOLD%' and [TransactionType]<>'SOLD_EXCHG' and [TransactionType]<>'SOLD/EXCHG2') and [TotalForSale]='" & tempDS2.Tables(0).Rows(i)("TotalForSale").ToString.Replace("'", "''") & "' and [Memo]='" & tempDS2.Tables(0).Rows(i)("Memo").ToString.Replace("'", "''") & "' ORDER BY [Show], [Seat]", "")
                            If theDBClass.DBErrorString <> "" Then
                                MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                Me.Cursor = Cursors.Default
                                theDBClass.CloseGlbDB()
                                Exit Sub
                            End If
                            If tDS IsNot Nothing Then
                                If tDS.Tables(0).Rows.Count <> 0 Then
                                    Dim cypher1 As cypher
                                    cypher1 = New cypher
                                    tempStr2 = ""
                                    ' Only the first row's card number is decrypted. A null card
                                    ' number leaves tempStr2 empty, and then no bucket is updated.
                                    If Not IsDBNull(tDS.Tables(0).Rows(0)("CreditCardNumber")) Then
                                        tempStr2 = cypher1.DecryptString(tDS.Tables(0).Rows(0)("CreditCardNumber"), "CARD_KEY_PLACEHOLDER", "CARD_IV_PLACEHOLDER")
                                    End If
                                    If tempStr2 <> "" Then
                                        ' Matches the card number's first digit against slots 0-3.
                                        ' For example, a card number starting with 6 matches j =
                                        ' 1, so CCAMT is added to the DISCOVER slot.
                                        For j = 0 To 3
                                            If ccTypes(j) = Val(tempStr2.Substring(0, 1)) Then
                                                ccAMTs(j) += CCAMT
                                                Exit For
                                            End If
                                        Next
                                        ' When no slot matches, the For loop runs to the end and
                                        ' leaves j = 4, so the amount goes to OTHER. After an Exit
                                        ' For, j stays below 4.
                                        If j = 4 Then
                                            ccAMTs(j) = ccAMTs(j) + CCAMT
                                        End If
                                    End If
                                    ' The first row starts the detail line as "show performance --
                                    ' seat, ".
                                    showName = tDS.Tables(0).Rows(0)("Show")
                                    seatName = tDS.Tables(0).Rows(0)("Seat")
                                    wcEvent = tDS.Tables(0).Rows(0)("Performance")
                                    tempLine = showName & " " & wcEvent & " -- " & seatName & ", "
                                    ' Seats that follow under the same show and performance are
                                    ' appended as ", "-separated seats. A row that starts a
                                    ' different show or performance begins a new segment marked
                                    ' with "@".
                                    For j = 1 To tDS.Tables(0).Rows.Count - 1
                                        If showName = tDS.Tables(0).Rows(j)("Show") And wcEvent = tDS.Tables(0).Rows(j)("Performance") Then
                                            tempLine = tempLine & tDS.Tables(0).Rows(j)("Seat") & ", "
                                        Else
                                            showName = tDS.Tables(0).Rows(j)("Show")
                                            If seatName = tDS.Tables(0).Rows(j)("Show") And wcEvent = tDS.Tables(0).Rows(j)("Performance") Then
                                                tempLine = tempLine & tDS.Tables(0).Rows(j)("Seat") & ", "
                                            Else
                                                ' The "@" marker is where the text is later split
                                                ' into separate printed lines.
                                                tempLine = tempLine & "@" & tDS.Tables(0).Rows(j)("Show") & " " & tDS.Tables(0).Rows(j)("Performance") & " -- " & tDS.Tables(0).Rows(j)("Seat") & ", "
                                                seatName = tDS.Tables(0).Rows(j)("Show")
                                                wcEvent = tDS.Tables(0).Rows(j)("Performance")
                                            End If
                                        End If
                                    Next
                                    tDS.Clear()
                                    tDS.Dispose()
                                    tDS = Nothing
                                End If
                            End If
                            insertSQL = "INSERT INTO [Fields] ("
                            ' Field1 holds the pipe-separated row cells, Field3 the detail text
                            ' and Field10 the timestamp. Field10 uses yyyy-MM-dd HH:mm:ss, so
                            ' sorting by that text sorts the rows by time.
                            insertSQL = insertSQL & "[Field1], [Field3], [Field10]) VALUES ('" & tempStr.Replace("'", "''") & "', '" & tempLine.Replace("'", "''") & "', '" & Format(CDate(trDate), "yyyy-MM-dd HH:mm:ss") & "')"
                            rptCmd.CommandText = insertSQL
                            ' Insert errors are ignored. A failed insert drops the row from the
                            ' printed list, but its amounts stay in the totals.
                            Try
                                rptCmd.ExecuteNonQuery()
                            Catch ex As Exception

                            End Try
                        End If
                    End If
                Next
                tempDS2.Clear()
                tempDS2.Dispose()
                tempDS2 = Nothing
            End If
        End If
        ' tMerch collects the merchandise totals so they can be taken out in the "Total Minus
        ' Merchandise" line.
        tMerch = 0
        ' MERCHANDISE SOLD WITH/WITHOUT tickets
        tDS = New DataSet
        ' Merchandise rows whose TotalForSale is exactly "0|0|0" are left out. No DISTINCT is
        ' used, so each MERCH row becomes its own receipt.
        tDS = theDBClass.getDatasetSubset(1, "SELECT [Memo], [TotalForSale], [AmountThisSeat], [Timestamp], [PurchCategory], [CustomerID], [CheckNumber], [CreditCardNumber]  FROM [financials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#)  and [TransactionType]='MERCH' and [TotalForSale]<>'0|0|0'", "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the MERCHANDISE SALES: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Me.Cursor = Cursors.Default
            theDBClass.CloseGlbDB()
            Exit Sub
        End If

        If tDS IsNot Nothing Then
            If tDS.Tables(0).Rows.Count <> 0 Then
                ' tempDS2 is reassigned to this copy, and tDS is reused for the customer lookups
                ' inside the loop.
                tempDS2 = tDS.Copy
                For i = 0 To tempDS2.Tables(0).Rows.Count - 1
                    trDate = CStr(tempDS2.Tables(0).Rows(i)("TimeStamp"))
                    pType = tempDS2.Tables(0).Rows(i)("PurchCategory")
                    If tempDS2.Tables(0).Rows(i)("CheckNumber") IsNot System.DBNull.Value Then
                        glbCheckNumber = CStr(tempDS2.Tables(0).Rows(i)("CheckNumber"))
                    Else
                        glbCheckNumber = ""
                    End If

                    Dim strArr() As String
                    tmpAmt = 0
                    ' The amounts are split in the same cash|check|credit order as for ticket
                    ' sales. Merchandise rows have no GiftCard amount, so Field1 has six cells
                    ' here.
                    strArr = tempDS2.Tables(0).Rows(i)("TotalForSale").ToString.Split("|")
                    tempStr = Format(strArr(0), "currency") & "|"
                    tmpAmt += Val(strArr(0))
                    AmtRec += Val(strArr(0))
                    tempStr = tempStr & Format(strArr(1), "currency") & IIf(glbCheckNumber <> "", "{" & glbCheckNumber & "}|", "|")
                    tmpAmt += Val(strArr(1))
                    ChkRec += Val(strArr(1))
                    tempStr = tempStr & Format(strArr(2), "currency") & "|"
                    tmpAmt += Val(strArr(2))
                    CCRec += Val(strArr(2))
                    CCAMT = Val(strArr(2))
                    totAMT += tmpAmt
                    ' With merchandise totals of 40 and 25, tMerch becomes 65. The same 65 is also
                    ' in totAMT.
                    tMerch += tmpAmt
                    CustomerID = tempDS2.Tables(0).Rows(i)("CustomerID")
                    If CustomerID <> -1 And CustomerID <> 0 Then
                        tDS = New DataSet
                        tDS = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & CustomerID, "")
                        If theDBClass.DBErrorString <> "" Then
                            MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                            Me.Cursor = Cursors.Default
                            theDBClass.CloseGlbDB()
                            Exit Sub
                        End If
                        If tDS IsNot Nothing Then
                            If tDS.Tables(0).Rows.Count <> 0 Then
                                tempStr = tDS.Tables(0).Rows(0)("LastName") & ", " & tDS.Tables(0).Rows(0)("FirstName") & "|" & trDate & "|" & tempStr
                                tDS.Clear()
                                tDS.Dispose()
                                tDS = Nothing
                            Else
                                tempStr = "{Name Not Found}" & "|" & trDate & "|" & tempStr
                            End If
                        End If
                    Else
                        ' An unknown customer is labelled "Fast Merch Sale", to set it apart from
                        ' ticket fast sales.
                        tempStr = "Fast Merch Sale" & "|" & trDate & "|" & tempStr
                    End If
                    ' The detail text is whatever follows the word "purchased" in Memo. The offset
                    ' 9 is the length of that word.
                    tempLine = "Merchandise..." & tempDS2.Tables(0).Rows(i)("Memo").ToString.Substring(tempDS2.Tables(0).Rows(i)("Memo").ToString.IndexOf("purchased") + 9) & "   |"
                    ' Unlike the ticket pass, this pass updates a card bucket only when there is a
                    ' non-zero credit amount and a non-empty stored card number.
                    If CCAMT <> 0 Then
                        Dim cypher1 As cypher
                        cypher1 = New cypher
                        tempStr2 = ""
                        If Not IsDBNull(tempDS2.Tables(0).Rows(i)("CreditCardNumber")) Then
                            If tempDS2.Tables(0).Rows(i)("CreditCardNumber") <> "" Then
                                tempStr2 = cypher1.DecryptString(tempDS2.Tables(0).Rows(i)("CreditCardNumber"), "CARD_KEY_PLACEHOLDER", "CARD_IV_PLACEHOLDER")
                            End If
                        End If
                        If tempStr2 <> "" Then
                            For j = 0 To 3
                                If ccTypes(j) = Val(tempStr2.Substring(0, 1)) Then
                                    ccAMTs(j) = ccAMTs(j) + CCAMT
                                    Exit For
                                End If
                            Next
                            ' Again, j is 4 only when the first digit matched no card-type slot.
                            If j = 4 Then
                                ccAMTs(j) = ccAMTs(j) + CCAMT
                            End If
                        End If
                    End If
                    insertSQL = "INSERT INTO [Fields] ("
                    insertSQL = insertSQL & "[Field1], [Field3], [Field10]) VALUES ('" & tempStr.Replace("'", "''") & "', '" & tempLine.Replace("'", "''") & "', '" & Format(CDate(trDate), "yyyy-MM-dd HH:mm:ss") & "')"
                    rptCmd.CommandText = insertSQL
                    Try
                        rptCmd.ExecuteNonQuery()
                    Catch ex As Exception

                    End Try
                Next
            End If
        End If
        tDS = New DataSet
        ' Refund and credit rows are taken one per financial row, without DISTINCT.
        tDS = theDBClass.getDatasetSubset(1, "SELECT [Seat], [show], [Performance], [Memo], [AmountThisSeat], [TotalForSale], [CustomerID], [TransactionType] FROM [financials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#)  and ([TransactionType]='REFUND' or [TransactionType]='CREDIT')", "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the MERCHANDISE SALES: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Me.Cursor = Cursors.Default
            theDBClass.CloseGlbDB()
            Exit Sub
        End If
        If tDS IsNot Nothing Then
            If tDS.Tables(0).Rows.Count <> 0 Then
                tempDS2 = tDS.Copy
                For i = 0 To tempDS2.Tables(0).Rows.Count - 1
                    tmpAmt = 0
                    tempStr = ""
                    tDS = New DataSet
                    ' The lookup needs the customer ID as well as TotalForSale and Memo. If it
                    ' finds nothing, tempStr stays empty and trDate keeps the value from the
                    ' previous receipt.
                    tDS = theDBClass.getDatasetSubset(1, "SELECT [Timestamp], [PurchCategory], [CustomerID], [CreditCardNumber], [AmountThisSeat] FROM [Financials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) and ([CustomerID]=" & tempDS2.Tables(0).Rows(i)("CustomerID") & ") and ([TransactionType]='REFUND' or [TransactionType]='CREDIT') and [TotalForSale]='" & tempDS2.Tables(0).Rows(i)("TotalForSale").ToString.Replace("'", "''") & "' and [Memo]='" & tempDS2.Tables(0).Rows(i)("Memo").ToString.Replace("'", "''") & "'", "")
                    If theDBClass.DBErrorString <> "" Then
                        MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        Me.Cursor = Cursors.Default
                        theDBClass.CloseGlbDB()
                        Exit Sub
                    End If
                    If tDS IsNot Nothing Then
                        If tDS.Tables(0).Rows.Count <> 0 Then
                            trDate = CStr(tDS.Tables(0).Rows(0)("TimeStamp"))
                            Dim strArr() As String
                            strArr = tempDS2.Tables(0).Rows(i)("TotalForSale").ToString.Split("|")
                            ' Only one tender is reversed per row, checked in the order credit,
                            ' cash, check. "0|0|25" becomes a credit refund of 25, even if another
                            ' part is also positive.
                            If Val(strArr(2)) > 0 Then
                                ' The refunded credit shows as a negative amount, and the cash and
                                ' check cells show 0.00.
                                tempStr = "0.00|0.00|" & Format(-CDbl(strArr(2)), "currency") & "|"
                                CCRec -= Val(strArr(2))
                                Dim cypher1 As cypher
                                cypher1 = New cypher
                                tempStr2 = ""
                                If Not IsDBNull(tDS.Tables(0).Rows(0)("CreditCardNumber")) Then
                                    tempStr2 = cypher1.DecryptString(tDS.Tables(0).Rows(0)("CreditCardNumber"), "CARD_KEY_PLACEHOLDER", "CARD_IV_PLACEHOLDER")
                                End If
                                If tempStr2 <> "" Then
                                    For j = 0 To 3
                                        If ccTypes(j) = Val(tempStr2.Substring(0, 1)) Then
                                            ' The card bucket goes down by the refunded amount, so
                                            ' the breakdown at the end shows the net per card
                                            ' type.
                                            ccAMTs(j) -= Val(strArr(2))
                                            Exit For
                                        End If
                                    Next
                                    If j = 4 Then
                                        ccAMTs(j) -= Val(strArr(2))
                                    End If
                                End If
                                totAMT -= Val(strArr(2))
                                tempStr2 = Format(-Val(strArr(2)), "currency")
                            ElseIf Val(strArr(0)) > 0 Then
                                tempStr = Format(-Val(strArr(0)), "currency") & "|0.00|0.00|"
                                tempStr2 = Format(-Val(strArr(0)), "currency")
                                AmtRec -= Val(strArr(0))
                                totAMT -= Val(strArr(0))
                            ElseIf Val(strArr(1)) > 0 Then
                                tempStr = "0.00|" & Format(-Val(strArr(1)), "currency") & "|0.00|"
                                tempStr2 = Format(-Val(strArr(1)), "currency")
                                ChkRec -= Val(strArr(1))
                                totAMT -= Val(strArr(1))
                            Else
                                tempStr = "0.00|0.00|0.00|"
                                tempStr2 = "0.00"
                            End If
                            ' An empty GiftCard cell is added before the row total. This keeps the
                            ' refund row in line with the seven-column layout.
                            tempStr = tempStr & "|" & tempStr2
                        End If
                    End If
                    ' The customer lookup runs even when the detail lookup failed. Then only the
                    ' name and date cells are in front of the empty amount text.
                    CustomerID = tempDS2.Tables(0).Rows(i)("CustomerID")
                    If CustomerID <> -1 And CustomerID <> 0 Then
                        tDS = New DataSet
                        tDS = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & CustomerID, "")
                        If theDBClass.DBErrorString <> "" Then
                            MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                            Me.Cursor = Cursors.Default
                            theDBClass.CloseGlbDB()
                            Exit Sub
                        End If
                        If tDS IsNot Nothing Then
                            If tDS.Tables(0).Rows.Count <> 0 Then
                                tempStr = tDS.Tables(0).Rows(0)("LastName") & ", " & tDS.Tables(0).Rows(0)("FirstName") & "|" & trDate & "|" & tempStr
                                tDS.Clear()
                                tDS.Dispose()
                                tDS = Nothing
                            Else
                                tempStr = "{Name Not Found}" & "|" & trDate & "|" & tempStr
                            End If
                        End If
                    Else
                        tempStr = "Fast Sale" & "|" & trDate & "|" & tempStr
                    End If
                    ' CREDIT rows get a fixed label. A REFUND row whose Seat contains "$PKG$" is a
                    ' package, and Substring(5) drops those five characters.
                    If tempDS2.Tables(0).Rows(i)("TransactionType") = "CREDIT" Then
                        tempLine = "CREDIT..."
                    ElseIf InStr(tempDS2.Tables(0).Rows(i)("Seat"), "$PKG$") Then
                        tempLine = "Refund for PKG -- " & tempDS2.Tables(0).Rows(i)("Seat").ToString.Substring(5) & ", "
                    Else
                        tempLine = "Refund for -- " & tempDS2.Tables(0).Rows(i)("Show") & " " & tempDS2.Tables(0).Rows(i)("Performance") & " -- " & tempDS2.Tables(0).Rows(i)("Seat") & ", "
                    End If
                    ' The trailing "@" makes the split give an empty last piece, which prints as
                    ' an extra blank detail line.
                    tempLine = tempLine & "@"

                    insertSQL = "INSERT INTO [Fields] ("
                    insertSQL = insertSQL & "[Field1], [Field3], [Field10]) VALUES ('" & tempStr.Replace("'", "''") & "', '" & tempLine.Replace("'", "''") & "', '" & Format(CDate(trDate), "yyyy-MM-dd HH:mm:ss") & "')"
                    rptCmd.CommandText = insertSQL
                    Try
                        rptCmd.ExecuteNonQuery()
                    Catch ex As Exception

                    End Try
                Next
                tempDS2.Clear()
                tempDS2.Dispose()
                tempDS2 = Nothing
            End If
        End If

        ' GIFT CARDS SOLD
        tDS = New DataSet
        ' Gift-card sales come from GCFinancials rows with PurchCategory 50, and DISTINCT
        ' collapses duplicate rows.
        tDS = theDBClass.getDatasetSubset(0, "SELECT distinct [TotalForSale], [Timestamp], [memo], [customerid] FROM [GCfinancials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#)  and ([TransactionType]='SOLD_GC' or [TransactionType]='SOLD/REFUND') and [PurchCategory]=50", "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the GC_FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Me.Cursor = Cursors.Default
            theDBClass.CloseGlbDB()
            ' On this error path the project database connection is also closed and reopened as
            ' thisProject & ".mdb", which the other error paths do not do.
            theDBClass.CloseProjectDB()
            theDBClass.ProjectDBConnect(thisProject & ".mdb")
            Exit Sub
        End If

        If tDS IsNot Nothing Then
            If tDS.Tables(0).Rows.Count <> 0 Then
                tempDS2 = tDS.Copy
                For i = 0 To tempDS2.Tables(0).Rows.Count - 1
                    trDate = CStr(tempDS2.Tables(0).Rows(i)("TimeStamp"))
                    Dim strArr() As String
                    strArr = tempDS2.Tables(0).Rows(i)("TotalForSale").ToString.Split("|")
                    ' As with refunds, only one tender is counted, in the order credit, cash,
                    ' check. The amount is added, not subtracted, and no card-type bucket changes.
                    If Val(strArr(2)) > 0 Then
                        tempStr = "0.00|0.00|" & Format(strArr(2), "currency") & "|"
                        CCRec += Val(strArr(2))
                        totAMT += Val(strArr(2))
                        tempStr2 = Format(Val(strArr(2)), "currency")
                    ElseIf Val(strArr(0)) > 0 Then
                        tempStr = Format(Val(strArr(0)), "currency") & "|0.00|0.00|"
                        tempStr2 = Format(Val(strArr(0)), "currency")
                        AmtRec += Val(strArr(0))
                        totAMT += Val(strArr(0))
                    ElseIf Val(strArr(1)) > 0 Then
                        tempStr = "0.00|" & Format(Val(strArr(1)), "currency") & "|0.00|"
                        tempStr2 = Format(Val(strArr(1)), "currency")
                        ChkRec += Val(strArr(1))
                        totAMT += Val(strArr(1))
                    Else
                        tempStr = "0.00|0.00|0.00|"
                        tempStr2 = "0.00"
                    End If
                    ' An empty GiftCard cell comes before the total, so gift-card sales fill the
                    ' same seven columns.
                    tempStr = tempStr & "|" & tempStr2
                    CustomerID = tempDS2.Tables(0).Rows(i)("CustomerID")
                    If CustomerID <> -1 And CustomerID <> 0 Then
                        tDS = New DataSet
                        tDS = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & CustomerID, "")
                        If theDBClass.DBErrorString <> "" Then
                            MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                            Me.Cursor = Cursors.Default
                            theDBClass.CloseGlbDB()
                            Exit Sub
                        End If
                        If tDS IsNot Nothing Then
                            If tDS.Tables(0).Rows.Count <> 0 Then
                                tempStr = tDS.Tables(0).Rows(0)("LastName") & ", " & tDS.Tables(0).Rows(0)("FirstName") & "|" & trDate & "|" & tempStr
                                tDS.Clear()
                                tDS.Dispose()
                                tDS = Nothing
                            Else
                                tempStr = "{Name Not Found}" & "|" & trDate & "|" & tempStr
                            End If
                        End If
                    Else 'CustomerID is -1 or 0
                        tempStr = "Fast Sale" & "|" & trDate & "|" & tempStr
                    End If
                    insertSQL = "INSERT INTO [Fields] ("

                    ' The detail column is always the fixed text "Gift Card", with no "@", so it
                    ' prints as a single line.
                    insertSQL = insertSQL & "[Field1], [Field3], [Field10]) VALUES ('" & tempStr.Replace("'", "''") & "', '" & "Gift Card" & "', '" & Format(CDate(trDate), "yyyy-MM-dd HH:mm:ss") & "')"
                    rptCmd.CommandText = insertSQL
                    Try
                        rptCmd.ExecuteNonQuery()
                    Catch ex As Exception

                    End Try

                Next
            End If
        End If

        tDS = New DataSet

        ' The connection used for the inserts is closed before getRPTDataset reads the same report
        ' file.
        theDBClass.CloseGlbDB()
        ' Rows come back ordered by timestamp text, then by Field1, so receipts from all four
        ' passes are mixed together by time.
        tDS = theDBClass.getRPTDataset("\Reports\Report.mdb", "SELECT * FROM [Fields] ORDER BY [Field10], [Field1] ")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the REPORTs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Me.Cursor = Cursors.Default
            theDBClass.CloseGlbDB()
            Try
                theDBClass.CloseRPTDB()
            Catch ex As Exception

            End Try
            Exit Sub
        End If
        If tDS IsNot Nothing Then
            If tDS.Tables(0).Rows.Count <> 0 Then

                ' Each stored row prints as one 10-point table line with the seven-column format,
                ' followed by its 8-point italic detail lines.
                For i = 0 To tDS.Tables(0).Rows.Count - 1

                    AxViewPro1.FontSize = 10
                    AxViewPro1.FontBold = False
                    AxViewPro1.FontItalic = False
                    AxViewPro1.CurrentX = 800
                    AxViewPro1.Table = tDS.Tables(0).Rows(i)("Field1")

                    Me.AxViewPro1.CurrentY = Me.AxViewPro1.CurrentY + 250
                    Me.AxViewPro1.CurrentX = 800
                    AxViewPro1.FontSize = 8
                    AxViewPro1.FontBold = False
                    AxViewPro1.ObjectAlign = enumObjectAlign.PROALIGN_NONE
                    tempStr2 = tDS.Tables(0).Rows(i)("Field3")
                    ' Splitting on "@" turns each show or performance segment into its own printed
                    ' line.
                    tempArray = tempStr2.Split("@")

                    AxViewPro1.FontItalic = True

                    ' The page-overflow check runs after each detail line, not after the main row.
                    ' A main row can therefore be printed past 9360 before the next break.
                    For j = 0 To UBound(tempArray)
                        AxViewPro1.Table = tempArray(j)
                        Me.AxViewPro1.CurrentY = Me.AxViewPro1.CurrentY + 150
                        ' Past 9360 a new page starts. The heading and column header are redrawn,
                        ' and the fonts are set back to italic, non-bold for the remaining detail
                        ' lines.
                        If Me.AxViewPro1.CurrentY > 9360 Then
                            Me.AxViewPro1.NewPage()
                            TopOfPage("Customer Receipts Report")
                            Me.AxViewPro1.CurrentY = Me.AxViewPro1.CurrentY + 350
                            Me.AxViewPro1.FontSize = 10
                            Me.AxViewPro1.FontBold = True
                            Me.AxViewPro1.FontItalic = False
                            Me.AxViewPro1.CurrentX = 800
                            Me.AxViewPro1.TableFormat = "2800|2800|1500|1500|1500|1500|1800"
                            Me.AxViewPro1.Table = "Last, First name|Sale Date|Cash|Check|Credit|GiftCard|Total"
                            Me.AxViewPro1.FontBold = False
                            Me.AxViewPro1.CurrentY = Me.AxViewPro1.CurrentY + 350
                            ' Each new page adds one to the scroller range and shows the page
                            ' controls.
                            PScroll.Maximum += 1
                            PScroll.Visible = True
                            PageLbl.Visible = True
                            AxViewPro1.FontItalic = True
                            AxViewPro1.FontBold = False
                        End If
                    Next
                    AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250
                Next
            End If
        End If

        AxViewPro1.FontItalic = False
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250

        ' The totals block gets a new page when CurrentY is past 10080. This limit is looser than
        ' the 9360 used for detail lines.
        If AxViewPro1.CurrentY > 10080 Then
            AxViewPro1.NewPage()
            TopOfPage("Customer Receipts Report")
            PScroll.Maximum += 1
            PScroll.Visible = True
            PageLbl.Visible = True
            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
            AxViewPro1.FontSize = 10
            AxViewPro1.FontBold = False
            AxViewPro1.FontItalic = False
        End If
        AxViewPro1.FontBold = True
        ' The two leading empty cells put the totals under the Cash, Check, Credit, GiftCard and
        ' Total columns. The GiftCard total stays in braces, like the row cells.
        AxViewPro1.Table = "||" & (Format(AmtRec, "currency") + "|" & Format(ChkRec, "currency")) + "|" & Format(CCRec, "currency") + "|{" & Format(GiftCardRec, "currency") & "}|" & Format(totAMT, "currency")
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
        ' The label takes two cells. For example, a totAMT of 500 with a tMerch of 120 prints 380.
        AxViewPro1.Table = "||||Total Minus|Merchandise|" + Format(totAMT - tMerch, "currency")
        AxViewPro1.ObjectAlign = enumObjectAlign.PROALIGN_CENTER_BOTTOM
        AxViewPro1.CurrentX = 500
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
        AxViewPro1.FontSize = 10
        AxViewPro1.FontBold = True

        ' The summary needs space, so it moves to a new page if CurrentY is past 10080 - 4320 =
        ' 5760.
        If AxViewPro1.CurrentY > 10080 - 4320 Then
            Me.AxViewPro1.NewPage()
            PScroll.Maximum += 1
            PScroll.Visible = True
            PageLbl.Visible = True
            TopOfPage("Customer Receipts Report")
            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
            AxViewPro1.FontSize = 10
            AxViewPro1.FontBold = False
            AxViewPro1.FontItalic = False
        End If
        AxViewPro1.ObjectAlign = enumObjectAlign.PROALIGN_NONE
        AxViewPro1.CurrentX = 1500
        AxViewPro1.TableFormat = "2500|1000"
        ' Changes to a two-column layout for the summary lines, starting at the sale-wide fee
        ' total.
        AxViewPro1.Table = "Sale-Wide Fee Total: |" + Format(SWFTOT, "currency")
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 275
        ' VISA and MASTERCARD are printed as one figure, the sum of slots 0 and 2.
        AxViewPro1.Table = "VISA/MASTERCARD: |" & Format(ccAMTs(0) + ccAMTs(2), "currency")
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 175
        AxViewPro1.Table = "DISCOVER: |" & Format(ccAMTs(1), "currency")
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 175
        AxViewPro1.Table = "AMEX: |" & Format(ccAMTs(3), "currency")
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 175
        ' Slot 4 holds every card amount whose first digit matched no slot.
        AxViewPro1.Table = "OTHER: |" & Format(ccAMTs(4), "currency")
        ' The document must be ended before PageNumbering and ShowPage. The page count in
        ' PScroll.Maximum is already final by this point.
        AxViewPro1.EndDoc()
        Call PageNumbering()
        AxViewPro1.ShowPage(1)
        ' Setting Action sends the finished document to the printer. The label afterwards reports
        ' page 1 of the counted pages.
        AxViewPro1.Action = enumAction.PROACT_PRINT
        PageLbl.Text = "Page 1 of " & CStr(PScroll.Maximum)

        ' Both the global connection and the report connection are closed at the end, and any
        ' error from the report close is ignored.
        theDBClass.CloseGlbDB()
        Try
            theDBClass.CloseRPTDB()
        Catch ex As Exception

        End Try
    End Sub

End Class
