' Builds the discount coupon summary in the ViewPro preview for the coupon, ALL or MANUAL entry
' picked in ShowNamesList, over gStartDate to gEndDate. It first runs a DISTINCT query to see
' whether any non-SALEWIDE FINANCIALS row in the range carries a matching "amount|coupon" value in
' discountAmt. If none does, it shows a one-page notice. Otherwise it fetches the full rows and
' totals them per coupon in parallel arrays. It then prints one table row per coupon, starting new
' pages as needed, and afterwards adds page numbers and a footer overlay to every page.
Partial Public Class frmReport

    Inherits System.Windows.Forms.Form

    'A discounted sale is a sale where there is a Coupon associated with the Transaction
    'A special sale doesn't have a coupon tied to it, a special for Sale-Wide DiscountType 
    '   DiscountAmt just lists which fixed special was applied to the sale
    'I'm counting in this report every discounted sale, but not Sale-Wide transactions 

    Public Sub doDiscountCouponSummaryRpt()
        ' Without a selection there is nothing to filter on, so the user is sent back to the list
        ' before any document is started.
        If ShowNamesList.SelectedIndex = -1 Then
            MsgBox("Please indicate which Discount Coupon you want to report on...", MsgBoxStyle.Information, "Sorry")
            ShowNamesList.Focus()
            Exit Sub
        End If

        ' PScroll.Maximum counts pages: it starts at one, grows by one at each page break, and
        ' later drives the footer loop and the page label.
        PScroll.Minimum = 1
        PScroll.Maximum = 1
        PScroll.Visible = True
        PageLbl.Visible = True

        AxViewPro1.StartDoc()
        AxViewPro1.Orientation = VIEWPR32Lib.enumOrientation.vpOrientationPortrait

        Dim found As Boolean
        Dim idx As Integer
        Dim i As Integer
        Dim Counters() As Integer
        Dim TotalsDisc() As Decimal
        Dim TotalPurch() As Decimal
        Dim aDataSet As System.Data.DataSet
        Dim arrList() As String
        Dim qryStr As String
        Dim CnCString As String
        Dim len As Integer
        Dim resultList() As String

        ' Any selection other than ALL or MANUAL is read as "name | ...", and only the trimmed
        ' part before the first bar is used for the title and the filter.
        If ShowNamesList.Text = "ALL" Then
            TopOfPage("Discount Coupon Summary - ALL Coupons")
        ElseIf ShowNamesList.Text = "MANUAL" Then
            TopOfPage("Discount Coupon Summary - MANUAL Discounts only")
        Else
            resultList = ShowNamesList.Text.Split("|"c)
            TopOfPage("Discount Coupon Summary - " & resultList(0).Trim())
        End If

        AxViewPro1.FontSize = 12
        AxViewPro1.FontBold = False
        AxViewPro1.FontItalic = False

        AxViewPro1.CurrentX = 500

        aDataSet = New System.Data.DataSet
        If ShowNamesList.Text = "ALL" Then
            ' All three queries keep non-SALEWIDE rows inside gStartDate..gEndDate, with dates
            ' written as Jet # literals. ALL accepts any discountAmt containing a bar, while the
            ' others require it to end in "|" plus the coupon name. This DISTINCT query only
            ' checks that something matches before the full rows are fetched.
            aDataSet = theDBClass.getDatasetSubset(1, "SELECT distinct [discountAmt] FROM [FINANCIALS] WHERE [TransactionType]<>'SALEWIDE' and ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) and [discountAmt] LIKE '%|%'", "")
            ' A non-empty DBErrorString means the query failed, so the user is told and the method
            ' returns.
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        ElseIf ShowNamesList.Text = "MANUAL" Then
            CnCString = ShowNamesList.Text
            aDataSet = theDBClass.getDatasetSubset(1, "SELECT distinct [discountAmt] FROM [FINANCIALS] WHERE [TransactionType]<>'SALEWIDE' and ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) and [discountAmt] LIKE '%|" & CnCString & "'", "")
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Else
            CnCString = resultList(0).Trim
            ' Single quotes in the name are doubled so the name stays inside the SQL string
            ' literal.
            aDataSet = theDBClass.getDatasetSubset(1, "SELECT distinct [discountAmt] FROM [FINANCIALS] WHERE [TransactionType]<>'SALEWIDE' and ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) and [discountAmt] LIKE '%|" & CnCString.Replace("'", "''") & "'", "")
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        End If

        ' With no match, the document holds only the title and a notice, and the label reads "Page
        ' 1 of 1".
        If aDataSet Is Nothing OrElse aDataSet.Tables(0).Rows.Count = 0 Then
            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 225
            AxViewPro1.Text = "There were no discounted sales found."
            AxViewPro1.EndDoc()

            PageNumbering()

            AxViewPro1.ShowPage(1)
            AxViewPro1.Action = VIEWPR32Lib.enumAction.vpActionShow

            PageLbl.Text = "Page 1 of " & PScroll.Maximum

            PScroll.Visible = True
            Exit Sub
        Else
            aDataSet.Dispose()
            aDataSet = Nothing
            aDataSet = New System.Data.DataSet
            If ShowNamesList.Text = "ALL" Then
                ' Uses the same filters as the check above, but with all columns, since
                ' AmountThisSeat is needed for the purchase totals.
                aDataSet = theDBClass.getDatasetSubset(1, "SELECT * FROM [FINANCIALS] WHERE [TransactionType]<>'SALEWIDE' and ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) and [discountAmt] LIKE '%|%'", "")
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            ElseIf ShowNamesList.Text = "MANUAL" Then
                CnCString = ShowNamesList.Text
                aDataSet = theDBClass.getDatasetSubset(1, "SELECT * FROM [FINANCIALS] WHERE [TransactionType]<>'SALEWIDE' and ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) and [discountAmt] LIKE '%|" & CnCString & "'", "")
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            Else
                CnCString = resultList(0).Trim
                aDataSet = theDBClass.getDatasetSubset(1, "SELECT * FROM [FINANCIALS] WHERE [TransactionType]<>'SALEWIDE' and ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) and [discountAmt] LIKE '%|" & CnCString.Replace("'", "''") & "'", "")
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            End If
            ' The four arrays run in parallel: index k of each holds one coupon's name, use count,
            ' discount sum and purchase sum. Slot 0 is a placeholder: blank coupon parts are
            ' skipped, so no row ever lands there, and printing starts at 1.
            ReDim Counters(0)
            ReDim TotalsDisc(0)
            ReDim TotalPurch(0)
            ReDim arrList(0)
            For i = 0 To aDataSet.Tables(0).Rows.Count - 1
                ' DiscountAmt is read as "amount|coupon"; for "5.00|SPRING", 5.00 is added to the
                ' discount total and SPRING is the key. Rows without a bar are ignored.
                CnCString = CStr(aDataSet.Tables(0).Rows(i).Item("DiscountAmt"))
                resultList = CnCString.Split("|"c)
                idx = CnCString.IndexOf("|")
                If idx <> -1 Then
                    qryStr = resultList(1).Trim
                    ' Rows whose coupon part is NONE or blank, or is not the chosen coupon, are
                    ' not counted.
                    If qryStr <> "NONE" And qryStr <> "" And (ShowNamesList.Text = "ALL" Or StrComp(qryStr, ShowNamesList.Text.Split("|"c)(0).Trim, CompareMethod.Text) = 0) Then
                        ' Searches the coupon names seen so far in order; on a hit, that coupon's
                        ' count, discount sum and purchase sum grow by this row.
                        For len = 0 To UBound(arrList)
                            found = False
                            If qryStr = arrList(len) Then
                                Counters(len) = Counters(len) + 1
                                TotalsDisc(len) += CDec(resultList(0))
                                TotalPurch(len) += CDec(aDataSet.Tables(0).Rows(i).Item("AmountThisSeat"))
                                found = True
                                Exit For
                            End If
                        Next
                        ' A new coupon grows all four arrays by one together so their indices stay
                        ' aligned, and the new last slot starts with this row's values.
                        If Not found Then
                            ReDim Preserve Counters(UBound(arrList) + 1)
                            ReDim Preserve TotalsDisc(UBound(arrList) + 1)
                            ReDim Preserve TotalPurch(UBound(arrList) + 1)
                            ReDim Preserve arrList(UBound(arrList) + 1)
                            arrList(UBound(arrList)) = qryStr
                            Counters(UBound(Counters)) = 1
                            TotalsDisc(UBound(TotalsDisc)) = CDec(resultList(0))
                            TotalPurch(UBound(TotalPurch)) = CDec(aDataSet.Tables(0).Rows(i).Item("AmountThisSeat"))
                        End If
                    End If
                End If
            Next
            aDataSet.Dispose()
            aDataSet = Nothing

            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 125

            ' The header is written right-aligned in four 2500-wide columns, then the format
            ' switches to the narrower, left-aligned layout used for the data rows.
            AxViewPro1.TableFormat = "2500|2500|2500|2500"
            AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.vpAlignRight

            AxViewPro1.Table = "Coupon Name|Times Used|Total" & theDBClass.GetCurrencySymbol & "Discounted***|On Total " & theDBClass.GetCurrencySymbol

            AxViewPro1.TableFormat = "2000|2500|2500|2000"
            AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.vpAlignLeft

            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 275
            AxViewPro1.FontSize = 10

            For i = 1 To UBound(arrList)
                ' The MANUAL marker is printed as "<< MANUAL >>" to set it apart from real coupon
                ' names.
                If arrList(i) = "MANUAL" Then
                    arrList(i) = "<< MANUAL >>"
                End If
                AxViewPro1.Table = arrList(i) & "|" & CStr(Counters(i)) & "|" & Format(TotalsDisc(i), "#,##0.00") & "|" & Format(TotalPurch(i), "#,##0.00")

                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 225
                ' When CurrentY reaches 14400 - 720, a new page is begun and its title, header row
                ' and data format are written again before the next row. PScroll.Maximum is raised
                ' so the page count stays in step.
                If AxViewPro1.CurrentY >= (14400 - 720) Then
                    AxViewPro1.NewPage()
                    If ShowNamesList.Text = "ALL" Then

                        TopOfPage("Discount Coupon Summary - ALL Coupons")

                    ElseIf ShowNamesList.Text = "MANUAL" Then
                        TopOfPage("Discount Coupon Summary - MANUAL Discounts only")

                    Else
                        TopOfPage("Discount Coupon Summary - " & ShowNamesList.Text)
                    End If

                    AxViewPro1.CurrentY = AxViewPro1.CurrentY + 125

                    AxViewPro1.TableFormat = "2500|2500|2500|2500"
                    AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.vpAlignRight

                    AxViewPro1.Table = "Coupon Name|Times Used|Total" & theDBClass.GetCurrencySymbol & "Discounted|On Total " & theDBClass.GetCurrencySymbol

                    AxViewPro1.TableFormat = "2000|2500|2500|2000"
                    AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.vpAlignLeft

                    AxViewPro1.CurrentY = AxViewPro1.CurrentY + 275
                    AxViewPro1.FontSize = 10

                    AxViewPro1.CurrentX = 500

                    PScroll.Maximum += 1
                End If
            Next i

            ' Page numbers and footers are added after EndDoc, once the page count is final.
            AxViewPro1.EndDoc()

            PageNumbering()

            '*** Note: The Discount amount shown may include other manually applied (fixed or percentage) Discounts.
            AxViewPro1.FontSize = 8
            AxViewPro1.FontBold = False
            AxViewPro1.FontItalic = False

            AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.vpAlignRight

            ' Each page from 1 to PScroll.Maximum gets the same footer note through its own
            ' overlay, which depends on the page counter kept above.
            For i = 1 To PScroll.Maximum
                AxViewPro1.StartOverlay(CShort(i))
                AxViewPro1.Footer = "|*** Note: The Discount amount shown may include other manually applied (fixed or percentage) Discounts.|"
                AxViewPro1.EndOverlay()
            Next

            ' The preview opens on page 1, and the label shows the total pages counted during
            ' printing.
            AxViewPro1.ShowPage(1)
            AxViewPro1.Action = VIEWPR32Lib.enumAction.vpActionShow

            PageLbl.Text = "Page 1 of " & PScroll.Maximum

            PScroll.Visible = True

        End If
    End Sub
End Class
