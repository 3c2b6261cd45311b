' Loads the seat map for a package sale form. Choosing a package lists its performances by date,
' builds one chart table name per performance, reads the price category names and then calls
' LoadShowsSeats. LoadShowsSeats walks each performance chart in that date order and folds each
' seat's state into the shared ctlImage array, with the same slot index serving the seat at the
' same position in every chart. Each seat is painted with an image chosen from its purchase
' category. The counters it builds feed SeatsSoldLabels, and CompleteSaleButn checks the list and
' customer state before handing over to doTheSale.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.FileIO.FileSystem
Partial Public Class frmSellPKG
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds ctlImage from the charts named in theCharts(1..theChartMAX), so theCharts and
    ''' theChartMAX must already be set, as ShowNamesList_SelectedIndexChanged does. The first chart
    ''' paints every seat it lists. Later charts repaint a seat only when its category there sets
    ''' doPaint, so a seat that is sold or held in a later performance is drawn that way.
    ''' </summary>
    Sub LoadShowsSeats()
        Dim I, Z, ZZ, ZZZ As Integer
        Dim theDB As System.Data.DataSet
        Dim SeatDetails() As String
        Dim theShowArr(0) As String
        Dim theShowTable As String
        Dim I2, I3 As Integer
        Dim theCol, listIdx, doPaint As Integer

        Dim theIMG As PictureBox
        theIMG = UAImg
        ' Both counters are rebuilt from scratch. SeatsREALLYSold counts only category 9 seats,
        ' while SeatsSold also counts -97 seats held for the chosen package.
        SeatsSold = 0
        SeatsREALLYSold = 0
        ' The band buttons start disabled and are turned on below for each band of rows that
        ' appears in a chart.
        QuadButn1.Enabled = False
        QuadButn2.Enabled = False
        QuadButn3.Enabled = False
        QuadButn4.Enabled = False

        ' Every slot is reset so that CustomerID 0 and Tag "N0" mean untouched. The Tag's second
        ' character is tested later to count each sold seat only once across charts.
        ReDim ctlImage(10800)

        For I = 1 To 10800
            ctlImage(I).CustomerID = 0
            ctlImage(I).Tag = "N0"
        Next

        theDB = New DataSet()

        ' For a fixed package, each seat's price model comes from the package's PSC_ table, read
        ' in seat order. For an on-the-fly package (isOTFPKG) it is taken from the first chart
        ' instead.
        If Not isOTFPKG Then
            theShowArr = ShowNamesList.Text.Split("|"c)
            ' theShowArr(0) is the package name from the list text, and theShowArr(1), the package
            ' ID, is compared with PkgID below. Both are filled only here, and the PkgID checks
            ' run only when isOTFPKG is False.
            theShowTable = "PSC_" & theShowArr(0).Trim
            theDB = New DataSet()

            theDB = theDBClass.getDatasetSubset(1, "SELECT * FROM [" & theShowTable.Replace("]", "]]") & "] ORDER BY [Seats]", "")
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the PSC_CHART: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Exit Sub
            End If

            If Not (theDB Is Nothing) Then
                If theDB.Tables(0).Rows.Count <> 0 Then
                    ' Rows marked $COUNTER$ take no slot, so the n-th other row supplies PrModel
                    ' for slot n.
                    ZZ = 1
                    For I = 0 To theDB.Tables(0).Rows.Count - 1
                        If theDB.Tables(0).Rows(I)("KnownAs") <> "$COUNTER$" Then
                            ctlImage(ZZ).PrModel = theDB.Tables(0).Rows(I)("PriceModel")
                            ZZ = ZZ + 1
                        End If
                    Next
                    theDB.Clear()
                    theDB.Dispose()
                    theDB = Nothing
                End If
            End If
        End If

        Me.Cursor = Cursors.WaitCursor
        ' startPaint and endPaint bracket all PaintSeat calls, and both ways out after this point
        ' call endPaint and restore the cursor.
        startPaint()

        For I = 1 To theChartMAX
            ' Each theCharts entry is split on "|", and its first field is the chart table name,
            ' built as SC_ plus show name plus _ plus PerfID.
            SeatDetails = theCharts(I).Split("|"c)
            theDB = New DataSet()

            theDB = theDBClass.getDatasetSubset(1, "SELECT * FROM [" & SeatDetails(0).Trim & "] ORDER BY [Seats]", "")

            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the SC_CHART: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                endPaint()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            If Not (theDB Is Nothing) Then
                If theDB.Tables(0).Rows.Count <> 0 Then

                    ' A chart's rows come in groups. A marker row holds the row number in
                    ' characters 2 to 4 of Seats and, from the sixth character on, the count of
                    ' seat rows that follow it. I3 and I2 are read from the first marker, and the
                    ' inner loop then steps Z onto each of the I2 seat rows.
                    I3 = Val(theDB.Tables(0).Rows(0)("Seats").ToString.Substring(1, 3))
                    I2 = Val(theDB.Tables(0).Rows(0)("Seats").ToString.Substring(5))

                    ' ZZ restarts at 1 for each chart, so slot ZZ collects the seat at the same
                    ' position in every performance. The charts must list their seats in the same
                    ' order for the slots to line up.
                    ZZ = 1
                    For Z = 0 To theDB.Tables(0).Rows.Count - 1
                        For ZZZ = 1 To I2
                            ' Z is advanced before any read, so the marker row itself is never
                            ' treated as a seat.
                            Z = Z + 1
                            doPaint = False

                            ' The row number picks one of four bands of 36 rows: 1 to 36 enables
                            ' QuadButn1, 37 to 72 QuadButn2, 73 to 108 QuadButn3, and 109 and up
                            ' QuadButn4. Row 80, for example, enables QuadButn3.
                            If Val(theDB.Tables(0).Rows(Z)("Seats").ToString.Substring(1, 3)) >= 109 Then
                                QuadButn4.Enabled = True
                            ElseIf Val(theDB.Tables(0).Rows(Z)("Seats").ToString.Substring(1, 3)) >= 73 Then
                                QuadButn3.Enabled = True
                            ElseIf Val(theDB.Tables(0).Rows(Z)("Seats").ToString.Substring(1, 3)) >= 37 Then
                                QuadButn2.Enabled = True
                            Else
                                QuadButn1.Enabled = True
                            End If

                            ' Aisle rows are skipped before ZZ advances, so they take no slot and
                            ' are never painted, although the band button above is still enabled
                            ' for them.
                            If CStr(theDB.Tables(0).Rows(Z)("KnownAs")) = "$AISLE$" Then
                                Continue For
                            End If

                            ctlImage(ZZ).SectionID = theDB.Tables(0).Rows(Z)("SectionID")
                            ctlImage(ZZ).RC = theDB.Tables(0).Rows(Z)("Seats")

                            ' On the first chart, a category 0 row sets the Tag: "N3" for a $ADA$
                            ' seat, "N8" for a $OBS$ seat and "N0" otherwise, with the legend
                            ' image picked by PriceModel. On later charts it paints nothing, since
                            ' doPaint stays False.
                            If theDB.Tables(0).Rows(Z)("PurchCategory") = 0 Then
                                If I = 1 Then
                                    If isOTFPKG Then
                                        ctlImage(ZZ).PrModel = theDB.Tables(0).Rows(Z)("PriceModel")
                                    End If
                                    ctlImage(ZZ).KnownAs = theDB.Tables(0).Rows(Z)("KnownAs")
                                    If theDB.Tables(0).Rows(Z)("KnownAs").ToString.IndexOf("$ADA$") <> -1 Then
                                        theIMG = ADAImg
                                        ctlImage(ZZ).Tag = "N3"
                                    ElseIf theDB.Tables(0).Rows(Z)("KnownAs").ToString.IndexOf("$OBS$") <> -1 Then
                                        theIMG = AOImg
                                        ctlImage(ZZ).Tag = "N8"
                                    Else
                                        theIMG = lPrLegendImg(theDB.Tables(0).Rows(Z)("PriceModel"))
                                        ctlImage(ZZ).Tag = "N0"
                                    End If
                                ElseIf ctlImage(ZZ).CustomerID <> 0 Then
                                    theIMG = UAImg
                                End If
                            End If

                            ' Categories 9 and -97 fill the slot's owner and price data and force
                            ' a repaint. Category -9 looks the slot up in List1 and seatList. Any
                            ' other category adds nothing here.
                            Select Case CInt(theDB.Tables(0).Rows(Z)("PurchCategory"))
                                Case 9
                                    If Not isOTFPKG Then
                                        ' A $PKG$ seat whose PkgID equals the chosen package ID
                                        ' shows its own price image: RImg for price quote "R",
                                        ' otherwise the lSoldIMG entry at the quote's numeric
                                        ' value. Any other sold seat shows HouseImg for "H",
                                        ' CompIMG for "C" and UAImg otherwise.
                                        If theDB.Tables(0).Rows(Z)("KnownAs").ToString.IndexOf("$PKG$") <> -1 AndAlso theDB.Tables(0).Rows(Z)("PkgID") = theShowArr(1) Then
                                            ctlImage(ZZ).PriceQuote = theDB.Tables(0).Rows(Z)("PriceNumQuoted")
                                            If ctlImage(ZZ).PriceQuote = "R" Then
                                                theIMG = RImg
                                            Else
                                                theIMG = lSoldIMG(Val(ctlImage(ZZ).PriceQuote))
                                            End If
                                            ctlImage(ZZ).KnownAs = theDB.Tables(0).Rows(Z)("KnownAs")
                                            ctlImage(ZZ).CustomerID = theDB.Tables(0).Rows(Z)("Owner")
                                            doPaint = True
                                        Else
                                            ctlImage(ZZ).PriceQuote = theDB.Tables(0).Rows(Z)("PriceNumQuoted")
                                            If ctlImage(ZZ).PriceQuote = "H" Then
                                                theIMG = HouseImg
                                            ElseIf ctlImage(ZZ).PriceQuote = "C" Then
                                                theIMG = CompIMG
                                            Else
                                                theIMG = UAImg
                                            End If
                                            If theDB.Tables(0).Rows(Z)("KnownAs").ToString.IndexOf("$PKG$") <> -1 Then
                                                ' Substring(5) drops the first five characters of
                                                ' KnownAs, which is the length of "$PKG$".
                                                ctlImage(ZZ).KnownAs = theDB.Tables(0).Rows(Z)("KnownAs").ToString.Substring(5)
                                            Else
                                                ctlImage(ZZ).KnownAs = theDB.Tables(0).Rows(Z)("KnownAs")
                                            End If
                                            ctlImage(ZZ).CustomerID = theDB.Tables(0).Rows(Z)("Owner")
                                            doPaint = True
                                        End If
                                    Else
                                        ctlImage(ZZ).PriceQuote = theDB.Tables(0).Rows(Z)("PriceNumQuoted")
                                        If ctlImage(ZZ).PriceQuote = "H" Then
                                            theIMG = HouseImg
                                        ElseIf ctlImage(ZZ).PriceQuote = "C" Then
                                            theIMG = CompIMG
                                        Else
                                            theIMG = UAImg
                                        End If
                                        If theDB.Tables(0).Rows(Z)("KnownAs").ToString.IndexOf("$PKG$") <> -1 Then
                                            ctlImage(ZZ).KnownAs = theDB.Tables(0).Rows(Z)("KnownAs").ToString.Substring(5)
                                        Else
                                            ctlImage(ZZ).KnownAs = theDB.Tables(0).Rows(Z)("KnownAs")
                                        End If
                                        ctlImage(ZZ).CustomerID = theDB.Tables(0).Rows(Z)("Owner")
                                        doPaint = True
                                    End If

                                    ' The Tag's second character is "9" once a slot has been
                                    ' counted, so a seat sold in several performances counts once.
                                    ' For example, a seat sold in charts 1 and 2 adds 1 to
                                    ' SeatsSold on chart 1; chart 2 then finds Tag "N9" and adds
                                    ' nothing.
                                    If ctlImage(ZZ).Tag.Substring(1, 1) <> "9" Then
                                        SeatsSold = SeatsSold + 1
                                        SeatsREALLYSold = SeatsREALLYSold + 1
                                    End If
                                    ctlImage(ZZ).Tag = "N9"

                                    ' While exchanging, each TheBigList entry ends in "|" followed
                                    ' by a slot number, and a sold seat whose slot is listed is
                                    ' drawn as selected with Tag "Y9". An entry ending in "|42"
                                    ' matches slot 42.
                                    If doingXCHG And Not (TheBigList.Items.Count = 0) Then
                                        For listIdx = 0 To TheBigList.Items.Count - 1
                                            theCol = InStrRev(TheBigList.Items(listIdx), "|")
                                            theCol = Val(Mid(TheBigList.Items(listIdx), theCol + 1))
                                            If theCol = ZZ Then
                                                theIMG = SelectedImg
                                                ctlImage(ZZ).Tag = "Y9"
                                                Exit For
                                            End If
                                        Next
                                    End If

                                Case -97
                                    If Not isOTFPKG Then
                                        ' A -97 seat for the chosen package gets price quote "R"
                                        ' and counts toward SeatsSold but not SeatsREALLYSold. A
                                        ' -97 seat of any other package, or any -97 seat in an
                                        ' on-the-fly package, is drawn as unavailable.
                                        If Not IsDBNull(theDB.Tables(0).Rows(Z)("PkgID")) AndAlso theDB.Tables(0).Rows(Z)("PkgID") = theShowArr(1) Then
                                            ctlImage(ZZ).PriceQuote = "R"
                                            theIMG = RImg
                                            doPaint = True
                                            ctlImage(ZZ).KnownAs = theDB.Tables(0).Rows(Z)("KnownAs")
                                            ctlImage(ZZ).CustomerID = theDB.Tables(0).Rows(Z)("Owner")
                                            If ctlImage(ZZ).Tag.Substring(1, 1) <> "9" Then
                                                SeatsSold = SeatsSold + 1
                                            End If
                                            ctlImage(ZZ).Tag = "N9"
                                        Else
                                            theIMG = UAImg
                                            doPaint = True
                                        End If
                                    Else
                                        theIMG = UAImg
                                        doPaint = True
                                    End If

                                Case -9
                                    theIMG = UAImg
                                    ' The second "|" field of each List1 and seatList entry is a
                                    ' slot number. A List1 match draws the price-coded image (RImg
                                    ' when the quote is 0 or not numeric) and sets Tag "N9".
                                    ' seatList is checked afterward, so a slot in both lists ends
                                    ' up selected with Tag "Y0". These images appear only on the
                                    ' first chart, since doPaint is not set here.
                                    If List1.Items.Count > 0 Then
                                        For listIdx = 0 To List1.Items.Count - 1
                                            SeatDetails = List1.Items(listIdx).Split("|")
                                            If SeatDetails(1) = ZZ Then
                                                If Val(ctlImage(ZZ).PriceQuote) = 0 Then
                                                    theIMG = RImg
                                                Else
                                                    theIMG = lSoldIMG(Val(ctlImage(ZZ).PriceQuote))
                                                End If
                                                ctlImage(ZZ).Tag = "N9"
                                                RetAllButn.Enabled = True
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    If seatList.Items.Count > 0 Then
                                        For listIdx = 0 To seatList.Items.Count - 1
                                            SeatDetails = seatList.Items(listIdx).Split("|")
                                            If SeatDetails(1) = ZZ Then
                                                theIMG = SelectedImg
                                                ctlImage(ZZ).Tag = "Y0"
                                                RetAllButn.Enabled = True
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    ctlImage(ZZ).KnownAs = theDB.Tables(0).Rows(Z)("KnownAs")
                            End Select

                            ' The column part of Seats is taken mod 75 and the row mod 36, with 0
                            ' mapped to 75 or 36, so each band of 36 rows reuses the same screen
                            ' rows. Row 40, column 80 gives I3 = 4 and theCol = 5, so Left =
                            ' startingLeftOffset + 5 * iconWidth and Top = 4 * iconHeight.
                            If (I = 1) Or doPaint Then
                                theCol = Val(theDB.Tables(0).Rows(Z)("Seats").ToString.Substring(5)) Mod 75
                                If theCol = 0 Then
                                    theCol = 75
                                End If
                                I3 = Val(theDB.Tables(0).Rows(Z)("Seats").ToString.Substring(1, 3)) Mod 36
                                If I3 = 0 Then
                                    I3 = 36
                                End If
                                ctlImage(ZZ).KnownAs = theDB.Tables(0).Rows(Z)("KnownAs")
                                ctlImage(ZZ).Left = startingLeftOffset + theCol * iconWidth
                                ctlImage(ZZ).Top = 0 + I3 * iconHeight
                                PaintSeat(ZZ, theIMG)
                            End If
                            ' ctlImageCount follows ZZ, which is one past the last slot used, so
                            ' it is reduced by one after the loop.
                            ZZ = ZZ + 1
                            ctlImageCount = ZZ

                        Next ZZZ
                        ' After a group, Z moves to the next marker row and reads its row number
                        ' and seat count. It then steps back one, so the outer loop's Next lands Z
                        ' on that marker again before the inner loop advances past it.
                        Z = Z + 1
                        If Z >= theDB.Tables(0).Rows.Count Then
                            Exit For
                        End If
                        I3 = Val(theDB.Tables(0).Rows(Z)("Seats").ToString.Substring(1, 3))
                        I2 = Val(theDB.Tables(0).Rows(Z)("Seats").ToString.Substring(5))
                        Z = Z - 1
                    Next ' Z...
                End If
            End If
        Next
        ' ctlImageCount ends as the number of slots filled by the last chart that had seats, and
        ' the array is cut to that size.
        ctlImageCount = ctlImageCount - 1

        endPaint()
        'need to change size of this array since we paint with it!
        ReDim Preserve ctlImage(ctlImageCount)
        Me.Cursor = Cursors.Default

        ' This reads ctlImage(1), which exists only when at least one seat slot was filled.
        ' whichSeat is reset to match the magnifier.
        ImgMagnify.Left = ctlImage(1).Left - 1
        ImgMagnify.Top = ctlImage(1).Top - 1
        ImgMagnify.Tag = ctlImage(1).Tag
        whichSeat = 1
        SeatsSoldLabels()

    End Sub

    ''' <summary>
    ''' Remaining seats are the slot count minus SeatsSold, so -97 seats held for the package count
    ''' as taken too. With 500 slots and 120 sold, it shows 380 remaining.
    ''' </summary>
    Sub SeatsSoldLabels()
        SeatsLbl0.Text = "Seats Sold: " & SeatsSold
        SeatsLbl1.Text = "Seats Remaining: " & ctlImageCount - SeatsSold

    End Sub

    ''' <summary>
    ''' Changing the package rebuilds the performance lists, theCharts and the category names, then
    ''' reloads the seat map. ignoreThis stops the handler from doing any work while it resets
    ''' SelectedIndex itself.
    ''' </summary>
    Private Sub ShowNamesList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowNamesList.SelectedIndexChanged
        Dim perfArr(), CatDetail() As String

        Dim theShowArr(), thePerfArr(), perfdate, perfTime As String
        Dim Z As Integer
        Dim TDS As System.Data.DataSet

        Dim itl As Integer 'for Items.Insert Perfs...
        Dim theds As DataSet
        Dim tmp1 As Integer
        Dim zeroPresentation As Integer

        If ignoreThis Then
            Exit Sub
        End If
        ' Switching is refused while seats are selected or price-coded, or while an exchange still
        ' has targets to pick. The previous choice is put back with ignoreThis set, so the reset
        ' does no second pass.
        If seatList.Items.Count > 0 Or List1.Items.Count > 0 Then
            MsgBox("You may not cross packages in one sale..." & vbNewLine & vbNewLine _
                   & "(You must return currently Selected/Price-coded seats to move to another package)", MsgBoxStyle.Information, "Sorry")
            ignoreThis = True
            ShowNamesList.SelectedIndex = lastShowIndex
            ignoreThis = False
            Exit Sub
        Else
            If doingXCHG Then
                If numberOfTargets > 0 Then
                    MsgBox("You may only exchange seats within the SAME PACKAGE...", MsgBoxStyle.Information, "Sorry")
                    ignoreThis = True
                    ShowNamesList.SelectedIndex = lastShowIndex
                    ignoreThis = False
                    Exit Sub
                End If
            End If
        End If

        ' The "__Pick a Package__" entry at index 0 is a placeholder: choosing it does nothing,
        ' and choosing any real package removes it. Removing it shifts every index down by one, so
        ' the handler runs again for index tmp1 - 1, either directly if the list already moved
        ' there or by setting SelectedIndex.
        If ShowNamesList.SelectedIndex = 0 And ShowNamesList.Items(0) = "__Pick a Package__" Then
            Exit Sub
        End If
        If ShowNamesList.SelectedIndex > 0 And ShowNamesList.Items(0) = "__Pick a Package__" Then
            tmp1 = ShowNamesList.SelectedIndex
            ShowNamesList.Items.RemoveAt(0)
            If ShowNamesList.SelectedIndex = tmp1 - 1 Then
                ShowNamesList_SelectedIndexChanged(sender, e)
            Else
                ShowNamesList.SelectedIndex = tmp1 - 1
            End If
            Exit Sub
        End If

        ' lastShowIndex is updated only after all checks pass, so a refused switch returns to the
        ' last package that was actually loaded.
        lastShowIndex = ShowNamesList.SelectedIndex
        PerfList.Items.Clear()
        theShowArr = ShowNamesList.Text.Split("|"c)

        'theShowArr(1) should be the packageID...

        TDS = New DataSet()

        ' Val turns the package ID into a number, so the query gets a numeric literal. Each
        ' Packages row names a show table and one PerfID in it.
        TDS = theDBClass.getDatasetSubset(1, "Select * FROM [Packages] WHERE [PackageID]=" & Val(theShowArr(1)) & " ORDER BY [ShowName]", "")

        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the PACKAGEs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End If

        If Not (TDS Is Nothing) Then
            If TDS.Tables(0).Rows.Count <> 0 Then
                HList2.Items.Clear()

                theds = New DataSet()
                ' The package rows are copied into theds because TDS is reused for each
                ' performance query inside the loop.
                theds = TDS.Copy

                For Z = 0 To theds.Tables(0).Rows.Count - 1

                    TDS = New DataSet()
                    TDS = theDBClass.getDatasetSubset(1, "SELECT [Performances] FROM [" & theds.Tables(0).Rows(Z)("ShowName") & "] WHERE [PerfID]=" & theds.Tables(0).Rows(Z)("PerfID"), "")
                    If theDBClass.DBErrorString <> "" Then
                        MsgBox("There was an error retrieving the PERFORMANCES: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        Exit Sub
                    End If


                    If Not (TDS Is Nothing) Then
                        If TDS.Tables(0).Rows.Count <> 0 Then
                            ' The performance time is kept as "MM/dd/yy  HH:mm" text and parsed
                            ' back with CDate when ordering, so HList2 stays sorted by date. Each
                            ' entry ends with "|" and the PerfID after the padded show name.
                            perfdate = Format(TDS.Tables(0).Rows(0)("Performances"), "MM/dd/yy" & "  " & "HH:mm")
                            If HList2.Items.Count = 0 Then
                                HList2.Items.Add(perfdate & " ~ " & theds.Tables(0).Rows(Z)("ShowName") & Space(100) & "|" & theds.Tables(0).Rows(Z)("PerfID"))
                            Else
                                ' The item is inserted before the first item whose date is not
                                ' earlier than the new date. itl reaches Count only when no
                                ' item does, and then the item is appended.
                                For itl = 0 To HList2.Items.Count - 1
                                    If CDate(perfdate) <= CDate(HList2.Items(itl).ToString.Split("~"c)(0)) Then
                                        HList2.Items.Insert(itl, perfdate & " ~ " & theds.Tables(0).Rows(Z)("ShowName") & Space(100) & "|" & theds.Tables(0).Rows(Z)("PerfID"))
                                        Exit For
                                    End If
                                Next itl
                                If itl = HList2.Items.Count Then
                                    HList2.Items.Insert(itl, perfdate & " ~ " & theds.Tables(0).Rows(Z)("ShowName") & Space(100) & "|" & theds.Tables(0).Rows(Z)("PerfID"))
                                End If
                            End If
                            TDS.Clear()
                            TDS.Dispose()
                            TDS = Nothing
                        End If
                    End If

                Next

                theds.Clear()
                theds.Dispose()
                theds = Nothing

            End If
        End If

        ' zeroPresentation numbers the charts from 1 in HList2 order, so theCharts(1) is the
        ' earliest performance and LoadShowsSeats paints every seat from it. The show name and
        ' PerfID are taken back out of the HList2 text.
        zeroPresentation = 1
        For Z = 0 To HList2.Items.Count - 1
            thePerfArr = HList2.Items(Z).ToString.Split("~"c)
            perfTime = thePerfArr(1).Trim

            CatDetail = perfTime.Split("|"c)
            PerfList.Items.Add(CatDetail(0).Trim & " ~ " & Format(CDate(thePerfArr(0)), "ddd MMM dd, yyyy hh:mmtt"))

            theCharts(zeroPresentation) = "SC" & "_" & CatDetail(0).Trim & "_" & CatDetail(1)
            zeroPresentation = zeroPresentation + 1

        Next

        zeroPresentation = zeroPresentation - 1 'just because it ends up being one too high...
        ' theChartMAX becomes the number of performances, which is how far LoadShowsSeats loops;
        ' with no performances it is 0.
        theChartMAX = zeroPresentation
        TDS = New DataSet() 'since we killed it earlier...
        perfArr = ShowNamesList.Text.Split("|"c)
        TDS = theDBClass.getDatasetSubset(1, "SELECT * FROM [PrModelCategoryNames_" & perfArr(0).Trim.Replace("]", "]]") & "]", "")

        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the PrModelCatNames: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End If

        If Not (TDS Is Nothing) Then
            If TDS.Tables(0).Rows.Count <> 0 Then
                'get the Category Names...
                For Z = 1 To 9
                    ' Columns Category1Name to Category9Name of the first row fill CatNameText(1)
                    ' to CatNameText(9), and a null column is stored as an empty string.
                    CatNameText(Z) = IIf(IsDBNull(TDS.Tables(0).Rows(0)("Category" & Z & "Name")), "", TDS.Tables(0).Rows(0)("Category" & Z & "Name"))
                Next

                TDS.Clear()
                TDS.Dispose()
                TDS = Nothing

            End If
        End If

        'always load the show's seats...
        LoadShowsSeats()

    End Sub

    ''' <summary>
    ''' Passes any last and first name already typed into the new customer form before showing it
    ''' modally; nothing is read back from it here.
    ''' </summary>
    Private Sub AddNewCUstomerButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddNewCUstomerButn.Click

        Dim theform As New frmAddCustomer

        If LNameText.Text <> "" Then
            theform.InfoText0.Text = LNameText.Text
        End If
        If FNameText.Text <> "" Then
            theform.InfoText1.Text = FNameText.Text
        End If
        theform.ShowDialog()

    End Sub

    ''' <summary>
    ''' Checks that a sale or exchange is ready before calling doTheSale. An exchange with an empty
    ''' TheBigList does nothing and shows no message. numberOfTargets is used as a truth value, so
    ''' any nonzero count of remaining targets stops with a prompt, while zero resets
    ''' startedTargets.
    ''' </summary>
    Private Sub CompleteSaleButn()
        If doingXCHG Then
            If TheBigList.Items.Count = 0 Then
                Exit Sub
            End If
            If numberOfTargets Then
                MsgBox("Please continue to select " & numberOfTargets & " additional 'target' exchange seats...", MsgBoxStyle.Information, "Sorry")
                Exit Sub
            Else
                startedTargets = 0
            End If

        Else
            If List1.Items.Count = 0 Then
                MsgBox("Please assign a price code to these seats...", MsgBoxStyle.Information, "Sorry")
                Exit Sub
            End If
            ' glbCustomerID values 0 and -1 are both refused as the buyer, and focus goes to the
            ' last name box.
            If glbCustomerID = 0 Or glbCustomerID = -1 Then
                MsgBox("You must make this sale to a customer ...", MsgBoxStyle.Information, "Sorry")
                LNameText.Focus()
                Exit Sub
            End If

        End If

        doTheSale()

    End Sub

End Class
