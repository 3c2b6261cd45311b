' Builds and prints the settlement report for the range gStartDate to gEndDate in two passes. The
' first pass visits each project database under driveMap\Projects that is not skipped. It turns
' ticket and subscription sales, merchandise sales, refunds and credits, and optionally donor
' history, into pipe-separated lines in the Fields table of a fresh Report.mdb, and adds every
' amount into shared running totals. The second pass reads those lines back in timestamp order and
' lays them out on AxViewPro1. It then appends gift card sales and the gift card, grand total,
' card brand and per-show summaries, so the order of sections matters.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Partial Public Class frmReport
	Inherits System.Windows.Forms.Form
	
	
	'This groups all of the functions that do the report creations
	
	Public Sub doSettlementReport()

        ' Holds one report line as pipe-separated cells in the order of the printed header: name,
        ' date, cash, check, credit, gift card, total. Each section builds the money cells first
        ' and prepends the name and date cells once the buyer is known, so the name and date
        ' always come first.
        Dim StringFieldList As String = ""
        ' Text form of the current row's timestamp. It fills the date cell and is parsed back with
        ' CDate to build the Field10 sort value, so it must hold a date string before every
        ' insert.
        Dim ddd As String = ""

        ' dataset1 is reused for every inner lookup. Each section therefore copies its outer
        ' result into dataset2 and loops over the copy; looping over dataset1 itself would lose
        ' the outer rows as soon as the first inner query replaced it.
        Dim dataset1 As DataSet, dataset2 As DataSet
        Dim mycypher As New cypher, cardNumber As String
        Dim PC As Integer
        Dim X As System.Data.OleDb.OleDbCommand
        Dim ASql As String
        Dim transTy As Decimal
        ' Maps a show name to a myStruct holding that show's cash, check, gift card and per-brand
        ' credit amounts. Because it is keyed by show, each show appears once on the final
        ' breakdown page. It is filled only for the Full report type.
        Dim cckeys As New Hashtable
        Dim cckey As Object
        Dim myBuyerID As Long

        Dim tempstr As String = ""
        Dim itemct As Integer
        Dim items As Integer

        ' CCAMTS holds the leading card digits to match and CCTOTS the credit total for each. Both
        ' have five slots. Slot 4 of CCTOTS collects cards whose first digit matches none of the
        ' first four, and CCAMTS(4) is never compared because every match loop stops at index 3.
        Dim CCAMTS() As Integer = New Integer(4) {}
        Dim CCTOTS() As Decimal = New Decimal(4) {}

        ' Running totals for the Grand Totals line. They are zeroed once before the project loop
        ' and never reset inside it, so they add up across all projects, donor history and gift
        ' card rows, with refunds subtracting from them.
        Dim Cash, Chk, CC, GC As Decimal
        Dim TotalCC, RowTotal As Decimal

        ' Donation Amount from a donor History row. It is printed in the total cell of that line
        ' but is not added to Grandttl, which takes the row's cash, check and credit split
        ' instead.
        Dim alternamt As Decimal

        Dim CurName As String = ""
        Dim CurVenue As String
        Dim CurPerf As String
        Dim ShowStr As String = ""
        Dim chk4 As String

        Dim myEvtStr As String

        Dim astruct As myStruct
        Dim i As Integer
        Dim myallitem As Object
        Dim grandttlcc As Decimal = 0

        Dim s1() As String
        Dim ccnum As String = ""

        ' Sums for the gift card summary. netGCQty counts comped cards. The other four are zeroed
        ' before gift card sales are added to them and zeroed again before the gift card refunds,
        ' so only the refund amounts reach the printed reduced line.
        Dim netGCQty As Decimal
        Dim netGCCash As Decimal
        Dim netGCCheck As Decimal
        Dim netGCCC As Decimal
        Dim netGCTT As Decimal

        'card types by the first digit of the card number: Visa, Discover, MasterCard, AMEX (4 = other)
        CCAMTS(0) = 4
        CCAMTS(1) = 6
        CCAMTS(2) = 5
        CCAMTS(3) = 3

        ' PScroll.Maximum serves as the page count. It starts at 1, and every NewPage call below
        ' is followed by an increment, so the final label reads Page 1 of that count.
        PScroll.Minimum = 1
        PScroll.Maximum = 1


        ' Opens the document and prints the title and the column headings. The seven widths set
        ' below stay in effect for the data rows until a page break or the card summary sets a new
        ' format.
        AxViewPro1.StartDoc()
        AxViewPro1.Orientation = VIEWPR32Lib.enumOrientation.PORTRAIT
        TopOfPage("Settlement Report")

        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
        AxViewPro1.FontSize = 10
        AxViewPro1.FontBold = True
        AxViewPro1.FontItalic = False
        AxViewPro1.CurrentX = 800
        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.PVOBJECTLEFT

        ' There are seven widths for the seven header cells. Every Field1 line printed later with
        ' .Table is cut at its pipes into cells laid against these widths, so a line with fewer
        ' cells leaves the right-hand columns empty.
        AxViewPro1.TableFormat = "2800|2800|1500|1500|1500|1500|1800"
        AxViewPro1.Table = "Last, First name|Sale Date|Cash|Check|Credit|GiftCard|Total"

        AxViewPro1.FontBold = False
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

        'this is ALL OF THE MONEY that came BACK TO THE BOX OFFICE.....
        Cash = 0
        TotalCC = 0
        Chk = 0
        Dim Grandttl As Decimal = 0
        GC = 0

        ' Report.mdb is rebuilt on each run by deleting it and copying the template from
        ' driveMap\MT_DBases over it. Failures of either step are swallowed, and the code goes on
        ' with whatever file is at that path; the delete of Fields rows below then clears any
        ' earlier content.
        Try
            IO.File.Delete(Application.StartupPath & "\Reports\Report.mdb")
        Catch ex As Exception
        End Try
        Try
            IO.File.Copy(driveMap & "\MT_DBases\MT_Report.mdb", Application.StartupPath & "\Reports\Report.mdb", True)
        Catch ex As Exception
        End Try

        ' X is the one insert command for the whole first pass. It is bound to the connection
        ' ArchDBConnect opened on Report.mdb, and each insert swaps in new text and parameters
        ' rather than creating a new command.
        X = New System.Data.OleDb.OleDbCommand

        theDBClass.ArchDBConnect(Application.StartupPath & "\Reports\Report.mdb")

        X.Connection = theDBClass.glbDBConn

        ' Clears lines left by an earlier run, so only this run's rows are read back for printing.
        ' A failure here is ignored.
        X.CommandText = "DELETE FROM [Fields]"
        Try
            X.ExecuteNonQuery()
        Catch ex As Exception
        End Try

        ASql = "INSERT INTO [Fields] ("

        ' Directory.GetFiles returns full paths, and the loop below keeps only the part after the
        ' last backslash. Forward slashes are turned into backslashes only to find that position,
        ' so either separator works. For example, a path ending in \Season_ARC.MDB becomes
        ' Season_ARC.MDB.
        Dim ProjectFiles() As String = Directory.GetFiles(driveMap & "\Projects", "*.mdb")

        For i = 0 To UBound(ProjectFiles)
            ProjectFiles(i) = ProjectFiles(i).Substring(ProjectFiles(i).Replace("/", "\").LastIndexOf("\") + 1)
        Next

        For i = 0 To UBound(ProjectFiles)

            ' Each project gets its own connection. The previous one is closed before the next
            ' file name is opened, so every query in this loop body reads from the current project
            ' only.
            theDBClass.CloseProjectDB()

            theDBClass.ProjectDBConnect(ProjectFiles(i))

            ' Files whose name contains _ARC.MDB are skipped unless IncludeArchCheck is ticked,
            ' and any name containing DEMO is always skipped. Both tests are case-sensitive. A
            ' skip jumps to doNext at the end of the loop body.
            If IncludeArchCheck.Checked = False And (ProjectFiles(i).IndexOf("_ARC.MDB") <> -1) Then
                GoTo doNext
            End If
            If ProjectFiles(i).IndexOf("DEMO") <> -1 Then
                GoTo doNext
            End If

            'Tickets, Subs and Donations....
            dataset1 = New DataSet
            ' Selects one row per distinct Internet, Memo, TotalForSale and CustomerID, so the
            ' per-seat rows of one sale collapse into one report line. Both report types keep SOLD
            ' types except SOLD_EXCHG and SOLD/EXCHG2 within the inclusive date range; the other
            ' type adds PurchCategory=9. The # signs delimit Jet date literals.
            If RptTypeList.Text = " - Settlement Report ... Full" Then
                dataset1 = theDBClass.getDatasetSubset(1, "SELECT distinct [Internet], [Memo], [TotalForSale], [CustomerID] FROM [financials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) " & " and ([TransactionType] LIKE 'SOLD%' and [TransactionType]<>'SOLD_EXCHG' and [TransactionType]<>'SOLD/EXCHG2')", "")
            Else
                dataset1 = theDBClass.getDatasetSubset(1, "SELECT distinct [Internet], [Memo], [TotalForSale], [CustomerID] FROM [financials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) " & " and ([TransactionType] LIKE 'SOLD%' and [TransactionType]<>'SOLD_EXCHG' and [TransactionType]<>'SOLD/EXCHG2') and [PurchCategory]=9", "")
            End If

            ' DBErrorString is checked after every query. This first failure also ends the
            ' document; every failure path shows a message, restores the cursor, closes the global
            ' database and leaves the sub.
            If Not theDBClass.DBErrorString = "" Then
                MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "Sorry")
                Cursor = System.Windows.Forms.Cursors.Default
                theDBClass.CloseGlbDB()
                AxViewPro1.EndDoc()
                Exit Sub
            End If

            'Start by Pulling tickets/Subs/Donations from the Financials Table
            If Not dataset1 Is Nothing Then
                If dataset1.Tables(0).Rows.Count <> 0 Then

                    dataset2 = New DataSet
                    dataset2 = dataset1.Copy()

                    RowTotal = 0

                    myEvtStr = dataset2.Tables(0).Rows(0).Item("Memo")

                    ' itemct counts sales in this loop, so the nested loops inside use items. The
                    ' merchandise, refund and donor sections swap these roles, so neither loop
                    ' overwrites its outer counter.
                    For itemct = 0 To dataset2.Tables(0).Rows.Count - 1

                        ' RowTotal and transTy are reset for each sale. Without this, one sale's
                        ' money or gift card redemptions would carry into the next line and into
                        ' the totals.
                        RowTotal = 0
                        transTy = 0

                        'Using the Timestamp from the Financials table
                        dataset1 = New DataSet
                        ' Re-finds the sale's rows by the same TotalForSale and Memo to get a
                        ' timestamp, category and check number, which the distinct query does not
                        ' carry. Only the first matching row is read. Single quotes are doubled so
                        ' the values fit inside the SQL string literals.
                        dataset1 = theDBClass.getDatasetSubset(1, "SELECT [Timestamp], [PurchCategory], [CheckNumber] FROM [Financials] WHERE [TransactionType]<>'SALEWIDE' and ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) " & " and [TotalForSale]='" & dataset2.Tables(0).Rows(itemct).Item("TotalForSale").ToString.Replace("'", "''") & "' and [Memo]='" & dataset2.Tables(0).Rows(itemct).Item("Memo").ToString.Replace("'", "''") & "'", "")
                        If Not theDBClass.DBErrorString = "" Then
                            MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "Sorry")
                            Cursor = System.Windows.Forms.Cursors.Default
                            theDBClass.CloseGlbDB()
                            Exit Sub
                        End If

                        If Not dataset1 Is Nothing Then
                            If dataset1.Tables(0).Rows.Count <> 0 Then

                                ' The first matching row stands for the whole sale: its timestamp
                                ' becomes the date cell. Its CheckNumber, or an empty string when
                                ' null, goes into the shared glbCheckNumber. Option Strict Off
                                ' lets these Object items be assigned to String and Integer
                                ' variables directly.
                                ddd = dataset1.Tables(0).Rows(0).Item("TimeStamp")
                                PC = dataset1.Tables(0).Rows(0).Item("PurchCategory")

                                If Not (dataset1.Tables(0).Rows(0).Item("CheckNumber") Is DBNull.Value) Then
                                    glbCheckNumber = dataset1.Tables(0).Rows(0).Item("CheckNumber")
                                Else
                                    glbCheckNumber = ""
                                End If

                                dataset1.Clear()
                                dataset1.Dispose()
                                dataset1 = Nothing

                                chk4 = ""
                                ' TotalForSale is stored as cash|check|credit. For example 10|0|25
                                ' gives RowTotal 35 and adds 10, 0 and 25 into Cash, Chk and
                                ' TotalCC. Val reads the leading number of each part, so an empty
                                ' part counts as 0.
                                tempstr = dataset2.Tables(0).Rows(itemct).Item("TotalForSale").ToString

                                'here to DataSet....other IDs, are related to CASH, CHECK & CreditCard, gift cards are here for
                                ' a count....
                                s1 = tempstr.Split("|")
                                ' values = |Cash|Check|CC....
                                StringFieldList = Format(s1(0), "currency") & "|"

                                'grand totals
                                RowTotal = RowTotal + CDec(Val(s1(0)))
                                Cash = Cash + CDec(Val(s1(0)))

                                StringFieldList = StringFieldList & Format(s1(1), "currency") & "|"

                                RowTotal = RowTotal + CDec(Val(s1(1)))
                                Chk = Chk + CDec(Val(s1(1)))

                                'This is the check number......
                                If Val(s1(1)) > 0.0# Then
                                    ' The check number enters the Field3 text only when this sale
                                    ' has a positive check amount. The gift card and card suffixes
                                    ' built below are appended to the same chk4 string.
                                    chk4 = "CHK#: " & glbCheckNumber

                                End If

                                StringFieldList = StringFieldList & Format(s1(2), "currency") & "|"

                                RowTotal = RowTotal + CDec(Val(s1(2)))
                                TotalCC = TotalCC + CDec(Val(s1(2)))

                                'This handles the financials.CreditCardNumber issue....
                                CC = CDec(Val(s1(2)))

                                dataset1 = New DataSet
                                ' Gift card redemptions are matched by the sale's CustomerID and
                                ' Memo within the date range, from GCFinancials. This and the
                                ' customer lookups pass 0 as the first argument, while financials
                                ' queries pass 1.
                                dataset1 = theDBClass.getDatasetSubset(0, "SELECT [AmountThisSeat], [GiftCardID] FROM [GCFinancials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) " & "and [TransactionType]='REDEEM_GC'" & " and [CustomerID]=" & dataset2.Tables(0).Rows(itemct).Item("CustomerID") & " and [Memo]='" & dataset2.Tables(0).Rows(itemct).Item("Memo").ToString.Replace("'", "''") & "'", "")
                                If Not theDBClass.DBErrorString = "" Then
                                    MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "Sorry")
                                    Cursor = System.Windows.Forms.Cursors.Default
                                    theDBClass.CloseGlbDB()
                                    Exit Sub

                                End If

                                If Not dataset1 Is Nothing Then
                                    If dataset1.Tables(0).Rows.Count <> 0 Then
                                        For items = 0 To dataset1.Tables(0).Rows.Count - 1
                                            ' When IM_PELRADOR is set, cards whose ID contains an R
                                            ' (in either case) are listed in the GC# text but not
                                            ' added to the amount.
                                            If IM_PELRADOR Then
                                                If dataset1.Tables(0).Rows(items).Item("GiftCardID").ToString.ToUpper.IndexOf("R") = -1 Then
                                                    transTy = CDec(transTy + dataset1.Tables(0).Rows(items).Item("AmountThisSeat"))
                                                End If
                                            Else
                                                transTy = CDec(transTy + dataset1.Tables(0).Rows(items).Item("AmountThisSeat"))
                                            End If

                                            chk4 = chk4 & "  GC#: " & dataset1.Tables(0).Rows(items).Item("GiftCardID")
                                        Next
                                        dataset1.Clear()
                                        dataset1.Dispose()
                                        dataset1 = Nothing
                                    End If
                                End If

                                ' Braces mark the gift card cell. With IM_PELRADOR set,
                                ' redemptions of 20 on card A1 and 15 on card R7 give transTy 20,
                                ' and chk4 gets both GC# entries. The amount goes into GC but not
                                ' into RowTotal, so the line total covers cash, check and credit
                                ' only.
                                StringFieldList = StringFieldList & "{" & Format(transTy, "currency") & "}|"

                                'total all gift cards....
                                GC = GC + transTy

                                'the total
                                StringFieldList = StringFieldList & Format(RowTotal, "currency")
                                Grandttl = Grandttl + RowTotal

                                ' CustomerID 0 or -1 means no stored buyer, so the name cell reads
                                ' Fast Sale. Otherwise the customer's last and first names are
                                ' looked up, with (I) added when the Internet flag is true. When
                                ' no customer row exists, the cell reads {Name Not Found}.
                                myBuyerID = CLng(dataset2.Tables(0).Rows(itemct).Item("CustomerID"))

                                If myBuyerID = -1 Or myBuyerID = 0 Then
                                    'no buyer details
                                    StringFieldList = "Fast Sale" & "|" & ddd & "|" & StringFieldList
                                Else
                                    dataset1 = New DataSet
                                    dataset1 = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & myBuyerID, "")
                                    If Not theDBClass.DBErrorString = "" Then
                                        MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "Sorry")
                                        Cursor = System.Windows.Forms.Cursors.Default
                                        theDBClass.CloseGlbDB()
                                        Exit Sub

                                    End If

                                    If Not dataset1 Is Nothing Then
                                        If dataset1.Tables(0).Rows.Count <> 0 Then
                                            StringFieldList = dataset1.Tables(0).Rows(0).Item("LastName") & ", " & dataset1.Tables(0).Rows(0).Item("FirstName") & IIf(CBool(dataset2.Tables(0).Rows(itemct).Item("Internet")), "(I)", "") & "|" & ddd & "|" & StringFieldList
                                            dataset1.Clear()
                                            dataset1.Dispose()
                                            dataset1 = Nothing
                                        Else

                                            StringFieldList = "{Name Not Found}" & IIf(CBool(dataset2.Tables(0).Rows(itemct).Item("Internet")), "(I)", "") & "|" & ddd & "|" & StringFieldList

                                        End If
                                    End If
                                End If


                                'For tickets and subs....this pulls out the actual Shows, Perfs & Seat numbers (and the cc stuff they may have paid for most of them with....)
                                dataset1 = New DataSet
                                ' Pulls the distinct seats of this sale ordered by show,
                                ' performance and seat, so seats of one show and performance
                                ' arrive together for the grouping below. Only the first row's
                                ' CreditCardNumber is used, for the whole sale.
                                dataset1 = theDBClass.getDatasetSubset(1, "SELECT distinct [Seat], [Show], [Performance], [CreditCardNumber] FROM [financials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#)" & " and ([TransactionType] LIKE 'SOLD%' and [TransactionType]<>'SOLD_EXCHG' and [TransactionType]<>'SOLD/EXCHG2') and [TotalForSale]='" & dataset2.Tables(0).Rows(itemct).Item("TotalForSale").ToString.Replace("'", "''") & "' and [Memo]='" & dataset2.Tables(0).Rows(itemct).Item("Memo").ToString.Replace("'", "''") & "' ORDER BY [Show], [Performance], [Seat]", "")
                                If Not theDBClass.DBErrorString = "" Then
                                    MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "Sorry")
                                    Cursor = System.Windows.Forms.Cursors.Default
                                    theDBClass.CloseGlbDB()
                                    Exit Sub

                                End If

                                If Not dataset1 Is Nothing Then
                                    If dataset1.Tables(0).Rows.Count <> 0 Then

                                        mycypher = New cypher
                                        ccnum = ""
                                        If Not (IsDBNull(dataset1.Tables(0).Rows(0).Item("CreditCardNumber"))) Then
                                            ' The stored card number is passed through
                                            ' mycypher.DecryptString. A null column leaves ccnum
                                            ' empty, and an empty ccnum means no brand bucket and
                                            ' no CC# suffix for this sale.
                                            ccnum = mycypher.DecryptString(CStr(dataset1.Tables(0).Rows(0).Item("CreditCardNumber")), "<card key>", "<card iv>")

                                        End If
                                        If ccnum <> "" Then
                                            ' Compares the first digit with CCAMTS. A card
                                            ' starting with 5 stops at items = 2 and adds CC to
                                            ' CCTOTS(2). A card starting with 7 matches nothing;
                                            ' the For loop leaves items at 4 on exit, so the If
                                            ' below adds CC to the OTHER slot.
                                            For items = 0 To 3
                                                If CCAMTS(items) = Val(ccnum.Substring(0, 1)) Then
                                                    CCTOTS(items) += CC
                                                    Exit For
                                                End If
                                            Next
                                            If items = 4 Then
                                                CCTOTS(items) += CC
                                            End If
                                            ' Each label shows only the last four characters of
                                            ' ccnum. For items = 4 no Case applies, so cards in
                                            ' the other bucket add no CC# text.
                                            Select Case items
                                                Case Is = 0 : chk4 &= "  CC#: (V)-" & ccnum.Substring(ccnum.Length - 4)
                                                Case Is = 1 : chk4 &= "  CC#: (D)-" & ccnum.Substring(ccnum.Length - 4)
                                                Case Is = 2 : chk4 &= "  CC#: (M)-" & ccnum.Substring(ccnum.Length - 4)
                                                Case Is = 3 : chk4 &= "  CC#: (A)-" & ccnum.Substring(ccnum.Length - 4)
                                            End Select

                                        End If


                                        'show the show, .. the performance,...and then the seat numbers....
                                        If RptTypeList.Text = " - Settlement Report ... Full" Then


                                            ' Only the Full report type fills the per-show table
                                            ' and lists seats. The whole sale is credited to the
                                            ' show of its first seat row, even when its seats span
                                            ' several shows.
                                            CurVenue = dataset1.Tables(0).Rows(0).Item("Show")

                                            'set up the Hash table with CurVenue as the key...(only want one of each)...
                                            ' the value will be the structure I've set up to hold all of the amounts..
                                            astruct = Nothing

                                            'Because I need the several amounts (vars) in the code below...
                                            s1 = StringFieldList.Split("|")
                                            ' After the split, the cells are name, date, cash,
                                            ' check, credit, gift card and total, so indices 2 to
                                            ' 5 hold the money. The formatted text is converted
                                            ' back with CDec or CDbl, and the gift card cell has
                                            ' its braces removed first.
                                            If cckeys.ContainsKey(CurVenue) Then
                                                astruct = cckeys.Item(CurVenue)

                                                astruct.Cash += CDec(s1(2))
                                                astruct.check += CDec(s1(3))
                                                'For the gift cards....the amount is between "{" and "}" in s1(5)..
                                                s1(5) = s1(5).Replace("{", "")
                                                s1(5) = s1(5).Replace("}", "")

                                                astruct.GCard += CDec(s1(5))
                                                If ccnum <> "" Then
                                                    ' The brand is chosen again from the first digit of
                                                    ' ccnum, using the same digits as CCAMTS, with
                                                    ' anything unmatched going to CCOther. With no card
                                                    ' number, the credit amount is added to no brand for
                                                    ' this show.
                                                    Select Case Val(ccnum.Substring(0, 1))

                                                        Case Is = 4
                                                            astruct.CCVisa += CDbl(s1(4))
                                                        Case Is = 6
                                                            astruct.CCDisc += CDbl(s1(4))
                                                        Case Is = 5
                                                            astruct.CCMC += CDbl(s1(4))
                                                        Case Is = 3
                                                            astruct.CCAMEX += CDbl(s1(4))
                                                        Case Else
                                                            astruct.CCOther += CDbl(s1(4))
                                                    End Select

                                                End If
                                                ' Stores the updated totals back under the same show
                                                ' key, so later sales for this show keep adding to
                                                ' them.
                                                cckeys.Item(CurVenue) = astruct

                                            Else ' this venue is not in the Hash table....
                                                ' A show not yet in the table starts its totals from
                                                ' this sale: cash, check, gift card, and the one
                                                ' brand that the card's first digit selects.
                                                astruct.Cash = CDec(s1(2))
                                                astruct.check = CDec(s1(3))
                                                'once again, taking out the "{" & "}" in gift cards....
                                                s1(5) = s1(5).Replace("{", "")
                                                s1(5) = s1(5).Replace("}", "")
                                                astruct.GCard = CDec(s1(5))

                                                If ccnum <> "" Then
                                                    Select Case Val(ccnum.Substring(0, 1))

                                                        Case Is = 4
                                                            astruct.CCVisa = CDec(s1(4))
                                                        Case Is = 6
                                                            astruct.CCDisc = CDec(s1(4))
                                                        Case Is = 5
                                                            astruct.CCMC = CDec(s1(4))
                                                        Case Is = 3
                                                            astruct.CCAMEX = CDec(s1(4))
                                                        Case Else
                                                            astruct.CCOther = CDec(s1(4))
                                                    End Select

                                                End If
                                                cckeys.Add(CurVenue, astruct)
                                            End If

                                            CurPerf = dataset1.Tables(0).Rows(0).Item("Performance")

                                            CurName = dataset1.Tables(0).Rows(0).Item("Seat")

                                            ' Worked example: seats ShowA Perf1 A1, ShowA Perf1 A2
                                            ' and ShowB Perf2 B5 give 'ShowA Perf1 -- A1, A2,
                                            ' @ShowB Perf2 -- B5, '. Each @ later starts a new
                                            ' printed line under the sale.
                                            ShowStr = CurVenue & " " & CurPerf & " -- " & CurName & ", "

                                            ' Rows from index 1 on are compared with the current
                                            ' show and performance. A match adds only the seat; a
                                            ' change writes an @ with the new show, performance
                                            ' and seat, and makes them current for the rows that
                                            ' follow.
                                            For items = 1 To dataset1.Tables(0).Rows.Count - 1
                                                'if this particular record/tran is for the same venue/performance....show it....otherwise, if a lot of seats were purchased,
                                                ' it would consume a lot of real estate on the report....
                                                If CurVenue = dataset1.Tables(0).Rows(items).Item("Show") And CurPerf = dataset1.Tables(0).Rows(items).Item("Performance") Then
                                                    ShowStr = ShowStr & dataset1.Tables(0).Rows(items).Item("Seat") & ", "

                                                Else
                                                    CurVenue = dataset1.Tables(0).Rows(items).Item("Show")
                                                    If CurName = dataset1.Tables(0).Rows(items).Item("Show") And CurPerf = dataset1.Tables(0).Rows(items).Item("Performance") Then
                                                        ShowStr = ShowStr & dataset1.Tables(0).Rows(items).Item("Seat") & ", "
                                                    Else
                                                        'new perf and/or new venue...starts a new line on the report
                                                        ShowStr = ShowStr & "@" & dataset1.Tables(0).Rows(items).Item("Show") & " " & dataset1.Tables(0).Rows(items).Item("Performance") & " -- " & dataset1.Tables(0).Rows(items).Item("Seat") & ", "
                                                        CurName = dataset1.Tables(0).Rows(items).Item("Show")
                                                        CurPerf = dataset1.Tables(0).Rows(items).Item("Performance")
                                                    End If

                                                End If
                                            Next
                                            dataset1.Clear()
                                            dataset1.Dispose()
                                            dataset1 = Nothing

                                        End If

                                    End If


                                End If

                                ' Each sale becomes one Fields row: Field1 holds the pipe cells,
                                ' Field3 the seat text plus check, gift card and card suffixes,
                                ' and Field10 the sort key. Parameters are cleared because X is
                                ' reused. OLE DB binds ? placeholders by position, so the
                                ' AddWithValue order must follow the column list.
                                ASql = "INSERT INTO [Fields] ("
                                ASql = ASql & "[Field1], [Field3], [Field10]) " & "VALUES (?, ?, ?)"

                                'write the SQL
                                X.CommandText = ASql
                                X.Parameters.Clear()
                                X.Parameters.AddWithValue("Field1", StringFieldList)
                                X.Parameters.AddWithValue("Field3", ShowStr & chk4)
                                ' The date is stored as "yyyy/MM/dd HH:mm:ss" text in Field10,
                                ' which is the first sort key when the rows are read back for
                                ' printing.
                                X.Parameters.AddWithValue("Field10", VB.Format(CDate(ddd), "yyyy/MM/dd HH:mm:ss"))

                                ' A failed insert is ignored. That sale is then missing from the
                                ' printed list, while its amounts stay in the running totals.
                                Try
                                    X.ExecuteNonQuery()
                                Catch exc As System.Exception
                                End Try

                            End If
                        End If

                    Next

                End If
            End If

            'get the Merchandise sales
            dataset1 = New DataSet
            ' Merchandise is read one line per financials row, not distinct, and rows whose
            ' TotalForSale is 0|0|0 are excluded. Each remaining row becomes its own report line.
            dataset1 = theDBClass.getDatasetSubset(1, "SELECT [Memo], [TotalForSale], [AmountThisSeat], [Timestamp], [PurchCategory], [CustomerID], [CheckNumber], [CreditCardNumber]  FROM [financials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) " & " and [TransactionType]='MERCH' and [TotalForSale]<>'0|0|0'", "")
            If Not theDBClass.DBErrorString = "" Then
                MsgBox("There was an error retrieving the MERCHANDISE SALES: " & theDBClass.DBErrorString, MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "Sorry")
                Cursor = System.Windows.Forms.Cursors.Default
                theDBClass.CloseGlbDB()
                Exit Sub

            End If

            If Not dataset1 Is Nothing Then
                If dataset1.Tables(0).Rows.Count <> 0 Then

                    ' items counts rows in this loop, so the card-bucket loop inside uses itemct.
                    dataset2 = dataset1.Copy()

                    For items = 0 To dataset2.Tables(0).Rows.Count - 1

                        ddd = dataset2.Tables(0).Rows(items).Item("TimeStamp")
                        PC = dataset2.Tables(0).Rows(items).Item("PurchCategory")

                        If Not (dataset2.Tables(0).Rows(items).Item("CheckNumber") Is DBNull.Value) Then
                            glbCheckNumber = dataset2.Tables(0).Rows(items).Item("CheckNumber")
                        Else
                            glbCheckNumber = ""
                        End If

                        RowTotal = 0.0#

                        tempstr = dataset2.Tables(0).Rows(items).Item("TotalForSale").ToString

                        'here to DataSet....other IDs, are related to CASH, CHECK & CreditCard....
                        s1 = tempstr.Split("|")
                        ' values = |Cash|Check|CC....
                        StringFieldList = Format(s1(0), "currency") & "|"

                        'grand totals
                        RowTotal = RowTotal + CDec(Val(s1(0)))
                        Cash = Cash + CDec(Val(s1(0)))

                        ' Merchandise lines put the check number in braces right after the check
                        ' amount, for example a formatted amount followed by {1234}. The string
                        ' ends after the credit cell, so the line has no gift card or total cell,
                        ' though RowTotal still goes into Grandttl.
                        StringFieldList = StringFieldList & Format(s1(1), "currency") & IIf(Not glbCheckNumber = "", "{" & glbCheckNumber & "}" & "|", "|")

                        RowTotal = RowTotal + CDec(Val(s1(1)))
                        Chk = Chk + CDec(Val(s1(1)))

                        StringFieldList = StringFieldList & Format(s1(2), "currency") & "|"

                        RowTotal = RowTotal + CDec(Val(s1(2)))
                        TotalCC = TotalCC + CDec(Val(s1(2)))

                        'This handles the financials.CreditCardNumber issue....
                        CC = CDec(Val(s1(2)))

                        'the total for the customer....
                        Grandttl = Grandttl + RowTotal

                        myBuyerID = CLng(dataset2.Tables(0).Rows(items).Item("CustomerID"))
                        ' Same buyer rules as ticket sales, but the no-buyer label is Fast Merch
                        ' Sale and no (I) mark is added.
                        If myBuyerID = -1 Or myBuyerID = 0 Then
                            'no buyer details
                            StringFieldList = "Fast Merch Sale" & "|" & ddd & "|" & StringFieldList
                        Else
                            dataset1 = New DataSet
                            dataset1 = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & myBuyerID, "")
                            If Not theDBClass.DBErrorString = "" Then
                                MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "Sorry")
                                Cursor = System.Windows.Forms.Cursors.Default
                                theDBClass.CloseGlbDB()
                                Exit Sub
                            End If

                            If Not dataset1 Is Nothing Then
                                If dataset1.Tables(0).Rows.Count <> 0 Then
                                    StringFieldList = dataset1.Tables(0).Rows(0).Item("LastName") & ", " & dataset1.Tables(0).Rows(0).Item("FirstName") & "|" & ddd & "|" & StringFieldList
                                    dataset1.Clear()
                                    dataset1.Dispose()
                                    dataset1 = Nothing
                                Else
                                    StringFieldList = "{Name Not Found}" & "|" & ddd & "|" & StringFieldList
                                End If

                            End If

                        End If

                        ' Keeps the Memo text after the word purchased. For 'Guest purchased 2
                        ' mugs', IndexOf returns 6, and adding 9 skips the word, leaving ' 2
                        ' mugs'.
                        ShowStr = "Merchandise..." & dataset2.Tables(0).Rows(items).Item("Memo").ToString.Substring(dataset2.Tables(0).Rows(items).Item("Memo").ToString.IndexOf("purchased") + 9) & "   :"

                        ' A merchandise sale is added to a brand bucket only when its credit part
                        ' is non-zero, using that row's own CreditCardNumber.
                        If CC <> 0 Then
                            mycypher = New cypher
                            cardNumber = ""
                            If Not (IsDBNull(dataset2.Tables(0).Rows(items).Item("CreditCardNumber"))) Then

                                cardNumber = mycypher.DecryptString(CStr(dataset2.Tables(0).Rows(items).Item("CreditCardNumber")), "<card key>", "<card iv>")

                            End If
                            If cardNumber <> "" Then
                                For itemct = 0 To 3
                                    If CCAMTS(itemct) = Val(cardNumber.Substring(0, 1)) Then
                                        CCTOTS(itemct) += CC
                                        Exit For
                                    End If
                                Next
                                If itemct = 4 Then
                                    CCTOTS(itemct) += CC
                                End If

                            End If
                        End If

                        'insert the information....
                        ASql = "INSERT INTO [Fields] ("
                        ASql = ASql & "[Field1], [Field3], [Field10]) " & "VALUES (?, ?, ?)"

                        'write the SQL
                        X.CommandText = ASql
                        X.Parameters.Clear()
                        X.Parameters.AddWithValue("Field1", StringFieldList)
                        X.Parameters.AddWithValue("Field3", ShowStr)
                        X.Parameters.AddWithValue("Field10", VB.Format(CDate(ddd), "yyyy/MM/dd HH:mm:ss"))

                        Try
                            X.ExecuteNonQuery()
                        Catch exc As System.Exception
                        End Try

                    Next

                    ' dataset1 is already Nothing here when the last row's customer lookup found a
                    ' name and disposed it. The Try lets the clean-up ignore that case.
                    Try
                        dataset1.Clear()
                        dataset1.Dispose()
                        dataset1 = Nothing
                    Catch exc As System.Exception

                    End Try

                End If
            End If

            'get the Refunds and Credits
            dataset1 = New DataSet
            ' REFUND and CREDIT rows in the date range, one per financials row. Each row is then
            ' looked up again by TotalForSale and Memo to get show, seat, type, timestamp and card
            ' number.
            dataset1 = theDBClass.getDatasetSubset(1, "SELECT [Seat], [Memo], [AmountThisSeat], [TotalForSale], [CustomerID], [TransactionType] FROM [financials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) " & " and ([TransactionType]='REFUND' or [TransactionType]='CREDIT')", "")
            If Not theDBClass.DBErrorString = "" Then
                MsgBox("There was an error retrieving the MERCHANDISE SALES: " & theDBClass.DBErrorString, MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "Sorry")
                Cursor = System.Windows.Forms.Cursors.Default
                theDBClass.CloseGlbDB()
                Exit Sub

            End If

            If Not dataset1 Is Nothing Then
                If dataset1.Tables(0).Rows.Count <> 0 Then

                    ' The copy is looped over because dataset1 is replaced by each row's lookup
                    ' below.
                    dataset2 = dataset1.Copy()

                    For items = 0 To dataset2.Tables(0).Rows.Count - 1

                        RowTotal = 0.0#

                        dataset1 = New DataSet
                        dataset1 = theDBClass.getDatasetSubset(1, "SELECT [Performance], [Show], [Seat], [TransactionType], [Timestamp], [PurchCategory], [CustomerID], [CreditCardNumber], [AmountThisSeat], [CheckNumber] FROM [Financials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) " & "and ([TransactionType]='REFUND' or [TransactionType]='CREDIT')" & " and [TotalForSale]='" & dataset2.Tables(0).Rows(items).Item("TotalForSale").ToString.Replace("'", "''") & "' and [Memo]='" & dataset2.Tables(0).Rows(items).Item("Memo").ToString.Replace("'", "''") & "'", "")
                        If Not theDBClass.DBErrorString = "" Then
                            MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "Sorry")
                            Cursor = System.Windows.Forms.Cursors.Default
                            theDBClass.CloseGlbDB()
                            Exit Sub

                        End If

                        If Not dataset1 Is Nothing Then
                            If dataset1.Tables(0).Rows.Count <> 0 Then

                                ' The first matched row sets the Field3 label: CREDIT... for
                                ' credits. A refund whose Seat contains $PKG$ is labelled as a
                                ' package with the first five characters dropped, so '$PKG$Gold'
                                ' prints 'Gold'. Other refunds list show, performance and seat.
                                If dataset1.Tables(0).Rows(0).Item("TransactionType") = "CREDIT" Then
                                    ShowStr = "CREDIT..."
                                Else
                                    If InStr(dataset1.Tables(0).Rows(0).Item("Seat"), "$PKG$") Then
                                        ShowStr = "Refund for PKG -- " & dataset1.Tables(0).Rows(0).Item("Seat").ToString.Substring(5) & ", "
                                    Else
                                        ShowStr = "Refund for -- " & dataset1.Tables(0).Rows(0).Item("Show") & " " & dataset1.Tables(0).Rows(0).Item("Performance") & " -- " & dataset1.Tables(0).Rows(0).Item("Seat") & ", "
                                    End If
                                End If
                                ' The trailing @ makes the later Field3 split end with an empty
                                ' piece, which still moves the print position down by one line
                                ' step.
                                ShowStr &= "@"

                                ddd = dataset1.Tables(0).Rows(0).Item("TimeStamp")

                                ' Only one payment column is refunded, tested in the order credit,
                                ' check, cash. Worked example: 0|40|0 has no credit part, so the
                                ' check branch runs; the check cell shows the formatted -40, and
                                ' Chk and Grandttl drop by 40.
                                tempstr = dataset2.Tables(0).Rows(items).Item("TotalForSale").ToString

                                'this is the amount of total refund....
                                s1 = tempstr.Split("|")

                                'with refunds, the cash, check and credit card will be negative
                                If Val(s1(2)) > 0 Then
                                    ' Credit refunds also take the amount off the brand bucket
                                    ' chosen by the refunded row's first card digit, the reverse
                                    ' of what a sale adds.
                                    StringFieldList = "0.00|" & "0.00|" & Format(-CDbl(s1(2)), "currency") & "|"

                                    TotalCC = TotalCC - CDec(Val(s1(2)))

                                    mycypher = New cypher
                                    cardNumber = ""
                                    If Not (IsDBNull(dataset1.Tables(0).Rows(0).Item("CreditCardNumber"))) Then

                                        cardNumber = mycypher.DecryptString(CStr(dataset1.Tables(0).Rows(0).Item("CreditCardNumber")), "<card key>", "<card iv>")

                                    End If
                                    If cardNumber <> "" Then
                                        For itemct = 0 To 3
                                            If CCAMTS(itemct) = Val(cardNumber.Substring(0, 1)) Then
                                                CCTOTS(itemct) -= CDec(Val(s1(2)))
                                                Exit For
                                            End If
                                        Next
                                        If itemct = 4 Then
                                            CCTOTS(itemct) -= CDec(Val(s1(2)))
                                        End If


                                    End If
                                    Grandttl = Grandttl - CDec(Val(s1(2)))

                                    cardNumber = Format(-Val(s1(2)), "currency")
                                Else
                                    If Val(s1(1)) > 0 Then
                                        StringFieldList = "0.00|" & Format(-CDbl(s1(1)), "currency") & "|0.00|"
                                        cardNumber = Format(-Val(s1(1)), "currency")

                                        Chk = Chk - CDec(Val(s1(1)))

                                        Grandttl = Grandttl - CDec(Val(s1(1)))
                                    Else
                                        If Val(s1(0)) > 0 Then
                                            StringFieldList = Format(-Val(s1(0)), "currency") & "|0.00|0.00|"
                                            cardNumber = Format(-Val(s1(0)), "currency")
                                            Cash = Cash - CDec(Val(s1(0)))

                                            Grandttl = Grandttl - CDec(Val(s1(0)))
                                        Else
                                            ' When cash, check and credit are all zero, the
                                            ' negated AmountThisSeat fills the gift card position
                                            ' and the total. None of the running totals change,
                                            ' and the zero cells are literal 0.00 rather than
                                            ' currency-formatted.
                                            If Val(dataset1.Tables(0).Rows(0).Item("AmountThisSeat")) > 0 Then
                                                StringFieldList = "0.00|0.00|0.00|" & Format(-Val(dataset1.Tables(0).Rows(0).Item("AmountThisSeat")), "currency")
                                                cardNumber = Format(-Val(dataset1.Tables(0).Rows(0).Item("AmountThisSeat")), "currency")
                                            Else
                                                StringFieldList = "0.00|0.00|0.00|" & Format(-Val(dataset1.Tables(0).Rows(0).Item("AmountThisSeat")), "currency")
                                                cardNumber = Format(-Val(dataset1.Tables(0).Rows(0).Item("AmountThisSeat")), "currency")
                                            End If
                                        End If
                                    End If
                                End If

                                ' cardNumber now holds the formatted refund amount, not a card
                                ' number, and becomes the total cell. After the name and date are
                                ' added, a refund line has the same seven cells as a sale line.
                                StringFieldList = StringFieldList & "|" & cardNumber
                            End If

                        End If

                        'REFUNDs should have a customerid....
                        myBuyerID = CLng(dataset2.Tables(0).Rows(items).Item("CustomerID"))
                        If myBuyerID = -1 Or myBuyerID = 0 Then
                            'no buyer details
                            StringFieldList = "Fast Sale" & "|" & ddd & "|" & StringFieldList
                        Else
                            dataset1 = New DataSet
                            dataset1 = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & myBuyerID, "")
                            If Not theDBClass.DBErrorString = "" Then
                                MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "Sorry")
                                Cursor = System.Windows.Forms.Cursors.Default
                                theDBClass.CloseGlbDB()
                                Exit Sub

                            End If

                            If Not dataset1 Is Nothing Then
                                If dataset1.Tables(0).Rows.Count <> 0 Then

                                    StringFieldList = dataset1.Tables(0).Rows(0).Item("LastName") & ", " & dataset1.Tables(0).Rows(0).Item("FirstName") & "|" & ddd & "|" & StringFieldList
                                    dataset1.Clear()
                                    dataset1.Dispose()
                                    dataset1 = Nothing
                                Else

                                    StringFieldList = "{Name Not Found}" & "|" & ddd & "|" & StringFieldList
                                End If

                            End If

                        End If

                        'insert the information....
                        ASql = "INSERT INTO [Fields] ("
                        ASql = ASql & "[Field1], [Field3], [Field10]) " & "VALUES (?, ?, ?)"

                        'write the SQL
                        X.CommandText = ASql
                        X.Parameters.Clear()
                        X.Parameters.AddWithValue("Field1", StringFieldList)
                        X.Parameters.AddWithValue("Field3", ShowStr)
                        X.Parameters.AddWithValue("Field10", VB.Format(CDate(ddd), "yyyy/MM/dd HH:mm:ss"))

                        Try
                            X.ExecuteNonQuery()
                        Catch exc As System.Exception
                        End Try

                    Next
                    dataset2.Clear()
                    dataset2.Dispose()
                    dataset2 = Nothing

                End If
            End If
