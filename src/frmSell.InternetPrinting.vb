' Collects a date range's internet sales from the financials table and turns them into
' pipe-delimited print lines in TheBigList, which PrintBlockTickets then prints as receipts,
' tickets or both. With OrderOpt0 the lines go straight into the list, all receipts first and then
' all tickets, in query order. Otherwise each line is written to a fresh Report.mdb copy under a
' "Last, First" customer key, and the list is reloaded sorted by that key. The receipt check on
' lastCust and lastMemo, the optional skip of seats that already have a non-internet transaction,
' and the closing of the global and report connections are the same in both paths.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports System.IO
Partial Public Class frmSell
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Handles the print request end to end: confirm, build the print lines, close the database
	''' connections, print, then reset the seat selection UI. Every error exit puts the cursor back
	''' to Default before leaving.
	''' </summary>
	Private Sub Button1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button1.Click
		Dim ds, dsMDB As DataSet
        Dim tStr As String = ""
        Dim custName As String
        Dim TFMsg As DialogResult
		
		Dim i As Integer
        Dim dste1, dste2 As DateTime
		
        Dim ART() As String
        Dim cVal As Integer = -99

        ' Customer ID and memo of the last receipt line emitted. A new receipt is produced only
        ' when either one differs from the previous kept row.
        Dim lastCust As Integer
        Dim lastMemo As String = ""

        Dim newName As String


        ' Closes any report connection left open by an earlier run before this one starts. A
        ' failure here is ignored.
        Try
            theDBClass.CloseRPTDB()
        Catch exR As Exception
        End Try

        ' TickOrEnv0 asks for tickets only, TickOrEnv1 for receipts only, and any other choice for
        ' both. TFOption0 only changes the wording between "Yesterday" and the chosen timeframe.
        ' Cancel leaves before any query runs.
        If TickOrEnv0.Checked = True Then
            TFMsg = MsgBox("You are about to print ALL INTERNET PURCHASES for " & IIf(TFOption0.Checked = True, "Yesterday.", "The Timeframe indicated.") & vbNewLine & vbNewLine & "Click 'OK' to Continue, else 'Cancel'", MsgBoxStyle.Question + MsgBoxStyle.OkCancel, "Are You Sure?")
            If TFMsg = DialogResult.Cancel Then Exit Sub
        ElseIf TickOrEnv1.Checked = True Then
            TFMsg = MsgBox("You are about to print ALL Internet Purchase RECEIPTS for " & IIf(TFOption0.Checked = True, "Yesterday.", "The Timeframe indicated.") & vbNewLine & vbNewLine & "Click 'OK' to Continue, else 'Cancel'", MsgBoxStyle.Question + MsgBoxStyle.OkCancel, "Are You Sure?")
            If TFMsg = DialogResult.Cancel Then Exit Sub
        Else
            TFMsg = MsgBox("You are about to print ALL Internet TICKETS and RECEIPTS for " & IIf(TFOption0.Checked = True, "Yesterday.", "The Timeframe indicated.") & vbNewLine & vbNewLine & "Click 'OK' to Continue, else 'Cancel'", MsgBoxStyle.Question + MsgBoxStyle.OkCancel, "Are You Sure?")
            If TFMsg = DialogResult.Cancel Then Exit Sub
        End If

		' tStr is filled here and appended right after the fixed WHERE conditions of every
		' financials query below. dste1 and dste2 are not read again in this method.
		getPrintTimeframe(tStr, dste1, dste2)
		
        ds = New DataSet
        dsMDB = New DataSet

        Me.Cursor = Cursors.WaitCursor

        ' -1 is a starting value that no real CustomerID is expected to match, so the first kept
        ' row always starts a receipt.
        lastCust = -1

		' OrderOpt0 keeps query order. The other option sorts everything by customer name through
		' the Report.mdb table.
		If OrderOpt0.Checked = True Then
            TheBigList.Items.Clear()

            ' The test uses Or, so the "both" choice runs this receipt block and the ticket block
            ' below. In this path every receipt line is therefore listed ahead of every ticket
            ' line.
            If TickOrEnv1.Checked = True Or TickOrEnv2.Checked = True Then 'Receipt

                ' DISTINCT covers per-seat columns, so a multi-seat purchase still returns one row
                ' per seat. Receipts are reduced to one per purchase by the lastCust/lastMemo
                ' check, not by this query.
                ds = theDBClass.getDatasetSubset(1, "Select distinct [theID], [show], [performance], [seat], [TotalForSale], [CustomerID], [memo] FROM [financials] WHERE [TransactionType]='SOLD' and [PurchCategory]=9 and [Internet]=True " & tStr, "")

                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving INTERNETSales: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If

                If Not ds Is Nothing Then
                    If ds.Tables(0).Rows.Count <> 0 Then
                        ' Iteration runs over a copy so that ds can be reused for the per-row
                        ' lookups inside the loop without losing the sales rows.
                        dsMDB = ds.Copy

                        For i = 0 To dsMDB.Tables(0).Rows.Count - 1
                            If ONLYUnprintedChk.Checked = True Then
                                ds = New DataSet
                                ' A row is skipped when Transactions holds an entry for the same
                                ' show, performance, customer and seat whose TransType is anything
                                ' other than 'InternetSALE'. Quotes in text values are doubled
                                ' before they go into the SQL.
                                ds = theDBClass.getGlbDataset("MT_DBases\Transactions.mdb", "SELECT Seats FROM [Transactions] WHERE [Show]='" & dsMDB.Tables(0).Rows(i).Item("show").ToString.Replace("'", "''") & "' and [Performance]='" & dsMDB.Tables(0).Rows(i).Item("Performance").ToString.Replace("'", "''") & "' and [CustomerID]=" & dsMDB.Tables(0).Rows(i).Item("CustomerID") & " and [Seats]='" & dsMDB.Tables(0).Rows(i).Item("Seat").ToString.Replace("'", "''") & "' and [TransType] <> 'InternetSALE'")
                                If theDBClass.DBErrorString <> "" Then
                                    MsgBox("There was an error retrieving TRANSACTIONs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                    Me.Cursor = Cursors.Default
                                    Exit Sub
                                End If
                                If Not ds Is Nothing Then
                                    If ds.Tables(0).Rows.Count <> 0 Then
                                        ' Frees the lookup result before jumping past this row.
                                        ds.Clear()
                                        ds.Dispose()
                                        ds = Nothing
                                        GoTo skpRec
                                    End If
                                End If
                            End If

                            ' Only consecutive rows are compared. Customer 42 with memo "A" on
                            ' three seat rows yields one receipt, but if another customer's row
                            ' sits between them, customer 42 gets a second receipt.
                            If lastCust <> dsMDB.Tables(0).Rows(i).Item("CustomerID") OrElse lastMemo <> (dsMDB.Tables(0).Rows(i).Item("memo")) Then
                                'print receipt
                                ART = dsMDB.Tables(0).Rows(i).Item("TotalForSale").ToString.Split("|"c)

                                ' ART(2) is the third pipe-separated part of TotalForSale, so that
                                ' field must have at least three parts. For example, "x|y|25.00"
                                ' with customer 42 and theID 1007 gives "RCPT|25.00|42|1007".
                                TheBigList.Items.Add("RCPT|" & ART(2) & "|" & dsMDB.Tables(0).Rows(i).Item("CustomerID") & "|" & dsMDB.Tables(0).Rows(i).Item("theID"))

                                lastCust = dsMDB.Tables(0).Rows(i).Item("CustomerID")
                                lastMemo = (dsMDB.Tables(0).Rows(i).Item("memo"))
                            End If
skpRec:
                        Next
                        dsMDB.Clear()
                        dsMDB.Dispose()
                        dsMDB = Nothing
                    End If
                End If
            End If

            If TickOrEnv0.Checked = True Or TickOrEnv2.Checked = True Then 'Print Ticket
                ' The ticket pass queries every column again because the ticket line needs
                ' ServiceCharge, FullShowName, PriceCode, timestamp and the first column of the
                ' row.
                ds = theDBClass.getDatasetSubset(1, "Select * FROM [financials] WHERE [TransactionType]='SOLD' and [PurchCategory]=9 and [Internet]=True " & tStr, "")
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving INTERNETSales: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If

                If Not ds Is Nothing Then
                    If ds.Tables(0).Rows.Count <> 0 Then
                        dsMDB = ds.Copy

                        For i = 0 To dsMDB.Tables(0).Rows.Count - 1
                            If ONLYUnprintedChk.Checked = True Then
                                ds = New DataSet
                                ds = theDBClass.getGlbDataset("MT_DBases\Transactions.mdb", "SELECT Seats FROM [Transactions] WHERE [Show]='" & dsMDB.Tables(0).Rows(i).Item("show").ToString.Replace("'", "''") & "' and [Performance]='" & dsMDB.Tables(0).Rows(i).Item("Performance").ToString.Replace("'", "''") & "' and [CustomerID]=" & dsMDB.Tables(0).Rows(i).Item("CustomerID") & " and [Seats]='" & dsMDB.Tables(0).Rows(i).Item("Seat").ToString.Replace("'", "''") & "' and [TransType] <> 'InternetSALE'")
                                If theDBClass.DBErrorString <> "" Then
                                    MsgBox("There was an error retrieving TRANSACTIONs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                    Me.Cursor = Cursors.Default
                                    Exit Sub
                                End If
                                If Not ds Is Nothing Then
                                    If ds.Tables(0).Rows.Count <> 0 Then
                                        ds.Clear()
                                        ds.Dispose()
                                        ds = Nothing
                                        GoTo skpThis
                                    End If
                                End If
                            End If

                            ART = dsMDB.Tables(0).Rows(i).Item("TotalForSale").ToString.Split("|"c)
                            ds = New DataSet
                            ' ShowID is looked up by the Show value plus "_1". A row with no
                            ' match in TheShows is skipped.
                            ds = theDBClass.getDatasetSubset(1, "Select ShowID from [TheShows] where [TheShows] = '" & dsMDB.Tables(0).Rows(i).Item("Show").ToString.Replace("'", "''") & "_1'", "")
                            If ds Is Nothing OrElse ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then GoTo skpThis
                            ' Builds a twelve-field ticket line: ServiceCharge, FullShowName,
                            ' Show, Performance, Seat, AmountThisSeat, PriceCode, CustomerID,
                            ' ART(2), timestamp, ShowID, then the row's first column. The
                            ' timestamp format forces seconds to zero, so 15:07:45 prints as
                            ' 15:07:00.
                            TheBigList.Items.Add(dsMDB.Tables(0).Rows(i).Item("ServiceCharge") & "|" & dsMDB.Tables(0).Rows(i).Item("FullShowName") & "|" & dsMDB.Tables(0).Rows(i).Item("Show") & "|" & dsMDB.Tables(0).Rows(i).Item("Performance") & "|" & dsMDB.Tables(0).Rows(i).Item("Seat") & "|" & dsMDB.Tables(0).Rows(i).Item("AmountThisSeat") & "|" & dsMDB.Tables(0).Rows(i).Item("PriceCode") & "|" & dsMDB.Tables(0).Rows(i).Item("CustomerID") & "|" & ART(2) & "|" & Format(CDate(dsMDB.Tables(0).Rows(i).Item("timestamp")), "MM-dd-yy HH:mm:00") & "|" & ds.Tables(0).Rows(0).Item(0) & "|" & dsMDB.Tables(0).Rows(i).Item(0))
                            ds.Clear()
                            ds.Dispose()
                            ds = Nothing
skpThis:
                        Next
                    End If
                End If
            End If
        Else
            ' Sorting by CustomerID puts each customer's rows next to each other, so the
            ' consecutive receipt check below sees each purchase as one run.
            tStr = tStr & " ORDER BY [CustomerID]"
            Try
                ' A fresh copy of the MT_Report.mdb template replaces any earlier Report.mdb. A
                ' delete error is swallowed, and a copy error stops the print with a message.
                File.Delete(Application.StartupPath & "\Reports\Report.mdb")
            Catch exc As Exception
            End Try

            Try
                ' Overwrites any existing file (last argument True). The template is taken from
                ' the driveMap location.
                File.Copy(driveMap & "\MT_DBases\MT_Report.mdb", Application.StartupPath & "\Reports\Report.mdb", True)
            Catch exr As Exception
                MsgBox("There was an error creating the REPORT MDB: " & exr.Message, MsgBoxStyle.Information, "Sorry")
                Me.Cursor = Cursors.Default
                Exit Sub
            End Try
			
			' One command object is reused for every INSERT, and its text and connection are set
			' again before each run.
			Dim tCmd As OleDbCommand = New OleDbCommand

            ' If the connection fails, the global connection is closed as well and nothing is
            ' printed.
            If theDBClass.RPTDBConnect(Application.StartupPath & "\Reports\Report.mdb") = False Then
                MsgBox("There was an error connecting to the REPORT MDB: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                theDBClass.CloseGlbDB()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            Dim SQLstr As String = "INSERT INTO [Fields] ("

            TheBigList.Items.Clear()

            ' Receipts and tickets are both written to [Fields]: Field1 holds the customer sort
            ' key and Field3 holds the same print line the OrderOpt0 path would add directly.
            If TickOrEnv1.Checked = True Or TickOrEnv2.Checked = True Then 'Receipt
                ds = theDBClass.getDatasetSubset(1, "Select distinct [theID], [show], [performance], [seat], [TotalForSale], [CustomerID], [memo] FROM [financials] WHERE [TransactionType]='SOLD' and [PurchCategory]=9 and [Internet]=True " & tStr, "")

                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving INTERNETSales: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    theDBClass.CloseGlbDB()
                    theDBClass.CloseRPTDB()
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If

                If Not ds Is Nothing Then
                    If ds.Tables(0).Rows.Count <> 0 Then
                        dsMDB = ds.Copy

                        For i = 0 To dsMDB.Tables(0).Rows.Count - 1
                            If ONLYUnprintedChk.Checked = True Then
                                ds = New DataSet
                                ds = theDBClass.getGlbDataset("MT_DBases\Transactions.mdb", "SELECT Seats FROM [Transactions] WHERE [Show]='" & dsMDB.Tables(0).Rows(i).Item("show").ToString.Replace("'", "''") & "' and [Performance]='" & dsMDB.Tables(0).Rows(i).Item("Performance").ToString.Replace("'", "''") & "' and [CustomerID]=" & dsMDB.Tables(0).Rows(i).Item("CustomerID") & " and [Seats]='" & dsMDB.Tables(0).Rows(i).Item("Seat").ToString.Replace("'", "''") & "' and [TransType] <> 'InternetSALE'")
                                If theDBClass.DBErrorString <> "" Then
                                    MsgBox("There was an error retrieving TRANSACTIONs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                    Me.Cursor = Cursors.Default
                                    Exit Sub
                                End If
                                If Not ds Is Nothing Then
                                    If ds.Tables(0).Rows.Count <> 0 Then
                                        ds.Clear()
                                        ds.Dispose()
                                        ds = Nothing
                                        GoTo skpRcpt
                                    End If
                                End If
                            End If

                            ' lastMemo and lastCust are updated before the customer lookup, and
                            ' lastCust is reused as the CustomerID inside the INSERT text.
                            If lastCust <> dsMDB.Tables(0).Rows(i).Item("CustomerID") OrElse lastMemo <> (dsMDB.Tables(0).Rows(i).Item("memo")) Then
                                'print receipt
                                lastMemo = (dsMDB.Tables(0).Rows(i).Item("memo"))
                                lastCust = dsMDB.Tables(0).Rows(i).Item("CustomerID")

                                ds = New DataSet
                                ' The customer is looked up once for each receipt emitted, with no
                                ' caching across rows.
                                ds = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & dsMDB.Tables(0).Rows(i).Item("CustomerID"), "")
                                If theDBClass.DBErrorString <> "" Then
                                    MsgBox("There was an error retrieving CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                    theDBClass.CloseGlbDB()
                                    theDBClass.CloseRPTDB()
                                    Me.Cursor = Cursors.Default
                                    Exit Sub
                                End If
                                ' With no dataset or no matching customer, the key becomes
                                ' "{Unknown}", and all such rows sort together under that one key.
                                If ds Is Nothing Then
                                    custName = "{Unknown}"
                                Else
                                    If ds.Tables(0).Rows.Count = 0 Then
                                        custName = "{Unknown}"
                                    Else
                                        ' Receipt keys take the same "Last, First" form as the
                                        ' ticket keys below, so the ORDER BY [Field1] query at the
                                        ' end keeps a customer's receipt with their tickets.
                                        custName = ds.Tables(0).Rows(0).Item("LastName") & ", " & ds.Tables(0).Rows(0).Item("FirstName")
                                        ds.Clear()
                                        ds.Dispose()
                                        ds = Nothing
                                    End If
                                End If
								
                                ART = dsMDB.Tables(0).Rows(i).Item("TotalForSale").ToString.Split("|"c)

                                ' Doubles quotes in the key and the total, so "O'Neil, Pat" is
                                ' stored as "O''Neil, Pat". An INSERT that throws is ignored, and
                                ' that receipt is simply missing from the printed list.
                                SQLstr = "INSERT INTO [Fields] ([Field1],  [Field3]) VALUES ('" & custName.Replace("'", "''") & "', " & "'RCPT|" & ART(2).Replace("'", "''") & "|" & lastCust & "|" & dsMDB.Tables(0).Rows(i).Item("theID") & "')"
                                tCmd.CommandText = SQLstr
                                tCmd.Connection = theDBClass.RPTDBConn
                                Try
                                    tCmd.ExecuteNonQuery()
                                Catch exrP As Exception

                                End Try
                            End If
skpRcpt:
                        Next
                        dsMDB.Clear()
                        dsMDB.Dispose()
                        dsMDB = Nothing
                    End If
                End If
            End If

            If TickOrEnv0.Checked = True Or TickOrEnv2.Checked = True Then 'Print Ticket
                ds = theDBClass.getDatasetSubset(1, "Select * FROM [financials] WHERE [TransactionType]='SOLD' and [PurchCategory]=9 and [Internet]=True " & tStr, "")
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving INTERNETSales: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    theDBClass.CloseGlbDB()
                    theDBClass.CloseRPTDB()
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If

                If Not ds Is Nothing Then
                    If ds.Tables(0).Rows.Count <> 0 Then
                        dsMDB = ds.Copy

                        For i = 0 To dsMDB.Tables(0).Rows.Count - 1
                            If ONLYUnprintedChk.Checked = True Then
                                ds = New DataSet
                                ds = theDBClass.getGlbDataset("MT_DBases\Transactions.mdb", "SELECT Seats FROM [Transactions] WHERE [Show]='" & dsMDB.Tables(0).Rows(i).Item("show").ToString.Replace("'", "''") & "' and [Performance]='" & dsMDB.Tables(0).Rows(i).Item("Performance").ToString.Replace("'", "''") & "' and [CustomerID]=" & dsMDB.Tables(0).Rows(i).Item("CustomerID") & " and [Seats]='" & dsMDB.Tables(0).Rows(i).Item("Seat").ToString.Replace("'", "''") & "' and [TransType] <> 'InternetSALE'")
                                If theDBClass.DBErrorString <> "" Then
                                    MsgBox("There was an error retrieving TRANSACTIONs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                    theDBClass.CloseGlbDB()
                                    theDBClass.CloseRPTDB()
                                    Me.Cursor = Cursors.Default
                                    Exit Sub
                                End If
                                If Not ds Is Nothing Then
                                    If ds.Tables(0).Rows.Count <> 0 Then
                                        ds.Clear()
                                        ds.Dispose()
                                        ds = Nothing
                                        GoTo skpLolo
                                    End If
                                End If
                            End If

                            ' Each ticket row looks up its customer again, even when the row above
                            ' was for the same customer.
                            ds = New DataSet
                            ds = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & dsMDB.Tables(0).Rows(i).Item("CustomerID"), "")
                            If theDBClass.DBErrorString <> "" Then
                                MsgBox("There was an error retrieving CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                theDBClass.CloseGlbDB()
                                theDBClass.CloseRPTDB()
                                Me.Cursor = Cursors.Default
                                Exit Sub
                            End If
                            If ds Is Nothing Then
                                custName = "{Unknown}"
                            Else
                                If ds.Tables(0).Rows.Count = 0 Then
                                    custName = "{Unknown}"
                                Else
                                    custName = ds.Tables(0).Rows(0).Item("LastName") & ", " & ds.Tables(0).Rows(0).Item("FirstName")
                                    ds.Clear()
                                    ds.Dispose()
                                    ds = Nothing
                                End If
                            End If

                            ART = dsMDB.Tables(0).Rows(i).Item("TotalForSale").ToString.Split("|"c)
                            ds = New DataSet
                            ' Derives the show name from FullShowName by dropping its first three
                            ' characters and cutting at the last underscore. For example,
                            ' "ABCMyShow_2" gives "MyShow", so the lookup asks for "MyShow_1".
                            ' FullShowName must be longer than three characters and have an
                            ' underscore after them, or Substring throws.
                            newName = dsMDB.Tables(0).Rows(i).Item("FullShowName").ToString.Substring(3)
                            newName = newName.Substring(0, newName.LastIndexOf("_"))
                            ds = theDBClass.getDatasetSubset(1, "Select ShowID from [TheShows] where [TheShows] = '" & newName.Replace("'", "''") & "_1'", "")
                            ' A ticket with no matching ShowID is not inserted, so it is never
                            ' printed.
                            If ds Is Nothing OrElse ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then GoTo skpLolo

                            SQLstr = "INSERT INTO [Fields] ([Field1],  [Field3]) VALUES ('" & custName.Replace("'", "''") & "', " & "'"

                            ' The whole ticket line is built first and then has its quotes doubled
                            ' in one step, so any apostrophe in a show name or seat is stored as
                            ' typed.
                            SQLstr = SQLstr & CStr(dsMDB.Tables(0).Rows(i).Item("ServiceCharge") & "|" & dsMDB.Tables(0).Rows(i).Item("FullShowName") & "|" & dsMDB.Tables(0).Rows(i).Item("Show") & "|" & dsMDB.Tables(0).Rows(i).Item("Performance") & "|" & dsMDB.Tables(0).Rows(i).Item("Seat") & "|" & dsMDB.Tables(0).Rows(i).Item("AmountThisSeat") & "|" & dsMDB.Tables(0).Rows(i).Item("PriceCode") & "|" & dsMDB.Tables(0).Rows(i).Item("CustomerID") & "|" & ART(2) & "|" & Format(CDate(dsMDB.Tables(0).Rows(i).Item("timestamp")), "MM-dd-yy HH:mm:00") & "|" & ds.Tables(0).Rows(0).Item(0) & "|" & dsMDB.Tables(0).Rows(i).Item(0)).Replace("'", "''") & "')"

                            tCmd.CommandText = SQLstr
                            tCmd.Connection = theDBClass.RPTDBConn
                            Try
                                ' A failed ticket INSERT is ignored the same way as a failed
                                ' receipt INSERT.
                                tCmd.ExecuteNonQuery()
                            Catch exrP As Exception

                            End Try

                            ds.Clear()
                            ds.Dispose()
                            ds = Nothing
skpLolo:
                        Next
                        dsMDB.Clear()
                        dsMDB.Dispose()
                        dsMDB = Nothing
                    End If
                End If
            End If

            ds = New DataSet
            ' Reads back every inserted line sorted by customer key.
            ds = theDBClass.getRPTDataset("\Reports\Report.mdb", "Select * from [Fields] ORDER BY [Field1]")

            ' Only the global connection is closed on this error path.
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the REPORTs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                theDBClass.CloseGlbDB()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count <> 0 Then
                For i = 0 To ds.Tables(0).Rows.Count - 1
                    ' Only Field3, the print line, goes into the list, so PrintBlockTickets gets
                    ' the same line format in both ordering modes.
                    TheBigList.Items.Add(ds.Tables(0).Rows(i).Item("Field3"))
                Next
                ds.Clear()
                ds.Dispose()
                ds = Nothing
            End If
		End If


        ' Either no sales matched, or every one was skipped (already transacted, no ShowID, or a
        ' failed INSERT). In that case the connections are closed and nothing is printed.
        If TheBigList.Items.Count = 0 Then
            MsgBox("There are no Internet Sales for the time period.", MsgBoxStyle.Information, "Sorry")

            Try
                theDBClass.CloseGlbDB()
                theDBClass.CloseRPTDB()
            Catch exC As Exception
            End Try

            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Try
            theDBClass.CloseGlbDB()
            theDBClass.CloseRPTDB()
        Catch exC As Exception
        End Try

        Me.Cursor = Cursors.Default

        ' ignoreThis is set to True only while PrintBlockTickets runs and reset to False right
        ' after.
        ignoreThis = True
        PrintBlockTickets("TICKET_PRINT", True)
        ignoreThis = False

        ' After printing, the work list and seat list are emptied. The selection-changed handler
        ' for the performance list is then called again with this click's sender and arguments so
        ' the seat display is rebuilt.
        TheBigList.Items.Clear()
        SeatList.Items.Clear()

        PerfList_SelectedIndexChanged(eventSender, eventArgs)

        ' The selected-seat count and its label are reset to zero to match the emptied seat list.
        seatsSelected = 0
        SeatsLbl2.Text = "Seats Selected #" & seatsSelected
	End Sub
End Class
