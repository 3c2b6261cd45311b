Imports System.Data.OleDb
Partial Public Class frmSellPKG
    Inherits System.Windows.Forms.Form

    '7.2.0    IQ-124    DisplayOrder not adhered to in UI any longer
    '7.2.0    IQ-124    Added this region of code in region "Compatibility with THEATERS that did NOT upgrade"

    '###############################################################################################################################################
    ' frmSellPKG: holds methods for sales with starting left offset at 10 pixels instead of 0
    '###############################################################################################################################################

    'beginning left offset of first object on object image

    ' ****************************************************************************
    '   Purpose: assign price code to seat
    '    Inputs: Seat Index and picture control of type sold...etc.
    '   Outputs: N/A
    '   Written: 08/28/08
    '   Revised:
    ' ****************************************************************************
    ' 7.2.0   11/06/15  add support for house seats
    Public Sub AssignPrCode()

        ' The amount due is about to change, so any amount tendered no longer applies.
        LorleLin.AmountTendered = ""

        AddToImage()

        Dim a, b, c As Integer
        Dim q, q1 As String
        Dim z As Decimal
        Dim x() As String

        ' A Tag starting with "Y" marks a chosen seat; "N9" clears the mark once priced.
        For a = 1 To ctlImageCount
            If ctlImage(a).Tag.Substring(0, 1) = "Y" Then
                ctlImage(a).Tag = "N9"
                ImgMagnify.Tag = ctlImage(a).Tag
                seatsSelected = seatsSelected - 1
                SeatsLbl2.Text = "Seats Selected #" & seatsSelected

                q = PRList.Items(PRList.SelectedIndex)

                ' Letter codes have no digit in the second character: "R - Reserved" gives " ",
                ' and Val(" ") is 0, so H, R, C and G land here while "#3 ..." goes to the
                ' numbered branch.
                If Val(q.Substring(1, 1)) = 0 Then
                    ' house is selected
                    If q.Substring(0, 1) = "H" Then
                        PaintSeat(a, HouseImg)
                        q = "H"
                    End If
                    ' reserved is selected
                    If q.Substring(0, 1) = "R" Then
                        PaintSeat(a, RImg)
                        q = "R"
                    End If
                    ' comp is selected
                    If q.Substring(0, 1) = "C" Then
                        PaintSeat(a, CompIMG)
                        q = "C"
                    End If
                    ' grp sold is selected
                    If q.Substring(0, 1) = "G" Then
                        PaintSeat(a, GImg)
                        q = "G"
                    End If
                    ctlImage(a).PriceQuote = q.Substring(0, 1)

                    q1 = q.Substring(0, 1)
                    ' Letter codes add nothing to the amount due; only the letter is kept in the
                    ' sale line.
                    q = "0"
                Else
                    c = CInt(Val(PRList.Items(PRList.SelectedIndex).ToString.Substring(1, 1)))
                    PaintSeat(a, lSoldIMG(c))
                    If Not doingConvert Then
                        ctlImage(a).PriceQuote = c
                    End If

                    q1 = c

                    ' The price is whatever Val reads after the currency symbol, e.g. "#3 $12.5 -
                    ' Adult" gives 12.5, because Val stops at the first non-numeric character.
                    q = Val(PRList.Items(PRList.SelectedIndex).ToString.Substring(PRList.Items(PRList.SelectedIndex).IndexOf(theDBClass.GetCurrencySymbol) + 1))
                End If
                SalesSoFarButn.Visible = True

                ' Does a seat already exist with the same price & pricequote
                For c = 0 To List1.Items.Count - 1
                    x = List1.Items(c).ToString.Split("|")
                    b = x(3)
                    If b = a Then
                        z = Val(x(0))
                        TheAmountDue = TheAmountDue - z
                        TheAmountDue = TheAmountDue + Val(q)
                        List1.Items(c) = (q & "|" & ctlImage(a).PrModel & "|" & q1 & "|" & a)
                        ' Seat indexes start at 1, so -1 marks "found and replaced" without
                        ' clashing with any seat.
                        b = -1
                        Exit For
                    End If
                Next c
                ' With List1 empty the loop never sets b, so the count test is needed for the
                ' first seat.
                If List1.Items.Count = 0 Or b <> -1 Then
                    List1.Items.Add(q & "|" & ctlImage(a).PrModel & "|" & q1 & "|" & a)
                    TheAmountDue = TheAmountDue + Val(q)
                End If

                paymentButn0.Enabled = True
                paymentButn1.Enabled = True
                paymentButn2.Enabled = True
                AmountDueLbl.Text = "Amount Due: " & Format(TheAmountDue, "currency")

                ' A zero total, e.g. all Reserved or Comp, leaves only paymentButn0 usable.
                If TheAmountDue = 0 Then
                    paymentButn1.Enabled = False
                    paymentButn2.Enabled = False
                End If

                ' c was reused by the search loop, so the seat just priced is stored again for the
                ' seatList removal below.
                c = a
                ' Without Shift only the first selected seat is priced per call; with Shift every
                ' selected seat gets the same code.
                If ShiftIsDown = False Then Exit For
            End If
        Next a

        endPaint()

        ' Under Shift every selected seat was priced above, so the whole selection is emptied.
        If ShiftIsDown = True Then  '---------------------------------------------------------------------------------------
            seatList.Items.Clear()
            ShiftLbl.Visible = False

            seatsSelected = 0
            SeatsLbl2.Text = "Seats Selected #" & seatsSelected
        Else
            ' Runs backwards so RemoveAt does not shift entries still to be checked; seatList
            ' lines carry the seat index in the second field.
            For a = seatList.Items.Count - 1 To 0 Step -1
                x = seatList.Items(a).ToString.Split("|")
                b = Val(x(1))
                If c = b Then
                    seatList.Items.RemoveAt(a)
                    Exit For
                End If
            Next a

            c = 0
            ' Moves the magnifier to the next seat still marked "Y", if any.
            For a = 1 To ctlImageCount
                If ctlImage(a).Tag.Substring(0, 1) = "Y" Then
                    ImgMagnify.Left = ctlImage(a).Left - 1
                    ImgMagnify.Top = ctlImage(a).Top - 1
                    c = 1
                    Exit For
                End If
            Next a
        End If  '--------------------------------------------------------------------------------------------------------

        Refresh()
        ' Cleared so the next seat's model comes from GetPricing.
        currentPrModel = 0
        RetAllButn.Enabled = True

    End Sub

    Public Sub GetPricing()

        Dim a, b As Integer
        Dim dsPricing As DataSet
        Dim q As String
        Dim PM As Integer
        Dim CategoryCount(9) As Decimal
        Dim aaannn(9) As String

        Dim x() As String

        x = ShowNamesList.Text.Split("|")

        PRList.Items.Clear()

        If isOTFPKG = False Then
            dsPricing = New DataSet

            dsPricing = theDBClass.getDatasetSubset(1, "SELECT * FROM [PSC_" & x(0).Trim & "] WHERE [Seats]='" & Replace(ctlImage(whichSeat).RC, "'", "''") & "'", "")
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the PKG: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Exit Sub
            End If
            ' When the seat has no row, PM stays 0 and model 0 is queried next.
            If dsPricing IsNot Nothing AndAlso dsPricing.Tables(0).Rows.Count <> 0 Then
                PM = dsPricing.Tables(0).Rows(0)("PriceModel")
                currentPrModel = PM

                dsPricing.Clear()
                dsPricing.Dispose()
                dsPricing = Nothing
            End If

            dsPricing = New DataSet

            dsPricing = theDBClass.getDatasetSubset(1, "SELECT * FROM [PriceModels_" & x(0).Trim & "] WHERE [ModelID]=" & PM, "")
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the SHOW: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Exit Sub
            End If
            If dsPricing IsNot Nothing AndAlso dsPricing.Tables(0).Rows.Count <> 0 Then
                For a = 1 To 9
                    ' IIf evaluates both branches, so Category1 is always read, but category 1 is
                    ' listed even at a zero price; categories 2 to 9 appear only when priced.
                    If IIf(a = 1, 1, dsPricing.Tables(0).Rows(0)("Category" & a)) <> 0 Then
                        ' The category digit sits in the second character, which AssignPrCode
                        ' reads; Space(100) pushes the "|a" tag out of view. Category 3 at 12.5
                        ' named Adult gives "#3 $12.5 - Adult", padding, "|3".
                        q = "#" & a & " " & theDBClass.GetCurrencySymbol & dsPricing.Tables(0).Rows(0)("Category" & a) & " - " & CatNameText(a) & Space(100) & "|" & a
                        PRList.Items.Add(q)
                    End If
                Next a
                dsPricing.Clear()
                dsPricing.Dispose()
                dsPricing = Nothing
            End If
        Else

            For a = 1 To 9
                CategoryCount(a) = 0.0
                aaannn(a) = ""
            Next a

            ' Package prices are summed across all charts of the package, one chart at a time.
            For a = 1 To theChartMAX
                PM = 0
                dsPricing = New DataSet

                dsPricing = theDBClass.getDatasetSubset(1, "SELECT * FROM [" & theCharts(a) & "] WHERE [Seats]='" & Replace(ctlImage(whichSeat).RC, "'", "''") & "'", "")
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the theCHARTS(): " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Exit Sub
                End If
                ' When a chart has no row for this seat, PM stays 0.
                If dsPricing IsNot Nothing AndAlso dsPricing.Tables(0).Rows.Count <> 0 Then
                    PM = dsPricing.Tables(0).Rows(0)("PriceModel")
                    currentPrModel = PM

                    dsPricing.Clear()
                    dsPricing.Dispose()
                    dsPricing = Nothing
                End If

                ' Chart names must hold the show name after the first "_", e.g. "PSC_Show" gives
                ' "Show".
                Dim theChartName() As String = theCharts(a).Split("_"c)
                Dim theShowName As String = theChartName(1)

                dsPricing = New DataSet
                dsPricing = theDBClass.getDatasetSubset(1, "SELECT * FROM [PriceModels_" & theShowName & "] WHERE [ModelID]=" & PM, "")

                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the PriceModels: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Exit Sub
                End If
                If dsPricing IsNot Nothing AndAlso dsPricing.Tables(0).Rows.Count <> 0 Then
                    For b = 1 To 9
                        ' Names come from CatNameText only, so an unnamed category is never
                        ' listed; a named one with 10 on one chart and 15 on another shows 25.
                        If a = 1 And CatNameText(b) <> "" Then aaannn(b) = " - " & CatNameText(b)
                        If dsPricing.Tables(0).Rows(0)("Category" & b) <> 0 Then CategoryCount(b) += dsPricing.Tables(0).Rows(0)("Category" & b)
                    Next b

                    dsPricing.Clear()
                    dsPricing.Dispose()
                    dsPricing = Nothing
                End If

            Next a

            For a = 1 To 9
                If aaannn(a) <> "" Then

                    q = "#" & a & " " & theDBClass.GetCurrencySymbol & CategoryCount(a) & aaannn(a) & Space(100) & "|" & a
                    PRList.Items.Add(q)
                End If
            Next a
        End If

        'do NOT allow HOLDCHANGE if not running project THEATERS license
        If canSellHRC = True Then PRList.Items.Add("R - Reserved" & Space(100) & "|" & -97)
        If PRList.Items.Count > 0 Then PRList.SelectedIndex = 0
        PRList.Focus()

    End Sub


    ' ****************************************************************************
    '   Purpose: check and set HOLD CHANGE if appropriate  RETURNS: 
    '    Inputs: 
    '   Outputs: 
    '   Written: 04/22/10
    '   Revised: 07/23/10
    ' ****************************************************************************
    Public Function CheckSetTemporaryHold(ByVal theObjectIndex As Integer) As Integer
        ' RETURNS -1 
        ' if object is NOT in the current package
        ' RETURNS THEORIGINALCAT if object IS in the current package
        '                               AND is NOT currently HOLD CHANGE in ANY package
        '                               must be sold
        '                               if object IS in the current package
        '                               AND IS currently HOLD CHANGE in this package
        '                               has already been sold this package
        '                               if object IS in the current package
        '                               AND IS currently HOLD CHANGE in ANOTHER package
        '                               HasBeenSoldAnotherPKG ... object CANNOT be sold again

        Dim TheOriginalCat As Integer

        Dim ds As DataSet
        Dim a, b As Integer
        Dim dCmd As New OleDbCommand

        dCmd.Connection = theDBClass.ProjectDBConn
        ' One parameter serves every UPDATE below; OleDb binds "?" by position, so each statement
        ' may hold only that one placeholder.
        dCmd.Parameters.AddWithValue("@KnownAs", ctlImage(theObjectIndex).KnownAs)
        For b = 1 To theChartMAX
            ds = New DataSet
            ds = theDBClass.getDatasetSubset(1, "SELECT [PurchCategory] FROM [" & theCharts(b) & "] WHERE [KnownAs]='" & Replace(ctlImage(theObjectIndex).KnownAs, "'", "''") & "'", "")
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the PURCH_CATEGORY: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                ' On a read error the return is 0, the same value as a refused seat.
                Return TheOriginalCat
            End If
            If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count <> 0 Then
                ' object IS in the current package
                If ds.Tables(0).Rows(0)("PurchCategory") <> "0" Then
                    ' HasBeenSoldAnotherPKG ... object CANNOT be sold again

                    TheOriginalCat = 0
                    ' search for ALL Previous BUT ANOTHER sale THIS CATEGORY in THIS PACKAGE and rectify it
                    For a = 1 To b - 1
                        dCmd.CommandText = "UPDATE [" & theCharts(a) & "] SET [PurchCategory]=0 WHERE [KnownAs]=?"
                        Try
                            ' Update failures are ignored, so a chart may keep its old category.
                            dCmd.ExecuteNonQuery()
                        Catch ex As Exception
                        End Try
                    Next a
                    ds.Clear()
                    ds.Dispose()
                    ds = Nothing
                    Return TheOriginalCat
                End If
                ' -9 marks a temporary hold; clearTemporaryHold later swaps it for the real
                ' category. It is set only if the seat is still free; when another station took it
                ' since the read, no row changes and the seat is refused as above.
                dCmd.CommandText = "UPDATE [" & theCharts(b) & "] SET [PurchCategory]=" & -9 & " WHERE [KnownAs]=? AND [PurchCategory]=0"
                Try
                    If dCmd.ExecuteNonQuery() = 0 Then
                        For a = 1 To b - 1
                            dCmd.CommandText = "UPDATE [" & theCharts(a) & "] SET [PurchCategory]=0 WHERE [KnownAs]=?"
                            dCmd.ExecuteNonQuery()
                        Next a
                        Return TheOriginalCat
                    End If
                Catch ex As Exception
                End Try
                ds.Clear()
                ds.Dispose()
                ds = Nothing
            Else
                ' object is NOT in the current package
                ' BUT object MIGHT belong in ANOTHER package
                ' 
                ' need to check for appropriateness of sale
                ' while loop should continue until an exit returns
                ' EITHER 
                '       A) RETURNS THEORIGINALCAT     --     current price code is NOT HC in ANY PACKAGE
                '       B) RETURNS HasBeenSoldAnotherPKG     --     current price code IS HC in ANOTHER PACKAGE
                '       C) RETURNS -1     --     current price code IS HC in ANOTHER PACKAGE --- within THIS PACAKGE
                '       
                ' RETURNS -1 for COMPLETION of while loop
                ds = theDBClass.getDatasetSubset(1, "SELECT [PurchCategory] FROM [" & theCharts(b) & "] WHERE [KnownAs] like '%" & Replace(ctlImage(theObjectIndex).KnownAs, "'", "''") & "'", "")
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the PURCH_CATEGORY: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Return TheOriginalCat
                End If
                If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 AndAlso ds.Tables(0).Rows(0)("PurchCategory") <> "0" Then
                    For a = 1 To b - 1
                        dCmd.CommandText = "UPDATE [" & theCharts(a) & "] SET [PurchCategory]=0 WHERE [KnownAs]=?"
                        Try
                            dCmd.ExecuteNonQuery()
                        Catch ex As Exception
                        End Try
                    Next a
                    Return TheOriginalCat
                End If
            End If
        Next b
        ' -1 only when every chart was checked without a refusal.
        TheOriginalCat = -1
        Return TheOriginalCat
    End Function


    ' ****************************************************************************
    '   Purpose: clear all PURCH_CATS that are HOLD CHANGE ... prior to completion of this client sale
    '    Inputs: 
    '   Outputs: 
    '   Written: 04/22/10
    '   Revised: 
    ' ****************************************************************************
    Public Sub clearTemporaryHold(ByVal theObjectIndex As Integer, ByVal HisPurchCategory As Integer)
        Dim ds As DataSet
        Dim a As Integer
        Dim dCmd As New OleDbCommand

        dCmd.Connection = theDBClass.ProjectDBConn
        dCmd.Parameters.AddWithValue("@KnownAs", ctlImage(theObjectIndex).KnownAs)
        For a = 1 To theChartMAX
            ds = New DataSet
            ds = theDBClass.getDatasetSubset(1, "SELECT [PurchCategory] FROM [" & theCharts(a) & "] WHERE [KnownAs]='" & Replace(ctlImage(theObjectIndex).KnownAs, "'", "''") & "'", "")
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the PURCH_CATEGORY: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Exit Sub
            End If
            If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count <> 0 Then
                ' Only charts holding the -9 marker are changed; a seat sold in some other way
                ' keeps its category.
                If ds.Tables(0).Rows(0)("PurchCategory") = -9 Then
                    ' Passing 0 as HisPurchCategory releases the hold; PriceNumQuoted is cleared
                    ' either way.
                    dCmd.CommandText = "UPDATE [" & theCharts(a) & "] SET [PriceNumQuoted]='', [PurchCategory]=" & HisPurchCategory & " WHERE [KnownAs]=?"
                    Try
                        dCmd.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End If
                ds.Clear()
                ds.Dispose()
                ds = Nothing
            End If
        Next a
    End Sub

    Private Sub SalesSoFarButn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SalesSoFarButn.Click
        Dim frm As New frmCompleteTheSale

        ' A customer ID of -1 or 0 means no customer was chosen.
        If Not (glbCustomerID = -1) And Not (glbCustomerID = 0) Then
            frm.nLbl.Text = FNameText.Text & " " & LNameText.Text
        Else
            frm.nLbl.Text = "FAST SALE"
        End If

        Dim b As Integer
        Dim seatLine, pkgLine As String
        Dim x(), showParts() As String

        showParts = ShowNamesList.Text.Split("|")
        showParts(0) = showParts(0).Trim

        frm.Text = "Currently Selected Seats List..."
        frm.TheLabel.Text = "These are the seats you have currently 'Price Coded' for this sale..."
        frm.DefLbl.Text = "Package Being Sold: " & UCase(showParts(0))
        frm.SaleLbl0.Text = ""
        frm.SaleLbl1.Text = ""

        ' Seat names line up at column 57; only the first line carries the package name in front.
        For b = 0 To List1.Items.Count - 1
            x = List1.Items(b).ToString.Split("|")
            If b > 0 Then
                seatLine = Space(57)
            Else
                seatLine = ""
            End If
            ' The fourth field of a List1 line is the seat index into ctlImage.
            seatLine &= ctlImage(CInt(x(3))).KnownAs
            If b = 0 Then
                pkgLine = "PACKAGE SALE: " & showParts(0)
                seatLine = pkgLine & Space(57 - Len(pkgLine)) & seatLine
            End If
            frm.List1.Items.Add(seatLine)
        Next b

        frm.ShowDialog()
        frm.Dispose()
    End Sub

#Region "Compatibility with THEATERS that did NOT upgrade"
    '7.2.0   IQ-124  START section moved from designer file
#End Region

End Class