' Skipped project files land here and go on to the next file name.
doNext:
        Next
        ' Donor history is read only when CanDoDonor is set, once for the whole run rather than
        ' once per project. It uses History rows whose theDate falls in the inclusive range.
        If CanDoDonor Then
            dataset1 = New DataSet
            dataset1 = theDBClass.getGlbDataset("MT_DBases\ZALVINIADonor.mdb", "SELECT *  FROM [History] WHERE ([theDate]>= #" & JetDate(gStartDate) & "# and [theDate]<= #" & JetDate(gEndDate) & "#)")
            If Not theDBClass.DBErrorString = "" Then
                MsgBox("There was an error retrieving the DONATIONS SALES: " & theDBClass.DBErrorString, MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "Sorry")
                Cursor = System.Windows.Forms.Cursors.Default
                theDBClass.CloseGlbDB()
                Exit Sub

            End If

            If Not dataset1 Is Nothing Then
                If dataset1.Tables(0).Rows.Count <> 0 Then

                    dataset2 = dataset1.Copy()
                    ' The inserts below go through X, so X is bound again to the connection
                    ' ArchDBConnect reopens on Report.mdb after the donor data was loaded.
                    theDBClass.ArchDBConnect(Application.StartupPath & "\Reports\Report.mdb")

                    X.Connection = theDBClass.glbDBConn

                    For items = 0 To dataset2.Tables(0).Rows.Count - 1
                        ddd = dataset2.Tables(0).Rows(items).Item("theDate")
                        alternamt = dataset2.Tables(0).Rows(items).Item("Amount")

                        If Not (dataset2.Tables(0).Rows(items).Item("CheckNum") Is DBNull.Value) Then
                            glbCheckNumber = dataset2.Tables(0).Rows(items).Item("CheckNum")
                        Else
                            glbCheckNumber = ""
                        End If

                        RowTotal = 0.0#

                        ' The ccc column holds the same cash|check|credit split as TotalForSale,
                        ' and ccnum holds the stored card number used for the brand bucket.
                        tempstr = dataset2.Tables(0).Rows(items).Item("ccc").ToString

                        'here to DataSet....other IDs, are related to CASH, CHECK & CreditCard....
                        s1 = tempstr.Split("|")
                        StringFieldList = Format(s1(0), "currency") & "|"

                        RowTotal = RowTotal + CDec(Val(s1(0)))
                        Cash = Cash + CDec(Val(s1(0)))

                        StringFieldList = StringFieldList & Format(s1(1), "currency") & IIf(Not glbCheckNumber = "", "{" & glbCheckNumber & "}" & "|", "|")

                        RowTotal = RowTotal + CDec(Val(s1(1)))
                        Chk = Chk + CDec(Val(s1(1)))

                        StringFieldList = StringFieldList & Format(s1(2), "currency") & "|"

                        RowTotal = RowTotal + CDec(Val(s1(2)))
                        TotalCC = TotalCC + CDec(Val(s1(2)))

                        'This handles the financials.CreditCardNumber issue....
                        CC = CDec(Val(s1(2)))

                        ' Grandttl takes RowTotal from the ccc split, while the total cell shows
                        ' the donation Amount. The gift card cell is left empty, so a line's
                        ' printed total can differ from what it adds to the grand total.
                        Grandttl = Grandttl + RowTotal

                        'next fields are the gift card columns.... and the amount of the donation...

                        StringFieldList = StringFieldList & "|" & Format(alternamt, "Currency")

                        myBuyerID = CLng(dataset2.Tables(0).Rows(items).Item("CustomerID"))

                        If myBuyerID = -1 Or myBuyerID = 0 Then
                            'no buyer details
                            StringFieldList = "Fast Sale" & "|" & ddd & "|" & StringFieldList
                        Else
                            dataset1 = New DataSet
                            dataset1 = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & myBuyerID, "")
                            If Not theDBClass.DBErrorString = "" Then
                                MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "Sorry")
                                Cursor = System.Windows.Forms.Cursors.Default
                                theDBClass.CloseGlbDB()
                                Exit Sub

                            End If

                            If Not dataset1 Is Nothing Then
                                If dataset1.Tables(0).Rows.Count <> 0 Then

                                    StringFieldList = dataset1.Tables(0).Rows(0).Item("LastName") & ", " & dataset1.Tables(0).Rows(0).Item("FirstName") & "|" & ddd & "|" & StringFieldList
                                    dataset1.Clear()
                                    dataset1.Dispose()
                                    dataset1 = Nothing
                                Else

                                    StringFieldList = "{Name Not Found}" & "|" & ddd & "|" & StringFieldList
                                End If

                            End If

                        End If

                        ' Every donor line carries the same Field3 label, with no seat, check or
                        ' card suffix.
                        ShowStr = "Internet Donation"

                        If CC <> 0 Then
                            mycypher = New cypher
                            cardNumber = ""
                            If Not (IsDBNull(dataset2.Tables(0).Rows(items).Item("ccnum"))) Then


                                cardNumber = mycypher.DecryptString(CStr(dataset2.Tables(0).Rows(items).Item("ccnum")), "<card key>", "<card iv>")

                            End If
                            If cardNumber <> "" Then
                                For itemct = 0 To 3
                                    If CCAMTS(itemct) = Val(cardNumber.Substring(0, 1)) Then
                                        CCTOTS(itemct) += CC
                                        Exit For
                                    End If
                                Next
                                If itemct = 4 Then
                                    CCTOTS(itemct) += CC
                                End If


                            End If
                        End If

                        'insert the information....
                        ASql = "INSERT INTO [Fields] ("
                        ASql = ASql & "[Field1], [Field3], [Field10]) " & "VALUES (?, ?, ?)"

                        'write the SQL
                        X.CommandText = ASql
                        X.Parameters.Clear()
                        X.Parameters.AddWithValue("Field1", StringFieldList)
                        X.Parameters.AddWithValue("Field3", ShowStr)
                        X.Parameters.AddWithValue("Field10", VB.Format(CDate(ddd), "yyyy/MM/dd HH:mm:ss"))

                        Try
                            X.ExecuteNonQuery()
                        Catch exc As System.Exception
                        End Try

                    Next
                    ' As in the merchandise section, dataset1 may already be Nothing after a
                    ' successful customer lookup, so the clean-up is wrapped.
                    Try
                        dataset1.Clear()
                        dataset1.Dispose()
                        dataset1 = Nothing
                    Catch exc As System.Exception

                    End Try

                End If
            End If
            ' Closes the global database after the donor section; the project connections are not
            ' used again in this sub.
            theDBClass.CloseGlbDB()
        End If


        'OK...now, we get to do it again, from the Report DB, and page the report...
        dataset1 = theDBClass.getRPTDataset("\Reports\Report.mdb", "SELECT * FROM [Fields] ORDER BY [Field10], [Field1] ")
        If Not theDBClass.DBErrorString = "" Then
            MsgBox("There was an error retrieving the REPORTs: " & theDBClass.DBErrorString, MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "Sorry")
            Cursor = System.Windows.Forms.Cursors.Default
            theDBClass.CloseGlbDB()
            Try
                theDBClass.CloseRPTDB()
            Catch exc As System.Exception

            End Try
            Exit Sub
        End If

        If Not dataset1 Is Nothing Then
            If dataset1.Tables(0).Rows.Count <> 0 Then
                'Set Font:
                For i = 0 To dataset1.Tables(0).Rows.Count - 1
                    ' Each stored line prints its Field1 cells in 10 point under the header's
                    ' column format, then the Field3 text below it in 8 point italic.
                    With AxViewPro1
                        .FontSize = 10
                        .FontBold = False
                        .FontItalic = False
                        .CurrentX = 800
                        .Table = dataset1.Tables(0).Rows(i).Item("Field1")
                        .CurrentY = AxViewPro1.CurrentY + 250
                        .CurrentX = 800
                        .FontSize = 8
                        .FontBold = False
                        .ObjectAlign = VIEWPR32Lib.enumObjectAlign.PVOBJECTLEFT
                        ' Field3 is cut at each @ so every show and performance group, and the
                        ' refund labels, print on their own line.
                        tempstr = dataset1.Tables(0).Rows(i).Item("Field3")
                        'want to output all of the show/perf...there is an @ where a new line is needed....
                        s1 = tempstr.Split("@")
                        .FontItalic = True
                        For items = 0 To UBound(s1)
                            .Table = s1(items)
                            .CurrentY = .CurrentY + 150
                            ' The page break is tested after each Field3 piece. Once the vertical
                            ' position passes 9360, a new page gets the title, the header row and
                            ' its seven widths again, and PScroll.Maximum grows by one.
                            If .CurrentY > 9360 Then
                                .NewPage()
                                TopOfPage("Settlement Report")

                                .CurrentY = AxViewPro1.CurrentY + 350
                                .FontSize = 10
                                .FontBold = True
                                .FontItalic = False
                                .CurrentX = 800
                                .TableFormat = "2800|2800|1500|1500|1500|1500|1800"
                                .Table = "Last, First name|Sale Date|Cash|Check|Credit|GiftCard|Total"
                                .FontBold = False
                                .CurrentY = AxViewPro1.CurrentY + 350
                                PScroll.Maximum = PScroll.Maximum + 1
                                PScroll.Visible = True
                                PageLbl.Visible = True
                                .FontItalic = True
                                .FontBold = False
                            End If
                        Next
                        .CurrentY = AxViewPro1.CurrentY + 250
                    End With
                Next

            End If
        End If

        ' A larger limit of 10080 decides whether the gift card heading still fits on the current
        ' page.
        With AxViewPro1
            .FontItalic = False
            .CurrentY = .CurrentY + 250
            If .CurrentY > 10080 Then
                .NewPage()
                TopOfPage("Settlement Report")
                PScroll.Maximum = PScroll.Maximum + 1
                PScroll.Visible = True
                PageLbl.Visible = True

                .CurrentY = .CurrentY + 350
                .FontSize = 10
                .FontBold = False
                .FontItalic = False
            End If

            tempstr = ""

            .CurrentY = .CurrentY + 200
            .FontBold = True
            .FontItalic = False
            .CurrentX = 800
            .ObjectAlign = VIEWPR32Lib.enumObjectAlign.PVOBJECTLEFT
            .FontSize = 10
            ' The empty cells after the heading keep the row within the seven-column format.
            .Table = "GIFT CARDs||||||"
            .CurrentY = .CurrentY + 200

            netGCCash = CDec(0)
            netGCCheck = CDec(0)
            netGCCC = CDec(0)
            netGCTT = CDec(0)

        End With

        '	'^^^^^^^^^ start of GC_Financials stuff......^^^^^^^^

        dataset1 = New DataSet
        ' Gift card sales with PurchCategory 50 are printed directly instead of going through the
        ' Fields table. They therefore appear after the dated list, in the order the query returns
        ' them.
        dataset1 = theDBClass.getDatasetSubset(0, "SELECT distinct [customerid], [TotalForSale], [Timestamp], [memo], [CreditCardNumber] FROM [GCfinancials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) " & " and [TransactionType]='SOLD_GC' and [PurchCategory]=50", "")
        If Not theDBClass.DBErrorString = "" Then
            MsgBox("There was an error retrieving the GC_FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "Sorry")
            Cursor = System.Windows.Forms.Cursors.Default
            Try
                theDBClass.CloseRPTDB()
            Catch exc As System.Exception

            End Try
            theDBClass.CloseGlbDB()

            Exit Sub

        End If
        dataset2 = New DataSet

        If Not dataset1 Is Nothing Then
            If dataset1.Tables(0).Rows.Count <> 0 Then

                dataset2 = dataset1.Copy()

                For items = 0 To dataset2.Tables(0).Rows.Count - 1

                    RowTotal = CDec(0)

                    tempstr = dataset2.Tables(0).Rows(items).Item("TotalForSale").ToString

                    'here to DataSet....other IDs, are related to CASH, CHECK & CreditCard....
                    s1 = tempstr.Split("|")
                    ' values = |Cash|Check|CC....
                    StringFieldList = Format(s1(0), "currency") & "|"

                    'grand totals
                    RowTotal = RowTotal + CDec(Val(s1(0)))
                    Cash = Cash + CDec(Val(s1(0)))

                    ' Each sale adds to both the overall totals and the netGC sums. For example
                    ' 0|0|50 adds 50 to TotalCC, netGCCC, netGCTT and Grandttl.
                    netGCCash = netGCCash + CDec(Val(s1(0)))

                    StringFieldList = StringFieldList & Format(s1(1), "currency") & "|"

                    RowTotal = RowTotal + CDec(Val(s1(1)))
                    Chk = Chk + CDec(Val(s1(1)))

                    netGCCheck = netGCCheck + CDec(Val(s1(1)))

                    StringFieldList = StringFieldList & Format(s1(2), "currency") & "|"

                    RowTotal = RowTotal + CDec(Val(s1(2)))
                    TotalCC = TotalCC + CDec(Val(s1(2)))
                    netGCCC = netGCCC + CDec(Val(s1(2)))

                    netGCTT = netGCTT + RowTotal
                    Grandttl = Grandttl + RowTotal

                    ' The empty Then branch means only sales with a non-zero credit part are put
                    ' into a brand bucket. Here the raw credit value is added, not CC.
                    If Val(s1(2)) = 0.0 Then
                    Else
                        mycypher = New cypher
                        cardNumber = ""
                        If Not (IsDBNull(dataset2.Tables(0).Rows(items).Item("CreditCardNumber"))) Then

                            cardNumber = mycypher.DecryptString(CStr(dataset2.Tables(0).Rows(items).Item("CreditCardNumber")), "<card key>", "<card iv>")

                        End If
                        If cardNumber <> "" Then
                            For itemct = 0 To 3
                                If CCAMTS(itemct) = Val(cardNumber.Substring(0, 1)) Then
                                    CCTOTS(itemct) += Val(s1(2))
                                    Exit For
                                End If
                            Next
                            If itemct = 4 Then
                                CCTOTS(itemct) += Val(s1(2))
                            End If

                        End If
                    End If

                    ' The gift card cell is left empty, giving name, date, cash, check, credit, an
                    ' empty cell and the total.
                    StringFieldList = StringFieldList & "|" & Format(RowTotal, "currency")

                    myBuyerID = CLng(dataset2.Tables(0).Rows(items).Item("CustomerID"))

                    ' ddd takes this sale's timestamp for the date cell.
                    ddd = dataset2.Tables(0).Rows(items).Item("Timestamp")
                    If myBuyerID = -1 Or myBuyerID = 0 Then
                        'no buyer details
                        StringFieldList = "Fast Sale" & "|" & ddd & "|" & StringFieldList
                    Else
                        dataset1 = New DataSet
                        dataset1 = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & myBuyerID, "")
                        If Not theDBClass.DBErrorString = "" Then
                            MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "Sorry")
                            Cursor = System.Windows.Forms.Cursors.Default
                            theDBClass.CloseGlbDB()
                            Exit Sub

                        End If

                        If Not dataset1 Is Nothing Then
                            If dataset1.Tables(0).Rows.Count <> 0 Then

                                StringFieldList = dataset1.Tables(0).Rows(0).Item("LastName") & ", " & dataset1.Tables(0).Rows(0).Item("FirstName") & "|" & ddd & "|" & StringFieldList
                                dataset1.Clear()
                                dataset1.Dispose()
                                dataset1 = Nothing
                            Else

                                StringFieldList = "{Name Not Found}" & "|" & ddd & "|" & StringFieldList
                            End If

                        End If
                    End If

                    'print the gift card sale....
                    With AxViewPro1
                        .FontSize = 10
                        .FontBold = False
                        .FontItalic = False
                        .CurrentX = 800
                        .Table = StringFieldList
                        .CurrentY = .CurrentY + 250
                        .CurrentX = 800
                        .FontSize = 8
                        .FontBold = False
                        .ObjectAlign = VIEWPR32Lib.enumObjectAlign.PVOBJECTLEFT
                        ' Unlike the Fields lines, the break test comes after the row is printed,
                        ' and the new page repeats the title and header row.
                        If .CurrentY > 9360 Then
                            .NewPage()
                            TopOfPage("Settlement Report")

                            .CurrentY = .CurrentY + 350
                            .FontSize = 10
                            .FontBold = True
                            .FontItalic = False
                            .CurrentX = 800
                            .TableFormat = "2800|2800|1500|1500|1500|1500|1800"
                            .Table = "Last, First name|Sale Date|Cash|Check|Credit|GiftCard|Total"
                            .FontBold = False
                            .CurrentY = .CurrentY + 350
                            PScroll.Maximum = PScroll.Maximum + 1
                            PScroll.Visible = True
                            PageLbl.Visible = True
                            .FontItalic = True
                            .FontBold = False
                        End If
                    End With
                Next

            End If
        End If

        ' These sums are zeroed again, so the gift card sales added above are dropped and only the
        ' refund rows below reach the reduced line.
        netGCCash = CDec(0)
        netGCCheck = CDec(0)
        netGCCC = CDec(0)
        netGCTT = CDec(0)

        dataset1 = New DataSet
        ' Gift card refunds with PurchCategory 56 are not printed one by one. Each subtracts its
        ' cash, check and credit parts from the overall totals and Grandttl, while the netGC sums
        ' add them as positive values. Example: 0|0|30 lowers TotalCC and Grandttl by 30 and
        ' raises netGCCC and netGCTT by 30.
        dataset1 = theDBClass.getDatasetSubset(0, "SELECT distinct [TotalForSale], [Timestamp], [memo] FROM [GCfinancials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) " & " and [TransactionType]='REFUND' and [PurchCategory]=56", "")
        If Not theDBClass.DBErrorString = "" Then
            MsgBox("There was an error retrieving the GC_FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "Sorry")
            Cursor = System.Windows.Forms.Cursors.Default
            Try
                theDBClass.CloseRPTDB()
            Catch exc As System.Exception

            End Try
            theDBClass.CloseGlbDB()

            Exit Sub

        End If

        If Not dataset1 Is Nothing Then
            If dataset1.Tables(0).Rows.Count <> 0 Then

                For items = 0 To dataset1.Tables(0).Rows.Count - 1

                    RowTotal = CDec(0)


                    tempstr = dataset1.Tables(0).Rows(items).Item("TotalForSale").ToString

                    'here to DataSet....other IDs, are related to CASH, CHECK & CreditCard....
                    s1 = tempstr.Split("|")
                    ' values = |Cash|Check|CC....
                    StringFieldList = Format(s1(0), "currency") & "|"

                    'grand totals
                    RowTotal = RowTotal + CDec(Val(s1(0)))
                    Cash = Cash - CDec(Val(s1(0)))

                    netGCCash = netGCCash + CDec(Val(s1(0)))

                    StringFieldList = StringFieldList & Format(s1(1), "currency") & "|"

                    RowTotal = RowTotal + CDec(Val(s1(1)))
                    Chk = Chk - CDec(Val(s1(1)))

                    netGCCheck = netGCCheck + CDec(Val(s1(1)))

                    StringFieldList = StringFieldList & Format(s1(2), "currency") & "|"

                    RowTotal = RowTotal + CDec(Val(s1(2)))
                    TotalCC = TotalCC - CDec(Val(s1(2)))
                    netGCCC = netGCCC + CDec(Val(s1(2)))

                    StringFieldList = StringFieldList & Format(RowTotal, "currency")

                    Grandttl = Grandttl - RowTotal
                    netGCTT = netGCTT + RowTotal

                Next
                dataset1.Clear()
                dataset1.Dispose()
                dataset1 = Nothing

            End If
        End If

        'END OF GC_financials\^^^^^^^^

        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
        With AxViewPro1
            .FontSize = 10
            .FontBold = True
            If .CurrentY > 9360 Then
                .NewPage()
                PScroll.Maximum = PScroll.Maximum + 1
                PScroll.Visible = True
                PageLbl.Visible = True
                TopOfPage("Settlement Report")

                .CurrentY = .CurrentY + 350
                .FontSize = 10
                .FontBold = False
                .FontItalic = False
            End If
            .FontBold = True
            .FontItalic = False
            .CurrentX = 800
            .ObjectAlign = VIEWPR32Lib.enumObjectAlign.PVOBJECTLEFT
            .FontSize = 10

            ' The three refund sums fill the cash, check and credit columns and their total the
            ' last column, leaving the date and gift card cells empty.
            .Table = "GIFT CARDS REDUCED (in Cash/Check/Credit)||" & Format(netGCCash, "currency") & "|" & Format(netGCCheck, "currency") & "|" & Format(netGCCC, "currency") & "||" & Format(netGCTT, "currency")
        End With

        netGCQty = 0.0

        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 200

        dataset1 = New DataSet
        ' Counts SOLD_GC rows with PurchCategory 57 and a non-zero TotalForSale. Only the row
        ' count is used, and it stays 0 when no rows or no dataset come back.
        dataset1 = theDBClass.getDatasetSubset(0, "SELECT [TotalForSale], [Timestamp] FROM [GCfinancials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) " & " and [TransactionType]='SOLD_GC' and [TotalForSale]<>'0|0|0' and [PurchCategory]=57", "")
        If Not theDBClass.DBErrorString = "" Then
            MsgBox("There was an error retrieving the GC_FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "Sorry")
            Cursor = System.Windows.Forms.Cursors.Default
            Try
                theDBClass.CloseRPTDB()
            Catch exc As System.Exception

            End Try
            theDBClass.CloseGlbDB()
            Exit Sub

        End If

        If Not dataset1 Is Nothing Then
            If dataset1.Tables(0).Rows.Count <> 0 Then
                netGCQty = CDec(dataset1.Tables(0).Rows.Count)
                dataset1.Clear()
                dataset1.Dispose()
                dataset1 = Nothing
            End If
        End If

        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
        With AxViewPro1
            .FontSize = 10
            .FontBold = True
            If .CurrentY > 9360 Then
                .NewPage()
                PScroll.Maximum = PScroll.Maximum + 1
                PScroll.Visible = True
                PageLbl.Visible = True
                TopOfPage("Settlement Report")

                .CurrentY = .CurrentY + 350
                .FontSize = 10
                .FontBold = False
                .FontItalic = False
            End If
            .FontBold = True
            .FontItalic = False
            .CurrentX = 800
            .ObjectAlign = VIEWPR32Lib.enumObjectAlign.PVOBJECTLEFT
            .FontSize = 10

            .Table = "#GIFT CARDS COMP'd was " & Format(netGCQty, "#0")
            .CurrentY = .CurrentY + 200
        End With


        '""""""""Ending the GC_Financials for sold gift cards......""""""""


        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 750


        'gross for Tickets & Subs, donations and Cash table trans (refunds, mail additional things....)
        AxViewPro1.FontSize = 12
        AxViewPro1.FontBold = True
        AxViewPro1.FontItalic = False
        AxViewPro1.CurrentX = 800
        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.PVOBJECTLEFT

        AxViewPro1.FontSize = 12
        ' The last cell is Grandttl, made of the cash, check and credit sums net of refunds. GC,
        ' the redeemed gift card total, has its own cell and is not part of Grandttl.
        AxViewPro1.Table = "Grand Totals||" & Format(Cash, "currency") & "|" & Format(Chk, "currency") & "|" & Format(TotalCC, "currency") & "|" & Format(GC, "currency") & "|" & Format(Grandttl, "currency")

        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450

        'PRINT OUT CC TOTALS....
        With AxViewPro1
            .FontSize = 10
            .FontBold = True
            If .CurrentY > 9360 Then
                .NewPage()
                PScroll.Maximum = PScroll.Maximum + 1
                PScroll.Visible = True
                PageLbl.Visible = True
                TopOfPage("Settlement Report")
                .CurrentY = .CurrentY + 350
                .FontSize = 10
                .FontBold = False
                .FontItalic = False
            End If

            .FontBold = True

            ' A two-column format for the brand totals. The Visa and MasterCard buckets, slots 0
            ' and 2, are printed as one combined figure.
            .TableFormat = "2500|1000"

            .Table = "VISA/MASTERCARD: |" & Format(CCTOTS(0) + CCTOTS(2), "currency")

            .CurrentY = .CurrentY + 175
            .Table = "DISCOVER: |" & Format(CCTOTS(1), "currency")

            .CurrentY = .CurrentY + 175
            .Table = "AMEX: |" & Format(CCTOTS(3), "currency")

            .CurrentY = .CurrentY + 175
            .Table = "OTHER: |" & Format(CCTOTS(4), "currency")

            .FontItalic = False

            .CurrentY = .CurrentY + 250
            If .CurrentY > 10080 Then
                .NewPage()
                TopOfPage("Settlement Report")
                PScroll.Maximum = PScroll.Maximum + 1
                PScroll.Visible = True
                PageLbl.Visible = True


                .CurrentY = .CurrentY + 350
                .FontSize = 10
                .FontBold = False
                .FontItalic = False
            End If

        End With

        ' The per-show breakdown always starts on a fresh page, which also counts toward
        ' PScroll.Maximum.
        AxViewPro1.NewPage()
        TopOfPage("Settlement Report")
        PScroll.Maximum = PScroll.Maximum + 1
        PScroll.Visible = True
        PageLbl.Visible = True
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
        AxViewPro1.FontSize = 10
        AxViewPro1.FontBold = False
        AxViewPro1.FontItalic = False

        AxViewPro1.CurrentX = 400
        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.PVOBJECTCENTER

        AxViewPro1.Text = "Yet Another Breakdown..."
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 200

        'Each venue is keyed to a structure holding the amounts for the 5 cc columns and the common columns....

        'OK, now we just have to write out the hash table in pieces...the first one's a headings
        AxViewPro1.FontBold = True
        AxViewPro1.TableFormat = "2500|1200|1200|1200|1200|1200|1200|1200|1200|1200"
        AxViewPro1.Table = "Show|CASH|CHECK|CC_TOTAL|Visa|DISC|MC|AMEX|OTHER|GCARDS"
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 325
        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.PVOBJECTRIGHT
        ' Without the Full report type the table is empty and only the heading row prints. Rows
        ' come in the Hashtable's own enumeration order, not sorted by show.
        If cckeys.Count > 0 Then
            cckey = cckeys.Keys
            AxViewPro1.FontBold = False

            For Each myallitem In cckey
                'the structures we put together in the Hash table cckeys....
                astruct = cckeys.Item(myallitem)

                ' CC_TOTAL is the sum of the five brand amounts. Cash and check print as stored,
                ' while the card and gift card columns use #,##0.00.
                grandttlcc = astruct.CCVisa + Val(astruct.CCDisc) + Val(astruct.CCMC) + Val(astruct.CCAMEX) + Val(astruct.CCOther)
                AxViewPro1.Table = myallitem & "|" & astruct.Cash & "|" & astruct.check & "|" & Format(grandttlcc, "#,##0.00") & "|" & Format(astruct.CCVisa, "#,##0.00") & "|" & Format(astruct.CCDisc, "#,##0.00") & "|" & Format(astruct.CCMC, "#,##0.00") & "|" & Format(astruct.CCAMEX, "#,##0.00") & "|" & Format(astruct.CCOther, "#,##0.00") & "|" & Format(astruct.GCard, "#,##0.00")

                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 225

            Next
        End If
        ' Ends the document, numbers the pages, shows page 1, sets the viewer's print action,
        ' labels the page count from PScroll.Maximum and then closes both databases.
        AxViewPro1.EndDoc()
        PageNumbering()

        AxViewPro1.ShowPage(1)

        AxViewPro1.Action = VIEWPR32Lib.enumAction.PVACTPRINT
        PageLbl.Text = "Page 1 of " & PScroll.Maximum
        theDBClass.CloseGlbDB()

        Try
            theDBClass.CloseRPTDB()
        Catch exc As System.Exception

        End Try

    End Sub
End Class
