Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Drawing
Imports System.Math
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

Partial Public Class frmSellPKG
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every path reads whichSeat as the seat under the magnifier and ImgMagnify.Tag as that seat's
    ''' current tag, so both must be set before the click arrives; the shift-select path may
    ''' reassign whichSeat while it orders the rectangle corners.
    ''' </summary>
    Private Sub ImgMagnify_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ImgMagnify.Click
        'SOLLERA 19 - changes for Seat Exchanges
        'SOLLERA 15 - added ADA seats to Seat Selection
        Dim i As Integer
        ' i, j, k, l and m are reused across branches as seat indexes, column counts and found
        ' flags, so their meaning depends on the branch that uses them.
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim m As Integer
        Dim x As Integer
        ' tmpFlag is used only in the shift-select walk, and cancelStatus only when a selected
        ' unsold seat is released.
        Dim tmpFlag As Integer
        Dim cancelStatus As Integer
        Dim tmpSold As String
        Dim tmp As String
        Dim arrSplit() As String
        Dim thisDataSet As DataSet

        'SOLLERA 2 - Added Multiple Select ability

        If ShiftIsDown And Val(SeatsLbl2.Text.Substring(SeatsLbl2.Text.IndexOf("#") + 1)) > 1 Then
            MsgBox("You can not use the 'Multiple Select' feature (i.e. right-click) when more than one seat is already selected!", 64, "Sorry")
            Exit Sub
        End If

        ' Field 1 of ShowNamesList.Text is appended as the last field of every TheBigList entry
        ' built in exchange mode.
        tmp = ShowNamesList.Text
        arrSplit = tmp.Split("|")

        'SOLLERA 19 - changes for Seat Exchanges

        If doingXCHG Then

            ' In exchange mode, only sold seats whose KnownAs contains "$PKG$" respond; other sold
            ' seats are ignored without a message. Unsold seats are the targets.
            If ctlImage(whichSeat).KnownAs.IndexOf("$PKG$") = -1 And ImgMagnify.Tag.substring(1, 1) = "9" Then
                Exit Sub
            End If

            ' In exchange mode a tag with status 9 marks a sold source seat; any other clicked
            ' seat is treated as a possible target.
            If ImgMagnify.Tag.substring(1, 1) = "9" Then                                'Find the first SOLD seat
                ' A sold seat is used only if its PriceQuote parses to at least 1 or is exactly
                ' "R"; for example, a quote of "0" or "H" is ignored without a message.
                If Val(ctlImage(whichSeat).PriceQuote) < 1 And ctlImage(whichSeat).PriceQuote <> "R" Then Exit Sub
                ' Once any target seat has been picked, no more source seats can be added, because
                ' each source adds one target still owed to numberOfTargets.
                If startedTargets Then
                    If numberOfTargets = 0 Then
                        'We ran out of 'target' Exchange seats, please remove some, hit the 'Exchanges' button...
                        MsgBox("Please unselect 'target' exchange seats first...", MsgBoxStyle.Exclamation, "Sorry")
                        Exit Sub
                    Else
                        'We still have targets that we didn't picks, can't exchange... return...
                        MsgBox("Please select only " & numberOfTargets & " 'target' exchange seats now...", MsgBoxStyle.Exclamation, "Sorry")
                        Exit Sub
                    End If
                Else
                    ' The first source seat fixes the customer for the whole exchange. A
                    ' CustomerID above 0 is looked up, -1 is shown as a fast sale, and anything
                    ' else is shown as comp/reserve/house.
                    If TheBigList.Items.Count = 0 Then                                  'Find the UI Information for the seat 
                        If ctlImage(whichSeat).CustomerID > 0 Then
                            thisDataSet = New DataSet
                            thisDataSet = theDBClass.getDatasetSubset(0, "SELECT [LastName], [FirstName], [Subscriber] FROM [theCustomers] WHERE [CustomerID]=" & ctlImage(whichSeat).CustomerID, "")
                            ' getDatasetSubset reports failure through DBErrorString, so that
                            ' string is checked before the dataset is touched.
                            If theDBClass.DBErrorString <> "" Then
                                MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, 64, "Sorry")
                                Exit Sub
                            End If
                            If Not (thisDataSet Is Nothing) Then
                                ' glbCustomerID and the name fields are set only when the row
                                ' exists; with no row they keep their earlier values.
                                If thisDataSet.Tables(0).Rows.Count <> 0 Then
                                    glbCustomerID = ctlImage(whichSeat).CustomerID
                                    LNameText.Text = thisDataSet.Tables(0).Rows(0).Item("LastName")
                                    FNameText.Text = thisDataSet.Tables(0).Rows(0).Item("FirstName")
                                    ' Subscriber is assigned straight to Checked, relying on
                                    ' Option Strict Off to convert the column value to Boolean.
                                    SubscrChk.Checked = thisDataSet.Tables(0).Rows(0).Item("Subscriber")
                                    thisDataSet.Clear()
                                    thisDataSet.Dispose()
                                    thisDataSet = Nothing
                                End If
                            End If
                        ElseIf ctlImage(whichSeat).CustomerID = -1 Then
                            'FastSale
                            glbCustomerID = -1
                            LNameText.Text = "FAST SALE"
                            FNameText.Text = ""
                            SubscrChk.Checked = False
                        Else
                            glbCustomerID = 0
                            'It's a Comp/Reserve or House
                            LNameText.Text = "Comp/Reserve/House"
                            FNameText.Text = ""
                            SubscrChk.Checked = False
                        End If

                        ' Pricing is loaded for the first source seat only; PRList is then emptied
                        ' and RetAllButn disabled while the exchange is being set up.
                        GetPricing()
                        PRList.Items.Clear()

                        RetAllButn.Enabled = False
                    End If

                    CnvertReturnSeatsButn.Enabled = True
                    ' A source seat already tagged Y cannot be toggled off here; undoing source
                    ' seats goes through the 'Cancel Exchange' button.
                    If ImgMagnify.Tag.substring(0, 1) = "N" Then
                        AddToImage()
                        'You may only select a seat that belongs to the same person, the 'soldID'
                        If ctlImage(whichSeat).CustomerID = glbCustomerID Then
                            ' Only seats owned by the customer captured from the first source seat
                            ' (glbCustomerID) are accepted, so one exchange never mixes owners.
                            PaintSeat(whichSeat, SelectedImg)
                            'SOLLERA 34 - Change Pricing Model ID
                            ctlImage(whichSeat).Tag = "Y" & Mid(ctlImage(whichSeat).Tag, 2)
                            ' ImgMagnify.Tag is kept equal to the seat's tag so that a repeat
                            ' click on the same seat takes the already-selected branch.
                            ImgMagnify.Tag = ctlImage(whichSeat).Tag
                            seatsSelected = seatsSelected + 1
                            SeatsLbl2.Text = "Seats Selected #" & seatsSelected
                            'SOLLERA 14 - changed ArrSplit(2) to arrSplit(1)
                            TheBigList.Items.Add(ShowNamesList.Text & "|" & ctlImage(whichSeat).KnownAs & "|0|" & ctlImage(whichSeat).PriceQuote & "|" & whichSeat & "|" & arrSplit(1))
                            ' Each accepted source seat adds one to numberOfTargets, the count of
                            ' target seats still owed; for example, two sources make it 2.
                            numberOfTargets = numberOfTargets + 1

                            ' XCHGSeatsList starts with a placeholder text that the first source
                            ' seat replaces; later sources are appended as KnownAs values joined
                            ' by ", ".
                            If XCHGSeatsList.Text = "Sold Seats to XCHG" Then
                                XCHGSeatsList.Text = ctlImage(whichSeat).KnownAs
                            Else
                                XCHGSeatsList.Text = XCHGSeatsList.Text & ", " & ctlImage(whichSeat).KnownAs
                            End If
                        Else
                            MsgBox("You may only select seats of the same owner...", MsgBoxStyle.Exclamation, "Sorry")
                            Exit Sub
                        End If
                    Else ' We went through the Exchanges loop, don't allow a re-select
                        MsgBox("Please use the 'Cancel Exchange' Button...", MsgBoxStyle.Exclamation, "Thanks!")
                        Exit Sub
                    End If
                End If
                ' Source picks end here, repainting and refreshing without falling into the target
                ' logic.
                endPaint()
                Me.Refresh()
                Exit Sub
            Else    'N6-Applies to selecting TO Exchange seats
                ' Target seats are refused until at least one source seat is in TheBigList.
                If TheBigList.Items.Count = 0 Then
                    MsgBox("Please select the 'SOLD' seats first...", MsgBoxStyle.Information, "Exchanging seats requires a 'SOLD' seat first")
                    Exit Sub
                End If

                ' An unselected target is added only while numberOfTargets is above 0, its price
                ' model matches (isSamePrice), and CheckSetTemporaryHold places a hold on it.
                ' Target entries store the literal 1 in the price position, where source entries
                ' store PriceQuote.
                If ImgMagnify.Tag.substring(0, 1) = "N" Then
                    If numberOfTargets = 0 Then
                        'We ran out of 'target' Exchange seats, please remove some, hit the 'Exchanges' button...
                        MsgBox("You selected enough target exchange seats, please hit the 'Exchange' Button (or cancel the exchange)", MsgBoxStyle.Exclamation, "Sorry")
                        Exit Sub
                    End If

                    If Not isSamePrice(whichSeat) Then
                        'SOLLERA 18 - Enforce same Price Models for Exchanging
                        MsgBox("You can not mix 'Price Models' when Exchanging seats..." & ControlChars.CrLf & ControlChars.CrLf & "(This last selection will be ignored)", 64, "Sorry")
                        Exit Sub
                    End If

                    If Not CheckSetTemporaryHold(whichSeat) Then
                        'SOLLERA 22 - changes for Temporary Hold system, for multi-pickup seats
                        MsgBox("This seat is being held by another user...", 64, "Sorry")
                        Exit Sub
                    End If
                    'SOLLERA 14 - changed ArrSplit(2) to arrSplit(1)
                    TheBigList.Items.Add(ShowNamesList.Text & "|" & ctlImage(whichSeat).KnownAs & "|0|1|" & whichSeat & "|" & arrSplit(1))
                    AddToImage()
                    ' Targets are painted with UAImg rather than SelectedImg, so source and target
                    ' seats look different on the map.
                    PaintSeat(whichSeat, UAImg)
                    'SOLLERA 34 - Change Pricing Model ID
                    ctlImage(whichSeat).Tag = "Y" & ctlImage(whichSeat).Tag.Substring(1)
                    ImgMagnify.Tag = ctlImage(whichSeat).Tag
                    ' startedTargets now blocks further source seats. When the count reaches 0,
                    ' for example after two sources and two targets, the Exchange button becomes
                    ' available.
                    startedTargets = True
                    numberOfTargets = numberOfTargets - 1
                    If numberOfTargets = 0 Then ExchangeButn.Enabled = True

                    endPaint()
                    Me.Refresh()
                    Exit Sub
                Else
                    ' Clicking a selected target walks TheBigList backwards and removes the entry
                    ' whose split field 7 equals whichSeat. It then repaints the seat in its ADA,
                    ' OBS or price-model colour, releases its hold, and owes one more target
                    ' again.
                    For x = TheBigList.Items.Count - 1 To 0 Step -1
                        Dim ttmp As String = TheBigList.Items(x).ToString
                        Dim arreceived() As String = ttmp.Split("|")
                        If Val(arreceived(7)) = whichSeat Then
                            AddToImage()
                            'SOLLERA 34 - Change Pricing Model ID
                            If ctlImage(whichSeat).KnownAs.IndexOf("$ADA$") <> -1 Then
                                PaintSeat(whichSeat, ADAImg)
                            ElseIf ctlImage(whichSeat).KnownAs.IndexOf("$OBS$") <> -1 Then
                                PaintSeat(whichSeat, AOImg)
                            Else
                                PaintSeat(whichSeat, lPrLegendImg(ctlImage(whichSeat).PrModel))
                            End If
                            ' The tag is reset to N0 whatever status digit it carried before
                            ' selection.
                            ctlImage(whichSeat).Tag = "N" & "0"
                            clearTemporaryHold(whichSeat, 0)
                            numberOfTargets = numberOfTargets + 1
                            ' With a target owed again the exchange is incomplete, so the Exchange
                            ' button stays disabled until the count is back to 0.
                            ExchangeButn.Enabled = False
                            TheBigList.Items.RemoveAt(x)
                            endPaint()
                            Me.Refresh()
                            Exit Sub
                        End If
                    Next x
                End If

            End If

            ' Exchange mode never falls through to the sell, convert or cancel logic below.
            Exit Sub
        End If

        'SOLLERA 16-Added Edit Ability
        'SOLLERA 19 - added something for $PKG$ seats
        If Mid(ImgMagnify.Tag, 2, 1) = "9" Then
            ' For any sold seat the customer row is fetched first; the convert, sold-toggle and
            ' cancel branches below read its LastName, FirstName and Subscriber columns.
            thisDataSet = New DataSet
            thisDataSet = theDBClass.getDatasetSubset(0, "SELECT [LastName], [FirstName], [Subscriber] FROM [theCustomers] WHERE [CustomerID]=" & ctlImage(whichSeat).CustomerID, "")
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, 64, "Sorry")
                Exit Sub
            End If

            ' A missing row is accepted only for CustomerID -1 (fast sale) and 0; any other ID
            ' without a row stops the click. This ensures that later reads of Rows(0), done only
            ' for other IDs, find a row.
            If thisDataSet Is Nothing OrElse thisDataSet.Tables(0).Rows.Count = 0 Then
                If ctlImage(whichSeat).CustomerID <> -1 And ctlImage(whichSeat).CustomerID <> 0 Then
                    MsgBox("There is a SERIOUS customer database problem..." & ControlChars.CrLf & ControlChars.CrLf & _
                        "It appears that the customerID: " & ctlImage(whichSeat).CustomerID & " Can not be found!", vbCritical, "This should be resolved Before continuing!")
                    Exit Sub
                End If
            End If

            If doingConvert Then
                ' Converting acts only on sold seats whose PriceQuote is R or H; other sold seats
                ' are ignored in this mode.
                If ctlImage(whichSeat).PriceQuote = "R" Or ctlImage(whichSeat).PriceQuote = "H" Then
                    AddToImage()
                    'SOLLERA 34 - Change Pricing Model ID
                    If ctlImage(whichSeat).Tag.Substring(0, 1) = "N" Then
                        ' going from off to on 
                        'SOLLERA 17 - made sure we don't mix buyers when converting
                        If glbCustomerID <> 0 Then
                            ' Once a customer is set, seats of any other customer are refused, so
                            ' one conversion covers one customer's seats.
                            If glbCustomerID <> ctlImage(whichSeat).CustomerID Then
                                MsgBox("This seat belongs to another customer, you can only convert from one customer at a time!", MsgBoxStyle.Information, "Sorry")
                                Exit Sub
                            End If
                        End If

                        PaintSeat(whichSeat, SelectedImg)
                        ' Converted seats are tagged Y9, which keeps the sold status digit
                        ' together with the selected flag.
                        ctlImage(whichSeat).Tag = "Y9"
                        ImgMagnify.Tag = ctlImage(whichSeat).Tag

                        seatsSelected = seatsSelected + 1
                        SeatsLbl2.Text = "Seats Selected #" & seatsSelected

                        GetPricing()

                        ' A positive CustomerID has a row, ensured by the earlier check; for 0 or
                        ' -1 the name fields are blanked.
                        If ctlImage(whichSeat).CustomerID > 0 Then
                            LNameText.Text = thisDataSet.Tables(0).Rows(0).Item("LastName")
                            FNameText.Text = thisDataSet.Tables(0).Rows(0).Item("FirstName")
                            SubscrChk.Checked = thisDataSet.Tables(0).Rows(0).Item("Subscriber")
                        Else
                            LNameText.Text = ""
                            FNameText.Text = ""
                            SubscrChk.Checked = False
                        End If
                        ' glbCustomerID is taken from the seat so the next click can be checked
                        ' against it.
                        glbCustomerID = ctlImage(whichSeat).CustomerID

                        If Not (thisDataSet Is Nothing) Then
                            thisDataSet.Clear()
                            thisDataSet.Dispose() 'dispose
                            thisDataSet = Nothing
                        End If

                    Else
                        ' going from on to off

                        k = 0
                        ' To deselect, List1 is searched for an entry whose field 3 is this seat,
                        ' and that entry's field 2 picks the sold image from lSoldIMG. With no
                        ' match k stays 0, and the seat falls back to the R or house image
                        ' according to PriceQuote.
                        For x = 0 To List1.Items.Count - 1
                            Dim ttmp As String = List1.Items(x).ToString
                            Dim arreceived() As String = ttmp.Split("|")

                            ' Field 3 is a string compared with the integer whichSeat, a mixed
                            ' comparison that Option Strict Off converts.
                            If arreceived(3) = whichSeat Then
                                'SOLLERA 34 - Change Pricing Model ID
                                PaintSeat(whichSeat, lSoldIMG(Val(arreceived(2))))
                                k = 1
                            End If
                        Next x

                        If k = 0 Then
                            If ctlImage(whichSeat).PriceQuote = "R" Then
                                PaintSeat(whichSeat, RImg)
                            Else
                                PaintSeat(whichSeat, HouseImg)
                            End If
                        End If

                        ' Deselecting clears PrList and the customer fields and resets
                        ' glbCustomerID to 0, whatever other seats are still tagged Y9.
                        ctlImage(whichSeat).Tag = "N9"
                        ImgMagnify.Tag = ctlImage(whichSeat).Tag
                        seatsSelected = seatsSelected - 1
                        SeatsLbl2.Text = "Seats Selected #" & seatsSelected

                        'kill the pricing
                        PrList.Items.Clear()

                        LNameText.Text = ""
                        FNameText.Text = ""
                        SubscrChk.Checked = False
                        glbCustomerID = 0
                    End If
                    endPaint()
                    Me.Refresh()
                End If
            Else
                ' Outside cancel mode, a sold seat listed in List1 (field 3 equals the seat)
                ' toggles between Y9 and N9, and the handler returns straight away.
                If Not doingCancel Then
                    'We are neither converting nor cancelling, clicking a sold seat puts 
                    'the seat in a mode to sell
                    For x = 0 To List1.Items.Count - 1
                        Dim ttmp As String = List1.Items(x).ToString
                        Dim arreceived() As String = ttmp.Split("|")

                        If arreceived(3) = whichSeat Then
                            AddToImage()
                            If ctlImage(whichSeat).Tag = "Y9" Then
                                ' The deselected image is RImg for an R quote and otherwise
                                ' lSoldIMG indexed by the numeric PriceQuote; for example, a quote
                                ' of "2" picks lSoldIMG(2).
                                If ctlImage(whichSeat).PriceQuote = "R" Then
                                    PaintSeat(whichSeat, RImg)
                                Else
                                    PaintSeat(whichSeat, lSoldIMG(CInt(Val(ctlImage(whichSeat).PriceQuote))))
                                End If
                                ctlImage(whichSeat).Tag = "N9"
                                seatsSelected = seatsSelected - 1
                                SeatsLbl2.Text = "Seats Selected #" & seatsSelected
                            Else
                                PaintSeat(whichSeat, SelectedImg)
                                ctlImage(whichSeat).Tag = "Y9"
                                seatsSelected = seatsSelected + 1
                                SeatsLbl2.Text = "Seats Selected #" & seatsSelected
                                ' Selecting loads pricing and moves focus to PrList.
                                GetPricing()
                                PrList.Focus()
                            End If
                            ImgMagnify.Tag = ctlImage(whichSeat).Tag
                            endPaint()
                            Me.Refresh()
                            Exit Sub
                        End If
                    Next x
                End If

                ' A sold seat not in List1 is only displayed: its customer becomes glbCustomerID
                ' and the name fields are filled, with no change to the selection.
                If Not doingCancel Then
                    glbCustomerID = ctlImage(whichSeat).CustomerID
                    ' -1 is shown as a fast sale; 0 leaves the name fields as they were.
                    If ctlImage(whichSeat).CustomerID = -1 Then
                        LNameText.Text = "(Fast Sale)"
                        FNameText.Text = ""
                        SubscrChk.Checked = False
                    ElseIf glbCustomerID <> 0 Then
                        LNameText.Text = thisDataSet.Tables(0).Rows(0).Item("LastName")
                        FNameText.Text = thisDataSet.Tables(0).Rows(0).Item("FirstName")
                        SubscrChk.Checked = thisDataSet.Tables(0).Rows(0).Item("Subscriber")
                    End If

                    If Not (thisDataSet Is Nothing) Then
                        thisDataSet.Clear()
                        thisDataSet.Dispose()
                        thisDataSet = Nothing
                    End If
                Else
                    'We are cancelling a sale, only from one customer at a time
                    If glbCustomerID = 0 Then
                        ' With no customer chosen yet, only a seat whose KnownAs contains $PKG$
                        ' can start a cancellation, and that seat's customer then locks the
                        ' selection.
                        If InStr(ctlImage(whichSeat).KnownAs, "$PKG$") = 0 Then
                            Exit Sub
                        End If
                        glbCustomerID = ctlImage(whichSeat).CustomerID
                        If ctlImage(whichSeat).CustomerID = -1 Then
                            LNameText.Text = "(Fast Sale)"
                            FNameText.Text = ""
                            SubscrChk.Checked = False
                        ElseIf ctlImage(whichSeat).CustomerID <> 0 Then
                            LNameText.Text = thisDataSet.Tables(0).Rows(0).Item("LastName")
                            FNameText.Text = thisDataSet.Tables(0).Rows(0).Item("FirstName")
                            SubscrChk.Checked = thisDataSet.Tables(0).Rows(0).Item("Subscriber")
                        End If
                    ElseIf glbCustomerID <> ctlImage(whichSeat).CustomerID Then
                        ' A seat of a different customer is refused, and the dataset is released
                        ' before leaving.
                        MsgBox("You can only cancel a sale from one customer at a time!", MsgBoxStyle.Information, "Sorry")
                        If Not (thisDataSet Is Nothing) Then
                            thisDataSet.Clear()
                            thisDataSet.Dispose()
                            thisDataSet = Nothing
                        End If
                        Exit Sub
                    End If

                    AddToImage()
                    ' An unselected seat is marked Y with the rest of its tag kept, and is
                    ' recorded in seatList as SelectedSeatLbl.Text, a pipe, and the seat index.
                    If ImgMagnify.Tag.substring(0, 1) = "N" Then
                        PaintSeat(whichSeat, SelectedImg)
                        ctlImage(whichSeat).Tag = "Y" & Mid(ctlImage(whichSeat).Tag, 2)
                        ImgMagnify.Tag = ctlImage(whichSeat).Tag
                        seatsSelected = seatsSelected + 1
                        SeatsLbl2.Text = "Seats Selected #" & seatsSelected
                        seatList.Items.Add(SelectedSeatLbl.Text & "|" & whichSeat)
                        glbCustomerID = ctlImage(whichSeat).CustomerID
                    Else
                        ' Deselecting searches seatList backwards for the seat index in field 1,
                        ' restores the R or lSoldIMG image as above, and removes only the first
                        ' match found.
                        For x = seatList.Items.Count - 1 To 0 Step -1
                            Dim tmpS As String = seatList.Items(x).ToString
                            Dim arrData() As String = tmpS.Split("|")

                            If whichSeat = arrData(1) Then
                                If ctlImage(whichSeat).PriceQuote = "R" Then
                                    PaintSeat(whichSeat, RImg)
                                Else
                                    PaintSeat(whichSeat, lSoldIMG(CInt(Val(ctlImage(whichSeat).PriceQuote))))
                                End If
                                ' Only the first tag character changes, so the status digit
                                ' survives deselection.
                                ctlImage(whichSeat).Tag = "N" & ctlImage(whichSeat).Tag.Substring(1)
                                ImgMagnify.Tag = ctlImage(whichSeat).Tag
                                seatList.Items.RemoveAt(x)
                                seatsSelected = seatsSelected - 1
                                SeatsLbl2.Text = "Seats Selected #" & seatsSelected
                                Exit For
                            End If
                        Next x

                        ' When the last seat leaves seatList the locked customer is cleared, so
                        ' the next click may start a cancellation for another customer.
                        If seatList.Items.Count = 0 Then
                            LNameText.Text = ""
                            FNameText.Text = ""
                            SubscrChk.Checked = False
                            glbCustomerID = 0
                        End If
                    End If
                    endPaint()
                    If Not (thisDataSet Is Nothing) Then
                        thisDataSet.Clear()
                        thisDataSet.Dispose()
                        thisDataSet = Nothing
                    End If
                    Me.Refresh()
                End If
            End If

        Else
            ' Unsold seats cannot be picked while cancelling or converting.
            If doingCancel Or doingConvert Then
                Exit Sub
            End If
            ' Picking an unsold seat clears any customer shown by an earlier sold-seat click.
            LNameText.Text = ""
            FNameText.Text = ""
            SubscrChk.Checked = False
            glbCustomerID = 0

            'SOLLERA 33 - Can't select Comp or RETURNED Seats
            If Mid(ImgMagnify.Tag, 2, 1) = "4" Then
                Exit Sub
            End If

            ' A shift-click selects a rectangle between this seat and an already selected anchor
            ' seat l, with m set to 1 once an anchor is found.
            If ShiftIsDown Then

                ' The anchor is looked for first rightwards and then leftwards by index while Top
                ' matches this seat's row, and finally across all seats from 1 to ctlImageCount.
                k = whichSeat
                m = 0
                Do While ctlImage(k).Top = ctlImage(whichSeat).Top
                    k = k + 1
                    If ctlImage(k).Tag.Substring(0, 1) = "Y" Then
                        l = k
                        m = 1
                        Exit Do
                    End If
                Loop

                If m <> 1 Then
                    k = whichSeat
                    m = 0
                    Do While ctlImage(k).Top = ctlImage(whichSeat).Top
                        k = k - 1
                        If ctlImage(k).Tag.Substring(0, 1) = "Y" Then
                            m = 1
                            l = k
                            Exit Do
                        End If
                    Loop
                End If

                If m <> 1 Then
                    For j = 1 To ctlImageCount
                        'SOLLERA 5 - Changed this to look in ctlImages
                        If ctlImage(j).Tag.Substring(0, 1) = "Y" Then
                            If j <> whichSeat Then
                                l = j
                                Exit For
                            End If
                        End If
                    Next j
                    ' With no other selected seat anywhere, the For loop ends with j =
                    ' ctlImageCount + 1, and the click is handled as a plain single selection at
                    ' CheckForCancel.
                    If j = ctlImageCount + 1 Then GoTo CheckForCancel
                End If

                'at this point, l is the seat search stops... this is complicated....
                If l < whichSeat Then
                    ' The corners are now ordered so that l becomes the top-left and whichSeat the
                    ' bottom-right seat. A lower index means an earlier row, or an earlier seat in
                    ' the same row.
                    If ctlImage(whichSeat).Left >= ctlImage(l).Left Then
                        'the starting point is on a lower row so we start in the correct row
                    Else
                        'we start in the same row, but an earlier seat so we start on an
                        'earlier row
                        i = l
                        ' The anchor lies to the right here. The code walks back from l to the
                        ' seat in l's row at whichSeat's Left, and forward from whichSeat to the
                        ' seat at l's Left, with index 0 and ctlImageCount bounding the walks.
                        Do While ctlImage(i).Left <> ctlImage(whichSeat).Left
                            i = i - 1
                            If i = 0 Then Exit Do
                        Loop

                        j = whichSeat
                        Do While ctlImage(j).Left <> ctlImage(l).Left
                            j = j + 1
                            If j = ctlImageCount Then Exit Do
                        Loop

                        whichSeat = j
                        l = i
                    End If
                Else
                    ' When the anchor has the higher index and whichSeat lies further right, the
                    ' same column search is done from the other side; otherwise the two seats are
                    ' simply swapped.
                    If ctlImage(whichSeat).Left > ctlImage(l).Left Then
                        'We start in the same row, but a later seat so we start on an
                        'earlier row
                        i = whichSeat
                        Do While ctlImage(i).Left <> ctlImage(l).Left
                            i = i - 1
                            If i = 0 Then Exit Do
                        Loop

                        j = l
                        Do While ctlImage(j).Left <> ctlImage(whichSeat).Left
                            j = j + 1
                            If j = ctlImageCount Then Exit Do
                        Loop

                        whichSeat = j
                        l = i
                    Else
                        'the starting point is on a higher row so we start in the
                        'correct row, swap the seats
                        i = whichSeat
                        whichSeat = l
                        l = i
                    End If
                End If

                ' Seats are 12 units apart horizontally, so m is the number of column steps across
                ' the rectangle; for example, Left 100 to Left 148 gives m = 4, which is five
                ' seats per row.
                m = (ctlImage(whichSeat).Left - ctlImage(l).Left) / 12

                ' The magnifier moves onto the top-left corner seat, offset by 1 unit up and left.
                ImgMagnify.Left = ctlImage(l).Left - 1
                ImgMagnify.Top = ctlImage(l).Top - 1
                ShiftLbl.Visible = True
                'SOLLERA 26 - Do something fancier with the Same Price check
                Dim tmpWasDifferent As Integer = 0
                Dim messedFlag As Integer = 0
                ' i walks seat indexes from the top-left corner, k marks the first seat of the
                ' current rectangle row, and j counts column steps from k.
                i = l
                j = 0
                k = i
                AddToImage()
                Do While i <= whichSeat
                    ' Only seats with status digit 0, 3 or 8 are taken; other seats inside the
                    ' rectangle are skipped but still count as columns.
                    If ctlImage(i).Tag.Substring(1, 1) = "0" Or ctlImage(i).Tag.Substring(1, 1) = "3" Or ctlImage(i).Tag.Substring(1, 1) = "8" Then
                        'check to make sure that only 1 price model box is selected at a time

                        tmpFlag = 1
                        ' When a price model is already set (currentPrModel non-zero), matching
                        ' seats get tmpFlag 2, which skips a fresh GetPricing, and a mismatch
                        ' excludes the seat. With no model set tmpFlag stays 1 and GetPricing
                        ' runs.
                        If currentPrModel Then
                            'SOLLERA 18 - Using separate Don't Check flag when seat EXCHANGING
                            If isSamePrice(i) Then
                                tmpFlag = 2
                            Else
                                If tmpWasDifferent = 0 Then
                                    MsgBox("You can not mix 'Price Models' when multiply-selecting..." & ControlChars.CrLf & ControlChars.CrLf & "(This last selection will be ignored)", 64, "Sorry")
                                    tmpWasDifferent = 1
                                End If
                                tmpFlag = 0
                            End If
                        End If

                        If tmpFlag Then
                            ' The seat from the last single click already holds its temporary
                            ' hold, so it is not checked again. After the first failed hold,
                            ' messedFlag stops holds and painting for every remaining seat in the
                            ' rectangle.
                            If i <> lastSelected Then
                                'SOLLERA 22 - changes for Temporary Hold system, for multi-pickup seats
                                If messedFlag = 0 AndAlso Not CheckSetTemporaryHold(i) Then
                                    If messedFlag = 0 And i <> lastSelected Then
                                        'SOLLERA 27 - only give the long message once.. 
                                        MsgBox("At least one seat is being held by another user...", 64, "Sorry")
                                        messedFlag = 1
                                    End If
                                End If
                            End If

                            If messedFlag <> 1 Then
                                'SOLLERA 22.a - Once we know a seat should be taken, paint it
                                'SOLLERA 34 - Change Pricing Model ID
                                PaintSeat(i, SelectedImg)
                                'SOLLERA 34 - Change Pricing Model ID
                                ctlImage(i).Tag = "Y" & ctlImage(i).Tag.Substring(1, 1)

                                ' The For loop leaves x equal to seatList.Items.Count only when no
                                ' entry's field 1 matches, so a seat that is already listed is not
                                ' counted twice.
                                For x = 0 To seatList.Items.Count - 1
                                    Dim tmpS As String = seatList.Items(x).ToString
                                    Dim arrData() As String = tmpS.Split("|")
                                    If arrData(1) = i Then Exit For
                                Next
                                If x = seatList.Items.Count Then
                                    seatList.Items.Add(SelectedSeatLbl.Text & "|" & i)
                                    seatsSelected = seatsSelected + 1
                                    SeatsLbl2.Text = "Seats Selected #" & seatsSelected
                                End If

                                If tmpFlag <> 2 Then GetPricing()
                                RetAllButn.Enabled = True
                            End If
                        End If
                    End If

                    ' After each seat, j becomes its column offset from the row start. When j
                    ' reaches m the row is done: the walk ends if it has just passed whichSeat,
                    ' and otherwise it skips the rest of the row (same Top as k) and moves on to
                    ' the seat at l's Left, which starts the next row.
                    j = (ctlImage(i).Left - ctlImage(k).Left) / 12
                    i = i + 1

                    If j >= m Then
                        If i = whichSeat + 1 Then Exit Do
                        Do While ctlImage(i).Top = ctlImage(k).Top
                            i = i + 1
                            If i = ctlImageCount Then Exit Do
                        Loop

                        ' ctlImageCount bounds both skips, so the walk ends at the last seat.
                        If i = ctlImageCount Then Exit Do
                        Do While ctlImage(i).Left <> ctlImage(l).Left
                            i = i + 1
                            If i = ctlImageCount Then Exit Do
                        Loop

                        k = i
                        j = 0
                    End If
                Loop

                endPaint()
                Me.Refresh()
                PrList.Focus()
                Exit Sub
            End If

CheckForCancel:
            ' On a single click on an unselected seat, j is 1 to select with fresh pricing, 2 to
            ' select under the current price model without repricing, and 0 to refuse a different
            ' price model.
            If ImgMagnify.Tag.substring(0, 1) = "N" Then

                'SOLLERA 24- flip seat color when selected
                AddToImage()
                j = 1
                If currentPrModel Then
                    'SOLLERA 18 - Using separate Don't Check flag when seat EXCHANGING
                    If isSamePrice(whichSeat) Then
                        j = 2
                        ShiftLbl.Visible = True
                    Else
                        MsgBox("You can not mix 'Price Models' when multiply selecting..." & ControlChars.CrLf & ControlChars.CrLf & "(This last selection will be ignored)", 64, "Sorry")
                        j = 0
                    End If
                End If

                If j Then
                    ' The temporary hold must succeed before the seat is painted; a seat held by
                    ' another user is left unselected.
                    If Not CheckSetTemporaryHold(whichSeat) Then
                        'SOLLERA 22.b - for the 2-click method, need to check it here and in double-click
                        MsgBox("This seat is being held by another user...", 64, "Sorry")
                        'SOLLERA 27 - Don't allow selection of seats held by others.
                    Else
                        'SOLLERA 22.b - for the 2-click method, once we know, paint it
                        'SOLLERA 34 - Change Pricing Model ID
                        PaintSeat(whichSeat, SelectedImg)
                        ctlImage(whichSeat).Tag = "Y" & ctlImage(whichSeat).Tag.Substring(1, 1)
                        seatList.Items.Add(SelectedSeatLbl.Text & "|" & whichSeat)
                        seatsSelected = seatsSelected + 1
                        SeatsLbl2.Text = "Seats Selected #" & seatsSelected
                        RetAllButn.Enabled = True
                        If j <> 2 Then GetPricing()
                        ' lastSelected lets a later shift-click skip the hold check for this seat,
                        ' since its hold was placed just now.
                        lastSelected = whichSeat
                        ImgMagnify.Tag = ctlImage(whichSeat).Tag
                        PrList.Focus()
                        If seatList.Items.Count > 1 Then ShiftLbl.Visible = True
                    End If
                End If
            Else    'IT's selected, so we are releasing the seat
                'SOLLERA 34 - Change Pricing Model ID
                tmpSold = ctlImage(whichSeat).Tag.Substring(1, 1)

                ' Releasing a seat restores its image by status digit and passes
                ' clearTemporaryHold a status code: 5 gives CompIMG and -99, 6 gives HouseImg and
                ' -98, and 7 gives RImg and -97. Any other digit gives the ADA, OBS or price-model
                ' image and 0.
                If tmpSold = CStr(5) Then
                    PaintSeat(whichSeat, CompIMG)
                    cancelStatus = -99
                ElseIf tmpSold = CStr(6) Then
                    PaintSeat(whichSeat, HouseImg)
                    cancelStatus = -98
                ElseIf tmpSold = CStr(7) Then
                    PaintSeat(whichSeat, RImg)
                    cancelStatus = -97
                    'SOLLERA 25 - Flip seat color when ADA seat is selected
                Else
                    If ctlImage(whichSeat).KnownAs.IndexOf("$ADA$") <> -1 Then
                        PaintSeat(whichSeat, ADAImg)
                    ElseIf ctlImage(whichSeat).KnownAs.IndexOf("$OBS$") <> -1 Then
                        PaintSeat(whichSeat, AOImg)
                    Else
                        PaintSeat(whichSeat, lPrLegendImg(ctlImage(whichSeat).PrModel))
                    End If
                    cancelStatus = 0
                End If

                seatsSelected = seatsSelected - 1
                'SOLLERA 27 - Update the display of seats selected
                SeatsLbl2.Text = "Seats Selected #" & seatsSelected

                'SOLLERA 34 - Change Pricing Model ID
                ctlImage(whichSeat).Tag = "N" & ctlImage(whichSeat).Tag.Substring(1, 1)
                ImgMagnify.Tag = ctlImage(whichSeat).Tag

                'SOLLERA 22 - changes for Temporary Hold system, for multi-pickup seats
                Call clearTemporaryHold(whichSeat, cancelStatus)

                ' All seatList entries for this seat are removed, walking backwards so that
                ' RemoveAt does not shift entries still to be checked.
                For x = seatList.Items.Count - 1 To 0 Step -1
                    Dim tmpS As String = seatList.Items(x).ToString
                    Dim arrData() As String = tmpS.Split("|")

                    If arrData(1) = whichSeat Then
                        seatList.Items.RemoveAt(x)
                    End If
                Next
                ' ShiftLbl is shown only while two or more seats are listed.
                If seatList.Items.Count < 2 Then
                    ShiftLbl.Visible = False
                End If

                ' With nothing selected the price-model lock is cleared, so the next seat may use
                ' any model, and RetAllButn stays on only if List1 still has entries.
                If seatList.Items.Count = 0 Then
                    currentPrModel = 0
                    'SOLLERA 22 - changes for Temporary Hold system, for multi-pickup seats
                    If List1.Items.Count = 0 Then
                        RetAllButn.Enabled = False
                    Else
                        RetAllButn.Enabled = True
                    End If
                    PrList.Items.Clear()
                End If
            End If
            'SOLLERA 13-protection against eventual future crash
            ImgMagnify.Tag = ctlImage(whichSeat).Tag
            ' The customer fields are cleared after every unsold-seat single click.
            LNameText.Text = ""
            FNameText.Text = ""
            SubscrChk.Checked = False
            endPaint()
            Me.Refresh()
        End If
    End Sub

End Class
