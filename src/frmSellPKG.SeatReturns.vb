' Handles seat returns and price-code selection on the package sale form. Key presses in PRList
' choose a price-code entry by a shifted key, a digit or the letter G or R, and pass it to
' AssignPrCode. Delete in that list reverts every seat still in "Y9" hold, takes its price out of
' the amount due and empties the list. The convert/return button has two jobs: it cancels an
' exchange by releasing the holds listed in TheBigList, or it returns all selected seats by
' resetting them in every chart table and changing their SOLD financial rows to RSRV/AVAIL. The
' handlers share the seat controls' Tag and KnownAs strings, the ShiftIsDown flag set in KeyDown,
' and the running TheAmountDue total.
Imports System
Imports System.io
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Drawing.Text
Imports AxVIEWPR32Lib

Partial Public Class frmSellPKG
    Inherits System.Windows.Forms.Form

    '( startedTargets is 0 if starting the selfPrice of the package )

    Private Sub PRList_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PRList.KeyPress

        ' No keystroke is marked handled here, so the ListBox keeps its default key behaviour
        ' during a cancel or an exchange.
        If doingCancel Or doingXCHG Then Exit Sub 'only allow returning the seats
        ' Enter is swallowed so the list does not act on it, and an empty list has nothing to
        ' match.
        If PRList.Items.Count = 0 Or e.KeyChar = Chr(13) Then
            e.Handled = True
            Exit Sub
        End If
        Dim Zed As Int32

        ' ShiftIsDown is set by PRList_KeyDown, which fires before KeyPress for the same
        ' keystroke. shiftKeys(Zed) holds the character code expected for shifted key Zed, and a
        ' match selects the entry whose second character is the digit Zed.
        If ShiftIsDown Then
            For Zed = 1 To 9
                If e.KeyChar = Chr(shiftKeys(Zed)) Then
                    Dim ctr As Int32
                    For ctr = 0 To PRList.Items.Count - 1
                        ' Mid is 1-based, so position 2 is the same second character that
                        ' Substring(1, 1) reads in the unshifted branch below.
                        If Val(Mid(PRList.Items(ctr), 2, 1)) = Zed Then 'looking for PR model
                            PRList.SelectedIndex = ctr
                            Exit For
                        End If
                    Next
                    ' If the inner loop finds nothing, it ends with ctr equal to Items.Count,
                    ' which no SelectedIndex can equal, so this test is true only for a real
                    ' match. For example, with 4 items and no match, ctr ends at 4.
                    If PRList.SelectedIndex = ctr Then 'match found
                        AssignPrCode()
                        e.Handled = True
                        PRList.Focus()
                        Exit Sub
                    End If
                End If
            Next

        End If
        ' A plain digit is compared directly with the second character, so pressing 3 selects the
        ' first entry whose second character is "3". ToUpper leaves digits unchanged.
        If e.KeyChar >= "1"c And e.KeyChar <= "9"c Then

            For Zed = 0 To PRList.Items.Count - 1
                If PRList.Items.Item(Zed).ToString.Substring(1, 1) = Char.ToUpper(e.KeyChar) Then 'looking for PR MODEL (second position)
                    PRList.SelectedIndex = Zed
                    Exit For
                End If
            Next
            ' This is the same end-of-loop test as in the shifted branch: Zed equals Items.Count
            ' when no entry matched.
            If PRList.SelectedIndex = Zed Then 'match found
                AssignPrCode()
                e.Handled = True
                PRList.Focus()
                Exit Sub
            End If
        End If
        ' G and R are compared with the first character of each entry.
        If Char.ToUpper(e.KeyChar) = "G" Or Char.ToUpper(e.KeyChar) = "R" Then

            For Zed = 0 To PRList.Items.Count - 1
                If PRList.Items.Item(Zed).ToString.Substring(0, 1) = Char.ToUpper(e.KeyChar) Then 'looking for PR (first position)
                    PRList.SelectedIndex = Zed
                    Exit For
                End If
            Next
            ' AssignPrCode runs here whether or not a matching entry was found, and acts on
            ' whatever entry is selected at that moment.
            AssignPrCode()
            e.Handled = True
            PRList.Focus()
            Exit Sub
        End If
        ' Any other key is consumed so the ListBox does not run its own character search.
        e.Handled = True
        PRList.Focus()

        ' ShiftIsDown is cleared only on this fall-through path. The match branches exit earlier
        ' and rely on the next KeyDown to reset it.
        ShiftIsDown = False
    End Sub

    ''' <summary>
    ''' Runs before KeyPress for each key. It records the Shift state that KeyPress reads and
    ''' handles Delete, which never reaches KeyPress because it produces no character.
    ''' </summary>
    Private Sub PRList_KeyDown(ByVal sender As Object, _
                         ByVal e As System.Windows.Forms.KeyEventArgs) Handles PRList.KeyDown

        ' The flag is reset first so it reflects only the current keystroke.
        ShiftIsDown = False
        If e.Shift Then
            ShiftIsDown = True
        End If

        ' Shift is still recorded above in these modes; only the Delete handling below is blocked.
        If doingCancel Or doingXCHG Or doingConvert Then Exit Sub

        ' Delete undoes the price-code stage: every List1 entry whose seat is still on hold is
        ' released, and its price is removed from the total.
        If e.KeyCode = Keys.Delete Then
            ' they "deleted" from this listbox- (they want to remove it from this sale (BUT only if they are Returning seats)
            AddToImage()

            Dim i As Int32

            ' Walking from the last index down keeps the remaining indices valid while entries are
            ' removed with RemoveAt.
            For i = List1.Items.Count - 1 To 0 Step -1

                Dim tmpMiniList As String = List1.Items(i).ToString
                Dim parseIt() As String
                parseIt = tmpMiniList.Split("|"c)
                Dim theCtrlNum As Int32
                ' Each List1 entry is pipe-delimited, with the seat control number in its fourth
                ' field.
                theCtrlNum = parseIt(3)
                ' Only seats whose Tag starts with "Y9" are undone. Entries for any other seats
                ' stay in List1 and stay in the total.
                If ctlImage(theCtrlNum).Tag.Substring(0, 2) = "Y9" Then   'in RSRV/AVAIL mode!
                    If ctlImage(theCtrlNum).KnownAs.IndexOf("$ADA$") <> -1 Then 'this is an ADA seat
                        PaintSeat(theCtrlNum, ADAImg)
                    ElseIf ctlImage(theCtrlNum).KnownAs.IndexOf("$OBS$") <> -1 Then 'this is an OBS seat
                        PaintSeat(theCtrlNum, AOImg)
                    Else
                        PaintSeat(theCtrlNum, lPrLegendImg(ctlImage(theCtrlNum).PrModel)) 'returns the VARIANT type image to original cond.
                    End If
                    ctlImage(theCtrlNum).Tag = "N0"  'option to sell it
                    clearTemporaryHold(theCtrlNum, 0) 'clear out the HOLD table that it has been added to
                    ImgMagnify.Tag = ctlImage(theCtrlNum).Tag

                    ' Val reads the leading numeric part of the entry, so an entry beginning
                    ' "25.00|" subtracts 25 from TheAmountDue.
                    Dim tmpTotal As Decimal = New Decimal(Val(List1.Items(i).ToString)) 'look at this price entry
                    TheAmountDue = Decimal.Subtract(TheAmountDue, tmpTotal)
                    AmountDueLbl.Text = "Amount Due: " & Format(TheAmountDue, "currency")
                    List1.Items.RemoveAt(i)
                End If
            Next
            Me.Refresh()

            ' PRList is cleared and currentPrModel reset, so no price code stays selected after
            ' the seats are released.
            PRList.Items.Clear()

            currentPrModel = 0 'set to empty/none
            RetAllButn.Enabled = False
            ShiftLbl.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' The button's caption decides its role: cancelling an exchange, or returning every currently
    ''' selected seat to available.
    ''' </summary>
    Private Sub CnvertReturnSeatsButn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CnvertReturnSeatsButn.Click
        Dim RecNo As Int32
        Dim AtLeastOneFound As Boolean = False
        Dim seatctr, ctrlnum As Int32
        Dim chartctr As Int32
        Dim tmpKAString As String

        Dim tixCommand As New OleDb.OleDbCommand
        tixCommand.Connection = theDBClass.ProjectDBConn

        ' Cancelling an exchange drops the pending entries in TheBigList and clears their
        ' temporary holds; tixCommand is not run in this branch.
        If CnvertReturnSeatsButn.Text = "Cancel Exchange" Then
            'remove from the XCHGLIST to get the seat unavailable (to it)
            For RecNo = TheBigList.Items.Count - 1 To 0 Step -1

                Dim mySubThis As String = TheBigList.Items(RecNo).ToString

                Dim stringPar() As Char = {"|"c}
                Dim strLineValue() As String = mySubThis.Split(stringPar)
                ' TheBigList entries are pipe-delimited, with the seat control number in the sixth
                ' field. Val returns 0 for a non-numeric field.
                ctrlnum = CInt(Val(strLineValue(5)))
                ' Entries marked $PKG$ keep their hold; only the other entries are released.
                If TheBigList.Items(RecNo).ToString.IndexOf("$PKG$") = -1 Then
                    clearTemporaryHold(ctrlnum, 0)
                End If
            Next

            TheBigList.Items.Clear()

            ' The refresh handler is reused to redraw the chart before the exchange counters and
            ' customer fields are reset.
            RefreshButn_Click(sender, e)
            XCHGSeatsList.Text = "Sold Seats to XCHG"
            ExchangeButn.Enabled = False
            CnvertReturnSeatsButn.Enabled = False

            startedTargets = 0
            numberOfTargets = 0
            LNameText.Text = ""
            FNameText.Text = ""
            SubscrChk.Checked = False
            glbCustomerID = 0
            seatsSelected = 0
            SeatsLbl2.Text = "Seats Selected #" & seatsSelected
        Else 'NORMAL RETURN OF SEATS    (return the NON EXCHANGED ONES (the all 'go' package members)

            AddToImage()

            ' Seat controls are indexed from 1 to ctlImageCount, and any Tag starting with "Y"
            ' counts as selected.
            For seatctr = 1 To ctlImageCount

                If (ctlImage(seatctr).Tag).Substring(0, 1) = "Y" Then 'it is currently selected 

                    AtLeastOneFound = True
                    If ctlImage(seatctr).KnownAs.IndexOf("$PKG$") <> -1 Then
                        ' Mid from position 6 drops five characters, so "$PKG$A12" becomes "A12".
                        ' This strips the marker correctly only when it sits at the start of
                        ' KnownAs.
                        tmpKAString = Mid(ctlImage(seatctr).KnownAs, 6)
                    Else 'normal return (not in a package)
                        tmpKAString = ctlImage(seatctr).KnownAs
                    End If

                    ' Every chart from 1 to theChartMAX gets the same reset, and each is followed
                    ' by its own Financials lookup for that chart name.
                    For chartctr = 1 To theChartMAX

                        Dim pipeItem As String = PerfList.Items(chartctr - 1).ToString
                        Dim seatstringPar() As Char = {"~"c}
                        Dim stringstrLineValue() As String = pipeItem.Split(seatstringPar)
                        Dim perfName As String = stringstrLineValue(0).Trim
                        Dim dbVariableCharting As String = stringstrLineValue(1).Trim

                        'We already know which seats are being returned...(make them available from the original performance TOO!
                        tixCommand.CommandText = "UPDATE [" & theCharts(chartctr) & "] SET [Owner]=0,[PurchCategory]=0 , [AmountPaid]=0 ,[KnownAs]=? WHERE [KnownAs]=?"
                        ' OleDb binds ? placeholders by position, so the new KnownAs must be added
                        ' before the old one whatever the parameter names say.
                        tixCommand.Parameters.Clear()
                        tixCommand.Parameters.AddWithValue("@NewKnownAs", tmpKAString)
                        tixCommand.Parameters.AddWithValue("@OldKnownAs", ctlImage(seatctr).KnownAs)
                        Try
                            tixCommand.ExecuteNonQuery()
                        Catch ex As Exception
                            ' Exiting here, or on the later errors, leaves the updates already
                            ' executed in place, while this seat control keeps its old KnownAs and
                            ' Tag.
                            MsgBox("There was an error updating the chart: " & ex.Message, MsgBoxStyle.Information, "Sorry")
                            Exit Sub
                        End Try
                        'Use the financials back date to find the original sale date of this ticket...
                        'we are matching a SOLD ticket
                        Dim theFinds As New DataSet
                        ' The lookup SQL is built by concatenation, with single quotes doubled in
                        ' the show name and seat. Any error reported through DBErrorString stops
                        ' the whole return.
                        theFinds = theDBClass.getDatasetSubset(1, "SELECT * FROM [Financials] WHERE [FullShowName]='" & Replace(theCharts(chartctr), "'", "''") & "' and [Seat]='" & Replace(ctlImage(seatctr).KnownAs, "'", "''") & "' and [TransactionType]='SOLD'", "")
                        If theDBClass.DBErrorString <> "" Then
                            MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                            Exit Sub
                        End If

                        ' A row is switched to RSRV/AVAIL only when a SOLD row exists, and the
                        ' update matches the same show, seat and transaction type as the lookup.
                        If theFinds IsNot Nothing AndAlso theFinds.Tables(0).Rows.Count <> 0 Then
                            tixCommand.CommandText = "UPDATE [Financials] SET [timestampUpdate]=?,[TransactionType]='RSRV/AVAIL' WHERE [FullShowName]=? and [Seat]=? and [TransactionType]='SOLD'"
                            tixCommand.Parameters.Clear()
                            tixCommand.Parameters.AddWithValue("@TimestampUpdate", Format(Now, "MM/dd/yy hh:mm:ss tt"))
                            ' If() substitutes an empty string when the chart name is Nothing.
                            tixCommand.Parameters.AddWithValue("@FullShowName", If(theCharts(chartctr), ""))
                            tixCommand.Parameters.AddWithValue("@Seat", ctlImage(seatctr).KnownAs)
                            Try
                                tixCommand.ExecuteNonQuery()
                            Catch ex As Exception
                                MsgBox("There was an error updating the FINANCIALs: " & ex.Message, MsgBoxStyle.Information, "Sorry")
                                Exit Sub
                            End Try
                            theFinds.Clear()
                            theFinds.Dispose()
                            theFinds = Nothing
                        Else
                            ' A missing sale only shows a warning; the loop goes on to the next
                            ' chart.
                            MsgBox("The original sale of this seat could not be found...", MsgBoxStyle.Information, "Continuing...")
                        End If
                    Next

                    ' KnownAs on the control changes only after all charts are updated, because
                    ' each UPDATE and lookup matches on the old value.
                    ctlImage(seatctr).KnownAs = tmpKAString

                    If ctlImage(seatctr).KnownAs.IndexOf("$ADA$") <> -1 Then 'this is an ADA seat
                        PaintSeat(seatctr, ADAImg)
                    ElseIf ctlImage(seatctr).KnownAs.IndexOf("$OBS$") <> -1 Then 'this is an OBS seat
                        PaintSeat(seatctr, AOImg)
                    Else
                        PaintSeat(seatctr, lPrLegendImg(ctlImage(seatctr).PrModel)) 'returns the VARIANT type image to original cond.
                    End If
                    ctlImage(seatctr).Tag = "N0"  'option to sell it
                    ctlImage(seatctr).CustomerID = 0
                End If


            Next
            ' endPaint is called once, after all seats have been repainted.
            endPaint()
            Me.Refresh()
            ' The confirmation appears only if at least one seat was selected, and it names the
            ' customer from the text fields before they are cleared.
            If AtLeastOneFound = True Then
                MsgBox("This Package Reservation to: " & FNameText.Text & " " & LNameText.Text & " has been returned. The seats have been returned to AVAILABLE.", MsgBoxStyle.Information, "Reservation Returned")
            End If
            FNameText.Text = ""
            LNameText.Text = ""
            glbCustomerID = 0
            seatsSelected = 0
            SeatsLbl2.Text = "Seats Selected #" & seatsSelected
        End If
        ' Both branches finish by clearing the price-code list, disabling RetAllButn and hiding
        ' SalesSoFarButn and ShiftLbl.
        PRList.Items.Clear()
        RetAllButn.Enabled = False

        SalesSoFarButn.Visible = False
        ShiftLbl.Visible = False


    End Sub


    ''' <summary>
    ''' Opens frmOTFPKG to build a new package order, but only when no seats are currently selected.
    ''' </summary>
    Private Sub rebuildOTFButn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rebuildOTFButn.Click


        ' Any selected seats block the rebuild; AmountTendered is cleared and focus goes back to
        ' PRList.
        If seatsSelected <> 0 Then
            MsgBox("You currently have selected seats...(use the 'Return Seats' button to remove the un-Price Coded selections.)", MsgBoxStyle.Information, "Sorry")
            AmountTendered = ""
            PRList.Focus()
        Else

            ' List1 holds price-coded seats that are not yet sold. Answering No keeps them and
            ' leaves without opening the order form.
            If List1.Items.Count > 0 Then 'you are trying to make a new OTF and you HAVE previously selected seats that were not assigned PRs..
                '... assume you are going to trash them... if they were NOT... MsgBox will make them reconsider.

                Dim rebuildOTFAnswer As Int32 = MsgBox("You have seats Price Coded but not SOLD... Abandon this sale?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Are You Sure?")
                If rebuildOTFAnswer = MsgBoxResult.No Then
                    Exit Sub
                Else
                    ' On Yes, RetAllButn_Click runs twice in succession before the new order form
                    ' opens.
                    RetAllButn_Click(sender, e)
                    RetAllButn_Click(sender, e)
                End If
            End If
            Dim frmOTF As New frmOTFPKG
            ' ShowDialog blocks until frmOTFPKG closes, so the checks below see the state the
            ' dialog leaves behind.
            frmOTF.ShowDialog()

            List1.Items.Clear()

            ' isOTFPKG is read after the dialog closes, then set back to True for the next
            ' rebuild.
            If isOTFPKG = True Then 'would only be false if they canned the order.
                doOTFLoad() 're-load the form IF they were making an OTFPKG (instead of chasing a PKG)
                LoadShowsSeats()
            End If
            isOTFPKG = True

            Me.Refresh()

        End If
    End Sub

    Private Sub SeatsLbl0_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles SeatsLbl0.MouseHover
        SelectedSeatLbl.Text = ""
        ' SeatsREALLYSold is shown while the pointer rests on the label; MouseLeave clears it
        ' again.
        SectionLbl.Text = "Sold Seats NOT including R,C, or House: " & SeatsREALLYSold

    End Sub

    Private Sub SeatsLbl0_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SeatsLbl0.MouseLeave
        SectionLbl.Text = ""
    End Sub
End Class
