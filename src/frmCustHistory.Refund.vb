Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Partial Public Class frmCustHistory
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Refunds the seats selected in List1 and records each refund. It first checks the gift-card
    ''' amount and looks up the card, then asks for an admin password when LoginLevel is not 1, and
    ''' then checks the card and expiry or switches the refund to cash. The refund is the total in
    ''' RefLbl minus the gift-card part. After the user confirms, a nonzero credit refund is voided
    ''' through CreditCls before any database write, and a receipt can be printed with
    ''' PrintReceiptTicket. Each selected row is then returned to its seat table, logged in
    ''' Financials and Transactions, and removed from the list, and any extra RefText amount and the
    ''' gift-card balance are written last.
    ''' </summary>
    Private Sub GOButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GOButn.Click

        Dim tickets As String
        Dim tokens() As String
        Dim dataresult As DialogResult
        Dim szSold As String
        Dim szcmdstr As String
        Dim szIssueCard As String
        Dim Crdt As New CreditCls
        Dim InString As Integer
        Dim theTixType As Integer
        Dim theRefund As Decimal
        Dim thePNRef As String
        Dim AdminCmd As OleDbCommand
        Dim theresults As String
        Dim nowPurge As String
        Dim theSeatNum As String
        Dim tableID As String
        Dim strPurchDetailID As String
        Dim curpos As Integer
        Dim x As Integer
        Dim Parts() As String
        Dim PartsTotalForSale As String

        Dim SaleDstr As DataSet
        Dim cypher As New cypher
        Dim CrdtCardNumEncrypted As String
        Dim TickID As Integer
        Dim InToken() As String
        Dim ActualRefund As Decimal
        Dim interveningPW As frmPassword
        Dim GiftCardAmount As Decimal
        Dim SaleAmt As Decimal
        Dim GCLeft As Decimal
        Dim GCThisSeat As Decimal

        ' One command object carries every write below. Its Connection is switched to the customer
        ' and transaction databases only in the gift-card section at the end.
        AdminCmd = New OleDbCommand

        AdminCmd.Connection = theDBClass.ProjectDBConn

        theresults = ""

        ' A gift-card number with no usable amount is rejected; Val gives 0 for blank or
        ' non-numeric text, so "abc" is refused just like "0".
        If GCNumber.Text <> "" Then
            If Val(GCAmount.Text) = 0 Then
                MsgBox("Please enter an amount to refund to this Gift Card number...", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Sorry")
                GCAmount.Focus()
                Exit Sub
            End If
        End If

        'See if this is an ordinary refund (*OR*) is it an attempt to Issue/Recharge a GIFT CARD
        If GCNumber.Text <> "" Then
            SaleDstr = New DataSet

            ' Quotes in the card ID are doubled so the lookup string stays one SQL literal.
            SaleDstr = theDBClass.getDatasetSubset(0, "SELECT * FROM [GiftCardsTbl] WHERE [GiftCardID]='" + GCNumber.Text.Trim.Replace("'", "''") + "'", "")
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the THE_CUSTOMERs: " + theDBClass.DBErrorString, MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Sorry")
                Exit Sub
            End If
            If Not (SaleDstr Is Nothing) AndAlso SaleDstr.Tables(0).Rows.Count <> 0 Then
                ' The card's current balance is kept so the new balance can be computed at the end
                ' of the refund.
                GiftCardAmount = SaleDstr.Tables(0).Rows(0).Item("GiftCardAmount")
                SaleDstr.Clear()
                SaleDstr.Dispose()
                SaleDstr = Nothing
            Else
                ' Only an unknown card reaches this prompt; choosing No puts the focus back on the
                ' card number with its text selected, and nothing has been written yet.
                dataresult = MsgBox("This Card Number cannot be found...Would you like to CREATE A NEW CARD?" & vbCrLf & vbCrLf & _
                "Click 'YES' to create a new car, 'NO' Otherwise...", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Sorry")
                If dataresult = DialogResult.Yes Then
                    ' Create a new GIFT Card!!
                    makeNewGiftCard()
                    ' A new card starts from 0, so its final balance equals the amount refunded
                    ' onto it.
                    GiftCardAmount = 0
                Else
                    GCNumber.Focus()
                    GCNumber.SelectionStart = 0
                    GCNumber.SelectionLength = GCNumber.Text.Length
                    Exit Sub
                End If
            End If
        End If

        ' Find out if this Manager Level requires a password to do refunds...
        If LoginLevel <> 1 Then
            ' frmPassword reports through gAdminPword: "USER" means the login is not an admin and
            ' empty means the check failed. It is cleared after use so a later refund cannot reuse
            ' an old answer.
            gAdminPword = ""
            interveningPW = New frmPassword
            interveningPW.ShowDialog()
            If gAdminPword = "USER" Then
                MsgBox("This entry was not found to be an 'ADMIN' Level user...", MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical, "Sorry")
                gAdminPword = ""
                Exit Sub
            End If
            If gAdminPword = "" Then
                MsgBox("The password is incorrect.", MsgBoxStyle.Critical, "Sorry")
                Exit Sub
            End If
            gAdminPword = ""
        End If

        theRefund = 0   ' ( MUST be zeroed out before computing 'theRefund' )
        thePNRef = ""
        CrdtCardNumEncrypted = ""

        ' With the credit option chosen but no card number, Yes turns this into a cash refund and
        ' No jumps to ExitTheSub without writing anything.
        If RadioButton1.Checked Then
            If CardNumText.Text = "" Then
                dataresult = MsgBox("No credit card number was found above ...", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "Continue as a Cash Refund?")
                If dataresult = DialogResult.Yes Then
                    RadioButton3.Checked = True
                    RadioButton1.Checked = False
                Else
                    GoTo ExitTheSub
                End If
            End If
        End If
        ' This re-reads RadioButton1, so a refund just switched to cash skips the card checks. A
        ' masked number starting "XXXX" skips the length test; a dashed card such as
        ' "1234-5678-9012-3456" is 19 characters, and a 15-digit one is 18.
        If RadioButton1.Checked Then
            If Not CardNumText.Text.StartsWith("XXXX") Then
                If CardNumText.Text.Length <> 19 And CardNumText.Text.Length <> 18 Then
                    dataresult = MsgBox("The credit card number appears malformed...", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "Continue as a Cash Refund?")
                    If dataresult = DialogResult.Yes Then
                        RadioButton3.Checked = True
                        RadioButton1.Checked = False
                    Else
                        GoTo ExitTheSub
                    End If
                End If
            End If
            ' Expiry text must hold a slash with a month of 1 to 12 before it and a year of 1 to
            ' 99 after it; "13/25" and "0/25" fail, and "12/00" fails because Val("00") is 0.
            InString = ExpText.Text.IndexOf("/")
            If InString = -1 Then
                MsgBox("The expiration date for this card is incorrect...", MsgBoxStyle.Critical, "Sorry")
                Exit Sub
            ElseIf Val(ExpText.Text.Substring(0, InString)) = 0 Or Val(ExpText.Text.Substring(0, InString)) > 12 Then
                MsgBox("The expiration date for this card is incorrect...", MsgBoxStyle.Critical, "Sorry")
                Exit Sub
            ElseIf Val(ExpText.Text.Substring(InString + 1)) = 0 Or Val(ExpText.Text.Substring(InString + 1)) > 99 Then
                MsgBox("The expiration date for this card is incorrect...", MsgBoxStyle.Critical, "Sorry")
                Exit Sub
            Else
                thePNRef = ""
                theTixType = -1
                ' Field 3 of each '|'-separated list row is a Financials ID. The first selected
                ' row with a matching sale supplies the PNRef, and Parts is then reused for that
                ' sale's TotalForSale fields, which are read again before the void.
                For x = 0 To List1.SelectedItems.Count - 1
                    SaleDstr = New DataSet

                    Parts = List1.SelectedItems(x).ToString().Split("|")
                    SaleDstr = theDBClass.getDatasetSubset(1, "SELECT * FROM [Financials] WHERE [theID]=" + Parts(3).Trim, "")
                    If theDBClass.DBErrorString <> "" Then
                        MsgBox("There was an error retrieving the FINANCIALS: " + theDBClass.DBErrorString, MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Sorry")
                        Exit Sub
                    End If
                    If Not (SaleDstr Is Nothing) Then
                        If SaleDstr.Tables(0).Rows.Count <> 0 Then
                            thePNRef = SaleDstr.Tables(0).Rows(0).Item("PNRef")
                            PartsTotalForSale = SaleDstr.Tables(0).Rows(0).Item("TotalForSale").ToString
                            Parts = PartsTotalForSale.Split("|")
                            SaleDstr.Clear()
                            SaleDstr.Dispose()
                            SaleDstr = Nothing
                            Exit For
                        End If
                    End If
                Next x

                ' Sales marked NO_AUTH were authorized outside this system, so no credit refund is
                ' attempted for them.
                If thePNRef = "NO_AUTH" Then
                    MsgBox("These tickets were 'sold' using an external credit card authorization scheme (i.e. *NOT* thru ZALVINIA) they can not be refunded thru ZALVINIA.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Sorry")
                    GoTo ExitTheSub
                End If
            End If
        End If

        ' The refund is the text after the currency symbol in RefLbl with commas removed;
        ' "$1,250.00" gives 1250. If the symbol is missing, IndexOf returns -1, so the whole label
        ' is read.
        theRefund = Val(RefLbl.Text.Substring(RefLbl.Text.IndexOf(theDBClass.GetCurrencySymbol) + 1).Replace(",", ""))
        ' Only a positive gift-card amount is subtracted. For example, 1250 with 200 on the card
        ' leaves 1050 for cash, check or credit.
        If Val(GCAmount.Text) > 0 Then
            theRefund -= CDec(GCAmount.Text)
        End If

        ' This check rejects a negative gift-card amount. With -5, theRefund stays 1250, and -5 +
        ' 1250 = 1245 does not match 1250.
        If Val(GCAmount.Text) + theRefund <> Val(RefLbl.Text.Substring(RefLbl.Text.IndexOf(theDBClass.GetCurrencySymbol) + 1).Replace(",", "")) Then
            MsgBox("The Gift Card refund does not match the value of the seat(s)..." & vbCrLf & _
            vbCrLf & "Please reduce the Gift Card amount or check either CASH or CREDIT to account for the difference.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Sorry")
            Exit Sub
        End If

        ' A gift-card part larger than a positive total is refused; a total of 100 with 150 on the
        ' card gives -50.
        If theRefund < 0 And Val(RefLbl.Text.Substring(RefLbl.Text.IndexOf(theDBClass.GetCurrencySymbol) + 1)) > 0 Then
            ' Refund is greater than positive CASH or CREDIT  ERROR!
            MsgBox("Between the Gift Card and CASH or CREDIT, You refunding more than the seat is worth...", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Sorry")
            Exit Sub
        End If

        If theRefund = 0 Then
            szSold = "You are about to REFUND and return seats to 'Available'."
        Else
            szSold = "You are about to REFUND: " + Format(theRefund, "currency") + " (and return seats to 'Available'.)"
        End If
        If RadioButton1.Checked Then
            szSold += vbCrLf + vbCrLf + "as a 'CREDIT' to a CREDIT CARD."
        ElseIf RadioButton3.Checked Then
            szSold += vbCrLf + vbCrLf + "as 'CASH'."
        ElseIf RadioButton2.Checked Then
            szSold += vbCrLf + vbCrLf + "with a 'CHECK'."
        End If
        If GCAmount.Text <> "" Then
            szSold += vbCrLf + vbCrLf + "With " + Format(GCAmount.Text, "currency") + " refunded to a Gift Card."
        End If

        ' Always remind the vendor to add back in any service fees for this refund amount
        szSold += vbCrLf + vbCrLf + "//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\"
        szSold += vbCrLf + vbCrLf + "//\\                     REMINDER                               //\\"
        szSold += vbCrLf + vbCrLf + "//\\       You need to MANUALLY add in any       //\\"
        szSold += vbCrLf + vbCrLf + "//\\  PER-SEAT SERVICE FEES FOR A REFUND //\\"
        szSold += vbCrLf + vbCrLf + "//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\"

        dataresult = MsgBox(szSold, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Are You Sure?")
        ' Any answer but Yes leaves before the void or any database change.
        If dataresult <> DialogResult.Yes Then Exit Sub

        ' theSeatNum ends up holding the masked card text, which the receipt prints as its
        ' credit-card line; it stays empty for cash and check refunds.
        theSeatNum = ""
        ' The void runs only for a nonzero credit part, so a refund made entirely to a gift card
        ' contacts no card processor even when the credit option is checked.
        If RadioButton1.Checked And theRefund <> 0 Then
            ' If *ANY* part of this refund is a *CREDIT* refund, then try to void it FIRST...!
            ' If any part of this refund is a credit, then setup to run the CreditAuth stuff
            If CardNumText.Text.Substring(0, 4) = "XXXX" Then
                ' A masked number means the card came from a stored sale, so the real digits are
                ' taken from the hidden HCardNumText.
                CrdtCardNumEncrypted = HCardNumText.Text
                theSeatNum = CardNumText.Text
            ElseIf CardNumText.Text.Substring(0, 1) = "3" Then
                'AmExp
                CrdtCardNumEncrypted = CardNumText.Text.Substring(0, 4) + _
                                       CardNumText.Text.Substring(5, 4) + _
                                       CardNumText.Text.Substring(10, 4) + _
                                       CardNumText.Text.Substring(15, 3)
                ' Numbers starting with "3" keep three digits in the last group: 4+4+4+3 = 15
                ' digits read from the dashed positions of an 18-character entry.
                theSeatNum = "XXXX-XXXX-XXXX-" + CardNumText.Text.Substring(15, 3)
            Else
                'Not AmExp
                CrdtCardNumEncrypted = CardNumText.Text.Substring(0, 4) + _
                                               CardNumText.Text.Substring(5, 4) + _
                                               CardNumText.Text.Substring(10, 4) + _
                                               CardNumText.Text.Substring(15, 4)
                ' "1234-5678-9012-3456" becomes "1234567890123456", and the receipt shows
                ' "XXXX-XXXX-XXXX-3456".
                theSeatNum = "XXXX-XXXX-XXXX-" + CardNumText.Text.Substring(15, 4)
            End If
            ' CreditCls receives the plain digits; only the copy written to Financials is
            ' encrypted, on the next line.
            Crdt.theCreditCardNumber = CrdtCardNumEncrypted
            CrdtCardNumEncrypted = cypher.EncryptString(CrdtCardNumEncrypted, "ENCRYPTION_KEY_PLACEHOLDER", "12345678")
            Crdt.theCreditCardExpires = ExpText.Text
            ' theTixType is -1 here, set during the expiry checks, because this block is reached
            ' only after those checks pass.
            Crdt.doCreditOnly = (theTixType)
            Crdt.theAmount = theRefund

            Crdt.setStreet = Infotext2.Text
            Crdt.setLName = Infotext0.Text
            Crdt.setFName = Infotext1.Text
            ' If the first address line starts with no digit and holds no PO marker, the second
            ' line must pass the same test and becomes the street sent to the processor; "Apt 4"
            ' followed by "12 Main St" sends "12 Main St". The PO test matches anywhere in the
            ' uppercased text.
            If (Not IsNumeric(Microsoft.VisualBasic.Left(Infotext2.Text, 1))) AndAlso ((Infotext2.Text.ToUpper.IndexOf("PO") = -1) And (Infotext2.Text.ToUpper.IndexOf("P O") = -1) And (Infotext2.Text.ToUpper.IndexOf("P.O.") = -1)) Then
                If Infotext3.Text <> "" Then
                    If (Not IsNumeric(Infotext3.Text.Split(" "c)(0))) AndAlso ((Infotext3.Text.ToUpper.IndexOf("PO") = -1) And (Infotext3.Text.ToUpper.IndexOf("P O") = -1) And (Infotext3.Text.ToUpper.IndexOf("P.O.") = -1)) Then
                        MsgBox("The Address Line seems improperly entered (no street number or PO Box?)", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Sorry")
                        Infotext3.Focus()
                        Exit Sub
                    End If
                    Crdt.setStreet = Infotext3.Text
                Else
                    MsgBox("The Address Line seems improperly entered (no street number or PO Box?)", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Sorry")
                    Infotext3.Focus()
                    Exit Sub
                End If
            End If
            Crdt.setZip = Infotext6.Text
            Crdt.setPNRef = thePNRef

            ' Parts(2) is the credit field of the sale's cash|check|credit TotalForSale. If it is
            ' missing or not numeric, SaleAmt stays 0 and the mismatch warning below appears.
            SaleAmt = 0.0
            Try
                SaleAmt = Parts(2)
            Catch ex As System.Exception
            End Try
            If SaleAmt <> Crdt.theAmount Then
                szSold = "//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\/\\//\\//\\///\\\\"
                szSold += vbCrLf + "//\\                                                                    !! WARNING !!                                                                 //\\"
                szSold += vbCrLf + "//\\                                                                                                                                                             //\\"
                szSold += vbCrLf + "//\\                       Refunds that do not match the original sale, attempted before it has 'settled'            //\\"
                szSold += vbCrLf + "//\\                                          will likely result in VOIDing the ENTIRE original Sale                                  //\\"
                szSold += vbCrLf + "//\\                                              (regardless of the amount you have chosen.)                                      //\\"
                szSold += vbCrLf + "//\\                                                                                                                                                             //\\"
                szSold += vbCrLf + "//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\/\\//\\//\\///\\\\"
                szSold += vbCrLf + "//\\                                                                                                                                                             //\\"
                szSold += vbCrLf + "//\\    After the transaction has 'settled', you may proceed with a refund of any amount desired.        //\\"
                szSold += vbCrLf + "//\\                                                                                                                                                             //\\"
                szSold += vbCrLf + "//\\                                                                                                                                                             //\\"
                szSold += vbCrLf + "//\\                                                           DO YOU WANT TO CONTINUE?                                                //\\"
                szSold += vbCrLf + "//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\//\\/\\//\\//\\///\\\\"
                dataresult = MsgBox(szSold, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Are You Sure?")
                If dataresult <> DialogResult.Yes Then Exit Sub
            End If

            ' The void comes before every seat and ledger write, so a declined card leaves all
            ' seats and records unchanged. On success, the PNRef from CreditAuthDetail replaces
            ' the sale's reference for the rows written below.
            szSold = Crdt.doVoid()
            If CreditAuthDetail.ErrNumber <> 0 Then
                MsgBox("Credit Card Authority Returned This Error: " + CreditAuthDetail.ErrDescr + vbCrLf + _
                vbCrLf + "You may try again (with or without a different card) or proceed with a cash refund (Uncheck the 'Apply a Credit...' box.)", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Sorry")
                Exit Sub
            End If
            thePNRef = CreditAuthDetail.PNRef
        End If
        dataresult = MsgBox("Would you like to Print a REFUND RECEIPT?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Receipt?")
        If dataresult = DialogResult.Yes Then
            ' The amount is negated so the receipt shows money going back; a 1050 refund prints as
            ' -1050 in currency format.
            PrintReceiptTicket(-theRefund, "This Is Your Receipt", theSeatNum)
        End If

        'Initial values that are equivalent to SELECT CASE MyField (case-statement "default: " )...
        TickID = -1
        ActualRefund = 0
        ' The gift card part is taken from the seats in turn until it is used up.
        GCLeft = Val(GCAmount.Text)

        ' Rows are walked from last to first because RemoveAt at the end of each pass shifts later
        ' indices. Going downward keeps the remaining SelectedIndices pointing at the right rows.
        For x = List1.SelectedItems.Count - 1 To 0 Step -1
            ' Characters 34 to 48 hold the seat key. A trailing "(...)" is cut off together with
            ' the character before it, so "A12 (VIP)" becomes "A12".
            szSold = List1.SelectedItems(x).ToString.Substring(34, 15).Trim
            If szSold.LastIndexOf("(") <> -1 Then
                szSold = szSold.Substring(0, szSold.LastIndexOf("(") - 1)
            End If
            ' The seat row is matched on szSold but its KnownAs is rewritten to strPurchDetailID.
            ' "$OTF$B5" matches KnownAs "B5" and sets it to "$OTF$B5", while "X$PKG$P7" matches
            ' itself and becomes "P7".
            strPurchDetailID = szSold
            curpos = szSold.IndexOf("$OTF$")
            If curpos <> -1 Then
                szSold = szSold.Substring(curpos + 5)
            End If

            curpos = szSold.IndexOf("$PKG$")
            If curpos <> -1 Then
                strPurchDetailID = szSold.Substring(curpos + 5)
            End If

            ' Characters 76 to 100, trimmed, are written as the Performance value in both ledgers.
            tickets = List1.SelectedItems(x).ToString.Substring(76, 25)
            tickets = tickets.Trim
            ' From here theRefund is the per-seat amount, ten characters from AmountOffset; the
            ' total computed earlier is no longer used.
            theRefund = Val(List1.SelectedItems(x).ToString.Substring(AmountOffset, 10))

            ' HList must stay index-aligned with List1; the first field of its row is the seat
            ' table name. tableID is the text from its fourth character up to the first "_", so
            ' "tblS12_P3" gives "S12".
            tokens = HList.Items(List1.SelectedIndices(x)).ToString.Split("|")
            nowPurge = tokens(0).Trim
            tableID = nowPurge.Substring(3)
            tableID = tableID.Substring(0, tableID.IndexOf("_"))

            AdminCmd.Connection = theDBClass.ProjectDBConn
            ' Resets the seat's owner, category, quoted price and sale date, and stores the seat
            ' amount in AmountPaid.
            AdminCmd.CommandText = "UPDATE [" & nowPurge & _
                                       "] SET [KnownAs]='" & strPurchDetailID & _
                                       "', [PriceNumQuoted]='" & "0" & _
                                       "', [Owner]=" & "0" & _
                                       ",[PurchCategory]=" & CStr(CInt("0")) & _
                                       ",[DateSold]=" & "#" + Format(Now, "MM/dd/yy hh:mm tt") + "#" & _
                                       ", [AmountPaid]=" & CStr(theRefund) + _
                                       " WHERE [KnownAs]='" & szSold & "'"
            Try
                AdminCmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("There was an error returning the seat: " & ex.Message, MsgBoxStyle.Critical, "Sorry")
                ' A failure stops the loop. Seats already returned and removed from the list stay
                ' that way, and the completion message is skipped.
                GoTo ExitTheSub
            End Try

            ' The last '|' field of the list row is the original sale's Financials ID. Marking it
            ' SOLD/REFUND is best effort, and errors are ignored.
            InToken = List1.SelectedItems(x).ToString.Split("|")
            AdminCmd.CommandText = "UPDATE [Financials] SET [TransactionType]='SOLD/REFUND' WHERE [theID]=" & InToken(UBound(InToken))

            Try
                AdminCmd.ExecuteNonQuery()
            Catch ex2 As Exception
            End Try
            ' Unpadded date and time parts run together form the Memo value for every row written
            ' in this pass.
            theresults = Year(Now) & Month(Now) & Microsoft.VisualBasic.Day(Now) & Hour(Now) & Minute(Now) & Second(Now)
            ' The gift-card part is used up across seats in loop order. With 200 on the card and
            ' seats of 150 then 100, the first takes 150 and the second takes the remaining 50.
            GCThisSeat = Math.Min(theRefund, GCLeft)
            GCLeft -= GCThisSeat
            szSold = "REFUND"
            szcmdstr = ""
            ' The cash|check|credit order of the three fields follows the same layout read from
            ' TotalForSale before the void; only the chosen method gets the seat amount minus its
            ' gift-card part.
            If RadioButton1.Checked Then
                'Cash On Day Of Show Credit RefundCard Type?
                szIssueCard = "0|0|" & theRefund - GCThisSeat
            ElseIf RadioButton3.Checked Then
                'CASH On Day Of Show Refund?
                szIssueCard = theRefund - GCThisSeat & "|0|0"
            ElseIf RadioButton2.Checked Then
                'CHECK?
                szIssueCard = "0|" & theRefund - GCThisSeat & "|0"
                szcmdstr = txtCheckNumber.Text.Replace("'", "''")
            Else
                ' With no payment option chosen, the whole refund is recorded as going to the gift
                ' card.
                szIssueCard = "0|0|0"
                szSold = "REF_2_GC"
            End If

            ' The refund row stores the encrypted card number (empty for cash and check) and the
            ' void's or sale's PNRef, alongside the per-seat amount.
            AdminCmd.CommandText = "INSERT INTO [Financials] ([checkNumber], [TotalAmtThisSale], [PriceModel], [PurchCategory], [PriceCode], [Internet], [TransactionType], [timestamp],[FullShowName],[Seat],[CustomerID],[CreditCardNumber], [PNRef],[AuthCode],[TotalForSale],[AmountThisSeat],[DiscountAmt],[OriginalAmt],[ServiceCharge],[Show], [Performance],[Memo]) VALUES ('" + _
                szcmdstr + "','" + CStr(theRefund) + "',1,9,1,False, '" + szSold + "', '" + Format(Now, "MM/dd/yy hh:mm:ss tt") + "','" + _
                tokens(0).Trim + "','" + strPurchDetailID + "'," + CStr(glbCustomerID) + _
                ",'" + CrdtCardNumEncrypted + "','" + thePNRef + "','','" + szIssueCard + "'," + CStr(theRefund) + ",'0','" + CStr(theRefund) + "','0','" + tableID + "','" + tickets + "','" + theresults + "')"
            Try
                AdminCmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("There was an error recording the REFUND in the FINANCIALS: " & ex.Message, MsgBoxStyle.Critical, "Sorry")
                GoTo ExitTheSub
            End Try

            ' The row is logged in Transactions before it is removed from the list; the Amount
            ' column takes AmountTendered, not the seat amount.
            theDBClass.doTransaction("INSERT INTO [Transactions] ([Timestamp],[TransType], [LoginName], [Amount], [CustomerID], [Seats], [Show], [Performance], [MEMO] ) VALUES ('" + Format(Now, "MM/dd/yy hh:mm:ss tt") + "', '" + szSold + "', '" + glbLoginName + "', '" + AmountTendered + "', " + CStr(glbCustomerID) + ",'" + strPurchDetailID + "','" + tableID + "','" + tickets + "', 'Seat REFUNDed');")
            List1.Items.RemoveAt(List1.SelectedIndices(x))
        Next x

        ' IF A VOID WAS SUCCESSFULLY DONE ON A MULTI-PART TRANSACTION FORSOME REASON,
        ' THEN WRITE THE TOTAL REFUND TRANSACTION TO THE FINANCIALS' TABLE.

        If RefText.Text <> "" And Val(RefText.Text) <> 0 Then
            ' An extra amount in RefText is recorded once, apart from the seats, with
            ' TransactionType 'CREDIT' in both branches. For a check or no payment option, nothing
            ' is written here, but RefText is still cleared below.
            theresults = Year(Now) & Month(Now) & Microsoft.VisualBasic.Day(Now) & Hour(Now) & Minute(Now) & Second(Now)
            If RadioButton1.Checked Then
                AdminCmd.CommandText = "INSERT INTO [Financials] ([PriceCode], [Internet], [TransactionType], [timestamp],[FullShowName],[Seat],[CustomerID],[CreditCardNumber],[AuthCode],[PNRef],[TotalForSale],[AmountThisSeat],[DiscountAmt],[OriginalAmt],[ServiceCharge],[Show],[Performance],[Memo]) VALUES (0, False, 'CREDIT', '" + Format(Now, "MM/dd/yy hh:mm:ss tt") + "',' ',''," + CStr(glbCustomerID) + ",'" + CrdtCardNumEncrypted + "','','" + thePNRef + "',?,?,'','','','',''," + theresults + ")"
                AdminCmd.Parameters.Clear()
                ' OleDb fills "?" placeholders by position, so TotalForSale must be added before
                ' AmountThisSeat to match the column list.
                AdminCmd.Parameters.AddWithValue("?", "0|0|" & RefText.Text)
                AdminCmd.Parameters.AddWithValue("?", Val(RefText.Text))
                Try
                    AdminCmd.ExecuteNonQuery()
                Catch ex As Exception
                    ' Unlike the seat writes, a failure here is shown but does not stop the
                    ' refund.
                    MsgBox("There was an error recording the extra REFUND in the FINANCIALS: " & ex.Message, MsgBoxStyle.Critical, "Sorry")
                End Try
                AdminCmd.Parameters.Clear()

                'Record this into the Transaction-Log
                theDBClass.doTransaction("INSERT INTO [Transactions] ([Timestamp],[TransType], [LoginName], [Amount], [CustomerID], [Seats], [Show], [Performance], [MEMO] ) VALUES ('" + Format(Now, "MM/dd/yy hh:mm:ss tt") + "', 'REFUND', '" + glbLoginName + "', '0|0|" + RefText.Text.Replace("'", "''") + "', " + CStr(glbCustomerID) + ",'','','', 'Separate REFUND');")

            ElseIf RadioButton3.Checked Then
                AdminCmd.CommandText = "INSERT INTO [Financials] ([PriceCode], [Internet], [TransactionType], [timestamp],[FullShowName],[Seat],[CustomerID],[CreditCardNumber],[AuthCode],[TotalForSale],[AmountThisSeat],[DiscountAmt],[OriginalAmt],[ServiceCharge],[Show],[Performance],[Memo]) VALUES (0, False, 'CREDIT', '" + Format(Now, "MM/dd/yy hh:mm:ss tt") + "',' ',''," + CStr(glbCustomerID) + ",'','',?,?,'','','','',''," + theresults + ")"
                AdminCmd.Parameters.Clear()
                ' The cash branch puts the amount in the first field ("25|0|0") and leaves out the
                ' PNRef column.
                AdminCmd.Parameters.AddWithValue("?", RefText.Text & "|0|0")
                AdminCmd.Parameters.AddWithValue("?", Val(RefText.Text))
                Try
                    AdminCmd.ExecuteNonQuery()
                Catch ex2 As Exception
                    MsgBox("There was an error recording the extra REFUND in the FINANCIALS: " & ex2.Message, MsgBoxStyle.Critical, "Sorry")
                End Try
                AdminCmd.Parameters.Clear()

                'Record this into the Transaction-Log
                theDBClass.doTransaction("INSERT INTO [Transactions] ([Timestamp],[TransType], [LoginName], [Amount], [CustomerID], [Seats], [Show], [Performance], [MEMO] ) VALUES ('" + Format(Now, "MM/dd/yy hh:mm:ss tt") + "', 'REFUND', '" + glbLoginName + "', '" + RefText.Text.Replace("'", "''") + "|0|0', " + CStr(glbCustomerID) + ",'','','', 'Separate REFUND');")

            End If
        End If

        RefText.Text = ""

        If Val(GCAmount.Text) > 0 Then
            theRefund = CDec(GCAmount.Text)
            x = CInt("58")
            ' The new balance is the stored balance plus the refunded amount; 40 on the card plus
            ' 25 gives 65, and for a new card it is just the 25.
            theRefund = GiftCardAmount
            theRefund += CDec(GCAmount.Text)

            ' The balance lives in the customer database, while its ledger row below goes to the
            ' transaction database, so the connection changes between the two writes.
            AdminCmd.Connection = theDBClass.CustomerDBConn
            AdminCmd.CommandText = "UPDATE [GiftCardsTbl] SET [GiftCardAmount]='" & theRefund & "', [LastTransactionType]=58 WHERE [GiftCardID]='" & GCNumber.Text.Trim.Replace("'", "''") & "'"
            Try
                AdminCmd.ExecuteNonQuery()
            Catch ex4 As Exception
                MsgBox("There was an error updating the Gift Card: " & ex4.Message, MsgBoxStyle.Critical, "Sorry")
                GoTo ExitTheSub
            End Try

            szSold = "ADD_GC"
            curpos = CInt("58")
            AdminCmd.Connection = theDBClass.TransDBConn
            AdminCmd.CommandText = "INSERT INTO [GCFinancials] ([TotalAmtThisSale], [TransactionType], [timestamp],  [CreditCardNumber],[PNRef],[AuthCode],[TotalForSale],[Memo], [PurchCategory], [CustomerID], [AmountThisSeat], [GiftCardID]) VALUES ('" + CStr(CDec(GCAmount.Text)) + _
            "', '" & szSold & "', '" + Format(Now, "MM/dd/yy hh:mm:ss tt") + "','','','','0|0|" + _
            CStr(CDec(GCAmount.Text)) + "','" + _
            theresults + "'," & curpos & ", " & glbCustomerID & ", '" + CStr(CDec(GCAmount.Text)) + "', '" & GCNumber.Text.Trim.Replace("'", "''") & "')"

            ' Errors writing the GCFinancials row are ignored, so the balance update above stands
            ' even when its ledger row fails.
            Try
                AdminCmd.ExecuteNonQuery()
            Catch ex5 As Exception
            End Try
        End If

        ' The gift-card fields are reset only after a full run; an early exit leaves them as
        ' entered.
        GCAmount.Text = "0"
        GCNumber.Text = ""

        MsgBox("The REFUND operation is complete.", MsgBoxStyle.Information, "Thanks")

' Every GoTo lands here. It skips the completion message and the field resets but undoes no write
' already made.
ExitTheSub:
    End Sub

End Class
