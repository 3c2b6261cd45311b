' Reprints every sold ticket or receipt for yesterday or a chosen timeframe from the financials
' table. It fills TheBigList with pipe-delimited entries and hands them to PrintBlockTickets.
' OrderOpt0 picks a direct listing in query order; otherwise each row goes through a scratch
' Access file rebuilt from a template, where it is tagged with the customer's name and then read
' back sorted by that name. TickOrEnv1 keeps one entry per run of rows sharing a CustomerID, while
' the other choice lists every sale with show, seat and price detail. Once the report file has
' been opened through theDBClass's global connection, the error exits and the final step close
' that connection.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.IO
Partial Public Class frmSell
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs the whole reprint in order: confirm with the user, build the WHERE tail, collect
    ''' entries into TheBigList by one of four paths (OrderOpt0 crossed with TickOrEnv1), then print
    ''' and reset the seat selection. Each database error shown ends the handler before anything is
    ''' printed.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim where_params As String = ""
        Dim upToTime As Date
        Dim fromTime As Date
        ' DSfields is reused for one query after another; dsPayMethods holds a copy of the
        ' financials rows while DSfields is taken over by the customer lookups.
        Dim DSfields, dsPayMethods As DataSet
        Dim i As Integer
        Dim answer As DialogResult
        Dim cust As String
        ' Starts at -1 so the first row read counts as a new customer, unless its CustomerID is
        ' itself -1.
        Dim CustomerId As Integer = -1
        Dim tickprice As Decimal
        Dim sa() As String

        ' The two branches differ only in the confirmation wording; Cancel leaves before any query
        ' runs.
        If TickOrEnv0.Checked Then
            ' The '(Including Internet Sales.)' note is shown when IncludeInternetChk is
            ' unchecked, which matches the filter below: a checked box leaves internet rows out.
            answer = MsgBox("You are about to re-print ALL TICKET PURCHASES for " & IIf(TFOption0.Checked, "Yesterday.", "The Timeframe indicated.") & IIf(IncludeInternetChk.Checked = False, " (Including Internet Sales.)", "") & vbCrLf & vbCrLf & "Click 'OK' to Continue, else 'Cancel'", MsgBoxStyle.Question + MsgBoxStyle.OkCancel, "Are You Sure?")
            If answer = DialogResult.Cancel Then Exit Sub
        Else
            answer = MsgBox("You are about to re-print ALL RECEIPTS for " & IIf(TFOption0.Checked, "Yesterday.", "The Timeframe indicated.") & IIf(IncludeInternetChk.Checked = False, " (Including Internet Sales.)", "") & vbCrLf & vbCrLf & "Click 'OK' to Continue, else 'Cancel'", MsgBoxStyle.Question + MsgBoxStyle.OkCancel, "Are You Sure?")
            If answer = DialogResult.Cancel Then Exit Sub
        End If

        ' where_params is pasted after the category test in every financials query below, so its
        ' text becomes part of each WHERE clause; upToTime and fromTime are not read again in this
        ' handler.
        getPrintTimeframe(where_params, upToTime, fromTime)

        If IncludeInternetChk.Checked = True Then
            ' Checked means internet sales are excluded from every path.
            where_params = where_params & " and [Internet]=False "
        End If
        ' Only the per-sale listing is sorted here. With TickOrEnv1 checked, rows arrive in
        ' whatever order the database returns, and the one-per-customer check below collapses only
        ' consecutive rows that share a CustomerID.
        If TickOrEnv1.Checked = False Then where_params = where_params & " ORDER BY [CustomerID], [TimeStamp]"

        DSfields = New DataSet
        dsPayMethods = New DataSet

        ' OrderOpt0 lists rows straight from financials; otherwise rows pass through the
        ' Report.mdb scratch table so they can be sorted by customer name.
        If OrderOpt0.Checked = True Then
            TheBigList.Items.Clear()
            If TickOrEnv1.Checked Then
                If IM_PELRADOR Then
                    ' With IM_PELRADOR set, category -96 sales are reprinted along with category
                    ' 9.
                    DSfields = theDBClass.getDatasetSubset(1, "Select distinct [theID], [TotalForSale], [CustomerID], [memo] FROM [financials] WHERE [TransactionType]='SOLD' and ([PurchCategory]=9 or [PurchCategory]=" & -96 & ")" & where_params, "")
                Else
                    DSfields = theDBClass.getDatasetSubset(1, "Select distinct [theID], [TotalForSale], [CustomerID], [memo] FROM [financials] WHERE [TransactionType]='SOLD' and [PurchCategory]=9 " & where_params, "")
                End If
                ' No connection has been opened on this path, so the error exit has nothing to
                ' close.
                If theDBClass.DBErrorString <> "" Then : MsgBox("There was an error retrieving INTERNETSales: " & theDBClass.DBErrorString, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Sorry") : Exit Sub : End If
                If Not DSfields Is Nothing Then
                    If DSfields.Tables(0).Rows.Count <> 0 Then
                        For i = 0 To DSfields.Tables(0).Rows.Count - 1
                            ' Adds one entry per run of rows with the same CustomerID, taken from
                            ' the run's first row. For example, CustomerIDs 5, 5, 7 give two
                            ' entries.
                            If CustomerId <> DSfields.Tables(0).Rows(i)("CustomerID") Then
                                CustomerId = DSfields.Tables(0).Rows(i)("CustomerID")
                                ' TotalForSale is split on '|' and its first three parts are
                                ' summed with Val, so it needs at least three parts or sa(1)/sa(2)
                                ' throws. For example, '12.50|1.25|0' gives 13.75; parts that are
                                ' not numeric count as 0.
                                sa = DSfields.Tables(0).Rows(i)("TotalForSale").ToString.Split(Chr(124))
                                tickprice = 0.0
                                If Val(sa(0)) <> 0 Then tickprice = Val(sa(0))
                                If Val(sa(1)) <> 0 Then tickprice += Val(sa(1))
                                If Val(sa(2)) <> 0 Then tickprice += Val(sa(2))
                                ' The entry layout is blank|price|CustomerID|theID; the leading
                                ' pipe leaves the first field empty.
                                TheBigList.Items.Add("|" & tickprice & "|" & DSfields.Tables(0).Rows(i)("CustomerID") & "|" & DSfields.Tables(0).Rows(i)("theID"))
                            End If
                        Next i
                        DSfields.Clear()
                        DSfields.Dispose()
                        DSfields = Nothing
                    End If
                End If
            Else
                ' Original before adding theID
                If IM_PELRADOR Then
                    ' The per-sale listing reads every column so each seat row can be rebuilt in
                    ' full.
                    DSfields = theDBClass.getDatasetSubset(1, "Select * FROM [financials] WHERE [TransactionType]='SOLD' and ([PurchCategory]=9 or [PurchCategory]=" & -96 & ")" & where_params, "")
                Else
                    DSfields = theDBClass.getDatasetSubset(1, "Select * FROM [financials] WHERE [TransactionType]='SOLD' and [PurchCategory]=9 " & where_params, "")
                End If
                If theDBClass.DBErrorString <> "" Then : MsgBox("There was an error retrieving INTERNETSales: " & theDBClass.DBErrorString, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Sorry") : Exit Sub : End If
                If Not DSfields Is Nothing Then
                    If DSfields.Tables(0).Rows.Count <> 0 Then
                        For i = 0 To DSfields.Tables(0).Rows.Count - 1
                            sa = DSfields.Tables(0).Rows(i)("TotalForSale").ToString.Split(Chr(124))
                            tickprice = 0.0
                            If Val(sa(0)) <> 0 Then tickprice = Val(sa(0))
                            If Val(sa(1)) <> 0 Then tickprice += Val(sa(1))
                            If Val(sa(2)) <> 0 Then tickprice += Val(sa(2))
                            ' Builds ten fields in fixed order: ServiceCharge, FullShowName, Show,
                            ' Performance, Seat, AmountThisSeat, PriceCode, CustomerID, the summed
                            ' price, and the timestamp as MM-dd-yy HH:mm with seconds forced to
                            ' 00.
                            TheBigList.Items.Add(DSfields.Tables(0).Rows(i)("ServiceCharge") & "|" & _
                                                 DSfields.Tables(0).Rows(i)("FullShowName") & "|" & _
                                                 DSfields.Tables(0).Rows(i)("Show") & "|" & _
                                                 DSfields.Tables(0).Rows(i)("Performance") & "|" & _
                                                 DSfields.Tables(0).Rows(i)("Seat") & "|" & _
                                                 DSfields.Tables(0).Rows(i)("AmountThisSeat") & "|" & _
                                                 DSfields.Tables(0).Rows(i)("PriceCode") & "|" & _
                                                 DSfields.Tables(0).Rows(i)("CustomerID") & "|" & _
                                                 tickprice & "|" & _
                                                 Format(CDate(DSfields.Tables(0).Rows(i)("timestamp")), "MM-dd-yy HH:mm:00"))
                        Next i
                        DSfields.Clear()
                        DSfields.Dispose()
                        DSfields = Nothing
                    End If
                End If
            End If
        Else
            ' An ENVELOOP

            ' DB-generic (from anywhwere) create empty Report

            Try : File.Delete(Application.StartupPath & "\Reports\Report.mdb") : Catch ex As Exception : End Try
            ' Copy with overwrite True replaces last run's report file with the MT_Report
            ' template. A delete error is swallowed, and a copy error stops the reprint with a
            ' message.
            Try : File.Copy(driveMap & "\MT_DBases\MT_Report.mdb", Application.StartupPath & "\Reports\Report.mdb", True) : Catch ex As Exception : MsgBox("Error creating REPORTS: " & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Sorry") : Exit Sub : End Try
            ' One command is reused for every INSERT below, with its parameters cleared before
            ' each one.
            Dim RPTcmd As OleDbCommand = New OleDbCommand
            ' ArchDBConnect points theDBClass's global connection at the freshly copied report
            ' file. RPTcmd borrows that connection, so every exit from here on calls CloseGlbDB.
            If theDBClass.ArchDBConnect(Application.StartupPath & "\Reports\Report.mdb") = False Then
                MsgBox("Error opening REPORTS: " & theDBClass.DBErrorString)
                Exit Sub
            End If
            RPTcmd.Connection = theDBClass.glbDBConn

            ' This starting text is replaced by the full INSERT statement before the command runs.
            Dim InsertString As String = "INSERT INTO [Fields] ("
            TheBigList.Items.Clear()
            ' Original before adding theID
            If TickOrEnv1.Checked Then

                If IM_PELRADOR Then
                    ' Same one-per-customer query as the direct path, again with no ORDER BY
                    ' appended.
                    DSfields = theDBClass.getDatasetSubset(1, "Select distinct [theID],[TotalForSale], [CustomerID], [memo] FROM [financials] WHERE [TransactionType]='SOLD' and ([PurchCategory]=9 or [PurchCategory]=" & -96 & ")" & where_params, "")
                Else
                    DSfields = theDBClass.getDatasetSubset(1, "Select distinct [theID],[TotalForSale], [CustomerID], [memo] FROM [financials] WHERE [TransactionType]='SOLD' and [PurchCategory]=9 " & where_params, "")
                End If
                If theDBClass.DBErrorString <> "" Then : MsgBox("There was an error retrieving FINANCIALs" & theDBClass.DBErrorString, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Sorry") : theDBClass.CloseGlbDB() : Exit Sub : End If
                If Not DSfields Is Nothing Then
                    If DSfields.Tables(0).Rows.Count <> 0 Then
                        ' The copy keeps the financials rows while DSfields is reassigned to each
                        ' customer lookup inside the loop.
                        dsPayMethods = DSfields.Copy()
                        For i = 0 To dsPayMethods.Tables(0).Rows.Count - 1
                            If CustomerId <> dsPayMethods.Tables(0).Rows(i)("CustomerID") Then
                                CustomerId = dsPayMethods.Tables(0).Rows(i)("CustomerID")
                                DSfields = New DataSet
                                ' CustomerID is concatenated straight into the SQL text, so the
                                ' query works only while that value is numeric.
                                DSfields = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & dsPayMethods.Tables(0).Rows(i)("CustomerID"), "")
                                If theDBClass.DBErrorString <> "" Then : MsgBox("There was an error retrieving CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Sorry") : theDBClass.CloseGlbDB() : Exit Sub : End If
                                ' A Nothing result or an empty lookup falls back to '{Unknown}',
                                ' and all such entries sort together under that text in the final
                                ' read-back.
                                If DSfields Is Nothing OrElse DSfields.Tables(0).Rows.Count = 0 Then
                                    cust = "{Unknown}"
                                Else
                                    cust = DSfields.Tables(0).Rows(0)("LastName") & ", " & DSfields.Tables(0).Rows(0)("FirstName")
                                    DSfields.Clear()
                                    DSfields.Dispose()
                                    DSfields = Nothing
                                End If

                                sa = dsPayMethods.Tables(0).Rows(i)("TotalForSale").ToString.Split(Chr(124))
                                tickprice = 0.0
                                If Val(sa(0)) <> 0 Then tickprice = Val(sa(0))
                                If Val(sa(1)) <> 0 Then tickprice += Val(sa(1))
                                If Val(sa(2)) <> 0 Then tickprice += Val(sa(2))

                                ' Only Field1 and Field3 are filled: Field1 holds the name used
                                ' for sorting, Field3 the entry that ends up in TheBigList. OleDb
                                ' binds '?' placeholders by position, so the two AddWithValue
                                ' calls must stay in this order.
                                InsertString = "INSERT INTO [Fields] ([Field1],  [Field3]) VALUES (?, ?)"
                                RPTcmd.CommandText = InsertString
                                RPTcmd.Parameters.Clear()
                                RPTcmd.Parameters.AddWithValue("@Field1", cust)
                                RPTcmd.Parameters.AddWithValue("@Field3", CStr("|" & tickprice & "|" & dsPayMethods.Tables(0).Rows(i)("CustomerID") & "|" & dsPayMethods.Tables(0).Rows(i)("theID")))
                                ' Insert failures are swallowed, so a row that fails to insert
                                ' silently drops out of the reprint.
                                Try : RPTcmd.ExecuteNonQuery() : Catch ex As Exception : End Try

                            End If
                        Next i

                        dsPayMethods.Clear()
                        dsPayMethods.Dispose()
                        dsPayMethods = Nothing

                    End If
                End If
            Else
                ' Original before adding theID

                If IM_PELRADOR Then
                    DSfields = theDBClass.getDatasetSubset(1, "Select * FROM [financials] WHERE [TransactionType]='SOLD' and ([PurchCategory]=9 or [PurchCategory]=" & -96 & ")" & where_params, "")
                Else
                    DSfields = theDBClass.getDatasetSubset(1, "Select * FROM [financials] WHERE [TransactionType]='SOLD' and [PurchCategory]=9 " & where_params, "")
                End If
                ' This message does not stop the handler; with Nothing, the row loop is skipped
                ' and the report table stays empty.
                If DSfields Is Nothing Then MsgBox("Nothing from FINANCIALS")
                If theDBClass.DBErrorString <> "" Then : MsgBox("There was an error retrieving FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Sorry") : theDBClass.CloseGlbDB() : Exit Sub : End If
                If Not DSfields Is Nothing Then
                    If DSfields.Tables(0).Rows.Count <> 0 Then
                        ' On the per-sale path, every financials row gets its own customer lookup
                        ' and report row, with no grouping.
                        dsPayMethods = DSfields.Copy

                        For i = 0 To dsPayMethods.Tables(0).Rows.Count - 1
                            DSfields = New DataSet
                            DSfields = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & dsPayMethods.Tables(0).Rows(i)("CustomerID"), "")
                            If theDBClass.DBErrorString <> "" Then : MsgBox("There was an error retrieving CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Sorry") : theDBClass.CloseGlbDB() : Exit Sub : End If
                            If DSfields Is Nothing OrElse DSfields.Tables(0).Rows.Count = 0 Then
                                cust = "{Unknown}"
                            Else
                                cust = DSfields.Tables(0).Rows(0)("LastName") & ", " & DSfields.Tables(0).Rows(0)("FirstName")
                                DSfields.Clear()
                                DSfields.Dispose()
                                DSfields = Nothing
                            End If


                            ' Same three-part price sum as the other paths, with the same need for
                            ' at least three '|' parts.
                            sa = dsPayMethods.Tables(0).Rows(i)("TotalForSale").ToString.Split(Chr(124))
                            tickprice = 0.0
                            If Val(sa(0)) <> 0 Then tickprice = Val(sa(0))
                            If Val(sa(1)) <> 0 Then tickprice += Val(sa(1))
                            If Val(sa(2)) <> 0 Then tickprice += Val(sa(2))

                            'Here's a stupid trick to get away from putting in all of those damn values...
                            InsertString = "INSERT INTO [Fields] ([Field1],  [Field3]) VALUES (?, ?)"
                            RPTcmd.CommandText = InsertString
                            RPTcmd.Parameters.Clear()
                            RPTcmd.Parameters.AddWithValue("@Field1", cust)
                            ' Field3 uses the same ten-field layout as the direct per-sale
                            ' listing, so TheBigList receives the same entry format whichever path
                            ' built it.
                            RPTcmd.Parameters.AddWithValue("@Field3", CStr(dsPayMethods.Tables(0).Rows(i)("ServiceCharge") & "|" & dsPayMethods.Tables(0).Rows(i)("FullShowName") & "|" & dsPayMethods.Tables(0).Rows(i)("Show") & "|" & dsPayMethods.Tables(0).Rows(i)("Performance") & "|" & dsPayMethods.Tables(0).Rows(i)("Seat") & "|" & dsPayMethods.Tables(0).Rows(i)("AmountThisSeat") & "|" & dsPayMethods.Tables(0).Rows(i)("PriceCode") & "|" & dsPayMethods.Tables(0).Rows(i)("CustomerID") & "|" & tickprice & "|" & Format(CDate(dsPayMethods.Tables(0).Rows(i)("timestamp")), "MM-dd-yy HH:mm:00")))
                            Try : RPTcmd.ExecuteNonQuery() : Catch ex As Exception : End Try

                            ' When the customer was found, DSfields is already Nothing, so Clear
                            ' throws and the Try discards the error. This cleanup only does real
                            ' work after an empty lookup.
                            Try
                                DSfields.Clear()
                                DSfields.Dispose()
                                DSfields = Nothing
                            Catch ex As Exception
                            End Try

                        Next i

                        dsPayMethods.Clear()
                        dsPayMethods.Dispose()
                        dsPayMethods = Nothing
                    End If
                End If
            End If

            ' finally, put the data from REPORTS into TheBigList
            DSfields = New DataSet
            ' Reading back with ORDER BY [Field1] is what puts this path's entries in 'LastName,
            ' FirstName' order; only Field3 is copied into TheBigList.
            DSfields = theDBClass.getRPTDataset("\Reports\Report.mdb", "Select * from [Fields] ORDER BY [Field1]")
            If theDBClass.DBErrorString <> "" Then : MsgBox("There was an error retrieving the REPORTs: " & theDBClass.DBErrorString, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Sorry") : theDBClass.CloseGlbDB() : Exit Sub : End If
            If Not DSfields Is Nothing Then
                If DSfields.Tables(0).Rows.Count <> 0 Then
                    For i = 0 To DSfields.Tables(0).Rows.Count - 1
                        TheBigList.Items.Add(DSfields.Tables(0).Rows(i)("Field3"))
                    Next i
                    DSfields.Clear()
                    DSfields.Dispose()
                    DSfields = Nothing
                End If
            End If

        End If

        ' An empty list covers every path finding nothing, including a dataset that came back
        ' Nothing. CloseGlbDB is wrapped in Try because the direct path never opened the report
        ' connection.
        If TheBigList.Items.Count = 0 Then
            MsgBox("There are no Sales for the time period.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Sorry")
            Try : theDBClass.CloseGlbDB() : Catch ex As Exception : End Try
        Else
            Try : theDBClass.CloseGlbDB() : Catch ex As Exception : End Try

            ' ignoreThis is raised only for the length of the print call and lowered right after,
            ' while TheBigList still holds the collected entries.
            ignoreThis = True
            PrintBlockTickets("TICKET_REPRINT", False)
            ignoreThis = False

            ' After printing, the lists and seat count are cleared, and
            ' PerfList_SelectedIndexChanged is rerun with the handler's own sender and arguments.
            TheBigList.Items.Clear()
            SeatList.Items.Clear()
            PerfList_SelectedIndexChanged(sender, e)
            seatsSelected = 0
            SeatsLbl2.Text = "Seats Selected #" & seatsSelected

        End If

    End Sub
End Class
