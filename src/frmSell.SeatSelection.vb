Option Strict Off
Option Explicit On

Partial Public Class frmSell
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Handles a click on the magnifier over seat whichSeat. A seat's Tag has two characters. The
	''' first is "Y" when the seat is selected and "N" when it is not. The second is the seat state:
	''' "9" is sold, and only "0" or "3" may be block-selected for sale. Modes are checked in this
	''' order: exchange, reprint, then convert, cancel and normal sale. Shift widens the click to a
	''' rectangle of seats.
	''' </summary>
	Private Sub ImgMagnify_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ImgMagnify.Click
		Dim findRow As Integer
		Dim i As Integer
		Dim mystr As String
		Dim findSeat As Integer
		Dim X As Integer
		Dim Y As Integer
		Dim thePrice As Integer
		Dim rstCustomer As DataSet
		Dim pctStr As String
		Dim thecols() As String
		Dim showCols() As String
		Dim perfCols() As String
		Dim priceMsgShown As Integer
		Dim holdMsgShown As Integer
		Dim listIndex As Integer
		Dim seatsFromStart As Integer
		Dim rowStart As Integer

		If PerfList.SelectedIndex = -1 Then Exit Sub

		' The selected count is read back from the label text after "#", so the label must keep
		' the "Seats Selected #n" form. Block selection is refused once more than one seat is
		' selected.
		If ShiftIsDown And Val(SeatsLbl2.Text.Substring(SeatsLbl2.Text.IndexOf("#") + 1)) > 1 Then
			MsgBox("You can not use the 'Multiple Select' feature (i.e. right-click) when more than one seat is already selected!", MsgBoxStyle.Information, "Sorry")
			Exit Sub
		End If

		' Each sold seat clicked raises numberOfTargets by one and each open target seat lowers
		' it, so Exchange is enabled only when both counts match. Once targets have started, no
		' more sold seats may be added.
		If doingXCHG Then
			If Mid(CType(ImgMagnify.Tag, String), 2, 1) = "9" Then
				' You selected a 'sold' seat and we're doing XCHGs.
				' when you're doing XCHGs, you must select the new seats to paint, after you select your seats to be XCHG'd

				If startedTargets Then
					' A numberOfTargets of 0 here means every target seat has already been chosen.
					If numberOfTargets = 0 Then
						MsgBox("Please unselect 'target' exchange seats first...", MsgBoxStyle.Information, "Sorry")
						Exit Sub
					Else
						MsgBox("Please select only " & numberOfTargets & " 'target' exchange seats now...", MsgBoxStyle.Information, "Sorry")
						Exit Sub
					End If
				Else
					' This is the first sold seat that's clicked
					If TheBigList.Items.Count = 0 Then
						' The first sold seat fixes the owner shown on the form. A CustomerID
						' above 0 is a stored customer, -1 is a fast sale, and anything else is
						' comp, reserve or house.
						If ctlImage(whichSeat).CustomerID > 0 Then
							rstCustomer = New DataSet
							rstCustomer = theDBClass.getDatasetSubset(0, "SELECT [LastName], [FirstName], [Subscriber] FROM [theCustomers] WHERE [CustomerID]=" & ctlImage(whichSeat).CustomerID, "")
							If Not theDBClass.DBErrorString = "" Then
								MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
								Exit Sub
							Else
								If rstCustomer IsNot Nothing Then
									If rstCustomer.Tables(0).Rows.Count <> 0 Then
										glbCustomerID = ctlImage(whichSeat).CustomerID
										LNameText.Text = rstCustomer.Tables(0).Rows(0).Item("LastName")
										FNameText.Text = rstCustomer.Tables(0).Rows(0).Item("FirstName")
										SubscrChk.Checked = rstCustomer.Tables(0).Rows(0).Item("Subscriber")
										rstCustomer.Clear()
										rstCustomer.Dispose()
										rstCustomer = Nothing
									End If
								End If
							End If

						ElseIf ctlImage(whichSeat).CustomerID = -1 Then
							glbCustomerID = -1 ' Fast Sale
							LNameText.Text = "FAST SALE"
							FNameText.Text = ""
							SubscrChk.Checked = False

						Else
							glbCustomerID = 0 ' Comp/Reserve/House
							LNameText.Text = "Comp/Reserve/House"
							FNameText.Text = ""
							SubscrChk.Checked = False
						End If

						GetPricing()
					End If


					' Only an unselected sold seat is added, and only when its owner matches the
					' glbCustomerID set by the first one.
					If ImgMagnify.Tag.substring(0, 1) = "N" Then
						' TEST THAT THE CUSTOMER THAT PICKED UP THE TICKET IS THE SAME
						If ctlImage(whichSeat).CustomerID = glbCustomerID Then
							AddToImage()
							PaintSeat(whichSeat, SelectedImg)

							endPaint()

							ctlImage(whichSeat).Tag = "Y" & Mid(ctlImage(whichSeat).Tag, 2)
							ImgMagnify.Tag = ctlImage(whichSeat).Tag

							seatsSelected = seatsSelected + 1
							SeatsLbl2.Text = "Seats Selected #" & seatsSelected

							' string out the selected seat to Be sold (wee need it in an array for when we come back and paint out the area)
							showCols = ShowNamesList.Text.Split("|"c)
							perfCols = PerfList.Text.Split("|"c)
							' Sold entries carry PriceQuote in field 5, while target entries below
							' carry PrModel. Field 6 holds the seat index used to find the entry
							' again.
							TheBigList.Items.Add("SC_" & showCols(0).Trim & "_" & perfCols(1) & "|" & showCols(0).Trim & "|" & perfCols(0).Trim & "|" & ctlImage(whichSeat).KnownAs & "|0|" & ctlImage(whichSeat).PriceQuote & "|" & whichSeat & "|" & showCols(1))
							numberOfTargets = numberOfTargets + 1

							' Put this seat into a list of sold seats for diplay on the screen.
							If XCHGSeatsList.Text = "Sold Seats to XCHG" Then
								XCHGSeatsList.Text = ctlImage(whichSeat).KnownAs
							Else
								XCHGSeatsList.Text = XCHGSeatsList.Text & ", " & ctlImage(whichSeat).KnownAs
							End If
						Else
							MsgBox("You may only select seats of the same owner...", MsgBoxStyle.Information, "Sorry")
							Exit Sub
						End If
					Else
						MsgBox("Please use the 'Cancel Exchange' Button...", MsgBoxStyle.Information, "Thanks!")
						Exit Sub
					End If ' N or Y
				End If
				Me.Refresh()
				Exit Sub
			Else
				' you clicked on an 'available seat so that will be traded with the last sold one... IF it's a match!
				If TheBigList.Items.Count = 0 Then
					MsgBox("Please select the 'SOLD' seats first...", MsgBoxStyle.Information, "Exchanging seats requires a 'SOLD' seat first")
					Exit Sub
				End If


				If ImgMagnify.Tag.substring(0, 1) = "N" Then
					If numberOfTargets = 0 Then
						MsgBox("You selected enough target exchange seats, please hit the 'Exchange' Button (or cancel the exchange)", MsgBoxStyle.Exclamation, "Sorry")
						Exit Sub
					End If

					' Only the Else acts: a target must share the price model of the current
					' selection.
					If isSamePrice(whichSeat) Then
					Else
						MsgBox("You can not mix 'Price Models' when Exchanging seats..." & vbCrLf & vbCrLf & "(This last selection will be ignored)", MsgBoxStyle.Information, "Sorry")
						Exit Sub
					End If

					If Not (CheckSetTemporaryHold(whichSeat)) Then
						MsgBox("This seat is being held by another user...", MsgBoxStyle.Information, "Sorry")
						Exit Sub
					End If

					showCols = ShowNamesList.Text.Split("|"c)
					perfCols = PerfList.Text.Split("|"c)
					TheBigList.Items.Add("SC_" & showCols(0).Trim & "_" & perfCols(1) & "|" & showCols(0).Trim & "|" & perfCols(0).Trim & "|" & ctlImage(whichSeat).KnownAs & "|0|" & ctlImage(whichSeat).PrModel & "|" & whichSeat & "|" & showCols(1))

					AddToImage()
					PaintSeat(whichSeat, UAImg)

					ctlImage(whichSeat).Tag = "Y" & ctlImage(whichSeat).Tag.Substring(1)
					ImgMagnify.Tag = ctlImage(whichSeat).Tag

					startedTargets = True
					numberOfTargets = numberOfTargets - 1
					If numberOfTargets = 0 Then
						ExchangeButn.Enabled = True
					End If

					endPaint()

					Me.Refresh()
					Exit Sub
				Else
					' A selected open seat is a target being taken back. Its entry is removed, it
					' is repainted by its marker or price model, set to "N0", its hold is released
					' and the target count is restored.
					AddToImage()
					' Take this back out, regardless (some are 'sold', some are taken back out, for ADA and such)
					For X = TheBigList.Items.Count - 1 To 0 Step -1
						thecols = TheBigList.Items.Item(X).ToString.Split("|"c)
						findSeat = thecols(6)
						If findSeat = whichSeat Then
							If ctlImage(whichSeat).KnownAs.IndexOf("$ADA$") <> -1 Then
								PaintSeat(whichSeat, ADAImg)
							ElseIf ctlImage(whichSeat).KnownAs.IndexOf("$OBS$") <> -1 Then
								PaintSeat(whichSeat, AOImg)
							Else
								PaintSeat(whichSeat, lPrLegendImg(ctlImage(whichSeat).PrModel))
							End If

							ctlImage(whichSeat).Tag = "N0"

							clearTemporaryHold(whichSeat, "0", TheBigList.Items.Item(X))

							numberOfTargets = numberOfTargets + 1
							ExchangeButn.Enabled = False
							TheBigList.Items.RemoveAt(X)

							endPaint()

							Me.Refresh()

							Exit Sub
						End If
					Next X

					' did NOT find it!
				End If ' N or Y
				endPaint()
				Exit Sub
			End If
		ElseIf doingRePrint Then
			' re-printing a blank ticket
		Else
			If ctlImage(whichSeat).Tag.Substring(1, 1) = "9" Then
				rstCustomer = New DataSet
				rstCustomer = theDBClass.getDatasetSubset(0, "SELECT [LastName], [FirstName], [Subscriber] FROM [theCustomers] WHERE [CustomerID]=" & ctlImage(whichSeat).CustomerID, "")
				If Not theDBClass.DBErrorString = "" Then
					MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
					Exit Sub
				End If
				If rstCustomer Is Nothing OrElse rstCustomer.Tables(0).Rows.Count = 0 Then
					If Not ctlImage(whichSeat).CustomerID = -1 And Not ctlImage(whichSeat).CustomerID = 0 Then
						MsgBox("There is a SERIOUS customer database problem..." & vbNewLine & vbNewLine & "It appears that the customerID: " & ctlImage(whichSeat).CustomerID & " Can not be found!", MsgBoxStyle.Critical, "This should be resolved Before continuing!")
						Exit Sub
					End If
				End If


				If doingConvert Then
					If ctlImage(whichSeat).PriceQuote = "R" Or ctlImage(whichSeat).PriceQuote = "H" Or ctlImage(whichSeat).PriceQuote = "C" Then
						If ctlImage(whichSeat).Tag.Substring(0, 1) = "N" Then
							' selecting seats to be converted ' TEST THAT THE CUSTOMER THAT PICKED UP THE TICKET IS THE SAME
							If Not glbCustomerID = 0 Then
								' A glbCustomerID of 0 means no owner is fixed yet, so a seat of
								' any owner is accepted until one with a non-zero CustomerID is
								' taken.
								If Not glbCustomerID = ctlImage(whichSeat).CustomerID Then
									' Seat(s) by different customer (not 'first' selected seat's customer). Error
									MsgBox("This seat belongs to another customer, you can only convert from one customer at a time!", MsgBoxStyle.Information, "Sorry")
									Try
										rstCustomer.Clear()
										rstCustomer.Dispose()
										rstCustomer = Nothing
									Catch ex As Exception
									End Try
									Exit Sub
								End If
							End If

							AddToImage()
							PaintSeat(whichSeat, SelectedImg)

							seatsSelected = seatsSelected + 1
							SeatsLbl2.Text = "Seats Selected #" & seatsSelected

							ctlImage(whichSeat).Tag = "Y9"

							GetPricing()

							If ctlImage(whichSeat).CustomerID > 0 Then
								' Rows(0) exists here because the check above exits when no row is
								' found for any CustomerID other than -1 or 0.
								LNameText.Text = rstCustomer.Tables(0).Rows(0).Item("LastName")
								FNameText.Text = rstCustomer.Tables(0).Rows(0).Item("FirstName")
								SubscrChk.Checked = rstCustomer.Tables(0).Rows(0).Item("Subscriber")
							Else
								LNameText.Text = ""
								FNameText.Text = ""
								SubscrChk.Checked = False
							End If
							glbCustomerID = ctlImage(whichSeat).CustomerID

							' The padding stays in field 0, so the seat index is still field 1
							' after splitting on "|" when the seat is deselected below.
							SeatList.Items.Add(ctlImage(whichSeat).KnownAs & " ~ " & ctlImage(whichSeat).PriceQuote & Space(100) & "|" & whichSeat)

							RetAllButn.Enabled = True

						Else
							' Unselecting a selected seat...
							AddToImage()

							If ctlImage(whichSeat).PriceQuote = "R" Then
								PaintSeat(whichSeat, RImg)
							ElseIf ctlImage(whichSeat).PriceQuote = "C" Then
								PaintSeat(whichSeat, CompIMG)
							Else
								PaintSeat(whichSeat, HouseImg)
							End If


							ctlImage(whichSeat).Tag = "N9"

							seatsSelected = seatsSelected - 1
							SeatsLbl2.Text = "Seats Selected #" & seatsSelected

							If SeatList.Items.Count <= 1 Then
								PRList.Items.Clear()

								LNameText.Text = ""
								FNameText.Text = ""
								SubscrChk.Checked = False
								glbCustomerID = 0
							End If

							For findRow = SeatList.Items.Count - 1 To 0 Step -1
								thecols = SeatList.Items.Item(findRow).ToString.Split("|"c)
								If CDbl(thecols(1)) = whichSeat Then
									SeatList.Items.RemoveAt(findRow)
									Exit For
								End If
							Next findRow

							If SeatList.Items.Count = 0 Then
								RetAllButn.Enabled = False
							End If
						End If

						endPaint()

						Me.Refresh()

					End If

					' rstCustomer can be Nothing for fast-sale or comp seats, so any error from
					' this cleanup is ignored.
					Try
						rstCustomer.Clear()
						rstCustomer.Dispose()
						rstCustomer = Nothing
					Catch ex As Exception
					End Try

					Exit Sub
				Else
					' not converting
					If Not (doingCancel) Then
						' Two 'types', either 'selected for sale' or 'selected for cancelation' (already sold, it will now be
						' sold to another person, thus 'canceling out the other purch...' 
						' find the correct selections, if it's already selected and in the list, then remove it from the
						' list and change the tag to 'available' COLOR
						For findRow = 0 To TheBigList.Items.Count - 1
							thecols = TheBigList.Items.Item(findRow).ToString.Split("|"c)
							mystr = thecols(0)
							pctStr = thecols(6)
							showCols = ShowNamesList.Text.Split("|"c)
							perfCols = PerfList.Text.Split("|"c)
							' This matches the entry for this show, performance and seat. A
							' selected one is deselected and repainted by the quote stored in
							' field 5.
							If mystr = "SC_" & showCols(0).Trim & "_" & perfCols(1).Trim And whichSeat = Val(pctStr) Then
								If ctlImage(whichSeat).Tag = "Y9" Then
									AddToImage()

									Select Case thecols(5)
										Case "G" : PaintSeat(whichSeat, GImg)
										Case "C" : PaintSeat(whichSeat, CompIMG)
										Case "R" : PaintSeat(whichSeat, RImg)
										Case "H" : PaintSeat(whichSeat, HouseImg)
										Case Else : PaintSeat(whichSeat, lSoldIMG((Val(thecols(5)))))
									End Select

									ctlImage(whichSeat).Tag = "N9"

									' item deselector and reselector
									seatsSelected = seatsSelected - 1
									SeatsLbl2.Text = "Seats Selected #" & seatsSelected
								Else
									' Allow only one price model selected at a time
									thePrice = 1 ' means OK
									priceMsgShown = 0 ' initial condition
									If currentPrModel Then
										' already have some selected
										If isSamePrice(whichSeat) Then
											thePrice = 2 ' means MAYBE OK  --- (only want this one seat from the new model, THE REST in the over ride box)
										Else
											MsgBox("You can not mix 'Price Models' when multiply-selecting..." & vbCrLf & vbCrLf & "Assign Price Codes to the currently selected seats *then* add new selections in a the new Price Model area." & vbCrLf & vbCrLf & "(This last selection will be ignored)", MsgBoxStyle.Information, "Sorry")
											PRList.Focus()
											If rstCustomer IsNot Nothing Then
												rstCustomer.Clear()
												rstCustomer.Dispose()
												rstCustomer = Nothing
											End If
											Exit Sub
										End If
									End If

									AddToImage()
									PaintSeat(whichSeat, SelectedImg)

									seatsSelected = seatsSelected + 1
									SeatsLbl2.Text = "Seats Selected #" & seatsSelected
									ctlImage(whichSeat).Tag = "Y9"
									If Not thePrice = 2 Or PRList.Items.Count = 0 Then
										GetPricing()
									End If
								End If

								endPaint()
								Try
									rstCustomer.Clear()
									rstCustomer.Dispose()
									rstCustomer = Nothing
								Catch ex As Exception
								End Try
								Exit Sub

							End If
						Next findRow

						' A sold seat that is not in TheBigList is not selected; its owner is only
						' shown on the form.
						glbCustomerID = ctlImage(whichSeat).CustomerID

						If ctlImage(whichSeat).CustomerID = -1 Then
							LNameText.Text = "(Fast Sale)"
							FNameText.Text = ""
							SubscrChk.Checked = False
							Exit Sub
						ElseIf Not glbCustomerID = 0 Then
							' rstCustomer has a row here for the same reason as in the convert
							' branch.
							LNameText.Text = rstCustomer.Tables(0).Rows(0).Item("LastName")
							FNameText.Text = rstCustomer.Tables(0).Rows(0).Item("FirstName")
							SubscrChk.Checked = rstCustomer.Tables(0).Rows(0).Item("Subscriber")
						End If

						Try
							rstCustomer.Clear()
							rstCustomer.Dispose()
							rstCustomer = Nothing
						Catch ex As Exception
						End Try
						endPaint()
						Exit Sub
					End If
				End If
			Else
				If doingCancel Or doingConvert Then
					Exit Sub
				Else
					' With no stored customer in glbCustomerID, the owner fields are blanked when
					' an unsold seat is clicked.
					If glbCustomerID <= 0 Then ' first redefinable customer ID
						LNameText.Text = ""
						FNameText.Text = ""
						SubscrChk.Checked = False
						glbCustomerID = 0
					End If
				End If
			End If

			' A seat whose state character is "4" is never selected.
			If ImgMagnify.Tag.substring(1, 1) = "4" Then
				Exit Sub
			End If
		End If

		' do we select multiple seats?
		If ShiftIsDown Then
			X = whichSeat
			findSeat = 0

			' This looks for an already selected anchor seat on the clicked row, first to the
			' right and then, below, to the left.
			Do While (ctlImage(X).Top = ctlImage(whichSeat).Top) And (X < ctlImageCount)
				X = X + 1
				If ctlImage(X).Tag.Substring(0, 1) = "Y" Then
					Y = X
					findSeat = 1
					Exit Do
				End If
			Loop

			If findSeat <> 1 Then
				X = whichSeat
				findSeat = 0
				Do While (ctlImage(X).Top = ctlImage(whichSeat).Top) And (X > 1)
					X = X - 1
					If ctlImage(X).Tag.Substring(0, 1) = "Y" Then
						findSeat = 1
						Y = X
						Exit Do
					End If
				Loop
			End If

			If findSeat <> 1 Then
				' Only selecting a single seat (at this point, any other shift-click seats must be on ANOTHER row
				'   OR, they've not been set checked/written out. If so, then we should allow selecting the first one we find
				For X = 1 To ctlImageCount
					If ctlImage(X).Tag.Substring(0, 1) = "Y" Then
						If Not X = whichSeat Then
							Y = X
							Exit For
						End If
					End If
				Next X
				' A For loop that ends without Exit For leaves X one past ctlImageCount. That
				' means no other seat is selected, so the click is handled as a single seat.
				If X = ctlImageCount + 1 Then
					GoTo writeOneSeat
				End If
			End If

			' do we shift to the right or to the left?
			If Y < whichSeat Then
				' This normalises the corners so that afterwards Y is the top-left seat and
				' whichSeat the bottom-right one. The walks assume indexes run row by row, left to
				' right.
				If ctlImage(whichSeat).Left < ctlImage(Y).Left Then
					' go left
					X = Y
					' The click is left of an earlier anchor. X walks back to the click's column
					' in the anchor's row, and findSeat walks forward to the anchor's column in
					' the click's row.
					Do While (Not (ctlImage(X).Left = ctlImage(whichSeat).Left))
						X = X - 1
						If X = 0 Then
							Exit Do
						End If
					Loop


					findSeat = whichSeat
					Do While (Not (ctlImage(findSeat).Left = ctlImage(Y).Left))
						findSeat = findSeat + 1
						If findSeat = ctlImageCount Then
							Exit Do
						End If
					Loop

					whichSeat = findSeat
					Y = X
				End If
			Else
				' go right
				If ctlImage(whichSeat).Left > ctlImage(Y).Left Then
					' The anchor comes after the click but lies further left. The top-left corner
					' is in the click's row at the anchor's column, and the bottom-right corner is
					' in the anchor's row at the click's column.
					X = whichSeat
					Do While (Not (ctlImage(X).Left = ctlImage(Y).Left))
						X = X - 1
						If X = 0 Then
							Exit Do
						End If
					Loop


					findSeat = Y
					Do While (Not (ctlImage(findSeat).Left = ctlImage(whichSeat).Left))
						findSeat = findSeat + 1
						If findSeat = ctlImageCount Then
							Exit Do
						End If
					Loop

					whichSeat = findSeat
					Y = X
				Else
					' SAME CLICKED SEAT
					X = whichSeat
					' The click itself is the top-left corner, so the two are swapped.
					whichSeat = Y
					Y = X
				End If
			End If

			' we're now clicking a different seat to shift paint to
			X = (ctlImage(whichSeat).Left - ctlImage(Y).Left) / 12
			ImgMagnify.Left = ctlImage(Y).Left - 1
			ImgMagnify.Top = ctlImage(Y).Top - 1

			If Not doingRePrint Then
				ShiftLbl.Visible = True
			End If
			priceMsgShown = 0
			holdMsgShown = 0
			i = Y
			seatsFromStart = 0
			rowStart = i
			AddToImage()
			Do While i <= whichSeat And i > 0
				If doingRePrint Then
					PaintSeat(i, SelectedImg)
					' In reprint mode every seat of the block is marked regardless of state. The
					' count only grows for seats that were not already "Y".
					If Not ctlImage(i).Tag.Substring(0, 1) = "Y" Then
						seatsSelected = seatsSelected + 1
					End If
					SeatsLbl2.Text = "Seats Selected #" & seatsSelected
					ctlImage(i).Tag = "Y" & ctlImage(i).Tag.Substring(1)
				ElseIf ctlImage(i).Tag.Substring(1, 1) = "0" Or ctlImage(i).Tag.Substring(1, 1) = "3" Then
					' Allow only one price model selected at a time
					thePrice = 1 ' means OK
					' thePrice is 1 to select and price, 2 to select without pricing again because
					' the seat matches the current model, and 0 to skip the seat. The message is
					' shown once per block.
					If currentPrModel Then
						' already have some selected
						If isSamePrice(i) Then
							thePrice = 2 ' means MAYBE OK  --- (only want this one seat from the new model, THE REST in the over ride box)
						Else
							If priceMsgShown = 0 Then
								MsgBox("You can not mix 'Price Models' when multiply-selecting..." & vbCrLf & vbCrLf & "Assign Price Codes to the currently selected seats *then* add new selections in a the new Price Model area." & vbCrLf & vbCrLf & "(This last selection will be ignored)", MsgBoxStyle.Information, "Sorry")
								PRList.Focus()
								priceMsgShown = 1 ' only throw 1 msgBox out...
							End If
							thePrice = 0
						End If
					End If

					' don't overwrite people...
					If thePrice Then
						' A seat that fails the temporary hold stays unselected.
						If CheckSetTemporaryHold(i) Then
							PaintSeat(i, SelectedImg)
							ctlImage(i).Tag = "Y" & Mid(ctlImage(i).Tag, 2)

							For listIndex = 0 To SeatList.Items.Count - 1
								thecols = SeatList.Items.Item(listIndex).ToString.Split("|"c)
								If Val(thecols(1)) = i Then
									Exit For
								End If
							Next listIndex

							' The For loop leaves listIndex equal to the count when nothing
							' matched, so a seat already in SeatList is neither added nor counted
							' twice.
							If listIndex = SeatList.Items.Count Then
								' NOT ALREADY SELECTED
								SeatList.Items.Add(ctlImage(i).KnownAs & " ~ " & ctlImage(i).PriceQuote & "|" & i)

								seatsSelected = seatsSelected + 1
								SeatsLbl2.Text = "Seats Selected #" & seatsSelected
							End If

							If Not thePrice = 2 Then
								GetPricing()
							End If
							RetAllButn.Enabled = True
						Else
							' No hold message is shown for lastSelected, the seat most recently
							' single-selected.
							If holdMsgShown = 0 And Not (i = lastSelected) Then
								MsgBox("At least one seat is being held by another user...", MsgBoxStyle.Information, "Sorry")
								holdMsgShown = 1
							End If
						End If
					End If

				End If

				' seatsFromStart is measured before i moves on. Once it reaches X, this row of the
				' block is done. When i has passed whichSeat the block is complete. Otherwise i
				' skips the rest of the row and moves forward to the seat whose Left equals Y's
				' Left, which requires seats in one column to share the same Left.
				seatsFromStart = (ctlImage(i).Left - ctlImage(rowStart).Left) / 12
				i = i + 1
				If seatsFromStart >= X Then
					' end of this row's span, move on to the same column in the next row
					If i = whichSeat + 1 Then
						Exit Do
					End If
					' Each inner scan stops at ctlImageCount so i never runs past the last seat.
					Do While ctlImage(i).Top = ctlImage(rowStart).Top
						i = i + 1
						If i = ctlImageCount Then
							Exit Do
						End If
					Loop
					If i = ctlImageCount Then
						Exit Do
					End If
					Do While ctlImage(i).Left <> ctlImage(Y).Left
						i = i + 1
						If i = ctlImageCount Then
							Exit Do
						End If
					Loop
					rowStart = i
					seatsFromStart = 0
				End If
			Loop
			endPaint()
			Me.Refresh()

			If Not doingRePrint Then
				PRList.Focus()
			End If
			Exit Sub
		Else
			' SINGLE SEAT SELECTOR
writeOneSeat:
			If ImgMagnify.Tag.substring(0, 1) = "N" Then
				If doingRePrint Then
					AddToImage()
					PaintSeat(whichSeat, SelectedImg)
					seatsSelected = seatsSelected + 1
					SeatsLbl2.Text = "Seats Selected #" & seatsSelected
					ctlImage(whichSeat).Tag = "Y" & ctlImage(whichSeat).Tag.Substring(1)
				Else
					' Allow only one price model selected at a time
					thePrice = 1 ' means OK
					If currentPrModel Then
						' already have some selected
						If isSamePrice(whichSeat) Then
							thePrice = 2 ' means MAYBE OK  --- (only want this one seat from the new model, THE REST in the over ride box)
							ShiftLbl.Visible = True
						Else
							MsgBox("You can not mix 'Price Models' when multiply selecting..." & vbCrLf & vbCrLf & "Assign Price Codes to the currently selected seats *then* add new selections in a the new Price Model area." & vbCrLf & vbCrLf & "(This last selection will be ignored)", MsgBoxStyle.Information, "Sorry")
							PRList.Focus()
							thePrice = 0
						End If
					End If

					If thePrice = 0 Then
					ElseIf Not CheckSetTemporaryHold(whichSeat) Then
						MsgBox("This seat is being held by another user...", MsgBoxStyle.Information, "Sorry")
					Else
						AddToImage()

						PaintSeat(whichSeat, SelectedImg)
						seatsSelected = seatsSelected + 1
						SeatsLbl2.Text = "Seats Selected #" & seatsSelected
						ctlImage(whichSeat).Tag = "Y" & Mid(ctlImage(whichSeat).Tag, 2)

						SeatList.Items.Add(ctlImage(whichSeat).KnownAs & " ~ " & ctlImage(whichSeat).PriceQuote & "|" & whichSeat)

						If Not thePrice = 2 Then GetPricing()

						RetAllButn.Enabled = True
						lastSelected = whichSeat

						PRList.Focus()
					End If
				End If
			Else
				Dim tmpSeatTag As String = ""


				' clicking a selected seat - find it in the mix
				If SeatList.Items.Count = 0 Then
					' must be a comp seat or something
					tmpSeatTag = ""
					' With SeatList empty, Val of a letter code is 0, so only a G, C, R or H quote
					' is taken from the seat itself.
					If Val(ctlImage(whichSeat).PriceQuote) = 0 Then

						Select Case ctlImage(whichSeat).PriceQuote
							Case "G", "C", "R", "H"
								tmpSeatTag = ctlImage(whichSeat).PriceQuote
						End Select

					End If
				Else
					For X = 0 To SeatList.Items.Count - 1
						thecols = SeatList.Items.Item(X).split("|")
						If whichSeat = thecols(1) Then
							Exit For
						End If
					Next X


					thecols = SeatList.Items.Item(X).split("|")
					thecols = thecols(0).Split("~"c)
					tmpSeatTag = thecols(1).Trim
				End If


				' The negative findRow codes and "0" are passed on to clearTemporaryHold. Under
				' Option Strict Off, "0" becomes the integer 0.
				Select Case tmpSeatTag
					Case "G" : PaintSeat(whichSeat, GImg) : findRow = -96
					Case "C" : PaintSeat(whichSeat, CompIMG) : findRow = -99
					Case "R" : PaintSeat(whichSeat, RImg) : findRow = -97
					Case "H" : PaintSeat(whichSeat, HouseImg) : findRow = -98
					Case Else
						If ctlImage(whichSeat).KnownAs.IndexOf("$ADA$") <> -1 Then
							PaintSeat(whichSeat, ADAImg)
						ElseIf ctlImage(whichSeat).KnownAs.IndexOf("$OBS$") <> -1 Then
							PaintSeat(whichSeat, AOImg)
						ElseIf ctlImage(whichSeat).KnownAs.IndexOf("$PKG$") <> -1 Then
							PaintSeat(whichSeat, PkgIMG)
						ElseIf (Not doingRePrint) Or (Val(ctlImage(whichSeat).PriceQuote) = 0) Then
							PaintSeat(whichSeat, lPrLegendImg(ctlImage(whichSeat).PrModel))
						Else
							PaintSeat(whichSeat, lSoldIMG(ctlImage(whichSeat).PriceQuote))
						End If
						findRow = "0"

				End Select

				seatsSelected = seatsSelected - 1
				SeatsLbl2.Text = "Seats Selected #" & seatsSelected

				ctlImage(whichSeat).Tag = "N" & Mid(ctlImage(whichSeat).Tag, 2)

				' Do NOT clear the temp holds for the reprints
				If Not doingRePrint Then
					clearTemporaryHold(whichSeat, findRow, "")

					If SeatList.Items.Count > 0 Then
						' X still holds the index found by the search loop above.
						SeatList.Items.RemoveAt(X)
					End If

					' Turn off the label IF 1 or fewer by now...
					If SeatList.Items.Count = 0 Or SeatList.Items.Count = 1 Then
						ShiftLbl.Visible = False
					End If

					If SeatList.Items.Count = 0 Then
						' Resetting currentPrModel lets the next selection start a new price
						' model.
						currentPrModel = 0
						' SeatList Count is 0, If the Big /Selection List is 0 too then select the RetAll button
						If TheBigList.Items.Count = 0 Then
							RetAllButn.Enabled = False
						Else
							RetAllButn.Enabled = True
						End If

						PRList.Items.Clear()
					End If
				End If
			End If
		End If ' single or multi selection
		ImgMagnify.Tag = ctlImage(whichSeat).Tag
		endPaint()

	End Sub
End Class
