' Prints a show's sales summary through the AxViewPro1 report control in four parts: ticket lines
' per price-model category for package and regular sales, a block of seat and money totals, a
' discount analysis grouped by customer, and a list of gift-card redemptions. Counts, discounts
' and recorded sales come from the form's arrays theCounts, tDisc and tSales, indexed by model
' (package rows offset by 10) and category 1–9. Prices and category names come from the show's
' PriceModels_ and PrModelCategoryNames_ tables, and the two analysis parts query Financials,
' GCFinancials and theCustomers between gStartDate and gEndDate. Each part moves CurrentY down
' after drawing and opens a new page through TopOfPage and the page scroller once CurrentY passes
' a fixed limit. Option Strict Off lets the code compare and do arithmetic on Object-typed DataRow
' values directly.
Option Strict Off
Option Explicit On
Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports System.ComponentModel

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the whole summary into AxViewPro1 in one pass. whichType is the show name: it is the
    ''' suffix of the PriceModels_ and PrModelCategoryNames_ table names, the page title, and the
    ''' Show filter in Financials. Any database error shows a message box and returns at once,
    ''' leaving the pages drawn so far in place.
    ''' </summary>
    Public Sub genRptOutput(ByVal whichType As String, ByVal doDiscount As String)

        ' rowCt and rowCt2 are reused as loop indexes by every section. In the ticket parts they
        ' are the model number and the category number; in the analysis parts they are row
        ' indexes.
        Dim rowCt, rowCt2 As Integer
        Dim tempString As String
        Dim tempCatAmt As Decimal
        ' Seat counts summed over all models: tempM is reserved seats, tempC comp seats, tempN
        ' house seats and tempGC gold cards. All four feed the seats-occupied line.
        Dim tempM, tempC, tempN, tempGC As Integer

        ' Collects the ticket money before discounts from both the package and the regular loops.
        ' The closing total lines then add gift cards or service charges to it, or subtract
        ' discounts from it.
        Dim grandTotal As Decimal = 0

        Dim gCount As Integer = 0
        ' Sums sold tickets over every package and regular category, including categories whose
        ' line is not printed because their count is zero.
        Dim tCount As Integer = 0

        ' Stays 0 when the price model table is empty. Both ticket loops and the house, comp,
        ' reserved and gold sums then run no times.
        Dim maxModels As Integer

        AxViewPro1.FontSize = 10
        AxViewPro1.FontBold = True
        AxViewPro1.FontItalic = False

        AxViewPro1.CurrentX = 500
        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CELL_ALIGN_LEFT      'ObjectAlign = Left
        ' TableFormat gives column widths separated by "|". Each later Table assignment supplies
        ' one row, with its cells separated the same way, so these six header cells line up with
        ' the six widths. Data rows below use a wider first column.
        AxViewPro1.TableFormat = "4800|1000|1000|2000|2000|2000"
        AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - 5760 - AxViewPro1.MarginLeft
        AxViewPro1.Table = "Theater Section|Ticket Price|# Sold|Ticket Total|Discount|Total"
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
        AxViewPro1.CurrentX = 500
        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CELL_ALIGN_DEFAULT
        AxViewPro1.TableFormat = "5200|1000|1000|2000|2000|2000"

        'Get Data
        Dim tempDB As New DBClass
        Dim tempDS As New DataSet
        ' Removing every "]" keeps the show name inside the bracketed table name. For example,
        ' "Show]X" becomes "ShowX", and the query reads [PriceModels_ShowX].
        Dim tableType As String = Replace(whichType, "]", "")
        ' Doubling single quotes lets a name such as O'Neil sit inside the quoted SQL literal as
        ' 'O''Neil' in the Financials queries.
        Dim showType As String = Replace(whichType, "'", "''")

        ' Only the row count is used from this query. Models are later fetched one by one by
        ' ModelID from 1 up to that count, so a model whose ID exceeds the row count is never
        ' printed.
        tempDS = tempDB.getDatasetSubset(1, "SELECT * FROM [PriceModels_" & tableType & "]", "")

        ' A non-empty DBErrorString signals failure. The check follows every query because the
        ' same DBClass object is reused for all of them.
        If tempDB.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the PRICE MODELs: " & tempDB.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End If

        If (Not tempDS Is Nothing) Then
            If tempDS.Tables(0).Rows.Count = 0 Then
            Else
                maxModels = tempDS.Tables(0).Rows.Count
                tempDS.Clear()
                tempDS.Dispose()
                tempDS = Nothing
            End If
        End If
        AxViewPro1.FontBold = True
        AxViewPro1.Table = "Package Sales"
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250
        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CELL_ALIGN_CENTER_LEFT
        Dim tempModelDS As New DataSet
        ' In the package section, counters live at row rowCt + 10 of theCounts, tDisc and tSales.
        ' Model 2's packages are at row 12, while its regular sales are at row 2.
        For rowCt = 1 To maxModels
            tempDS = New DataSet
            tempDS = tempDB.getDatasetSubset(1, "SELECT * FROM [PriceModels_" & tableType & "] WHERE [ModelID]=" & rowCt, "")
            If tempDB.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the PRICE MODELs: " & tempDB.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Exit Sub
            End If
            If (Not tempDS Is Nothing) Then
                If tempDS.Tables(0).Rows.Count = 0 Then
                Else
                    ' This placeholder is overwritten by the model's Description on the next step.
                    tempString = "Price Model #" & rowCt
                    ' The model row is copied because tempDS is reassigned to the category-name
                    ' query right after, and the prices are still read from the copy.
                    tempModelDS = tempDS.Copy
                    tempString = CType(tempModelDS.Tables(0).Rows(0)("Description"), String)
                    tempDS = New DataSet
                    ' Only the first row of the category-name table is read. Its columns
                    ' Category1Name through Category9Name name the nine possible categories.
                    tempDS = tempDB.getDatasetSubset(1, "SELECT * FROM [PrModelCategoryNames_" & tableType & "]", "")
                    If tempDB.DBErrorString <> "" Then
                        MsgBox("There was an error retrieving the PRICE MODELs: " & tempDB.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        Exit Sub
                    Else
                        If (Not tempDS Is Nothing) Then
                            If tempDS.Tables(0).Rows.Count = 0 Then
                            Else
                                For rowCt2 = 1 To 9
                                    If Not IsDBNull(tempDS.Tables(0).Rows(0)("Category" & CStr(rowCt2) & "Name")) Then
                                        ' A null or empty category name skips that category
                                        ' entirely, so it adds nothing to tCount or grandTotal.
                                        If tempDS.Tables(0).Rows(0)("Category" & CStr(rowCt2) & "Name") <> "" Then
                                            tempString = tempString & " -- " & tempDS.Tables(0).Rows(0)("Category" & CStr(rowCt2) & "Name") & "|"
                                            ' Packages take their per-ticket price from
                                            ' AllocAmount1–9, while the regular section reads
                                            ' Category1–9 from the same model row.
                                            tempCatAmt = CType(tempModelDS.Tables(0).Rows(0)("AllocAmount" & CStr(rowCt2)), Decimal)
                                            tempString = tempString & Format(tempCatAmt, "currency") & "|"
                                            ' The row's six cells are name, price, count, count
                                            ' times price, discount and net. Example: 4 tickets at
                                            ' $12.50 with a $5.00 discount give $50.00, $5.00 and
                                            ' $45.00.
                                            tempString = tempString & theCounts(rowCt + 10, rowCt2) & "|"
                                            tempString = tempString & Format(theCounts(rowCt + 10, rowCt2) * tempCatAmt, "currency") & "|"
                                            tempString = tempString & Format(tDisc(rowCt + 10, rowCt2), "currency") & "|"
                                            tempString = tempString & Format(theCounts(rowCt + 10, rowCt2) * tempCatAmt - tDisc(rowCt + 10, rowCt2), "currency")
                                            ' "***" marks a line whose computed net differs from
                                            ' the recorded sale in tSales. With the example above,
                                            ' a recorded $40.00 would be flagged and $45.00 would
                                            ' not.
                                            If (theCounts(rowCt + 10, rowCt2) * tempCatAmt - tDisc(rowCt + 10, rowCt2)) <> tSales(rowCt + 10, rowCt2) Then
                                                tempString = tempString & "***"
                                            End If
                                            tCount = tCount + theCounts(rowCt + 10, rowCt2)
                                            ' For packages the grand total takes the recorded sale
                                            ' amount plus its discount. Regular rows add count times price instead.
                                            grandTotal = grandTotal + tSales(rowCt + 10, rowCt2) + tDisc(rowCt + 10, rowCt2)

                                            AxViewPro1.FontBold = False
                                            ' Zero-count categories are not printed, but their
                                            ' tSales and tDisc values have already entered
                                            ' grandTotal above.
                                            If theCounts(rowCt + 10, rowCt2) > 0 Then
                                                AxViewPro1.Table = tempString
                                                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250
                                            End If
                                            ' Resets the line to the bare model description,
                                            ' because each category line is built by appending to
                                            ' it.
                                            tempString = CType(tempModelDS.Tables(0).Rows(0)("Description"), String)
                                        End If

                                    End If
                                Next

                                tempModelDS.Clear()
                                tempModelDS.Dispose()
                                tempModelDS = Nothing
                                tempDS.Clear()
                                tempDS.Dispose()
                                tempDS = Nothing
                            End If
                        End If
                    End If
                End If
            End If
            ' The check runs after each model's lines, so all of one model's categories stay on
            ' the page they started on. The continuation page repeats the show title but not the
            ' column header.
            If AxViewPro1.CurrentY > 9360 Then
                AxViewPro1.NewPage()
                Call TopOfPage("Sales Summary")
                PScroll.Maximum = PScroll.Maximum + 1
                PScroll.Visible = True
                PageLbl.Visible = True

                AxViewPro1.FontBold = False
                AxViewPro1.FontItalic = True
                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
                AxViewPro1.FontSize = 16
                ' Setting CalcTextWidth to the title is followed by reading ObjectWidth as its
                ' measured width. CurrentX then becomes half the page width minus half the text
                ' width minus the left margin, which centres the title.
                AxViewPro1.CalcTextWidth = whichType
                AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2) - AxViewPro1.MarginLeft

                AxViewPro1.Text = whichType
                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450

                AxViewPro1.FontSize = 10
                AxViewPro1.FontBold = True
                AxViewPro1.FontItalic = False
                AxViewPro1.CurrentX = 2000

            End If

        Next
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
        AxViewPro1.FontBold = True
        ' The regular section repeats the package loop, using row rowCt (not rowCt + 10) and the
        ' Category1–9 prices.
        AxViewPro1.Table = "Regular Sales" & "   " & "(Price Model Name --- Category Name)"
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CELL_ALIGN_CENTER_LEFT
        For rowCt = 1 To maxModels
            tempDS = New DataSet
            tempDS = tempDB.getDatasetSubset(1, "SELECT * FROM [PriceModels_" & tableType & "] WHERE [ModelID]=" & rowCt, "")
            If tempDB.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the PRICE MODELs: " & tempDB.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Exit Sub
            End If
            If (Not tempDS Is Nothing) Then
                If tempDS.Tables(0).Rows.Count = 0 Then
                Else
                    tempString = "Price Model #" & rowCt
                    tempModelDS = tempDS.Copy
                    tempString = CType(tempModelDS.Tables(0).Rows(0)("Description"), String)
                    tempDS = New DataSet
                    tempDS = tempDB.getDatasetSubset(1, "SELECT * FROM [PrModelCategoryNames_" & tableType & "]", "")
                    If tempDB.DBErrorString <> "" Then
                        MsgBox("There was an error retrieving the PRICE MODELs: " & tempDB.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        Exit Sub
                    Else
                        If (Not tempDS Is Nothing) Then
                            If tempDS.Tables(0).Rows.Count = 0 Then
                            Else
                                For rowCt2 = 1 To 9
                                    If Not IsDBNull(tempDS.Tables(0).Rows(0)("Category" & CStr(rowCt2) & "Name")) Then
                                        If tempDS.Tables(0).Rows(0)("Category" & CStr(rowCt2) & "Name") <> "" Then
                                            tempString = tempString & " -- " & tempDS.Tables(0).Rows(0)("Category" & CStr(rowCt2) & "Name") & "|"
                                            ' As in the package section, the copied model row
                                            ' supplies the price, here from the column Category
                                            ' followed by the category number.
                                            tempCatAmt = CType(tempModelDS.Tables(0).Rows(0)("Category" & CStr(rowCt2)), Decimal)
                                            tempString = tempString & Format(tempCatAmt, "currency") & "|"
                                            tempString = tempString & theCounts(rowCt, rowCt2) & "|"
                                            tempString = tempString & Format(theCounts(rowCt, rowCt2) * tempCatAmt, "currency") & "|"
                                            tempString = tempString & Format(tDisc(rowCt, rowCt2), "currency") & "|"
                                            tempString = tempString & Format((theCounts(rowCt, rowCt2) * tempCatAmt - tDisc(rowCt, rowCt2)), "currency")
                                            If ((theCounts(rowCt, rowCt2) * tempCatAmt - tDisc(rowCt, rowCt2)) <> tSales(rowCt, rowCt2)) Then
                                                tempString = tempString & "***"
                                            End If
                                            tCount = tCount + theCounts(rowCt, rowCt2)
                                            ' Example: 4 tickets at $12.50 add $50.00 whether or
                                            ' not a discount was given. Discounts are subtracted
                                            ' only in the closing total lines.
                                            grandTotal = grandTotal + theCounts(rowCt, rowCt2) * tempCatAmt
                                            AxViewPro1.FontBold = False

                                            If theCounts(rowCt, rowCt2) > 0 Then
                                                AxViewPro1.Table = tempString
                                                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250
                                            End If
                                            tempString = CType(tempModelDS.Tables(0).Rows(0)("Description"), String)
                                        End If

                                    End If
                                Next
                                tempDS.Clear()
                                tempDS.Dispose()
                                tempDS = Nothing
                            End If
                        End If
                    End If
                End If
            End If
            ' Each model gets an extra gap after its regular lines, which the package section does
            ' not add, before the page check.
            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
            If AxViewPro1.CurrentY > 9360 Then
                AxViewPro1.NewPage()
                Call TopOfPage("Sales Summary")
                PScroll.Maximum = PScroll.Maximum + 1
                PScroll.Visible = True
                PageLbl.Visible = True

                AxViewPro1.FontBold = False
                AxViewPro1.FontItalic = True
                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
                AxViewPro1.FontSize = 16
                AxViewPro1.CalcTextWidth = whichType
                AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2) - AxViewPro1.MarginLeft

                AxViewPro1.Text = whichType
                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450

                AxViewPro1.FontSize = 10
                AxViewPro1.FontBold = True
                AxViewPro1.FontItalic = False
                AxViewPro1.CurrentX = 2000

            End If
        Next
        ' House, comp and reserved seats come from one-dimensional arrays indexed by model 1 to
        ' maxModels. Their rows show only a name and a count, leaving the price cell empty.
        gCount = 0
        tempN = 0
        For rowCt = 1 To maxModels
            tempN = tempN + tHouse(rowCt)
        Next
        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CELL_ALIGN_CENTER_LEFT
        tempString = "House Seats" & "|"
        tempString = tempString & "" & "|"
        tempString = tempString & tempN & "|"

        AxViewPro1.FontBold = False
        AxViewPro1.Table = tempString
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250

        gCount = 0
        tempC = 0
        For rowCt = 1 To maxModels
            tempC = tempC + tComp(rowCt)
        Next
        tempString = "Comp Seats" & "|"
        tempString = tempString & "" & "|"
        tempString = tempString & tempC & "|"

        AxViewPro1.FontBold = False
        AxViewPro1.Table = tempString
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250

        gCount = 0
        tempM = 0
        For rowCt = 1 To maxModels
            tempM = tempM + tReserved(rowCt)
        Next
        tempString = "Reserved Seats" & "|"
        tempString = tempString & "" & "|"
        tempString = tempString & tempM & "|"

        AxViewPro1.FontBold = False
        AxViewPro1.Table = tempString
        tempGC = 0
        ' The gold card row is printed only when IM_PELRADOR is set. Otherwise tempGC stays 0 and
        ' adds nothing to the seats-occupied total.
        If IM_PELRADOR Then
            ' The extra gap is added only with the gold row, so the reserved and gold rows do not
            ' overlap.
            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250
            gCount = 0
            For rowCt = 1 To maxModels
                tempGC = tempGC + tGold(rowCt)
            Next
            tempString = "GOLD Cards" & "|"
            tempString = tempString & "" & "|"
            tempString = tempString & tempGC & "|"

            AxViewPro1.FontBold = False
            AxViewPro1.Table = tempString
        End If
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

        ' Two empty cells push the redemption total into the fourth column, under Ticket Total.
        tempString = "Gift Card Redemptions" & "|"
        tempString = tempString & "||"
        tempString = tempString & Format(GiftCardRedemption, "#,##0.00")
        AxViewPro1.FontBold = False
        AxViewPro1.Table = tempString

        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
        ' A rule across the page separates the detail lines from the totals block. The totals
        ' table then starts at the left edge with its own five column widths.
        AxViewPro1.DrawLine2(0, AxViewPro1.CurrentY, 12960 + AxViewPro1.MarginRight, AxViewPro1.CurrentY)
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 25
        AxViewPro1.FontBold = True
        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CELL_ALIGN_CENTER_LEFT
        AxViewPro1.CurrentX = 0

        AxViewPro1.TableFormat = "8500|10|1375|2000|2500"

        ' Example: 100 tickets sold, 5 house, 3 comp and 2 reserved, with the gold row off, give
        ' 110 seats occupied.
        tempString = "|Total Seats Occupied: " & "|" & tCount + tempGC + tempN + tempC + tempM & "||"
        AxViewPro1.Table = tempString
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 275
        ' Total Tickets Sold counts only the package and regular tickets. Its money cell is
        ' grandTotal, the gross before discounts.
        tempString = "|Total Tickets Sold: " & "|" & tCount & "||" & Format(grandTotal, "#,##0.00")
        AxViewPro1.Table = tempString
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 275

        ' Sums tDisc over rows 1–30 and columns 0–9, which includes the package rows at model +
        ' 10. Each cell is then zeroed, so a later run starts from zero.
        Dim totDisc As Decimal = 0
        For rowCt = 1 To 30
            For rowCt2 = 0 To 9
                totDisc = totDisc + tDisc(rowCt, rowCt2)
                tDisc(rowCt, rowCt2) = 0
            Next
        Next

        tempString = "|Total Discounts: " & "|||" & Format(totDisc, "#,##0.00")
        AxViewPro1.Table = tempString
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 275
        ' Example: a gross of $500.00, gift cards of $40.00 and discounts of $25.00 give $515.00.
        tempString = "|Total (Plus Gift Cards - Discounts:" & ")|||" & Format(grandTotal + GiftCardRedemption - totDisc, "#,##0.00")
        AxViewPro1.Table = tempString
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 275
        tempString = "|Service Charges: " & "|||" & Format(tSCharge(1), "#,##0.00")
        AxViewPro1.Table = tempString
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 275

        ' Service charges come only from tSCharge(1). Neither grand total subtracts discounts.
        ' Example: a gross of $500.00, service charges of $10.00 and gift cards of $40.00 give
        ' $510.00 here and $550.00 below.
        tempString = "|GRAND TOTAL(Minus Gift Cards)" & ":|||" & Format(grandTotal + tSCharge(1), "#,##0.00")
        AxViewPro1.Table = tempString
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 275

        tempString = "|GRAND TOTAL(Plus Gift Cards)" & ":|||" & Format(grandTotal + tSCharge(1) + GiftCardRedemption, "#,##0.00")
        AxViewPro1.Table = tempString
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 275

        'Analysis code
        AxViewPro1.NewPage()
        ' The discount analysis always starts on its own page, with the show title centred as on
        ' the continuation pages.
        Call TopOfPage("Sales Summary")
        PScroll.Maximum = PScroll.Maximum + 1
        PScroll.Visible = True
        PageLbl.Visible = True

        AxViewPro1.FontBold = True
        AxViewPro1.FontItalic = False
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
        AxViewPro1.FontSize = 16
        AxViewPro1.CalcTextWidth = whichType
        AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2) - AxViewPro1.MarginLeft
        AxViewPro1.Text = whichType
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450

        AxViewPro1.FontSize = 10
        AxViewPro1.FontBold = True
        AxViewPro1.FontItalic = False
        AxViewPro1.CurrentX = 0
        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CELL_ALIGN_DEFAULT
        AxViewPro1.Text = "DISCOUNT ANALYSIS"
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
        AxViewPro1.CurrentX = 1000
        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CELL_ALIGN_LEFT      'ObjectAlign = Left
        AxViewPro1.TableFormat = "3000|2000|2000|2000"
        AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - 5760 - AxViewPro1.MarginLeft
        AxViewPro1.Table = "Name|Total of Sale|$ Discount|Total"
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
        AxViewPro1.CurrentX = 2000
        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CELL_ALIGN_CENTER_LEFT
        tempDS = New DataSet
        ' SALEWIDE rows are tried first. The date bounds pass through JetDate and sit between #
        ' signs as Jet date literals. ORDER BY CustomerID keeps each customer's rows together for
        ' the grouping below.
        tempDS = tempDB.getDatasetSubset(1, "SELECT [Performance],[DiscountAmt], [CustomerID], [PriceModel], [PriceCode], [AmountThisSeat], [TotalForSale] FROM [Financials] WHERE [Show]='" & showType & "' and ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) and ([TransactionType]='SALEWIDE') ORDER BY CustomerID", "")
        If tempDB.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the PRICE MODELs: " & tempDB.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        Else
            ' When no SALEWIDE rows exist, the SOLD and SOLD_EXCHG rows are used instead; the two
            ' sources are never combined.
            If (tempDS Is Nothing) OrElse (tempDS.Tables(0).Rows.Count = 0) Then
                ' The Try absorbs the exception from Clear when tempDS is Nothing, so the fallback
                ' query still runs.
                Try
                    tempDS.Clear()
                    tempDS.Dispose()
                    tempDS = Nothing
                Catch ex As Exception

                End Try
                tempDS = New DataSet
                tempDS = tempDB.getDatasetSubset(1, "SELECT [Performance], [DiscountAmt], [CustomerID], [PriceModel], [PriceCode], [AmountThisSeat], [TotalForSale] FROM [Financials] WHERE [Show]='" & showType & "' and ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) and ([TransactionType]='SOLD' or [TransactionType]='SOLD_EXCHG') ORDER BY CustomerID", "")
            End If
        End If

        ' groupStarted stays False until the first customer group starts. Grouping works only because both queries
        ' sort by CustomerID, so each customer's rows are next to each other.
        Dim lastCustID As Integer = -1
        Dim groupStarted As Boolean = False
        tempString = ""
        Dim tempString2 As String
        Dim totSale As Decimal
        Dim totDiscount As Decimal = 0
        ' totDisc is reused from the totals block as the running discount of the current customer
        ' group.
        totDisc = 0
        If Not (tempDS Is Nothing) AndAlso (Not tempDS.Tables(0).Rows.Count = 0) Then
            Dim tempDS2 As DataSet
            ' Rows are read from a copy because tempDS is reassigned to customer lookups inside
            ' the loop.
            tempDS2 = tempDS.Copy
            Dim tempAmt() As String
            Dim tempItemAmt As Decimal
            For rowCt = 0 To tempDS2.Tables(0).Rows.Count - 1
                ' Rows without a discount are skipped and add nothing to any customer's sale
                ' total. A DiscountAmt containing "|" is judged by the part before the first "|",
                ' so "5.00|x" is judged by 5.00. A zero or non-numeric part skips the row.
                If tempDS2.Tables(0).Rows(rowCt)("DiscountAmt") Is DBNull.Value Then
                    Continue For
                ElseIf tempDS2.Tables(0).Rows(rowCt)("DiscountAmt").ToString.IndexOf("|") <> -1 Then
                    If Val(tempDS2.Tables(0).Rows(rowCt)("DiscountAmt").ToString.Substring(0, tempDS2.Tables(0).Rows(rowCt)("DiscountAmt").ToString.IndexOf("|"))) = 0 Then
                        Continue For
                    End If
                ElseIf Val(tempDS2.Tables(0).Rows(rowCt)("DiscountAmt")) = 0 Then
                    Continue For
                End If

                'Determine Discount Value
                If tempDS2.Tables(0).Rows(rowCt)("DiscountAmt").ToString.IndexOf("|") <> -1 Then
                    ' Uses the same split as the filter above, so "5.00|x" yields 5.00. CDec is
                    ' used here rather than Val, so that part must parse as a number.
                    totDiscount = CDec(tempDS2.Tables(0).Rows(rowCt)("DiscountAmt").ToString.Substring(0, tempDS2.Tables(0).Rows(rowCt)("DiscountAmt").ToString.IndexOf("|")))
                Else
                    totDiscount = CDec(tempDS2.Tables(0).Rows(rowCt)("DiscountAmt"))
                End If
                ' tDisc was zeroed in the totals block, so after this loop tDisc(1, 1) holds the
                ' sum of the discounts listed here.
                tDisc(1, 1) = tDisc(1, 1) + totDiscount
                'Determine Item Amount
                If CDate(tempDS2.Tables(0).Rows(rowCt)("Performance").ToString.Substring(4)) < glbARCDate Then
                    ' Reached when the Performance text, read from its fifth character on, parses
                    ' to a date before glbARCDate. The row's own AmountThisSeat is then the item
                    ' amount.
                    tempItemAmt = CDec(tempDS2.Tables(0).Rows(rowCt)("AmountThisSeat"))
                Else
                    ' Later performances add the first three "|"-separated parts of TotalForSale,
                    ' so "10|2.50|1" gives 13.50. This branch needs at least three parts.
                    tempAmt = tempDS2.Tables(0).Rows(rowCt)("TotalForSale").ToString.Split("|")
                    tempItemAmt = Val(tempAmt(0))
                    tempItemAmt += Val(tempAmt(1))
                    tempItemAmt += Val(tempAmt(2))
                End If
                'Deal with Data
                If Not groupStarted Then
                    groupStarted = True
                    ' The first counted row opens a group, taking its customer, sale and discount
                    ' as the starting totals.
                    lastCustID = CInt(tempDS2.Tables(0).Rows(rowCt)("customerID"))
                    totSale = tempItemAmt
                    totDisc = totDiscount
                ElseIf lastCustID = tempDS2.Tables(0).Rows(rowCt)("customerID") Then
                    ' A row for the same customer adds to the group and skips the name lookup and
                    ' page check below, since tempString already holds that customer's name.
                    totSale += tempItemAmt
                    totDisc += totDiscount
                    Continue For
                Else
                    ' A new customer prints the finished group, using tempString, which still
                    ' holds the previous customer's name until the lookup below replaces it.
                    ' Example: a sale of $60.00 with a discount of $10.00 prints $60.00, $10.00
                    ' and $50.00.
                    tempString2 = tempString & "|" & Format(totSale, "currency") & "|" & Format(totDisc, "currency")
                    tempString2 = tempString2 & "|" & Format(totSale - totDisc, "currency")
                    AxViewPro1.Table = tempString2
                    AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250
                    lastCustID = CInt(tempDS2.Tables(0).Rows(rowCt)("customerID"))
                    totSale = tempItemAmt
                    totDisc = totDiscount
                End If
                ' Customer IDs 0 and -1 print as "Fast Sale" with no lookup.
                If tempDS2.Tables(0).Rows(rowCt)("customerID") = 0 Or tempDS2.Tables(0).Rows(rowCt)("customerID") = -1 Then
                    tempString = "Fast Sale"
                Else
                    tempDS = New DataSet
                    ' Customer lookups use dataset number 0, while the price and financial queries
                    ' use number 1.
                    tempDS = tempDB.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & tempDS2.Tables(0).Rows(rowCt)("customerID"), "")
                    If tempDB.DBErrorString <> "" Then
                        MsgBox("There was an error retrieving CUSTOMER Info: " & tempDB.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        Exit Sub
                    Else
                        If (Not tempDS Is Nothing) AndAlso tempDS.Tables(0).Rows.Count <> 0 Then
                            tempString = tempDS.Tables(0).Rows(0)("LastName") & ", " & tempDS.Tables(0).Rows(0)("FirstName")
                            tempDS.Clear()
                            tempDS.Dispose()
                            tempDS = Nothing
                        Else
                            ' An unknown customer ID still gets a line, named "{Name Not Found}".
                            tempString = "{Name Not Found}"
                        End If
                    End If
                End If

                ' Continuation pages repeat the section heading but not the column header of the
                ' discount table.
                If AxViewPro1.CurrentY > 9360 Then
                    AxViewPro1.NewPage()
                    Call TopOfPage("Sales Summary")
                    PScroll.Maximum = PScroll.Maximum + 1
                    PScroll.Visible = True
                    PageLbl.Visible = True

                    AxViewPro1.FontSize = 10
                    AxViewPro1.FontBold = True
                    AxViewPro1.FontItalic = False
                    AxViewPro1.CurrentX = 0
                    AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CELL_ALIGN_DEFAULT
                    AxViewPro1.Text = "DISCOUNT ANALYSIS (Cont)"
                    AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
                    AxViewPro1.CurrentX = 1000

                End If
            Next
            ' The last group is never printed inside the loop, so it is printed here when its
            ' discount total is nonzero.
            If totDisc <> 0 Then
                tempString2 = tempString & "|" & Format(totSale, "currency") & "|" & Format(totDisc, "currency")
                tempString2 = tempString2 & "|" & Format(totSale - totDisc, "currency")
                AxViewPro1.Table = tempString2
            End If
        End If

        ' The gift card analysis always starts a new page.
        AxViewPro1.NewPage()
        Call TopOfPage("Sales Summary")
        PScroll.Maximum = PScroll.Maximum + 1
        PScroll.Visible = True
        PageLbl.Visible = True

        AxViewPro1.FontSize = 10
        AxViewPro1.FontBold = True
        AxViewPro1.FontItalic = False
        AxViewPro1.CurrentX = 0
        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CELL_ALIGN_DEFAULT
        AxViewPro1.Text = "GIFT CARD ANALYSIS"
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
        AxViewPro1.CurrentX = 1000
        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CELL_ALIGN_LEFT      'ObjectAlign = Left
        AxViewPro1.TableFormat = "3000|2000|2000"
        AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - 5760 - AxViewPro1.MarginLeft
        AxViewPro1.Table = "Name|Card ID|$ Amount"
        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
        AxViewPro1.CurrentX = 2000
        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CELL_ALIGN_CENTER_LEFT

        'DS with all GC patrons
        tempDS = New DataSet
        ' Selecting DISTINCT CustomerID from the show's SOLD and SOLD_EXCHG rows in the date range
        ' lists each buyer once. Redemptions are then fetched buyer by buyer.
        tempDS = tempDB.getDatasetSubset(1, "SELECT distinct [CustomerID] FROM [Financials] WHERE [Show]='" & showType & "' and ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) and ([TransactionType]='SOLD' or [TransactionType]='SOLD_EXCHG') ORDER BY CustomerID", "")

        If tempDB.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the FINANCIALS for GIFT CARD Analysis: " & tempDB.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End If
        tempString2 = ""

        If Not (tempDS Is Nothing) AndAlso (Not tempDS.Tables(0).Rows.Count = 0) Then
            Dim tempDS2 As DataSet
            tempDS2 = tempDS.Copy
            Dim tItemAmt, tItemTot As Decimal
            Dim tempString3 As String
            Dim rowCt3 As Integer
            For rowCt = 0 To tempDS2.Tables(0).Rows.Count - 1
                'get all GC purchases for each patron
                tempDS = New DataSet
                ' This query goes through theDBClass rather than tempDB, so its error is read from
                ' theDBClass.DBErrorString below.
                tempDS = theDBClass.getDatasetSubset(0, "SELECT [AmountThisSeat], [GiftCardID] FROM [GCFinancials] WHERE ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) and [TransactionType]='REDEEM_GC' and [CustomerID]=" & tempDS2.Tables(0).Rows(rowCt)("CustomerID") & " and  [Show]='" & showType & "'", "")

                ' On this error, the cursor is reset and CloseGlbDB is called before returning,
                ' unlike the other error exits.
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Me.Cursor = Cursors.Default
                    Call theDBClass.CloseGlbDB()
                    Exit Sub
                End If
                ' tItemAmt is reset for each redeemed card, and tItemTot collects those amounts
                ' for the current customer.
                tItemAmt = 0 'item to hold total per GC sale item
                tItemTot = 0 'item to hold total per GC sale item(-1)
                'calculate item total for GC sale item
                If Not (tempDS Is Nothing) AndAlso (Not tempDS.Tables(0).Rows.Count = 0) Then
                    Dim tempDS3 As New DataSet
                    tempDS3 = tempDS.Copy
                    For rowCt3 = 0 To tempDS3.Tables(0).Rows.Count - 1
                        ' Each REDEEM_GC row gives one printed line with the customer name, card
                        ' ID and amount. CStr needs GiftCardID to be non-null.
                        tempString3 = CStr(tempDS3.Tables(0).Rows(rowCt3)("GiftCardID"))
                        tItemAmt = 0
                        If IM_PELRADOR Then
                            ' With IM_PELRADOR set, a card whose ID contains "R" in either case
                            ' still gets a printed line, but its amount is $0.00.
                            If tempDS3.Tables(0).Rows(rowCt3)("GiftCardID").ToString.ToUpper.IndexOf("R") = -1 Then
                                tItemAmt = tItemAmt + tempDS3.Tables(0).Rows(rowCt3)("AmountThisSeat")
                            End If
                        Else
                            tItemAmt = tItemAmt + tempDS3.Tables(0).Rows(rowCt3)("AmountThisSeat")
                        End If
                        'Deal with Data
                        If tempDS2.Tables(0).Rows(rowCt)("customerID") = 0 Or tempDS2.Tables(0).Rows(rowCt)("customerID") = -1 Then
                            ' The name is resolved again for every redemption row, even when
                            ' several rows belong to the same customer.
                            tempString = "Fast Sale"
                        Else
                            tempDS = New DataSet
                            tempDS = tempDB.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & tempDS2.Tables(0).Rows(rowCt)("customerID"), "")
                            If tempDB.DBErrorString <> "" Then
                                MsgBox("There was an error retrieving CUSTOMER Info: " & tempDB.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                Exit Sub
                            Else
                                If (Not tempDS Is Nothing) AndAlso tempDS.Tables(0).Rows.Count <> 0 Then
                                    tempString = tempDS.Tables(0).Rows(0)("LastName") & ", " & tempDS.Tables(0).Rows(0)("FirstName")
                                    tempDS.Clear()
                                    tempDS.Dispose()
                                    tempDS = Nothing
                                Else
                                    tempString = "{Name Not Found}"
                                End If
                            End If
                        End If
                        ' Example: redeeming card G100 for 25 prints G100 in the second cell and
                        ' $25.00 in the third.
                        tempString2 = tempString & "|" & tempString3 & "|" & Format(tItemAmt, "currency")
                        AxViewPro1.Table = tempString2
                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250
                        tItemTot = tItemTot + tItemAmt
                    Next

                    Try
                        tempDS3.Clear()
                        tempDS3.Dispose()
                        tempDS3 = Nothing
                    Catch ex As Exception
                    End Try

                    ' The page check runs once per customer, after all of that customer's
                    ' redemption lines. The continuation page also repeats the column header,
                    ' unlike the discount analysis.
                    If AxViewPro1.CurrentY > 9360 Then
                        AxViewPro1.NewPage()
                        Call TopOfPage("Sales Summary")

                        PScroll.Maximum = PScroll.Maximum + 1
                        PScroll.Visible = True
                        PageLbl.Visible = True

                        AxViewPro1.FontSize = 10
                        AxViewPro1.FontBold = True
                        AxViewPro1.FontItalic = False
                        AxViewPro1.CurrentX = 0
                        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CELL_ALIGN_DEFAULT
                        AxViewPro1.Text = "GIFT CARD ANALYSIS (Cont)"
                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

                        ' Two steps leave extra space under the continuation heading before the
                        ' header row.
                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
                        AxViewPro1.CurrentX = 1000
                        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CELL_ALIGN_LEFT      'ObjectAlign = Left
                        AxViewPro1.TableFormat = "3000|2000|2000"
                        AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - 5760 - AxViewPro1.MarginLeft
                        AxViewPro1.Table = "Name|Card ID|$ Amount"
                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
                        AxViewPro1.CurrentX = 2000
                        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CELL_ALIGN_CENTER_LEFT

                    End If
                End If
            Next
            ' Disposing the copied buyer list sits in a Try, so a failure there cannot stop the
            ' method's end.
            Try
                tempDS2.Clear()
                tempDS2.Dispose()
                tempDS2 = Nothing
            Catch ex As Exception
            End Try

        End If

        ' The early Exit Sub paths return before reaching this line and leave tempDB set.
        tempDB = Nothing
    End Sub

End Class
