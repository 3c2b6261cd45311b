' Event handlers for a seat-sale form that ties a seat map to a customer, price codes and payment.
' Seats live in the ctlImage array: KnownAs markers such as "$PKG$", "$ADA$" and "$OBS$" classify
' a seat, and the first character of Tag ("Y" or "N") flags selection. Shared state
' (glbCustomerID, where 0 or -1 means no customer, List1 of priced seats, seatList, seatsSelected,
' TheAmountDue, and the doingXCHG and doingCancel modes) carries a sale from customer search
' through seat selection to the payment dialog and CompleteSaleButn. Most handlers that repaint
' seats call AddToImage first and finish with endPaint and Me.Refresh.
Option Strict Off
Option Explicit On

Partial Public Class frmSellPKG
	Inherits System.Windows.Forms.Form

    Private Sub ExchangeButn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ExchangeButn.Click
        ' An exchange checks only the target list. A plain sale needs priced seats and a real
        ' customer. Every path that passes its checks ends in doTheSale.
        If doingXCHG Then
            'have the old NEED list, must now select the new "target or TO" list
            If TheBigList.Items.Count = 0 Then
                ' An empty TheBigList returns without any message.
                Exit Sub '<------------------ EXIT STAGE LEFT
            End If
            ' Under Option Strict Off a nonzero count counts as True, so any remaining target
            ' count blocks the sale and is shown to the user.
            If numberOfTargets Then
                MsgBox("Please continue to select " & numberOfTargets & " additional 'target' exchange seats...", vbInformation, "Sorry")
                Exit Sub '<------------------ EXIT STAGE LEFT
            End If
            ' The target counter is reset just before the sale runs.
            startedTargets = 0
        Else
            If List1.Items.Count = 0 Then
                MsgBox("Please assign a price code to these seats...", vbInformation, "Sorry")
                Exit Sub '<------------------ EXIT STAGE LEFT
            ElseIf (glbCustomerID = 0) Or (glbCustomerID = -1) Then
                MsgBox("You must make this sale to a customer ...", vbInformation, "Sorry")
                ' Focus moves to the last name box so the user can search for a customer.
                LNameText.Focus()
                Exit Sub '<------------------ EXIT STAGE LEFT
            End If
        End If
        doTheSale()

    End Sub
    ''' <summary>
    ''' Selects every "$PKG$" seat in the current quad owned by the current customer and lists them,
    ''' with per-price-code counts, in a frmCompleteTheSale dialog.
    ''' </summary>
    Private Sub FindAllSeatsButn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FindAllSeatsButn.Click
        Dim jj As Integer
        Dim hh As Integer
        Dim theMsg As String
        ' A blank last name, no customer, or cancel mode makes the button do nothing.
        If LNameText.Text = "" Then
            Exit Sub
        End If
        If (glbCustomerID = 0) Or (glbCustomerID = -1) Then
            Exit Sub
        End If
        If doingCancel Then Exit Sub '<------------------ EXIT STAGE LEFT
        'didn't cancel, so do the work...
        NowClearButn.Visible = False
        AddToImage()
        ' Slot 0 is never filled; found seats start at index 1, so UBound greater than 0 means at
        ' least one seat was found.
        Dim seatsFound(0) As String
        For jj = 1 To ctlImageCount
            If InThisQuad(thisQuad, jj) Then
                If (ctlImage(jj).CustomerID = glbCustomerID) And (InStr(ctlImage(jj).KnownAs, "$PKG$") <> 0) Then
                    'FOUND IT!
                    PaintSeat(jj, SelectedImg)
                    ' Only seats whose Tag does not start with "Y" are recorded; the Tag keeps all
                    ' but its first character, which becomes "N".
                    If ctlImage(jj).Tag.Substring(0, 1) <> "Y" Then
                        'Not already selected, so add it to the list and record it
                        ctlImage(jj).Tag = "N" & ctlImage(jj).Tag.Substring(1)
                        ReDim Preserve seatsFound(UBound(seatsFound) + 1)
                        ' Each entry is "PriceQuote|seat index", e.g. "3|42", split apart again
                        ' when the dialog lines are built.
                        seatsFound(UBound(seatsFound)) = ctlImage(jj).PriceQuote & "|" & jj
                    End If

                    NowClearButn.Visible = True
                    ' These controls stay disabled while the seats are shown; NowClearButn_Click
                    ' turns them back on.
                    AmtDueFrame.Enabled = False
                    AddNewCUstomerButn.Enabled = False
                End If
            End If
        Next jj
        If UBound(seatsFound) > 0 Then
            Dim jForm = New frmCompleteTheSale
            If (glbCustomerID <> -1) And (glbCustomerID <> 0) Then
                Dim cust As New DataSet
                ' The customer is looked up by ID only to put the name in the dialog header.
                cust = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & glbCustomerID, "")
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the CUSTOMER: " & theDBClass.DBErrorString, vbInformation, "Sorry")
                    ' A database error shows the message and leaves without opening the dialog.
                    Exit Sub
                ElseIf Not cust Is Nothing Then
                    ' A customer ID with no row leaves nLbl as it is.
                    If cust.Tables(0).Rows.Count = 0 Then
                        'no customer, believe this has been purged
                    Else
                        jForm.nLbl.Text = cust.Tables(0).Rows(0).Item("FirstName") & " " & cust.Tables(0).Rows(0).Item("LastName")
                        cust.Clear()
                        cust.Dispose()
                        cust = Nothing
                    End If
                End If
            Else
                jForm.nLbl.Text = "FAST SALE"
            End If
            jForm.Text = "Seats in this Show..."
            jForm.TheLabel.Text = ""
            jForm.DefLbl.Text = ""
            jForm.SaleLbl1.Text = ""
            jForm.SaleLbl0.Text = ""
            jForm.Label4.Text = "Seat           PriceCode"

            ' Each line is the seat name padded to 18 characters and then the price code, e.g.
            ' "A12" plus 15 spaces plus "3".
            For jj = 1 To UBound(seatsFound)
                theMsg = seatsFound(jj)
                Dim tmpArr() = theMsg.Split("|")
                theMsg = ctlImage(CInt(tmpArr(1))).KnownAs
                theMsg = theMsg & Space(18 - Len(theMsg))
                theMsg = theMsg & tmpArr(0)
                jForm.List1.Items.Add(theMsg)
            Next jj

            jForm.CompleteSaleButn.Text = "OK"

            ' This counting pass blanks the entries of seatsFound, so it must run after the list
            ' lines above are built.
            theMsg = "COUNTS... "
            ' Each pass takes the first non-blank code, counts and blanks every entry with that
            ' code, and stops once a pass finds nothing. Codes 3,5,3 give "COUNTS... PriceCode
            ' '3': 2, PriceCode '5': 1, ".
            Do
                hh = 0
                Dim tmpStr As String = ""
                For jj = 1 To UBound(seatsFound)
                    If seatsFound(jj) <> "" Then
                        Dim dummyArr() = seatsFound(jj).Split("|")
                        If tmpStr = "" Then
                            tmpStr = dummyArr(0)
                            hh = 1
                            seatsFound(jj) = ""
                        ElseIf dummyArr(0) = tmpStr Then
                            hh = hh + 1
                            seatsFound(jj) = ""
                        End If
                    End If
                Next jj
                If hh = 0 Then Exit Do
                theMsg = theMsg & "PriceCode '" & tmpStr & "': " & hh & ", "
            Loop
            jForm.List1.Items.Add(theMsg)
            ' The dialog is modal, and repainting resumes only after it closes.
            jForm.ShowDialog()

        End If
        endPaint()
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' The typed character is appended in upper case by hand and marked handled, so the box never
    ''' inserts the original. Backspace and Enter keep their default handling.
    ''' </summary>
    Private Sub FNameText_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles FNameText.KeyPress
        'ignore keyboard strokes here, but..redirect to fnametext box 
        If eventArgs.KeyChar <> ChrW(8) And eventArgs.KeyChar <> ChrW(13) Then
            FNameText.Text = FNameText.Text & Char.ToUpper(eventArgs.KeyChar)
            eventArgs.Handled = True
        End If

    End Sub


    Private Sub FNameText_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FNameText.TextChanged
        ' Emptying both name boxes drops the current customer and unchecks the subscriber box;
        ' LNameText_TextChanged does the same.
        If LNameText.Text = "" And FNameText.Text = "" Then
            glbCustomerID = 0
            SubscrChk.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        ' This keeps the caret at the end, where the KeyPress handler appends characters.
        FNameText.SelectionStart = (FNameText.Text.Length)
    End Sub


    ''' <summary>
    ''' Maps the mouse position to a seat cell and shows that seat in the magnifier, the seat label
    ''' and the section label.
    ''' </summary>
    Private Sub mainPicture_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles mainPicture.MouseMove
        Dim whichImage As Integer

        ' A Nothing RC on seat 1 is taken to mean the seats are not loaded yet.
        If (ctlImage(1).RC Is Nothing) Then
            Exit Sub
        End If
        ' Points in the left 22 pixels or the top icon row are ignored.
        If (eventArgs.X - 22 < 0) Or (eventArgs.Y - iconHeight < 0) Then
            Exit Sub
        End If
        ' Integer division snaps to the grid: with a width of 20, X=65 gives cell 3 and Left 58;
        ' with a height of 20, Y=47 gives Top 40.
        Dim SubScrX As Integer = eventArgs.X \ iconWidth
        Dim SubScrY As Integer = eventArgs.Y \ iconHeight
        SubScrX = (SubScrX * iconWidth) - 2  ' 2 BORDERS
        SubScrY = SubScrY * iconHeight

        'Translate x/y to ctlMainObj() array
        For whichImage = 1 To ctlImageCount
            If InThisQuad(thisQuad, whichImage) Then
                ' A seat matches only when its Left and Top equal the snapped values exactly.
                If (ctlImage(whichImage).Left = SubScrX) And (ctlImage(whichImage).Top = SubScrY) Then Exit For
            End If
        Next whichImage
        ' When no seat matches, the loop ends at ctlImageCount + 1.
        If whichImage > ctlImageCount Then Exit Sub


        'Zoom/magnify
        ImgMagnify.Left = ctlImage(whichImage).Left - 1
        ImgMagnify.Top = ctlImage(whichImage).Top - 1
        SelectedSeatLbl.Text = ""
        SectionLbl.Text = ""
        If ctlImage(whichImage).KnownAs.IndexOf("$ADA$") <> -1 Or _
        ctlImage(whichImage).KnownAs.IndexOf("$OBS$") <> -1 Then
            ' Substring(5) drops the first five characters, the length of either marker.
            SelectedSeatLbl.Text = ctlImage(whichImage).KnownAs.Substring(5)
        Else
            SelectedSeatLbl.Text = ctlImage(whichImage).KnownAs
        End If
        SubScrX = ctlImage(whichImage).SectionID
        ' Entries read "name|SectionID". SubScrY is reused here as the loop index after its
        ' coordinate use.
        For SubScrY = 0 To HiddenSectionNamesList.Items.Count - 1
            Dim theSectionRecord As String = HiddenSectionNamesList.Items(SubScrY).ToString
            Dim tmpArr() = theSectionRecord.Split("|")
            If CInt(tmpArr(1)) = SubScrX Then
                SectionLbl.Text = tmpArr(0).Trim
                Exit For
            End If
        Next SubScrY
        ImgMagnify.Tag = ctlImage(whichImage).Tag
        ' whichSeat keeps the last hovered seat for other methods, including the on-the-fly
        ' package branch of isSamePrice.
        whichSeat = whichImage

    End Sub


    ''' <summary>
    ''' This handler serves all three payment buttons, and the sender's name picks cash, check or
    ''' credit.
    ''' </summary>
    Private Sub paymentButn0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles paymentButn0.Click, paymentButn1.Click, paymentButn2.Click
        Dim jForm As frmPayment
        Dim aButn As Button = New Button
        aButn = eventSender
        PRList.Focus()

        ' A nonzero seatsSelected means some selected seats still lack a price code.
        If seatsSelected <> 0 Then
            MsgBox("Please assign a Price Code to all selected seats...(or use the 'Return Seats' button to remove the remaining un-Price Coded selections.)", vbInformation, "Sorry")
            AmountTendered = ""
            PRList.Focus()
            Exit Sub '<------------------ EXIT STAGE LEFT
        End If

        ' A zero amount due can only go through the cash button.
        If (TheAmountDue = 0) AndAlso (aButn.Name <> "paymentButn0") Then Exit Sub

        If List1.Items.Count = 0 Then
            MsgBox("You have not selected any seats for sale...", vbInformation, "Sorry")
            AmountTendered = ""
            Exit Sub
        End If

        ' origAmount keeps the amount due from before the payment dialog opens.
        origAmount = TheAmountDue

        'the Payment Form 
        jForm = New frmPayment
        ' Substring(13) drops "Amount Due: " (12 characters) plus a one-character currency symbol,
        ' so "Amount Due: $25" gives "25". It relies on the label format set in RetAllButn_Click.
        jForm.OrigLbl.Text = "Original Amount: " & theDBClass.GetCurrencySymbol & AmountDueLbl.Text.Substring(13)
        Select Case aButn.Name
            Case "paymentButn0" 'cash (1), check(2) or credit(3): form called accordingly
                jForm.Tag = "CASH"
                jForm.CashAmtText.Text = AmountDueLbl.Text.Substring(13)
            Case "paymentButn1"
                jForm.Tag = "CHECK"
                jForm.CheckAmttext.Text = AmountDueLbl.Text.Substring(13)
            Case Else
                jForm.Tag = "CREDIT"
                jForm.CreditAmtText.Text = AmountDueLbl.Text.Substring(13)
        End Select
        jForm.HiddenList.Items.Clear()
        jForm.ShowDialog()

        ' A non-empty AmountTendered after the dialog closes completes the sale. The early exits
        ' above reset it to "" so a stale value cannot trigger completion.
        If AmountTendered <> "" Then
            CompleteSaleButn()
        End If

        PRList.Focus()
    End Sub


    ''' <summary>
    ''' Returns seats in one of two modes. If seatList holds entries, only those seats are restored;
    ''' otherwise every priced seat in List1 is released and the amount due is zeroed. Both modes
    ''' then reset the price list, the counts and the customer.
    ''' </summary>
    Private Sub RetAllButn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RetAllButn.Click
        Dim whichImage, x, subLoop As Integer
        Dim jImg As PictureBox = AOImg
        currentPrModel = 0
        If seatList.Items.Count > 0 Then
            AddToImage()
            For whichImage = 0 To seatList.Items.Count - 1
                ' seatList entries are "text|seat index", as built in SearchButn_Click.
                Dim theRecord() As String = seatList.Items.Item(whichImage).ToString.Split("|")
                subLoop = CInt(theRecord(1))
                If InStr(ctlImage(subLoop).KnownAs, "$ADA$") <> 0 Then
                    jImg = ADAImg
                    x = "0"
                ElseIf InStr(ctlImage(subLoop).KnownAs, "$OBS$") <> 0 Then
                    jImg = AOImg
                    x = "0"
                Else
                    ' A second Tag character of "0" repaints the seat with its price-model legend
                    ' image. Any other value shows the sold image for its PriceQuote.
                    Select Case ctlImage(subLoop).Tag.Substring(1, 1)
                        Case "0"
                            jImg = lPrLegendImg(ctlImage(subLoop).PrModel)
                            x = "0"
                        Case Else
                            jImg = lSoldIMG(Val(ctlImage(subLoop).PriceQuote))
                            x = "0"
                    End Select
                End If
                If InThisQuad(thisQuad, subLoop) Then PaintSeat(subLoop, jImg)
                clearTemporaryHold(subLoop, x)
                ' Setting the first Tag character to "N" clears the selection flag and keeps the
                ' rest.
                ctlImage(subLoop).Tag = "N" & Mid(ctlImage(subLoop).Tag, 2)
            Next whichImage
            seatList.Items.Clear()
            ' After seatList is emptied, the button stays enabled only while priced seats remain
            ' in List1.
            If List1.Items.Count = 0 Then
                RetAllButn.Enabled = False
                SalesSoFarButn.Visible = False
            Else
                RetAllButn.Enabled = True
            End If
        Else
            For whichImage = 0 To List1.Items.Count - 1
                Dim theRecord() As String = List1.Items.Item(whichImage).ToString.Split("|")
                ' List1 entries hold the seat index in their fourth "|" field.
                subLoop = CInt(theRecord(3))
                ' Convert mode picks the image from the R or H price quote. The tags set here mark
                ' the seat type: N9 for convert, N3 for ADA, N8 for OBS and N0 for others.
                If doingConvert Then
                    Dim baseEnd = ctlImage(subLoop).PriceQuote
                    Select Case baseEnd
                        Case "R" 'RESERVED
                            jImg = RImg
                        Case "H"  'HOUSE
                            jImg = HouseImg
                    End Select
                    ctlImage(subLoop).Tag = "N9"
                ElseIf ctlImage(subLoop).KnownAs.IndexOf("$ADA$") <> -1 Then
                    jImg = ADAImg
                    ctlImage(subLoop).Tag = "N3"
                ElseIf ctlImage(subLoop).KnownAs.IndexOf("$OBS$") <> -1 Then
                    jImg = AOImg
                    ctlImage(subLoop).Tag = "N8"
                Else
                    jImg = lPrLegendImg(ctlImage(subLoop).PrModel)
                    ctlImage(subLoop).Tag = "N0"
                End If
                If InThisQuad(thisQuad, subLoop) Then PaintSeat(subLoop, jImg)
                clearTemporaryHold(subLoop, "0")
            Next whichImage
            List1.Items.Clear()
            ' The label is rebuilt in the "Amount Due: " plus symbol format that
            ' paymentButn0_Click reads back with Substring(13).
            TheAmountDue = 0     'clear the amount due
            AmountDueLbl.Text = "Amount Due: " & theDBClass.GetCurrencySymbol & TheAmountDue
            RetAllButn.Enabled = False
            SalesSoFarButn.Visible = False
        End If
        PRList.Items.Clear()
        seatsSelected = 0
        SeatsLbl2.Text = "Seats Selected #" & seatsSelected
        ' Clearing the names also runs the TextChanged handlers, which reset the customer ID and
        ' the subscriber box.
        LNameText.Text = ""
        FNameText.Text = ""
        glbCustomerID = 0
        AmountTendered = ""
        ShiftLbl.Visible = False
        endPaint()
        Me.Refresh()

    End Sub

    Private Sub LNameText_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles LNameText.KeyDown
        'If vbkeys (enter key) then goto search button
        If eventArgs.KeyData = Keys.Return Then
            eventArgs.Handled = True
            fromMainMenu = False
            SearchButn_Click(eventSender, eventArgs)
        End If

    End Sub

    Private Sub LNameText_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles LNameText.KeyPress
        Select Case True
            ' Under Option Strict Off, True converts to -1, so "<> 0" holds exactly when a digit
            ' is typed outside an exchange. Such digits go to PRList_KeyPress and are kept out of
            ' this box.
            Case ((eventArgs.KeyChar >= "0"c And eventArgs.KeyChar <= "9"c) And (Not doingXCHG)) <> 0
                'this is a number, only allow numbers to be entered if NOT Doing an exchange
                'the exchange price code stuff has the same form as this one.
                PRList_KeyPress(eventSender, eventArgs)
                eventArgs.Handled = True
            ' Other characters except backspace and Enter are upper-cased in place, unlike
            ' FNameText, which appends them by hand.
            Case eventArgs.KeyChar <> ChrW(8) And eventArgs.KeyChar <> ChrW(13)
                eventArgs.KeyChar = Char.ToUpper(eventArgs.KeyChar)
        End Select

    End Sub

    Private Sub LNameText_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LNameText.TextChanged
        If LNameText.Text = "" And FNameText.Text = "" Then
            glbCustomerID = 0
            SubscrChk.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

    End Sub

    ''' <summary>
    ''' In cancel mode, first unselects the seats held in seatList. It then checks that the last
    ''' name matches at least one customer and opens frmCustomerInfo. In cancel mode with a positive
    ''' customer ID after that, it selects that customer's package seats.
    ''' </summary>
    Private Sub SearchButn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SearchButn.Click
        Dim x As Integer
        Dim subLoop As Integer
        Dim jForm As frmCustomerInfo
        Dim theRecord As String
        Dim jWhere As String = ""
        fromMainMenu = False

        If doingCancel Then
            ' Only seats in the current quad are repainted and unflagged, yet the whole of
            ' seatList is cleared.
            For x = 0 To seatList.Items.Count - 1
                theRecord = seatList.Items(x).ToString
                Dim tmpArr() = theRecord.Split("|")
                subLoop = CInt(tmpArr(1))
                If InThisQuad(thisQuad, subLoop) Then
                    PaintSeat(subLoop, lPrLegendImg(ctlImage(subLoop).PrModel))
                    ctlImage(subLoop).Tag = "N" & ctlImage(subLoop).Tag.Substring(1)
                End If
            Next x

            seatList.Items.Clear()
        End If


        'Replace any single quotes (our SQL delimeter) with two single quotes (escapes the character)
        searchLastName = Me.LNameText.Text.Replace("'", "''")

        ' This is a prefix match that skips deleted customers; "O'Neil" becomes LIKE 'O''Neil%'.
        If searchLastName <> "" Then jWhere = " WHERE [Deleted]=False and [LastName] LIKE '" & searchLastName & "%'"

        ' A blank name skips the check and opens the customer dialog directly.
        If searchLastName <> "" Then
            Dim cust As New DataSet
            cust = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers]" & jWhere, "")
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, vbInformation, "Sorry")
                Exit Sub
            ElseIf (Not cust Is Nothing) AndAlso (cust.Tables(0).Rows.Count <> 0) Then
                cust.Clear()
                cust.Dispose()
                cust = Nothing
            Else
                ' x is reused to hold the message box result; OK goes on to add a new customer.
                x = MsgBox("There were no matches to...." & LNameText.Text & vbCrLf & vbCrLf & "Click 'OK' to add this customer, click 'Cancel' to return", vbOKCancel + vbInformation, "Sorry")
                glbCustomerID = 0
                If x <> vbOK Then
                    Exit Sub
                Else
                    AddNewCUstomerButn_Click(eventSender, eventArgs)
                    Exit Sub
                End If
            End If
        End If


        fromMainMenu = False
        ' comingFrom is set before the dialog opens so the dialog can tell which form called it.
        comingFrom = "PKGSELL"
        jForm = New frmCustomerInfo
        ' Load is called explicitly before SearchText is filled in and the dialog is shown.
        jForm.frmCustomerInfo_Load(eventSender, eventArgs)
        jForm.SearchText.Text = LNameText.Text
        jForm.ShowDialog()

        'came out good...
        If doingCancel And (glbCustomerID > 0) Then

            AddToImage()
            For x = 1 To ctlImageCount
                If InThisQuad(thisQuad, x) Then
                    If (ctlImage(x).CustomerID = glbCustomerID) And (ctlImage(x).KnownAs.IndexOf("$PKG$") <> -1) Then

                        If ctlImage(x).Tag.Substring(0, 1) <> "Y" Then
                            PaintSeat(x, SelectedImg)
                            ' Seats are flagged "Y" and listed as "KnownAs ~ PriceQuote|index", so
                            ' splitting on "|" puts the seat index in field 1, as RetAllButn_Click
                            ' and the loop above expect.
                            ctlImage(x).Tag = "Y" & Mid(ctlImage(x).Tag, 2)
                            seatList.Items.Add(ctlImage(x).KnownAs & " ~ " & ctlImage(x).PriceQuote & "|" & x)
                        End If
                    End If
                End If
            Next x
            endPaint()
            Me.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Repaints every seat of the current customer across all quads. Selected package seats get the
    ''' selected image, other package seats the reserved or sold image, and remaining seats an image
    ''' chosen by PriceQuote.
    ''' </summary>
    Private Sub NowClearButn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles NowClearButn.Click
        Dim whichImage As Integer

        AddToImage()

        For whichImage = 1 To ctlImageCount
            If (ctlImage(whichImage).CustomerID = glbCustomerID) Then
                If (ctlImage(whichImage).Tag.Substring(0, 1) = "Y") And (InStr(ctlImage(whichImage).KnownAs, "$PKG$") <> 0) Then
                    PaintSeat(whichImage, SelectedImg)
                ElseIf ctlImage(whichImage).KnownAs.IndexOf("$PKG$") <> -1 Then
                    If ctlImage(whichImage).PriceQuote = "R" Then
                        PaintSeat(whichImage, RImg)
                    Else
                        PaintSeat(whichImage, lSoldIMG(ctlImage(whichImage).PriceQuote))
                    End If
                Else
                    Select Case ctlImage(whichImage).PriceQuote
                        Case "G"
                            PaintSeat(whichImage, GImg)
                        Case "C"  'COMP
                            PaintSeat(whichImage, CompIMG)
                        Case "R" 'RESERVED
                            PaintSeat(whichImage, RImg)
                        Case Else
                            PaintSeat(whichImage, UAImg)
                    End Select

                End If
            End If
        Next

        NowClearButn.Visible = False
        ' Outside cancel and exchange modes, this undoes the control changes made in
        ' FindAllSeatsButn_Click and drops the customer.
        If (Not doingCancel) And (Not doingXCHG) Then
            AmtDueFrame.Enabled = True
            AddNewCUstomerButn.Enabled = True
            ExchangeButn.Enabled = False
            glbCustomerID = 0
            LNameText.Text = ""
            FNameText.Text = ""
            SubscrChk.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        endPaint()
        Me.Refresh()

    End Sub


    Private Sub ImgMagnify_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles ImgMagnify.MouseDown
        ' Each press resets the flag, and only a right click sets it.
        ShiftIsDown = False
        Select Case eventArgs.Button
            Case System.Windows.Forms.MouseButtons.Right
                ShiftIsDown = True
        End Select
    End Sub

    ''' <summary>
    ''' Returns whether a seat's price matches. For a normal package, the seat's PriceModel in the
    ''' PSC_ chart table is compared with currentPrModel. For an on-the-fly package, category
    ''' amounts from every chart holding the seat are summed and compared with each PRList line. On
    ''' a database error or a missing row, the result is left at False.
    ''' </summary>
    Public Function isSamePrice(ByVal theObjectIndex As Integer) As Boolean
        Dim otherWhere As String
        Dim tmpArr(), tempsStr As String
        Dim otherdata As DataSet
        Dim x, jForm As Integer

        Dim chartName = ShowNamesList.Text
        ' The first "|" field of the show name is the chart name used in the PSC_ table name.
        tmpArr = chartName.Split("|")

        If Not isOTFPKG Then
            otherWhere = "SELECT [PriceModel] FROM [PSC_" & tmpArr(0).Trim & "] WHERE [Seats]=" & "'" & ctlImage(theObjectIndex).RC.Replace("'", "''") & "'"
            otherdata = New DataSet
            otherdata = theDBClass.getDatasetSubset(1, otherWhere, "")
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the PRICEMODEL: " & theDBClass.DBErrorString, vbInformation, "Sorry")
            ElseIf (Not otherdata Is Nothing) AndAlso (otherdata.Tables(0).Rows.Count <> 0) Then
                If currentPrModel = otherdata.Tables(0).Rows(0).Item("PriceModel") Then
                    isSamePrice = True
                Else
                    isSamePrice = False
                End If
                otherdata.Clear()
                otherdata.Dispose()
                otherdata = Nothing
            End If
        Else
            'IS an OTFPKG
            'THIS IS A MESS, we must travesterse the chart and total up the charge levels
            Dim theTotal(startingLeftOffset - 1) As Decimal
            Dim thePrmdl As Integer
            Dim theChartAmt As Decimal
            For x = 1 To theChartMAX
                otherdata = New DataSet
                ' This branch finds the seat through whichSeat, the seat last hovered in
                ' mainPicture_MouseMove, not through theObjectIndex.
                otherdata = theDBClass.getDatasetSubset(1, "SELECT * FROM [" & theCharts(x) & "] WHERE [Seats]=" & "'" & ctlImage(whichSeat).RC.Replace("'", "''") & "'", "")
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the theCHARTS(): " & theDBClass.DBErrorString, vbInformation, "Sorry")
                    Exit Function  '<------------------ EXIT STAGE LEFT
                ElseIf (Not otherdata Is Nothing) AndAlso (otherdata.Tables(0).Rows.Count <> 0) Then
                    'FOUND THE CHART
                    thePrmdl = otherdata.Tables(0).Rows(0)("PriceModel")
                    otherdata.Clear()
                    otherdata.Dispose()
                    otherdata = Nothing
                Else
                    ' Charts without a row for this seat add nothing to the totals.
                    Continue For
                End If
                Dim theCategory = theCharts(x)
                ' The second "_" field of the chart name picks the price-model table; for example,
                ' "Chart_A" reads PriceModels_A.
                tmpArr = theCategory.Split("_")
                tempsStr = tmpArr(1)
                otherdata = New DataSet
                otherdata = theDBClass.getDatasetSubset(1, "SELECT * FROM [PriceModels_" & tempsStr & "] WHERE [ModelID]=" & thePrmdl, "")
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the PriceModels: " & theDBClass.DBErrorString, vbInformation, "Sorry")
                    Exit Function  '<------------------ EXIT STAGE LEFT
                ElseIf (Not otherdata Is Nothing) AndAlso (otherdata.Tables(0).Rows.Count <> 0) Then
                    ' Category1 to Category9 are summed per category across charts; Category2
                    ' values of 10 and 15 give theTotal(2) = 25.
                    For jForm = 1 To 9
                        If otherdata.Tables(0).Rows(0)("Category" & jForm) <> 0 Then
                            theTotal(jForm) += otherdata.Tables(0).Rows(0)("Category" & jForm)
                        End If
                    Next
                    otherdata.Clear()
                    otherdata.Dispose()
                    otherdata = Nothing
                End If
            Next x

            'OK, NOW, we have created an array of charge amounts, do the 
            'price codes assigned to the listbox axtually equal those amts?
            'hoped this would be faster than working with a db
            isSamePrice = True
            ' Each line gives its amount from the text after the currency symbol and its category
            ' from Val of the text after the first character. The first mismatch returns False,
            ' and an empty PRList returns True.
            For x = 0 To PRList.Items.Count - 1
                tempsStr = PRList.Items(x).ToString
                tempsStr = tempsStr.Substring(tempsStr.IndexOf(theDBClass.GetCurrencySymbol) + 1)
                theChartAmt = Val(tempsStr)
                If theChartAmt <> theTotal(Val(PRList.Items(x).ToString.Substring(1))) Then
                    isSamePrice = False
                    Exit For
                End If
            Next
        End If

    End Function
End Class
