' Manages seat selection on the sell form: checking a clicked seat's price model, placing and
' releasing temporary holds, filling the price list, and gathering a customer's seats for cancel,
' exchange or review. Seat table names are built as "SC_" plus the show name (the trimmed text
' before the first "|" of ShowNamesList) plus a suffix: "_0" for the table read for PriceModel,
' and the second PerfList field for performance tables. GetPricing sets currentPrModel, which
' isSamePrice compares against and the Delete handler resets to 0. A seat's selection state is the
' first character of its ctlImage Tag ("Y" or "N"), and repainting is bracketed by AddToImage and
' endPaint.
Option Explicit On

Partial Public Class frmSell
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Reads PriceModel for the seat's RC from the "_0" table and compares it with currentPrModel,
    ''' which GetPricing last set. For example, currentPrModel 2 and a row holding 2 gives True. A
    ''' database error, a null dataset or no matching row all give False.
    ''' </summary>
    Function isSamePrice(ByVal theObjectIndex As Int32) As Boolean
        'Verify that the seat has the same price model as the seats currently being sold
        'return true if it does
        Dim whichShowTimeOnly() As String = ShowNamesList.Text.Split("|")
        Dim rsX As DataSet
        rsX = New DataSet
        ' Single quotes in RC are doubled so the value cannot end the SQL string literal early.
        rsX = theDBClass.getDatasetSubset(1, "SELECT [PriceModel] FROM [SC_" & whichShowTimeOnly(0).Trim & "_0]" & " WHERE [Seats]='" & Replace(ctlImage(theObjectIndex).RC, "'", "''") & "'", "")
        ' A non-empty DBErrorString after each call is the error signal used throughout this code.
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the PRICEMODEL: " & theDBClass.DBErrorString, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Sorry")
            Return False
        End If
        If Not IsNothing(rsX) Then
            If rsX.Tables(0).Rows.Count = 0 Then
                Return False
            End If
        Else
            Return False
        End If
        ' The result is assigned to the function name rather than returned, so the dataset cleanup
        ' below still runs.
        If currentPrModel = rsX.Tables(0).Rows(0).Item("PriceModel") Then
            isSamePrice = True
        Else
            isSamePrice = False
        End If
        rsX.Clear()
        rsX.Dispose()
        rsX = Nothing
    End Function

    ''' <summary>
    ''' Places a temporary hold by setting PurchCategory to -9. Returns True only when the seat's
    ''' row exists, its PurchCategory is "0" and the UPDATE still finds it free. Any error or
    ''' missing row returns False.
    ''' </summary>
    Function CheckSetTemporaryHold(ByVal theObjectIndex As Int32) As Boolean
        Dim rs As DataSet
        Dim theYear As String
        '20061222 - this function should return false if seat was sold before
        Dim myFullPerfInfo() As String = PerfList.Text.Split("|")
        ' The second "|" field of PerfList is used untrimmed as the table suffix; for example,
        ' show text "Hamlet |..." and PerfList "A|3" give table SC_Hamlet_3.
        theYear = myFullPerfInfo(1)
        Dim whichShowTimeOnly() As String = ShowNamesList.Text.Split("|")
        theYear = "SC_" & whichShowTimeOnly(0).Trim & "_" & theYear
        'Retrieve the PurchCategory for the desired seat in the selected SC table
        rs = New DataSet
        ' Set first so every early Exit Function below returns False.
        CheckSetTemporaryHold = False
        rs = theDBClass.getDatasetSubset(1, "SELECT [PurchCategory] FROM [" & theYear & "] WHERE [Seats]='" & Replace(ctlImage(theObjectIndex).RC, "'", "''") & "'", "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the PURCH_CATEGORY: " & theDBClass.DBErrorString, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Sorry")
            Exit Function
        End If
        If Not IsNothing(rs) Then
            If rs.Tables(0).Rows.Count = 0 Then
                Exit Function
            End If
        Else
            Exit Function
        End If
        ' Any value other than "0", whether sold or already held at -9, refuses the seat without
        ' writing. This read alone is only a first check; the UPDATE's own PurchCategory=0
        ' condition decides.
        If rs.Tables(0).Rows(0).Item("PurchCategory") <> CStr("0") Then
            CheckSetTemporaryHold = False
        Else
            ' The UPDATE takes the seat only if it is still free, so when another station held it
            ' since the read no row changes and the seat is refused as held.
            Dim holdCmd As New OleDb.OleDbCommand("UPDATE [" & theYear & "] SET [PurchCategory]=-9 WHERE [Seats]=? AND [PurchCategory]=0", theDBClass.ProjectDBConn)
            ' OleDb binds "?" placeholders by position, so only the order of added parameters
            ' matters, not the "@Seats" name.
            holdCmd.Parameters.AddWithValue("@Seats", ctlImage(theObjectIndex).RC)
            Try
                ' ExecuteNonQuery returns the number of rows changed; only a count above zero
                ' means this call took the hold.
                CheckSetTemporaryHold = holdCmd.ExecuteNonQuery() > 0
            Catch ex As Exception
                ' The exception is recorded in DBErrorString instead of shown, and the hold is
                ' refused.
                theDBClass.DBErrorString = ex.Message
                CheckSetTemporaryHold = False
            End Try
        End If
        rs.Clear()
        rs.Dispose()
        rs = Nothing
    End Function

    ''' <summary>
    ''' Resets a seat from hold value -9 back to HisPurchCategory. With no theBigString, the table
    ''' comes from the current show and performance and the seat from ctlImage's KnownAs. With a
    ''' TheBigList entry, fields 0 and 3 supply the table and KnownAs, and the category written is
    ''' forced to 0. Rows are matched by KnownAs here, whereas the hold is placed by Seats.
    ''' </summary>
    Sub clearTemporaryHold(ByVal theObjectIndex As Int32, ByVal HisPurchCategory As Int32, Optional ByVal theBigString As String = "")
        'clear out the temporary hold when they click off of a seat
        Dim myFullPerfInfo() As String = PerfList.Text.Split("|")
        Dim whichShowTimeOnly() As String = ShowNamesList.Text.Split("|")
        Dim theyKnownAs As String
        Dim theYear As String
        If theBigString = "" Then
            theYear = "SC_" & whichShowTimeOnly(0).Trim & "_" & myFullPerfInfo(1)
            theyKnownAs = ctlImage(theObjectIndex).KnownAs
        Else
            Dim temp0() As String = theBigString.Split("|")
            theYear = (temp0(0)).Trim
            theyKnownAs = (temp0(3)).Trim
            ' An entry from TheBigList always releases the seat to category 0, whatever value the
            ' caller passed.
            HisPurchCategory = CInt("0")
        End If

        Dim rs As DataSet
        rs = New DataSet
        rs = theDBClass.getDatasetSubset(1, "SELECT [PurchCategory] FROM [" & theYear & "] WHERE [KnownAs]='" & Replace(theyKnownAs, "'", "''") & "'", "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the PURCH_CATEGORY: " & theDBClass.DBErrorString, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Sorry")
            Exit Sub
        End If

        If Not IsNothing(rs) Then
            If rs.Tables(0).Rows.Count = 0 Then
                Exit Sub
            End If
        Else
            Exit Sub
        End If
        ' The empty Then branch means only a row still at -9 is reset, so a seat sold since the
        ' hold is left alone.
        If rs.Tables(0).Rows(0).Item("PurchCategory") <> -9 Then
        Else
            Dim keepGoing As DialogResult
            ' Retries the update while the user answers Yes; success leaves at once, and any other
            ' answer ends the loop with the seat still held.
            Do
                ' The reset also blanks PriceNumQuoted and sets Owner to 0.
                If theDBClass.doProjectExecute("UPDATE [" & theYear & "] SET [PriceNumQuoted]='', [PurchCategory]=" & HisPurchCategory & _
                                                ",[Owner]=0 WHERE [KnownAs]='" & Replace(theyKnownAs, "'", "''") & "'") Then
                    Exit Do
                Else
                    keepGoing = MsgBox("There was an error trying to clear a seat...Try Again?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Sorry")
                End If
            Loop While keepGoing = DialogResult.Yes
        End If
        rs.Clear()
        rs.Dispose()
        rs = Nothing
    End Sub

    ''' <summary>
    ''' Runs three queries in order. It gets the selected seat's PriceModel into currentPrModel,
    ''' counts the category names, then reads that model's prices. It builds one PRList entry per
    ''' category and then adds the optional special codes. In every entry, the number after the last
    ''' "|" is the category code; the special entries use negative codes.
    ''' </summary>
    Sub GetPricing()
        'how many different price categories for the selected show
        'go fetch the PrModelCategoryNames table and put the names in the combo
        Dim i As Int32
        Dim ilimit As Int32
        Dim TheNewString As String
        Dim CurrentModel As Int32

        Dim whichShowTimeOnly() As String = ShowNamesList.Text.Split("|")

        PRList.Items.Clear()

        'Determine the Current PrModel for this SeatEntry
        Dim rs As DataSet
        rs = New DataSet
        ' whichSeat is the form-level index of the seat being priced.
        rs = theDBClass.getDatasetSubset(1, "SELECT * FROM [SC_" & whichShowTimeOnly(0).Trim & "_0]" & " WHERE [Seats]='" & Replace(ctlImage(whichSeat).RC, "'", "''") & "'", "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the SHOW: " & theDBClass.DBErrorString, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Sorry")
            Exit Sub
        End If
        If Not IsNothing(rs) Then
            If rs.Tables(0).Rows.Count <> 0 Then
                ' When no row is found, CurrentModel stays 0 and the price query below asks for
                ' ModelID 0.
                CurrentModel = rs.Tables(0).Rows(0).Item("PriceModel")
                currentPrModel = CurrentModel

                rs.Clear()
                rs.Dispose()
                rs = Nothing
            End If
        End If

        rs = New DataSet
        rs = theDBClass.getDatasetSubset(1, "SELECT * FROM [PrModelCategoryNames_" & whichShowTimeOnly(0).Trim & "]", "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the PrModelCategoryNames: " & theDBClass.DBErrorString, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Sorry")
            Exit Sub
        End If
        ' Stays 1 when the names table returns no row or a null dataset.
        Dim NumberOfCategories As Int32 = 1
        If Not IsNothing(rs) Then
            If rs.Tables(0).Rows.Count <> 0 Then
                i = 1
                Do
                    If IsDBNull(rs.Tables(0).Rows(0).Item("Category" & i & "Name")) Then Exit Do
                    If rs.Tables(0).Rows(0).Item("Category" & i & "Name") = "" Then Exit Do
                    'move through the category names until the last one
                    i = i + 1
                Loop While i <= 9
                rs.Clear()
                rs.Dispose()
                rs = Nothing
                ' The loop stops at the first null or empty name. For example, with Category1Name
                ' to Category3Name filled and Category4Name empty, it exits with i=4, giving 3
                ' categories. With all nine filled, i ends at 10, giving 9.
                NumberOfCategories = i - 1
            End If
        End If

        rs = New DataSet
        rs = theDBClass.getDatasetSubset(1, "SELECT * FROM [PriceModels_" & whichShowTimeOnly(0).Trim & "] WHERE [ModelID]=" & CurrentModel, "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the SHOW: " & theDBClass.DBErrorString, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Sorry")
            Exit Sub
        End If

        If Not IsNothing(rs) Then
            If rs.Tables(0).Rows.Count = 0 Then
                Exit Sub
            End If
        Else
            Exit Sub
        End If

        ilimit = NumberOfCategories

        ' Entry i shows the currency symbol, column "Category" & i of the model row, and
        ' CatNameText(i). For example, category 2 priced 40 reads "#2  " plus the symbol, "40 - ",
        ' the name, padding and "|2".
        For i = 1 To ilimit
            TheNewString = "#" & i & "  " & theDBClass.GetCurrencySymbol & _
                            rs.Tables(0).Rows(0).Item("Category" & i) & " - " & _
                            CatNameText(i) & Space(100) & "|" & i

            PRList.Items.Add(TheNewString)
        Next 'This goes until the last modelText
        ' C, H and R use codes -99, -98 and -97, and G uses -96, so they cannot clash with the
        ' positive category numbers.
        If canSellHRC = True Then
            PRList.Items.Add("C - Complimentary" & Space(100) & "|" & -99)
            PRList.Items.Add("H - House Seat" & Space(100) & "|" & -98)
            PRList.Items.Add("R - Reserved" & Space(100) & "|" & -97)
        End If
        If AllowGoldenAgePass = True Then
            PRList.Items.Add("G - Golden Age" & Space(100) & "|" & -96)
        End If
        PRList.SelectedIndex = 0
        PRList.Focus()
        rs.Clear()
        rs.Dispose()
        rs = Nothing
    End Sub

    ''' <summary>
    ''' When ignoreThis is set, nothing happens. When whichWay is True, every seat in SeatList is
    ''' unselected and repainted, and the customer fields are cleared. Otherwise the method returns
    ''' when no real customer (0 or -1) is set.
    ''' </summary>
    Private Sub CancelAll(ByVal whichWay As Boolean)

        If ignoreThis = True Then
            Exit Sub
        End If

        Dim thisSeatQuadPredictedIndex As Int32

        Dim i As Int32
        If whichWay = True Then
            AddToImage()
            ' Walks from the end so RemoveAt does not shift the entries not yet visited.
            For i = SeatList.Items.Count - 1 To 0 Step -1
                Dim myBeginningArray() As String = (CStr(SeatList.Items.Item(i))).Split("|")
                ' The seat's ctlImage index is the field after the "|" in the SeatList entry.
                thisSeatQuadPredictedIndex = myBeginningArray(1)
                'Paint Seat in ListBox with the soldcode, color accordingly
                If InThisQuad(thisQuad, thisSeatQuadPredictedIndex) = True Then
                    ' Only seats in the visible quad are repainted: the letter codes get their own
                    ' images, and a numeric PriceQuote indexes lSoldIMG, so "3" paints
                    ' lSoldIMG(3).
                    Select Case ctlImage(thisSeatQuadPredictedIndex).PriceQuote
                        Case "G"
                            PaintSeat(thisSeatQuadPredictedIndex, GImg)
                        Case "C"
                            PaintSeat(thisSeatQuadPredictedIndex, CompIMG)
                        Case "R"
                            PaintSeat(thisSeatQuadPredictedIndex, RImg)
                        Case "H"
                            PaintSeat(thisSeatQuadPredictedIndex, HouseImg)
                        Case Else
                            PaintSeat(thisSeatQuadPredictedIndex, lSoldIMG(CInt(ctlImage(thisSeatQuadPredictedIndex).PriceQuote)))
                    End Select
                End If
                ' Only the first Tag character changes to "N"; the rest of the tag is kept.
                ctlImage(thisSeatQuadPredictedIndex).Tag = "N" & ctlImage(thisSeatQuadPredictedIndex).Tag.Substring(1)
                SeatList.Items.RemoveAt(i)
            Next i
            LNameText.Text = ""
            FNameText.Text = ""
            SubscrChk.Checked = False
            glbCustomerID = 0
            endPaint()
            Refresh()
            Exit Sub
        Else
            If glbCustomerID = 0 Or glbCustomerID = -1 Then
                Exit Sub
            End If

            If whichWay = True Then
                AddToImage()
                For i = 1 To ctlImageCount
                    If InThisQuad(thisQuad, i) = True Then
                        If ctlImage(i).CustomerID = glbCustomerID Then
                            Dim theSeatIndex As Int32
                            For theSeatIndex = SeatList.Items.Count - 1 To 0 Step -1
                                Dim sx As String = CStr(SeatList.Items.Item(i))
                                Dim myBeginningArray() As String = sx.Split("|")
                                If myBeginningArray(1) = i Then
                                    theSeatIndex = -1
                                    Exit For
                                End If
                            Next
                            If theSeatIndex <> -1 Then
                                If ctlImage(i).KnownAs.IndexOf("$PKG$") = -1 Then
                                    'Paint Seat as selected
                                    PaintSeat(i, SelectedImg)
                                    ctlImage(i).Tag = "Y" & ctlImage(i).Tag.Substring(1)
                                    'Add the seats to the seatlistbox ...
                                    SeatList.Items.Add(ctlImage(i).KnownAs & " ~ " & ctlImage(i).PriceQuote & Space(100) & "|" & i)
                                End If
                            End If
                        End If
                    End If
                Next
                endPaint()
            End If
        End If
        Refresh()
    End Sub

    ''' <summary>
    ''' Requires a last name and a customer ID other than 0 or -1. In cancel mode it hands off to
    ''' CancelAll(True). In exchange mode it marks the customer's seats as exchange targets.
    ''' Otherwise it selects the customer's seats in the current quad and shows a summary dialog of
    ''' the newly selected seats.
    ''' </summary>
    Private Sub FindAllSeatsButn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FindAllSeatsButn.Click
        If LNameText.Text = "" Then Return
        If glbCustomerID = 0 Or glbCustomerID = -1 Then
            Exit Sub
        End If

        If CInt(doingCancel) <> 0 Then
            CancelAll(True)
            Exit Sub
        End If

        FindHisSeatsID = glbCustomerID

        Dim i As Int32
        Dim IIndex As Int32
        Dim foundIndex As Int32

        If CInt(doingXCHG) <> 0 Then
            AddToImage()
            For i = 1 To CInt(ctlImageCount)
                If InThisQuad(thisQuad, i) = True Then
                    ' Seats already tagged "Y" are skipped, so pressing the button twice does not
                    ' add duplicate exchange entries.
                    If ctlImage(i).CustomerID = FindHisSeatsID And (ctlImage(i).Tag.Substring(0, 1) <> "Y") Then
                        PaintSeat(i, SelectedImg)
                        ctlImage(i).Tag = "Y" & Mid(ctlImage(i).Tag, 2)
                        ImgMagnify.Tag = ctlImage(i).Tag
                        Dim whichShowTimeOnly() As String = ShowNamesList.Text.Split("|")
                        Dim myFullPerfInfo() As String = PerfList.Text.Split("|")
                        'send the show time on for the showname in the year for the big string future DB
                        TheBigList.Items.Add("SC_" & whichShowTimeOnly(0).Trim & "_" & myFullPerfInfo(1) & "|" & _
                                            whichShowTimeOnly(0).Trim & "|" & _
                                            myFullPerfInfo(0).Trim & "|" & _
                                            ctlImage(i).KnownAs & "|" & _
                                            "0" & "|" & _
                                            ctlImage(i).PriceQuote & "|" & _
                                            i & "|" & whichShowTimeOnly(1))

                        numberOfTargets = numberOfTargets + 1
                        ' The placeholder caption is replaced by the first seat name, and later
                        ' seats are appended after ", ".
                        If XCHGSeatsList.Text = "Sold Seats to XCHG" Then
                            XCHGSeatsList.Text = ctlImage(i).KnownAs
                        Else
                            XCHGSeatsList.Text = XCHGSeatsList.Text & ", " & ctlImage(i).KnownAs
                        End If
                    End If
                End If
            Next
            endPaint()
            Me.Refresh()
            Exit Sub
        End If

        NowClearButn.Visible = False
        AddToImage()

        ' Slot 0 stays unused and entries start at 1, so UBound above 0 means at least one seat
        ' was newly selected.
        Dim RetStrings(0) As String

        For i = 1 To CInt(ctlImageCount)
            If InThisQuad(thisQuad, i) = True Then
                If ctlImage(i).CustomerID = FindHisSeatsID Then
                    'Make sure the seat doesn't already exist in the selected list on the right...
                    For IIndex = 0 To TheBigList.Items.Count - 1
                        'Read the seat index field counted back from the last occurrence of "|" so that a KnownAs containing a | sign is handled
                        foundIndex = TheBigList.Items.Item(IIndex).ToString.LastIndexOf("|")
                        Dim beforeLast As String = TheBigList.Items.Item(IIndex).ToString.Substring(0, foundIndex)
                        ' For example, "SC_X_3|X|A|B12|0|2|17|8pm" loses "|8pm" first, and the
                        ' text after the remaining last "|" gives 17.
                        foundIndex = Val(beforeLast.Substring(beforeLast.LastIndexOf("|") + 1))
                        If i = foundIndex Then
                            ' -1 marks the seat as already on TheBigList, so it is not repainted
                            ' as selected.
                            foundIndex = -1
                            Exit For
                        End If
                    Next
                    If foundIndex <> -1 Then
                        PaintSeat(i, SelectedImg)
                    End If

                    'If this seat is not selected, then add it to the mix...
                    If ctlImage(i).Tag.Substring(0, 1) <> "Y" Then
                        'Tag the seats as selected (sold, newly added, selected for cancel)
                        ctlImage(i).Tag = "Y" & ctlImage(i).Tag.Substring(1)
                        ReDim Preserve RetStrings(UBound(RetStrings) + 1)
                        ' Each summary entry is "PriceQuote|index".
                        RetStrings(UBound(RetStrings)) = ctlImage(i).PriceQuote & "|" & i
                        seatsSelected = seatsSelected + 1
                        SeatsLbl2.Text = "Seats Selected #" & seatsSelected
                        SeatList.Items.Add(ctlImage(i).KnownAs + " ~ " + ctlImage(i).PriceQuote + "|" + CType(i, String))
                    End If
                    NowClearButn.Visible = True
                    AmtDueFrame.Enabled = False
                    AddNewCUstomerButn.Enabled = False
                    ExchangeButn.Enabled = False
                    SearchButn.Enabled = False
                End If
            End If
        Next i
        endPaint()

        If UBound(RetStrings) > 0 Then
            Dim frmCompleteTheSale0 As frmCompleteTheSale
            frmCompleteTheSale0 = New frmCompleteTheSale()
            If glbCustomerID <> -1 And glbCustomerID <> 0 Then
                Dim rs As DataSet
                rs = New DataSet
                rs = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & FindHisSeatsID, "")
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the CUSTOMER: " & theDBClass.DBErrorString, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Sorry")
                    frmCompleteTheSale0.Dispose()
                    Exit Sub
                End If
                If Not IsNothing(rs) Then
                    If rs.Tables(0).Rows.Count <> 0 Then
                        frmCompleteTheSale0.nLbl.Text = rs.Tables(0).Rows(0)("FirstName") & " " & rs.Tables(0).Rows(0)("LastName")
                        rs.Clear()
                        rs.Dispose()
                        rs = Nothing
                    End If
                End If
            Else
                frmCompleteTheSale0.nLbl.Text = "FAST SALE"
            End If
            frmCompleteTheSale0.Text = "Seats in this Show..."
            frmCompleteTheSale0.TheLabel.Text = ""
            frmCompleteTheSale0.DefLbl.Text = ""
            frmCompleteTheSale0.SaleLbl1.Text = ""
            frmCompleteTheSale0.SaleLbl0.Text = ""
            frmCompleteTheSale0.Label4.Text = "Seat           PriceCode"
            For IIndex = 1 To UBound(RetStrings)
                Dim myBeginningArray() As String = RetStrings(IIndex).Split("|")
                Dim myString As String = ctlImage(myBeginningArray(1)).KnownAs
                ' Pads KnownAs to 18 characters so the price codes line up; for example, "B12"
                ' gets 15 spaces.
                myString = myString & Space(18 - Len(myString))
                myString = myString & myBeginningArray(0)
                frmCompleteTheSale0.List1.Items.Add(myString)
            Next
            frmCompleteTheSale0.CompleteSaleButn.Text = "OK"
            Dim TheNewStr As String = "COUNTS... "
            ' Each pass takes the first non-empty entry's price code, counts every entry with that
            ' code and blanks those entries. The loop stops when a pass finds nothing. For
            ' example, codes 2, 2 and C give "PriceCode '2': 2, PriceCode 'C': 1, ". This empties
            ' RetStrings, so it must come after the seat lines above.
            Do
                Dim UseThisCnt As Int32 = 0
                Dim UsePriceCode As String = ""
                For IIndex = 1 To UBound(RetStrings)
                    If RetStrings(IIndex) <> "" Then
                        Dim myBeginningArray() As String = RetStrings(IIndex).Split("|")
                        If UsePriceCode = "" Then
                            UsePriceCode = myBeginningArray(0)
                            UseThisCnt = 1
                            RetStrings(IIndex) = ""
                        Else
                            If myBeginningArray(0) = UsePriceCode Then
                                UseThisCnt = UseThisCnt + 1
                                RetStrings(IIndex) = ""
                            End If
                        End If
                    End If
                Next
                If UseThisCnt = 0 Then Exit Do
                TheNewStr = TheNewStr & "PriceCode '" & UsePriceCode & "': " & UseThisCnt & ", "
            Loop
            frmCompleteTheSale0.List1.Items.Add(TheNewStr)
            frmCompleteTheSale0.ShowDialog()
            frmCompleteTheSale0.Dispose()
        End If
        PRList.Focus()
        Refresh()
    End Sub

    ''' <summary>
    ''' Records Shift for use elsewhere, then ignores keys in cancel, exchange and convert modes.
    ''' Delete removes every TheBigList entry whose seat is in the visible quad, tagged exactly
    ''' "Y9", and belongs to the current show. Each removed seat is repainted as available, its hold
    ''' is released and its amount is taken off the total.
    ''' </summary>
    Private Sub PRList_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PRList.KeyDown
        ShiftIsDown = False
        If e.Shift = True Then ShiftIsDown = True
        If (CInt(doingCancel) <> 0 Or CInt(doingXCHG) <> 0 Or CInt(doingConvert) <> 0) Then Exit Sub
        If e.KeyCode = Keys.Delete Then
            AddToImage()
            Dim i As Int32
            ' Walks from the end so RemoveAt does not shift the entries not yet visited.
            For i = TheBigList.Items.Count - 1 To 0 Step -1
                Dim myBeginningArray() As String = (CStr(TheBigList.Items.Item(i))).Split("|")
                Dim thisSeatQuadPredictedIndex As Int32 = Val(myBeginningArray(6))
                If InThisQuad(thisQuad, thisSeatQuadPredictedIndex) = True Then
                    Dim TheShowName As String = myBeginningArray(1)
                    Dim whichShowTimeOnly() As String = ShowNamesList.Text.ToString.Split("|")
                    If ctlImage(thisSeatQuadPredictedIndex).Tag = "Y9" And _
                        TheShowName = whichShowTimeOnly(0).Trim Then
                        'Remove the prvious seat that was on the list...
                        If ctlImage(thisSeatQuadPredictedIndex).KnownAs.IndexOf("$ADA$") <> -1 Then
                            ' The available image is chosen by marker: "$ADA$" first, then
                            ' "$OBS$", otherwise the price legend image for the seat's PrModel.
                            PaintSeat(thisSeatQuadPredictedIndex, ADAImg)
                        ElseIf ctlImage(thisSeatQuadPredictedIndex).KnownAs.IndexOf("$OBS$") <> -1 Then
                            PaintSeat(thisSeatQuadPredictedIndex, AOImg)
                        Else
                            PaintSeat(thisSeatQuadPredictedIndex, lPrLegendImg(ctlImage(thisSeatQuadPredictedIndex).PrModel))
                        End If
                        ctlImage(thisSeatQuadPredictedIndex).Tag = "N0"
                        ImgMagnify.Tag = ctlImage(thisSeatQuadPredictedIndex).Tag
                        ' Because the entry string is passed, clearTemporaryHold uses its table
                        ' and KnownAs and writes category 0; the "0" argument is overridden there.
                        clearTemporaryHold(thisSeatQuadPredictedIndex, "0", CType(TheBigList.Items.Item(i), String))
                        ' Field 4 holds the amount added when the seat was taken, so subtracting
                        ' it keeps TheAmountDue in step with the list.
                        Dim deltaAmtDue As Decimal = Val(myBeginningArray(4))
                        TheAmountDue = TheAmountDue - deltaAmtDue
                        AmountTendered = ""
                        AmountDueLbl.Text = "Amount Due: " & Format(TheAmountDue, "currency")
                        TheBigList.Items.RemoveAt(i)
                        seatsSelected = seatsSelected - 1
                        SeatsLbl2.Text = "Seats Selected #" & seatsSelected
                        'And change the currentSalesTotal Variable ...
                        currentPrModel = 0   'Reset
                    End If
                End If
            Next i
            endPaint()
            Refresh()
            PRList.Items.Clear()
            ' Once both lists are empty, there is nothing left to return or total, so those
            ' controls are disabled or hidden.
            If TheBigList.Items.Count = 0 And SeatList.Items.Count = 0 Then
                RetAllButn.Enabled = False
                ShiftLbl.Visible = False
                SalesSoFarButn.Visible = False
            End If
        End If
    End Sub


End Class
