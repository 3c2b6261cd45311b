' Prints every ticket and receipt for non-Internet sales in a chosen timeframe. It builds one
' pipe-delimited entry per ticket or receipt in TheBigList and then hands the list to
' PrintBlockTickets. The handler confirms with the user, gets a WHERE fragment from
' getPrintTimeframe and reads SOLD rows with PurchCategory 9 from financials, optionally dropping
' sales that already have a matching Transactions row. With OrderOpt0 the entries go straight into
' the list in query order; otherwise each is written with the customer's name into a fresh report
' database, read back sorted by that name and then listed. After each database call
' theDBClass.DBErrorString is checked, and a non-empty value ends the handler with a message.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports System.IO.Ports
Imports System.Threading.Thread
Imports Microsoft.Win32
Imports System
Imports System.IO
Imports System.Management
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices

Partial Public Class frmSell
    Inherits System.Windows.Forms.Form

    '''''''''''''''''''''''' Print ALL Tickets
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim lowerDate, upperDate, thisDate As Date
        Dim b As Integer
        ' theDS is reused for every query and per-row lookup, while theDS2 holds the outer rows of
        ' the phase in progress so the loop can keep reading them as theDS is replaced.
        Dim theDS, theDS2 As DataSet
        Dim msgans As Windows.Forms.DialogResult
        Dim thisName As String
        Dim theRows() As DataRow
        Dim whereStr, lastFund, lastshowName As String
        ' whereStr starts empty and is filled by getPrintTimeframe below.
        whereStr = ""
        Dim theArr() As String
        Dim lastCustomer As Integer = -99
        ' lastCheck and lastMemo remember the CustomerID and memo of the last receipt written; a
        ' new receipt is made only when either of them changes.
        Dim lastCheck As Integer
        Dim lastMemo, theCustomer As String
        lastMemo = ""
        Try
            ' Any error from closing is swallowed, so this runs the same whether or not the report
            ' database was open.
            theDBClass.CloseRPTDB()
        Catch ex As Exception
        End Try
        ' TickOrEnv0 prints tickets only, TickOrEnv1 receipts only, and any other choice both; the
        ' same choice gates the receipt and ticket phases below, while TFOption0 only changes the
        ' wording of the prompt.
        If TickOrEnv0.Checked Then
            msgans = MsgBox("You are about to print ALL PURCHASES for " & IIf(TFOption0.Checked, "Yesterday.", "The Timeframe indicated.") & vbCrLf & vbCrLf & "Click 'OK' to Continue, else 'Cancel'", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Are You Sure?")
            If msgans = DialogResult.Cancel Then Exit Sub
        ElseIf TickOrEnv1.Checked Then
            msgans = MsgBox("You are about to print ALL Purchase RECEIPTS for " & IIf(TFOption0.Checked, "Yesterday.", "The Timeframe indicated.") & vbCrLf & vbCrLf & "Click 'OK' to Continue, else 'Cancel'", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Are You Sure?")
            If msgans = DialogResult.Cancel Then Exit Sub
        Else
            msgans = MsgBox("You are about to print ALL TICKETS and RECEIPTS for " & IIf(TFOption0.Checked, "Yesterday.", "The Timeframe indicated.") & vbCrLf & vbCrLf & "Click 'OK' to Continue, else 'Cancel'", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Are You Sure?")
            If msgans = DialogResult.Cancel Then Exit Sub
        End If
        ' whereStr is appended right after the Internet=False condition in every financials query,
        ' so it must be empty or begin with its own AND.
        getPrintTimeframe(whereStr, lowerDate, upperDate)
        theDS = New DataSet()
        theDS2 = New DataSet()
        Me.Cursor = Cursors.WaitCursor
        Dim theTrans As String
        Dim sqlStr As String
        ' The sentinel -1 together with the empty lastMemo makes the first row start a receipt
        ' unless that row's CustomerID is -1 and its memo is empty.
        lastCheck = -1
        ' With OrderOpt0, entries are listed in the order the queries return them and carry no
        ' customer name; the Else branch sorts them by customer name through the report database.
        If OrderOpt0.Checked Then

            TheBigList.Items.Clear()
            '''''''Internet
            If TickOrEnv1.Checked Or TickOrEnv2.Checked Then
                ' Receipt phase: only the columns a receipt needs are read, and the same SOLD,
                ' PurchCategory 9 and non-Internet filter is used as for tickets.
                theDS = theDBClass.getDatasetSubset(1, "Select distinct [theID], [show], [performance], [seat], [TotalForSale], [CustomerID], [memo] FROM [financials] WHERE [TransactionType]='SOLD' and [PurchCategory]=9 and [Internet]=False " & whereStr, "")
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving Sales: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                If Not theDS Is Nothing Then
                    If theDS.Tables(0).Rows.Count <> 0 Then
                        ' The outer rows are held in theDS2 so that theDS can be reassigned for
                        ' each Transactions lookup without losing the loop's source.
                        theDS2 = theDS.Copy
                        For b = 0 To theDS2.Tables(0).Rows.Count - 1
                            ' When regSalesChkBox is checked, a sale whose show, performance,
                            ' customer and seat match a Transactions row with a TransType other
                            ' than InternetSALE is left out of the print.
                            If regSalesChkBox.Checked Then
                                theDS = New DataSet()
                                ' Text values have single quotes doubled for the SQL literals;
                                ' CustomerID is placed unquoted, so it must be numeric.
                                theDS = theDBClass.getGlbDataset("MT_DBases\Transactions.mdb", "SELECT Seats FROM [Transactions] WHERE [Show]='" & theDS2.Tables(0).Rows(b).Item("show").ToString.Replace("'", "''") & "' and [Performance]='" & theDS2.Tables(0).Rows(b).Item("Performance").ToString.Replace("'", "''") & "' and [CustomerID]=" & theDS2.Tables(0).Rows(b).Item("CustomerID") & " and [Seats]='" & theDS2.Tables(0).Rows(b).Item("Seat").ToString.Replace("'", "''") & "' and [TransType] <> 'InternetSALE'")
                                If theDBClass.DBErrorString <> "" Then
                                    MsgBox("There was an error retrieving TRANSACTIONs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                    Me.Cursor = Cursors.Default
                                    Exit Sub
                                End If
                                If Not theDS Is Nothing Then
                                    If theDS.Tables(0).Rows.Count <> 0 Then
                                        ' A matching row means the sale is skipped, and the lookup
                                        ' set is released before moving on; a Nothing or empty
                                        ' result keeps the row.
                                        theDS.Clear()
                                        theDS.Dispose()
                                        theDS = Nothing
                                        Continue For
                                    End If
                                End If
                            End If
                            ' Only consecutive rows are compared, and this query has no ORDER BY,
                            ' so rows of one customer and memo that are not adjacent produce more
                            ' than one receipt.
                            If lastCheck <> theDS2.Tables(0).Rows(b).Item("CustomerID") OrElse lastMemo <> theDS2.Tables(0).Rows(b).Item("memo") Then
                                ' TotalForSale is a pipe-separated value "cash|check|credit". Its
                                ' three fields are added, so it must hold at least three fields or
                                ' the index throws.
                                theArr = theDS2.Tables(0).Rows(b).Item("TotalForSale").ToString.Split("|")
                                ' Receipt entries begin with the literal RCPT and have four
                                ' fields: RCPT, the sale's total, CustomerID and theID.
                                ' Ticket entries begin with ServiceCharge instead.
                                TheBigList.Items.Add("RCPT|" & Val(theArr(0)) + Val(theArr(1)) + Val(theArr(2)) & "|" & theDS2.Tables(0).Rows(b).Item("CustomerID") & "|" & theDS2.Tables(0).Rows(b).Item("theID"))
                                lastCheck = theDS2.Tables(0).Rows(b).Item("CustomerID")
                                lastMemo = theDS2.Tables(0).Rows(b).Item("memo")
                            End If
                        Next b
                        ' The outer rows are released once every sale has been turned into a
                        ' receipt or skipped.
                        theDS2.Clear()
                        theDS2.Dispose()
                        theDS2 = Nothing
                    End If
                End If
            End If
            If TickOrEnv0.Checked Or TickOrEnv2.Checked Then
                ' Ticket phase: full rows are read because the ticket entry needs ServiceCharge,
                ' FullShowName, AmountThisSeat, PriceCode and timestamp, and every row that passes
                ' the filters gives one ticket.
                theDS = theDBClass.getDatasetSubset(1, "Select * FROM [financials] WHERE [TransactionType]='SOLD' and [PurchCategory]=9 and [Internet]=False " & whereStr, "")
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving Sales: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                If Not theDS Is Nothing Then
                    If theDS.Tables(0).Rows.Count <> 0 Then
                        theDS2 = theDS.Copy
                        For b = 0 To theDS2.Tables(0).Rows.Count - 1
                            If regSalesChkBox.Checked Then
                                theDS = New DataSet()
                                theDS = theDBClass.getGlbDataset("MT_DBases\Transactions.mdb", "SELECT Seats FROM [Transactions] WHERE [Show]='" & theDS2.Tables(0).Rows(b).Item("show").ToString.Replace("'", "''") & "' and [Performance]='" & theDS2.Tables(0).Rows(b).Item("Performance").ToString.Replace("'", "''") & "' and [CustomerID]=" & theDS2.Tables(0).Rows(b).Item("CustomerID") & " and [Seats]='" & theDS2.Tables(0).Rows(b).Item("Seat").ToString.Replace("'", "''") & "' and [TransType] <> 'InternetSALE'")
                                If theDBClass.DBErrorString <> "" Then
                                    MsgBox("There was an error retrieving TRANSACTIONs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                    Me.Cursor = Cursors.Default
                                    Exit Sub
                                End If
                                If Not theDS Is Nothing Then
                                    If theDS.Tables(0).Rows.Count <> 0 Then
                                        theDS.Clear()
                                        theDS.Dispose()
                                        theDS = Nothing
                                        Continue For
                                    End If
                                End If
                            End If
                            ' Only the third field, theArr(2), goes into the ticket entry, so
                            ' TotalForSale needs at least three fields here as well.
                            theArr = theDS2.Tables(0).Rows(b).Item("TotalForSale").ToString.Split("|")
                            theDS = New DataSet()
                            ' The show name plus the suffix _1 must match a TheShows row; a row
                            ' with no match is skipped.
                            theDS = theDBClass.getDatasetSubset(1, "Select ShowID from [TheShows] where [TheShows] = '" & theDS2.Tables(0).Rows(b).Item("Show").ToString.Replace("'", "''") & "_" & "1'", "")
                            ' Tables.Count is checked too, so a lookup that returns no table skips
                            ' the row instead of throwing.
                            If theDS Is Nothing OrElse theDS.Tables.Count = 0 OrElse theDS.Tables(0).Rows.Count = 0 Then Continue For
                            ' The ticket entry has twelve fields: ServiceCharge, FullShowName,
                            ' Show, Performance, Seat, AmountThisSeat, PriceCode, CustomerID, the
                            ' third TotalForSale field, the timestamp, the ShowID just found and
                            ' the row's first column. The format keeps hours and minutes and
                            ' writes 00 for seconds, so 14:05:37 prints as 14:05:00.
                            TheBigList.Items.Add(theDS2.Tables(0).Rows(b).Item("ServiceCharge") & "|" & theDS2.Tables(0).Rows(b).Item("FullShowName") & "|" & theDS2.Tables(0).Rows(b).Item("Show") & "|" & theDS2.Tables(0).Rows(b).Item("Performance") & "|" & theDS2.Tables(0).Rows(b).Item("Seat") & "|" & theDS2.Tables(0).Rows(b).Item("AmountThisSeat") & "|" & theDS2.Tables(0).Rows(b).Item("PriceCode") & "|" & theDS2.Tables(0).Rows(b).Item("CustomerID") & "|" & theArr(2) & "|" & Format(CType(theDS2.Tables(0).Rows(b).Item("timestamp"), Date), "MM-dd-yy HH:mm:00") & "|" & theDS.Tables(0).Rows(0).Item(0) & "|" & theDS2.Tables(0).Rows(b).Item(0))
                            ' The ShowID set is released for each row so the next lookup starts
                            ' from a new DataSet.
                            theDS.Clear()
                            theDS.Dispose()
                            theDS = Nothing
                        Next b
                    End If
                End If
            End If
        Else
            ' Appending ORDER BY to whereStr brings each customer's rows together in both phases,
            ' so the receipt check below merges adjacent rows of one customer that share a memo.
            whereStr = whereStr & " ORDER BY [CustomerID]"
            Try
                ' Starting from a fresh copy of the template means rows from an earlier run never
                ' reach this print. A delete error is ignored, and a copy error stops the print
                ' with a message.
                File.Delete(Application.StartupPath & "\Reports\Report.mdb")
            Catch ex As Exception
            End Try
            Try
                ' Overwrite is set to True, so an existing Report.mdb does not by itself stop the
                ' copy.
                File.Copy(driveMap & "\MT_DBases\MT_Report.mdb", Application.StartupPath & "\Reports\Report.mdb", True)
            Catch ex As Exception
                MsgBox("There was an error creating the REPORT MDB: " & ex.Message, MsgBoxStyle.Information, "Sorry")
                Me.Cursor = Cursors.Default
                Exit Sub
            End Try
            ' One command object serves every insert, and its text and connection are set again
            ' before each execution.
            Dim tmpQuery As New OleDb.OleDbCommand
            '''Open Report.mdb
            If Not theDBClass.RPTDBConnect(Application.StartupPath & "\Reports\Report.mdb") Then
                MsgBox("There was an error connecting to the REPORT MDB: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                theDBClass.CloseGlbDB()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            sqlStr = "INSERT INTO [Fields] ("
            TheBigList.Items.Clear()
            '''''''Internet
            If TickOrEnv1.Checked Or TickOrEnv2.Checked Then
                ' Same receipt query and filter as in the OrderOpt0 branch, now ordered by
                ' CustomerID through whereStr.
                theDS = theDBClass.getDatasetSubset(1, "Select distinct [theID], [show], [performance], [seat], [TotalForSale], [CustomerID], [memo] FROM [financials] WHERE [TransactionType]='SOLD' and [PurchCategory]=9 and [Internet]=False " & whereStr, "")
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving Sales: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    theDBClass.CloseGlbDB()
                    theDBClass.CloseRPTDB()
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                If Not theDS Is Nothing Then
                    If theDS.Tables(0).Rows.Count <> 0 Then
                        theDS2 = theDS.Copy
                        For b = 0 To theDS2.Tables(0).Rows.Count - 1
                            If regSalesChkBox.Checked Then
                                theDS = New DataSet()
                                theDS = theDBClass.getGlbDataset("MT_DBases\Transactions.mdb", "SELECT Seats FROM [Transactions] WHERE [Show]='" & theDS2.Tables(0).Rows(b).Item("show").ToString.Replace("'", "''") & "' and [Performance]='" & theDS2.Tables(0).Rows(b).Item("Performance").ToString.Replace("'", "''") & "' and [CustomerID]=" & theDS2.Tables(0).Rows(b).Item("CustomerID") & " and [Seats]='" & theDS2.Tables(0).Rows(b).Item("Seat").ToString.Replace("'", "''") & "' and [TransType] <> 'InternetSALE'")
                                If theDBClass.DBErrorString <> "" Then
                                    MsgBox("There was an error retrieving TRANSACTIONs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                    Me.Cursor = Cursors.Default
                                    Exit Sub
                                End If
                                If Not theDS Is Nothing Then
                                    If theDS.Tables(0).Rows.Count <> 0 Then
                                        theDS.Clear()
                                        theDS.Dispose()
                                        theDS = Nothing
                                        Continue For
                                    End If
                                End If
                            End If
                            If lastCheck <> theDS2.Tables(0).Rows(b).Item("CustomerID") OrElse lastMemo <> theDS2.Tables(0).Rows(b).Item("memo") Then
                                ' Both values are updated before the insert is built, so
                                ' CStr(lastCheck) in the receipt text is this row's CustomerID.
                                lastMemo = theDS2.Tables(0).Rows(b).Item("memo")
                                lastCheck = theDS2.Tables(0).Rows(b).Item("CustomerID")
                                theDS = New DataSet()
                                ' The customer name is looked up once per receipt; this lookup
                                ' passes 0 to getDatasetSubset, where the financials and TheShows
                                ' queries pass 1.
                                theDS = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & theDS2.Tables(0).Rows(b).Item("CustomerID"), "")
                                If theDBClass.DBErrorString <> "" Then
                                    MsgBox("There was an error retrieving CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                    theDBClass.CloseGlbDB()
                                    theDBClass.CloseRPTDB()
                                    Me.Cursor = Cursors.Default
                                    Exit Sub
                                End If
                                ' A customer that is not found, or a Nothing result, gets the name
                                ' {Unknown}, and the receipt is still written and sorted under
                                ' that name.
                                If theDS Is Nothing OrElse theDS.Tables(0).Rows.Count = 0 Then
                                    thisName = "{Unknown}"
                                Else
                                    thisName = theDS.Tables(0).Rows(0).Item("LastName") & ", " & theDS.Tables(0).Rows(0).Item("FirstName")
                                    theDS.Clear()
                                    theDS.Dispose()
                                    theDS = Nothing
                                End If
                                theArr = theDS2.Tables(0).Rows(b).Item("TotalForSale").ToString.Split("|")

                                ' Field1 holds the sort name and Field3 the printable entry.
                                ' Because + binds tighter than &, the three fields are summed as
                                ' numbers before joining, so "10|5|2.5" gives RCPT|17.5|. Both
                                ' values have quotes doubled for the SQL literals.
                                sqlStr = "INSERT INTO [Fields] ([Field1],  [Field3]) VALUES ('" & thisName.Replace("'", "''") & "', '" & CStr("RCPT|" & Val(theArr(0)) + Val(theArr(1)) + Val(theArr(2)) & "|" & CStr(lastCheck) & "|" & theDS2.Tables(0).Rows(b).Item("theID")).Replace("'", "''") & "')"
                                tmpQuery.CommandText = sqlStr
                                tmpQuery.Connection = theDBClass.RPTDBConn
                                Try
                                    ' An insert that fails is ignored, so that receipt is left out
                                    ' of the print without any message.
                                    tmpQuery.ExecuteNonQuery()
                                Catch ex As Exception
                                End Try
                            End If

                        Next b
                        theDS2.Clear()
                        theDS2.Dispose()
                        theDS2 = Nothing
                    End If
                End If
            End If
            ''''''''End Internet
            If TickOrEnv0.Checked Or TickOrEnv2.Checked Then
                theDS = theDBClass.getDatasetSubset(1, "Select * FROM [financials] WHERE [TransactionType]='SOLD' and [PurchCategory]=9 and [Internet]=False " & whereStr, "")
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving Sales: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    theDBClass.CloseGlbDB()
                    theDBClass.CloseRPTDB()
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                If Not theDS Is Nothing Then
                    If theDS.Tables(0).Rows.Count <> 0 Then
                        theDS2 = theDS.Copy
                        For b = 0 To theDS2.Tables(0).Rows.Count - 1
                            If regSalesChkBox.Checked Then
                                theDS = New DataSet()
                                theDS = theDBClass.getGlbDataset("MT_DBases\Transactions.mdb", "SELECT Seats FROM [Transactions] WHERE [Show]='" & theDS2.Tables(0).Rows(b).Item("show").ToString.Replace("'", "''") & "' and [Performance]='" & theDS2.Tables(0).Rows(b).Item("Performance").ToString.Replace("'", "''") & "' and [CustomerID]=" & theDS2.Tables(0).Rows(b).Item("CustomerID") & " and [Seats]='" & theDS2.Tables(0).Rows(b).Item("Seat").ToString.Replace("'", "''") & "' and [TransType] <> 'InternetSALE'")
                                If theDBClass.DBErrorString <> "" Then
                                    MsgBox("There was an error retrieving TRANSACTIONs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                    theDBClass.CloseGlbDB()
                                    theDBClass.CloseRPTDB()
                                    Me.Cursor = Cursors.Default
                                    Exit Sub
                                End If
                                If Not theDS Is Nothing Then
                                    If theDS.Tables(0).Rows.Count <> 0 Then
                                        theDS.Clear()
                                        theDS.Dispose()
                                        theDS = Nothing
                                        Continue For
                                    End If
                                End If
                            End If
                            theDS = New DataSet()
                            ' Unlike the receipt phase, the ticket phase looks up the customer's
                            ' name for every row, not only when the customer changes.
                            theDS = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & theDS2.Tables(0).Rows(b).Item("CustomerID"), "")
                            If theDBClass.DBErrorString <> "" Then
                                MsgBox("There was an error retrieving CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                theDBClass.CloseGlbDB()
                                theDBClass.CloseRPTDB()
                                Me.Cursor = Cursors.Default
                                Exit Sub
                            End If
                            If theDS Is Nothing OrElse theDS.Tables(0).Rows.Count = 0 Then
                                thisName = "{Unknown}"
                            Else
                                thisName = theDS.Tables(0).Rows(0).Item("LastName") & ", " & theDS.Tables(0).Rows(0).Item("FirstName")
                                theDS.Clear()
                                theDS.Dispose()
                                theDS = Nothing
                            End If
                            theArr = theDS2.Tables(0).Rows(b).Item("TotalForSale").ToString.Split("|")
                            theDS = New DataSet()
                            ' Here the TheShows key comes from FullShowName rather than Show. The
                            ' first three characters are dropped and everything from the last
                            ' underscore on is cut, so "ABCGala_2" becomes "Gala" and the lookup
                            ' asks for "Gala_1". FullShowName must be longer than three characters
                            ' and have an underscore after them, or Substring throws.
                            lastFund = theDS2.Tables(0).Rows(b).Item("FullShowName").ToString.Substring(3)
                            lastFund = lastFund.Substring(0, lastFund.LastIndexOf("_"))
                            theDS = theDBClass.getDatasetSubset(1, "Select ShowID from [TheShows] where [TheShows] = '" & lastFund.Replace("'", "''") & "_" & "1'", "")
                            ' A show with no TheShows match is skipped even though its customer
                            ' lookup has already been made.
                            If theDS Is Nothing OrElse theDS.Tables.Count = 0 OrElse theDS.Tables(0).Rows.Count = 0 Then Continue For
                            sqlStr = "INSERT INTO [Fields] ([Field1],  [Field3]) VALUES ('" & thisName.Replace("'", "''") & "', '"
                            ' Field3 gets the same twelve-field ticket entry as the OrderOpt0
                            ' branch builds, with quotes doubled only for the SQL literal, so the
                            ' stored text matches the original values.
                            sqlStr = sqlStr & CStr(theDS2.Tables(0).Rows(b).Item("ServiceCharge") & "|" & theDS2.Tables(0).Rows(b).Item("FullShowName") & "|" & theDS2.Tables(0).Rows(b).Item("Show") & "|" & theDS2.Tables(0).Rows(b).Item("Performance") & "|" & theDS2.Tables(0).Rows(b).Item("Seat") & "|" & theDS2.Tables(0).Rows(b).Item("AmountThisSeat") & "|" & theDS2.Tables(0).Rows(b).Item("PriceCode") & "|" & theDS2.Tables(0).Rows(b).Item("CustomerID") & "|" & theArr(2) & "|" & Format(CType(theDS2.Tables(0).Rows(b).Item("timestamp"), Date), "MM-dd-yy HH:mm:00") & "|" & theDS.Tables(0).Rows(0).Item(0) & "|" & theDS2.Tables(0).Rows(b).Item(0)).Replace("'", "''") & "')"

                            tmpQuery.CommandText = sqlStr
                            tmpQuery.Connection = theDBClass.RPTDBConn
                            Try
                                ' A failed ticket insert is swallowed like a failed receipt
                                ' insert, and that ticket does not appear in the print.
                                tmpQuery.ExecuteNonQuery()
                            Catch ex2 As Exception

                            End Try
                            theDS.Clear()
                            theDS.Dispose()
                            theDS = Nothing
                        Next b
                        theDS2.Clear()
                        theDS2.Dispose()
                        theDS2 = Nothing
                    End If
                End If
            End If
            theDS = New DataSet()
            ' Reading back ordered by Field1 sorts receipts and tickets together by the "LastName,
            ' FirstName" text, which is the only point of writing them through Report.mdb.
            theDS = theDBClass.getRPTDataset("\Reports\Report.mdb", "Select * from [Fields] ORDER BY [Field1]")
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the REPORTs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                theDBClass.CloseGlbDB()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            If Not theDS Is Nothing Then
                If theDS.Tables(0).Rows.Count <> 0 Then
                    For b = 0 To theDS.Tables(0).Rows.Count - 1
                        ' Only Field3 goes into the list; the name in Field1 was needed only for
                        ' sorting.
                        TheBigList.Items.Add(theDS.Tables(0).Rows(b).Item("Field3"))
                    Next

                    theDS.Clear()
                    theDS.Dispose()
                    theDS = Nothing
                End If
            End If
        End If
        ' An empty list results when no sales matched, when every row was filtered or skipped, or
        ' when every insert failed.
        If TheBigList.Items.Count = 0 Then
            MsgBox("There are no Sales for the time period.", MsgBoxStyle.Information, "Sorry")
            Try
                theDBClass.CloseGlbDB()
                theDBClass.CloseRPTDB()
            Catch ex As Exception
            End Try
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Try
            theDBClass.CloseGlbDB()
            theDBClass.CloseRPTDB()
        Catch ex As Exception
        End Try
        Me.Cursor = Cursors.Default
        ' ignoreThis is True only while PrintBlockTickets runs, and TheBigList still holds the
        ' entries built above during that call.
        ignoreThis = True
        PrintBlockTickets("TICKET_PRINT", True)
        ignoreThis = False
        ' After printing, the ticket and seat lists are emptied and PerfList_SelectedIndexChanged
        ' is called with this handler's sender and e to rebuild the performance display.
        TheBigList.Items.Clear()
        SeatList.Items.Clear()
        PerfList_SelectedIndexChanged(sender, e)
        ' The selected-seat count is zeroed and its label updated so it agrees with the now empty
        ' SeatList.
        seatsSelected = 0
        SeatsLbl2.Text = "Seats Selected #" & seatsSelected
    End Sub

End Class
