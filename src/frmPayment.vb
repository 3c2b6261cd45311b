''' <summary>
''' Tender dialog of the regular and package sales. The caller sets Tag (CASH, CHECK or CREDIT),
''' HiddenList (one "SC_show_perf_::_amount" line a seat) and origAmount, the amount due before
''' discount and fees. OK checks the tender against the amount due and fills the globals the sale
''' reads: AmountTendered "cash|check|credit", the card, the check number, the gift card, the
''' discount, the fees and the donation. Cancel leaves AmountTendered "".
''' A caller that sets no Tag (the exchange) shows it for information only.
''' </summary>
Public Class frmPayment

    ''' <summary>
    ''' Progress through a swiped card's keystrokes, as in frmMerchandise; 0 means waiting for the
    ''' start of a track. theTrack2 collects the keys between ";" and "?" of track 2.
    ''' </summary>
    Dim theCardSwipeStage As Integer
    Dim theTrack2 As String = ""
    Dim inTrack2 As Boolean

    ''' <summary>
    ''' The project's ServiceCharges rows: MAILINGFEE and ALWAYS (ServiceChargeType 1 = percent).
    ''' </summary>
    Dim hasMail, hasAlways As Boolean
    Dim mailAmt, alwaysAmt As Decimal
    Dim mailType, alwaysType As Integer

    ''' <summary>
    ''' What ShowAmountDue worked out last; OK hands these to the globals.
    ''' </summary>
    Dim discTotal, mailFee, alwaysFee, cardFee, totalDue As Decimal
    Dim alwaysFeeType As String = ""

    ''' <summary>
    ''' Amount due = origAmount less the discount, plus the mailing fee (unless waived) and the ALWAYS
    ''' fee (a percent is charged once a sale, "PERSALE"; a flat amount once a seat), which only the
    ''' regular sale records (it hands over its seats) and only on a sale that costs something, the service
    ''' charge of the selected card type (waived for a swiped card when CardSwipeFEEWaive is set)
    ''' and the donation. The amount goes into the tender box the caller chose while the others
    ''' are empty.
    ''' </summary>
    Private Sub ShowAmountDue()
        Dim subTotal As Decimal
        Dim sType() As String

        If Tag Is Nothing Then Exit Sub

        subTotal = origAmount - discTotal
        mailFee = 0
        alwaysFee = 0
        cardFee = 0

        If hasMail And Not MailFeeCheck.Checked And HiddenList.Items.Count <> 0 And origAmount <> 0 Then
            mailFee = IIf(mailType = 1, Math.Round(subTotal * mailAmt / 100, 2), mailAmt)
        End If

        If hasAlways And HiddenList.Items.Count <> 0 And origAmount <> 0 Then
            If alwaysType = 1 Then
                alwaysFee = Math.Round(subTotal * alwaysAmt / 100, 2)
                alwaysFeeType = "PERSALE"
            Else
                alwaysFee = alwaysAmt
                alwaysFeeType = "PERSEAT"
            End If
        End If

        If CreditTypes.SelectedIndex <> -1 AndAlso Not (SwipeChk.Checked And CardSwipeFEEWaive <> 0) Then
            ' Item layout of frmMerchandise: the amount sits at 150, the type after "|".
            sType = CreditTypes.Text.Split("|"c)
            cardFee = CDec(Val(CreditTypes.Text.Substring(150, 50)))
            If Val(sType(1)) = 1 Then cardFee = Math.Round(subTotal * cardFee / 100, 2)
        End If

        totalDue = Math.Round(CDec(subTotal + mailFee + IIf(alwaysFeeType = "PERSALE", alwaysFee, alwaysFee * HiddenList.Items.Count) + cardFee + CDec(Val(DonorAmtText.Text))), 2)

        FeeLbl.Text = "Service Charges: " & theDBClass.GetCurrencySymbol & Format(totalDue - subTotal - CDec(Val(DonorAmtText.Text)), "0.00")
        AmountDueLbl.Text = My.Resources.myLabels.Amount_Due & " " & theDBClass.GetCurrencySymbol & Format(totalDue, "0.00")

        Select Case CStr(Tag)
            Case "CASH"
                If Val(CheckAmttext.Text) = 0 And Val(CreditAmtText.Text) = 0 And Val(GCAmtText.Text) = 0 Then CashAmtText.Text = Format(totalDue, "0.00")
            Case "CHECK"
                If Val(CashAmtText.Text) = 0 And Val(CreditAmtText.Text) = 0 And Val(GCAmtText.Text) = 0 Then CheckAmttext.Text = Format(totalDue, "0.00")
            Case Else
                If Val(CashAmtText.Text) = 0 And Val(CheckAmttext.Text) = 0 And Val(GCAmtText.Text) = 0 Then CreditAmtText.Text = Format(totalDue, "0.00")
        End Select
    End Sub

    ''' <summary>
    ''' A percent gives each seat of HiddenList its own discData entry "SC_show_perf_::_amount", last
    ''' seat first, as the sale reads them back;
    ''' a fixed amount (or a percent with no seat list, the package sale) one
    ''' "ACROSS_THE_SALE_::_amount" entry that the sale spreads over the seats. The coupon is
    ''' "MANUAL" or the chosen couponNumber. An empty or zero value removes the discount.
    ''' </summary>
    Private Sub ApplyButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplyButn.Click
        Dim i, p As Integer
        Dim d, newTotal As Decimal
        Dim theValue As Decimal = CDec(Val(DiscText.Text))
        Dim newData(255) As String

        If PercentRadio.Checked And theValue > 100 Then
            MsgBox("A percent discount can not be more than 100...", MsgBoxStyle.Information, "Sorry")
            DiscText.Focus()
            Exit Sub
        End If

        newTotal = 0
        If theValue > 0 Then
            If PercentRadio.Checked And HiddenList.Items.Count <> 0 Then
                For i = 0 To HiddenList.Items.Count - 1
                    p = HiddenList.Items(i).ToString.IndexOf("_::_")
                    d = Math.Round(CDec(Val(HiddenList.Items(i).ToString.Substring(p + 4))) * theValue / 100, 2)
                    newData(HiddenList.Items.Count - 1 - i) = HiddenList.Items(i).ToString.Substring(0, p) & "_::_" & Format(d, "0.00")
                    newTotal += d
                Next i
            Else
                newTotal = IIf(PercentRadio.Checked, Math.Round(origAmount * theValue / 100, 2), theValue)
                newData(0) = "ACROSS_THE_SALE_::_" & Format(newTotal, "0.00")
            End If
        End If

        If newTotal > origAmount Then
            MsgBox("The discount is more than the amount of the sale...", MsgBoxStyle.Information, "Sorry")
            DiscText.Focus()
            Exit Sub
        End If

        For i = 0 To 255
            discData(i) = newData(i) & ""
        Next i
        discTotal = newTotal
        discCoupon = "NONE"
        If discTotal > 0 Then discCoupon = IIf(CouponList.SelectedIndex <= 0, "MANUAL", CouponList.Text)

        DiscLbl.Text = IIf(discTotal > 0, "Discount: " & theDBClass.GetCurrencySymbol & Format(discTotal, "0.00") & " (" & discCoupon & ")", "")
        ShowAmountDue()
    End Sub

    ''' <summary>
    ''' Checks the tender as frmMerchandise does (the sum must match the amount due; a card amount
    ''' needs a card type, a complete number and an expiry; a gift card must exist in GiftCardsTbl,
    ''' not be fully redeemed and hold enough), then sets the sale's globals and closes.
    ''' </summary>
    Private Sub OKButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButn.Click
        Dim purchaseAmount As Decimal
        Dim TrackDataString As String
        Dim response As Integer
        Dim AGCDataset As New DataSet
        Dim AGCAmount As Decimal

        If Tag Is Nothing Then
            Dispose()
            Exit Sub
        End If

        ' cash|check|credit; gift card tender is not part of it. For example "10|0|15".
        TrackDataString = CDec(Val(CashAmtText.Text)) & "|" & CDec(Val(CheckAmttext.Text)) & "|" & CDec(Val(CreditAmtText.Text))
        purchaseAmount = CDec(Val(CashAmtText.Text)) + CDec(Val(CheckAmttext.Text)) + CDec(Val(CreditAmtText.Text)) + CDec(Val(GCAmtText.Text))

        If Math.Round(purchaseAmount, 2) <> totalDue Then
            MsgBox("The amounts tendered do not match the AMOUNT DUE...", MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End If

        If Val(CreditAmtText.Text) <> 0 Then
            If CreditTypes.SelectedIndex = -1 Then
                MsgBox("Please select a credit card 'type'...", MsgBoxStyle.Information, "Sorry")
                CreditTypes.Focus()
                Exit Sub
            End If

            If CardNumberText0.Text = "" Or CardNumberText1.Text = "" Or CardNumberText2.Text = "" Or CardNumberText3.Text = "" Then
                MsgBox("You have entered an amount to charge against a credit card but have *not* entered a completed card number.", MsgBoxStyle.Information, "Sorry")
                CardNumberText0.Focus()
                Exit Sub
            End If

            If ExpMonthText.Text = "" Or ExpYearText.Text = "" Then
                MsgBox("Please enter the card's expiration date...", MsgBoxStyle.Information, "Sorry")
                ExpMonthText.Focus()
                Exit Sub
            End If

            If CreditTypes.Text.Substring(200, 1) = "Y" And Len(CIDText.Text) <> 3 Then
                response = MsgBox("Continue with this Credit Card purchase without a 'Card Security Code' ?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Are You Sure?")
                If response = vbNo Then
                    CIDText.Focus()
                    Exit Sub
                End If
            End If
        End If

        If Val(GCAmtText.Text) <> 0 Then
            If GCCardNumText.Text.Trim = "" Then
                MsgBox("Please enter the Gift Card number...", MsgBoxStyle.Information, "Sorry")
                GCCardNumText.Focus()
                Exit Sub
            End If

            Dim selectCommand As New System.Data.OleDb.OleDbCommand
            selectCommand.Connection = theDBClass.CustomerDBConn
            selectCommand.CommandText = "SELECT [GiftCardAmount], [LastTransactionType] FROM [GiftCardsTbl] WHERE [GiftCardID]=?"
            selectCommand.Parameters.AddWithValue("@GiftCardID", GCCardNumText.Text.Trim)
            Try
                Using adapter As New System.Data.OleDb.OleDbDataAdapter(selectCommand)
                    adapter.Fill(AGCDataset)
                End Using
            Catch ex As Exception
                MsgBox("There was an error retrieving the GIFT_CARD_INFO: " & ex.Message, MsgBoxStyle.Information, "Sorry")
                Exit Sub
            End Try

            If AGCDataset.Tables(0).Rows.Count = 0 Then
                MsgBox("This Card Number can not be found, Please check the entry and try again!" + vbCrLf + vbCrLf + "Please use another card and number...", MsgBoxStyle.Exclamation, "Sorry")
                GCCardNumText.Focus()
                Exit Sub
            End If

            If AGCDataset.Tables(0).Rows(0)("LastTransactionType") = 3 Then
                MsgBox("This Card has been completely Redeemed, Please use another or some other form of payment!", MsgBoxStyle.Exclamation, "Sorry")
                GCAmtText.Focus()
                Exit Sub
            End If

            AGCAmount = AGCDataset.Tables(0).Rows(0)("GiftCardAmount")
            If AGCAmount < CDec(Val(GCAmtText.Text)) Then
                MsgBox("This gift card's value is less than the amount entered..." & vbCrLf & vbCrLf & "(The amount remaining on this card is: " & theDBClass.GetCurrencySymbol & AGCAmount & ")", MsgBoxStyle.Information, "Sorry")
                GCAmtText.Focus()
                Exit Sub
            End If
        End If

        AmountTendered = TrackDataString
        glbCheckNumber = ChkText.Text

        If Val(CreditAmtText.Text) <> 0 Then
            creditCardNumber = Trim(CardNumberText0.Text & CardNumberText1.Text & CardNumberText2.Text & CardNumberText3.Text)
            ' MM/YY: month "3" and year "27" give "03/27".
            CreditCardExpires = Format(Val(ExpMonthText.Text), "00") & "/" & Format(Val(ExpYearText.Text), "00")
            glbCID = CIDText.Text
            glbCardType = CreditTypes.Text.Substring(0, 150).Trim
            TRACK_2 = IIf(useTRACK2 And SwipeChk.Checked, theTrack2, "")
        Else
            creditCardNumber = ""
            CreditCardExpires = ""
            glbCID = ""
            glbCardType = ""
            TRACK_2 = ""
        End If

        ' One card a sale: its number in GCardNumbers(0) and a count of 1.
        GCardCount = 0
        GCardAmount = 0
        If Val(GCAmtText.Text) <> 0 Then
            GCardCount = 1
            GCardNumbers(0) = GCCardNumText.Text.Trim
            GCardAmount = CDec(Val(GCAmtText.Text))
            GCardAmounts(0) = GCardAmount
        End If

        DiscountValue = CStr(discTotal)
        ServiceChargeValue = CStr(cardFee)
        glbAlwaysFee = alwaysFee
        glbAlwaysFeeType = alwaysFeeType
        glbMailingFee = mailFee

        glbDonorAmt = 0
        glbDonorCampID = -1
        If CanDoDonor Then
            glbDonorAmt = CDec(Val(DonorAmtText.Text))
            ' The sale records a donation only with a campaign other than -1; blank is campaign 0.
            If glbDonorAmt <> 0 Then glbDonorCampID = CInt(Val(DonorCampText.Text))
        End If

        Dispose()
    End Sub

    Private Sub CancelButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButn.Click
        AmountTendered = ""
        Dispose()
    End Sub

    ''' <summary>
    ''' Card reader keystrokes, as in frmMerchandise: a "b" starts the track, the next 16 keys are
    ''' the card digits, the two keys after "=" the year and the next two the month. The keys
    ''' between ";" and "?" are kept as track 2.
    ''' </summary>
    Private Sub CardNumberText0_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CardNumberText0.KeyPress, CardNumberText1.KeyPress, CardNumberText2.KeyPress, CardNumberText3.KeyPress
        If SwipeChk.Checked = True Then

            If theCardSwipeStage > 0 Then

                If inTrack2 Then
                    If e.KeyChar = "?" Then inTrack2 = False Else theTrack2 &= e.KeyChar
                ElseIf e.KeyChar = ";" Then
                    inTrack2 = True
                    theTrack2 = ""
                End If

                If theCardSwipeStage < 17 Then
                    theCardSwipeStage += 1
                    Exit Sub
                Else
                    If Asc(e.KeyChar) = 61 Then
                        theCardSwipeStage = 20
                        e.Handled = True
                    End If

                    If theCardSwipeStage = 23 Or theCardSwipeStage = 24 Then
                        ExpMonthText.Text += e.KeyChar
                        theCardSwipeStage += 1
                        e.Handled = True
                    End If

                    If theCardSwipeStage = 21 Or theCardSwipeStage = 22 Then
                        ExpYearText.Text += e.KeyChar
                        theCardSwipeStage += 1
                        e.Handled = True
                    End If

                    If theCardSwipeStage = 20 Then
                        theCardSwipeStage = 21
                    End If

                End If

            End If

            If theCardSwipeStage = 0 And Asc(e.KeyChar) = 98 Then
                theCardSwipeStage = 1
            End If

            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' Selects the credit type from the first digit: 4 VISA, 5 Mastercard, 6 Discover, 3 AME.
    ''' </summary>
    Private Sub CardNumberText0_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CardNumberText0.TextChanged
        Dim X As Integer
        Dim tStr As String

        If ignoreThis = True Then Exit Sub

        If CardNumberText0.Text = "" Then Exit Sub

        tStr = ""

        If CardNumberText0.Text.Substring(0, 1) = "4" Then
            tStr = "VISA"
        ElseIf CardNumberText0.Text.Substring(0, 1) = "5" Then
            tStr = "Mastercard"
        ElseIf CardNumberText0.Text.Substring(0, 1) = "6" Then
            tStr = "Discover"
        ElseIf CardNumberText0.Text.Substring(0, 1) = "3" Then
            tStr = "AME"
        End If

        If tStr <> "" Then
            For X = 0 To CreditTypes.Items.Count - 1
                If tStr.ToUpper = CreditTypes.Items(X).ToString.Substring(0, tStr.Length).ToUpper Then
                    CreditTypes.SelectedIndex = X
                    Exit For
                End If
            Next
        End If

        If CardNumberText0.Text.Length = 4 Then
            CardNumberText1.Focus()
        End If
    End Sub

    Private Sub CardNumberText1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CardNumberText1.TextChanged
        If CardNumberText1.Text.Length = 4 Then
            CardNumberText2.Focus()
        End If
    End Sub

    Private Sub CardNumberText2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CardNumberText2.TextChanged
        If CardNumberText2.Text.Length = 4 Then
            CardNumberText3.Focus()
        End If
    End Sub

    Private Sub CardNumberText3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CardNumberText3.TextChanged
        If CardNumberText3.Text.Length = 4 Then
            If SwipeChk.Checked = True Then Exit Sub
            ExpMonthText.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Clears the card, its type (and so its service charge) and the swipe.
    ''' </summary>
    Private Sub ClrButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClrButn.Click
        ignoreThis = True
        CardNumberText0.Text = ""
        CardNumberText1.Text = ""
        CardNumberText2.Text = ""
        CardNumberText3.Text = ""

        ExpMonthText.Text = ""
        ExpYearText.Text = ""
        ignoreThis = False

        CreditTypes.SelectedIndex = -1
        ShowAmountDue()

        CardNumberText0.Focus()
        theCardSwipeStage = 0
        theTrack2 = ""
        inTrack2 = False
    End Sub

    ''' <summary>
    ''' Amount boxes take digits, Backspace and "." (Keys.Delete is 46); Enter moves on.
    ''' </summary>
    Private Sub CashAmtText_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CashAmtText.KeyPress, CheckAmttext.KeyPress, CreditAmtText.KeyPress, GCAmtText.KeyPress, DiscText.KeyPress, DonorAmtText.KeyPress, DonorCampText.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            SelectNextControl(sender, True, True, True, True)
            Exit Sub
        End If
        If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
            If Asc(e.KeyChar) <> Keys.Back And Asc(e.KeyChar) <> Keys.Delete Then
                e.Handled = True
                Exit Sub
            End If
        End If
        If Val(CType(sender, TextBox).Text) > 32000 Then
            e.Handled = True
        End If
    End Sub

    Private Sub ChkText_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkText.KeyPress, GCCardNumText.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            SelectNextControl(sender, True, True, True, True)
        End If
    End Sub

    Private Sub CIDText_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CIDText.KeyPress
        If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
            If Asc(e.KeyChar) <> Keys.Back Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub ExpMonthText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExpMonthText.TextChanged
        If ignoreThis = True Then Exit Sub
        If ExpMonthText.Text.Length = 2 Then ExpYearText.Focus()
    End Sub

    ''' <summary>
    ''' The security code is shown for card types whose Use_CID flag (index 200) is "Y". The
    ''' type's service charge changes the amount due.
    ''' </summary>
    Private Sub CreditTypes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreditTypes.SelectedIndexChanged
        If CreditTypes.SelectedIndex = -1 Then Exit Sub

        CardNumberText0.Focus()

        CIDLbl.Visible = False
        CIDText.Visible = False
        CIDText.Text = ""

        If CreditTypes.Text.Substring(200, 1) = "Y" Then
            CIDLbl.Visible = True
            CIDText.Visible = True
        End If

        ShowAmountDue()
    End Sub

    ''' <summary>
    ''' Turning swipe on clears the card fields and restarts the swipe stages.
    ''' </summary>
    Private Sub SwipeChk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SwipeChk.CheckedChanged
        If SwipeChk.Checked Then
            ignoreThis = True
            CardNumberText0.Text = ""
            CardNumberText1.Text = ""
            CardNumberText2.Text = ""
            CardNumberText3.Text = ""
            ExpMonthText.Text = ""
            ExpYearText.Text = ""
            ignoreThis = False
            CardNumberText0.Focus()
            theCardSwipeStage = 0
            theTrack2 = ""
            inTrack2 = False
        End If
        ShowAmountDue()
    End Sub

    Private Sub MailFeeCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MailFeeCheck.CheckedChanged, DonorAmtText.TextChanged
        ShowAmountDue()
    End Sub

    ''' <summary>
    ''' Sets the captions, resets the sale's discount, gift card and donation globals, lists the
    ''' active coupons of Coupons.mdb and the card types of [ServiceCharges] (laid out as in
    ''' frmMerchandise), fills a named customer's saved card in a credit sale when
    ''' autoFillCreditCard is on, and shows the amount due.
    ''' </summary>
    Private Sub frmPayment_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim ds As DataSet

        Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(useLanguage)

        Me.Text = My.Resources.myLabels.frm_Payment
        OKButn.Text = My.Resources.myControls.ok
        CancelButn.Text = My.Resources.myControls.cancel
        ApplyButn.Text = My.Resources.myControls.Apply
        ClrButn.Text = My.Resources.myControls.Clear

        DiscFrame.Text = My.Resources.myLabels.Discount_Coupon_Code
        FixedRadio.Text = My.Resources.myLabels.Fixed_Amount
        PercentRadio.Text = My.Resources.myLabels.Percent
        Label20.Text = My.Resources.myLabels.TOTAL
        Label21.Text = My.Resources.myLabels.Cash
        Label22.Text = My.Resources.myLabels.check1
        Label25.Text = My.Resources.myLabels.Check
        Label23.Text = My.Resources.myLabels.Apply_to_Credit
        Label2.Text = My.Resources.myLabels.Card_Number
        SwipeChk.Text = My.Resources.myLabels.Card_Swipe
        Label5.Text = My.Resources.myLabels.Expires
        CIDLbl.Text = My.Resources.myLabels.Card_Security_Code

        AmountTendered = ""
        For i = 0 To 255
            discData(i) = ""
        Next i
        discCoupon = "NONE"
        GCardCount = 0
        GCardAmount = 0
        glbDonorAmt = 0
        glbDonorCampID = -1
        DonorFrame.Visible = CanDoDonor

        CouponList.Items.Add(My.Resources.myLabels.MANUAL)
        CouponList.SelectedIndex = 0

        ds = theDBClass.getGlbDataset("MT_Dbases\Coupons.mdb", "SELECT * FROM [theCoupons]")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the COUPONs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
        ElseIf Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count <> 0 Then
            For i = 0 To ds.Tables(0).Rows.Count - 1
                If ds.Tables(0).Rows(i)("couponActive") Then CouponList.Items.Add(ds.Tables(0).Rows(i)("couponNumber"))
            Next
            ds.Dispose()
        End If

        ds = theDBClass.getDatasetSubset(1, "SELECT * FROM [ServiceCharges]", "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the THE_SERVICECharges: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
        ElseIf Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count <> 0 Then
            For i = 0 To ds.Tables(0).Rows.Count - 1
                If ds.Tables(0).Rows(i)("CardType") = "MAILINGFEE" Then
                    If Not hasMail Then
                        hasMail = True
                        mailAmt = ds.Tables(0).Rows(i)("ServiceChargeAmt")
                        mailType = ds.Tables(0).Rows(i)("ServiceChargeType")
                    End If
                ElseIf ds.Tables(0).Rows(i)("CardType") = "ALWAYS" Then
                    If Not hasAlways Then
                        hasAlways = True
                        alwaysAmt = ds.Tables(0).Rows(i)("ServiceChargeAmt")
                        alwaysType = ds.Tables(0).Rows(i)("ServiceChargeType")
                    End If
                Else
                    Dim CardName As String
                    CardName = ds.Tables(0).Rows(i)("CardType") & Space(150 - ds.Tables(0).Rows(i)("CardType").ToString.Length)
                    CardName = CardName & ds.Tables(0).Rows(i)("ServiceChargeAmt")
                    CardName = CardName + Space(200 - CardName.Length)
                    CardName = CardName & IIf(ds.Tables(0).Rows(i)("Use_CID"), "Y", "N")
                    CreditTypes.Items.Add(CardName & "|" & ds.Tables(0).Rows(i)("ServiceChargeType"))
                End If
            Next
            ds.Dispose()
        End If
        MailFeeCheck.Visible = hasMail And HiddenList.Items.Count <> 0

        If CStr(Tag) = "CREDIT" And glbAutoFillCreditCard And Not (glbCustomerID = -1) And Not (glbCustomerID = 0) Then
            Dim custCmd As New OleDb.OleDbCommand("SELECT * FROM [theCustomers] WHERE [CustomerID]=?", theDBClass.CustomerDBConn)
            custCmd.Parameters.AddWithValue("@CustomerID", glbCustomerID)
            ds = New DataSet
            Using adapter As New OleDb.OleDbDataAdapter(custCmd)
                adapter.Fill(ds)
            End Using
            If ds.Tables(0).Rows.Count <> 0 Then
                If Not IsDBNull(ds.Tables(0).Rows(0)("CreditCardNumber")) AndAlso ds.Tables(0).Rows(0)("CreditCardNumber") <> "" Then
                    Dim enc As New cypher
                    Dim sCC As String = enc.DecryptString(ds.Tables(0).Rows(0)("CreditCardNumber"), "<ENCRYPTION_KEY>", "<ENCRYPTION_IV>")
                    CardNumberText0.Text = sCC.Substring(0, 4)
                    CardNumberText1.Text = sCC.Substring(4, 4)
                    CardNumberText2.Text = sCC.Substring(8, 4)
                    CardNumberText3.Text = sCC.Substring(12)

                    If Not IsDBNull(ds.Tables(0).Rows(0)("CardExpires")) AndAlso ds.Tables(0).Rows(0)("CardExpires") <> "" Then
                        Dim tsString() As String = ds.Tables(0).Rows(0)("CardExpires").ToString.Split("/"c)
                        ExpMonthText.Text = tsString(0)
                        ExpYearText.Text = tsString(1)
                    End If
                End If
                ds.Dispose()
            End If
        End If

        If Tag Is Nothing Then Exit Sub

        If OrigLbl.Text = "" Then OrigLbl.Text = "Original Amount: " & theDBClass.GetCurrencySymbol & Format(origAmount, "0.00")
        ShowAmountDue()
    End Sub

End Class
