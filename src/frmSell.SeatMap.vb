' Draws the seat chart for the chosen show and performance onto an off-screen bitmap and keeps the
' state of each seat. LoadShowSeats reads the performance's chart table and fills the ctlImage
' slots, starting at 1, with each seat's state tag, name, section, price data and pixel position.
' It then paints only the current quadrant. The quadrant buttons repaint another quadrant from
' those slots without reading the database. Drawing runs through startPaint, PaintSeat and
' endPaint in that order: startPaint makes a fresh bitmap, PaintSeat draws onto it and endPaint
' shows it. Mouse moves map the pointer back to a slot to show its seat and section, and the print
' button captures the form from the screen and prints it.
Partial Public Class frmSell
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rebuilds ctlImage from the database for the performance picked in PerfList and paints the
    ''' current quadrant. Each Seats value holds the row number in characters 2–4 and the column
    ''' number from character 6 on. Rows 1–36 are quadrant 1, 37–72 quadrant 2, 73–108 quadrant 3,
    ''' and 109 on quadrant 4.
    ''' </summary>
    Private Sub LoadShowSeats()
        Dim repeatseat, i, j As Integer
        Dim whichSeat, seatCol, IconRow, IconColumn As Integer
        Dim scName As String
        Dim imgCtl As PictureBox
        Dim perfArr() As String
        Dim secArr() As String
        Dim tempArr() As String

        SeatsSold = 0
        SeatsREALLYSold = 0
        Me.QuadButn1.Enabled = False
        Me.QuadButn2.Enabled = False
        Me.QuadButn3.Enabled = False
        Me.QuadButn4.Enabled = False
        ' The slot array is sized to 4 quadrants × 36 rows × 75 columns = 10800 and cleared before
        ' the selection check, so an empty selection also leaves every slot empty.
        ReDim ctlImage(10800)
        If PerfList.SelectedIndex = -1 Then Exit Sub ' 5/5/10

        Cursor = Cursors.WaitCursor
        startPaint()
        ' Both list texts are '|'-separated. The second field of the performance entry is the
        ' performance ID, and the first field of the show entry names the show's table.
        perfArr = PerfList.Text.Split("|"c)
        secArr = ShowNamesList.Text.Split("|"c)
        Dim dsx As New DataSet
        ' Closing brackets are doubled so the name stays inside its brackets, and Val turns the ID
        ' into a number before it joins the query.
        dsx = theDBClass.getDatasetSubset(1, "SELECT * FROM [" & secArr(0).Trim.Replace("]", "]]") & "] WHERE [PerfID]=" & Val(perfArr(1)), "")
        ' On a database error the wait cursor is dropped and endPaint still runs, so the picture
        ' box shows the new blank bitmap instead of the previous performance's chart.
        If theDBClass.DBErrorString <> "" Then
            Cursor = Cursors.Default
            endPaint()
            MsgBox("There was an error retrieving the PERFORMANCEs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End If
        thisIsGeneralAdmission = False
        XCHGSeatsList.Visible = False
        If Not (dsx Is Nothing) Then
            If dsx.Tables(0).Rows.Count <> 0 Then
                ' A GeneralAdmission flag on the first matching row marks the whole performance.
                ' The banner is shown only when neither a cancel nor an exchange is in progress.
                If dsx.Tables(0).Rows(0)("GeneralAdmission") Then
                    thisIsGeneralAdmission = True
                    If Not doingCancel And Not doingXCHG Then
                        XCHGSeatsList.Visible = True
                        XCHGSeatsList.TextAlign = HorizontalAlignment.Center
                        XCHGSeatsList.Text = "GENERAL ADMISSION"
                        XCHGSeatsList.ForeColor = Color.Red
                    End If
                End If
                dsx.Clear()
                dsx.Dispose()
                dsx = Nothing
            End If
        End If
        ' Seat charts are kept in one table per show and performance, named SC_ plus the show name
        ' and the performance ID. The same name is rebuilt below to match entries in TheBigList.
        scName = "SC_" & secArr(0).Trim & "_" & perfArr(1)
        Dim ds As New DataSet
        ' Ordering by Seats puts the slots in row order, which the quadrant buttons rely on to
        ' find where each quadrant starts.
        ds = theDBClass.getDatasetSubset(1, "SELECT * FROM [" & scName.Replace("]", "]]") & "] ORDER BY [Seats]", "")
        If theDBClass.DBErrorString <> "" Then
            Cursor = Cursors.Default
            endPaint()
            MsgBox("There was an error retrieving the SC_CHART: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End If
        If Not (ds Is Nothing) Then
            If ds.Tables(0).Rows.Count <> 0 Then
                ' The rows come in groups: a lead row whose column part gives how many seat rows
                ' follow it, then those seat rows. For a lead row with column part 12, the For
                ' loop reads the next 12 rows, then i steps past the last of them to the next lead
                ' row.
                IconRow = Val(ds.Tables(0).Rows(0)("Seats").ToString.Substring(1, 3))
                IconColumn = Val(ds.Tables(0).Rows(0)("Seats").ToString.Substring(5))
                whichSeat = 1
                i = 0
                Do Until i > ds.Tables(0).Rows.Count - 1
                    For seatCol = 1 To IconColumn
                        i += 1
                        ' Each seat enables the button of its quadrant, so only quadrants that
                        ' hold seats can be chosen; row 80, for example, is at least 73 and
                        ' enables the third button.
                        If Val(ds.Tables(0).Rows(i)("Seats").ToString.Substring(1, 3)) >= 109 Then
                            Me.QuadButn4.Enabled = True
                        ElseIf Val(ds.Tables(0).Rows(i)("Seats").ToString.Substring(1, 3)) >= 73 Then
                            Me.QuadButn3.Enabled = True
                        ElseIf Val(ds.Tables(0).Rows(i)("Seats").ToString.Substring(1, 3)) >= 37 Then
                            Me.QuadButn2.Enabled = True
                        Else
                            Me.QuadButn1.Enabled = True
                        End If
                        Select Case CStr(ds.Tables(0).Rows(i)("KnownAs"))
                            ' Aisle rows take no slot: whichSeat is not advanced and nothing is
                            ' drawn, so slot numbers count real seats only.
                            Case "$AISLE$"
                            Case Else
                                ctlImage(whichSeat).KnownAs = ds.Tables(0).Rows(i)("KnownAs")
                                ctlImage(whichSeat).SectionID = ds.Tables(0).Rows(i)("SectionID")
                                ctlImage(whichSeat).PrModel = ds.Tables(0).Rows(i)("PriceModel")
                                ctlImage(whichSeat).RC = ds.Tables(0).Rows(i)("Seats")
                                ' PurchCategory 0 is for sale (tag N0), 9 is sold (N9), and any
                                ' other value is unavailable (N4).
                                If ds.Tables(0).Rows(i)("PurchCategory") = 0 Then
                                    ctlImage(whichSeat).Tag = "N0"  ' AVAILABLE
                                    ctlImage(whichSeat).PriceQuote = ""
                                    If ds.Tables(0).Rows(i)("KnownAs").ToString.IndexOf("$ADA$") <> -1 Then
                                        imgCtl = ADAImg
                                    ElseIf ds.Tables(0).Rows(i)("KnownAs").ToString.IndexOf("$OBS$") <> -1 Then
                                        imgCtl = AOImg
                                    Else
                                        ' A price model of 0 is drawn with legend image 1.
                                        imgCtl = Me.lPrLegendImg(IIf(ds.Tables(0).Rows(i)("PriceModel") = 0, 1, ds.Tables(0).Rows(i)("PriceModel")))
                                    End If
                                ElseIf ds.Tables(0).Rows(i)("PurchCategory") = 9 Then
                                    ' SeatsSold counts every sold seat. SeatsREALLYSold leaves out
                                    ' seats quoted C, R or H, and counts packages, G and numeric
                                    ' price quotes.
                                    SeatsSold += 1
                                    ctlImage(whichSeat).Tag = "N9"  ' SOLD
                                    ctlImage(whichSeat).PriceQuote = IIf(ds.Tables(0).Rows(i)("PriceNumQuoted") Is DBNull.Value, "", ds.Tables(0).Rows(i)("PriceNumQuoted"))
                                    ctlImage(whichSeat).KnownAs = ds.Tables(0).Rows(i)("KnownAs")
                                    ctlImage(whichSeat).SectionID = ds.Tables(0).Rows(i)("SectionID")
                                    ctlImage(whichSeat).PrModel = ds.Tables(0).Rows(i)("PriceModel")
                                    ctlImage(whichSeat).RC = ds.Tables(0).Rows(i)("Seats")
                                    If ds.Tables(0).Rows(i)("KnownAs").ToString.IndexOf("$PKG$") <> -1 Then
                                        imgCtl = PkgIMG
                                        SeatsREALLYSold += 1
                                    Else
                                        Select Case ds.Tables(0).Rows(i)("PriceNumQuoted").ToString
                                            Case "G"
                                                imgCtl = GImg
                                                SeatsREALLYSold += 1
                                            Case "C"
                                                imgCtl = CompIMG
                                            Case "R"
                                                imgCtl = RImg
                                            Case "H"
                                                imgCtl = HouseImg
                                            Case Else
                                                ' A numeric quote picks the sold image with that
                                                ' index in lSoldIMG.
                                                imgCtl = lSoldIMG(ds.Tables(0).Rows(i)("PriceNumQuoted"))
                                                SeatsREALLYSold += 1
                                        End Select
                                    End If
                                    If doingXCHG And TheBigList.Items.Count <> 0 Then ' color the seat we're exchanging!
                                        For j = 0 To TheBigList.Items.Count - 1
                                            scName = "SC_" & secArr(0).Trim & "_" & perfArr(1)
                                            tempArr = TheBigList.Items(j).ToString.Split("|"c)
                                            ' The next-to-last field of a TheBigList entry holds
                                            ' the ctlImage slot number, not the database row (the
                                            ' last holds the show ID).
                                            If tempArr(0).Trim = scName And tempArr(UBound(tempArr) - 1) = whichSeat Then
                                                ' A seat being exchanged keeps its N9 tag and is
                                                ' only drawn as selected.
                                                imgCtl = Me.SelectedImg
                                                Exit For
                                            End If
                                        Next
                                    End If
                                Else 'Not for sale
                                    imgCtl = UAImg
                                    ctlImage(whichSeat).Tag = "N4"  ' UNAVAILABLE
                                    ctlImage(whichSeat).PriceQuote = "0"
                                    If TheBigList.Items.Count > 0 Then  '' if this is a return SEE IF SO (tag it N9 for the others to see it as sold)
                                        For j = 0 To TheBigList.Items.Count - 1
                                            scName = "SC_" & secArr(0).Trim & "_" & perfArr(1)
                                            tempArr = TheBigList.Items(j).ToString.Split("|"c)
                                            If tempArr(0).Trim = scName And tempArr(UBound(tempArr) - 1) = whichSeat Then
                                                Exit For
                                            End If
                                        Next
                                        ' After the search, j equals the item count when nothing
                                        ' matched, so j below the count means the seat is being
                                        ' returned.
                                        If j < TheBigList.Items.Count Then ' then we found the seat above
                                            tempArr = TheBigList.Items(j).ToString.Split("|"c)
                                            ' The field before the slot number holds the price
                                            ' code, and the image is chosen from it as for a sold
                                            ' seat's quote.
                                            Select Case tempArr(UBound(tempArr) - 2) ' retrieve the price
                                                Case "G"
                                                    imgCtl = GImg
                                                Case "C"
                                                    imgCtl = CompIMG
                                                Case "R"
                                                    imgCtl = RImg
                                                Case "H"
                                                    imgCtl = HouseImg
                                                Case Else
                                                    If Val(tempArr(UBound(tempArr) - 1)) <> 0 Then imgCtl = lSoldIMG(Val(tempArr(UBound(tempArr) - 2)))
                                            End Select
                                            ctlImage(whichSeat).PriceQuote = tempArr(UBound(tempArr) - 1)
                                            ' Tagging the returned seat N9 lets the quadrant
                                            ' repaint and the mouse-over treat it as sold, and
                                            ' RetAllButn is enabled.
                                            ctlImage(whichSeat).Tag = "N9"
                                            RetAllButn.Enabled = True
                                        Else
                                            ctlImage(whichSeat).Tag = "N4"  ' UNAVAILABLE
                                        End If
                                    End If
                                    ' A seat matches a SeatList entry when the entry begins with
                                    ' its name; ADA and OBS names first lose their five-character
                                    ' marker prefix. A match makes the seat Y0 (selected),
                                    ' overriding the return check above.
                                    If Me.SeatList.Items.Count > 0 Then ' if the user is selecting new ones
                                        scName = If(ds.Tables(0).Rows(i)("KnownAs").ToString.IndexOf("$ADA$") <> -1 Or ds.Tables(0).Rows(i)("KnownAs").ToString.IndexOf("$OBS$") <> -1, ds.Tables(0).Rows(i)("KnownAs").ToString.Substring(5), ds.Tables(0).Rows(i)("KnownAs"))
                                        For j = 0 To SeatList.Items.Count - 1
                                            If SeatList.Items(j).ToString.Substring(0, Len(scName)) = scName Then
                                                ctlImage(whichSeat).Tag = "Y0"
                                                imgCtl = SelectedImg
                                                RetAllButn.Enabled = True ' CLS5026
                                                Exit For
                                            End If
                                        Next
                                    End If
                                End If
                                ' Owner is copied for every seat, whatever its category.
                                ctlImage(whichSeat).CustomerID = ds.Tables(0).Rows(i)("Owner") ' we'll use to get names if SeatsSold ' 2/23/04
                                ' Columns wrap at 75 and rows at 36, so each quadrant reuses the
                                ' same grid. Row 40, column 80 gives repeatseat 5 and IconRow 4,
                                ' drawn at startingLeftOffset + 5 × iconWidth across and 4 ×
                                ' iconHeight down. Column 75 stays 75 because the 0 remainder is
                                ' turned back into 75.
                                repeatseat = Val(ds.Tables(0).Rows(i)("seats").ToString.Substring(5)) Mod 75
                                If repeatseat = 0 Then
                                    repeatseat = 75
                                End If
                                IconRow = Val(ds.Tables(0).Rows(i)("Seats").ToString.Substring(1, 3)) Mod 36
                                If IconRow = 0 Then IconRow = 36
                                ctlImage(whichSeat).Left = startingLeftOffset + (repeatseat * iconWidth)
                                ctlImage(whichSeat).Top = 0 + (IconRow * iconHeight)
                                ' During a load only the seats of the quadrant shown are drawn;
                                ' the other quadrants are drawn by the quadrant buttons.
                                If InThisQuad(thisQuad, whichSeat) Then PaintSeat(whichSeat, imgCtl)
                                whichSeat += 1
                                ' While loading, ctlImageCount runs one past the last filled slot;
                                ' the decrement after the loop makes it the number of filled
                                ' slots.
                                ctlImageCount = whichSeat ' 8/20/06
                        End Select
                    Next
                    i += 1
                    If i < ds.Tables(0).Rows.Count Then
                        IconRow = Val(ds.Tables(0).Rows(i)("Seats").ToString.Substring(1, 3))
                        IconColumn = Val(ds.Tables(0).Rows(i)("Seats").ToString.Substring(5))
                    End If
                Loop
            End If
        End If
        ctlImageCount = ctlImageCount - 1
        endPaint()
        ' Trimming the array keeps slots 1 to ctlImageCount, which the quadrant and mouse handlers
        ' loop over.
        ReDim Preserve ctlImage(ctlImageCount)
        Cursor = Cursors.Default
        ' The magnifier starts on slot 1, so this step needs at least one seat to have been
        ' loaded.
        ImgMagnify.Left = ctlImage(1).Left - 1 ' JUST DID THIS IN CASE i DONT RETURN FROM MAGNIFY PIC
        ImgMagnify.Top = ctlImage(1).Top - 1 ' JUST DID THIS IN CASE i DONT RETURN FROM MAGNIFY PIC
        ImgMagnify.Tag = ctlImage(1).Tag
        ' Me.whichSeat is the form's field; inside this method the local whichSeat of the same
        ' name hides it.
        Me.whichSeat = 1
        SeatsSoldLabels()
    End Sub

    ''' <summary>
    ''' Replaces the drawing surface with a blank bitmap the size of mainPicture; the Try swallows
    ''' the failure when no bitmap exists yet. Anything drawn before is lost, so seats must be
    ''' repainted after each call.
    ''' </summary>
    Public Sub startPaint()
        If lGraphics IsNot Nothing Then lGraphics.Dispose()
        Try
            lBitmap.Dispose()
            lBitmap = Nothing
        Catch ex As Exception

        End Try
        lBitmap = New Bitmap(mainPicture.Width, mainPicture.Height)
        lGraphics = Graphics.FromImage(lBitmap)
    End Sub

    ''' <summary>
    ''' Points lGraphics at the image already shown, so later PaintSeat calls draw onto the visible
    ''' chart without clearing it. It needs mainPicture.Image to be set, as endPaint does.
    ''' </summary>
    Public Sub AddToImage()
        If lGraphics IsNot Nothing Then lGraphics.Dispose()
        lGraphics = Graphics.FromImage(mainPicture.Image)
    End Sub

    ''' <summary>
    ''' Copies the top-left 10 × 12 pixels of the source PictureBox's image to the slot's Left and
    ''' Top. The size is fixed and does not follow iconWidth or iconHeight. lGraphics must have been
    ''' set by startPaint or AddToImage first.
    ''' </summary>
    Public Sub PaintSeat(ByVal theIndex As Integer, ByVal srcImage As PictureBox)
        Dim destRect As RectangleF
        Dim srcRect As RectangleF

        destRect.X = ctlImage(theIndex).Left
        destRect.Y = ctlImage(theIndex).Top
        destRect.Width = 10
        destRect.Height = 12
        srcRect.X = 0
        srcRect.Y = 0
        srcRect.Width = 10
        srcRect.Height = 12

        lGraphics.DrawImage(srcImage.Image, destRect, srcRect, GraphicsUnit.Pixel)
    End Sub

    ''' <summary>
    ''' Until this runs, the seats drawn since startPaint stay off-screen.
    ''' </summary>
    Public Sub endPaint()
        mainPicture.Image = lBitmap
    End Sub

    ''' <summary>
    ''' Serves all four quadrant buttons; each button's Tag holds the quadrant index 0–3, shown
    ''' one-based in QLbl. It redraws only from the ctlImage slots, so changes in the database since
    ''' the last load are not shown until a reload.
    ''' </summary>
    Private Sub QuadButn1_Click(sender As Object, e As EventArgs) Handles QuadButn4.Click, QuadButn3.Click, QuadButn2.Click, QuadButn1.Click
        Dim lCurrentQuad As Integer
        Dim i As Integer
        Dim imgCtl As PictureBox = Me.AOImg
        Dim hitButn As Button = CType(sender, Button)

        QLbl.Text = Val(hitButn.Tag) + 1
        thisQuad = Val(hitButn.Tag)

        lastQuad = Val(hitButn.Tag)

        Cursor = Cursors.WaitCursor
        ' A fresh bitmap clears the previous quadrant before the new one is drawn.
        startPaint()
        ' Because slots are in row order, the first slot whose row reaches the quadrant's lower
        ' bound (37, 73 or 109) starts that quadrant; quadrant 0 starts at slot 1. When no slot
        ' qualifies, the For ends at ctlImageCount + 1 and the loop below draws nothing.
        For lCurrentQuad = 1 To ctlImageCount
            If Val(ctlImage(lCurrentQuad).RC.Substring(1, 3)) >= 109 And lastQuad = 3 Then
                Exit For
            ElseIf Val(ctlImage(lCurrentQuad).RC.Substring(1, 3)) >= 73 And lastQuad = 2 Then
                Exit For
            ElseIf Val(ctlImage(lCurrentQuad).RC.Substring(1, 3)) >= 37 And lastQuad = 1 Then
                Exit For
            ElseIf lastQuad = 0 Then
                lCurrentQuad = 1
                Exit For
            End If
        Next
        i = lCurrentQuad

        lCurrentQuad = thisQuad
        ' Slots are painted in order while each next slot's row stays in the same quadrant.
        ' thisQuad is reused as the running quadrant and set back to the button's value after the
        ' loop.
        While lCurrentQuad = thisQuad And i <= ctlImageCount
            ' The image follows the tag: Y0 selected, N4 unavailable, N3 ADA, N8 OBS, and N0 and
            ' N9 as chosen during loading. A tag that matches none keeps the image used for the
            ' previous slot.
            If ctlImage(i).Tag = "Y0" Then
                imgCtl = Me.SelectedImg
            ElseIf ctlImage(i).Tag = "N4" Then
                imgCtl = Me.UAImg
            ElseIf ctlImage(i).Tag = "N3" Then
                imgCtl = Me.ADAImg
            ElseIf ctlImage(i).Tag = "N8" Then
                imgCtl = Me.AOImg
            ElseIf ctlImage(i).Tag = "N0" Then
                If ctlImage(i).KnownAs.IndexOf("$ADA$") <> -1 Then
                    imgCtl = Me.ADAImg
                ElseIf ctlImage(i).KnownAs.IndexOf("$OBS$") <> -1 Then
                    imgCtl = Me.AOImg
                Else
                    imgCtl = lPrLegendImg(ctlImage(i).PrModel)
                End If

            ElseIf ctlImage(i).Tag = "N9" Then
                If ctlImage(i).KnownAs.IndexOf("$PKG$") <> -1 Then
                    imgCtl = Me.PkgIMG
                Else
                    Select Case ctlImage(i).PriceQuote
                        Case "G"
                            imgCtl = Me.GImg
                        Case "C"
                            imgCtl = Me.CompIMG
                        Case "R"
                            imgCtl = Me.RImg
                        Case "H"
                            imgCtl = Me.HouseImg
                        Case Else
                            imgCtl = lSoldIMG(ctlImage(i).PriceQuote)
                    End Select
                End If
            End If
            PaintSeat(i, imgCtl)
            i += 1
            If i > ctlImageCount Then Exit While
            ' A slot with an empty seat code also ends the quadrant.
            If ctlImage(i).RC = "" Then Exit While
            If Val(ctlImage(i).RC.Substring(1, 3)) >= 109 Then
                thisQuad = 3
            ElseIf Val(ctlImage(i).RC.Substring(1, 3)) >= 73 Then
                thisQuad = 2
            ElseIf Val(ctlImage(i).RC.Substring(1, 3)) >= 37 Then
                thisQuad = 1
            Else
                thisQuad = 0
            End If
        End While
        thisQuad = Val(hitButn.Tag)
        endPaint()
        Cursor = Cursors.Default
        ImgMagnify.Left = ctlImage(lCurrentQuad).Left - 1 ' JUST DID THIS IN CASE i DONT RETURN FROM MAGNIFY PIC
        ImgMagnify.Top = ctlImage(lCurrentQuad).Top - 1 ' JUST DID THIS IN CASE i DONT RETURN FROM MAGNIFY PIC
        ImgMagnify.Tag = ctlImage(lCurrentQuad).Tag
        Me.Refresh() ' 11/9/06
        PRList.Focus()
    End Sub

    ''' <summary>
    ''' Re-reads the chart from the database, picking up any change to the seat table since the last
    ''' load.
    ''' </summary>
    Private Sub RefreshButn_Click(sender As Object, e As EventArgs) Handles RefreshButn.Click
        LoadShowSeats()
    End Sub

    ''' <summary>
    ''' Remaining is the filled slot count minus the sold count from the last load; with 500 seats
    ''' and 120 sold it shows 380.
    ''' </summary>
    Public Sub SeatsSoldLabels()
        SeatsLbl0.Text = "Seats Sold: " & SeatsSold
        SeatsLbl1.Text = "Seats Remaining: " & (ctlImageCount - SeatsSold)
    End Sub

    ''' <summary>
    ''' Finds the slot under the pointer in the current quadrant and shows its seat and section
    ''' name. A pointer off any seat leaves the labels unchanged.
    ''' </summary>
    Private Sub mainPicture_MouseMove(sender As Object, e As MouseEventArgs) Handles mainPicture.MouseMove
        Dim lGoLeft As Integer
        Dim i As Integer
        Dim lGoDown As Integer
        Dim lCurrentQuad As Integer
        Dim arr() As String

        If ctlImage(1).RC Is Nothing Then Exit Sub
        ' Points within 22 pixels of the left edge, or within one icon height of the top, are
        ' ignored.
        If (e.X - 22) < 0 Or (e.Y - iconHeight) < 0 Then Exit Sub ' 4/22/05
        ' The pointer is snapped to its grid cell, and the slot must have exactly that Left and
        ' Top. Left is compared after subtracting 2, so with iconWidth 10 an X of 57 looks for
        ' Left 48.
        lGoLeft = e.X \ iconWidth
        lGoLeft = (lGoLeft * iconWidth) - 2
        lGoDown = e.Y \ iconHeight
        lGoDown = lGoDown * iconHeight
        For lCurrentQuad = 1 To ctlImageCount
            If InThisQuad(thisQuad, lCurrentQuad) Then
                If ctlImage(lCurrentQuad).Left = lGoLeft And ctlImage(lCurrentQuad).Top = lGoDown Then Exit For
            End If
        Next
        i = lCurrentQuad
        ' The For ends at ctlImageCount + 1 when no slot matches.
        If i > ctlImageCount Then Exit Sub

        ImgMagnify.Left = ctlImage(i).Left - 1
        ImgMagnify.Top = ctlImage(i).Top - 1
        SelectedSeatLbl.Text = ""
        SectionLbl.Text = ""
        If ctlImage(i).KnownAs.IndexOf("$ADA$") <> -1 Or ctlImage(i).KnownAs.IndexOf("$OBS$") <> -1 Then
            SelectedSeatLbl.Text = ctlImage(i).KnownAs.Substring(5)
        Else
            SelectedSeatLbl.Text = ctlImage(i).KnownAs
        End If
        ' lGoLeft and lGoDown are reused here for the section ID and the list index;
        ' HiddenSectionNamesList entries are name|ID.
        lGoLeft = ctlImage(i).SectionID
        For lGoDown = 0 To HiddenSectionNamesList.Items.Count - 1
            arr = HiddenSectionNamesList.Items(lGoDown).ToString.Split("|"c)
            If CInt(arr(1)) = lGoLeft Then
                SectionLbl.Text = arr(0).Trim
                Exit For
            End If
        Next
        ' The magnifier's Tag and the form's whichSeat now refer to the hovered slot.
        ImgMagnify.Tag = ctlImage(i).Tag
        whichSeat = i
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, _
          ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
          Handles PrintDocument1.PrintPage

        ' Draws the captured form at the page's top-left; HasMorePages is never set, so one page
        ' prints.
        e.Graphics.DrawImage(formImage, 0, 0)

    End Sub

    Private Sub PrtScrnButn_Click(sender As Object, e As EventArgs) Handles PrtScrnButn.Click

        ' The form is captured before the print dialog opens, so the dialog is not in the picture.
        getFormImage()
        PrintDialog1.Document = PrintDocument1
        If PrintDialog1.ShowDialog() = DialogResult.OK Then PrintDocument1.Print()

    End Sub

    Private Sub getFormImage()
        Dim ptrFrom As IntPtr
        Dim ptrTo As IntPtr
        Dim g1 As Graphics
        Dim g2 As Graphics
        g1 = Me.CreateGraphics
        With Me.Size
            ' The bitmap takes the form's full size, and the screen's resolution from g1.
            formImage = New Bitmap(.Width, .Height, g1)
        End With
        g2 = Graphics.FromImage(formImage)

        ' A straight copy that reads from the screen, so any window covering the form is captured too.
        ' Only the part of the form that lies on the screen can be read from it.
        Dim origin As Point = Me.PointToScreen(New Point(0, 0))
        Dim part As Rectangle = Rectangle.Intersect(New Rectangle(origin, Me.Size), Screen.FromControl(Me).Bounds)
        g2.CopyFromScreen(part.Location, New Point(part.X - origin.X, part.Y - origin.Y), part.Size)
    End Sub

    ''' <summary>
    ''' Clears every pending entry in TheBigList, runs the performance list's selection handler,
    ''' then resets the selected count to zero.
    ''' </summary>
    Private Sub UnSelectAllButn_Click(sender As Object, e As EventArgs) Handles UnSelectAllButn.Click
        TheBigList.Items.Clear()
        SalesSoFarButn.Visible = False
        PerfList_SelectedIndexChanged(sender, e)
        seatsSelected = 0
        SeatsLbl2.Text = "Seats Selected #" & seatsSelected
    End Sub

End Class
