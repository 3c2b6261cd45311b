' Takes payment for either a merchandise sale or the sale of a new gift card, chosen by the shared
' doGiftCard value (2 for a gift card sale). frmMerchandise_Load fills the credit type list from
' ServiceCharges, switches the layout for gift card mode and prefills buyer and stored card fields
' from theCustomers when glbCustomerID is set. KeyPress and TextChanged handlers filter input,
' upper-case buyer fields, move focus along a fixed chain and decode card-reader keystrokes
' through theCardSwipeStage. AcceptButn_Click validates the tenders, authorizes any card share
' through CreditCls, writes the database rows, offers a receipt from PrintReceiptTicket and then
' disposes the form. The shared ignoreThis flag is raised while code rewrites text boxes so the
' change handlers skip that work.
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Public Class frmMerchandise
    ''' <summary>
    ''' Swipe decoder state used by CardNumberText0_KeyPress: 0 waits for a lowercase "b"; 1 to 16
    ''' each let one typed character into the focused card box; 17 swallows characters until "="; 21
    ''' and 22 append to ExpYearText, 23 and 24 to ExpMonthText; 25 and above swallow the rest.
    ''' ClrButn_Click and SwipeChk_CheckedChanged put it back to 0.
    ''' </summary>
    Dim theCardSwipeStage As Integer

    ''' <summary>
    ''' Shared handle to the open instance, assigned in frmMerchandise_Load, which lets code outside
    ''' this form reach its controls.
    ''' </summary>
    Public Shared form As frmMerchandise

    ''' <summary>
    ''' Validates the tenders, authorizes any card share, records the sale and disposes the form;
    ''' each validation failure shows a message and returns with the form still open and its inputs
    ''' kept. doGiftCard = 2 takes the gift card sale path, any other value the merchandise path,
    ''' and only 0 triggers the merchandise card checks further down.
    ''' </summary>
    Private Sub AcceptButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AcceptButn.Click

        Dim Auth As String
        Dim Credit As New CreditCls
        Dim CNum As String
        Dim ExpDate As String
        Dim Rcount As Integer
        Dim TrackDataString As String
        Dim purchaseAmount As Decimal
        Dim response As Integer

        Dim sCC As String
        Dim enc As New cypher
        Dim crAuth As String
        Dim finSeq As String
        Dim AGCDataset As DataSet
        Dim AGCAmount As Decimal
        Dim Descrip As String


        ' doAddGiftCard checks the new card number and amount and fills the shared GCardCount,
        ' GCComp, GCardAmount and GCardNumbers(0) used by the inserts below; a non-zero result
        ' jumps to Outahere, past the Dispose call, so the operator can correct the entry.
        If doGiftCard = 2 Then

            response = doAddGiftCard()
            If response <> 0 Then GoTo Outahere

            ' Also, let's verify the amounts entered are defined, and take care of that...
            CashAmttext.Focus()

            ' Sums cash, check and card tenders while TrackDataString keeps them as
            ' "cash|check|card"; for cash 20, check 0 and card 30 the string is "20|0|30" and
            ' purchaseAmount is 50. Val reads only the leading numeric part of a box and gives 0
            ' for an empty one.
            purchaseAmount = Val(CashAmttext.Text)
            TrackDataString = purchaseAmount & "|"

            purchaseAmount += CDec(Val(CheckAmtText.Text))
            TrackDataString &= CDec(Val(CheckAmtText.Text)) & "|"

            purchaseAmount += CDec(Val(CCAmtText.Text))
            TrackDataString &= CDec(Val(CCAmtText.Text))

            glbCheckNumber = ChkText.Text

            ' CreditAmttext holds the amount due as set by NewAmountText_TextChanged or
            ' CompCardChk_CheckedChanged (card value, any mailing fee, or 0 for a complimentary
            ' card), so the tenders must add up to it exactly; a complimentary card with no fee
            ' needs every tender left at 0.
            If purchaseAmount <> CDec(Val(CreditAmttext.Text)) Then
                MsgBox("The amounts tendered do not match the AMOUNT DUE...", MsgBoxStyle.Information, "Sorry")
                Exit Sub
            End If

            ' Fixed description that becomes the charge comment passed to CreditCls for a gift
            ' card sale.
            ChargeDesc.Text = "Theater Gift Card"

        Else
            ' Merchandise tenders: TrackDataString records only cash, check and card, while
            ' purchaseAmount also adds the gift card amount; cash 10 plus gift card 15 gives
            ' "10|0|0" and a total of 25.
            TrackDataString = CDec(Val(CashAmttext.Text)) & "|"

            purchaseAmount = Val(CashAmttext.Text)
            TrackDataString &= CDec(Val(CheckAmtText.Text)) & "|"

            purchaseAmount += CDec(Val(CheckAmtText.Text))
            TrackDataString &= CDec(Val(CCAmtText.Text))

            purchaseAmount += CDec(Val(CCAmtText.Text))
            purchaseAmount += CDec(Val(GCAmtText.Text))

            ' Buyer last name, first name, address and zip are required only when part of the sale
            ' goes on a card, because they feed the CreditCls fields set before authorization.
            If Val(CCAmtText.Text) <> 0 Then
                If InfoText0.Text = "" Then
                    MsgBox("Please enter a Last Name...", MsgBoxStyle.Information, "Sorry")
                    InfoText0.Focus()
                    Exit Sub
                End If
                If InfoText1.Text = "" Then
                    MsgBox("Please enter a First Name...", MsgBoxStyle.Information, "Sorry")
                    InfoText1.Focus()
                    Exit Sub
                End If
                If InfoText2.Text = "" Then
                    MsgBox("Please enter an Address...", MsgBoxStyle.Information, "Sorry")
                    InfoText2.Focus()
                    Exit Sub
                End If
                If InfoText3.Text = "" Then
                    MsgBox("Please enter a Zipcode...", MsgBoxStyle.Information, "Sorry")
                    InfoText3.Focus()
                    Exit Sub
                End If
            End If

            ' The description is also used as the charge comment and inside the Financials memo
            ' built after authorization.
            If ChargeDesc.Text = "" Then
                MsgBox("Please enter an item sales description...", MsgBoxStyle.Information, "Sorry")
                ChargeDesc.Focus()
                Exit Sub
            End If

            ' A zero amount due stops the sale here, before the tender total is compared with it.
            If Val(CreditAmttext.Text) = 0 Then
                MsgBox("Please enter an Amount Due...", MsgBoxStyle.Information, "Sorry")
                CreditAmttext.Focus()
                Exit Sub
            End If

            ' WARNING!!!!!! At the moment, this is NOT programmed to be able to modify an existing gift card, but to only deduct!
            ' Also note that currently, any customer can use any gift card!

            ' Make sure they actually know the gift card amount the customer purchases... 

            If purchaseAmount <> CDec(Val(CreditAmttext.Text)) Then
                ' Reached when the summed tenders, gift card included, differ from the amount due
                ' by any amount, even one cent.
                MsgBox("The amounts tendered do not match the AMOUNT DUE...", MsgBoxStyle.Information, "Sorry")
                Exit Sub
            End If

            ' Next, if gift card used, make sure we have the amount available on that card
            If GCCardNumText.Text <> "" Or Val(GCAmtText.Text) <> 0 Then
                ' Redemption check runs when either a card number or a gift card amount is
                ' entered; the card ID is trimmed and single quotes doubled before going into the
                ' SQL text, and the same trimmed ID is the key of the balance UPDATE after the
                ' sale.
                AGCDataset = New DataSet
                AGCDataset = theDBClass.getDatasetSubset(0, "SELECT [GiftCardAmount], [LastTransactionType] FROM [GiftCardsTbl] WHERE [GiftCardID]='" & GCCardNumText.Text.Trim.Replace("'", "''") & "'", "")

                ' A non-empty DBErrorString after a query is treated as failure throughout this
                ' form.
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the THE_CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Exit Sub
                End If

                ' AGCAmount keeps the card's balance for the rest of this click; the balance
                ' UPDATE after the sale subtracts from this value rather than reading the row
                ' again.
                AGCAmount = 0
                If Not AGCDataset Is Nothing AndAlso AGCDataset.Tables(0).Rows.Count <> 0 Then
                    AGCAmount = AGCDataset.Tables(0).Rows(0)("GiftCardAmount")

                    ' LastTransactionType 3 marks a card with nothing left; the balance UPDATE
                    ' below writes 3 whenever a redemption brings the balance to 0 or less.
                    If AGCDataset.Tables(0).Rows(0)("LastTransactionType") = 3 Then
                        MsgBox("This Card has been completely Redeemed, Please use another or some other form of payment!", MsgBoxStyle.Exclamation, "Sorry")
                        GCAmtText.Focus()
                        GCAmtText.SelectionStart = 0
                        GCAmtText.SelectionLength = GCAmtText.Text.Length
                        Exit Sub
                    End If

                    AGCDataset.Clear()
                    AGCDataset.Dispose()
                    AGCDataset = Nothing
                Else
                    ' No GiftCardsTbl row has this ID: the card is refused and the amount box is
                    ' selected for re-entry.
                    MsgBox("This Card Number can not be found, Please check the entry and try again!" + vbCrLf + vbCrLf + "Please use another card and number...", MsgBoxStyle.Exclamation, "Sorry")
                    GCAmtText.Focus()
                    GCAmtText.SelectionStart = 0
                    GCAmtText.SelectionLength = GCAmtText.Text.Length
                    Exit Sub
                End If

                ' The balance must cover the amount to redeem; with 20 left and 25 entered the
                ' sale is refused and the message shows the currency symbol from theDBClass
                ' followed by 20.
                If AGCAmount < CDec(Val(GCAmtText.Text)) Then
                    MsgBox("This gift card's value is less than the amount entered..." & vbCrLf & vbCrLf & "(The amount remaining on this card is: " & theDBClass.GetCurrencySymbol & AGCAmount & ")", MsgBoxStyle.Information, "Sorry")
                    GCAmtText.Focus()
                    GCAmtText.SelectionStart = 0
                    GCAmtText.SelectionLength = GCAmtText.Text.Length
                    Exit Sub
                End If

                ' Assign blank 'CUSTOMER' code...
                ' -------------------------------
                glbCustomerID = 0
                ' -------------------------------

            End If

        End If

        ' Defaults for a sale with no card share: the empty card number is still encrypted and
        ' stored, and an empty crAuth is turned into "-1" further down.
        crAuth = ""
        sCC = ""
        CNum = ""
        ExpDate = ""

        ' Merchandise card checks; each one stops the click with focus on the field to fix.
        If doGiftCard = 0 And Val(CCAmtText.Text) <> 0 Then
            If Val(CreditAmttext.Text) <> 0 And CreditTypes.SelectedIndex = -1 Then
                MsgBox("Please select a credit card 'type'...", MsgBoxStyle.Information, "Sorry")
                CreditTypes.Focus()
                Exit Sub
            End If

            If CreditAmttext.Text = "" Or Val(CreditAmttext.Text) = 0 Then
                MsgBox("Please enter a Credit Card Amount...", MsgBoxStyle.Information, "Sorry")
                CreditAmttext.Focus()
                Exit Sub
            End If

            ' All four card number boxes must be non-empty; their lengths are not checked here.
            If Val(CreditAmttext.Text) <> 0 And (CardNumberText0.Text = "" Or CardNumberText1.Text = "" Or CardNumberText2.Text = "" Or CardNumberText3.Text = "") Then
                MsgBox("You have entered an amount to charge against a credit card but have *not* entered a completed card number.", MsgBoxStyle.Information, "Sorry")
                CardNumberText0.Focus()
                Exit Sub
            End If

            ' --------
            ' NOTE: FOR FORMER SERVJCE TYPES that HAVE BEEN UPDATED WITH NEW FIELDs we need to check that!!!!

            If Val(CreditAmttext.Text) <> 0 And VB.Mid(CreditTypes.Text, 201, 1) = "Y" Then
                ' Mid is 1-based, so position 201 is the same Y/N Use_CID character that
                ' frmMerchandise_Load packs at zero-based index 200 of each credit type entry;
                ' when it is set, a code that is not exactly three characters needs the operator's
                ' Yes to go on.
                If Len(CIDText.Text) <> 3 Then
                    response = MsgBox("Continue with this Credit Card purchase without a 'Card Security Code' ?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Are You Sure?")
                    If response = vbNo Then
                        CIDText.Focus()
                        Exit Sub
                    End If
                End If
            End If

        End If

        ' Gift card sale card checks key on CCAmtText, the card share of the tender, because in
        ' this mode CreditAmttext is the whole amount due split across cash, check and card.
        If doGiftCard = 2 And Val(CCAmtText.Text) > 0 Then


            If Val(CCAmtText.Text) <> 0 And CreditTypes.SelectedIndex = -1 Then
                MsgBox("Please select a credit card 'type'...", MsgBoxStyle.Information, "Sorry")
                CreditTypes.Focus()
                Exit Sub
            End If

            If CCAmtText.Text = "" Or Val(CCAmtText.Text) = 0 Then
                MsgBox("Please enter a Credit Card Amount...", MsgBoxStyle.Information, "Sorry")
                CCAmtText.Focus()
                Exit Sub
            End If

            If Val(CCAmtText.Text) <> 0 And (CardNumberText0.Text = "" Or CardNumberText1.Text = "" Or CardNumberText2.Text = "" Or CardNumberText3.Text = "") Then
                MsgBox("You have entered an amount to charge against a credit card but have *not* entered a completed card number.", MsgBoxStyle.Information, "Sorry")
                CardNumberText0.Focus()
                Exit Sub
            End If

            ' --------
            ' NOTE: FOR FORMER SERVJCE TYPES that HAVE BEEN UPDATED WITH NEW FIELDs we need to check that!!!!

            If Val(CCAmtText.Text) <> 0 And VB.Mid(CreditTypes.Text, 201, 1) = "Y" Then
                If CIDText.Text.Length <> 3 Then
                    response = MsgBox("Continue with this Credit Card purchase without a 'Card Security Code' ?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Are You Sure?")
                    If response = vbNo Then
                        CIDText.Focus()
                        Exit Sub
                    End If
                End If
            End If

        End If

        ' And binds tighter than Or, so this reads (merchandise with a non-zero card amount) or
        ' (gift card sale with a positive card amount), matching the two validation blocks above.
        If doGiftCard = 0 And Val(CCAmtText.Text) <> 0 Or doGiftCard = 2 And Val(CCAmtText.Text) > 0 Then
            CNum = CNum & CardNumberText0.Text
            CNum = CNum & CardNumberText1.Text
            CNum = CNum & CardNumberText2.Text
            CNum = CNum & CardNumberText3.Text

            ' Joins the four boxes, e.g. "4111", "1111", "1111" and "1111" into one 16-digit
            ' string; Trim strips only outer spaces.
            CNum = Trim(CNum)
            ' Expiry as MM/YY with zero padding: month "7" and year "5" give "07/05", and empty
            ' boxes give "00/00".
            ExpDate = Format(Val(ExpMonthText.Text), "00") & "/" & Format(Val(ExpYearText.Text), "00")

            If doGiftCard = 2 Then
                ' A gift card sale takes its street from CustomerText1 and zip from CustomerText5.
                ' The street must start with a digit or contain PO, P O or P.O.; otherwise
                ' CustomerText2 is tried and must have a numeric first word or a PO form, e.g.
                ' "MAIN ST" then "12 ELM" sends "12 ELM".
                Credit.setStreet = CustomerText1.Text
                If Not (IsNumeric(CustomerText1.Text.Substring(0, 1))) AndAlso CustomerText1.Text.ToUpper.IndexOf("PO") = -1 And CustomerText1.Text.ToUpper.IndexOf("P O") = -1 And CustomerText1.Text.ToUpper.IndexOf("P.O.") = -1 Then
                    If CustomerText2.Text <> "" Then
                        If Not (IsNumeric(CustomerText2.Text.Split(" "c)(0))) AndAlso CustomerText2.Text.ToUpper.IndexOf("PO") = -1 And CustomerText2.Text.ToUpper.IndexOf("P O") = -1 And CustomerText2.Text.ToUpper.IndexOf("P.O.") = -1 Then
                            MsgBox("The Address Line seems improperly entered (no street number or PO Box?)", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Sorry")
                            CustomerText2.Focus()
                            Exit Sub
                        Else
                            Credit.setStreet = CustomerText2.Text
                        End If
                    Else
                        MsgBox("The Address Line seems improperly entered (no street number or PO Box?)", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Sorry")
                        CustomerText2.Focus()
                        Exit Sub
                    End If
                End If
                Credit.setZip = CustomerText5.Text
                ' The amount charged is the card share only, not the amount due.
                Credit.theAmount = Val(CCAmtText.Text)
            Else
                ' A merchandise sale sends last and first name as well as street from the buyer
                ' boxes on this form; the gift card branch above sets no names.
                Credit.setStreet = InfoText2.Text
                Credit.setLName = InfoText0.Text
                Credit.setFName = InfoText1.Text
                ' This uses the same street-number or PO Box rule as the gift card branch, applied
                ' to the buyer address entered on this form.
                If Not (IsNumeric(InfoText2.Text.Substring(0, 1))) AndAlso InfoText2.Text.ToUpper.IndexOf("PO") = -1 And InfoText2.Text.ToUpper.IndexOf("P O") = -1 And InfoText2.Text.ToUpper.IndexOf("P.O.") = -1 Then
                    If CustomerText2.Text <> "" Then
                        If Not (IsNumeric(CustomerText2.Text.Split(" "c)(0))) AndAlso CustomerText2.Text.ToUpper.IndexOf("PO") = -1 And CustomerText2.Text.ToUpper.IndexOf("P O") = -1 And CustomerText2.Text.ToUpper.IndexOf("P.O.") = -1 Then
                            MsgBox("The Address Line seems improperly entered (no street number or PO Box?)", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Sorry")
                            CustomerText2.Focus()
                            Exit Sub
                        Else
                            Credit.setStreet = CustomerText2.Text
                        End If
                    Else
                        MsgBox("The Address Line seems improperly entered (no street number or PO Box?)", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Sorry")
                        InfoText2.Focus()
                        Exit Sub
                    End If
                End If
                ' Zip comes from InfoText3 and the charged amount is the card share, not the total
                ' due.
                Credit.setZip = InfoText3.Text
                Credit.theAmount = Val(CCAmtText.Text)
            End If

            Credit.setCOMMENT = ChargeDesc.Text

            Credit.theCreditCardNumber = CNum
            Credit.theCreditCardExpires = ExpDate

            Credit.setCID = CIDText.Text

            ' getAuth runs the authorization; the outcome is read from CreditAuthDetail
            ' (ErrNumber, ErrDescr, authNumber, PNRef).
            Auth = Credit.getAuth

            ' A non-zero ErrNumber is a decline or error: a CREDIT DENIED row with the error text,
            ' quotes doubled, is written to Transactions, any failure writing it is ignored, and
            ' the click ends with no sale recorded.
            If CreditAuthDetail.ErrNumber <> 0 Then
                Try
                    theDBClass.doTransaction("INSERT INTO [Transactions] ([Timestamp],[TransType], [LoginName], [Amount], [CustomerID], [Seats], [Show], [Performance], [MEMO] ) VALUES ('" & Format(Now, "MM/dd/yy hh:mm:ss tt") & "', 'CREDIT DENIED', '" & glbLoginName & "', '" & Credit.theAmount & "', " & glbCustomerID & ",'','','', 'ERROR RETURNED FROM AUTHORIZATION WAS: " & Replace(CreditAuthDetail.ErrDescr, "'", "''") & "');")
                Catch ex As Exception

                End Try
                MsgBox("Credit Card Authority Returned This Error: " + CreditAuthDetail.ErrDescr + vbCrLf + vbCrLf + "You may have mis-entered the credit card number, please re-check all fields.", MsgBoxStyle.Critical, "Sorry")
                Exit Sub
            End If

            If CreditAuthDetail.ErrNumber <> 0 Then
                Try
                    theDBClass.doTransaction("INSERT INTO [Transactions] ([Timestamp],[TransType], [LoginName], [Amount], [CustomerID], [Seats], [Show], [Performance], [MEMO] ) VALUES ('" & Format(Now, "MM/dd/yy hh:mm:ss tt") & "', 'CREDIT DENIED', '" & glbLoginName & "', '" & Credit.theAmount & "', " & glbCustomerID & ",'','','', 'ERROR RETURNED FROM AUTHORIZATION WAS: " & CreditAuthDetail.ErrDescr & "');")
                Catch ex As Exception

                End Try

                MsgBox("Credit Card Authority Returned This Error: " + CreditAuthDetail.ErrDescr, MsgBoxStyle.Critical, "Sorry")

                Exit Sub

            Else
                ' On success the authorization and reference codes are kept for the financial row;
                ' "NO_AUTH" in either one suppresses the reference code message.
                crAuth = CreditAuthDetail.authNumber
                sCC = CreditAuthDetail.PNRef

                If sCC <> "NO_AUTH" And crAuth <> "NO_AUTH" Then
                    MsgBox("Reference Code:" + sCC, MsgBoxStyle.OkOnly, _
                           "Credit Card Authorized")
                End If

            End If

        End If

        ' A sale with no card share stores "-1" as its authorization code.
        If crAuth = "" Then crAuth = CStr(-1)

        ' finSeq joins the date and time parts without padding, so month 3, day 7 and hour 9
        ' contribute "379"; it is the gift card memo and the GCFinancials memo, and is replaced by
        ' a buyer description for merchandise.
        finSeq = Year(Now) & Month(Now) & Microsoft.VisualBasic.Day(Now) & Hour(Now) & Minute(Now) & Second(Now)
        ' From here on purchaseAmount is the amount due; the checks above already required the
        ' summed tenders to equal it.
        purchaseAmount = Val(CreditAmttext.Text)

        If doGiftCard = 2 Then

            ' Purchase amount is our amount received.the card will have the amount, transaction code, a memo field, and... how 'bout the customer and their ID#?

            '  Also, if we're selling the gift up, we need to activate a new customer Number

            Dim AGiftCardDataset As DataSet
            Dim RSeq As Integer

            AGiftCardDataset = New DataSet
            ' Reads GiftCardsTbl CustomerID values matching the customer ID followed by an
            ' underscore pattern; new card IDs are written as customer ID, underscore, sequence
            ' number.
            AGiftCardDataset = theDBClass.getDatasetSubset(0, "SELECT [CustomerID] FROM [GiftCardsTbl] WHERE [CustomerID] LIKE '" & glbCustomerID & "_%'", "")

            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the THE_CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Exit Sub
            End If

            RSeq = 0
            If Not AGiftCardDataset Is Nothing AndAlso AGiftCardDataset.Tables(0).Rows.Count <> 0 Then

                ' Keeps the highest number found after the first underscore; rows "12_1" and
                ' "12_4" leave RSeq at 4, so the new card gets "12_5". With no rows RSeq stays 0
                ' and the first card gets sequence 1.
                For Rcount = 0 To AGiftCardDataset.Tables(0).Rows.Count - 1

                    If Val(AGiftCardDataset.Tables(0).Rows(Rcount)("CustomerID").ToString.Substring(AGiftCardDataset.Tables(0).Rows(Rcount)("CustomerID").ToString.IndexOf("_") + 1)) > RSeq Then
                        RSeq = Val(AGiftCardDataset.Tables(0).Rows(Rcount)("CustomerID").ToString.Substring(AGiftCardDataset.Tables(0).Rows(Rcount)("CustomerID").ToString.IndexOf("_") + 1))
                    End If

                Next Rcount

            End If


            ' Assign Gift Card a Customer Code and update the GiftCardsTbl Table, then create the transactions..
            '  --------------------------------
            Descrip = "SOLD_GC"
            ' response is reused as the PurchCategory code concatenated into the GCFinancials SQL:
            ' 50 for a sold card, 57 for a complimentary one.
            response = "50" ' 50: Gift CARD

            ' doAddGiftCard stored CompCardChk.Checked in GCComp, and True converts to -1 in VB,
            ' hence this test.
            If GCComp = -1 Then
                response = "57" ' 57 = "COMPLIMENTARY GIFT CARD CREATION"
            End If

            RSeq = RSeq + 1

            Dim myCommand As New OleDbCommand
            myCommand.Connection = theDBClass.CustomerDBConn
            ' OleDb binds ? placeholders by position, not by the names given to AddWithValue, so
            ' the parameters below must stay in placeholder order; the date is inlined through
            ' JetDate between # marks and LastTransactionType starts at 0.
            myCommand.CommandText = "INSERT INTO [GiftCardsTbl] ([CustomerID], [GiftCardID], [GiftCardAmount], [LastTransactionDate], [LastTransactionType], [SoldInProject], [MemoField]) VALUES (?, ?, ?, #" & JetDate(Now()) & "#, '" & 0 & "', ?, ?)"
            myCommand.Parameters.Clear()
            ' CustomerID is the customer ID plus "_" and the next sequence, e.g. "12_5".
            myCommand.Parameters.AddWithValue("@CustomerID", glbCustomerID & "_" & RSeq)
            myCommand.Parameters.AddWithValue("@GiftCardID", CStr(GCardNumbers(0)))
            myCommand.Parameters.AddWithValue("@GiftCardAmount", CStr(GCardAmount))
            myCommand.Parameters.AddWithValue("@SoldInProject", thisProject & ".mdb")
            myCommand.Parameters.AddWithValue("@MemoField", finSeq)
            ' A failed card insert is reported but does not stop the financial record below or the
            ' Dispose at the end.
            Try
                myCommand.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("The gift card could not be created: " & ex.Message, MsgBoxStyle.Critical, "Sorry")
            End Try

            ' Same positional rule: ten ? placeholders filled in order by the ten parameters
            ' below, with PurchCategory and CustomerID concatenated into the text.
            myCommand.CommandText = "INSERT INTO [GCFinancials] ([TotalAmtThisSale], [TransactionType], [timestamp],  [CreditCardNumber],[PNRef],[AuthCode],[TotalForSale],[Memo], [PurchCategory], [CustomerID], [AmountThisSeat], [GiftCardID]) VALUES (?, ?, ?, ?, ?, ?, ?, ?, " & response & ", " & glbCustomerID & ", ?, ?)"
            myCommand.Parameters.Clear()
            myCommand.Parameters.AddWithValue("@TotalAmtThisSale", CStr(purchaseAmount))
            myCommand.Parameters.AddWithValue("@TransactionType", Descrip)
            myCommand.Parameters.AddWithValue("@timestamp", Format(Now, "MM/dd/yy hh:mm:ss tt"))
            ' The card number is encrypted with cypher using the same key and salt arguments that
            ' PrintReceiptTicket and frmMerchandise_Load pass to DecryptString, so those reads
            ' depend on this exact pair.
            myCommand.Parameters.AddWithValue("@CreditCardNumber", CStr(enc.EncryptString(CNum, "CARD_KEY_PLACEHOLDER", "CARD_SALT_PLACEHOLDER")))
            myCommand.Parameters.AddWithValue("@PNRef", sCC)
            myCommand.Parameters.AddWithValue("@AuthCode", crAuth)
            ' TotalForSale keeps the cash|check|card breakdown built at the top of the click.
            myCommand.Parameters.AddWithValue("@TotalForSale", TrackDataString)
            myCommand.Parameters.AddWithValue("@Memo", finSeq)
            myCommand.Parameters.AddWithValue("@AmountThisSeat", CStr(GCardAmount))
            myCommand.Parameters.AddWithValue("@GiftCardID", CStr(GCardNumbers(0)))
            Try
                myCommand.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("The sale could not be recorded: " & ex.Message, MsgBoxStyle.Critical, "Sorry")
            End Try


            ' --------------------------------


            GCardCount = 0
            ' Clears the shared gift card values so a later sale does not reuse them.
            GCardAmount = 0
            GCComp = 0


            ' MsgBox returns a MsgBoxResult that is stored in the Integer response and compared
            ' with vbYes.
            response = MsgBox("Print Receipt?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Gift Card Receipt")
            If response = vbYes Then
                ' CCAmtText is passed so the receipt prints a card number only when part of the
                ' sale went on a card.
                PrintReceiptTicket(purchaseAmount, CCAmtText.Text)
            End If

            MsgBox("Gift Card Sale Complete!", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "OK!")

        Else


            ' Merchandise memo, e.g. "LAST, FIRST purchased MUG", built from the upper-cased buyer
            ' boxes and the description.
            finSeq = InfoText0.Text & ", " & InfoText1.Text & " purchased " & ChargeDesc.Text

            Descrip = "MERCH"
            response = 9

            Dim myCommand As New OleDbCommand
            ' Merchandise rows go to Financials through ProjectDBConn, while gift card tables are
            ' reached through CustomerDBConn.
            myCommand.Connection = theDBClass.ProjectDBConn
            ' Ten ? placeholders filled in the order of the parameters below; PurchCategory 9 and
            ' the customer ID are concatenated into the text.
            myCommand.CommandText = "INSERT INTO [Financials] ([CreditCardNumber],[PNRef],[AuthCode],[TotalAmtThisSale], [TransactionType], [timestamp], [CheckNumber], [TotalForSale],[Memo], [PurchCategory], [CustomerID], [AmountThisSeat]) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, " & response & ", " & glbCustomerID & ", ?)"
            myCommand.Parameters.Clear()
            myCommand.Parameters.AddWithValue("@CreditCardNumber", CStr(enc.EncryptString(CNum, "CARD_KEY_PLACEHOLDER", "CARD_SALT_PLACEHOLDER")))
            myCommand.Parameters.AddWithValue("@PNRef", sCC)
            myCommand.Parameters.AddWithValue("@AuthCode", crAuth)
            myCommand.Parameters.AddWithValue("@TotalAmtThisSale", CStr(purchaseAmount))
            myCommand.Parameters.AddWithValue("@TransactionType", Descrip)
            myCommand.Parameters.AddWithValue("@timestamp", Format(Now, "MM/dd/yy hh:mm:ss tt"))
            myCommand.Parameters.AddWithValue("@CheckNumber", CStr(glbCheckNumber))
            myCommand.Parameters.AddWithValue("@TotalForSale", TrackDataString)
            myCommand.Parameters.AddWithValue("@Memo", finSeq)
            myCommand.Parameters.AddWithValue("@AmountThisSeat", CStr(GCardCount))
            Try
                myCommand.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("The sale could not be recorded: " & ex.Message, MsgBoxStyle.Critical, "Sorry")
            End Try

            ' Redemption: the new balance is the balance read during validation minus the amount
            ' used, and the type becomes 3 at 0 or below, 1 otherwise. With 40 on the card,
            ' spending 40 writes 0 and type 3 so later redemptions are refused; spending 15 writes
            ' 25 and type 1.
            If Val(GCAmtText.Text) <> 0 Then
                myCommand.Connection = theDBClass.CustomerDBConn
                myCommand.CommandText = "UPDATE [GiftCardsTbl] SET [GiftCardAmount]=?, [LastTransactionType]=" & IIf(AGCAmount - CDec(GCAmtText.Text) <= 0, 3, 1) & ", [LastTransactionDate]=? " & " WHERE [GiftCardID]=?"
                myCommand.Parameters.Clear()
                myCommand.Parameters.AddWithValue("@GiftCardAmount", AGCAmount - CDec(GCAmtText.Text))
                ' LastTransactionDate is written as formatted text here, while the gift card
                ' insert uses a JetDate literal.
                myCommand.Parameters.AddWithValue("@LastTransactionDate", Format(Now, "MM/dd/yy hh:mm:ss tt"))
                myCommand.Parameters.AddWithValue("@GiftCardID", GCCardNumText.Text.Trim)
                Try
                    myCommand.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("The gift card balance could not be updated: " & ex.Message, MsgBoxStyle.Critical, "Sorry")
                End Try
            End If


            response = MsgBox("Print Receipt?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Merchandise Receipt")
            If response = vbYes Then

                PrintReceiptTicket(purchaseAmount, CCAmtText.Text)
            End If


            MsgBox("Merchandise Sale Complete!", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "OK!")

        End If

        GCardCount = 0
        ' Disposing closes the form; Outahere sits after it so a failed doAddGiftCard leaves the
        ' form open.
        Dispose()

Outahere:

    End Sub

    Private Sub CANCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Clears the shared customer and mode values so the next opening of this form starts as a
        ' plain merchandise sale with no customer.
        glbCustomerID = 0 ' Don't need the user ID any more

        doGiftCard = 0

        Dispose()
    End Sub

    ''' <summary>
    ''' Shared KeyPress handler of all four card boxes; with SwipeChk checked it steps
    ''' theCardSwipeStage so a reader typing a track as keystrokes fills the card boxes and expiry.
    ''' With SwipeChk off, keys pass through untouched.
    ''' </summary>
    Private Sub CardNumberText0_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CardNumberText0.KeyPress, CardNumberText2.KeyPress, CardNumberText1.KeyPress, CardNumberText3.KeyPress
        If SwipeChk.Checked = True Then

            If theCardSwipeStage > 0 Then

                ' Stages 1 to 16 let the key through unhandled, so exactly 16 characters land in
                ' the card boxes while their TextChanged handlers move focus every four.
                If theCardSwipeStage < 17 Then
                    theCardSwipeStage += 1
                    Exit Sub
                Else
                    ' An "=" (code 61) ends the number field; stage 20 becomes 21 at the bottom of
                    ' this same key press, so the next two characters go to the year and the two
                    ' after that to the month.
                    If Asc(e.KeyChar) = 61 Then
                        theCardSwipeStage = 20
                        e.Handled = True
                    End If

                    If theCardSwipeStage = 23 Or theCardSwipeStage = 24 Then
                        ExpMonthText.Text += e.KeyChar
                        theCardSwipeStage += 1
                        e.Handled = True
                    End If

                    ' Placed after the month block, so a stage bumped here from 22 to 23 is not
                    ' also taken as a month digit in the same key press.
                    If theCardSwipeStage = 21 Or theCardSwipeStage = 22 Then
                        ExpYearText.Text += e.KeyChar
                        theCardSwipeStage += 1
                        e.Handled = True
                    End If

                    ' Moves past the "=" itself without storing it.
                    If theCardSwipeStage = 20 Then
                        theCardSwipeStage = 21
                    End If

                End If

            End If

            ' NOTE: Name on card is between the caret ("^") symbols...

            If theCardSwipeStage = 0 And Asc(e.KeyChar) = 98 Then
                ' B characters signifies the START of tracks... records end with a ? character, field separator is an ^ character..
                theCardSwipeStage = 1
            End If

            ' Every key reaching here is swallowed: the start character, anything typed before it,
            ' and all track characters past the sixteenth.
            e.Handled = True

        End If
    End Sub

    Private Sub CardNumberText0_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CardNumberText0.TextChanged
        ' This subroutine autofills in the "Credit Type"

        Dim X As Integer
        Dim tStr As String

        If ignoreThis = True Then Exit Sub ' This shouldn't have happened, but in swipe cards, it sometimes DOES!

        If CardNumberText0.Text = "" Then Exit Sub

        tStr = ""

        ' The first digit picks a card family: 4 VISA, 5 Mastercard, 6 Discover, 3 AME; other
        ' digits leave the current selection alone.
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
                ' Compares only the first tStr.Length characters of each entry, which
                ' frmMerchandise_Load starts with the CardType name, so "AME" selects the first
                ' entry beginning with AME. A changed selection also runs
                ' CreditTypes_SelectedIndexChanged, which refocuses CardNumberText0 and clears
                ' CIDText.
                If tStr.ToUpper = CreditTypes.Items(X).ToString.Substring(0, tStr.Length).ToUpper Then
                    CreditTypes.SelectedIndex = X
                    Exit For
                End If
            Next
        End If

        ' Four characters in a box move focus on; during a swipe this spreads the 16
        ' passed-through digits over the four boxes.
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
            ' During a swipe focus stays in the last card box, whose KeyPress handler has to keep
            ' receiving the rest of the track to fill the expiry fields.
            If SwipeChk.Checked = True Then Exit Sub
            ExpMonthText.Focus()
        End If
    End Sub

    Private Sub ClrButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClrButn.Click
        ' ignoreThis suppresses the CardNumberText0 and ExpMonthText change handlers while the
        ' boxes are emptied.
        ignoreThis = True
        CardNumberText0.Text = ""
        CardNumberText1.Text = ""
        CardNumberText2.Text = ""
        CardNumberText3.Text = ""

        ExpMonthText.Text = ""
        ExpYearText.Text = ""
        ignoreThis = False

        CardNumberText0.Focus()
        theCardSwipeStage = 0 ' initialize the card swipe routine

    End Sub

    ''' <summary>
    ''' Enter moves to the check amount. Accepted keys are digits plus codes 8 and 46 (Keys.Back and
    ''' Keys.Delete); 46 is also the "." character, which is what lets a decimal point through.
    ''' Enter, code 13, is then discarded by the same filter.
    ''' </summary>
    Private Sub CashAmttext_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CashAmttext.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            CheckAmtText.Focus()
        End If
        If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
            If Asc(e.KeyChar) <> Keys.Back And Asc(e.KeyChar) <> Keys.Delete Then
                e.Handled = True
                Exit Sub
            End If
        End If
        ' The limit is tested on the text before this key is added, so a box already reading above
        ' 32000 takes no further keys.
        If Val(CashAmttext.Text) > 32000 Then
            e.Handled = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Same filter and limit as CashAmttext; Enter goes to the check number box.
    ''' </summary>
    Private Sub CheckAmtText_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckAmtText.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            ChkText.Focus()
        End If
        If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
            If Asc(e.KeyChar) <> Keys.Back And Asc(e.KeyChar) <> Keys.Delete Then
                e.Handled = True
                Exit Sub
            End If
        End If
        If Val(CheckAmtText.Text) > 32000 Then
            e.Handled = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Same filter and limit; Enter goes to the gift card amount.
    ''' </summary>
    Private Sub CCAmtText_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CCAmtText.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            GCAmtText.Focus()
        End If
        If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
            If Asc(e.KeyChar) <> Keys.Back And Asc(e.KeyChar) <> Keys.Delete Then
                e.Handled = True
                Exit Sub
            End If
        End If
        If Val(CCAmtText.Text) > 32000 Then
            e.Handled = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Keys.Enter is 13, the carriage return; the check number box has no character filter.
    ''' </summary>
    Private Sub ChkText_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkText.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            CCAmtText.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same filter and limit; Enter goes to the gift card number.
    ''' </summary>
    Private Sub GCAmtText_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GCAmtText.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            GCCardNumText.Focus()
        End If
        If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
            If Asc(e.KeyChar) <> Keys.Back And Asc(e.KeyChar) <> Keys.Delete Then
                e.Handled = True
                Exit Sub
            End If
        End If
        If Val(GCAmtText.Text) > 32000 Then
            e.Handled = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Enter goes to the amount due box.
    ''' </summary>
    Private Sub GCCardNumText_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GCCardNumText.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            CreditAmttext.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Validates the new gift card and, on success, stores it in the shared GCardCount, GCComp,
    ''' GCardAmount and GCardNumbers(0) for AcceptButn_Click; returns 0 on success and -1 on any
    ''' failure, the duplicate case by setting the function result and falling through to End
    ''' Function.
    ''' </summary>
    Function doAddGiftCard() As Integer

        Dim dCardAmount As Decimal
        Dim AMatchDataset As DataSet

        Try
            ' CDec rejects text that is not a number, e.g. "12x", and the Catch turns that into -1
            ' with the text selected.
            dCardAmount = CDec(NewAmountText.Text)
        Catch ex As Exception
            MsgBox("The dollar amount entered does not appear valid!" & vbCrLf & vbCrLf & "Please try again...", MsgBoxStyle.Exclamation, "Sorry")
            NewAmountText.Focus()
            NewAmountText.SelectionStart = 0
            NewAmountText.SelectionLength = NewAmountText.Text.Length
            Return -1
        End Try

        ' A value that parses but is zero, e.g. "0.00", is refused separately.
        If Val(NewAmountText.Text) = 0 Then
            MsgBox("The Card Amount appears invalid", MsgBoxStyle.Exclamation, "Sorry")
            doAddGiftCard = -1
            NewAmountText.Focus()
            NewAmountText.SelectionStart = 0
            NewAmountText.SelectionLength = NewAmountText.Text.Length
            Exit Function
        End If

        If CardNumbertxt.Text = "" Then
            MsgBox("Please enter a Card Number...", MsgBoxStyle.Exclamation, "Sorry")
            CardNumbertxt.Focus()
            CardNumbertxt.SelectionStart = 0
            CardNumbertxt.SelectionLength = CardNumbertxt.Text.Length
            Return -1
        End If

        AMatchDataset = New DataSet
        ' Duplicate check: any existing row with this trimmed GiftCardID means the number is
        ' taken.
        AMatchDataset = theDBClass.getDatasetSubset(0, "SELECT [CustomerID] FROM [GiftCardsTbl] WHERE [GiftCardID]='" & CardNumbertxt.Text.Trim.Replace("'", "''") & "'", "")

        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the THE_CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Return -1

        ElseIf Not AMatchDataset Is Nothing AndAlso AMatchDataset.Tables(0).Rows.Count <> 0 Then
            MsgBox("This Card Number Is Already In Use!" & vbCrLf & vbCrLf & "Please use another card and number...", MsgBoxStyle.Exclamation, "Sorry")
            CardNumbertxt.Focus()
            CardNumbertxt.SelectionStart = 0
            CardNumbertxt.SelectionLength = CardNumbertxt.Text.Length
            doAddGiftCard = -1
            GCardCount = 0
        Else
            GCardCount = 1
            ' True becomes -1 in GCComp, the value AcceptButn_Click tests to book a complimentary
            ' card.
            GCComp = CompCardChk.Checked
            ' GCardAmount takes the typed text, not the parsed dCardAmount.
            GCardAmount = NewAmountText.Text
            GCardNumbers(0) = CardNumbertxt.Text
            Return 0
        End If


    End Function

    ''' <summary>
    ''' Prints the receipt from the ticket template on AxViewPro1 and, when MenuItem7 on the main
    ''' form is checked and a customer is set, a second mailing-label document. The form is disabled
    ''' while printing and each exit path re-enables it.
    ''' </summary>
    Public Sub PrintReceiptTicket(ByVal purchaseAmount As Decimal, ByVal ccamttext As String)

        Dim currentLine1 As String
        Dim currentLine2 As String
        Dim currentLine3 As String

        Dim CustomerName As String
        Dim CityandState As String

        Dim enc As New cypher

        Dim CustomerZip As String

        Dim tstr As String

        Dim CustomerCardNumber As String = ""
        Dim theCardExpires As String = ""

        Me.Enabled = False

        AxViewPro1.StartDoc()
        AxViewPro1.ObjectMarginHorz = 0
        AxViewPro1.ObjectMarginVert = 0
        AxViewPro1.MarginTop = 0
        AxViewPro1.MarginLeft = 0
        AxViewPro1.MarginRight = 0
        AxViewPro1.MarginBottom = 0

        Dim ACustomerDataset As DataSet

        ACustomerDataset = New DataSet
        ' The customer row drives the name, address and card lines; with no matching row the
        ' receipt reads MERCHANDISE SALE with a blank address.
        ACustomerDataset = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & glbCustomerID, "")

        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the THE_CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Me.Enabled = True
            Exit Sub

        ElseIf Not ACustomerDataset Is Nothing AndAlso ACustomerDataset.Tables(0).Rows.Count <> 0 Then

            CustomerName = ACustomerDataset.Tables(0).Rows(0)("FirstName") & " " & ACustomerDataset.Tables(0).Rows(0)("LastName")
            ' CityandState holds the last name, printed for template object type 22.
            CityandState = ACustomerDataset.Tables(0).Rows(0)("LastName")

            ' When both address lines exist and differ, the mailing (M-prefixed) fields are
            ' printed; when they are equal, the regular fields are.
            If Not IsDBNull(ACustomerDataset.Tables(0).Rows(0)("AddLine1")) Then
                If Not IsDBNull(ACustomerDataset.Tables(0).Rows(0)("MAddLine1")) Then
                    If ACustomerDataset.Tables(0).Rows(0)("AddLine1") <> ACustomerDataset.Tables(0).Rows(0)("MAddLine1") Then
                        currentLine1 = ACustomerDataset.Tables(0).Rows(0)("MAddLine1")
                        currentLine3 = ACustomerDataset.Tables(0).Rows(0)("MCity") & ", " & ACustomerDataset.Tables(0).Rows(0)("MState")
                        CustomerZip = ACustomerDataset.Tables(0).Rows(0)("MZip")
                        If Not IsDBNull(ACustomerDataset.Tables(0).Rows(0)("MAddLine2")) Then
                            currentLine2 = ACustomerDataset.Tables(0).Rows(0)("MAddLine2")
                        End If
                    Else
                        currentLine1 = ACustomerDataset.Tables(0).Rows(0)("AddLine1")
                        currentLine3 = ACustomerDataset.Tables(0).Rows(0)("City") & ", " & ACustomerDataset.Tables(0).Rows(0)("State")
                        CustomerZip = ACustomerDataset.Tables(0).Rows(0)("Zip")
                        If Not IsDBNull(ACustomerDataset.Tables(0).Rows(0)("AddLine2")) Then
                            currentLine2 = ACustomerDataset.Tables(0).Rows(0)("AddLine2")
                        End If
                    End If
                Else
                    If Not IsDBNull(ACustomerDataset.Tables(0).Rows(0)("MAddLine1")) Then
                        currentLine3 = ACustomerDataset.Tables(0).Rows(0)("MCity") & ", " & ACustomerDataset.Tables(0).Rows(0)("MState")
                        CustomerZip = ACustomerDataset.Tables(0).Rows(0)("MZip")
                        If Not IsDBNull(ACustomerDataset.Tables(0).Rows(0)("MAddLine2")) Then
                            currentLine2 = ACustomerDataset.Tables(0).Rows(0)("MAddLine2")
                        End If
                    End If
                End If
            End If

            ' The stored card number is decrypted and shown masked behind a fixed xxxx prefix with
            ' only its tail visible, along with CardExpires.
            If ACustomerDataset.Tables(0).Rows(0)("CreditCardNumber") IsNot DBNull.Value Then
                tstr = enc.DecryptString(ACustomerDataset.Tables(0).Rows(0)("CreditCardNumber"), "CARD_KEY_PLACEHOLDER", "CARD_SALT_PLACEHOLDER")

                CustomerCardNumber = "xxxx-xxxx-xxxx-" & tstr.Substring(tstr.Length - 5)
                theCardExpires = ACustomerDataset.Tables(0).Rows(0)("CardExpires")
            End If

            ACustomerDataset.Clear()
            ACustomerDataset.Dispose()
            ACustomerDataset = Nothing

            ACustomerDataset = New DataSet

        Else
            CustomerName = "MERCHANDISE SALE"
            CityandState = CustomerName
            currentLine1 = ""
            currentLine2 = ""
            currentLine3 = ""
            CustomerZip = ""

        End If

        Dim dsTickets As DataSet
        Dim dsTemplates As DataSet

        dsTemplates = New DataSet

        ' The template row for glbEnvTicketID supplies the top and left margins that are scaled by
        ' 1440 below; a missing row ends the routine before any page is printed.
        dsTemplates = theDBClass.getGlbDataset("MT_DBases\Tickets.mdb", "SELECT * FROM [ttemplateIDs] WHERE [anID]=" & glbEnvTicketID)
        If theDBClass.DBErrorString <> "" OrElse dsTemplates Is Nothing OrElse dsTemplates.Tables(0).Rows.Count = 0 Then
            MsgBox("There was an error retrieving TICKET INFO: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Me.Enabled = True
            Exit Sub
        End If
        Dim aTopMargin As Decimal = dsTemplates.Tables(0).Rows(0)("TopMargin")
        Dim aLeftMargin As Decimal = dsTemplates.Tables(0).Rows(0)("LeftMargin")

        ' ---------
        dsTickets = theDBClass.getGlbDataset("MT_DBases\Tickets.mdb", "SELECT * FROM [tickets] WHERE [TicketTemplateID]=" & glbEnvTicketID)

        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving TICKET INFO: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Me.Enabled = True
            Exit Sub
        End If

        ' Orientation is landscape either way; only when DONOTSET_PAPERSIZE is False is the page
        ' sized from the margins, e.g. a left margin of 0.25 gives a height of 5.5*1440 + 360 =
        ' 8280.
        If DONOTSET_PAPERSIZE = True Then
            AxViewPro1.Orientation = VIEWPR32Lib.enumOrientation.Landscape
        Else
            AxViewPro1.Orientation = VIEWPR32Lib.enumOrientation.Landscape
            AxViewPro1.PageHeight = 5.5 * 1440 + aLeftMargin * 1440
            AxViewPro1.PageWidth = 2.35 * 1440 + aTopMargin * 1440
        End If

        Dim ssc As Integer

        If Not dsTickets Is Nothing AndAlso dsTickets.Tables(0).Rows.Count <> 0 Then
            For i As Integer = 0 To dsTickets.Tables(0).Rows.Count - 1
                tstr = ""
                ' objTypeID picks the text for each template object; types 1 to 5 and 13 print
                ' empty, 12 prints the object's own text, and unknown types print nothing but
                ' still set font and position.
                Select Case CInt(dsTickets.Tables(0).Rows(i)("objTypeID"))
                    Case 12 ' TEST 
                        tstr = dsTickets.Tables(0).Rows(i)("objObjectText")
                    Case 1 ' Theater Name
                        tstr = ""
                    Case 2 ' Theater Slogan
                        tstr = ""
                    Case 3 ' Theater Address part 1
                        tstr = ""
                    Case 4 ' Theater Address Part 2
                        tstr = ""
                    Case 5 ' Theater Phone
                        tstr = ""
                    Case 6 ' Gift Card Amount
                        ' Type 6 prints the amount due in the current culture's currency format.
                        tstr = Format(purchaseAmount, "currency")
                    Case 7 ' Primary CLient Name
                        tstr = CustomerName
                    Case 8 ' Primary Customer's 1st Address line
                        tstr = currentLine1
                    Case 9 ' Primary Customer's 2nd Address line
                        tstr = currentLine2
                    Case 10 ' Primary Customer's 3rd Address line
                        tstr = currentLine3
                        ' A third address line over 17 characters whose last space comes after
                        ' index 16 keeps its first 17 characters plus the last two; "NORTH
                        ' LAKEWOOD HEIGHTS, CO" prints as "NORTH LAKEWOOD HE CO".
                        If tstr.Length > 17 Then

                            ' Need to split it if possible.

                            ssc = tstr.Trim.LastIndexOf(" ")
                            If ssc > 16 Then
                                tstr = tstr.Substring(0, 17) & " " & tstr.Substring(tstr.Length - 2)
                            End If


                        End If
                    Case 11 ' Primary Customer's Zipcode
                        tstr = CustomerZip
                    Case 14 ' Credit Card Number
                        ' The card line is blank when no card amount was tendered.
                        tstr = IIf(Val(ccamttext) = 0, "", CustomerCardNumber)
                    Case 15 ' This Receipt Banner
                        tstr = "This Is Your Receipt"
                    Case 13 ' AMOUNT TENDERED
                        tstr = ""
                    Case 22 ' GC Owner
                        tstr = CityandState
                End Select

                AxViewPro1.FontName = VIEWPR32Lib.enumFontName.AvantGarde
                AxViewPro1.SetCustomFontName(dsTickets.Tables(0).Rows(i)("objFontFace"))
                AxViewPro1.FontSize = dsTickets.Tables(0).Rows(i)("objFontSize")

                AxViewPro1.FontBold = dsTickets.Tables(0).Rows(i)("objFontBold")
                AxViewPro1.FontItalic = dsTickets.Tables(0).Rows(i)("objFontItalic")

                ' CalcTextWidth is given the text so ObjectWidth can be read as its width for
                ' centring.
                AxViewPro1.CalcTextWidth = tstr

                ' Non-left justification centres the text in the object box: X 1000, box width
                ' 2000 and text width 600 give 1000 + 1000 - 300 = 1700, before the left margin
                ' times 1440 is added.
                If dsTickets.Tables(0).Rows(i)("objJustify") = HorizontalAlignment.Left Then
                    AxViewPro1.CurrentX = dsTickets.Tables(0).Rows(i)("objLocationX")
                Else
                    AxViewPro1.CurrentX = dsTickets.Tables(0).Rows(i)("objLocationX") + (0.5 * dsTickets.Tables(0).Rows(i)("objSizeWidth")) - (0.5 * AxViewPro1.ObjectWidth)
                End If

                AxViewPro1.CurrentX += aLeftMargin * 1440
                AxViewPro1.CurrentY = dsTickets.Tables(0).Rows(i)("objLocationY")
                AxViewPro1.CurrentY += aTopMargin * 1440
                AxViewPro1.Text = tstr
            Next
        End If

        dsTickets.Clear()
        dsTickets.Dispose()
        dsTickets = Nothing

        ' EndDoc closes the document, then all pages are printed without a printer dialog.
        AxViewPro1.EndDoc()
        AxViewPro1.CurrentPage = 1
        AxViewPro1.PrintDialog = VIEWPR32Lib.enumPrintDialog.No_Dialog
        AxViewPro1.PrintPages(1, AxViewPro1.TotalPages)

        ' -------------------------

        ' if glbCustomerID = 0 Then... Don't print mailer ticket.
        If frmMain.Form.MenuItem7.Checked AndAlso Not (glbCustomerID = -1) And Not (glbCustomerID = 0) Then

            ' Mailing label: the customer row is read again and printed at the MFLOffset/MFTOffset
            ' position in the MFOrientation orientation.
            ACustomerDataset = New DataSet
            ACustomerDataset = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & glbCustomerID, "")

            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving THE_CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Me.Enabled = True
                Exit Sub

            ElseIf Not ACustomerDataset Is Nothing AndAlso ACustomerDataset.Tables(0).Rows.Count <> 0 Then

                AxViewPro1.StartDoc()
                AxViewPro1.Orientation = IIf(MFOrientation = "LANDSCAPE", VIEWPR32Lib.enumOrientation.Landscape, VIEWPR32Lib.enumOrientation.Portrait)
                AxViewPro1.FontName = VIEWPR32Lib.enumFontName.Arial
                AxViewPro1.FontSize = 10 ' Trial and error for font size
                AxViewPro1.FontBold = False
                AxViewPro1.FontItalic = False


                AxViewPro1.MarginBottom = 0
                AxViewPro1.MarginLeft = 0

                AxViewPro1.MarginRight = AxViewPro1.MarginLeft
                AxViewPro1.MarginTop = AxViewPro1.MarginBottom

                ' Warning: Not all printers support margins. You should always set the margins to zero,
                ' and use your own conditional statement to prevent your program from printing elements
                ' that are too close to the edge of the page.


                AxViewPro1.CurrentX = MFLOffset
                AxViewPro1.CurrentY = MFTOffset


                AxViewPro1.Text = ACustomerDataset.Tables(0).Rows(0)("FirstName") & " " & ACustomerDataset.Tables(0).Rows(0)("LastName")
                AxViewPro1.CurrentY += 150 ' 150 unit line-spacing
                AxViewPro1.Text = ACustomerDataset.Tables(0).Rows(0)("MAddLine1")
                AxViewPro1.CurrentY += 150 ' 150 unit line-spacing

                AxViewPro1.Text = IIf(ACustomerDataset.Tables(0).Rows(0)("MAddLine2") Is DBNull.Value, "", ACustomerDataset.Tables(0).Rows(0)("MAddLine2"))
                AxViewPro1.CurrentY += 150 ' 150 unit line-spacing
                AxViewPro1.Text = ACustomerDataset.Tables(0).Rows(0)("MCity") & ", " & ACustomerDataset.Tables(0).Rows(0)("MState")
                AxViewPro1.CurrentY += 150 ' 150 unit line-spacing


                ' Last but most critical with all this white-space, is the zipcode.

                If ACustomerDataset.Tables(0).Rows(0)("MZip").ToString.Length > 5 Then
                    ' A zip longer than five characters that ends in "-" is printed without it, so
                    ' "12345-" becomes "12345".
                    If ACustomerDataset.Tables(0).Rows(0)("MZip").ToString.Substring(ACustomerDataset.Tables(0).Rows(0)("MZip").ToString.Length - 1, 1) = "-" Then
                        AxViewPro1.Text = ACustomerDataset.Tables(0).Rows(0)("MZip").ToString.Substring(0, ACustomerDataset.Tables(0).Rows(0)("MZip").ToString.Length - 1)
                    Else
                        AxViewPro1.Text = ACustomerDataset.Tables(0).Rows(0)("MZip")
                    End If
                Else
                    AxViewPro1.Text = ACustomerDataset.Tables(0).Rows(0)("MZip")
                End If

                AxViewPro1.EndDoc()
                AxViewPro1.CurrentPage = 1
                AxViewPro1.PrintDialog = VIEWPR32Lib.enumPrintDialog.No_Dialog
                AxViewPro1.PrintPages(1, AxViewPro1.TotalPages)

                ACustomerDataset.Clear()
                ACustomerDataset.Dispose()
                ACustomerDataset = Nothing

            End If

        End If

        Me.Enabled = True

    End Sub

    ''' <summary>
    ''' Re-runs the amount due calculation whenever the mailing fee box changes.
    ''' </summary>
    Private Sub MailFeeCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MailFeeCheck.CheckedChanged
        NewAmountText_TextChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Recomputes the amount due in CreditAmttext from the card value, the complimentary flag and
    ''' the MAILINGFEE service charge, finishing with two decimals.
    ''' </summary>
    Private Sub NewAmountText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewAmountText.TextChanged
        If CompCardChk.Checked = False Then
            CreditAmttext.Text = NewAmountText.Text
        Else
            CreditAmttext.Text = 0
        End If

        ' First, lets check there are "MAILING ADDRESS" charges tacked onto the amount...

        If MailFeeCheck.Checked = False Then

            Dim ACreditYpeDataset As DataSet


            ACreditYpeDataset = New DataSet
            ' The fee is added while MailFeeCheck is unchecked; only the first MAILINGFEE row
            ' counts.
            ACreditYpeDataset = theDBClass.getDatasetSubset(1, "SELECT * FROM [ServiceCharges]", "")

            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving THE_SERVICE_CHARGEs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Me.Enabled = True
                Exit Sub
            End If

            If Not ACreditYpeDataset Is Nothing AndAlso ACreditYpeDataset.Tables(0).Rows.Count <> 0 Then

                For i As Integer = 0 To ACreditYpeDataset.Tables(0).Rows.Count - 1
                    If ACreditYpeDataset.Tables(0).Rows(i)("CardType") = "MAILINGFEE" Then
                        ' ServiceChargeType 1 is a percentage, anything else a flat amount: 25
                        ' with 10 gives 27.5, shown as "27.50"; with a flat 2 it gives "27.00". A
                        ' complimentary card starts from 0, so only a flat fee leaves a non-zero
                        ' amount due.
                        If ACreditYpeDataset.Tables(0).Rows(i)("ServiceChargeType") = 1 Then
                            ' add the % to the amount.
                            CreditAmttext.Text = Val(CreditAmttext.Text) + (Val(CreditAmttext.Text) * (ACreditYpeDataset.Tables(0).Rows(i)("ServiceChargeAmt") / 100))
                        Else
                            CreditAmttext.Text = Val(CreditAmttext.Text) + ACreditYpeDataset.Tables(0).Rows(i)("ServiceChargeAmt")
                        End If
                        Exit For
                    End If
                Next

                ACreditYpeDataset.Clear()
                ACreditYpeDataset.Dispose()
                ACreditYpeDataset = Nothing

            End If
        End If

        CreditAmttext.Text = Format(Val(CreditAmttext.Text), "0.00")
    End Sub

    ''' <summary>
    ''' The CID field appears only for credit types whose packed entry has "Y" at index 200, the
    ''' Use_CID flag written in frmMerchandise_Load; any earlier code is cleared on each change.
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

    End Sub

    ''' <summary>
    ''' Toggling complimentary sets the amount due to 0 or back to the card value, without the
    ''' mailing fee that NewAmountText_TextChanged would add; the next edit of NewAmountText
    ''' recalculates it.
    ''' </summary>
    Private Sub CompCardChk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompCardChk.CheckedChanged
        If CompCardChk.Checked Then
            CreditAmttext.Text = "0"
        Else
            CreditAmttext.Text = NewAmountText.Text
        End If

    End Sub

    ''' <summary>
    ''' Only digits and backspace pass; the code is upper-cased with ignoreThis set, and the caret
    ''' is moved to the end since replacing Text returns it to the start.
    ''' </summary>
    Private Sub CIDText_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CIDText.KeyPress
        If ignoreThis = True Then Exit Sub

        If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
            If Asc(e.KeyChar) <> Keys.Back Then
                e.Handled = True
                Exit Sub
            End If
        End If

        If Asc(e.KeyChar) = Keys.Enter Then e.Handled = True

        ignoreThis = True
        CIDText.Text = CIDText.Text.ToUpper
        ignoreThis = False
        CIDText.SelectionStart = CIDText.Text.Length


    End Sub

    ''' <summary>
    ''' Blocks comma, quotes, slash, semicolon, question mark, exclamation mark, hash, asterisk and
    ''' percent with a beep; Enter moves on to the new card amount.
    ''' </summary>
    Private Sub CardNumbertxt_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles CardNumbertxt.KeyPress

        If Asc(e.KeyChar) = Asc(",") Or _
           Asc(e.KeyChar) = Asc("'") Or _
           Asc(e.KeyChar) = Asc(Chr(34)) Or _
           Asc(e.KeyChar) = Asc("?") Or _
           Asc(e.KeyChar) = Asc("/") Or _
           Asc(e.KeyChar) = Asc(";") Or _
           Asc(e.KeyChar) = Asc("!") Or _
           Asc(e.KeyChar) = Asc("#") Or _
           Asc(e.KeyChar) = Asc("*") Or _
           Asc(e.KeyChar) = Asc("%") Then
            e.Handled = True
            Beep()
            Exit Sub
        End If

        If Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            NewAmountText.Focus()
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Enter cycles the buyer boxes: last name, first name, address, zip and back to last name.
    ''' </summary>
    Private Sub InfoText0_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles InfoText0.KeyPress
        If ignoreThis = True Then Exit Sub
        If Asc(e.KeyChar) = Keys.Enter Then
            InfoText1.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub InfoText1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles InfoText1.KeyPress
        If ignoreThis = True Then Exit Sub
        If Asc(e.KeyChar) = Keys.Enter Then
            InfoText2.Focus()
            e.Handled = True
        End If
    End Sub
    Private Sub InfoText2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles InfoText2.KeyPress
        If ignoreThis = True Then Exit Sub
        If Asc(e.KeyChar) = Keys.Enter Then
            InfoText3.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub InfoText3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles InfoText3.KeyPress
        If ignoreThis = True Then Exit Sub
        If Asc(e.KeyChar) = Keys.Enter Then
            InfoText0.Focus() ' skip back to the first focus
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper-cases as the operator types with ignoreThis raised around the rewrite; the caret is
    ''' returned to the end because replacing Text puts it at the start.
    ''' </summary>
    Private Sub InfoText0_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InfoText0.TextChanged
        ignoreThis = True
        InfoText0.Text = InfoText0.Text.ToUpper
        ignoreThis = False
        InfoText0.SelectionStart = InfoText0.Text.Length
    End Sub

    Private Sub InfoText1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InfoText1.TextChanged
        ignoreThis = True
        InfoText1.Text = InfoText1.Text.ToUpper
        ignoreThis = False
        InfoText1.SelectionStart = InfoText1.Text.Length
    End Sub

    Private Sub InfoText2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InfoText2.TextChanged
        ignoreThis = True
        InfoText2.Text = InfoText2.Text.ToUpper
        ignoreThis = False
        InfoText2.SelectionStart = InfoText2.Text.Length
    End Sub

    ''' <summary>
    ''' Two month characters move focus to the year; skipped while ignoreThis is set. Swipe input
    ''' that appends month digits also triggers this jump.
    ''' </summary>
    Private Sub ExpMonthText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExpMonthText.TextChanged
        If ignoreThis = True Then Exit Sub
        If ExpMonthText.Text.Length = 2 Then ExpYearText.Focus()
    End Sub

    ''' <summary>
    ''' Localizes captions, loads credit types, switches the layout for gift card sales and prefills
    ''' buyer and card fields from the current customer.
    ''' </summary>
    Private Sub frmMerchandise_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Assign language...
        Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(useLanguage)

        ' The UI culture is set just above, before any My.Resources lookup, so these captions come
        ' out in the chosen language.
        Button1.Text = My.Resources.myControls.cancel
        AcceptButn.Text = My.Resources.myControls.Accept_Payment
        btnCustSearch.Text = My.Resources.myControls.Buyers_Name
        ClrButn.Text = My.Resources.myControls.Clear


        Label2.Text = My.Resources.myLabels.Card_Number
        SwipeChk.Text = My.Resources.myLabels.Card_Swipe
        Label5.Text = My.Resources.myLabels.Expires
        CIDLbl.Text = My.Resources.myLabels.Card_Security_Code

        MerchLbl.Text = My.Resources.myLabels.Enter_The_Amounts
        Label21.Text = My.Resources.myLabels.Cash
        Label22.Text = My.Resources.myLabels.check1
        Label23.Text = My.Resources.myLabels.Credit

        Label25.Text = My.Resources.myLabels.Check

        Label11.Text = My.Resources.myLabels.email
        Label12.Text = My.Resources.myLabels.Phone
        Label13.Text = My.Resources.myLabels.last
        Label14.Text = My.Resources.myLabels.first

        ' Publishes this instance through the shared form field.
        form = Me

        Dim ACreditYpeDataset As DataSet

        ACreditYpeDataset = New DataSet
        ACreditYpeDataset = theDBClass.getDatasetSubset(1, "SELECT * FROM [ServiceCharges]", "")

        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the THE_SERVICECharges: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End If

        If Not ACreditYpeDataset Is Nothing AndAlso ACreditYpeDataset.Tables(0).Rows.Count <> 0 Then

            For i As Integer = 0 To ACreditYpeDataset.Tables(0).Rows.Count - 1

                ' Optional "ALWAYS" added service charges will be listed when the "ALWAYS" category, and the MAILING fee is handled separately
                If ACreditYpeDataset.Tables(0).Rows(i)("CardType") <> "ALWAYS" And ACreditYpeDataset.Tables(0).Rows(i)("CardType") <> "MAILINGFEE" Then
                    Dim CardName As String
                    ' Builds a fixed-width entry: CardType padded to 150 characters,
                    ' ServiceChargeAmt, padding to 200, the Use_CID Y/N flag at index 200, then
                    ' "|" and ServiceChargeType; VISA, 2.5, Use_CID True and type 1 give "VISA" +
                    ' 146 spaces + "2.5" + 47 spaces + "Y|1".
                    CardName = ACreditYpeDataset.Tables(0).Rows(i)("CardType") & Space(150 - ACreditYpeDataset.Tables(0).Rows(i)("CardType").ToString.Length)
                    CardName = CardName & ACreditYpeDataset.Tables(0).Rows(i)("ServiceChargeAmt")
                    CardName = CardName + Space(200 - CardName.Length)
                    CardName = CardName & IIf(ACreditYpeDataset.Tables(0).Rows(i)("Use_CID"), "Y", "N")
                    CreditTypes.Items.Add(CardName & "|" & ACreditYpeDataset.Tables(0).Rows(i)("ServiceChargeType"))
                End If
            Next

        End If

        'Can disable some attributes here.....and also enable.....
        GCFrame1.Visible = False
        GCFrame2.Visible = False

        ' Gift card sale mode shows the gift card frames, retitles the form and hides the gift
        ' card tender fields, so a new card cannot be paid for with another gift card.
        If doGiftCard = 2 Then
            GCFrame1.Visible = True
            GCFrame2.Visible = True
            Text = "Gift Card Sales"
            MerchLbl.Text = "Amounts tendered in..."
            GCLbl.Visible = False
            GCLbl2.Visible = False
            GCAmtText.Visible = False
            GCCardNumText.Visible = False
        End If

        ' If any customer is assigned to this session, get the "MERCH" name...
        GCardAmount = 0
        ' Shared gift card counters start at zero each time the form opens.
        GCardCount = 0

        ' -1 and 0 both mean no customer; otherwise the buyer boxes, card number and expiry are
        ' filled from theCustomers.
        If Not (glbCustomerID = -1) And Not (glbCustomerID = 0) Then

            ACreditYpeDataset = New DataSet
            ACreditYpeDataset = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & glbCustomerID, "")

            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Exit Sub
            End If
            If Not ACreditYpeDataset Is Nothing AndAlso ACreditYpeDataset.Tables(0).Rows.Count <> 0 Then

                InfoText0.Text = ACreditYpeDataset.Tables(0).Rows(0)("LastName")
                InfoText1.Text = ACreditYpeDataset.Tables(0).Rows(0)("FirstName")
                InfoText2.Text = ACreditYpeDataset.Tables(0).Rows(0)("AddLine1")
                InfoText3.Text = ACreditYpeDataset.Tables(0).Rows(0)("Zip")

                If Not IsDBNull(ACreditYpeDataset.Tables(0).Rows(0)("CreditCardNumber")) AndAlso ACreditYpeDataset.Tables(0).Rows(0)("CreditCardNumber") <> "" Then
                    Dim enc As New cypher

                    Dim sCC As String

                    sCC = enc.DecryptString(ACreditYpeDataset.Tables(0).Rows(0)("CreditCardNumber"), "CARD_KEY_PLACEHOLDER", "CARD_SALT_PLACEHOLDER")

                    ' Assign proper current authorization credit card number

                    CardNumberText0.Text = sCC.Substring(0, 4)
                    CardNumberText1.Text = sCC.Substring(4, 4)
                    CardNumberText2.Text = sCC.Substring(8, 4)

                    ' The decrypted number is split 4-4-4-4, or 4-4-4-3 when it starts with "3",
                    ' which fits a 15-digit number.
                    If sCC.Substring(0, 1) = "3" Then
                        CardNumberText3.Text = sCC.Substring(12, 3)
                    Else
                        CardNumberText3.Text = sCC.Substring(12, 4)
                    End If


                End If

                ' Now, we need to assign the expiry date values
                If Not IsDBNull(ACreditYpeDataset.Tables(0).Rows(0)("CardExpires")) AndAlso ACreditYpeDataset.Tables(0).Rows(0)("CardExpires") <> "" Then

                    Dim tsString() As String
                    ' CardExpires is split on "/", so "07/05" fills month "07" and year "05".
                    tsString = ACreditYpeDataset.Tables(0).Rows(0)("CardExpires").ToString.Split("/"c)
                    ExpMonthText.Text = tsString(0)
                    ExpYearText.Text = tsString(1)

                End If

                ' ----------------------------------------------------------------------------------------------------------------------


                ACreditYpeDataset.Clear()
                ACreditYpeDataset.Dispose()
                ACreditYpeDataset = Nothing

            Else
                InfoText0.Text = ""
                InfoText1.Text = ""
                InfoText2.Text = ""
                InfoText3.Text = ""
                ' An ID with no matching customer is reset to 0 and the buyer boxes are cleared.
                glbCustomerID = 0
            End If

        End If

        Label9.Text = STATEStr
        Label10.Text = ZIPPOSTALStr

    End Sub

    ''' <summary>
    ''' Turning swipe mode on clears the card boxes and expiry and waits at stage 0 for the start
    ''' character.
    ''' </summary>
    Private Sub SwipeChk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SwipeChk.CheckedChanged
        If SwipeChk.Checked Then
            ClrButn_Click(sender, e)
            CardNumberText0.Focus()
            theCardSwipeStage = 0
        End If
    End Sub

    ''' <summary>
    ''' Switches to merchandise mode and sets fromMainMenu and comingFrom, then opens
    ''' frmCustomerInfo modally, running its Load handler directly and resetting its search list and
    ''' text before showing it.
    ''' </summary>
    Private Sub btnCustSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCustSearch.Click, btnFindCust.Click

        doGiftCard = 0 ' Make sure it doesn't radically change our format...

        fromMainMenu = False
        comingFrom = "MERCH"

        Dim nform As New frmCustomerInfo

        nform.frmCustomerInfo_Load(sender, e)
        nform.SearchList.SelectedIndex = 0
        nform.SearchText.Text = ""

        nform.ShowDialog()
        nform.Dispose()

    End Sub

End Class
