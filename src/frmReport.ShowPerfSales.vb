' Builds a landscape show sales activity report on the ViewPro control for the show picked in
' ShowNamesList, limited to timestamps between gStartDate and gEndDate. doSPSreport copies a fresh
' report database and walks the show's web-sale rows from financials. It pairs each row with any
' redeemed gift card and a customer name, and stages one row per seat in [Fields]. It then closes
' that connection, reads [Fields] back sorted, and prints it, followed by a grand total and counts
' of complimentary, house and reserved seats. getrefundData stages refund rows for one show and
' performance into the same [Fields] table, adding each amount to glbRefundAmt and to the caller's
' running total. Both write through theDBClass.glbDBConn after ArchDBConnect opens Report.mdb, and
' end Field1 with '|' so that Field1 joined to Field3 splits into printed table cells.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.IO
Imports System.Data.OleDb

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code"

#End Region


    ' Refund Tally
    ' Accounting Purposes


    Private Sub getrefundData(ByVal theShowStr As String, ByVal thePerfStr As String, ByRef lTotal As Decimal)
        ' Stages one [Fields] row for each refund of the given show and performance, and adds each
        ' refund amount to both glbRefundAmt and lTotal. lTotal is ByRef, so the caller's sum
        ' keeps growing across calls and starts wherever the caller left it.
        Dim i As Integer
        Dim Fincomm As OleDbCommand
        Dim getsql As String
        Dim lPerf As String
        Dim lCustomerID As Integer
        Dim lCustName As String
        Dim lStr As String
        Dim lAmt As Decimal
        Dim lPerfStr As String
        Dim reportDBName As String
        Dim strFinanceSQLstr As String
        Dim strTemp As String


        Fincomm = New OleDbCommand

        ' Fincomm reuses the connection opened here for every insert in the loop. On normal exit
        ' the method leaves it open; it is closed only on a query error.
        reportDBName = Application.StartupPath & "\Reports\Report.mdb"


        theDBClass.ArchDBConnect(reportDBName)
        Fincomm.Connection = theDBClass.glbDBConn

        getsql = "INSERT INTO [Fields] ("

        Dim theDataSet As New DataSet
        Dim theSubDataSet As New DataSet

        ' Performance is matched as text, so thePerfStr is parsed and re-rendered in the "ddd MMM
        ' dd, yyyy hh:mmtt" pattern, and a performance stored in any other layout matches no rows.
        ' Quotes in the show name are doubled for the SQL literal, and both timestamp bounds are
        ' inclusive.
        theDataSet = theDBClass.getDatasetSubset(1, "SELECT * FROM [financials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) and [Show]='" & Replace(theShowStr, "'", "''") & "' and [Performance]='" & Format(CDate(thePerfStr), "ddd MMM dd, yyyy hh:mmtt") & "' and ([TransactionType]='REFUND') ORDER BY [TimeStamp]", "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Me.Cursor = System.Windows.Forms.Cursors.Default
            theDBClass.CloseGlbDB()
            Exit Sub
        End If
        If Not (theDataSet Is Nothing) Then


            If theDataSet.Tables(0).Rows.Count <> 0 Then

                ' The loop walks a copy because theDataSet is reassigned for each customer lookup
                ' inside it. Iterating theDataSet itself would lose the refund rows after the
                ' first lookup.
                theSubDataSet = theDataSet.Copy
                For i = 0 To theSubDataSet.Tables(0).Rows.Count - 1

                    lStr = theSubDataSet.Tables(0).Rows(i).Item("Seat")

                    lPerfStr = theSubDataSet.Tables(0).Rows(i).Item("TimeStamp")
                    ' Package seats carry a "$PKG$" marker; the first five characters are cut and
                    ' replaced with "Pkg: " for display.
                    If lStr.IndexOf("$PKG$") <> -1 Then lStr = "Pkg: " & lStr.Substring(5)

                    lAmt = theSubDataSet.Tables(0).Rows(i).Item("AmountThisSeat")

                    glbRefundAmt = glbRefundAmt + lAmt

                    lTotal = lTotal + lAmt

                    ' do we get a valid custId?
                    lCustomerID = theSubDataSet.Tables(0).Rows(i).Item("CustomerID")

                    ' A CustomerID of 0 or -1 means no customer record and is shown as "Fast
                    ' Sale". An ID with no matching row is shown as "~Unknown~".
                    If Not (lCustomerID = -1) And Not (lCustomerID = 0) Then
                        theDataSet = New DataSet

                        theDataSet = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & lCustomerID, "")
                        ' A lookup error aborts the method with the connection closed; rows
                        ' already inserted for earlier refunds stay in [Fields], and their amounts
                        ' stay in the totals.
                        If theDBClass.DBErrorString <> "" Then
                            MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                            Me.Cursor = System.Windows.Forms.Cursors.Default
                            theDBClass.CloseGlbDB()
                            Exit Sub
                        End If

                        If Not (theDataSet Is Nothing) AndAlso theDataSet.Tables(0).Rows.Count <> 0 Then

                            lCustName = theDataSet.Tables(0).Rows(0).Item("LastName") & ", " & theDataSet.Tables(0).Rows(0).Item("FirstName") & "|"

                            theDataSet.Clear()
                            theDataSet.Dispose()
                            theDataSet = Nothing
                        Else
                            lCustName = "~Unknown~|"
                        End If
                    Else
                        lCustName = "Fast Sale|"
                    End If

                    ' Field3 holds timestamp|seat|amount. For example, a 25 refund on a package
                    ' seat gives "<timestamp>|Pkg: ...|$25.00", using the current culture's
                    ' currency format.
                    strTemp = lPerfStr & "|" & lStr & "|" & Format(lAmt, "currency")
                    lPerf = strTemp


                    getsql = "INSERT INTO [Fields] ("

                    strFinanceSQLstr = getsql & "[Field1],  [Field3]) VALUES (?, ?)"

                    Fincomm.CommandText = strFinanceSQLstr
                    Fincomm.Parameters.Clear()
                    Fincomm.Parameters.AddWithValue("@Field1", lCustName)
                    Fincomm.Parameters.AddWithValue("@Field3", lPerf)

                    ' An insert failure is swallowed, so that refund is missing from [Fields] but
                    ' already counted in glbRefundAmt and lTotal.
                    Try
                        Fincomm.ExecuteNonQuery()
                    Catch ex As Exception

                    End Try

                Next i
            End If
        End If


    End Sub

    ''' <summary>
    ''' Runs the report in a fixed order: header, fresh report database, staging of web sales,
    ''' printing of staged rows, grand total, then seat category counts. Each database error shows a
    ''' message and exits early, leaving the ViewPro document started but never ended.
    ''' </summary>
    Public Sub doSPSreport()

        Dim i As Integer

        Dim theDataSet As DataSet
        Dim theSubDataSet As DataSet
        Dim lSeatStr As String
        Dim lTransDate As String
        Dim lServiceCharge As Decimal
        Dim lSeatTotal As Decimal
        Dim lSeatPrice As Decimal
        Dim lCustomerID As Long
        Dim theReportData As String
        Dim spsComm As OleDbCommand
        Dim getsql As String
        Dim strSPSsql As String
        Dim theReportDB As String

        Dim lPerformance As String
        Dim strNewIdentifier As String
        Dim lCustName As String
        Dim lTotalDollarAMt As Decimal

        Dim strTempVal As String

        Dim lTypePurch As Boolean

        ' The scroll range counts pages. It starts at one and grows by one at each page break
        ' below, and its final Maximum is the page count shown in PageLbl.
        PScroll.Minimum = 1
        PScroll.Maximum = 1

        AxViewPro1.StartDoc()
        AxViewPro1.Orientation = VIEWPR32Lib.enumOrientation.orLandscape

        strNewIdentifier = "Show & Performance Sales Activity Report"

        TopOfPage(strNewIdentifier)


        ' Print Show name
        AxViewPro1.FontSize = 14
        AxViewPro1.FontBold = True
        AxViewPro1.FontItalic = False

        Dim anArray() As String
        Dim sSplit() As Char = New Char(0) {"|"c}

        ' The show name is the first '|'-separated part of ShowNamesList.Text. It is printed as
        ' the title and also filters every financials query below.
        anArray = ShowNamesList.Text.Split(sSplit)

        ' CalcTextWidth is set before ObjectWidth is read so the title can be centred: half the
        ' page width, minus half the text width, less the left margin.
        AxViewPro1.CalcTextWidth = anArray(0).Trim
        AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2) - AxViewPro1.MarginLeft
        AxViewPro1.Text = anArray(0).Trim

        ' start down 10 lines from top so This comes right below Show name, Date
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450

        AxViewPro1.FontSize = 10
        AxViewPro1.FontBold = True
        AxViewPro1.FontItalic = False

        AxViewPro1.CurrentX = 1000

        AxViewPro1.ObjectAlign = 0
        ' Seven widths for seven titles. Every staged row must yield exactly seven '|'-separated
        ' cells in this same order, or its values shift into the wrong columns.
        AxViewPro1.TableFormat = "2700|3300|2800|1200|1000|1000|1000"
        AxViewPro1.Table = "Last, First name|Sale Date|Performance|Seat|Amount|GC|Total"
        AxViewPro1.FontBold = False

        ' now just move to allow another line
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

        Try
            ' Start from a fresh copy of the template each run. Rows are only ever inserted into
            ' [Fields], so a reused file would repeat earlier reports. A failed delete is ignored,
            ' and a failed copy stops the report.
            File.Delete(Application.StartupPath & "\Reports\Report.mdb")
        Catch ex As Exception

        End Try

        Try
            ' The template on driveMap overwrites the local copy. Without it there is no [Fields]
            ' table to stage into, so the report stops here.
            File.Copy(driveMap & "\MT_DBases\MT_Report.mdb", Application.StartupPath & "\Reports\Report.mdb", True)

        Catch ex As Exception
            MsgBox("There was an error preparing the report database: " & ex.Message, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End Try

        spsComm = New OleDbCommand


        theReportDB = Application.StartupPath & "\Reports\Report.mdb"

        ' All staging inserts go through the glbDBConn opened here. It is closed before the staged
        ' rows are read back.
        theDBClass.ArchDBConnect(theReportDB)
        spsComm.Connection = theDBClass.glbDBConn

        getsql = "INSERT INTO [Fields] ("


        theDataSet = New DataSet
        theSubDataSet = New DataSet
        ' First Select ONLY SOLD and SOLD_EXCHG ON THIS SHOW from the FINANCIALS table.
        theDataSet = theDBClass.getDatasetSubset(1, "SELECT * FROM [financials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) and ([TransactionType]='SOLD' or [TransactionType]='SOLD_EXCHG') and [Show]='" & anArray(0).Trim.Replace("'", "''") & "' and [PurchCategory]=" & PURCHCAT.WEBSALE & " ORDER BY [TimeStamp]", "")

        ' The query above keeps only SOLD and SOLD_EXCHG rows of the web-sale purchase category
        ' for this show, inside the inclusive date range, oldest first.
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Me.Cursor = System.Windows.Forms.Cursors.Default
            theDBClass.CloseGlbDB()
            Exit Sub
        End If
        If Not (theDataSet Is Nothing) Then


            If theDataSet.Tables(0).Rows.Count <> 0 Then

                ' Iterates a copy for the same reason as in getrefundData: theDataSet is
                ' reassigned by the gift card and customer lookups inside the loop.
                theSubDataSet = theDataSet.Copy
                For i = 0 To theSubDataSet.Tables(0).Rows.Count - 1
                    lServiceCharge = 0
                    lPerformance = ""

                    ' lPerformance gathers Performance|Seat|Amount. The transaction date is put in
                    ' front later to form the Sale Date column.
                    lPerformance = lPerformance & theSubDataSet.Tables(0).Rows(i).Item("Performance") & "|"

                    lSeatStr = theSubDataSet.Tables(0).Rows(i).Item("Seat")
                    lTransDate = theSubDataSet.Tables(0).Rows(i).Item("TimeStamp")
                    If lSeatStr.IndexOf("$PKG$") <> -1 Then lSeatStr = "Pkg: " & lSeatStr.Substring(5)
                    lPerformance = lPerformance & lSeatStr & "|"
                    If theSubDataSet.Tables(0).Rows(i).Item("ServiceCharge") IsNot System.DBNull.Value Then
                        lServiceCharge = CDec(Val(theSubDataSet.Tables(0).Rows(i).Item("ServiceCharge")))
                    Else
                        lServiceCharge = 0
                    End If

                    ' NEW Here we grab how much this seat cost without promos (SEATPRICE)
                    lSeatTotal = 0

                    ' Grab the Financial data of the matching PresaleReservation;
                    ' NOTE: BE SURE IT'S THE CORRECT ONE... SearchCriteria = Seat AND Memo Section
                    theDataSet = New DataSet
                    ' Reset for each seat so the " (R)" marker never carries over to the next row.
                    lTypePurch = False

                    ' A gift card redemption is matched to this seat by both Seat and Memo text.
                    ' When several rows match, only the first is used.
                    theDataSet = theDBClass.getDatasetSubset(0, "SELECT * FROM [GCfinancials] Where ([TransactionType]='REDEEM_GC' and [SEAT]='" & theSubDataSet.Tables(0).Rows(i).Item("Seat").ToString.Replace("'", "''") & "' and [Memo]='" & theSubDataSet.Tables(0).Rows(i).Item("Memo").ToString.Replace("'", "''") & "')", "")


                    If theDBClass.DBErrorString <> "" Then
                        MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                        theDBClass.CloseGlbDB()
                        Exit Sub
                    End If


                    ' When a redemption is found, Amount is the card amount minus this seat's
                    ' amount, and GC is the card amount. For example, a card of 50 and a seat of
                    ' 40 print Amount $10.00, GC $50.00 and Total $40.00.
                    If Not (theDataSet Is Nothing) AndAlso theDataSet.Tables(0).Rows.Count <> 0 Then
                        ' We actually found who this seat was sold with; we know how much that Seat cost
                        ' Subtraction of Costs
                        lServiceCharge = CDec(theDataSet.Tables(0).Rows(0).Item("AmountThisSeat") - theSubDataSet.Tables(0).Rows(i).Item("AmountThisSeat"))

                        ' STORE HOW MUCH THE ORIGINAL SEAT PRICE WAS IN
                        lSeatTotal = CDec(theDataSet.Tables(0).Rows(0).Item("AmountThisSeat"))

                        ' When IM_PELRADOR is set, a GiftCardID containing R in any case marks a
                        ' cleared card. That seat then adds nothing to the total, and its GC cell
                        ' gets " (R)" through lTypePurch.
                        If IM_PELRADOR Then
                            ' CHECK IF IT'S A REVERSED GC
                            strTempVal = theDataSet.Tables(0).Rows(0).Item("GiftCardID").ToString.ToUpper
                            If strTempVal.IndexOf("R") = -1 Then
                                ' ITS NOT A CLEARED GC
                                lSeatPrice = CDec(theSubDataSet.Tables(0).Rows(i).Item("AmountThisSeat"))
                            Else
                                ' ITS A CLEARED GC; ABSORB THE PRICE NOW
                                lSeatPrice = 0
                                lTypePurch = True
                            End If
                        Else
                            lSeatPrice = CDec(theSubDataSet.Tables(0).Rows(i).Item("AmountThisSeat"))
                        End If

                        theDataSet.Clear()
                        theDataSet.Dispose()
                        theDataSet = Nothing
                    Else
                        ' No redeemed GC found; use this seat's amount
                        lServiceCharge = CDec(theSubDataSet.Tables(0).Rows(i).Item("AmountThisSeat"))
                        ' Without a redemption, Amount and Total both take the seat's amount and
                        ' GC stays $0.00. For example, a seat of 40 prints $40.00, $0.00, $40.00.
                        lSeatPrice = CDec(theSubDataSet.Tables(0).Rows(i).Item("AmountThisSeat"))
                    End If

                    ' lSeatPrice, the Total cell, is summed into lTotalDollarAMt, which is a
                    ' Decimal local and so starts at zero for each run.
                    lPerformance = lPerformance & Format(lServiceCharge, "currency")

                    ' Tally the dollar amount for this show
                    lTotalDollarAMt = lTotalDollarAMt + lSeatPrice


                    ' Get the customer data
                    lCustomerID = theSubDataSet.Tables(0).Rows(i).Item("CustomerID")

                    ' Customer naming follows the same rules as in getrefundData: "Fast Sale" for
                    ' ID 0 or -1, "~Unknown~" when no row is found.
                    If Not (lCustomerID = -1) And Not (lCustomerID = 0) Then
                        theDataSet = New DataSet

                        theDataSet = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & lCustomerID, "")
                        If theDBClass.DBErrorString <> "" Then
                            MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                            Me.Cursor = System.Windows.Forms.Cursors.Default
                            theDBClass.CloseGlbDB()
                            Exit Sub
                        End If

                        If (theDataSet Is Nothing) = False AndAlso theDataSet.Tables(0).Rows.Count <> 0 Then

                            lCustName = theDataSet.Tables(0).Rows(0).Item("LastName") & ", " & theDataSet.Tables(0).Rows(0).Item("FirstName") & "|"

                            theDataSet.Clear()
                            theDataSet.Dispose()
                            theDataSet = Nothing
                        Else
                            lCustName = "~Unknown~|"
                        End If
                    Else
                        lCustName = "Fast Sale|"
                    End If

                    ' Build up the report data
                    If Not lTypePurch Then
                        ' Field3 for this seat is Date|Performance|Seat|Amount|GC|Total. Together
                        ' with Field1's "Last, First|", this makes the seven cells of the header.
                        theReportData = lTransDate & "|" & lPerformance & "|" & Format(lSeatTotal, "currency") & "|" & Format(lSeatPrice, "currency")
                    Else
                        theReportData = lTransDate & "|" & lPerformance & "|" & Format(lSeatTotal, "currency") & " (R)|" & Format(lSeatPrice, "currency")
                    End If

                    getsql = "INSERT INTO [Fields] ("

                    strSPSsql = getsql & "[Field1],  [Field3]) VALUES (?, ?)"

                    spsComm.CommandText = strSPSsql
                    spsComm.Parameters.Clear()
                    spsComm.Parameters.AddWithValue("@Field1", lCustName)
                    spsComm.Parameters.AddWithValue("@Field3", theReportData)

                    ' A failed insert is swallowed. Its price is already in lTotalDollarAMt, so
                    ' the printed total then exceeds the sum of the printed rows.
                    Try
                        spsComm.ExecuteNonQuery()
                    Catch ex As Exception

                    End Try

                Next i
            End If
        End If

        theDataSet = New DataSet

        ' The staging connection is closed before [Fields] is read back through the report dataset
        ' helper.
        theDBClass.CloseGlbDB()

        ' Rows are ordered by Field3, which begins with the sale timestamp as text, then by
        ' customer name. This text order is the print order.
        theDataSet = theDBClass.getRPTDataset("\Reports\Report.mdb", "SELECT * FROM [Fields] ORDER BY [Field3], [Field1] ")

        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the REPORTs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Me.Cursor = System.Windows.Forms.Cursors.Default
            theDBClass.CloseGlbDB()
            Try
                theDBClass.CloseRPTDB()

            Catch ex As Exception

            End Try


            Exit Sub
        End If

        If Not theDataSet Is Nothing Then
            If theDataSet.Tables(0).Rows.Count <> 0 Then

                For i = 0 To theDataSet.Tables(0).Rows.Count - 1

                    AxViewPro1.FontSize = 10
                    AxViewPro1.FontBold = False
                    AxViewPro1.FontItalic = False
                    AxViewPro1.CurrentX = 1000
                    ' Field1 already ends with '|', so joining it to Field3 yields one seven-cell
                    ' table row.
                    AxViewPro1.Table = theDataSet.Tables(0).Rows(i).Item("Field1") & theDataSet.Tables(0).Rows(i).Item("Field3")

                    AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250
                    ' 13 * 720 = 9360 is the CurrentY limit. Each row advances 250, and once a row
                    ' passes 9360 a new page starts with the header and the centred title
                    ' repeated.
                    If AxViewPro1.CurrentY > (13 * 720) Then
                        AxViewPro1.NewPage()
                        TopOfPage(strNewIdentifier)

                        AxViewPro1.FontSize = 14
                        AxViewPro1.FontBold = True
                        AxViewPro1.FontItalic = False

                        AxViewPro1.CalcTextWidth = anArray(0).Trim
                        AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2) - AxViewPro1.MarginLeft
                        AxViewPro1.Text = anArray(0).Trim

                        ' start down 10 lines from top so This comes right below Show name, Date
                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450

                        AxViewPro1.FontSize = 10
                        AxViewPro1.FontBold = False
                        AxViewPro1.FontItalic = False
                        ' The next row sets CurrentX back to 1000 before printing, so this value
                        ' only affects output placed before that.
                        AxViewPro1.CurrentX = 2500

                        ' Must increment the scroll bar here, there must be a page
                        PScroll.Maximum = PScroll.Maximum + 1
                        PScroll.Visible = True
                        PageLbl.Visible = True
                    End If

                Next i
            End If
        End If

        ' Now add a row with the Masters Total and a separator

        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250
        ' Six leading pipes leave the first six cells empty, so the grand total lands in the Total
        ' column.
        AxViewPro1.Table = "||||||" & Format(lTotalDollarAMt, "currency")

        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
        ' The same break check runs after the total, so the category counts move to a new page
        ' when the total row used up the space.
        If AxViewPro1.CurrentY > (13 * 720) Then
            AxViewPro1.NewPage()
            TopOfPage(strNewIdentifier)

            AxViewPro1.FontSize = 14
            AxViewPro1.FontBold = True
            AxViewPro1.FontItalic = False

            AxViewPro1.CalcTextWidth = anArray(0).Trim
            AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2) - AxViewPro1.MarginLeft
            AxViewPro1.Text = anArray(0).Trim

            ' start down 10 lines from top so This comes right below Show name, Date
            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450

            AxViewPro1.FontSize = 10
            AxViewPro1.FontBold = False
            AxViewPro1.FontItalic = False
            AxViewPro1.CurrentX = 2500

            ' Must increment the scroll bar here, there must be a page
            PScroll.Maximum = PScroll.Maximum + 1
            PScroll.Visible = True
            PageLbl.Visible = True
        End If

        ' Section out the FREE seats
        theDataSet = New DataSet



        ' Complimentary seats are counted, not priced. The query uses the same show, date range
        ' and SOLD/SOLD_EXCHG filter, with the comp purchase category.
        theDataSet = theDBClass.getDatasetSubset(1, "SELECT * FROM [financials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) and ([TransactionType]='SOLD' or [TransactionType]='SOLD_EXCHG') and [Show]='" & anArray(0).Trim.Replace("'", "''") & "' and [PurchCategory]=" & PURCHCAT.COMPSELL, "")

        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Me.Cursor = System.Windows.Forms.Cursors.Default
            theDBClass.CloseGlbDB()
            Try
                theDBClass.CloseRPTDB()

            Catch ex As Exception

            End Try
            Exit Sub
        End If
        If Not (theDataSet Is Nothing) Then


            If theDataSet.Tables(0).Rows.Count <> 0 Then

                ' The line prints only when the count is above zero, and no page-break check
                ' follows it.
                AxViewPro1.Text = "Complimentary Seats: " & theDataSet.Tables(0).Rows.Count

                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250
                theDataSet.Clear()
                theDataSet.Dispose()
                theDataSet = Nothing
            End If
        End If

        theDataSet = New DataSet

        ' House seats are counted the same way, with the house-sale purchase category.
        theDataSet = theDBClass.getDatasetSubset(1, "SELECT * FROM [financials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) and [Show]='" & anArray(0).Trim.Replace("'", "''") & "' and ([TransactionType]='SOLD' or [TransactionType]='SOLD_EXCHG') and [PurchCategory]=" & PURCHCAT.HOUSESELL, "")

        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Me.Cursor = System.Windows.Forms.Cursors.Default
            theDBClass.CloseGlbDB()
            Try
                theDBClass.CloseRPTDB()

            Catch ex As Exception

            End Try
            Exit Sub
        End If
        If Not (theDataSet Is Nothing) Then


            If theDataSet.Tables(0).Rows.Count <> 0 Then

                AxViewPro1.Text = "House Seats: " & theDataSet.Tables(0).Rows.Count

                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250
                theDataSet.Clear()
                theDataSet.Dispose()
                theDataSet = Nothing
            End If
        End If

        theDataSet = New DataSet

        ' Reserved seats are counted the same way, with the reserve purchase category.
        theDataSet = theDBClass.getDatasetSubset(1, "SELECT * FROM [financials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) and [Show]='" & anArray(0).Trim.Replace("'", "''") & "' and ([TransactionType]='SOLD' or [TransactionType]='SOLD_EXCHG') and [PurchCategory]=" & PURCHCAT.RESERVE, "")

        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Me.Cursor = System.Windows.Forms.Cursors.Default
            theDBClass.CloseGlbDB()
            Try
                theDBClass.CloseRPTDB()

            Catch ex As Exception

            End Try
            Exit Sub
        End If
        If Not (theDataSet Is Nothing) Then


            If theDataSet.Tables(0).Rows.Count <> 0 Then

                AxViewPro1.Text = "Reserved Seats: " & theDataSet.Tables(0).Rows.Count

                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250
                theDataSet.Clear()
                theDataSet.Dispose()
                theDataSet = Nothing
            End If
        End If

        ' Show the first page of the viewpro control
        AxViewPro1.EndDoc()

        ' Send Page Numbers
        PageNumbering()

        ' After EndDoc and PageNumbering, the first page is displayed. The label uses
        ' PScroll.Maximum, which now equals the number of page breaks plus one.
        AxViewPro1.ShowPage(1)
        AxViewPro1.Action = 0
        PageLbl.Text = "Page 1 of " & PScroll.Maximum

        ' Both connections are closed at the end. A failure while closing the report connection is
        ' ignored.
        theDBClass.CloseGlbDB()

        Try
            theDBClass.CloseRPTDB()
        Catch ex As Exception

        End Try

    End Sub

End Class
