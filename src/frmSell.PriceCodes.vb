Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Public Class frmSell
    Inherits System.Windows.Forms.Form

    Private Sub PRList_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PRList.KeyPress
        If doingCancel Or doingXCHG Then Exit Sub

        ' Enter is swallowed so it does not act on the form, and nothing can be assigned from an
        ' empty list.
        If PRList.Items.Count = 0 Or e.KeyChar = Chr(13) Then
            e.Handled = True
            Exit Sub
        End If

        'IF THE SHIFT KEY IS ALSO DOWN THEN CONTINUE
        Dim pQ As Integer

        If ShiftIsDown Then
            For pQ = 1 To 9
                ' shiftKeys maps each digit 1 to 9 to the character that digit's key produces with
                ' Shift held. The array must have entries at indexes 1 to 9.
                If e.KeyChar = Chr(shiftKeys(pQ)) Then
                    'SET THE CURRENT SELECTION TO AFFECT THIS PRICE CODE
                    Dim i As Integer
                    For i = 0 To PRList.Items.Count - 1
                        ' The second character of a price code entry is its digit. Mid is 1-based,
                        ' so this reads the same character as Substring(1, 1).
                        If Val(Mid(CStr(PRList.Items.Item(i)), 2, 1)) = pQ Then
                            PRList.SelectedIndex = i
                            Exit For
                        End If
                    Next i

                    ' When the loop ends without Exit For, i equals Items.Count, which
                    ' SelectedIndex can never be. So equality here means a matching entry was
                    ' found and selected.
                    If PRList.SelectedIndex = i Then        'MEANING THAT THE ABOVE LOOP FOUND AN APPROPRIATE ENTRY IN THE PR LIST
                        AssignPrCode()
                        e.Handled = True
                        PRList.Focus()
                        Exit Sub
                    End If
                End If
            Next pQ
        End If

        'IF THE SHIFT IS NOT DOWN NOR A COMPLIMENTARY/HOUSE
        If e.KeyChar >= "1" And e.KeyChar <= "9" Then
            For pQ = 0 To PRList.Items.Count - 1
                If PRList.Items.Item(pQ).ToString.Substring(1, 1) = Char.ToUpper(e.KeyChar) Then
                    'SET THE CURRENT SELECTION TO AFFECT THIS PRICE CODE
                    PRList.SelectedIndex = pQ

                    Exit For
                End If
            Next pQ

            ' After a full loop pQ equals Items.Count, which is never a valid SelectedIndex. So
            ' equality means a match was found.
            If PRList.SelectedIndex = pQ Then        'MEANING THAT THE ABOVE LOOP FOUND AN APPROPRIATE ENTRY IN THE PR LIST
                AssignPrCode()
                e.Handled = True
                PRList.Focus()
                Exit Sub
            End If
        End If

        'IF A COMPLIMENTARY OR HOUSE
        If Char.ToUpper(e.KeyChar) = "C" Or Char.ToUpper(e.KeyChar) = "H" Or Char.ToUpper(e.KeyChar) = "R" Or Char.ToUpper(e.KeyChar) = "G" Then
            ' Letter codes are matched on the first character of the entry.
            For pQ = 0 To PRList.Items.Count - 1
                If PRList.Items.Item(pQ).ToString.Substring(0, 1) = Char.ToUpper(e.KeyChar) Then
                    'SET THE CURRENT SELECTION TO AFFECT THIS PRICE CODE
                    PRList.SelectedIndex = pQ

                    Exit For
                End If
            Next pQ

            If PRList.SelectedIndex = pQ Then        'MEANING THAT THE ABOVE LOOP FOUND AN APPROPRIATE ENTRY IN THE PR LIST
                AssignPrCode()
                e.Handled = True
                PRList.Focus()
                Exit Sub
            End If
        End If

        e.Handled = True
        PRList.Focus()

        ' Shift is cleared only when the key matched no price code.
        ShiftIsDown = False
    End Sub

    Public Sub AssignPrCode()
        NowClearButn.Visible = False

        AmtDueFrame.Enabled = True
        ExchangeButn.Enabled = False

        ' The magnifier is held in place while seats are being priced. It is released below once
        ' no selected seat remains.
        ignoreMouseMove = True

        'THERE IS NO LONGER ANY AMOUNT TENDERED
        AmountTendered = ""

        AddToImage()

        Dim myModel As String
        Dim matchedSeat As Integer
        Dim SoldIMGI As Integer
        Dim knownAsList As String
        Dim bucketKey As String
        Dim amtPd As Decimal
        Dim myArray1() As String
        Dim myArray2() As String
        Dim myArray3() As String

        Dim cIMG As Integer    'USE AS A VARIABLE TO LIMIT LOOP BUT ALLOW MORE OF 'EM

        'IF THE SHIFT KEY IS DOWN THEN CYCLE THROUGH ALL SELECTED SEATS AND ASSIGN THE PR (VALUE)
        'TO ALL SELECTED SEATS AND BLANK OUT THE 'TAG' SO WE CANNOT DO ANOTHER 'SOLDING' OF SAME SEAT
        For cIMG = 1 To ctlImageCount
            If InThisQuad(thisQuad, cIMG) Then
                ' Tag must be non-empty, or Substring throws. "Y" marks a selected seat. "N9"
                ' marks it as priced, so it cannot be priced again.
                If ctlImage(cIMG).Tag.Substring(0, 1) = "Y" Then        'ONLY CONSIDER 'YELLOW', ie. CURRENTLY SELECTED SEATS

                    'WE'VE JUST SOLD A SEAT ... SO ONE LESS OF THEM
                    ctlImage(cIMG).Tag = "N9"
                    ImgMagnify.Tag = ctlImage(cIMG).Tag

                    seatsSelected = seatsSelected - 1
                    SeatsLbl2.Text = "Seats Selected #" & CStr(seatsSelected)

                    ' A price code must be selected in PRList, or SelectedIndex is -1 and this
                    ' throws.
                    myModel = PRList.Items.Item(PRList.SelectedIndex)

                    'MUST ALSO UPDATE SALES SO FAR LIST 'AND' redraw the price code icon
                    If Val(myModel.Substring(1, 1)) = 0 Then     'For COMPLIMENTARY/HOUSE/RESERVED..
                        'REDRAW THE PRICE CODE
                        If myModel.Substring(0, 1) = "H" Then
                            PaintSeat(cIMG, HouseImg)
                        End If

                        If myModel.Substring(0, 1) = "R" Then
                            PaintSeat(cIMG, RImg)
                        End If

                        If myModel.Substring(0, 1) = "C" Then
                            PaintSeat(cIMG, CompIMG)
                        End If

                        If myModel.Substring(0, 1) = "G" Then
                            PaintSeat(cIMG, GImg)
                        End If

                        myModel = myModel.Substring(0, 1)
                        If Not doingConvert Then
                            ctlImage(cIMG).PriceQuote = myModel
                            bucketKey = myModel
                        Else
                            bucketKey = myModel
                        End If

                        myModel = "0"     'ZERO COSTS AND THEREFORE DOESN'T CHANGE AmountDue
                    Else        'For PAID tickets
                        ' The digit 1 to 9 indexes lSoldIMG, so that array needs an image for
                        ' every digit used.
                        SoldIMGI = CType(Val(PRList.Items.Item(PRList.SelectedIndex).ToString.Substring(1, 1)), Integer)

                        PaintSeat(cIMG, lSoldIMG(SoldIMGI))

                        If Not doingConvert Then
                            ctlImage(cIMG).PriceQuote = CStr(SoldIMGI)
                            bucketKey = CStr(SoldIMGI)
                        Else
                            bucketKey = CStr(SoldIMGI)
                        End If

                        ' The price is read from position 5 onward. Val stops at the first
                        ' character that is not numeric.
                        myModel = CStr(Val(PRList.Items.Item(PRList.SelectedIndex).ToString.Substring(5)))
                    End If

                    'process record'
                    SalesSoFarButn.Visible = True

                    'WE LOOP THRU TO FIND OUT IF THE SEAT HAS ALREADY BEEN ENTERED
                    matchedSeat = 0
                    For SoldIMGI = 0 To TheBigList.Items.Count - 1
                        myArray1 = TheBigList.Items.Item(SoldIMGI).ToString.Split("|")

                        knownAsList = myArray1(0).Trim()
                        myArray2 = ShowNamesList.Text.Split("|")
                        myArray3 = PerfList.Text.Split("|")

                        ' The same seat of the same performance is already listed. Its old amount
                        ' is swapped for the new one so re-pricing is not counted twice. For
                        ' example, a seat re-priced from 20 to 15 lowers the amount due by 5.
                        If knownAsList = "SC_" & myArray2(0).Trim() & "_" & myArray3(1).Trim() And cIMG = Val(myArray1(6)) Then
                            'REPLACE THE AMTPD/AMTDUE FROM BEFORE WITH THE CURRENT INFO
                            amtPd = CDec(Val(myArray1(4)))

                            'UPDATE AMOUNT DUE (REMOVE BEFORE, ADD NEW)
                            TheAmountDue = TheAmountDue - amtPd
                            TheAmountDue = TheAmountDue + CDec(Val(myModel))

                            ' Record fields are: 0 table key, 1 show, 2 performance, 3 seat
                            ' KnownAs, 4 amount, 5 bucket key (digit or H/R/C/G letter), 6 seat
                            ' index, 7 second show field. Other routines read them by these
                            ' positions.
                            TheBigList.Items.Item(SoldIMGI) = knownAsList & "|" & myArray2(0).Trim() & "|" & myArray3(0).Trim() & "|" & ctlImage(cIMG).KnownAs & "|" & myModel & "|" & bucketKey & "|" & cIMG & "|" & myArray2(1).Trim()

                            ' List1 is kept parallel to TheBigList by index.
                            List1.Items.Item(SoldIMGI) = ctlImage(cIMG).PrModel

                            matchedSeat = -1

                            Exit For
                        End If
                    Next SoldIMGI

                    ' matchedSeat is -1 only when an existing entry was replaced. Otherwise the
                    ' seat is appended.
                    If TheBigList.Items.Count = 0 Or Not matchedSeat = -1 Then     'REQUIRES AN 'ADD'/'INSERT' SUB-ROUTINE HERE

                        myArray2 = ShowNamesList.Text.Split("|")
                        myArray3 = PerfList.Text.Split("|")

                        TheBigList.Items.Add("SC_" & myArray2(0).Trim() & "_" & myArray3(1).Trim() & "|" & myArray2(0).Trim() & "|" & myArray3(0).Trim() & "|" & ctlImage(cIMG).KnownAs & "|" & myModel & "|" & bucketKey & "|" & cIMG & "|" & myArray2(1).Trim())
                        List1.Items.Add(CStr(ctlImage(cIMG).PrModel) & "|" & TheBigList.Items.Count - 1)

                        'UPDATE AMOUNT DUE
                        TheAmountDue = TheAmountDue + CDec(Val(myModel))
                    End If

                    'Some paymentButns may have been disabled previously
                    paymentButn0.Enabled = True
                    paymentButn1.Enabled = True
                    paymentButn2.Enabled = True

                    'UPDATE AMOUNT DUE
                    AmountDueLbl.Text = "Amount Due: " & Format(TheAmountDue, "currency")
                    ' A zero total leaves only paymentButn0 enabled, matching the rule below that
                    ' a zero total may proceed only through Cash.
                    If TheAmountDue = 0 Then
                        paymentButn1.Enabled = False
                        paymentButn2.Enabled = False
                    End If

                    ' This remembers the last priced seat so it can be removed from SeatList
                    ' below.
                    SoldIMGI = cIMG

                    ' Without Shift only the first selected seat in the quadrant is priced. With
                    ' Shift every selected seat in it is priced.
                    If Not ShiftIsDown Then
                        Exit For        'EXIT LOOP AFTER THE FIRST SELECTED SEAT HAS BEEN SOLD TO THE CLICKED PR ASSOCIATION
                    End If
                End If
            End If
        Next cIMG

        'NOW END THE PAINTING OF ALL SOLD SEATS
        endPaint()

        If ShiftIsDown Then      'CLEAR IT ALL
            SeatList.Items.Clear()
            ignoreMouseMove = False
            ShiftLbl.Visible = False    'IN CASE THEY FORGET TO RE-'PRESS' IT
            seatsSelected = 0
            SeatsLbl2.Text = "Seats Selected #" & CStr(seatsSelected)
        Else
            'REMOVE THIS SEAT FROM LIST SINCE IT'S NO LONGER AVAILABLE
            For cIMG = SeatList.Items.Count - 1 To 0 Step -1
                myArray1 = SeatList.Items.Item(cIMG).ToString.Split("|")
                matchedSeat = CType(Val(myArray1(1)), Integer)

                If SoldIMGI = matchedSeat Then
                    SeatList.Items.RemoveAt(cIMG)
                    Exit For
                End If
            Next cIMG

            'FIND ANOTHER 'SELECTED' SEAT IF ANY AND STICK MOUSE OVER IT
            SoldIMGI = 0
            ' This search covers all seats, not just the current quadrant. The magnifier sits 1
            ' pixel up and left of the seat.
            For cIMG = 1 To ctlImageCount
                If ctlImage(cIMG).Tag.Substring(0, 1) = "Y" Then     'ONLY CONSIDER 'YELLOW', ie. CURRENTLY SELECTED SEATS
                    ImgMagnify.Left = ctlImage(cIMG).Left - 1
                    ImgMagnify.Top = ctlImage(cIMG).Top - 1
                    SoldIMGI = 1
                    Exit For
                End If
            Next cIMG

            If SoldIMGI = 0 Then
                ignoreMouseMove = False
            End If
        End If

        Me.Refresh()

        'ALLOW RETURNING SEATS
        currentPrModel = Nothing
        RetAllButn.Enabled = True
    End Sub

