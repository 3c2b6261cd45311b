' Returns held or sold seats on the seat chart to their prior or available state, cancels
' exchanges, shows a running summary of the current sale, and searches customers by last name. The
' handlers share form-level state: SeatList holds seats picked but not yet sold, TheBigList holds
' "|"-separated entries already added to the sale, and ctlImage is the seat array whose Tag starts
' with a status letter ("N" when freed). Database changes go through theDBClass with SQL built by
' concatenation, and SqlLiteral and SqlIdentifier escape the values put into it. Every PaintSeat
' call here runs only for seats that InThisQuad accepts for thisQuad, so seats outside the current
' view change state without being redrawn.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic.VarType
Imports System.Math
Imports System.Data
Imports System.Data.SqlClient
Partial Public Class frmSell
    Inherits System.Windows.Forms.Form

    ' whichSeat=the seat that got clicked on
    Private Sub CnvertReturnSeatsButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CnvertReturnSeatsButn.Click
        ' this is for converting (turning them to sold)
        If CnvertReturnSeatsButn.Text = "Cancel Exchange" Then
            ' Cancel-exchange path: releases the hold for every sale entry, passing whichSeat plus
            ' the entry itself, then empties the list and resets targeting, customer and counter
            ' state.
            For i = TheBigList.Items.Count - 1 To 0 Step -1
                clearTemporaryHold(whichSeat, "0", TheBigList.Items(i))
            Next i
            TheBigList.Items.Clear()
            ' Re-runs the performance-list handler with the same arguments once the entries are
            ' gone, so the chart is handled again for the current performance.
            Call PerfList_SelectedIndexChanged(sender, e)

            PRList.Items.Clear()
            XCHGSeatsList.Text = "Sold Seats to XCHG"
            ExchangeButn.Enabled = False
            startedTargets = False 'no target selected
            numberOfTargets = 0
            LNameText.Text = ""
            FNameText.Text = ""
            SubscrChk.Checked = False 'reset this
            glbCustomerID = 0
            seatsSelected = 0
            SeatsLbl2.Text = "Seats Selected #" & CStr(seatsSelected)
            Exit Sub
        Else

            ' Return path: with no picked seats there is nothing to return.
            If SeatList.Items.Count = 0 Then Exit Sub
            ' Picked seats cannot be returned while sale entries are pending, so the two workflows
            ' never overlap.
            If TheBigList.Items.Count <> 0 Then
                MsgBox("You may not mix functions..." & vbCrLf & vbCrLf & _
                    "It appears that you have selected some seats for conversion to sale." & vbCrLf & vbCrLf & _
                    "Please complete the conversion process before trying to return other seats to AVAILABLE.", _
                    MsgBoxStyle.Information, "Sorry")
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            ' The chart table name is "SC_" + the trimmed first field of the show text + "_" + the
            ' second field of the performance text, e.g. "12 |Hamlet" and "Fri|3" give "SC_12_3".
            ' Both texts must contain a "|" or the index throws.
            Dim thePNum() As String = ShowNamesList.Text.Split("|")
            Dim theSNum() As String = PerfList.Text.Split("|")
            Dim theTName As String = "SC_" & thePNum(0).Trim & "_" & theSNum(1)
            ' Walks backwards because each item is removed by index at the end of the pass; field
            ' 1 of each item is the ctlImage index. The chart row is matched on the seat's RC
            ' value, but the Financials rows below are matched on KnownAs.
            For i = SeatList.Items.Count - 1 To 0 Step -1
                Dim theSeat() As String = SeatList.Items(i).ToString.Split("|")
                'get rid of any  hold
                theDBClass.doProjectExecute("UPDATE [" & SqlIdentifier(theTName) & "] SET [Owner]=0,[PurchCategory]=0 , [AmountPaid]=0, [PriceNumquoted]='' WHERE [Seats]='" & SqlLiteral(CStr(ctlImage(CInt(theSeat(1))).RC)) & "'")

                Dim ds As New System.Data.DataSet
                ' eliminate any sale history
                ds = theDBClass.getDatasetSubset(1, "SELECT * FROM [Financials] WHERE [FullShowName]='" & SqlLiteral(theTName) & "' and [Seat]='" & SqlLiteral(CStr(ctlImage(CInt(theSeat(1))).KnownAs)) & "' and ([TransactionType]='SOLD' or [TransactionType]='SOLD_EXCHG')", "")
                ' A read error stops the loop: seats already handled stay removed from SeatList
                ' and the rest are left untouched.
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the FINANCIALs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                ' Sale history is relabelled, not deleted. doingConvert picks RSRV/AVAIL or
                ' SOLD/CANCEL, and the WHERE clause repeats the lookup so only SOLD and SOLD_EXCHG
                ' rows change. A missing sale only warns and the seat is still freed.
                If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count <> 0 Then
                    theDBClass.doProjectExecute("UPDATE [Financials] SET [TransactionType]='" & IIf(doingConvert, "RSRV/AVAIL", "SOLD/CANCEL") & _
                                                      "', [Memo]='" & IIf(doingConvert, "This RESERVED SEAT was made AVAILable...", "This sale of this seat was CANCELed...") & _
                                                      "' WHERE [FullShowName]='" & SqlLiteral(theTName) & "' and [Seat]='" & _
                                                      SqlLiteral(CStr(ctlImage(CInt(theSeat(1))).KnownAs)) & "' and ([TransactionType]='SOLD' or [TransactionType]='SOLD_EXCHG')")
                    ds.Clear()
                    ds.Dispose()
                    ds = Nothing
                Else
                    MsgBox("The original sale of this seat could not be found...", MsgBoxStyle.Information, "Continuing...")
                End If
                ' restore, but only if it is in our current view
                If InThisQuad(thisQuad, CInt(theSeat(1))) Then
                    ' "$ADA$" and "$OBS$" markers inside KnownAs choose their own images.
                    ' Otherwise the legend image indexed by the seat's PrModel is used.
                    If ctlImage(CInt(theSeat(1))).KnownAs.IndexOf("$ADA$") <> -1 Then
                        PaintSeat(CInt(theSeat(1)), Me.ADAImg)

                    ElseIf ctlImage(CInt(theSeat(1))).KnownAs.IndexOf("$OBS$") <> -1 Then
                        PaintSeat(CInt(theSeat(1)), Me.AOImg)
                    Else
                        PaintSeat(CInt(theSeat(1)), Me.lPrLegendImg(ctlImage(CInt(theSeat(1))).PrModel))
                    End If
                End If
                ' "N0" marks the seat available, and clearing CustomerID detaches it from the
                ' customer so NowClearButn_Click no longer matches it.
                ctlImage(CInt(theSeat(1))).Tag = "N0"
                ctlImage(CInt(theSeat(1))).CustomerID = 0
                SeatList.Items.RemoveAt(i)
            Next i
            Me.Refresh()
            RetAllButn.Enabled = False

            Me.Cursor = Cursors.Default

            If doingConvert Then
                MsgBox("The Seats have been returned to AVAILABLE.", _
                    MsgBoxStyle.Information, "Conversion Complete")
            Else
                MsgBox("The Seats for: " & FNameText.Text & " " & LNameText.Text & " have been returned.", _
                    MsgBoxStyle.Information, "Sale Canceled")
            End If

            ' Customer fields are cleared only after the message, which still needs the names.
            FNameText.Text = ""
            LNameText.Text = ""
            glbCustomerID = 0
        End If

    End Sub

    ''' <summary>
    ''' Works in two modes. If seats are picked, each is repainted by its hold type and released.
    ''' Otherwise the sale entries for the shown performance are repainted from the chart row and,
    ''' when cancelling, released.
    ''' </summary>
    Private Sub RetAllButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RetAllButn.Click
        currentPrModel = 0
        Dim Sht As String
        Dim Rc As Integer
        Dim i As Integer, grCode As Integer
        If SeatList.Items.Count > 0 Then
            For i = 0 To SeatList.Items.Count - 1
                Dim theSeat() As String = SeatList.Items(i).ToString.Split("|")
                Rc = CInt(theSeat(1))
                ' The hold type is the character two places after "~", e.g. "…~ G…" gives "G".
                ' Without a "~", IndexOf returns -1 and the second character is taken instead.
                Sht = SeatList.Items(i).ToString.Substring(SeatList.Items(i).ToString.IndexOf("~") + 2, 1)
                Dim thePic As System.Windows.Forms.PictureBox
                ' Each hold letter sets both the picture and the code passed to
                ' clearTemporaryHold. Any other letter falls back to the seat's ADA, OBS or
                ' price-level picture with code 0.
                Select Case Sht
                    Case "G" ' gift card
                        thePic = GImg
                        grCode = -96
                    Case "C" 'company
                        thePic = CompIMG
                        grCode = -99
                    Case "R"
                        thePic = RImg
                        grCode = -97
                    Case "H"
                        thePic = HouseImg
                        grCode = -98
                    Case Else
                        If ctlImage(Rc).KnownAs.IndexOf("$ADA$") <> -1 Then
                            thePic = ADAImg

                        ElseIf ctlImage(Rc).KnownAs.IndexOf("$OBS$") <> -1 Then
                            thePic = AOImg
                        Else
                            thePic = lPrLegendImg(ctlImage(Rc).PrModel)
                        End If
                        grCode = CInt("0")
                End Select
                If InThisQuad(thisQuad, Rc) Then
                    PaintSeat(Rc, thePic)
                End If
                clearTemporaryHold(Rc, grCode, "")
                ' Only the first Tag character is replaced, so the rest is kept, e.g. "H5" becomes
                ' "N5".
                ctlImage(Rc).Tag = "N" & Mid(ctlImage(Rc).Tag, 2)
            Next i
            SeatList.Items.Clear()
            ' should we disable the SalesSofar Butn?
            If TheBigList.Items.Count = 0 Then ' OK to disable TRUE: we've returned all seats
                RetAllButn.Enabled = False
                SubscrChk.Checked = False 'reset this
                LNameText.Text = "" 'reset Name
                FNameText.Text = ""
                glbCustomerID = 0
                SalesSoFarButn.Visible = False
            Else ' there are still seats that have been sold!
                RetAllButn.Enabled = True 'sales up till now could be retreived! right??
            End If
        Else ' buf if there are no "holds" pending, we can still remove the sold icon
            ' In each sale entry, field 0 is the chart table and field 6 the seat index. Only
            ' entries for the shown performance are looked up and repainted.
            For i = 0 To TheBigList.Items.Count - 1
                Dim thePE As String = TheBigList.Items(i).ToString
                Dim chkStr() As String
                chkStr = thePE.Split("|")
                Dim Pe As String = chkStr(0)
                Dim thePerf() As String = ShowNamesList.Text.Split("|")
                Dim theShowName() As String = PerfList.Text.Split("|")
                Dim theTName As String = "SC_" & thePerf(0).Trim & "_" & theShowName(1)
                If Pe = theTName Then
                    ' Val gives 0 for a non-numeric field, which would point at ctlImage(0).
                    Rc = Val(chkStr(6))
                    Dim ds As New System.Data.DataSet
                    ds = theDBClass.getDatasetSubset(1, "SELECT * FROM [" & SqlIdentifier(theTName) & "] WHERE [knownAs]='" & SqlLiteral(CStr(ctlImage(Rc).KnownAs)) & "'", "")
                    If theDBClass.DBErrorString <> "" Then
                        MsgBox("There was an error retrieving the SC_CHART: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                    If ds IsNot Nothing Then
                        If ds.Tables(0).Rows.Count <> 0 Then
                            Dim Pln As String
                            Dim thePic As System.Windows.Forms.PictureBox
                            ' A null PriceNumQuoted falls back to the price-level picture.
                            ' Otherwise its letter selects the picture, as in the held-seat
                            ' branch.
                            If ds.Tables(0).Rows(0)("PriceNumQuoted") Is DBNull.Value Then
                                thePic = lPrLegendImg(ctlImage(Rc).PrModel)
                            Else
                                Pln = ds.Tables(0).Rows(0)("PriceNumQuoted").ToString
                                Select Case Pln
                                    Case "G" ' gift card
                                        thePic = GImg
                                    Case "C" 'company
                                        thePic = CompIMG
                                    Case "R"
                                        thePic = RImg
                                    Case "H"
                                        thePic = HouseImg
                                    Case Else
                                        If ctlImage(Rc).KnownAs.IndexOf("$ADA$") <> -1 Then
                                            thePic = ADAImg

                                        ElseIf ctlImage(Rc).KnownAs.IndexOf("$OBS$") <> -1 Then
                                            thePic = AOImg
                                        Else
                                            thePic = lPrLegendImg(ctlImage(Rc).PrModel)
                                        End If
                                End Select
                            End If
                            If InThisQuad(thisQuad, Rc) Then
                                PaintSeat(Rc, thePic)
                            End If
                            ds.Clear()
                            ds.Dispose()
                            ds = Nothing
                        End If
                    End If

                    ' Cancelling releases the hold, marks the seat "N0" and resets PriceQuote to
                    ' "1". Converting marks it "N9" and leaves the hold in place.
                    If Not doingConvert Then ' cancel! = TRUE true
                        clearTemporaryHold(Rc, "0", TheBigList.Items(i))
                        ctlImage(Rc).Tag = "N0"
                        ctlImage(Rc).PriceQuote = "1" ' default to floor
                    Else ' Convert = TRUE.. don't clear yet
                        ctlImage(Rc).Tag = "N9"
                    End If
                Else ' there were both 'sold' and 'on-hold' items. We can clear the 'on-hold' ones still, can't we?
                    ' Entries for other performances are not repainted and are released only when
                    ' cancelling.
                    If Not doingConvert Then ' cancel! 
                        clearTemporaryHold(Rc, "0", TheBigList.Items(i))
                    End If
                End If
            Next i
            ' All sale entries are dropped in both modes and the amount due is zeroed.
            TheBigList.Items.Clear()
            SalesSoFarButn.Visible = False
            TheAmountDue = 0
            AmountDueLbl.Text = "Amount Due: " & theDBClass.GetCurrencySymbol & CStr(TheAmountDue)
            RetAllButn.Enabled = False
            SubscrChk.Checked = False 'reset this
            LNameText.Text = "" 'reset Name
            FNameText.Text = ""
            glbCustomerID = 0
        End If
        ' Shared resets for both branches: seat counter, tendered amount, shift label and the
        ' mouse-move guard.
        Me.Refresh()
        PRList.Items.Clear()
        seatsSelected = 0
        SeatsLbl2.Text = "Seats Selected #" & CStr(seatsSelected)
        AmountTendered = ""
        ShiftLbl.Visible = False
        ignoreMouseMove = False
    End Sub

    ''' <summary>
    ''' Fills a modal summary with one fixed-width line per sale entry, newest first, and totals
    ''' field 4 of each entry. It has no Cancel button, and OK only closes it.
    ''' </summary>
    Private Sub SalesSoFarButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalesSoFarButn.Click
        Dim D2sf As New frmCompleteTheSale
        Dim iii As Integer
        Dim amntDue As Decimal = 0.0
        ' IDs 0 and -1 are both treated as no customer, so the summary is labelled as a fast sale.
        If glbCustomerID <> -1 And glbCustomerID <> 0 Then
            D2sf.nLbl.Text = FNameText.Text & " " & LNameText.Text
        Else
            D2sf.nLbl.Text = "FAST SALE"
        End If
        D2sf.Text = "Sales So Far..."
        D2sf.TheLabel.Text = "Press 'OK' to return..."
        D2sf.DefLbl.Text = ""
        D2sf.SaleLbl1.Text = ""
        ' Cleared before the dialog opens, and not read again by this handler.
        CompleteTheSale = False

        For iii = TheBigList.Items.Count - 1 To 0 Step -1

            Dim D2sfLine As String
            Dim thePt0 As String
            Dim Pe As String = TheBigList.Items(iii).ToString
            Dim theShow() As String = Pe.Split("|")
            ' Columns: field 1 is cut or padded to 18 characters, field 2 is appended and the line
            ' cut or padded to 57, then the price. E.g. "Hamlet" + "A12" fills 21 characters,
            ' padded to 57.
            D2sfLine = theShow(1).Trim
            If D2sfLine.Length > 18 Then D2sfLine = D2sfLine.Substring(0, 18)
            D2sfLine += Space(18 - D2sfLine.Length)
            D2sfLine += theShow(2)
            If D2sfLine.Length > 57 Then D2sfLine = D2sfLine.Substring(0, 57)
            D2sfLine += Space(57 - D2sfLine.Length)
            thePt0 = theShow(3)
            ' Keeps only the text after the last currency symbol, e.g. "Adult $25.00" gives
            ' "25.00". The +1 assumes a one-character symbol.
            Dim indChr As Integer = thePt0.LastIndexOf(theDBClass.GetCurrencySymbol)
            If indChr <> -1 Then
                D2sfLine += thePt0.Substring(indChr + 1)
            Else
                D2sfLine += thePt0
            End If
            ' The total comes from field 4, not from the displayed price text. CDec throws if that
            ' field isn't numeric.
            amntDue += CDec(theShow(4))

            'the All important amount due, not localCurrency, but full São Paulo dollah
            D2sf.List1.Items.Add(D2sfLine)
        Next iii
        ' A blank trailing line is added, so the seat count subtracts one for it.
        D2sf.List1.Items.Add("")
        D2sf.DefLbl.Text = "# Seats Purchased: " & CStr(D2sf.List1.Items.Count - 1)
        ' The "currency" format follows the current culture's currency settings.
        D2sf.SaleLbl0.Text = "Total Amount Due: " & Format(amntDue, "currency")
        D2sf.CompleteSaleButn.Text = "OK"
        D2sf.CancelButn.Visible = False
        D2sf.ShowDialog()
    End Sub

    ''' <summary>
    ''' Restores every visible seat owned by FindHisSeatsID that is not in the current sale. Seat
    ''' indexes run from 1 to ctlImageCount.
    ''' </summary>
    Private Sub NowClearButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NowClearButn.Click
        ' restore all the 'NEED TO CLEAR [that are in this quad] !!!
        Dim DtPns() As String
        Dim i As Integer, j As Integer, thisPe As Integer

        For i = 1 To ctlImageCount
            If InThisQuad(thisQuad, i) Then
                If ctlImage(i).CustomerID <> FindHisSeatsID Then Continue For  'if not this guys,Skip
                ' Package seats always get the package image, whatever their sale state.
                If ctlImage(i).KnownAs.IndexOf("$PKG$") <> -1 Then
                    PaintSeat(i, Me.PkgIMG)
                Else
                    For j = 0 To TheBigList.Items.Count - 1
                        Dim theShow As String = TheBigList.Items(j).ToString
                        DtPns = theShow.Split("|")
                        ' The last field of each sale entry is its seat index. A match sets thisPe
                        ' to -1 so the seat is skipped. With an empty list thisPe stays 0 and
                        ' every owned seat is restored.
                        thisPe = Val(DtPns(UBound(DtPns)))
                        If i = thisPe Then
                            thisPe = -1 'reset flag, we're about to die
                            Exit For ' We're outta here
                        End If
                    Next
                    If thisPe <> -1 Then
                        ' Only the first Tag character becomes "N"; the rest is kept.
                        ctlImage(i).Tag = "N" & ctlImage(i).Tag.Substring(1)
                        ' need to restore seat to the state prior to clicking it
                        Select Case ctlImage(i).PriceQuote
                            ' The PriceQuote letter restores the hold picture. Any other value
                            ' indexes lSoldIMG, converted implicitly under Option Strict Off.
                            Case "G"
                                PaintSeat(i, Me.GImg)
                            Case "C"
                                PaintSeat(i, CompIMG)
                            Case "R"
                                PaintSeat(i, Me.RImg)
                            Case "H"
                                PaintSeat(i, Me.HouseImg)
                            Case Else
                                ' it was p =lower or inbetween
                                Try
                                    ' A bad index is swallowed, so that seat keeps its current
                                    ' picture.
                                    PaintSeat(i, lSoldIMG(ctlImage(i).PriceQuote))
                                Catch ex As Exception

                                End Try

                        End Select
                    End If
                End If
            End If
        Next
        SeatList.Items.Clear()
        NowClearButn.Visible = False
        SearchButn.Enabled = True
        ' Sale controls are re-enabled only outside cancel and exchange modes.
        If Not doingCancel And Not doingXCHG Then 'OK to enable these
            AmtDueFrame.Enabled = True
            AddNewCUstomerButn.Enabled = True
            ExchangeButn.Enabled = True
            PRList.Focus()
        End If
        Me.Refresh()
    End Sub

    Private Sub ShowAllChk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowAllChk.CheckedChanged
        ' The guard keeps the checkbox flip-back at the end from re-running this handler.
        If ignoreThis Then Exit Sub
        If SeatList.Items.Count = 0 And TheBigList.Items.Count = 0 Then
            If doingCancel Or doingRePrint Then
                ' if there's no seats showing, no sense in pausing and cyciling thru the clicks
            Else ' need to redraw the seats
                ' Both lists are empty here, so each call goes through RetAllButn_Click's else
                ' branch and only resets the sale fields and labels.
                RetAllButn_Click(sender, e)
                RetAllButn_Click(sender, e)
            End If
            doGiftCard = 0
            mainPicture.Image = Nothing 'to replace the Gift Card image, it will reset
            ' The gift-card state and main image are cleared before the form's load handler is
            ' re-run to rebuild the chart.
            frmSell_Load(sender, e)
        Else
            MsgBox("There are seats currently being 'held', please use the 'RETURN SEATS' button, then exit")
            ' The checkbox is flipped back while ignoreThis is set, so the change is undone
            ' without reloading.
            ignoreThis = True
            ShowAllChk.Checked = Not ShowAllChk.Checked
            ignoreThis = False
        End If

    End Sub

    Private Sub SearchButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchButn.Click
        Dim ds As New System.Data.DataSet
        Dim theCustSql As String = ""
        Dim i As Integer
        doGiftCard = 0 'cancel any gift card effort

        ' Quotes are doubled here by hand, since this value goes straight into the LIKE filter.
        searchLastName = LNameText.Text.Replace("'", "''")
        fromMainMenu = False

        ' Only soft-deleted-free rows whose last name starts with the typed text match. With no
        ' last name the query is skipped and the customer form opens unfiltered.
        If LNameText.Text <> "" Then
            theCustSql = " WHERE [Deleted]=False and [LastName] LIKE '" & searchLastName & "%'"
        End If
        If searchLastName <> "" Then
            ds = New System.Data.DataSet
            ds = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers]" & theCustSql, "")
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            ' The dataset is only used to test for a match and is then discarded; the customer
            ' form does its own listing.
            If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count <> 0 Then ' there are rows present
                ds.Clear()
                ds.Dispose()
                ds = Nothing

            Else
                ' With no match the customer ID is reset either way. OK switches to adding a new
                ' customer, and Cancel just returns.
                Dim resp As Integer = CInt(MsgBox("There were no matches to...." & LNameText.Text & vbCrLf & vbCrLf & _
                                    "Click 'OK' to add this customer, otherwise click 'Cancel', then clear the Last Name entery and 'search'", _
                                    MsgBoxStyle.Information + MsgBoxStyle.OkCancel, "Sorry"))
                glbCustomerID = 0

                If resp <> vbOK Then Exit Sub
                AddNewCUstomerButn_Click(sender, e)

                Exit Sub
            End If
        End If

        ' so there was a match in the thecustomer records file
        ' pull up the customer info page and wait for display ( list1.added followed by me.show) 
        ' bring up the 'customerInfo' form
        Dim custIF As New frmCustomerInfo
        ' The load handler is called directly before its lists are searched and before ShowDialog.
        custIF.frmCustomerInfo_Load(sender, e)

        custIF.SearchList.SelectedIndex = 0  'look for only lastName matches
        custIF.SearchText.Text = LNameText.Text
        If FNameText.Text <> "" Then ' if both entries have something, try for match
            For i = 0 To custIF.List1.Items.Count - 1
                ' With both names typed, the first entry matching the "LAST, FIRST*" pattern is
                ' preselected.
                If custIF.List1.Items(i).ToString Like LNameText.Text & ", " & FNameText.Text & "*" Then
                    custIF.List1.SelectedIndex = i
                    Exit For
                End If
            Next
        End If

        custIF.ShowDialog()
        PRList.Focus()
    End Sub

    Private Sub FNameText_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FNameText.KeyPress
        ' Digits go to PRList_KeyPress and are swallowed unless an exchange is running. Every
        ' other key except backspace and Enter is upper-cased.
        If e.KeyChar >= "0"c And e.KeyChar <= "9"c And Not doingXCHG Then
            Call PRList_KeyPress(sender, e)
            e.Handled = True
        ElseIf e.KeyChar <> ControlChars.Back And e.KeyChar <> ControlChars.Cr Then
            e.KeyChar = System.Char.ToUpper(e.KeyChar)
        End If
        Exit Sub
    End Sub

    Private Sub LNameText_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles LNameText.KeyPress
        ' Same handling as the first-name box: digits are forwarded unless exchanging, and other
        ' keys are upper-cased.
        If e.KeyChar >= "0"c And e.KeyChar <= "9"c And Not doingXCHG Then
            Call PRList_KeyPress(sender, e)
            e.Handled = True
        ElseIf e.KeyChar <> ControlChars.Back And e.KeyChar <> ControlChars.Cr Then
            e.KeyChar = System.Char.ToUpper(e.KeyChar)
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Doubles single quotes for a quoted SQL literal, e.g. "O'Brien" becomes "O''Brien". Nothing
    ''' becomes "".
    ''' </summary>
    Private Shared Function SqlLiteral(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Doubles closing brackets so the value stays inside a [ ]-quoted name, e.g. "SC_a]b" becomes
    ''' "SC_a]]b". Nothing becomes "".
    ''' </summary>
    Private Shared Function SqlIdentifier(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("]", "]]")
    End Function

End Class
