' Code-behind for the package-selling form: it loads localized captions, theater sections and
' either the package list or the prepared on-the-fly chart list, and sets up the convert and
' exchange modes. It also handles exiting and refreshing. A small off-screen painting layer
' (startPaint, PaintSeat, endPaint) draws one seat image per seat onto mainPicture, and the
' quadrant buttons use it to redraw one quadrant. The form keeps the main menu items disabled from
' load until exit.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.ControlChars
Imports System.Data.SqlClient
Imports System.Threading
Imports Microsoft.Win32

Partial Public Class frmSellPKG
    Inherits System.Windows.Forms.Form

    Public Function TwipsFromPixelsX(thePixels As Integer) As Integer
        Dim formGraphics As Graphics
        Dim point As New PointF
        ' Returns pixels scaled to twips using the form's horizontal DPI, rounded to Integer on
        ' return; for example, 100 pixels at 96 DPI gives 100 * 1440 / 96 = 1500 twips.
        formGraphics = CreateGraphics()
        '               pixels * 1440 / screen resolution DPI = twips 
        point.X = thePixels * 1440.0F / formGraphics.DpiX
        TwipsFromPixelsX = point.X
        formGraphics.Dispose()
    End Function

    Public Function TwipsFromPixelsY(thePixels As Integer) As Integer
        Dim formGraphics As Graphics
        Dim point As New PointF
        ' Same scaling as TwipsFromPixelsX but uses the vertical DPI.
        formGraphics = CreateGraphics()
        '               pixels * 1440 / screen resolution DPI = twips 
        point.Y = thePixels * 1440.0F / formGraphics.DpiY
        TwipsFromPixelsY = point.Y
        formGraphics.Dispose()
    End Function

    Private Sub doOTFLoad()
        Dim firstITEM As String = ""
        PerfList.Items.Clear()

        ' Splits each entry of OTFList(1..OTFListMAX) at its first "|": the text before it becomes
        ' a PerfList item, and the remainder replaces the entry and is copied to theCharts at the
        ' same index. Each entry must contain a "|".
        For xxx = 1 To OTFListMAX
            Dim nextCRLF As Integer = OTFList(xxx).IndexOf("|")
            PerfList.Items.Add(OTFList(xxx).Substring(0, nextCRLF))
            If xxx = 1 Then
                firstITEM = OTFList(xxx).Substring(0, nextCRLF)
            End If
            OTFList(xxx) = OTFList(xxx).Substring(nextCRLF + 1)

            theCharts(xxx) = OTFList(xxx)
        Next
        theChartMAX = OTFListMAX

        ' Now, load the Category Names for the ModelNo
        Dim nextPD As Integer
        nextPD = firstITEM.IndexOf("~")
        ' Keeps the text up to one character before "~", trimmed; for example "ABC ~x" has "~" at
        ' 4, so Substring(0, 3) gives "ABC". This needs at least one entry, and the first item
        ' needs a "~" with a character before it.
        firstITEM = firstITEM.Substring(0, nextPD - 1).Trim

        Dim theData4 As DataSet = New DataSet
        ' The first item's model name selects the table suffix, and any "]" is doubled so the name
        ' stays inside the bracketed identifier.
        theData4 = theDBClass.getDatasetSubset(1, "SELECT * FROM [PrModelCategoryNames_" + firstITEM.Replace("]", "]]") + "]", "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the PrModelCategoryNames: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            ' A database error returns here, before seats are loaded.
            Exit Sub
        ElseIf Not theData4 Is Nothing Then
            If theData4.Tables(0).Rows.Count <> 0 Then
                'a record was found
                For qCtr = 1 To 9
                    CatNameText(qCtr) = IIf(IsDBNull(theData4.Tables(0).Rows(0)("Category" + CStr(qCtr) + "Name")), "", theData4.Tables(0).Rows(0)("Category" + CStr(qCtr) + "Name"))
                Next
                theData4.Clear()
                theData4.Dispose()
                theData4 = Nothing
            End If
        End If

        Call LoadShowsSeats()
    End Sub

    Private Sub frmSellPKG_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The UI culture is set before any resource string is read, so the captions below come
        ' from UseLanguage's resources.
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(UseLanguage)
        ExitButn.Text = My.Resources.myControls.EXIT1
        RefreshButn.Text = My.Resources.myControls.Refresh
        CnvertReturnSeatsButn.Text = My.Resources.myControls.Make_Available
        NowClearButn.Text = My.Resources.myControls.Clear
        FindAllSeatsButn.Text = My.Resources.myControls.Find_HisHer_Seats
        ExchangeButn.Text = My.Resources.myControls.Exchange
        AddNewCUstomerButn.Text = My.Resources.myControls.ADD
        SearchButn.Text = My.Resources.myControls.Search
        RetAllButn.Text = My.Resources.myControls.Return_Seats
        SalesSoFarButn.Text = My.Resources.myControls.Show_Sales_So_Far
        paymentButn0.Text = My.Resources.myControls.Cash : paymentButn1.Text = My.Resources.myControls.Check : paymentButn2.Text = My.Resources.myControls.Credit_or_Combined
        Label16.Text = My.Resources.myLabels.last : Label17.Text = My.Resources.myLabels.first
        ' Publishes this instance through the shared Form reference, which ExitButn_Click clears.
        Form = Me
        AxViewPro1.Visible = False
        comingFrom = "SELLPKG"
        '             LOAD UP LEGENDS
        lPrLegendImg(1) = PRLegendIMG1
        lPrLegendImg(2) = PRLegendIMG2
        lPrLegendImg(3) = PRLegendIMG3
        lPrLegendImg(4) = PRLegendIMG4
        lPrLegendImg(5) = PRLegendIMG5
        lPrLegendImg(6) = PRLegendIMG6
        lPrLegendImg(7) = PRLegendIMG7
        lPrLegendImg(8) = PRLegendIMG8
        lPrLegendImg(9) = PRLegendIMG9
        '           LOAD UP SOLD (tiny X) IMAGES PER qUAD
        lSoldIMG(1) = SoldIMG1
        lSoldIMG(2) = SoldIMG2
        lSoldIMG(3) = SoldIMG3
        lSoldIMG(4) = SoldIMG4
        lSoldIMG(5) = SoldIMG5
        lSoldIMG(6) = SoldIMG6
        lSoldIMG(7) = SoldIMG7
        lSoldIMG(8) = SoldIMG8
        lSoldIMG(9) = SoldIMG9
        thisQuad = 0
        '                    !@#$%^&*()    
        shiftKeys(1) = 33 : shiftKeys(2) = 64 : shiftKeys(3) = 35 : shiftKeys(4) = Asc(theDBClass.GetCurrencySymbol) : shiftKeys(5) = 37
        shiftKeys(6) = 94 : shiftKeys(7) = 38 : shiftKeys(8) = 42 : shiftKeys(9) = 40
        ImgMagnify.Parent = mainPicture
        ctlImageCount = 0
        seatsSelected = 0 ' set the total amount of seats selected to zero
        SeatsLbl2.Text = "Seats Selected #0"
        Dim theData3 As DataSet = New DataSet
        theData3 = theDBClass.getDatasetSubset(1, "SELECT * FROM [TheaterSections]", "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the THEATER_SECTIONs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        ElseIf Not theData3 Is Nothing Then
            If theData3.Tables(0).Rows.Count <> 0 Then
                'a record was found
                Dim xxx As Integer
                For xxx = 0 To theData3.Tables(0).Rows.Count - 1
                    ' Each item is stored as "SectionDesc|SectionID".
                    HiddenSectionNamesList.Items.Add(theData3.Tables(0).Rows(xxx)("SectionDesc") & "|" & theData3.Tables(0).Rows(xxx)("SectionID"))
                Next
                theData3.Clear()
                theData3.Dispose()
                theData3 = Nothing
            End If
        End If
        numberOfTargets = 0
        ' Normal mode fills the package picker, and on-the-fly mode loads the prepared chart list
        ' and hides the picker.
        If Not isOTFPKG Then
            Call LoadPkgList()
            ShowNamesList.Enabled = True
        Else
            Call doOTFLoad()
            rebuildOTFButn.Visible = True
            ShowNamesList.Visible = False
        End If

        CnvertReturnSeatsButn.Visible = False : CnvrtShape.Visible = False
        If doingConvert Then
            Label1.Text = "CNVRT PKG"
            CnvertReturnSeatsButn.Visible = True : CnvrtShape.Visible = True
        End If
        glbCustomerID = 0
        ExchangeButn.Visible = False : FSBkgrn.Visible = False
        ' Exchange mode shows the exchange list, disables adding customers, and reuses the convert
        ' button as "Cancel Exchange".
        If doingXCHG Then
            startedTargets = 0
            XCHGSeatsList.Visible = True : AddNewCUstomerButn.Enabled = False
            ExchangeButn.Visible = True : ExchangeButn.Enabled = False : FSBkgrn.Visible = True
            CnvertReturnSeatsButn.Text = "Cancel Exchange" : CnvertReturnSeatsButn.Visible = True : CnvrtShape.Visible = True
            Label1.Text = "XCHG PKG" : AmtDueFrame.Visible = False
        End If
        Me.Refresh()
        ' These menu items stay disabled while the form is open. Every exit path in ExitButn_Click
        ' except the unfinished exchange re-enables them.
        frmMain.Form.MenuItem14.Enabled = False : frmMain.Form.MenuItem17.Enabled = False : frmMain.Form.MenuItem22.Enabled = False : frmMain.Form.MenuItem31.Enabled = False
        If TSSFREE = True Then frmMain.Form.MenuItem23.Enabled = True
    End Sub

    Sub LoadPkgList()
        Dim theData As DataSet = New DataSet

        ShowNamesList.Items.Clear()

        ShowNamesList.Visible = True
        ' Index 0 is a placeholder, and RefreshButn_Click ignores it by text.
        ShowNamesList.Items.Add("__Pick a Package__")
        theData = theDBClass.getDatasetSubset(1, "SELECT * FROM [PackageNames]", "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the PACKAGENames: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        ElseIf Not theData Is Nothing Then
            If theData.Tables(0).Rows.Count <> 0 Then
                'a record was found
                Dim xxx As Integer
                For xxx = 0 To theData.Tables(0).Rows.Count - 1
                    ' Items are "PackageName", 100 spaces, "|", then "PackageID".
                    ShowNamesList.Items.Add(theData.Tables(0).Rows(xxx)("PackageName") & Space(100) & "|" & theData.Tables(0).Rows(xxx)("PackageID"))
                Next
                theData.Clear()
                theData.Dispose()
                theData = Nothing
            End If
        End If

        ' A count of 1 means only the placeholder was added, so no package exists and Refresh is
        ' disabled. A database error exits earlier and leaves Refresh enabled.
        If ShowNamesList.Items.Count = 1 Then
            MsgBox("There are no Packages defined yet!", MsgBoxStyle.Information, "Sorry")
            RefreshButn.Enabled = False
            Exit Sub
        End If

        ShowNamesList.SelectedIndex = 0
    End Sub
    Private Sub ExitButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButn.Click
        ' Convert mode and an exchange with no seats in TheBigList close without returning seats.
        If doingConvert Then
            doGiftCard = False
            Form.Dispose()
            Me.Dispose()
            Form = Nothing
            frmMain.Form.MenuItem14.Enabled = True : frmMain.Form.MenuItem17.Enabled = True : frmMain.Form.MenuItem22.Enabled = True : frmMain.Form.MenuItem31.Enabled = True
            If TSSFREE = True Then frmMain.Form.MenuItem23.Enabled = True

        ElseIf doingXCHG And TheBigList.Items.Count = 0 Then
            doGiftCard = 0
            Form.Dispose()
            Me.Dispose()
            Form = Nothing
            frmMain.Form.MenuItem14.Enabled = True : frmMain.Form.MenuItem17.Enabled = True : frmMain.Form.MenuItem22.Enabled = True : frmMain.Form.MenuItem31.Enabled = True
            If TSSFREE = True Then frmMain.Form.MenuItem23.Enabled = True
        Else
            ' An exchange with seats in TheBigList blocks closing until it is cancelled.
            If doingXCHG Then
                MsgBox("Your EXCHANGE has not been completed, please use the 'CANCEL' button, then exit")
            Else
                ' Outside cancel mode, the held seats are returned before closing (doingConvert is
                ' always False in this branch).
                If Not doingCancel And Not doingConvert Then RetAllButn_Click(sender, e)
                frmMain.Form.MenuItem14.Enabled = True : frmMain.Form.MenuItem17.Enabled = True : frmMain.Form.MenuItem22.Enabled = True : frmMain.Form.MenuItem31.Enabled = True
                If TSSFREE = True Then frmMain.Form.MenuItem23.Enabled = True
                Me.Dispose()
                Form = Nothing
            End If
        End If
    End Sub

    Private Sub RefreshButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshButn.Click
        If ShowNamesList.Text = "__Pick a Package__" Then Exit Sub

        LoadShowsSeats()

        ' In a single-line If, both Clear calls run only when doingCancel is set.
        If doingCancel Then seatList.Items.Clear() : List1.Items.Clear()
    End Sub

    Public Sub startPaint()
        If lGraphics IsNot Nothing Then lGraphics.Dispose()
        Try
            ' The Try absorbs the failure when no bitmap exists yet, on the first call.
            lBitmap.Dispose()
            lBitmap = Nothing
        Catch ex As Exception

        End Try
        ' A fresh bitmap the size of mainPicture replaces the whole image, so anything not
        ' repainted is gone.
        lBitmap = New Bitmap(mainPicture.Width, mainPicture.Height)
        lGraphics = Graphics.FromImage(lBitmap)
    End Sub
    Public Sub AddToImage()
        If lGraphics IsNot Nothing Then lGraphics.Dispose()
        ' Draws straight onto the image already shown instead of a new bitmap.
        lGraphics = Graphics.FromImage(mainPicture.Image)
    End Sub
    Public Sub PaintSeat(ByVal theIndex As Integer, ByVal srcImage As PictureBox)
        Dim theRex As New RectangleF
        Dim srcRex As New RectangleF
        With theRex
            ' Copies the top-left 10x12 pixels of the source image to the seat control's position.
            ' lGraphics must first be set by startPaint or AddToImage.
            .X = ctlImage(theIndex).Left
            .Y = ctlImage(theIndex).Top
            .Width = 10
            .Height = 12
        End With
        With srcRex
            .X = 0
            .Y = 0
            .Width = 10
            .Height = 12
        End With
        lGraphics.DrawImage(srcImage.Image, theRex, srcRex, GraphicsUnit.Pixel)
    End Sub
    Public Sub endPaint()
        ' Shows the bitmap built since startPaint.
        mainPicture.Image = lBitmap
    End Sub
    ''' <summary>
    ''' Handles all four buttons. Each button's Tag holds its quadrant as 0 to 3, shown 1-based in
    ''' QLbl; that quadrant's seats are drawn with the images frmSell's QuadButn1_Click picks.
    ''' </summary>
    Private Sub QuadButn1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles QuadButn4.Click, QuadButn3.Click, QuadButn2.Click, QuadButn1.Click
        Dim i As Integer
        Dim imgCtl As PictureBox
        ' Val of an empty or non-numeric Tag gives 0, the first quadrant.
        thisQuad = Val(CType(sender, Button).Tag)
        QLbl.Text = thisQuad + 1
        Cursor = Cursors.WaitCursor
        startPaint()
        For i = 1 To ctlImageCount
            If InThisQuad(thisQuad, i) Then
                ' The first match decides each seat's image: selected ("Y" tag), sold ("N9", by a
                ' letter code or a 1-9 digit), ADA marker, OBS marker, assigned to a customer,
                ' then the legend image for its PrModel.
                If ctlImage(i).Tag.StartsWith("Y") Then
                    imgCtl = SelectedImg
                ElseIf ctlImage(i).Tag = "N9" Then
                    Select Case ctlImage(i).PriceQuote
                        Case "G"
                            imgCtl = GImg
                        Case "C"
                            imgCtl = CompIMG
                        Case "R"
                            imgCtl = RImg
                        Case "H"
                            imgCtl = HouseImg
                        Case Else
                            ' A numeric quote such as "3" picks lSoldIMG(3).
                            imgCtl = lSoldIMG(Val(ctlImage(i).PriceQuote))
                    End Select
                ElseIf ctlImage(i).KnownAs.IndexOf("$ADA$") <> -1 Then
                    imgCtl = ADAImg
                ElseIf ctlImage(i).KnownAs.IndexOf("$OBS$") <> -1 Then
                    imgCtl = AOImg
                ElseIf ctlImage(i).CustomerID <> 0 Then
                    imgCtl = UAImg
                Else
                    imgCtl = lPrLegendImg(ctlImage(i).PrModel)
                End If
                ' Only seats in the chosen quadrant are drawn. startPaint cleared the rest.
                PaintSeat(i, imgCtl)
            End If
        Next
        endPaint()
        Cursor = Cursors.Default
        PRList.Focus()
    End Sub

End Class