Private Sub LNameText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LNameText.TextChanged
    ' Clearing both name boxes resets the sale to no customer.
    If LNameText.Text = "" And FNameText.Text = "" Then         'NEW CUSTOMER IF BOTH BOXES ARE CLEAR
        glbCustomerID = 0
        SubscrChk.Checked = False
    End If
End Sub

Private Sub FNameText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FNameText.TextChanged
    If LNameText.Text = "" And FNameText.Text = "" Then         'NEW CUSTOMER IF BOTH BOXES ARE CLEAR
        glbCustomerID = 0
        SubscrChk.Checked = False
    End If
End Sub

Private Sub LNameText_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LNameText.KeyDown
    ' Enter in either name box runs the customer search.
    If e.KeyData = Keys.Enter Then
        e.Handled = True
        comingFrom = "SELL"
        fromMainMenu = False
        SearchButn_Click(sender, e)
    End If
End Sub

Private Sub FNameText_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FNameText.KeyDown
    If e.KeyData = Keys.Enter Then
        e.Handled = True
        comingFrom = "SELL"
        fromMainMenu = False
        SearchButn_Click(sender, e)
    End If
End Sub

''' <summary>
''' One handler serves all three payment buttons. The tender type comes from the button text,
''' compared case-insensitively with the resource strings. Any text other than Cash or Check is sent
''' as CREDIT.
''' </summary>
Private Sub paymentButn0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles paymentButn2.Click, paymentButn1.Click, paymentButn0.Click
    'APPLY ANY AMOUNT DUE TO PAYMENT METHODS
    PRList.Focus()      'INSTEAD, DON'T LEAVE LOOOSE ENDS

    ' Every selected seat must carry a price code before payment.
    If seatsSelected <> 0 Then
        MsgBox("Please assign a Price Code to all selected seats...(or use the 'Return Seats' button to remove the remaining un-Price Coded selections.)", MsgBoxStyle.Information, "Sorry")
        AmountTendered = ""
        PRList.Focus()
        Exit Sub
    End If

    Dim thisButn As Button = sender

    'IF OUT OF MONEY AND NOT IT'S THE °Cash° button then 'Get outta Dodge!'
    If TheAmountDue = 0 And Not thisButn.Text = My.Resources.myControls.Cash Then Exit Sub

    If TheBigList.Items.Count = 0 Then      'IF NONE HAVE BEEN SOLD
        MsgBox("You have not selected any seats for sale...", MsgBoxStyle.Information, "Sorry")
        AmountTendered = ""
        Exit Sub
    End If

    ' Both 0 and -1 mean no customer is selected, which makes this a fast sale.
    If (glbCustomerID = -1 Or glbCustomerID = 0) AndAlso Not canSellFastSale Then
        MsgBox("You are not permitted to make a FAST SALE..." & vbCrLf & vbCrLf & "Please enter a customer name", MsgBoxStyle.Critical, "Sorry")
        Exit Sub
    End If

    'CREATE AN INSTANCE OF THE PAYMENT FORM
    Dim frmPayment As New frmPayment
    Dim Counter, ItemCounter As Integer

    origAmount = TheAmountDue

    'And pass it and the Amount due to the frmPayment Form

    Select Case thisButn.Text.ToUpper
        Case My.Resources.myControls.Cash.ToUpper
            frmPayment.Tag = "CASH"
        Case My.Resources.myControls.Check.ToUpper
            frmPayment.Tag = "CHECK"
        Case Else
            frmPayment.Tag = "CREDIT"
    End Select

    frmPayment.HiddenList.Items.Clear()

    Dim records() As String
    Dim myKnownAs As String
    Dim prCode As String

    ' Every listed seat is passed as "tableKey_::_amount".
    For ItemCounter = 0 To TheBigList.Items.Count - 1              'MUST PASS ALL SEATS TO UNDO ROUTINE
        records = TheBigList.Items.Item(ItemCounter).ToString.Split("|")

        myKnownAs = records(0)
        prCode = records(4)

        frmPayment.HiddenList.Items.Add(myKnownAs & "_::_" & prCode)
    Next ItemCounter

    comingFrom = "SELL"

    frmPayment.ShowDialog()
    frmPayment.Dispose()

    ' AmountTendered is non-empty only if the payment form recorded a payment. Fast sales are then
    ' finished through ExchangeButn_Click, named customers through CompleteSaleButn.
    If Not AmountTendered = "" Then
        If glbCustomerID = 0 Or glbCustomerID = -1 Then
            ExchangeButn_Click(sender, e)
        Else
            CompleteSaleButn()
        End If
    End If

    PRList.Focus()
End Sub

Private Sub ExchangeButn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExchangeButn.Click
    If TheBigList.Items.Count = 0 Then      'IF NONE HAVE BEEN SOLD
        Exit Sub
    End If

    ' Outside an exchange, reaching here marks the sale as nameless (-1).
    If Not doingXCHG Then
        glbCustomerID = -1
    End If

    Dim i As Integer

    If doingXCHG Then
        ' Any nonzero count means target seats are still outstanding.
        If numberOfTargets Then
            MsgBox("Please continue to select " & numberOfTargets & " additional 'target' exchange seats...", MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End If

        'RESET SO NEXT TIME THROUGH, WE'LL HAVE A CLEAN SLATE
        startedTargets = False

        'LETS SEE IF WE CAN GET THE ORIGINAL ORG/VEN FROM THE DATABASE
        'THIS IS NEEDED BELOW TO COMPARE THE PD TIX TO THE NEW EXCHANGE TIX
        Dim firstSoldItem As String
        Dim firstPerfKey As String
        Dim lastSoldItem As String
        Dim lastPerfKey As String
        Dim firstsPr As Integer
        Dim lastsPr As Integer

        'WE HAVE TO ITERATE THRU ALL ORG'L TICKETS (but only consider the
        '   first 1/2 of the list of tickets
        Dim amtPdOrgVen As Decimal
        Dim myresultsa As DataSet = Nothing
        Dim knownAs As String

        amtPdOrgVen = 0
        ' The list holds the original seats first and an equal number of new target seats after
        ' them, so only the first half is read as originals. For example, 6 entries means items 0
        ' to 2 are originals.
        For i = 0 To ((TheBigList.Items.Count / 2) - 1)
            Dim myArray() As String = TheBigList.Items.Item(i).ToString().Split("|")
            firstSoldItem = myArray(0)
            firstPerfKey = myArray(1)
            knownAs = myArray(3)

            myresultsa = New DataSet
            ' The table name comes from field 0, with brackets escaped. The seat name has its
            ' quotes doubled.
            myresultsa = theDBClass.getDatasetSubset(1, "SELECT [PriceNumQuoted], [PriceModel], [AmountPaid] FROM [" & firstSoldItem.Replace("]", "]]") & "] WHERE [KnownAs]='" & knownAs.Replace("'", "''") & "'", "")

            ' A non-empty DBErrorString stops the whole exchange.
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the PRICE_QUOTEs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Exit Sub
            End If

            If Not myresultsa Is Nothing Then
                If myresultsa.Tables(0).Rows.Count Then
                    ' firstsPr is overwritten on each pass, so it ends as the price model of the
                    ' last original seat. amtPdOrgVen sums the amount paid across all originals.
                    firstsPr = CInt(myresultsa.Tables(0).Rows(0)("PriceModel"))
                    amtPdOrgVen = amtPdOrgVen + myresultsa.Tables(0).Rows(0)("AmountPaid")

                    myresultsa.Clear()
                    myresultsa.Dispose()
                    myresultsa = Nothing
                End If
            End If
        Next i

        'GET THE VALUES FOR THE TICKET WITH THE HIGHEST KEY
        'WE'VE ALREADY TALLIED UP ALL PD TIX, SO NOW JUST LOOK AT THE NEWLY ENTERED
        '   EXCHANGE TICKETS
        i = TheBigList.Items.Count - 1
        ' Only the last entry's price model is compared against the originals. The other target
        ' seats are not looked up.
        Dim myArray2() As String = TheBigList.Items.Item(i).ToString().Split("|")

        lastSoldItem = myArray2(0)
        knownAs = myArray2(3)

        myresultsa = New DataSet
        myresultsa = theDBClass.getDatasetSubset(1, "SELECT [PriceModel] FROM [" & lastSoldItem.Replace("]", "]]") & "] WHERE [KnownAs]='" & knownAs.Replace("'", "''") & "'", "")

        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the PRICE_MODELs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End If

        If Not myresultsa Is Nothing Then
            If myresultsa.Tables(0).Rows.Count Then
                lastsPr = CInt(myresultsa.Tables(0).Rows(0)("PriceModel"))

                myresultsa.Clear()
                myresultsa.Dispose()
                myresultsa = Nothing
            End If
        End If

        ' This is informational only. The payment form opens with an empty HiddenList, and its
        ' result is not read before the sale goes ahead.
        If firstsPr <> lastsPr Then      'WHICH MEANS THE PRICES ARE DIFF'T
            ' FOR INSTANCE:
            '       the original price paid of $20 (with a price model of $10)
            '       with an exchange seat with a price model of $15
            'May mean that they get a $5 return due (over what they originally paid above $10)
            MsgBox("The Price Models assigned to these seats are different." & vbCrLf & "The amount originally paid for the sold seats was: " & theDBClass.GetCurrencySymbol & Format(amtPdOrgVen, "#,##0.00"), MsgBoxStyle.Information, "You May Be Owed Money")

            'CREATE AN INSTANCE OF THE PAYMENT FORM
            Dim frmPayment As New frmPayment
            frmPayment.AmountDueLbl.Text = "Original Amount Paid: " & CStr(amtPdOrgVen)
            frmPayment.HiddenList.Items.Clear()
            comingFrom = "SELL"
            frmPayment.ShowDialog()
        End If
    End If        'DOING XCHG

    'DON'T SUPPORT FAST SALE, DOUBLE CHECK THAT THIS IS IT
    For i = 0 To TheBigList.Items.Count - 1              'MUST PASS ALL SEATS TO UNDO ROUTINE
        Dim myArray3() As String = TheBigList.Items.Item(i).ToString.Split("|")
        ' Field 5 is the bucket key. C and R are refused for a fast sale, and H is refused in an
        ' exchange.
        Select Case myArray3(5)
            Case "C", "R"
                If Not doingXCHG Then
                    MsgBox("You may not use FAST SALE for a Complimentary or Reserved seat...", MsgBoxStyle.Information, "Sorry")
                    Exit Sub
                End If
            Case "H"
                If doingXCHG Then
                    MsgBox("You may not 'exchange' HOUSE seats. Instead, please..." & vbCrLf & vbCrLf & "(a) 'Make Available' the original house seats" & vbCrLf & "(b) 'Sell' the new seats as HOUSE", MsgBoxStyle.Information, "Sorry")
                    Exit Sub
                End If
        End Select
    Next i

    'IF NO ONE HAS PAID FOR THE TICKETS WE CAN DO A NAMELESS SALE
    'PAUSE A MOMENT AND SEE IF WE NEED HouseNum'ZIP
    If Not doingXCHG And Not AmountTendered = "" Then        'THIS MEANS THAT THEY MADE A PAYMENT ABOVE
        Dim myTender() As String = AmountTendered.Split("|")

        ' A nonzero third field of the tender requires a house number and zip. The sale is
        ' abandoned if either is left blank.
        If Val(myTender(2)) Then

            Dim frmZip As New frmGetHouseNum
            frmZip.ShowDialog()

            If glbHouseNumber = "" Or glbZipCode = "" Then Exit Sub
        End If
    End If

    doTheSale()
End Sub

Private Sub CompleteSaleButn()
    Dim myResult As Integer
    Dim SoldIMGI As Integer
    Dim myPrCode As String
    Dim lastItem As Integer

    lastItem = -2

    'SEE IF THERE ARE ANY SEATS SELECTED BUT NOT SOLD
    If SeatList.Items.Count = 0 And TheBigList.Items.Count = 0 Then
        MsgBox("You have not selected any seats", MsgBoxStyle.Information, "Sorry")
        PRList.Focus()
        Exit Sub
    End If

    If TheBigList.Items.Count = 0 Then      'IF NONE HAVE BEEN SOLD
        MsgBox("You have selected seats but must now apply a Price Code to them before they can be Sold", MsgBoxStyle.Information, "Sorry")
        PRList.Focus()
        Exit Sub
    End If


    ' With no customer chosen, OK continues as a fast sale (-1) and Cancel returns to the name
    ' box.
    If glbCustomerID = 0 Or glbCustomerID = -1 Then     'RATHER THAN TRANSFER TO SUBSCRIBE WIN, REJECT
        myResult = MsgBox("You've elected to make this sale to a customer but have not 'selected' or 'added' the customer..." & vbCrLf & vbCrLf & "Click 'OK' to continue anyway, 'Cancel' otherwise", MsgBoxStyle.Information + MsgBoxStyle.OkCancel, "Continue as a 'FAST SALE'?")

        If myResult = MsgBoxResult.Cancel Then
            LNameText.Focus()
            Exit Sub
        Else
            glbCustomerID = -1      'A FAST SALE (WE ASSUME THAT THE PERSON GOT A RECEIPT)
        End If
    End If

    ' Any entry left in SeatList is a selected seat without a price code.
    If SeatList.Items.Count Then
        MsgBox("Please assign Price Codes to ALL selected seats...", MsgBoxStyle.Exclamation, "Sorry")
        PRList.Focus()
        Exit Sub
    End If

    'CHECK EACH SEAT
    Dim i As Integer
    Dim myArray() As String
    ' Only named customer sales are checked for house seats. Val of a letter key is 0, while paid
    ' keys are 1 to 9.
    If glbCustomerID <> -1 Then
        For i = 0 To TheBigList.Items.Count - 1
            myArray = TheBigList.Items.Item(i).ToString.Split("|")

            SoldIMGI = Val(myArray(6))
            myPrCode = myArray(5)

            If Val(myPrCode) = 0 Then       'IT'S NOT A NUMBER:
                Select Case myPrCode    'NOT A PAID SEAT
                    Case "H"          'HOUSE
                        MsgBox("You can not include HOUSE SEATs in a customer sale..." & vbCrLf & vbCrLf & "Please return the HOUSE SEATs (select them and hit the 'DELETE' Key *or* RETURN all seats and begin the sale again.)", MsgBoxStyle.Information, "Sorry")
                        Exit Sub
                End Select
            End If
        Next i
    End If

    doTheSale()
End Sub

End Class
