' Builds and displays a receipts report that sums cash, check and credit amounts for each project
' database found in the Projects folder, then adds gift card sections and grand totals. The one
' method reconnects theDBClass to each project file in turn. It runs date-bounded queries on that
' file's financials table for sales, refunds/credits and merchandise, and writes one table row per
' category to the AxViewPro1 document, plus a redeemed gift card amount. Per-section totals are
' reset as each section starts, while the totals ending in R carry across all projects and the
' gift card sections. The date window comes from gStartDate and gEndDate. Both the normal end and
' each query-error exit reconnect to thisProject's database.
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no parameters. The grand totals (CashRTotal, CheckRTotal, CreditRTotal, CRLineTotalR)
    ''' are locals, so they start at zero on each call and are never reset inside it; they
    ''' accumulate every project section and both gift card sold and refund sections.
    ''' </summary>
    Public Sub doCRreportALLProjects()

        Dim iCtr As Integer
        Dim CashTotal, CheckTotal, CreditTotal, CRLineTotal As Decimal
        Dim LineTot As Decimal
        Dim CashRTotal, CheckRTotal, CreditRTotal, CRLineTotalR As Decimal
        Dim rsFin As DataSet
        Dim rsTemp As DataSet
        Dim TSum() As String
        Dim csTSum() As String
        Dim x As Integer
        Dim strLine As String
        Dim CheckTime As String
        Dim iMem As Integer
        Dim tmpMemo As String
        Dim GCCashSold, GCCheckSold, GCCreditSold As Decimal
        Dim GCSoldTotal As Decimal
        Dim GCtSum() As String
        Dim GClineTot As Decimal

        ' The scroll bar tracks the page count. It starts at one page, and its Maximum grows by
        ' one at each page break taken below, which later feeds the "Page 1 of N" label.
        PScroll.Minimum = 1
        PScroll.Maximum = 1
        ' StartDoc opens a new document on the viewer; everything written until EndDoc near the
        ' end becomes report pages.
        Me.AxViewPro1.StartDoc()
        Me.AxViewPro1.Orientation = VIEWPR32Lib.enumOrientation.orPortrait
        Me.TopOfPage("Customer Receipts Totals - ALL PROJECTS")
        ' CurrentY is a running vertical position. Each row below advances it by a fixed step: 250
        ' for project rows, 200 for gift card rows and 450 between projects.
        Me.AxViewPro1.CurrentY = Me.AxViewPro1.CurrentY + 350
        ' This creates the headings for the following info

        Me.AxViewPro1.FontSize = 12
        Me.AxViewPro1.FontBold = True
        Me.AxViewPro1.FontItalic = False
        Me.AxViewPro1.CurrentX = 800
        Me.AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.objAlignLeft
        ' Five column widths match the five pipe-separated cells of every Table string below:
        ' label, cash, check, credit and total. Rows with no pipe, such as the gift card redeemed
        ' and comp count lines, fill only the first cell.
        Me.AxViewPro1.TableFormat = "3000|2500|2500|2500|2500"
        Me.AxViewPro1.Table = "Project|Cash|Check|Credit|Total"
        Me.AxViewPro1.FontBold = False
        Me.AxViewPro1.CurrentY = Me.AxViewPro1.CurrentY + 350

        Dim SubDirs As String()
        'use this line to pull subdirectory of a specific archive
        SubDirs = System.IO.Directory.GetFiles(LorleLin.driveMap & "\Projects", "*.mdb")

        'This is for pulling active projects
        For iCtr = 0 To UBound(SubDirs)
            ' Keeps only the file name, because ProjectDBConnect is given a name, not a path; e.g.
            ' "...\Projects\Show1.mdb" becomes "Show1.mdb". Forward slashes are turned into
            ' backslashes only to find the last separator.
            SubDirs(iCtr) = SubDirs(iCtr).Substring(SubDirs(iCtr).Replace("/", "\").LastIndexOf("\") + 1)
        Next

        For x = 0 To UBound(SubDirs)

            ' Closing first makes each pass query only the current file's tables.
            theDBClass.CloseProjectDB()
            theDBClass.ProjectDBConnect(SubDirs(x))

            ' IndexOf is case-sensitive, so only names carrying the upper-case "_ARC.MDB" text
            ' count as archives and are skipped when the archive box is unchecked.
            If IncludeArchCheck.Checked = False And SubDirs(x).IndexOf("_ARC.MDB") <> -1 Then Continue For

            ' Names containing upper-case "DEMO" print nothing at all, not even a row of zeros.
            If SubDirs(x).IndexOf("DEMO") = -1 Then

                ' Per-project sums restart here. GClineTot also restarts, so the redeemed gift
                ' card line shows only this project's redemptions.
                CashTotal = 0
                CheckTotal = 0
                CreditTotal = 0
                CRLineTotal = 0
                GClineTot = 0

                ' The page-break test runs only before a project block, so a block that starts
                ' just under 9360 prints all its rows on the same page.
                If Me.AxViewPro1.CurrentY > 9360 Then
                    Me.AxViewPro1.NewPage()
                    Me.TopOfPage("Customer Receipts Totals - ALL PROJECTS")
                    Me.AxViewPro1.CurrentY = Me.AxViewPro1.CurrentY + 350
                    PScroll.Maximum = PScroll.Maximum + 1
                    PScroll.Visible = True
                End If

                rsFin = New DataSet
                rsTemp = New DataSet
                ' Selects sales inside the inclusive date window, written as Jet date literals
                ' between # signs, and excludes the two exchange types and zero totals. DISTINCT
                ' on memo, total and customer makes a sale stored as several identical rows count
                ' once.
                rsTemp = theDBClass.getDatasetSubset(1, "SELECT distinct [Memo], [TotalForSale], [CustomerID] FROM [financials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & _
                                            "# and [Timestamp]<= #" & JetDate(gEndDate) & "#)  and ([TransactionType] LIKE 'SOLD%' and [TransactionType]<>'SOLD_EXCHG' and [TransactionType]<>'SOLD/EXCHG2') and [TotalForSale]<>'0|0|0'", "")
                ' theDBClass reports failures through DBErrorString rather than exceptions. On any
                ' error the report is abandoned after reconnecting to thisProject's database.
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, vbInformation, "Sorry")
                    Me.Cursor = Cursors.Default
                    theDBClass.CloseProjectDB()
                    theDBClass.ProjectDBConnect(thisProject & ".mdb")
                    Exit Sub
                End If
                If Not rsTemp Is Nothing Then
                    If rsTemp.Tables(0).Rows.Count = 0 Then
                        'proceed to next part

                    Else
                        ' A copy is kept because rsTemp is reused for the per-row lookups below.
                        rsFin = rsTemp.Copy
                        LineTot = 0
                        tmpMemo = CStr(rsFin.Tables(0).Rows(0).Item("Memo"))

                        For iMem = 0 To rsFin.Tables(0).Rows.Count - 1
                            LineTot = 0
                            rsTemp = New DataSet
                            ' A second lookup for the same total and memo that also drops SOLD_GC
                            ' rows and category 50. Single quotes in the values are doubled so
                            ' they stay inside the SQL string literals.
                            rsTemp = theDBClass.getDatasetSubset(1, "SELECT [Timestamp] FROM [Financials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & _
                                                    "# and [Timestamp]<= #" & JetDate(gEndDate) & "#)  and ([TransactionType] LIKE 'SOLD%' and [TransactionType]<>'SOLD_EXCHG' and [TransactionType]<>'SOLD/EXCHG2' and [TransactionType]<>'SOLD_GC') and [TotalForSale]='" & rsFin.Tables(0).Rows(iMem).Item("TotalForSale").ToString.Replace("'", "''") & "' and [Memo]='" & rsFin.Tables(0).Rows(iMem).Item("Memo").ToString.Replace("'", "''") & "' and [PurchCategory]<>" & "50", "")

                            If theDBClass.DBErrorString <> "" Then
                                MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, vbInformation, "Sorry")
                                Me.Cursor = Cursors.Default
                                theDBClass.CloseProjectDB()
                                theDBClass.ProjectDBConnect(thisProject & ".mdb")
                                Exit Sub
                            End If
                            ' A row's amounts are added only when this lookup finds a match, so a
                            ' distinct sale whose matching rows are all SOLD_GC or category 50 is
                            ' left out of the totals.
                            If Not rsTemp Is Nothing AndAlso rsTemp.Tables(0).Rows.Count <> 0 Then
                                CheckTime = CStr(rsTemp.Tables(0).Rows(0).Item("TimeStamp"))
                                rsTemp.Clear()
                                rsTemp.Dispose()
                                rsTemp = Nothing

                            ' TotalForSale holds cash|check|credit; e.g. "10.00|5.00|0" adds 10 to
                            ' cash, 5 to check and 0 to credit, giving a line total of 15. The
                            ' value must have at least three parts, or the index fails. Val turns
                            ' empty or non-numeric parts into 0.
                            TSum = rsFin.Tables(0).Rows(iMem).Item("TotalForSale").ToString.Split("|")

                            strLine = Format(TSum(0), "currency") & "|"
                            LineTot = LineTot + CDec(Val(TSum(0)))
                            CashTotal = CashTotal + CDec(Val(TSum(0)))
                            ' The R totals are never reset per project, so they carry on into the
                            ' grand totals row.
                            CashRTotal = CashRTotal + CDec(Val(TSum(0)))

                            strLine = strLine & Format(TSum(1), "currency") & "|"
                            LineTot = LineTot + CDec(Val(TSum(1)))
                            CheckTotal = CheckTotal + CDec(Val(TSum(1)))
                            CheckRTotal = CheckRTotal + CDec(Val(TSum(1)))

                            strLine = strLine & Format(TSum(2), "currency") & "|"
                            LineTot = LineTot + CDec(Val(TSum(2)))
                            CreditTotal = CreditTotal + CDec(Val(TSum(2)))
                            CreditRTotal = CreditRTotal + CDec(Val(TSum(2)))

                            strLine = strLine & Format(LineTot, "currency")
                            CRLineTotal = CRLineTotal + LineTot
                            CRLineTotalR = CRLineTotalR + LineTot
                            End If

                            rsTemp = New DataSet
                            ' Reads gift card redemptions for the same customer and memo as the
                            ' sale from GCfinancials, with first argument 0. CustomerID is joined
                            ' in without quotes, so it is compared as a number.
                            rsTemp = theDBClass.getDatasetSubset(0, "SELECT [AmountThisSeat], [GiftCardID] FROM [GCfinancials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & _
                                                    "# and [Timestamp]<= #" & JetDate(gEndDate) & "#)  and [TransactionType]='REDEEM_GC' and [CustomerID]=" & rsFin.Tables(0).Rows(iMem).Item("CustomerID") & _
                                                    " and [memo]='" & rsFin.Tables(0).Rows(iMem).Item("Memo").ToString.Replace("'", "''") & "'", "")
                            If theDBClass.DBErrorString <> "" Then
                                MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, vbInformation, "Sorry")
                                Me.Cursor = Cursors.Default
                                theDBClass.CloseProjectDB()
                                theDBClass.ProjectDBConnect(thisProject & ".mdb")
                                Exit Sub
                            End If
                            If Not rsTemp Is Nothing AndAlso rsTemp.Tables(0).Rows.Count <> 0 Then
                                ' This runs once per distinct sale row, so each sale row adds
                                ' every redemption that matches its customer and memo.
                                For jMem As Integer = 0 To rsTemp.Tables(0).Rows.Count - 1
                                    ' With IM_PELRADOR set, gift cards whose ID contains an R in
                                    ' either case are left out of the redeemed amount.
                                    If IM_PELRADOR Then
                                        'all RL
                                        If rsTemp.Tables(0).Rows(jMem).Item("GiftCardID").ToString.ToUpper.IndexOf("R") = -1 Then
                                            GClineTot = GClineTot + rsTemp.Tables(0).Rows(jMem).Item("AmountThisSeat")
                                        End If
                                    Else
                                        GClineTot = GClineTot + rsTemp.Tables(0).Rows(jMem).Item("AmountThisSeat")
                                    End If

                                Next

                                rsTemp.Clear()
                                rsTemp.Dispose()
                                rsTemp = Nothing
                            End If
                        Next

                    End If
                End If

                ' The project row is printed even when no sales matched, showing zeros.
                Me.AxViewPro1.FontBold = True
                Me.AxViewPro1.FontItalic = False
                Me.AxViewPro1.CurrentX = 800
                Me.AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.objAlignLeft
                Me.AxViewPro1.FontSize = 10

                ' Drops the four-character ".mdb" extension, so "Show1.mdb" prints as "Show1".
                Me.AxViewPro1.Table = SubDirs(x).Substring(0, SubDirs(x).Length - 4) & "|" & Format(CashTotal, "currency") & _
                                "|" & Format(CheckTotal, "currency") & "|" & Format(CreditTotal, "currency") & _
                                "|" & Format(CRLineTotal, "currency")
                Me.AxViewPro1.CurrentY = Me.AxViewPro1.CurrentY + 250

                ' Reset so the refund row shows only refund and credit sums, which come out
                ' negative.
                CashTotal = 0
                CheckTotal = 0
                CreditTotal = 0
                CRLineTotal = 0

                rsFin.Clear()
                rsFin.Dispose()
                rsFin = Nothing
                rsTemp = New DataSet

                ' Selects refunds and credits in the window; unlike the sales query, this one is
                ' not DISTINCT.
                rsTemp = theDBClass.getDatasetSubset(1, "SELECT [Seat], [Memo], [AmountThisSeat], [TotalForSale], [CustomerID], [TransactionType] FROM [financials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & _
                                            "# and [Timestamp]<= #" & JetDate(gEndDate) & "#)  and ([TransactionType]='REFUND' or [TransactionType]='CREDIT') and [TotalForSale]<>'0|0|0'", "")
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, vbInformation, "Sorry")
                    Me.Cursor = Cursors.Default
                    theDBClass.CloseProjectDB()
                    theDBClass.ProjectDBConnect(thisProject & ".mdb")
                    Exit Sub
                End If
                If Not rsTemp Is Nothing Then
                    If rsTemp.Tables(0).Rows.Count = 0 Then
                        'proceed to next part

                    Else
                        rsFin = rsTemp.Copy
                        tmpMemo = CStr(rsFin.Tables(0).Rows(0).Item("Memo"))

                        For iMem = 0 To rsFin.Tables(0).Rows.Count - 1
                            LineTot = 0
                            rsTemp = New DataSet
                            ' This lookup has no date bounds. Its result only sets CheckTime and
                            ' does not decide whether the row is counted.
                            rsTemp = theDBClass.getDatasetSubset(1, "SELECT [Timestamp] FROM [Financials] WHERE ([TransactionType]='REFUND' or [TransactionType]='CREDIT') and [TotalForSale]='" & rsFin.Tables(0).Rows(iMem).Item("TotalForSale").ToString.Replace("'", "''") & "' and [Memo]='" & rsFin.Tables(0).Rows(iMem).Item("Memo").ToString.Replace("'", "''") & "'", "")

                            If theDBClass.DBErrorString <> "" Then
                                MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, vbInformation, "Sorry")
                                Me.Cursor = Cursors.Default
                                theDBClass.CloseProjectDB()
                                theDBClass.ProjectDBConnect(thisProject & ".mdb")
                                Exit Sub
                            End If
                            If Not rsTemp Is Nothing AndAlso rsTemp.Tables(0).Rows.Count <> 0 Then
                                CheckTime = CStr(rsTemp.Tables(0).Rows(0).Item("TimeStamp"))

                                rsTemp.Clear()
                                rsTemp.Dispose()
                                rsTemp = Nothing
                            End If
                            ' A nonzero credit part means only the credit is subtracted; otherwise
                            ' only the cash part is. E.g. "0|0|15" takes 15 from credit and
                            ' "20|0|0" takes 20 from cash. For "5|5|0", 5 comes off cash and the
                            ' check part is never subtracted.
                            TSum = rsFin.Tables(0).Rows(iMem).Item("TotalForSale").ToString.Split("|")
                            ' REFUNDS AND CREDITS

                            If Not Val(TSum(2)) = 0 Then
                                'CREDIT
                                strLine = "0.00|0.00|" & Format(-TSum(2), "currency") & "|"

                                CreditTotal = CreditTotal - CDec(Val(TSum(2)))
                                CreditRTotal = CreditRTotal - CDec(Val(TSum(2)))
                                ' The line total drops by the same amount, so the refund row's
                                ' total column equals its cash column plus its credit column.
                                CRLineTotal = CRLineTotal - CDec(Val(TSum(2)))
                                CRLineTotalR = CRLineTotalR - CDec(Val(TSum(2)))
                            Else
                                strLine = Format(Val(TSum(0)), "currency") & "|0.00|0.00|"
                                CashTotal = CashTotal - CDec(Val(TSum(0)))
                                CashRTotal = CashRTotal - CDec(Val(TSum(0)))
                                CRLineTotal = CRLineTotal - CDec(Val(TSum(0)))
                                CRLineTotalR = CRLineTotalR - CDec(Val(TSum(0)))
                            End If

                        Next
                        rsFin.Clear()
                        rsFin.Dispose()
                        rsFin = Nothing
                        Me.AxViewPro1.FontBold = True
                        Me.AxViewPro1.FontItalic = False
                        Me.AxViewPro1.CurrentX = 800
                        Me.AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.objAlignLeft
                        Me.AxViewPro1.FontSize = 10

                        ' This row is printed only when at least one refund or credit row exists,
                        ' unlike the project and merchandise rows.
                        Me.AxViewPro1.Table = "...Refunds/Credits|" & Format(CashTotal, "currency") & _
                                        "|" & Format(CheckTotal, "currency") & "|" & Format(CreditTotal, "currency") & _
                                        "|" & Format(CRLineTotal, "currency")
                        Me.AxViewPro1.CurrentY = Me.AxViewPro1.CurrentY + 250
                    End If
                End If

                ' Reset so the merchandise row shows only MERCH sums.
                CRLineTotal = 0
                CashTotal = 0
                CheckTotal = 0
                CreditTotal = 0
                ' Merchandise sales are summed straight from their rows, with no DISTINCT and no
                ' second lookup, using the same cash|check|credit layout as sales.
                rsFin = New DataSet

                'CHECK If it's a merchandise transaction
                rsFin = theDBClass.getDatasetSubset(1, "SELECT [Memo], [TotalForSale], [Timestamp] FROM [financials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & _
                                            "# and [Timestamp]<= #" & JetDate(gEndDate) & "#)  and [TransactionType]='MERCH' and [TotalForSale]<>'0|0|0'", "")
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, vbInformation, "Sorry")
                    Me.Cursor = Cursors.Default
                    theDBClass.CloseProjectDB()
                    theDBClass.ProjectDBConnect(thisProject & ".mdb")
                    Exit Sub
                End If
                If Not rsFin Is Nothing Then
                    If rsFin.Tables(0).Rows.Count = 0 Then
                        'proceed to next part

                    Else
                        For iMem = 0 To rsFin.Tables(0).Rows.Count - 1
                            LineTot = 0

                            TSum = rsFin.Tables(0).Rows(iMem).Item("TotalForSale").ToString.Split("|")
                            strLine = Format(TSum(0), "currency") & "|"
                            LineTot = LineTot + CDec(Val(TSum(0)))
                            CashTotal = CashTotal + CDec(Val(TSum(0)))
                            CashRTotal = CashRTotal + CDec(Val(TSum(0)))

                            strLine = strLine & Format(TSum(1), "currency") & "|"
                            LineTot = LineTot + CDec(Val(TSum(1)))
                            CheckTotal = CheckTotal + CDec(Val(TSum(1)))
                            CheckRTotal = CheckRTotal + CDec(Val(TSum(1)))

                            strLine = strLine & Format(TSum(2), "currency") & "|"
                            LineTot = LineTot + CDec(Val(TSum(2)))
                            CreditTotal = CreditTotal + CDec(Val(TSum(2)))
                            CreditRTotal = CreditRTotal + CDec(Val(TSum(2)))

                            strLine = strLine & Format(LineTot, "currency")
                            CRLineTotal = CRLineTotal + LineTot
                            ' Merchandise also feeds the grand totals.
                            CRLineTotalR = CRLineTotalR + LineTot

                        Next
                        rsFin.Clear()
                        rsFin.Dispose()
                        rsFin = Nothing
                    End If
                End If

                Me.AxViewPro1.FontBold = True
                Me.AxViewPro1.FontItalic = False
                Me.AxViewPro1.CurrentX = 800
                Me.AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.objAlignLeft
                Me.AxViewPro1.FontSize = 10
                ' Printed even when there was no merchandise, showing zeros.
                Me.AxViewPro1.Table = "...Merchandise|" & Format(CashTotal, "currency") & _
                                "|" & Format(CheckTotal, "currency") & "|" & Format(CreditTotal, "currency") & _
                                "|" & Format(CRLineTotal, "currency")
                Me.AxViewPro1.CurrentY = Me.AxViewPro1.CurrentY + 250

                Me.AxViewPro1.FontBold = True
                Me.AxViewPro1.FontItalic = False
                Me.AxViewPro1.CurrentX = 800
                Me.AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.objAlignLeft
                Me.AxViewPro1.FontSize = 10
                ' The redeemed amount is shown in braces and is not added to any grand total.
                Me.AxViewPro1.Table = "...Gift Cards Redeemed was {" & Format(GClineTot, "currency") & "}"

                ' The larger step leaves a gap before the next project's block.
                Me.AxViewPro1.CurrentY = Me.AxViewPro1.CurrentY + 450
            End If

        Next

        '...GIFT CARDS SOLD
        CRLineTotal = 0
        ' The gift card sections from here on run once, after the project loop, rather than once
        ' per project.
        GCCashSold = 0
        GCCheckSold = 0
        GCCreditSold = 0
        GCSoldTotal = 0

        rsTemp = New DataSet
        ' Selects gift cards sold (SOLD_GC or SOLD/REFUND) in category 50. DISTINCT on total,
        ' timestamp and memo collapses identical rows. There is no zero-total filter here, so a
        ' "0|0|0" row passes but adds nothing.
        rsTemp = theDBClass.getDatasetSubset(0, "SELECT distinct [TotalForSale], [Timestamp], [memo] FROM [GCfinancials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & _
                                            "# and [Timestamp]<= #" & JetDate(gEndDate) & "#)  and ([TransactionType]='SOLD_GC' or [TransactionType]='SOLD/REFUND') and [PurchCategory]=50", "")

        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the GC_FINANCIALs: " & theDBClass.DBErrorString, vbInformation, "Sorry")
            Me.Cursor = Cursors.Default
            theDBClass.CloseProjectDB()
            theDBClass.ProjectDBConnect(thisProject & ".mdb")
            Exit Sub
        End If

        If Not rsTemp Is Nothing Then
            If rsTemp.Tables(0).Rows.Count = 0 Then

            Else
                For iMem = 0 To rsTemp.Tables(0).Rows.Count - 1
                    LineTot = 0
                    GCtSum = rsTemp.Tables(0).Rows(iMem).Item("TotalForSale").ToString.Split("|")

                    strLine = Format(GCtSum(0), "currency") & "|"
                    LineTot = LineTot + CDec(Val(GCtSum(0)))
                    GCCashSold = GCCashSold + CDec(Val(GCtSum(0)))
                    ' Gift card sales are added to the grand totals as well.
                    CashRTotal = CashRTotal + CDec(Val(GCtSum(0)))

                    strLine = strLine & Format(GCtSum(1), "currency") & "|"
                    LineTot = LineTot + CDec(Val(GCtSum(1)))
                    GCCheckSold = GCCheckSold + CDec(Val(GCtSum(1)))
                    CheckRTotal = CheckRTotal + CDec(Val(GCtSum(1)))

                    strLine = strLine & Format(GCtSum(2), "currency") & "|"
                    LineTot = LineTot + CDec(Val(GCtSum(2)))
                    GCCreditSold = GCCreditSold + CDec(Val(GCtSum(2)))
                    CreditRTotal = CreditRTotal + CDec(Val(GCtSum(2)))

                    strLine = strLine & Format(LineTot, "currency")
                    GCSoldTotal = GCSoldTotal + LineTot
                    CRLineTotalR = CRLineTotalR + LineTot

                Next
                rsTemp.Clear()
                rsTemp.Dispose()
                rsTemp = Nothing
            End If
        End If
        Me.AxViewPro1.CurrentY = Me.AxViewPro1.CurrentY + 200

        Me.AxViewPro1.FontBold = True
        Me.AxViewPro1.FontItalic = False
        Me.AxViewPro1.CurrentX = 800
        Me.AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.objAlignLeft
        Me.AxViewPro1.FontSize = 10
        Me.AxViewPro1.Table = "GIFT CARDS SOLD|" & Format(GCCashSold, "currency") & _
                        "|" & Format(GCCheckSold, "currency") & "|" & Format(GCCreditSold, "currency") & _
                        "|" & Format(GCSoldTotal, "currency")
        Me.AxViewPro1.CurrentY = Me.AxViewPro1.CurrentY + 200


        '...GIFT CARDS REFUND/EXCHANGED
        CRLineTotal = 0
        GCCashSold = 0
        GCCheckSold = 0
        GCCreditSold = 0
        GCSoldTotal = 0

        rsTemp = New DataSet
        ' Gift card refunds in category 56 are subtracted. E.g. "25|0|0" lowers GCCashSold and
        ' CashRTotal by 25 and lowers GCSoldTotal by the line total of 25, so this row prints
        ' negative amounts.
        rsTemp = theDBClass.getDatasetSubset(0, "SELECT distinct [TotalForSale], [Timestamp], [memo] FROM [GCfinancials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & _
                                            "# and [Timestamp]<= #" & JetDate(gEndDate) & "#)  and [TransactionType]='REFUND' and [PurchCategory]=56", "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the GC_FINANCIALs: " & theDBClass.DBErrorString, vbInformation, "Sorry")
            Me.Cursor = Cursors.Default
            theDBClass.CloseProjectDB()
            theDBClass.ProjectDBConnect(thisProject & ".mdb")
            Exit Sub
        End If

        If Not rsTemp Is Nothing Then
            If rsTemp.Tables(0).Rows.Count = 0 Then

            Else
                For iMem = 0 To rsTemp.Tables(0).Rows.Count - 1
                    LineTot = 0
                    csTSum = rsTemp.Tables(0).Rows(iMem).Item("TotalForSale").ToString.Split("|")

                    strLine = Format(csTSum(0), "currency") & "|"
                    LineTot = LineTot + CDec(Val(csTSum(0)))
                    GCCashSold = GCCashSold - CDec(Val(csTSum(0)))
                    CashRTotal = CashRTotal - CDec(Val(csTSum(0)))

                    strLine = strLine & Format(csTSum(1), "currency") & "|"
                    LineTot = LineTot + CDec(Val(csTSum(1)))
                    GCCheckSold = GCCheckSold - CDec(Val(csTSum(1)))
                    CheckRTotal = CheckRTotal - CDec(Val(csTSum(1)))

                    strLine = strLine & Format(csTSum(2), "currency") & "|"
                    LineTot = LineTot + CDec(Val(csTSum(2)))
                    GCCreditSold = GCCreditSold - CDec(Val(csTSum(2)))
                    CreditRTotal = CreditRTotal - CDec(Val(csTSum(2)))

                    strLine = strLine & Format(LineTot, "currency")
                    GCSoldTotal = GCSoldTotal - LineTot
                    CRLineTotalR = CRLineTotalR - LineTot

                Next
                rsTemp.Clear()
                rsTemp.Dispose()
                rsTemp = Nothing
            End If
        End If
        Me.AxViewPro1.CurrentY = Me.AxViewPro1.CurrentY + 200

        Me.AxViewPro1.FontBold = True
        Me.AxViewPro1.FontItalic = False
        Me.AxViewPro1.CurrentX = 800
        Me.AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.objAlignLeft
        Me.AxViewPro1.FontSize = 10
        ' A row of zeros is printed when there are no gift card refunds.
        Me.AxViewPro1.Table = "GIFT CARDS REDUCED|" & Format(GCCashSold, "currency") & _
                        "|" & Format(GCCheckSold, "currency") & "|" & Format(GCCreditSold, "currency") & _
                        "|" & Format(GCSoldTotal, "currency")
        Me.AxViewPro1.CurrentY = Me.AxViewPro1.CurrentY + 200


        CRLineTotal = 0

        rsTemp = New DataSet
        ' Only counts rows here: SOLD_GC in category 57 with a nonzero total. None of the amounts
        ' are added anywhere.
        rsTemp = theDBClass.getDatasetSubset(0, "SELECT [TotalForSale], [Timestamp] FROM [GCfinancials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & _
                                            "# and [Timestamp]<= #" & JetDate(gEndDate) & "#)  and [TransactionType]='SOLD_GC' and [TotalForSale]<>'0|0|0' and [PurchCategory]=57", "")

        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the GC_FINANCIALs: " & theDBClass.DBErrorString, vbInformation, "Sorry")
            Me.Cursor = Cursors.Default
            theDBClass.CloseProjectDB()
            theDBClass.ProjectDBConnect(thisProject & ".mdb")
            Exit Sub
        End If

        If Not rsTemp Is Nothing Then
            If rsTemp.Tables(0).Rows.Count = 0 Then

            Else
                ' CRLineTotal is reused as a row count here and printed with "#0" as a whole
                ' number.
                CRLineTotal = rsTemp.Tables(0).Rows.Count
                rsTemp.Clear()
                rsTemp.Dispose()
                rsTemp = Nothing

            End If
        End If
        Me.AxViewPro1.CurrentY = Me.AxViewPro1.CurrentY + 200

        Me.AxViewPro1.FontBold = True
        Me.AxViewPro1.FontItalic = False
        Me.AxViewPro1.CurrentX = 800
        Me.AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.objAlignLeft
        Me.AxViewPro1.FontSize = 10
        Me.AxViewPro1.Table = ("#GIFT CARDS COMP'd was " & Format(CRLineTotal, "#0"))
        Me.AxViewPro1.CurrentY = Me.AxViewPro1.CurrentY + 200


        Me.AxViewPro1.CurrentY = Me.AxViewPro1.CurrentY + 500
        Me.AxViewPro1.FontSize = 12
        Me.AxViewPro1.FontBold = True
        Me.AxViewPro1.FontItalic = False
        Me.AxViewPro1.CurrentX = 800
        Me.AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.objAlignLeft
        Me.AxViewPro1.FontSize = 12

        ' The grand totals are sales minus refunds/credits plus merchandise for every included
        ' project, plus gift cards sold minus gift card refunds. Redeemed and comp'd gift cards
        ' are not included.
        Me.AxViewPro1.Table = "Grand Totals|" & Format(CashRTotal, "currency") & _
                        "|" & Format(CheckRTotal, "currency") & "|" & Format(CreditRTotal, "currency") & _
                        "|" & Format(CRLineTotalR, "currency")

        ' PageNumbering runs after EndDoc, once the pages are complete; then page 1 is shown and
        ' the preview is displayed.
        Me.AxViewPro1.EndDoc()
        Call PageNumbering()
        Me.AxViewPro1.ShowPage(1)

        Me.AxViewPro1.Action = VIEWPR32Lib.enumAction.acPDisplay
        ' PScroll.Maximum is one plus each page break taken before a project block.
        PageLbl.Text = "Page 1 of " & PScroll.Maximum
        ' Both connections are closed and the current project's database is reopened, matching
        ' what each error exit does.
        theDBClass.CloseGlbDB()

        theDBClass.CloseProjectDB()
        'New db
        theDBClass.ProjectDBConnect(thisProject & ".mdb")

    End Sub

End Class
