Option Strict Off
Option Explicit On

Partial Public Class frmSell
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a print queue of fast-sale entries (customer -1, purchase category 9, sold) in
    ''' TheBigList and then prints it. The queue holds receipt lines, ticket lines or both,
    ''' depending on which TickOrEnv option is chosen. Afterwards it clears the queue and resets the
    ''' seat selection.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim wherecl As String = ""
        Dim sdate As Date
        Dim edate As Date
        Dim iCounter As Integer
        Dim RtnDs As DataSet
        Dim ChkDS As DataSet
        Dim distinct_customer As Integer = -1
        Dim tmcrec As MsgBoxResult

        Dim purch_str() As String
        Dim prev_customer As Integer = -99
        Dim prtemp As String = ""

        Try
            ' Closes the report database before the run starts. Any error is swallowed, so a
            ' database that is already closed does not block printing.
            theDBClass.CloseRPTDB()
        Catch ex As Exception
        End Try

        ' TickOrEnv0 means tickets only and TickOrEnv1 means receipts only; any other choice
        ' prints both. TFOption0 only changes the wording of the prompt. Pressing Cancel leaves
        ' before any list or database is touched.
        If TickOrEnv0.Checked Then
            tmcrec = MsgBox("You are about to print ALL FAST-SALE PURCHASES for " & IIf(TFOption0.Checked, "Yesterday.", "The Timeframe indicated.") & vbCrLf & vbCrLf & "Click 'OK' to Continue, else 'Cancel'", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Are You Sure?")
            If tmcrec = MsgBoxResult.Cancel Then Exit Sub
        ElseIf TickOrEnv1.Checked Then
            tmcrec = MsgBox("You are about to print ALL FAST-SALE Purchase RECEIPTS for " & IIf(TFOption0.Checked, "Yesterday.", "The Timeframe indicated.") & vbCrLf & vbCrLf & "Click 'OK' to Continue, else 'Cancel'", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Are You Sure?")
            If tmcrec = MsgBoxResult.Cancel Then Exit Sub
        Else
            tmcrec = MsgBox("You are about to print ALL FAST-SALE TICKETS and RECEIPTS for " & IIf(TFOption0.Checked, "Yesterday.", "The Timeframe indicated.") & vbCrLf & vbCrLf & "Click 'OK' to Continue, else 'Cancel'", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Are You Sure?")
            If tmcrec = MsgBoxResult.Cancel Then Exit Sub
        End If
        ' Fills wherecl, sdate and edate by reference. wherecl is appended straight after the
        ' fixed WHERE conditions, so it must be empty or begin with its own " and".
        Call getPrintTimeframe(wherecl, sdate, edate)


        RtnDs = New DataSet
        ChkDS = New DataSet
        Me.Cursor = Cursors.WaitCursor
        ' TheBigList is the queue that PrintBlockTickets reads, so it is emptied first to keep
        ' entries from an earlier run from printing again.
        Me.TheBigList.Items.Clear()

        ' The receipt pass runs for receipts only or for both. Its query keeps one row per
        ' distinct combination of the selected columns.
        If TickOrEnv1.Checked Or TickOrEnv2.Checked Then
            '        Please Note:  The customer ID for "multiple shows at once" IS ALWAYS '-1'
            RtnDs = theDBClass.getDatasetSubset(1, "Select distinct [theID], [show], [performance], [seat], [TotalForSale], [CustomerID], [memo] FROM [financials] WHERE [TransactionType]='SOLD' and [PurchCategory]=9 and [CustomerID]=-1" & wherecl, "")

            ' A non-empty DBErrorString is the failure signal. The cursor is restored before
            ' leaving so the form does not stay busy.
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving FAST-Sales: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            If Not RtnDs Is Nothing Then
                If RtnDs.Tables(0).Rows.Count <> 0 Then
                    ' The loop walks a copy because RtnDs is reused for the per-row seat lookup
                    ' inside it. Iterating RtnDs itself would lose the outer rows after the first
                    ' lookup.
                    ChkDS = RtnDs.Copy
                    For iCounter = 0 To (ChkDS.Tables(0).Rows.Count - 1)

                        ' When CheckBox1 is ticked, a matching Transactions row is a block on that
                        ' seat and the row is skipped. A match needs the same show, performance,
                        ' customer and seat. Single quotes are doubled so the values stay valid
                        ' SQL literals.
                        If CheckBox1.Checked Then
                            RtnDs = New DataSet                             ' Check to see if a SEAT is blocked, INSIDE of the timeframe submitted, then exclude it if so
                            RtnDs = theDBClass.getGlbDataset("MT_DBases\Transactions.mdb", "SELECT Seats FROM [Transactions] WHERE [Show]='" & ChkDS.Tables(0).Rows(iCounter).Item("show").ToString.Replace("'", "''") & "' and [Performance]='" & ChkDS.Tables(0).Rows(iCounter).Item("Performance").ToString.Replace("'", "''") & "' and [CustomerID]=" & ChkDS.Tables(0).Rows(iCounter).Item("CustomerID") & " and [Seats]='" & ChkDS.Tables(0).Rows(iCounter).Item("Seat").ToString.Replace("'", "''") & "'")

                            If theDBClass.DBErrorString <> "" Then
                                MsgBox("There was an error retrieving TRANSACTIONs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                Me.Cursor = Cursors.Default
                                Exit Sub
                            End If

                            If Not RtnDs Is Nothing Then
                                If RtnDs.Tables(0).Rows.Count <> 0 Then
                                    RtnDs.Clear() : RtnDs.Dispose() : RtnDs = Nothing
                                    GoTo nextRcrd1
                                End If
                            End If
                        End If
                        '---------------------------------------------------------------------
                        prtemp = ChkDS.Tables(0).Rows(iCounter).Item("TotalForSale").ToString
                        ' TotalForSale holds pipe-separated amounts and needs at least three
                        ' fields. The receipt total is the sum of the first three; for example,
                        ' "10|2.5|1" gives 13.5.
                        purch_str = prtemp.Split("|")
                        ' In VB, + binds tighter than &, so the three Val results are summed
                        ' before concatenation. Each receipt entry is RCPT|total|CustomerID|theID.
                        TheBigList.Items.Add("RCPT|" & Val(purch_str(0)) + Val(purch_str(1)) + Val(purch_str(2)) & "|" & ChkDS.Tables(0).Rows(iCounter).Item("CustomerID") & "|" & ChkDS.Tables(0).Rows(iCounter).Item("theID"))

                        ' Records the customer of the last receipt queued, which on this query is
                        ' always -1.
                        distinct_customer = ChkDS.Tables(0).Rows(iCounter).Item("CustomerID")
nextRcrd1:
                    Next
                    ' The copy is released here. The ticket pass gets its own copy from a fresh
                    ' query.
                    ChkDS.Clear()
                    ChkDS.Dispose()
                    ChkDS = Nothing
                End If
            End If
        End If
        '----------------------------------
        If TickOrEnv0.Checked Or TickOrEnv2.Checked Then
            ' Please Note:   The customer ID is '-1' on FAST-SALES!
            RtnDs = theDBClass.getDatasetSubset(1, "Select * FROM [financials] WHERE [TransactionType]='SOLD' and [PurchCategory]=9 and [customerID]=-1" & wherecl, "")

            ' The same error check as the receipt pass, applied to the full-row query used to
            ' build tickets.
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving INTERNETSales: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            If Not RtnDs Is Nothing Then
                If RtnDs.Tables(0).Rows.Count <> 0 Then
                    ChkDS = RtnDs.Copy
                    ' Each sold seat in the timeframe becomes one ticket entry unless the block
                    ' check or the show lookup skips it.
                    For iCounter = 0 To (ChkDS.Tables(0).Rows.Count - 1)

                        ' This is the same blocked-seat exclusion as the receipt pass, so a seat
                        ' dropped from receipts is also dropped from tickets.
                        If CheckBox1.Checked Then
                            RtnDs = New DataSet                             ' Check to see if a SEAT is blocked, INSIDE of the timeframe submitted, then exclude it if so
                            RtnDs = theDBClass.getGlbDataset("MT_DBases\Transactions.mdb", "SELECT Seats FROM [Transactions] WHERE [Show]='" & ChkDS.Tables(0).Rows(iCounter).Item("show").ToString.Replace("'", "''") & "' and [Performance]='" & ChkDS.Tables(0).Rows(iCounter).Item("Performance").ToString.Replace("'", "''") & "' and [CustomerID]=" & ChkDS.Tables(0).Rows(iCounter).Item("CustomerID") & " and [Seats]='" & ChkDS.Tables(0).Rows(iCounter).Item("Seat").ToString.Replace("'", "''") & "'")

                            If theDBClass.DBErrorString <> "" Then
                                MsgBox("There was an error retrieving TRANSACTIONs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                Me.Cursor = Cursors.Default
                                Exit Sub
                            End If

                            If Not RtnDs Is Nothing Then
                                If RtnDs.Tables(0).Rows.Count <> 0 Then
                                    RtnDs.Clear() : RtnDs.Dispose() : RtnDs = Nothing
                                    GoTo nextRcrd2
                                End If
                            End If
                        End If
                        '---------------------------------------------------------------------
                        prtemp = ChkDS.Tables(0).Rows(iCounter).Item("TotalForSale").ToString
                        ' Only the third field, purch_str(2), goes onto the ticket.
                        purch_str = prtemp.Split("|")
                        '-------------
                        RtnDs = New DataSet
                        ' Looks up ShowID for a TheShows entry named after the show with "_1"
                        ' appended. For example, show Hamlet matches the row named Hamlet_1.
                        RtnDs = theDBClass.getDatasetSubset(1, "Select ShowID from [TheShows] where [TheShows] = '" & ChkDS.Tables(0).Rows(iCounter).Item("Show").ToString.Replace("'", "''") & "_1'", "")
                        ' If the lookup fails or finds nothing, the seat gets no ticket and the
                        ' skip is silent. Otherwise the entry added next joins these fields with
                        ' pipes: ServiceCharge, FullShowName, Show, Performance, Seat,
                        ' AmountThisSeat, PriceCode, CustomerID, purch_str(2), the timestamp as
                        ' MM-dd-yy HH:mm with seconds forced to 00, ShowID, and the first column
                        ' of the financials row.
                        If RtnDs Is Nothing OrElse theDBClass.DBErrorString <> "" OrElse RtnDs.Tables.Count = 0 OrElse RtnDs.Tables(0).Rows.Count = 0 Then GoTo nextRcrd2
                        '-------------------------------------------------------
                        TheBigList.Items.Add(ChkDS.Tables(0).Rows(iCounter).Item("ServiceCharge") & "|" & ChkDS.Tables(0).Rows(iCounter).Item("FullShowName") & "|" & ChkDS.Tables(0).Rows(iCounter).Item("Show") & "|" & ChkDS.Tables(0).Rows(iCounter).Item("Performance") & "|" & ChkDS.Tables(0).Rows(iCounter).Item("Seat") & "|" & ChkDS.Tables(0).Rows(iCounter).Item("AmountThisSeat") & "|" & ChkDS.Tables(0).Rows(iCounter).Item("PriceCode") & "|" & ChkDS.Tables(0).Rows(iCounter).Item("CustomerID") & "|" & purch_str(2) & "|" & Format(CDate(ChkDS.Tables(0).Rows(iCounter).Item("timestamp")), "MM-dd-yy HH:mm:00") & "|" & RtnDs.Tables(0).Rows(0).Item(0) & "|" & ChkDS.Tables(0).Rows(iCounter).Item(0))
                        ' Releases the lookup result so the next iteration starts from a fresh
                        ' dataset.
                        RtnDs.Clear()
                        RtnDs.Dispose()
                        RtnDs = Nothing
nextRcrd2:
                    Next
                End If
            End If
        End If

        ' An empty queue covers several cases: no sales, every seat blocked, or every show lookup
        ' failing. In that case the databases are closed and nothing is printed.
        If TheBigList.Items.Count = 0 Then
            MsgBox("There are no FAST-Sales for the time period.", MsgBoxStyle.Information, "Sorry")
            Try
                theDBClass.CloseGlbDB()
                theDBClass.CloseRPTDB()
            Catch ex As Exception
            End Try
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' Both databases are closed before printing starts, with any close errors ignored as at
        ' the start.
        Try     'Close MDB databases here
            theDBClass.CloseGlbDB()
            theDBClass.CloseRPTDB()
        Catch ex As Exception
        End Try
        Me.Cursor = Cursors.Default

        ' ignoreThis is held True only for the duration of the print call and set back to False
        ' afterwards.
        ignoreThis = True
        PrintBlockTickets("TICKET_PRINT", False)
        ignoreThis = False

        ' Clears the printed queue and the seat list. It then re-runs the performance selection
        ' handler to rebuild the seat display, and sets the selected-seat count and its label back
        ' to zero.
        TheBigList.Items.Clear()
        SeatList.Items.Clear()
        Call PerfList_SelectedIndexChanged(sender, e)
        seatsSelected = 0
        SeatsLbl2.Text = "Seats Selected #" + CStr(seatsSelected)

    End Sub
End Class
