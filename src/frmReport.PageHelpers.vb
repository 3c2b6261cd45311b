' Builds and runs the report preview in AxViewPro1. It draws the page headings and footers,
' collects the totals behind the report body, and handles the zoom, page and print buttons.
' getReportData reads every performance of a show and passes each one to getOnePerfsData. That
' method adds sales, counts, service charges, discounts, seat-category counts and gift card
' redemptions into arrays and totals declared outside these methods. TopOfPage writes the logo and
' centred title lines at the top of a page. PageNumbering stamps a footer on each page and needs
' PScroll.Maximum to hold the page count first; the button handlers use the same PScroll range.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.IO

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the page heading from the top-left corner: an optional logo, a product line, the title
    ''' and, for most report types, a date line. The cursor ends below the last line written, and
    ''' the font is left at 10 point bold only when the date line was drawn.
    ''' </summary>
    Public Sub TopOfPage(ByVal Title As String)
        AxViewPro1.CurrentX = 0
        AxViewPro1.CurrentY = 0
        AxViewPro1.FontName = VIEWPR32Lib.enumFontName.fnTimesNewRoman
        AxViewPro1.FontSize = 20
        AxViewPro1.FontBold = True
        AxViewPro1.FontItalic = False
        Dim PreDefHeader As String
        ' The logo is drawn only when the box is ticked and glbRptLogo is not the literal "NONE".
        ' Any failure while loading it is caught below, so the heading still prints without a
        ' logo.
        If chkWithLogo.Checked And glbRptLogo <> "NONE" Then
            Try
                'If the logo file doesn't exist, skip the logo.
                If (Not File.Exists(glbRptLogo)) Then
                    MsgBox("The file specified for the logo image could not be found.", MsgBoxStyle.Exclamation, "Sorry")
                    Exit Try
                End If

                ' New Bitmap throws on a file that is not a readable image, and the empty Catch
                ' then drops the logo.
                Dim objBmp As New Bitmap(glbRptLogo)

                ' The longer side works out to exactly 1440 and the other keeps the bitmap's
                ' proportions. A 300x150 image becomes 1440x720, a 150x300 image 720x1440.
                AxViewPro1.ObjectWidth = System.Math.Round(objBmp.Width * (1440 / System.Math.Max(objBmp.Width, objBmp.Height)))
                AxViewPro1.ObjectHeight = System.Math.Round(objBmp.Height * (1440 / System.Math.Max(objBmp.Width, objBmp.Height)))
                AxViewPro1.Picture = objBmp
            Catch ex As Exception
            End Try
        End If
        ' For these three titles the product line leaves out thisProject; every other title gets
        ' it added after a dash.
        If Title <> "Customer Receipts Totals - ALL PROJECTS" And Title <> "Gift Card Summary" And Title <> "Settlement Report" Then
            PreDefHeader = "Ticket Selling Software - " & thisProject
        Else
            PreDefHeader = "Ticket Selling Software"
        End If
        AxViewPro1.CalcTextWidth = PreDefHeader
        ' CurrentX puts the left edge half of ObjectWidth left of the page centre, less the left
        ' margin. For a page width of 12000, an ObjectWidth of 4000 and a margin of 1000, that is
        ' 6000 - 2000 - 1000 = 3000.
        AxViewPro1.CurrentX = (((AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2)) - AxViewPro1.MarginLeft)
        AxViewPro1.Text = PreDefHeader
        ' Each 20-point line moves the cursor down 450 before the next one; the smaller date line
        ' below moves it 250.
        AxViewPro1.CurrentY += 450
        AxViewPro1.CalcTextWidth = Title
        AxViewPro1.CurrentX = (((AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2)) - AxViewPro1.MarginLeft)
        AxViewPro1.Text = Title
        AxViewPro1.CurrentY += 450

        ' The two performance report types get no date line, so their heading is only two lines.
        If RptTypeList.Text <> " - All Performances" AndAlso RptTypeList.Text <> " - One Performance" Then
            If UseAllCheck.Checked Then
                PreDefHeader = "Using All Available Data"
            Else
                ' The range uses two-digit years. With TFOption6 ticked, the next line replaces it
                ' with one that adds 12-hour times with AM/PM.
                PreDefHeader = "Beginning: " & VB.Format(gStartDate, "MM/dd/yy") & " Ending: " & VB.Format(gEndDate, "MM/dd/yy")
                If TFOption6.Checked Then
                    PreDefHeader = "Beginning: " & VB.Format(gStartDate, "MM/dd/yy hh:mm:ss tt") & " Ending: " & VB.Format(gEndDate, "MM/dd/yy hh:mm:ss tt")
                End If
            End If
            ' Comp Seat Summary ignores both the all-data setting and the range and shows today's
            ' date with a four-digit year.
            If Title = "Comp Seat Summary" Then
                PreDefHeader = "As of " & VB.Format(VB.Now, "MM/dd/yyyy")
            End If
            AxViewPro1.FontSize = 10
            AxViewPro1.FontBold = True
            AxViewPro1.FontItalic = False
            AxViewPro1.CalcTextWidth = PreDefHeader
            AxViewPro1.CurrentX = (((AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2)) - AxViewPro1.MarginLeft)
            AxViewPro1.Text = PreDefHeader
            AxViewPro1.CurrentY += 250
        End If
    End Sub
    ''' <summary>
    ''' Writes a right-aligned 8-point footer on each page from 1 to PScroll.Maximum, one overlay
    ''' per page, so PScroll.Maximum must already hold the page count. With a Maximum of 3 the
    ''' footers read Page: 1 of 3 through Page: 3 of 3, each with today's date. The font stays at 8
    ''' point afterwards.
    ''' </summary>
    Public Sub PageNumbering()
        Dim i As Integer
        AxViewPro1.FontSize = 8
        AxViewPro1.FontBold = False
        AxViewPro1.FontItalic = False
        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.oaRight 'right
        For i = 1 To PScroll.Maximum
            AxViewPro1.StartOverlay(i)
            AxViewPro1.Footer = "Page: " & i & " of " & PScroll.Maximum & "||" & VB.Format(VB.Now, "MM/dd/yy")
            AxViewPro1.EndOverlay()
        Next
    End Sub
    ''' <summary>
    ''' Adds one performance's figures into the totals. For each price model it runs one query for
    ''' package seats and one for single seats, then it adds gift card redemptions. Rows match on
    ''' the show name SC_ plus whichType, an underscore and perfID, on SOLD or SOLD_EXCHG, and on a
    ''' timestamp from gStartDate to gEndDate inclusive. Nothing is reset here, so each call adds
    ''' onto earlier ones.
    ''' </summary>
    Public Sub getOnePerfsData(ByVal whichType As String, ByVal perfStr As String, ByVal perfID As Long)
        Dim j As Integer = 1, PricLen As Integer
        Dim cntr As Integer, thisAmount As Decimal
        ' get the data that goes in the columns for each price code, not for TOTALs
        Dim DBC As New DBClass
        Dim datSet As New DataSet
        ' Only the row count of the price model table is used: it sets how many price models,
        ' numbered 1 to PricLen, are queried below. Closing brackets in whichType are doubled so
        ' the table name stays inside its brackets.
        datSet = DBC.getDatasetSubset(1, "SELECT * FROM [PriceModels_" & Replace(whichType, "]", "]]") & "]", "")

        ' Each step is checked through theDBClass.DBErrorString. On an error the method shows a
        ' message and returns, and totals added by earlier steps or performances stay in place.
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the PRICE MODELs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        Else
            ' When the query returns Nothing or no rows, PricLen stays 0 and the price model loop
            ' is skipped, leaving only the gift card step.
            If Not datSet Is Nothing Then
                If datSet.Tables(0).Rows.Count <> 0 Then
                    PricLen = datSet.Tables(0).Rows.Count
                    datSet.Clear()
                    datSet.Dispose()
                    datSet = Nothing
                Else
                    PricLen = 0
                End If
            End If
        End If
        For j = 1 To PricLen
            datSet = New DataSet
            ' Package seats are those whose Seat contains $PKG$. Dates go into Jet # literals
            ' through JetDate, and apostrophes in whichType are doubled.
            datSet = DBC.getDatasetSubset(1, "SELECT [AmountThisSeat], [ServiceCharge], [DiscountAmt], [PriceModel], [PriceCode] FROM [financials] WHERE [FullShowName]='SC_" & Replace(whichType, "'", "''") & "_" & perfID & "' and ([TransactionType]='SOLD' or [TransactionType]='SOLD_EXCHG') and ([Seat] like '%$PKG$%') and [PriceModel]=" & j & " and ([TimeStamp]>= #" & JetDate(gStartDate) & "# and [TimeStamp]<= #" & JetDate(gEndDate) & "#)", "")
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Exit Sub
            Else
                If Not datSet Is Nothing Then
                    If datSet.Tables(0).Rows.Count <> 0 Then
                        For cntr = 0 To (datSet.Tables(0).Rows.Count - 1)
                            thisAmount = CDec(datSet.Tables(0).Rows(cntr)("AmountThisSeat"))
                            ' Inc TOTAL SALES for the project
                            AmountThisSeat(j + 10, 1) += thisAmount
                            ' All package seats of model j go into row j + 10, column 1, whatever
                            ' their PriceCode, so model 2 packages land in row 12.
                            tSales(j + 10, 1) += thisAmount
                            theCounts(j + 10, 1) += 1
                            If datSet.Tables(0).Rows(cntr)("ServiceCharge") Is System.DBNull.Value = False Then
                                ' Val reads only leading numeric text, so a non-numeric service
                                ' charge adds 0. All service charges of the performance share the
                                ' single slot tSCharge(1).
                                tSCharge(1) += Val(datSet.Tables(0).Rows(cntr)("ServiceCharge"))
                            End If
                            If datSet.Tables(0).Rows(cntr)("DiscountAmt") Is System.DBNull.Value = False Then
                                ' DiscountAmt may carry text after a "|", and only the part before
                                ' it is the amount. A zero amount, as in "0|x", makes Continue For
                                ' move to the next row. That row's sales, count and service charge
                                ' were already added above, so only its discount is skipped.
                                If datSet.Tables(0).Rows(cntr)("DiscountAmt").ToString.IndexOf("|") <> -1 Then  ' we found a "|"
                                    If Val(datSet.Tables(0).Rows(cntr)("DiscountAmt").ToString.Substring(0, datSet.Tables(0).Rows(cntr)("DiscountAmt").ToString.IndexOf("|"))) = 0 Then
                                        Continue For
                                    End If
                                Else
                                    If Val(datSet.Tables(0).Rows(cntr)("DiscountAmt")) = 0 Then Continue For
                                End If

                                If datSet.Tables(0).Rows(cntr)("DiscountAmt").ToString.IndexOf("|") <> -1 Then  ' we found a "|"
                                    thisAmount = CDec(datSet.Tables(0).Rows(cntr)("DiscountAmt").ToString.Substring(0, datSet.Tables(0).Rows(cntr)("DiscountAmt").ToString.IndexOf("|")))
                                Else
                                    thisAmount = CDec(datSet.Tables(0).Rows(cntr)("DiscountAmt"))
                                End If
                                ' Package discounts are kept beside the package sales, at j + 10.
                                tDisc(j + 10, 1) += thisAmount
                            End If
                        Next
                        datSet.Clear()
                        datSet.Dispose()
                        datSet = Nothing
                    End If
                End If
            End If
            datSet = New DataSet
            ' The second query takes the non-package seats of model j and also reads PurchCategory
            ' and TransactionType for the seat-category counts.
            datSet = DBC.getDatasetSubset(1, "SELECT [AmountThisSeat], [ServiceCharge], [DiscountAmt], [PurchCategory], [TransactionType], [PriceModel],  [PriceCode] FROM [financials] WHERE [FullShowName]='SC_" & Replace(whichType, "'", "''") & "_" & perfID & "' and ([TransactionType]='SOLD' or [TransactionType]='SOLD_EXCHG') and ([Seat] not like '%$PKG$%') and [PriceModel]=" & j & " and ([TimeStamp]>= #" & JetDate(gStartDate) & "# and [TimeStamp]<= #" & JetDate(gEndDate) & "#)", "")
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Exit Sub
            Else
                If Not datSet Is Nothing Then
                    If datSet.Tables(0).Rows.Count <> 0 Then
                        For cntr = 0 To (datSet.Tables(0).Rows.Count - 1)
                            thisAmount = CDec(datSet.Tables(0).Rows(cntr)("AmountThisSeat"))
                            ' Inc TOTAL SALES for the project
                            AmountThisSeat(j, CInt(datSet.Tables(0).Rows(cntr)("PriceCode"))) += thisAmount
                            ' Single seats go to row j and the row's PriceCode column. PriceCode
                            ' must be a whole number within the arrays' second dimension.
                            tSales(j, CInt(datSet.Tables(0).Rows(cntr)("PriceCode"))) += thisAmount
                            theCounts(j, CInt(datSet.Tables(0).Rows(cntr)("PriceCode"))) += 1
                            If datSet.Tables(0).Rows(cntr)("ServiceCharge") Is System.DBNull.Value = False Then
                                tSCharge(1) += Val(datSet.Tables(0).Rows(cntr)("ServiceCharge"))
                            End If
                            ' Category counts are made only for SOLD rows, so an exchanged sale
                            ' adds to sales but not to tComp, tGold, tHouse or tReserved. Each
                            ' listed PurchCategory code picks one counter, and any other code is
                            ' counted nowhere.
                            If datSet.Tables(0).Rows(cntr)("TransactionType") = "SOLD" Then
                                If datSet.Tables(0).Rows(cntr)("PurchCategory") = -99 Then
                                    tComp(j) += 1
                                ElseIf datSet.Tables(0).Rows(cntr)("PurchCategory") = -96 Then
                                    tGold(j) += 1
                                ElseIf datSet.Tables(0).Rows(cntr)("PurchCategory") = -98 Then
                                    tHouse(j) += 1
                                ElseIf datSet.Tables(0).Rows(cntr)("PurchCategory") = -97 Then
                                    tReserved(j) += 1
                                End If
                            End If

                            If datSet.Tables(0).Rows(cntr)("DiscountAmt") Is System.DBNull.Value = False Then
                                If datSet.Tables(0).Rows(cntr)("DiscountAmt").ToString.IndexOf("|") <> -1 Then  ' we found a "|"
                                    If Val(datSet.Tables(0).Rows(cntr)("DiscountAmt").ToString.Substring(0, datSet.Tables(0).Rows(cntr)("DiscountAmt").ToString.IndexOf("|"))) = 0 Then
                                        Continue For
                                    End If
                                Else
                                    If Val(datSet.Tables(0).Rows(cntr)("DiscountAmt")) = 0 Then Continue For
                                End If

                                If datSet.Tables(0).Rows(cntr)("DiscountAmt").ToString.IndexOf("|") <> -1 Then  ' we found a "|"
                                    thisAmount = CDec(datSet.Tables(0).Rows(cntr)("DiscountAmt").ToString.Substring(0, datSet.Tables(0).Rows(cntr)("DiscountAmt").ToString.IndexOf("|")))
                                Else
                                    thisAmount = CDec(datSet.Tables(0).Rows(cntr)("DiscountAmt"))
                                End If
                                ' The discount is placed by the row's own PriceModel and
                                ' PriceCode. Because the query filters on PriceModel = j, this is
                                ' the same cell that received the sales above.
                                tDisc(CInt(Val(datSet.Tables(0).Rows(cntr)("PriceModel"))), CInt(Val(datSet.Tables(0).Rows(cntr)("PriceCode")))) += thisAmount
                            End If
                        Next
                        datSet.Clear()
                        datSet.Dispose()
                        datSet = Nothing
                    End If
                End If
            End If
        Next
        ' now, do calculations for the Gift Card stuff
        datSet = New DataSet
        ' Gift card redemptions are not split by price model. Each REDEEM_GC row for this
        ' performance in the date range adds to the one GiftCardRedemption total, with Val turning
        ' non-numeric amounts into 0.
        datSet = DBC.getDatasetSubset(0, "SELECT * FROM [GCfinancials] WHERE [FullShowName] = '" & "SC_" & Replace(whichType, "'", "''") & "_" & perfID & "' and [TransactionType]='REDEEM_GC' and ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#)", "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        Else
            If Not datSet Is Nothing Then
                If datSet.Tables(0).Rows.Count <> 0 Then

                    For cntr = 0 To (datSet.Tables(0).Rows.Count - 1)
                        ' With IM_PELRADOR set, cards whose ID contains an "R" in either case are
                        ' left out of the redemption total.
                        If IM_PELRADOR Then
                            If datSet.Tables(0).Rows(cntr)("GiftCardID").ToString.ToUpper.IndexOf("R") = -1 Then
                                GiftCardRedemption += CDec(Val(datSet.Tables(0).Rows(cntr)("AmountThisSeat")))
                            End If
                        Else
                            GiftCardRedemption += CDec(Val(datSet.Tables(0).Rows(cntr)("AmountThisSeat")))
                        End If
                    Next
                    datSet.Clear()
                    datSet.Dispose()
                    datSet = Nothing
                End If
            End If
        End If
        DBC = Nothing
    End Sub
    ''' <summary>
    ''' Adds every performance of the show into the arrays through getOnePerfsData. The caller
    ''' zeroes them first.
    ''' </summary>
    Public Sub getReportData(ByVal whichType As String)
        Dim perfDS As DataSet
        Dim k As Integer
        ' The show's own table, named by whichType, lists its performances. Each row's
        ' Performances and PerfID columns are passed on, with PerfID converted to Long on the
        ' call.
        perfDS = theDBClass.getDatasetSubset(1, "SELECT * FROM [" & whichType & "]", "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the PERFORMANCEs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End If
        If Not perfDS Is Nothing Then
            For k = 0 To perfDS.Tables(0).Rows.Count - 1
                getOnePerfsData(whichType, perfDS.Tables(0).Rows(k).Item("Performances"), perfDS.Tables(0).Rows(k).Item("PerfID"))
            Next k
        End If
    End Sub
    Private Sub ExitButn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ExitButn.Click
        ' Disposes whatever form holds and clears the reference.
        form.Dispose()
        form = Nothing
    End Sub
    Private Sub zoomIN_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles zoomIN.Click
        ' Zoom steps up by 10 and is capped at 100, then the preview is redrawn.
        AxViewPro1.Zoom += 10
        If AxViewPro1.Zoom > 100 Then AxViewPro1.Zoom = 100
        AxViewPro1.Action = VIEWPR32Lib.enumAction.acRefresh
    End Sub
    Private Sub ZoomOUT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ZoomOUT.Click
        ' Zoom steps down by 10 with a floor of 10: 30 goes to 20, 20 to 10, and 10 drops to 0 and
        ' is reset to 10.
        AxViewPro1.Zoom -= 10
        If AxViewPro1.Zoom < 20 Then AxViewPro1.Zoom = 10
        AxViewPro1.Action = VIEWPR32Lib.enumAction.acRefresh
    End Sub
    Private Sub PScroll_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles PScroll.Scroll
    End Sub
    Private Sub PScroll_ValueChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PScroll.ValueChanged
        ' ShowPage takes a Short, so PScroll.Value must be 32767 or less. The label shows the page
        ' and the total from PScroll.Maximum.
        AxViewPro1.ShowPage(CShort(PScroll.Value))
        AxViewPro1.Action = VIEWPR32Lib.enumAction.acRefresh
        PageLbl.Text = "Page " & PScroll.Value & " of " & PScroll.Maximum
    End Sub
    Private Sub PrintButn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PrintButn.Click
        ' The print dialog is requested, then pages 1 to PScroll.Maximum print, the same range
        ' PageNumbering stamps.
        AxViewPro1.PrintDialog = VIEWPR32Lib.enumPrintDialog.pdShow
        AxViewPro1.PrintPages(1, PScroll.Maximum)
    End Sub
    Private Sub Button1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button1.Click
        AxViewPro1.PrintDialog = VIEWPR32Lib.enumPrintDialog.pdShow
        ' Prints only the page on show.
        AxViewPro1.PrintPages(PScroll.Value, PScroll.Value)
    End Sub
End Class
