Option Strict Off
Option Explicit On

Imports System.Globalization
Imports System.Threading

Partial Class frmSell
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' There are 1440 twips in an inch, so twips = pixels * 1440 / DPI. At 96 DPI, 100 pixels
    ''' give 1500 twips; at 120 DPI they give 1200.
    ''' </summary>
    Public Function TwipsFromPixelsX(ByVal thePixels As Integer) As Integer
        Dim g As Graphics
        Dim Twips As New PointF

        ' Create the reference Graphics object.
        g = Me.CreateGraphics

        Twips.X = thePixels * 1440.0F / g.DpiX

        ' CInt rounds to the nearest integer, with halves going to the even number.
        TwipsFromPixelsX = CInt(Twips.X)

        g.Dispose()
    End Function

    ''' <summary>
    ''' Same as TwipsFromPixelsX but uses the vertical DPI, which can differ from the horizontal
    ''' one.
    ''' </summary>
    Public Function TwipsFromPixelsY(ByVal thePixels As Integer) As Integer
        Dim g As Graphics
        Dim Twips As New PointF

        ' Create the reference Graphics object.
        g = Me.CreateGraphics

        Twips.Y = thePixels * 1440.0F / g.DpiY

        TwipsFromPixelsY = CInt(Twips.Y)

        g.Dispose()
    End Function

    ''' <summary>
    ''' Exit is allowed in convert mode, in exchange mode with an empty TheBigList, or outside
    ''' exchange when both SeatList and TheBigList are empty. Otherwise a message is shown and
    ''' the form stays open.
    ''' </summary>
    Private Sub ExitButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButn.Click
        'ERROR CHECKING:

        'Udtd for .NET - 7-6-06

        If doingConvert Then
            'all GOOD, return seats before FINAL leaving:
            doGiftCard = False

            ' form was set to Me in frmSell_Load. Clearing it leaves the shared reference
            ' empty once the screen is disposed.
            form.Dispose()
            Me.Dispose()
            form = Nothing

            frmMain.Form.MenuItem14.Enabled = True                  'SELL REPR
            frmMain.Form.MenuItem17.Enabled = True                  'RESV RTRN
            frmMain.Form.MenuItem22.Enabled = True                  'XCHG TICKs
            frmMain.Form.MenuItem31.Enabled = True

            If TSSFREE = -1 Then
                frmMain.Form.MenuItem23.Enabled = True              'SHOWS
            End If
            ' Undoes the "SELL" marker set in frmSell_Load.
            comingFrom = ""

        ElseIf doingXCHG And TheBigList.Items.Count = 0 Then
            'all GOOD, return seats before FINAL leaving:
            doGiftCard = False

            form.Dispose()
            Me.Dispose()
            form = Nothing

            frmMain.Form.MenuItem14.Enabled = True                  'SELL REPR
            frmMain.Form.MenuItem17.Enabled = True                  'RESV RTRN
            frmMain.Form.MenuItem22.Enabled = True                  'XCHG TICKs
            frmMain.Form.MenuItem31.Enabled = True

            If TSSFREE = -1 Then
                frmMain.Form.MenuItem23.Enabled = True              'SHOWS
            End If
            comingFrom = ""
        ElseIf doingXCHG Then

            MsgBox("Your EXCHANGE has not been completed, please use the 'CANCEL' button, then exit")

            Exit Sub

        ElseIf SeatList.Items.Count = 0 And TheBigList.Items.Count = 0 Then
            If doingCancel Or doingRePrint Then
                'AL DO NOTHING, but get outta here...
            Else
                'all GOOD, return seats before FINAL leaving:
                RetAllButn_Click(sender, e)
                RetAllButn_Click(sender, e)
            End If

            doGiftCard = False

            form.Dispose()
            Me.Dispose()
            form = Nothing

            frmMain.Form.MenuItem14.Enabled = True                  'SELL REPR
            frmMain.Form.MenuItem17.Enabled = True                  'RESV RTRN
            frmMain.Form.MenuItem22.Enabled = True                  'XCHG TICKs
            frmMain.Form.MenuItem31.Enabled = True

            If TSSFREE = -1 Then
                frmMain.Form.MenuItem23.Enabled = True              'SHOWS
            End If
            comingFrom = ""
        Else
            ' The form stays open, and no seats are returned here.
            MsgBox("There are seats currently being 'held', please use the 'RETURN SEATS' button, then exit")
        End If

    End Sub

    Private Sub frmSell_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim rsTemp As New DataSet

        ' Set before any resource lookup so the texts below come from the resources for
        ' useLanguage.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(useLanguage)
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
        paymentButn0.Text = My.Resources.myControls.Cash
        paymentButn1.Text = My.Resources.myControls.Check
        paymentButn2.Text = My.Resources.myControls.Credit_or_Combined

        UnSelectAllButn.Text = My.Resources.myControls.Unselect_All
        PrintSelectedButn.Text = My.Resources.myControls.Print_Selected_Seats
        PrintAllButn.Text = My.Resources.myControls.Print_ALL_Seats
        PrintUnsoldButn.Text = My.Resources.myControls.Print_UNSOLD_Seats

        ' frmOtherPrinting Pane (formerly frmPrintOptions)...
        Button1.Text = My.Resources.myControls.Print_Internet_Sales
        Button4.Text = My.Resources.myControls.Print_Sales
        Button2.Text = My.Resources.myControls.Reprint_All_Sold_in_Timeframe
        Button3.Text = My.Resources.myControls.Print_Fast_Sales

        Label16.Text = My.Resources.myLabels.last
        Label17.Text = My.Resources.myLabels.first

        ONLYUnprintedChk.Text = My.Resources.myLabels.ONLY_Tickets_unprinted
        IncludeInternetChk.Text = My.Resources.myLabels.Excluding_Internet_Sales
        regSalesChkBox.Text = My.Resources.myLabels.ONLY_Tickets_unprinted
        CheckBox1.Text = My.Resources.myLabels.ONLY_Tickets_unprinted

        TickOrEnv0.Text = My.Resources.myLabels.Tickets
        TickOrEnv1.Text = My.Resources.myLabels.Receipts
        TickOrEnv2.Text = My.Resources.myLabels.Both

        TFOption0.Text = My.Resources.myLabels.Yesterday
        TFOption1.Text = My.Resources.myLabels.From
        Label13.Text = My.Resources.myLabels.To1

        OrderOpt1.Text = My.Resources.myLabels.Last_Name_Order
        OrderOpt0.Text = My.Resources.myLabels.Transaction_Order

        form = Me 'Initialization

        comingFrom = "SELL" 'for the pssblea Reprints...

        'Control Initializations...
        AxViewPro1.Visible = False

        thisQuad = 0
        CnvertReturnSeatsButn.Visible = False

        CnvrtShape.Visible = False

        ExchangeButn.Visible = False
        FSBkgrn.Visible = False
        ImgMagnify.Parent = mainPicture

        ' Slots 1 to 9 hold the characters on the shifted digit keys 1 to 9. Slot 4 instead
        ' takes the first character of the currency symbol from theDBClass.
        shiftKeys(1) = Asc("!")
        shiftKeys(2) = Asc("@")
        shiftKeys(3) = Asc("#")
        shiftKeys(4) = Asc(theDBClass.GetCurrencySymbol)
        shiftKeys(5) = Asc("%")
        shiftKeys(6) = Asc("^")
        shiftKeys(7) = Asc("&")
        shiftKeys(8) = Asc("*")
        shiftKeys(9) = Asc("(")

        ' These arrays are filled from index 1; index 0 is not set here.
        lPrLegendImg(1) = PRLegendIMG1
        lPrLegendImg(2) = PRLegendIMG2
        lPrLegendImg(3) = PRLegendIMG3
        lPrLegendImg(4) = PRLegendIMG4
        lPrLegendImg(5) = PRLegendIMG5
        lPrLegendImg(6) = PRLegendIMG6
        lPrLegendImg(7) = PRLegendIMG7
        lPrLegendImg(8) = PRLegendIMG8
        lPrLegendImg(9) = PRLegendIMG9

        lSoldIMG(1) = SoldIMG1
        lSoldIMG(2) = SoldIMG2
        lSoldIMG(3) = SoldIMG3
        lSoldIMG(4) = SoldIMG4
        lSoldIMG(5) = SoldIMG5
        lSoldIMG(6) = SoldIMG6
        lSoldIMG(7) = SoldIMG7
        lSoldIMG(8) = SoldIMG8
        lSoldIMG(9) = SoldIMG9

        currentPrModel = 0          'Start out with no selected Price Model in the PricingList

        TheAmountDue = 0

        RetAllButn.Enabled = False
        glbCustomerID = 0
        lastQuad = 0
        ctlImageCount = 0
        seatsSelected = 0
        SeatsLbl2.Text = "Seats Selected #0"

        rsTemp = theDBClass.getDatasetSubset(1, "SELECT * FROM [TheaterSections]", "")

        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the THEATER_SECTIONs: " & theDBClass.DBErrorString, _
                                                                            MsgBoxStyle.Information, _
                                                                            "Sorry")
            ' Leaving here skips LoadShowList and the menu disabling below, so the main menu
            ' items stay enabled.
            Exit Sub
        Else

            If Not rsTemp Is Nothing Then
                If rsTemp.Tables(0).Rows.Count <> 0 Then
                    For i = 0 To rsTemp.Tables(0).Rows.Count - 1
                        ' Each entry is "description|id" so the ID can be split off at "|".
                        Me.HiddenSectionNamesList.Items.Add(rsTemp.Tables(0).Rows(i).Item("SectionDesc") & _
                                                                                            "|" & rsTemp.Tables(0).Rows(i).Item("SectionID"))
                    Next
                    rsTemp.Clear()
                    rsTemp.Dispose()
                    rsTemp = Nothing
                End If
            End If

        End If

        ' Must be zero before LoadShowList. That routine selects item 0, which fires
        ' ShowNamesList_SelectedIndexChanged, and in exchange mode that handler refuses any
        ' change while numberOfTargets is above zero.
        numberOfTargets = 0 'initialize

        LoadShowList()

        ' The mode checks below are independent. If more than one flag is set, the last
        ' matching block sets Label1.
        Label1.Text = "SELL TICKETS"

        XCHGSeatsList.Visible = False

        'Figure out if we are actually just selling them something...
        'if so: sets commandbutton back to 'REFRESH':
        If doingConvert Then

            Me.Label1.Text = "CNVRT A SEAT"

            CnvertReturnSeatsButn.Visible = True

            CnvrtShape.Visible = True           'Resets the Background Box being VISIBLE || NOT VISIBLE

            PrtScrnButn.Visible = False         'we don't want people printing this view... at least not yet

        End If

        If doingCancel Then
            AddNewCUstomerButn.Enabled = False     'don't really want to sell anything else right now
            Label1.Text = "CANCEL A SALE"
            PrtScrnButn.Visible = False
        End If

        If doingXCHG Then

            XchgLbl.Visible = True

            startedTargets = False 'setting this flags IS they have moved from selecting Targets to selecting NEW supName

            XCHGSeatsList.Visible = True

            AddNewCUstomerButn.Enabled = False     'don't really want to sell anything else right now

            Label1.Text = "XCHG TICKETS"
            PrtScrnButn.Visible = False
            ExchangeButn.Text = "Exchange"
            CnvertReturnSeatsButn.Text = "Cancel Exchange"
            CnvrtShape.Visible = True
            ExchangeButn.Visible = True
            FSBkgrn.Visible = True
            AmtDueFrame.Visible = False
            CnvertReturnSeatsButn.Visible = True
            ExchangeButn.Enabled = False
        End If

        If doingRePrint Then
            RefreshButn.Visible = False
            SSFrame1.Visible = False
            Label1.Text = "PRINT TICKETS"
            PrtScrnButn.Visible = False
        End If

        'ALL error checks successful, disable the Menuitems:
        frmMain.Form.MenuItem14.Enabled = False             'SELL REPR
        frmMain.Form.MenuItem17.Enabled = False             'RESV RTRN
        frmMain.Form.MenuItem22.Enabled = False             'XCHG TICKs
        frmMain.Form.MenuItem31.Enabled = False

        ' MenuItem23 is enabled, not disabled, when TSSFREE is -1.
        If TSSFREE = -1 Then
            frmMain.Form.MenuItem23.Enabled = True          'SHOWS
        End If
        Me.Show()

    End Sub

    Private Sub frmSell_Closing(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Me.Closing

    End Sub

    ''' <summary>
    ''' The query runs only when TSSFREE is nonzero and the Media Source menu option is checked.
    ''' </summary>
    Private Sub doSale()

        If TSSFREE <> 0 Then

            ' Set before the query, so the value stays -1 when no query is made.
            MediaIndex = -1 'initialize

            'this form needs to be loaded BEFORE the REPORT do prints!
            If frmMain.Form.MenuItem8.Checked Then  'Options>>Media Source Query needed:
                waitForMe = True
                Dim secondChanceForm As New frmMediaSource()
                secondChanceForm.Show()

                'pause and wait for the response from the user before continuing...
                While waitForMe
                    ' The media source form is modeless, so this loop waits by polling
                    ' waitForMe every 250 ms while DoEvents keeps the screen painting and
                    ' responding. It ends only when waitForMe is set False elsewhere. Other
                    ' events on this form can run during the wait.
                    Threading.Thread.Sleep(250)
                    System.Windows.Forms.Application.DoEvents()
                End While

            End If

        End If

    End Sub

    Private Sub AddNewCUstomerButn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AddNewCUstomerButn.Click
        Dim addCustForm As New frmAddCustomer

        ' Only non-empty names are copied; blank boxes leave those fields as the customer form
        ' sets them.
        If LNameText.Text <> "" Then
            addCustForm.InfoText0.Text = LNameText.Text
        End If

        If FNameText.Text <> "" Then
            addCustForm.InfoText1.Text = FNameText.Text
        End If

        ' Modal, so this handler does not return until the customer form closes.
        addCustForm.ShowDialog()
    End Sub

    'Following procedure is called 1/time for each LOAD of this form:
    Sub LoadShowList()
        Dim j As Integer
        Dim i As Integer
        Dim h As Integer
        Dim theShows As String
        Dim idx As Integer
        Dim foundOne As DateTime

        Dim rsTemp As DataSet
        Dim theNow As DateTime
        Dim tempNow As DateTime

        ' Each array holds indexes 0 to 250, so at most 251 shows can qualify. One more raises
        ' an index-out-of-range error.
        Dim theShowIDs(250) As String
        Dim sID(250) As Integer 'substripped

        Dim datesArray(250) As Date

        idx = 0

        Me.ShowNamesList.Items.Clear() 'Resetting our listbox
        ShowNamesList.Visible = True

        ShowNamesList.Items.Add("__Pick a Show__")

        Me.PerfList.Items.Clear() 'RSETting THE PERFORMANCE LIST
        'Here we need to populate our listbox and figure out the selections from there
        rsTemp = New DataSet
        rsTemp = theDBClass.getDatasetSubset(1, "SELECT * FROM [theShows]", "")

        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the SHOWs: " & theDBClass.DBErrorString, _
                                                                            MsgBoxStyle.Information, _
                                                                            "Sorry")
            Exit Sub
        End If


        'NOTE: It is okay if from here on out, problems occur (in the code) -
        'The shows will just not be displayed in the list

        'Create correct ShowNames list for the day in question (this could change and the list refill depending on the user):
        Dim rsShowList As New DataSet
        Dim foundHisHer As Integer

        If Not rsTemp Is Nothing Then
            If rsTemp.Tables(0).Rows.Count <> 0 Then
                rsShowList = rsTemp.Copy
                For i = 0 To rsShowList.Tables(0).Rows.Count - 1
                    ' Shows not yet on sale are left out unless Show All is checked.
                    If Now >= rsShowList.Tables(0).Rows(i).Item("GoesOnSale") Or ShowAllChk.Checked Then

                        theShows = CType(rsShowList.Tables(0).Rows(i).Item("theShows"), String)
                        ' The stored value carries two trailing characters that are cut off to
                        ' give the performance table name. A value shorter than two characters
                        ' throws.
                        theShows = theShows.Substring(0, theShows.Length - 2)
                        rsTemp = New DataSet
                        ' The table name is joined into the SQL inside brackets.
                        rsTemp = theDBClass.getDatasetSubset(1, "SELECT [Performances] FROM [" & theShows & "] " & _
                                                             "ORDER BY [Performances]", "")
                        If theDBClass.DBErrorString <> "" Then
                            MsgBox("There was an error retrieving the PERFORMANCEs: " & theDBClass.DBErrorString, _
                                                                            MsgBoxStyle.Information, _
                                                                            "Sorry")
                            Exit Sub
                        End If

                        If Not rsTemp Is Nothing Then
                            If rsTemp.Tables(0).Rows.Count <> 0 Then
                                'the performances are ordered by time, so the first one that qualifies
                                'is the earliest upcoming performance for this show:
                                For j = 0 To rsTemp.Tables(0).Rows.Count - 1
                                    tempNow = rsTemp.Tables(0).Rows(j).Item("Performances")
                                    If Not ShowAllChk.Checked Then
                                        ' The cut-off is the start time plus four hours, so a
                                        ' performance stays listed until four hours after it
                                        ' begins. When the hour passes midnight the date moves
                                        ' forward a day: a 21:30 start gives 01:30 the next
                                        ' day. DateSerial rolls Day + 1 into the next month or
                                        ' year. Seconds are dropped.
                                        If Hour(rsTemp.Tables(0).Rows(j).Item("Performances")) + 4 >= 24 Then
                                            theNow = CType(DateValue(DateSerial(Year(tempNow), Month(tempNow), Microsoft.VisualBasic.Day(tempNow) + 1)) + _
                                                " " & TimeValue((Hour(tempNow) + 4) Mod 24 & ":" & _
                                                Minute(tempNow) & ":00"), Date)
                                        Else
                                            theNow = CType(DateValue(DateSerial(Year(tempNow), Month(tempNow), Microsoft.VisualBasic.Day(tempNow))) + _
                                                        " " & TimeValue(Hour(tempNow) + 4 & ":" & _
                                                        Minute(tempNow) & ":00"), Date)
                                        End If
                                        If theNow > Now Then
                                            datesArray(idx) = tempNow
                                            theShowIDs(idx) = theShows
                                            sID(idx) = rsShowList.Tables(0).Rows(i).Item("ShowID")
                                            idx = idx + 1
                                            ' Only the first qualifying performance per show is
                                            ' kept, so each show appears once and is ranked by
                                            ' its earliest upcoming date.
                                            Exit For    'get the next show, if any - only IF this show qualifies
                                        End If
                                    Else 'show ALL the performances
                                        ' With Show All, the first row is taken even if it has
                                        ' passed, which is the show's earliest performance
                                        ' overall.
                                        datesArray(idx) = tempNow
                                        theShowIDs(idx) = theShows
                                        sID(idx) = rsShowList.Tables(0).Rows(i).Item("ShowID")
                                        idx = idx + 1
                                        Exit For 'get next show, if any
                                    End If
                                Next
                                rsTemp.Clear()
                                rsTemp.Dispose()
                                rsTemp = Nothing
                            End If
                        End If


                    End If
                Next
                rsShowList.Clear()
                rsShowList.Dispose()
                rsShowList = Nothing
            End If
        End If

        ' idx now points at the last filled slot. It is -1 when no show qualified, and the
        ' sort loop below does not run.
        idx = idx - 1

        'This loop grabs the next show with the earliest starting time and adds it to the ShowNamesList:
        foundOne = datesArray(0) 'assume the minimum is the first one in the list

        ' Selection sort: each pass finds the earliest remaining date and adds that show, so
        ' the list ends up in ascending order of next performance. The date "10/06/1954" marks
        ' slots already added, and any date equal to it is treated as added.
        For h = 0 To idx
            foundHisHer = 0
            For j = 0 To idx

                If datesArray(j) <> "10/06/1954" Then
                    'assume the idx-item with the earliest date is the one in the list
                    If foundOne = "10/06/1954" Then
                        foundOne = datesArray(j)
                        foundHisHer = j
                    End If

                    If datesArray(j) < foundOne Then
                        foundHisHer = j
                        foundOne = datesArray(j)
                    End If
                End If
            Next

            ' Space(100) pushes the "|id" part out of the visible width. Readers split on "|"
            ' and trim the first part to get the show name.
            ShowNamesList.Items.Add(theShowIDs(foundHisHer) & _
                                    Space(100) & "|" & sID(foundHisHer))

            datesArray(foundHisHer) = "10/06/1954" 'mark the item as already added
            foundOne = "10/06/1954"

        Next

        PerfList.Visible = True

        ' Selecting the placeholder fires ShowNamesList_SelectedIndexChanged, which returns at
        ' once because item 0 is still "__Pick a Show__".
        ShowNamesList.SelectedIndex = 0 'Let's begin with a showName

    End Sub

    Private Sub ShowNamesList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ShowNamesList.SelectedIndexChanged
        Dim editTest As DateTime
        Dim j, i As Integer
        Dim theShow As String
        Dim rsTemp As DataSet
        Dim sndPlace As Integer
        Dim theNow As DateTime

        ' Raised while code itself reverts a selection, so the reverting change does not run
        ' this handler again.
        If ignoreThis Then Exit Sub

        If doingXCHG Then
            If numberOfTargets > 0 Then
                MsgBox("You may only exchange seats within the SAME SHOW...", MsgBoxStyle.Information, "Sorry")
                ignoreThis = True
                ' Once exchange targets are chosen the show is locked, and the list goes back
                ' to the last accepted show.
                ShowNamesList.Text = CType(ShowNamesList.Items.Item(lastShowIndex), String)
                ignoreThis = False
                Exit Sub
            End If
        End If

        If ShowNamesList.SelectedIndex = 0 And ShowNamesList.Items.Item(0) = "__Pick a Show__" Then
            Exit Sub
        End If


        'Re-set the showNames list (remove the first item):
        'NOTE: this causes a RE-ENTRY of this code, so everytime we call this thing
        'what about if he selects the same __Pick a Show__ - should check for the
        'the list item is still in place ("__Pick a Show__") and the() kaboom - this for bug is gone:

        If ShowNamesList.SelectedIndex > 0 And ShowNamesList.Items.Item(0) = "__Pick a Show__" Then
            'a TEMPIDX should fix the 1000 bug:
            sndPlace = ShowNamesList.SelectedIndex

            ' Removing the placeholder shifts every index down by one, so the chosen show now
            ' sits at sndPlace - 1. For example, picking item 3 leaves that show at item 2.
            ShowNamesList.Items.RemoveAt(0)
            'if we have dup selection of any other list member, 1st item is NOT ON THE LIST, BUT THIS CODE IS NOT REENTRANT - 1000s of mssgbox popups...
            If ShowNamesList.SelectedIndex = sndPlace - 1 Then
                ShowNamesList_SelectedIndexChanged(eventSender, eventArgs)
            Else
                ShowNamesList.SelectedIndex = sndPlace - 1
            End If
            Exit Sub

        End If

        'If we are LEAVING or RE-SELECTING the same show, we have to return our seats:

        If SeatList.Items.Count Then
            ' Held seats tie the screen to the current show. The selection is reverted with
            ' ignoreThis raised, and focus moves to PRList.
            MsgBox("Please RETURN or ACCEPT the selected seats before changing to another Show...", _
                                                                            MsgBoxStyle.Information, _
                                                                            "Sorry")
            ignoreThis = True
            ShowNamesList.Text = CType(ShowNamesList.Items.Item(lastShowIndex), String)
            ignoreThis = False
            PRList.Focus()
            Exit Sub
        Else
            'AL clean, proceed with the on SHOWS question
        End If
        ' Updated only after all checks pass, so reverts return to a show that got past them.
        lastShowIndex = ShowNamesList.SelectedIndex

        theShow = ShowNamesList.Text
        Dim tInfo As String
        tInfo = theShow
        Dim a As Char() = New [Char](0) {}
        a(0) = "|"
        ' The item text is "name<padding>|id". ss(0) holds the name with trailing spaces,
        ' hence Trim.
        Dim ss As String() = tInfo.Split(a)

        rsTemp = New DataSet
        rsTemp = theDBClass.getDatasetSubset(1, "SELECT * FROM [PrModelCategoryNames_" & ss(0).Trim() & "]", "")

        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the PRICE_MODEL_CATEGORY_NAMEs: " & theDBClass.DBErrorString, _
                                                                            MsgBoxStyle.Information, _
                                                                            "Sorry")
            Exit Sub
        End If

        If Not rsTemp Is Nothing Then
            If rsTemp.Tables(0).Rows.Count <> 0 Then
                ' Only the first row is read, for Category1Name to Category9Name, and a null
                ' becomes "". With no rows, CatNameText keeps the values from the previously
                ' selected show.
                For i = 1 To 9
                    CatNameText(i) = IIf(rsTemp.Tables(0).Rows(0).Item("Category" & CStr(i) & "Name") Is System.DBNull.Value, "", rsTemp.Tables(0).Rows(0).Item("Category" & CStr(i) & "Name"))
                Next
                rsTemp.Clear()
                rsTemp.Dispose()
                rsTemp = Nothing
            End If
        End If

        PerfList.Items.Clear() 'RESETTING THE PERFORMANCE LIST

        rsTemp = New DataSet
        ' Performances are read in time order, so PerfList lists them earliest first.
        rsTemp = theDBClass.getDatasetSubset(1, "Select * FROM [" & ss(0).Trim() & "] " & _
                                             "ORDER BY [Performances]", "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the PERFORMANCEs: " & theDBClass.DBErrorString, _
                                                                            MsgBoxStyle.Information, _
                                                                            "Sorry")
            Exit Sub
        End If

        If Not rsTemp Is Nothing Then
            If rsTemp.Tables(0).Rows.Count <> 0 Then

                ' Same four-hour cut-off as in LoadShowList, but every qualifying performance
                ' is listed, not only the first.
                For j = 0 To rsTemp.Tables(0).Rows.Count - 1
                    editTest = rsTemp.Tables(0).Rows(j).Item("Performances")
                    If Not ShowAllChk.Checked Then
                        ' Calculating the cut-off time (keep the original date if the adjustment doesn't cross over the DATE_BOUNDARY):
                        If Hour(rsTemp.Tables(0).Rows(j).Item("Performances")) + 4 >= 24 Then
                            theNow = CType(DateValue(DateSerial(Year(editTest), Month(editTest), Microsoft.VisualBasic.Day(editTest) + 1)) + _
                                " " & TimeValue((Hour(editTest) + 4) Mod 24 & ":" & _
                                Minute(editTest) & ":00"), Date)
                        Else
                            theNow = CType(DateValue(DateSerial(Year(editTest), Month(editTest), Microsoft.VisualBasic.Day(editTest))) + _
                                        " " & TimeValue(Hour(editTest) + 4 & ":" & _
                                        Minute(editTest) & ":00"), Date)
                        End If

                        If theNow > Now Then
                            ' PerfList_SelectedIndexChanged converts the text before "|" back
                            ' to a DateTime, so this format must stay convertible under the
                            ' current culture.
                            PerfList.Items.Add(Format(editTest, "ddd MMM dd, yyyy hh:mmtt") & _
                                               Space(100) & "|" & rsTemp.Tables(0).Rows(j).Item("PerfID"))
                        End If
                    Else
                        ' Show ALL the performances, including the ones that have passed:
                        PerfList.Items.Add(Format(editTest, "ddd MMM dd, yyyy hh:mmtt") & _
                                              Space(100) & "|" & rsTemp.Tables(0).Rows(j).Item("PerfID"))
                    End If
                Next
            End If
        End If

        If PerfList.Items.Count Then
            'always select the performance (show the seats on this show happen automatically for a perf though (doesn't have to be clicked again):

            If PerfList.Items.Count = 1 Then
                ' Setting the index fires PerfList_SelectedIndexChanged, which loads the seats
                ' without a further click.
                PerfList.SelectedIndex = 0              'Force a click and change event

            Else
                If Not ignoreThis Then                  'last time we didn't make any changes
                    ' With several performances the drop-down opens for the user to choose,
                    ' and no seats load until one is picked.
                    PerfList.DroppedDown = True
                    PerfList.Focus()
                End If
            End If

        Else
            ' PerfList stays empty, so no performance is selected and no seats are loaded.
            MsgBox("All Performances for this show: " & ss(0).Trim() & " have passed!" & vbCrLf & vbCrLf & _
                                                          "(You may use the 'Show All' checkbox to gain" & _
                                                          " access thse performances)", _
                                                           MsgBoxStyle.Information, _
                                                           "Sorry")
        End If


    End Sub

    Private Sub PerfList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PerfList.SelectedIndexChanged
        Dim perfInfoString As String
        Dim ssTemp() As String
        Dim hasEdits As DateTime

        If ignoreThis Then Exit Sub

        ' Held seats block a performance change. The selection is set back with ignoreThis
        ' raised so the revert does not re-enter.
        If SeatList.Items.Count Then
            If doingCancel Then
                MsgBox("Please 'UnDo Select' before changing to another Performance...", _
                                                               MsgBoxStyle.Information, _
                                                               "Sorry")
                ignoreThis = True
                PerfList.SelectedIndex = lastPerfIndex
                ignoreThis = False
            Else
                MsgBox("Please 'Return Seats' or assign a Price Code before changing to another Performance...", _
                                                               MsgBoxStyle.Information, _
                                                               "Sorry")
                ignoreThis = True
                PerfList.SelectedIndex = lastPerfIndex
                ignoreThis = False
            End If
            PRList.Focus()
            Exit Sub
        Else
            'AL clean, proceed with the on perfORMANCE question
        End If


        ' -1 means no item is selected, so there is nothing to load.
        If PerfList.SelectedIndex = -1 Then Exit Sub
        lastPerfIndex = PerfList.SelectedIndex

        perfInfoString = PerfList.Items(lastPerfIndex).ToString
        Dim a As Char() = New [Char](0) {}
        a(0) = "|"
        ssTemp = perfInfoString.Split(a)

        ' Reset first so the Beige from a previous performance does not carry over.
        mainPicture.BackColor = System.Drawing.Color.White

        ' ssTemp(0) holds the formatted date with its padding, and it is converted implicitly
        ' under Option Strict Off.
        hasEdits = ssTemp(0)

        'if the month and day of the performance is the SAME as NOW, and it starts no later than the next hour,
        'then indicate that the performance tonight has STARTED, flagging it with a different OnSale Color:

        If hasEdits.Month = Month(Now) Then
            If hasEdits.Day = Microsoft.VisualBasic.Day(Now) Then
                If hasEdits.Hour <= Hour(Now) + 1 Then

                    mainPicture.BackColor = System.Drawing.Color.Beige

                End If
            End If
        End If

        LoadShowSeats()

    End Sub

End Class
