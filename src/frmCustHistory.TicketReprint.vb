' Reprints tickets for the rows selected in List1 and, depending on the receipt radio buttons,
' prints receipts for them. The click handler first loads the current customer's name, address and
' masked card number once. Then, for each eligible selected row, it parses fixed columns of the
' row text and the matching HList entry, looks up show, performance, price and section data, logs
' a TICKET_REPRINT row in Transactions, and lays out one page on the AxViewPro1 control from the
' template's object rows. Performance, show and template lookups are cached across rows and
' reloaded only when the row's value differs from the previous row's. After the pages print
' through a print dialog, receipts are printed for each run of consecutive rows that share a
' sale-total field, and the selection is cleared.
Imports System.Data.OleDb
Imports VIEWPR32Lib

Partial Public Class frmCustHistory
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds and prints ticket pages for the selected history rows, records each reprint in
    ''' Transactions, optionally prints receipts, then deselects everything. Every database read
    ''' reports failure through theDBClass.DBErrorString rather than by throwing, so each query is
    ''' followed by a check that shows a message and exits.
    ''' </summary>
    Private Sub ReprintButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReprintButn.Click
        Dim cRS, rsPP, aRS As DataSet
        Dim FName, LName, FAddr, FAddr2, TCity, TZip, SeatRow, SeatNum, SoldFor, barCode As String
        Dim SectionName, priceCatName As String
        Dim PerfDate As Date
        Dim descFld As String = ""
        Dim pageHt, pageWd As Double
        Dim topMargin, leftMargin As Decimal
        Dim prntDialogSkip, IM_SubS As Boolean
        Dim j, tcnt, indX As Integer
        Dim OTFstr, bckPgStr, TTNm As String
        Dim saleDiscount, ServCharge As Decimal
        Dim ckDiscntR As Integer
        Dim outFileStr As String
        Dim swDt As DataSet
        Dim i, CurTTID, fixedPerf, lastTTID, bcIdx As Integer
        Dim ccards As cypher
        Dim PrtDlgResult As DialogResult
        Dim crd_Nmbr As String
        Dim crd_ExpDt As String
        Dim thePKGname As String
        Dim theShowInfo As String
        Dim thePCname As String
        Dim theSectinDesc As String = ""
        Dim savPerf As String
        Dim savShow As String
        Dim ShowName As String = ""

        ' These start empty because they are only set when a lookup returns a row, and are
        ' otherwise printed with whatever an earlier row left in them.
        SectionName = ""
        thePKGname = ""
        theShowInfo = ""
        ccards = New cypher
        aRS = New DataSet
        TTNm = "LANDSCAPE"
        savShow = ""
        savPerf = ""
        ' -1 makes the first eligible row load its ticket template unless its CurTTID is also -1.
        lastTTID = -1
        ' Becomes True once any row reaches page setup, which is what later enables the print
        ' dialog and PrintPages call.
        prntDialogSkip = False
        ' This return happens before the form is disabled and before the Try, so nothing needs
        ' re-enabling here.
        If List1.SelectedItems.Count = 0 Then Exit Sub

        ' The form stays disabled while printing; the Finally re-enables it even when one of the
        ' Exit Sub paths inside the Try is taken.
        Me.Enabled = False
        Try

        ' -1 marks that no document has been started, so the first printed ticket calls StartDoc
        ' and every later one calls NewPage.
        tcnt = -1
        PerfDate = Now
        ServCharge = 0
        IM_SubS = False
        cRS = New DataSet
        'fetch ALL customer info first
        cRS = theDBClass.getDatasetSubset(CInt(0), "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & glbCustomerID, "")
        ' getDatasetSubset signals failure by leaving text in DBErrorString, so it is tested
        ' before the dataset is touched.
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End If
        If Not cRS Is Nothing AndAlso cRS.Tables(0).Rows.Count <> 0 Then
            ' FName carries the full "First Last" name and is what ticket object type 7 prints;
            ' LName alone feeds type 22.
            FName = cRS.Tables(0).Rows(0).Item("FirstName") & " " & cRS.Tables(0).Rows(0).Item("LastName")
            LName = cRS.Tables(0).Rows(0).Item("LastName")
            TZip = cRS.Tables(0).Rows(0).Item("FirstName")
            FAddr = ""
            FAddr2 = ""
            TCity = ""
            ' SoldFor holds the ZIP code for ticket object type 11; a NULL ZIP becomes an empty
            ' string.
            SoldFor = ""
            ' If there is a mailing address filled in... use IT instead
            If Not IsDBNull(cRS.Tables(0).Rows(0).Item("AddLine1")) Then
                If Not IsDBNull(cRS.Tables(0).Rows(0).Item("MAddLine1")) Then
                    If cRS.Tables(0).Rows(0).Item("AddLine1") <> cRS.Tables(0).Rows(0).Item("MAddLine1") Then
                        FAddr = cRS.Tables(0).Rows(0).Item("MAddLine1")
                        TCity = cRS.Tables(0).Rows(0).Item("MCity") & ", " & cRS.Tables(0).Rows(0).Item("MState")
                        SoldFor = IIf(IsDBNull(cRS.Tables(0).Rows(0).Item("MZip")), "", cRS.Tables(0).Rows(0).Item("MZip"))
                        If Not IsDBNull(cRS.Tables(0).Rows(0).Item("MAddLine2")) Then
                            FAddr2 = cRS.Tables(0).Rows(0).Item("MAddLine2")
                        End If
                    Else
                        FAddr = cRS.Tables(0).Rows(0).Item("AddLine1")
                        TCity = cRS.Tables(0).Rows(0).Item("City") & ", " & cRS.Tables(0).Rows(0).Item("State")
                        SoldFor = IIf(IsDBNull(cRS.Tables(0).Rows(0).Item("Zip")), "", cRS.Tables(0).Rows(0).Item("Zip"))
                        If Not IsDBNull(cRS.Tables(0).Rows(0).Item("AddLine2")) Then
                            FAddr2 = cRS.Tables(0).Rows(0).Item("AddLine2")
                        End If
                    End If
                Else
                    FAddr = cRS.Tables(0).Rows(0).Item("AddLine1")
                    TCity = cRS.Tables(0).Rows(0).Item("City") & ", " & cRS.Tables(0).Rows(0).Item("State")
                    SoldFor = IIf(IsDBNull(cRS.Tables(0).Rows(0).Item("Zip")), "", cRS.Tables(0).Rows(0).Item("Zip"))
                    If Not IsDBNull(cRS.Tables(0).Rows(0).Item("AddLine2")) Then
                        FAddr2 = cRS.Tables(0).Rows(0).Item("AddLine2")
                    End If
                End If
            ElseIf Not IsDBNull(cRS.Tables(0).Rows(0).Item("MAddLine1")) Then
                FAddr = cRS.Tables(0).Rows(0).Item("MAddLine1")
                TCity = cRS.Tables(0).Rows(0).Item("MCity") & ", " & cRS.Tables(0).Rows(0).Item("MState")
                SoldFor = IIf(IsDBNull(cRS.Tables(0).Rows(0).Item("MZip")), "", cRS.Tables(0).Rows(0).Item("MZip"))
                If Not IsDBNull(cRS.Tables(0).Rows(0).Item("MAddLine2")) Then
                    FAddr2 = cRS.Tables(0).Rows(0).Item("MAddLine2")
                End If
            End If
            ' Read into IM_SubS; the subscriber flag is not consulted anywhere later in this
            ' handler.
            IM_SubS = cRS.Tables(0).Rows(0).Item("Subscriber")
            crd_Nmbr = ""
            crd_ExpDt = ""
            ' The stored card number is decrypted and reduced to its last four characters behind a
            ' fixed "xxxx-xxxx-xxxx-" mask, so the decrypted text needs at least four characters.
            ' crd_Nmbr feeds ticket object type 14 and card receipts.
            If cRS.Tables(0).Rows(0).Item("CreditCardNumber") IsNot System.DBNull.Value AndAlso cRS.Tables(0).Rows(0).Item("CreditCardNumber") <> "" Then
                crd_Nmbr = ccards.DecryptString(cRS.Tables(0).Rows(0).Item("CreditCardNumber"), "YOUR_CARD_KEY", "YOUR_CARD_IV")
                crd_Nmbr = "xxxx-xxxx-xxxx-" & crd_Nmbr.Substring(crd_Nmbr.Length - 4)
                crd_ExpDt = cRS.Tables(0).Rows(0).Item("CardExpires")
            End If
            ' The customer values have been copied into locals, so the dataset is released before
            ' the per-row loop.
            cRS.Clear()
            cRS.Dispose()
            cRS = Nothing
        Else
            MsgBox("TheCustomer was not found! ", MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End If
        ' With rbRCPT0 checked no tickets are printed at all; only the receipt block further down
        ' runs.
        If rbRCPT0.Checked Then
            ' DO NOTHING
        Else
            ' Each selected row is a fixed-width text line; the column offsets used below (9, 20,
            ' 34, 76, ServiceChargeOffset, TotalSaleOffset) must match how List1's items are
            ' formatted.
            For j = 0 To List1.SelectedItems.Count - 1
                ' Columns 20–33 hold a count. Val on the trimmed text gives 0 for blanks or
                ' non-numbers, so only rows whose value there is positive are skipped.
                descFld = List1.SelectedItems(j).ToString.Substring(20, 14)
                If Val(descFld.Trim) > 0 Then 'list restores are never reprinted - so skip it
                    Continue For
                End If
                ' Column 9 holds the row status; only "Sold" and "RSRVD" rows are reprinted, all
                ' others are silently passed over.
                If List1.SelectedItems(j).ToString.Substring(9, 4) = "Sold" Or List1.SelectedItems(j).ToString.Substring(9, 5) = "RSRVD" Then
                    'do  price and fee - if DISCOUNTED?
                    priceCatName = Format(List1.SelectedItems(j).ToString.Substring(ServiceChargeOffset).Trim, "currency")
                    ' SeatNum is the text from column 34 up to the first "(" followed by the
                    ' currency symbol. For example, if "($" starts at index 50, SeatNum is
                    ' characters 34–49 trimmed. The row text must contain that marker after column
                    ' 34 for the length to be valid.
                    indX = List1.SelectedItems(j).ToString.IndexOf("(" & theDBClass.GetCurrencySymbol)
                    SeatNum = List1.SelectedItems(j).ToString.Substring(34, indX - 34).Trim

                    If SeatNum.IndexOf("(" & theDBClass.GetCurrencySymbol) <> -1 Then
                        SeatNum = SeatNum.Substring(0, SeatNum.IndexOf("(" & theDBClass.GetCurrencySymbol) - 1)
                    End If
                    Dim strarr() As Char = {"|"}
                    ' HList is indexed in parallel with List1, so the selected row's index picks
                    ' its companion entry. That entry is split on "|": field 0 is a table name and
                    ' field 2 is the price-category number.
                    Dim ss() As String = HList.Items(List1.SelectedIndices(j)).ToString.Split(strarr)
                    outFileStr = ss(0)

                    ' The show name is the table name with its first three characters and its last
                    ' "_" suffix removed. For example, "ab_MyShow_3" becomes "MyShow_3" and then
                    ' "MyShow".
                    thePCname = outFileStr.Substring(3)
                    thePCname = thePCname.Substring(0, thePCname.LastIndexOf("_"))
                    ' Columns 76–100 hold the performance date and time; from the fourth character
                    ' on, the text must parse with CDate, and its last eight characters must form
                    ' the time used by object type 4.
                    SeatRow = List1.SelectedItems(j).ToString.Substring(76, 25).Trim  'time

                    'Add REPRINT to database  - add username and origsold price
                    'check dates 
                    If Now > CDate(Mid(SeatRow, 4)) Then
                        PrtDlgResult = MsgBox("This performance has already played... Do you still want to reprint this ticket?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Performance Has Closed")
                        If PrtDlgResult = Windows.Forms.DialogResult.No Then
                            Continue For
                        End If
                    End If

                    ' The general-admission flag is reloaded only when the performance text
                    ' changes. ckDiscntR is -1 for general admission and 0 otherwise, and it
                    ' carries over to following rows for the same performance.
                    If savPerf <> SeatRow Then
                        savPerf = SeatRow

                        ' fetch generaladmission info for discounted seat check later
                        rsPP = New DataSet
                        ' The show's own table holds one row per performance keyed by date; the #
                        ' delimiters form a date literal in the query.
                        rsPP = theDBClass.getDatasetSubset(1, "SELECT * FROM [" & thePCname & "] WHERE [Performances]=#" & Mid(SeatRow, 4) & "#", "")
                        If theDBClass.DBErrorString <> "" Then
                            MsgBox("There was an error retrieving PROJECT INFO: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                            Exit Sub
                        End If
                        ckDiscntR = 0
                        If Not rsPP Is Nothing AndAlso rsPP.Tables(0).Rows.Count <> 0 Then
                            If rsPP.Tables(0).Rows(0).Item("GeneralAdmission") Then ckDiscntR = -1

                            rsPP.Clear() : rsPP.Dispose() : rsPP = Nothing
                            rsPP = New DataSet
                        End If
                    End If
                    ' Show data is cached per show name. The theShows row is found by the show
                    ' name plus "_1" and supplies fixedPerf (the ShowID used in barcodes and
                    ' ShowTicketField queries), the template ID and the printed show name.
                    If savShow <> thePCname Then
                        savShow = thePCname
                        rsPP = theDBClass.getDatasetSubset(1, "SELECT [showID],[ShowTicketName], [ShowTicketTemplateID] FROM [theShows] WHERE [theShows]='" & thePCname.Replace("'", "''") & "_1'", "")
                        If theDBClass.DBErrorString <> "" Then
                            MsgBox("There was an error retrieving PROJECT INFO: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                            Exit Sub
                        End If
                        If Not rsPP Is Nothing AndAlso rsPP.Tables(0).Rows.Count <> 0 Then
                            fixedPerf = rsPP.Tables(0).Rows(0).Item("ShowID")
                            CurTTID = rsPP.Tables(0).Rows(0).Item("ShowTicketTemplateID")
                            ShowName = rsPP.Tables(0).Rows(0).Item("ShowTicketName")
                            rsPP.Clear() : rsPP.Dispose() : rsPP = Nothing
                            rsPP = New DataSet
                        End If
                    End If

                    ' A "$OTF$" marker is assumed to sit at the very start of SeatNum; dropping
                    ' its five characters leaves the KnownAs key used by the next two queries.
                    If SeatNum.IndexOf("$OTF$") <> -1 Then
                        OTFstr = SeatNum.Substring(5)
                    Else
                        OTFstr = SeatNum
                    End If

                    ' GET PRICE CATEGORY NAME here to use below.
                    rsPP = theDBClass.getDatasetSubset(CInt(1), "SELECT [Description]  FROM [" & outFileStr & "] " _
                                 & "INNER JOIN [PriceModels_" & thePCname & "] ON [PriceModels_" & thePCname & "].ModelID=[" & outFileStr _
                                 & "].PriceModel WHERE [KnownAs]='" & OTFstr.Replace("'", "''") & "'", "")
                    If theDBClass.DBErrorString <> "" Then
                        MsgBox("There was an error retrieving PROJECT INFO: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        Exit Sub
                    End If
                    If Not rsPP Is Nothing AndAlso rsPP.Tables(0).Rows.Count <> 0 Then
                        thePKGname = rsPP.Tables(0).Rows(0).Item("Description")
                    End If
                    rsPP = New DataSet
                    'get price cat name
                    rsPP = theDBClass.getDatasetSubset(CInt(1), "SELECT * FROM [PrModelCategoryNames_" _
                                & thePCname & "]", "")
                    If theDBClass.DBErrorString <> "" Then
                        MsgBox("There was an error retrieving the PRICE_CATs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        Exit Sub
                    End If
                    If Not rsPP Is Nothing AndAlso rsPP.Tables(0).Rows.Count <> 0 Then
                        Try
                            theShowInfo = rsPP.Tables(0).Rows(0).Item("Category" & Val(ss(2)) & "Name")
                        Catch ex As Exception
                        End Try
                        rsPP.Clear() : rsPP.Dispose() : rsPP = Nothing
                    End If

                    'get SECTION NAME AND OTHER INFO from OTF string here to use below
                    rsPP = theDBClass.getDatasetSubset(CInt(1), "SELECT [AisleIndicator], [SectionDesc]  FROM [" _
                              & outFileStr & "] INNER JOIN [TheaterSections] ON [TheaterSections].SectionID = [" _
                              & outFileStr & "].SectionID WHERE [KnownAs]='" & OTFstr.Replace("'", "''") & "'", "")
                    If theDBClass.DBErrorString <> "" Then
                        MsgBox("There was an error retrieving PROJECT INFO: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        Exit Sub
                    End If
                    If Not rsPP Is Nothing AndAlso rsPP.Tables(0).Rows.Count <> 0 Then
                        ' The aisle number is turned into a capital letter by offsetting from "@":
                        ' 1 gives "A", 3 gives "C".
                        SectionName = Chr(64 + rsPP.Tables(0).Rows(0).Item("AisleIndicator"))
                        theSectinDesc = rsPP.Tables(0).Rows(0).Item("sectionDesc")
                        rsPP.Clear() : rsPP.Dispose() : rsPP = Nothing
                        rsPP = New DataSet
                    End If

                    ' CurTTID will either change for each record (or not) and so will the current page's propertires
                    If lastTTID <> CurTTID Then
                        lastTTID = CurTTID
                        swDt = New DataSet
                        'frm Tickets.mdb get TICKET TEMPLATE INFO here to use below
                        swDt = theDBClass.getGlbDataset("MT_Dbases\Tickets.mdb", "SELECT * FROM [ttemplateIDs] WHERE [anID]=" & CurTTID)
                        If theDBClass.DBErrorString <> "" Then
                            MsgBox("There was an error retrieving TICKET TEMPLATE INFO: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                            Exit Sub
                        End If
                        ' When the template row is missing, pageHt, pageWd and the margins keep
                        ' their previous values, which are zero on the first load.
                        TTNm = "LANDSCAPE"

                        If Not swDt Is Nothing AndAlso swDt.Tables(0).Rows.Count <> 0 Then
                            pageHt = swDt.Tables(0).Rows(0).Item("Height")
                            pageWd = swDt.Tables(0).Rows(0).Item("Width")
                            topMargin = swDt.Tables(0).Rows(0).Item("TopMargin")
                            leftMargin = swDt.Tables(0).Rows(0).Item("LeftMargin")

                            ' A template taller than it is wide switches the control to portrait
                            ' here. The page setup below sets orientation again from the same
                            ' sizes.
                            If swDt.Tables(0).Rows(0).Item("Height") > swDt.Tables(0).Rows(0).Item("Width") Then
                                AxViewPro1.Orientation = enumOrientation.VPR_PORTRAIT
                                TTNm = "PORTRAIT"
                            End If
                            swDt.Clear() : swDt.Dispose()
                        End If

                        ' After this query swDt holds the layout: one row per printable object of
                        ' the template, each with type, position, size, font and justification.
                        swDt = New DataSet
                        'fetch the TICKET info for the curr TickProjectTemplate to use in printing and assign
                        swDt = theDBClass.getGlbDataset("MT_Dbases\Tickets.mdb", "SELECT * FROM [Tickets] WHERE [TicketTemplateID]=" & CurTTID)
                        If theDBClass.DBErrorString <> "" Then
                            MsgBox("There was an error retrieving TICKET INFO: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                            Exit Sub
                        End If

                    End If

                    ' The first ticket opens the document; every later ticket adds a page to it.
                    ' Control margins are zeroed on each page because the template margins are
                    ' added to each object's position instead.
                    If tcnt <> 0 Then
                        AxViewPro1.StartDoc()
                        tcnt = 0
                        AxViewPro1.ObjectMarginHorz = 0
                        AxViewPro1.ObjectMarginVert = 0
                        AxViewPro1.MarginTop = 0
                        AxViewPro1.MarginLeft = 0
                        AxViewPro1.MarginRight = 0
                        AxViewPro1.MarginBottom = 0
                    Else
                        AxViewPro1.NewPage()
                        AxViewPro1.ObjectMarginHorz = 0
                        AxViewPro1.ObjectMarginVert = 0
                        AxViewPro1.MarginTop = 0
                        AxViewPro1.MarginLeft = 0
                        AxViewPro1.MarginRight = 0
                        AxViewPro1.MarginBottom = 0
                    End If
                    AxViewPro1.PageSize = enumPageSize.VPR_PAGECUSTOM
                    ' Sizes are in inches and the control works in twips (1440 per inch). For
                    ' example, with a 5.5 × 2 inch template, leftMargin 0.25 and topMargin 0.1,
                    ' the width exceeds the height, so the page is landscape with PageHeight =
                    ' 7920 + 360 = 8280 and PageWidth = 2880 + 144 = 3024. With DONOTSET_PAPERSIZE
                    ' set, only landscape is forced and the sizes are left as they are.
                    If DONOTSET_PAPERSIZE Then
                        AxViewPro1.Orientation = enumOrientation.VPR_LANDSCAPE
                    ElseIf pageWd > pageHt Then
                        AxViewPro1.Orientation = enumOrientation.VPR_LANDSCAPE
                        AxViewPro1.PageHeight = 1440 * pageWd + (leftMargin * 1440)
                        AxViewPro1.PageWidth = 1440 * pageHt + (topMargin * 1440)
                    Else
                        AxViewPro1.Orientation = enumOrientation.VPR_PORTRAIT
                        AxViewPro1.PageHeight = 1440 * pageHt + (topMargin * 1440)
                        AxViewPro1.PageWidth = 1440 * pageWd + (leftMargin * 1440)
                    End If

                    'AND ADD THE REPRINT TO THE DATABASE
                    Dim dbCmmnd As New OleDbCommand
                    dbCmmnd.Connection = theDBClass.TransDBConn
                    ' LoginLevel 1 is stored as ADMIN, 0 as USER, and any other value as RPT_ONLY.
                    If LoginLevel = 1 Then
                        descFld = "ADMIN"
                    ElseIf LoginLevel = 0 Then
                        descFld = "USER"
                    Else
                        descFld = "RPT_ONLY"
                    End If
                    ' The reprint is logged with Amount '0'. The "?" markers are positional in
                    ' OleDb, so the parameters below must be added in exactly this order; their
                    ' names are ignored.
                    dbCmmnd.CommandText = "INSERT INTO [Transactions] ([Timestamp],[TransType], [LoginLevel], [LoginName], [Amount], " _
                        & "[OrigSaleAmount], [CustomerID], [Seats], [Show], [Performance] ) " _
                        & "VALUES ('" & Format(Now, "MM/dd/yy hh:mm:ss tt") _
                        & "', 'TICKET_REPRINT', '" & descFld _
                        & "', ?, '0', ?, " _
                        & glbCustomerID & ", ?, ?, ?);"
                    dbCmmnd.Parameters.AddWithValue("@LoginName", If(glbLoginName, ""))
                    dbCmmnd.Parameters.AddWithValue("@OrigSaleAmount", If(AmountTendered, ""))
                    dbCmmnd.Parameters.AddWithValue("@Seats", SeatNum)
                    dbCmmnd.Parameters.AddWithValue("@Show", thePCname)
                    dbCmmnd.Parameters.AddWithValue("@Performance", SeatRow)
                    ' A failed insert is swallowed so that the ticket is still printed.
                    Try
                        dbCmmnd.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                    prntDialogSkip = True
                    ' If the template has no layout rows, the page already started stays blank.
                    If swDt Is Nothing OrElse swDt.Tables(0).Rows.Count = 0 Then
                        ' NOTHING TO PRINT OR REPRINT
                    Else
                        ' Each layout row draws one object. descFld is cleared first, so a type
                        ' with no matching Case, or one whose condition fails, prints an empty
                        ' string at its position.
                        For i = 0 To swDt.Tables(0).Rows.Count - 1
                            ' the TICKET relative positions loop - to control each of the printing objects' pixel placement
                            descFld = ""
                            '  objDesc  objTypeID ' thesemust match up with values in the TEMPLATEeditor
                            If Not CInt(swDt.Tables(0).Rows(i).Item("objTypeID")) = 24 Then
                                Try
                                    AxViewPro1.FontName = enumFontName.VPR_CUSTOM
                                    AxViewPro1.SetCustomFontName(swDt.Tables(0).Rows(i).Item("objFontFace"))
                                    AxViewPro1.FontSize = swDt.Tables(0).Rows(i).Item("objFontSize")
                                    AxViewPro1.FontBold = swDt.Tables(0).Rows(i).Item("objFontBold")
                                    AxViewPro1.FontItalic = swDt.Tables(0).Rows(i).Item("objFontItalic")
                                Catch ex As Exception
                                End Try
                                AxViewPro1.TextAngle = 0 ' originally set to vertical (900) so reset TO horiz here so that bar code WORKS
                            End If
                            ' Each Case sets descFld to the object's text; the shared positioning
                            ' code after End Select then draws it.
                            Select Case CInt(swDt.Tables(0).Rows(i).Item("objTypeID")) ' the other cases MAY be unnecessary but they insure that no unwanted font-changes occur

                                Case 26 ' Barcode - no text to printout
                                    AxViewPro1.FontName = enumFontName.VPR_CUSTOM
                                    AxViewPro1.SetCustomFontName("FREE 3 of 9")
                                    AxViewPro1.FontSize = 20
                                    AxViewPro1.FontBold = False
                                    AxViewPro1.FontItalic = False
                                    ' The barcode needs the performance's PerfID. If the lookup
                                    ' fails or getScanID returns -1, Exit For ends the object
                                    ' loop, so this object and every later one are not drawn on
                                    ' this ticket.
                                    rsPP = theDBClass.getDatasetSubset(CInt(1), "SELECT [PerfID] FROM [" _
                                                & thePCname & "] WHERE [Performances]=#" & SeatRow.Substring(3) & "#", "")
                                    If theDBClass.DBErrorString <> "" OrElse rsPP Is Nothing OrElse rsPP.Tables(0).Rows.Count = 0 Then Exit For
                                    Dim PerfInt As Integer = CInt(rsPP.Tables(0).Rows(0).Item("PerfID"))
                                    Dim ScanID As Integer = theDBClass.getScanID("ADD", "", "", SeatNum, fixedPerf, PerfInt)
                                    If ScanID = -1 Then
                                        Exit For
                                    End If
                                    ' Each part is zero-padded. For example, show 7, performance 3
                                    ' and scan ID 125 give "07-03-000125".
                                    barCode = Format(fixedPerf, "00") & "-" & Format(PerfInt, "00") & "-" & Format(ScanID, "000000")
                                    AxViewPro1.CurrentY = swDt.Tables(0).Rows(i).Item("objLocationY") + 150
                                    AxViewPro1.CurrentX = swDt.Tables(0).Rows(i).Item("objLocationX")

                                    AxViewPro1.TextAngle = 0
                                    ' The barcode is drawn one character at a time. In portrait
                                    ' each character moves right by its measured width plus 30
                                    ' twips; in landscape it moves up by the same amount and is
                                    ' rotated 90 degrees. The move happens before drawing, so the
                                    ' first character already sits one step away from the template
                                    ' position.
                                    For bcIdx = 0 To barCode.Length - 1
                                        descFld = barCode.Substring(bcIdx, 1)
                                        AxViewPro1.CalcTextWidth = descFld  'use this to override the TicketEditor's Justify instruction for the BarCode text
                                        If AxViewPro1.Orientation = enumOrientation.VPR_PORTRAIT Then
                                            AxViewPro1.TextAngle = 0    ''objTextAngle 0  o degrees
                                            AxViewPro1.CurrentX += AxViewPro1.ObjectWidth + 30
                                        Else
                                            AxViewPro1.CurrentY -= AxViewPro1.ObjectWidth + 30
                                            AxViewPro1.TextAngle = 900    ''objTextAngle 90  degrees
                                        End If
                                        AxViewPro1.Text = descFld
                                    Next
                                    ' The barcode ends the object loop, so layout rows that come
                                    ' after it are never drawn.
                                    Exit For
                                Case 12 ' any user-settable constant 'Enter other: 
                                    descFld = swDt.Tables(0).Rows(i).Item("objObjectText")

                                Case 27 ' any user-settable constant 'Enter PACKAGE: 
                                    ' The package text appears only on rows whose text contains
                                    ' "$PKG$"; otherwise the object prints empty.
                                    If List1.SelectedItems(j).ToString.IndexOf("$PKG$") <> -1 Then descFld = swDt.Tables(0).Rows(i).Item("objObjectText")
                                Case 1 ' Text of Ticket Label   (key word)    'Enter Ticket Label:		
                                    descFld = ShowName
                                Case 2 'Performance Date     (Key Word)   'Enter Performance Date:	
                                    descFld = Format(CDate(SeatRow.Substring(4)), "dddd, MMMM d, yyyy")
                                Case 3 'Seat & Row Number (Key Word)    'Enter Seat & Row Number:
                                    ' A general-admission performance prints "Gen Adm" instead of
                                    ' a seat. Otherwise the seat text is taken after whichever of
                                    ' the $OTF$, $PKG$, $OBS$ or $ADA$ markers is found, with
                                    ' later checks overriding earlier ones.
                                    If ckDiscntR <> 0 Then
                                        descFld = "Gen Adm"
                                    Else
                                        descFld = SeatNum
                                        indX = SeatNum.IndexOf("$OTF$")
                                        If indX <> -1 Then descFld = SeatNum.Substring(indX + 5)
                                        indX = SeatNum.IndexOf("$PKG$")
                                        If indX <> -1 Then descFld = SeatNum.Substring(indX + 5)
                                        Dim sOBS As Integer = SeatNum.IndexOf("$OBS$")
                                        If sOBS <> -1 Then descFld = SeatNum.Substring(sOBS + 5)
                                        Dim sIX As Integer = SeatNum.IndexOf("$ADA$")
                                        If sIX <> -1 Then descFld = SeatNum.Substring(sIX + 5)
                                        ' find the last # ADA = (first substring in seatnum starting w/#)
                                        sIX = descFld.Length - 1
                                        While sIX >= 0 AndAlso IsNumeric(descFld.Substring(sIX, 1))
                                            sIX -= 1
                                        End While
                                        sIX += 1
                                        ' For $OBS$ seats, descFld changes only when IM_PELRADOR
                                        ' is set, or when the PO prefix was built without row/seat
                                        ' words, in which case that prefix is put in front. indX
                                        ' here is the $PKG$ position, and a value above 0 adds a
                                        ' leading "*".
                                        If sOBS <> -1 Then   ' last char is non-numric and concatinates a TSSID to the seat
                                            bckPgStr = ""
                                            If usePO_Words Then bckPgStr = "PO: "
                                            If useROW_SEAT_Words Then bckPgStr = bckPgStr & "Row " & descFld.Substring(0, sIX) & " Seat " & descFld.Substring(sIX)
                                            If IM_PELRADOR Then
                                                ' IM_PELRADOR separates row and seat with twelve
                                                ' spaces instead of words.
                                                descFld = IIf(indX > 0, "*", "") & descFld.Substring(0, sIX) & "            " & descFld.Substring(sIX)
                                            Else
                                                If bckPgStr.IndexOf("Row") = -1 Then descFld = bckPgStr & descFld
                                            End If
                                        Else
                                            ' For other seats, "K12" prints as "Row K Seat 12"
                                            ' with useROW_SEAT_Words, as "K" and "12" separated by
                                            ' twelve spaces with IM_PELRADOR, and unchanged
                                            ' otherwise, each with "*" for package seats.
                                            If useROW_SEAT_Words Then
                                                descFld = IIf(indX > 0, "*", "") & "Row " & descFld.Substring(0, sIX) & " Seat " & descFld.Substring(sIX)
                                            ElseIf IM_PELRADOR Then
                                                descFld = IIf(indX > 0, "*", "") & descFld.Substring(0, sIX) & "            " & descFld.Substring(sIX)
                                            Else
                                                descFld = IIf(indX > 0, "*", "") & descFld
                                            End If

                                        End If
                                    End If
                                Case 4 'Performance Time (Key Word)	
                                    ' The last eight characters of the performance text are parsed
                                    ' as a time. For example, "07:30 PM" prints as "7:30PM".
                                    descFld = Format(CDate(SeatRow.Substring(SeatRow.Length - 8, 8)), "h:mmtt")
                                Case 5 '  Seat Section Name  		
                                    descFld = theSectinDesc
                                Case 6 ' Seat Price 'Enter Seat Price:
                                    ' Reserved rows show "RSRVD" instead of a price. Otherwise the
                                    ' text from the last "(" is taken, its first two characters
                                    ' (the parenthesis and a one-character currency symbol) are
                                    ' dropped, and Val stops at the closing parenthesis. For
                                    ' example, "($25.00)" gives 25, formatted as currency.
                                    If List1.SelectedItems(j).ToString.Substring(9, 5) = "RSRVD" Then
                                        descFld = "RSRVD"
                                    Else
                                        descFld = List1.SelectedItems(j).Substring(List1.SelectedItems(j).lastIndexOf("("))
                                        descFld = Format(Val(descFld.Substring(2)), "currency")
                                    End If
                                Case 28 ' Allocated Amount  	 '   Uses discount-allowance?
                                    ' The allocated amount always comes from price model 1 of the
                                    ' show, whatever the seat's own model is.
                                    aRS = theDBClass.getDatasetSubset(CInt(1), "SELECT [AllocAmount1] FROM [PriceModels_" _
                                                 & thePCname & "] WHERE [ModelID]=1", "")
                                    If theDBClass.DBErrorString <> "" Then
                                        MsgBox("There was an error retrieving the ALLOCATED AMOUNT: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                        Exit Sub
                                    End If
                                    If Not aRS Is Nothing AndAlso aRS.Tables(0).Rows.Count <> 0 Then
                                        descFld = aRS.Tables(0).Rows(0).Item("AllocAmount1")
                                        aRS.Clear() : aRS.Dispose() : aRS = Nothing
                                    End If
                                Case 23  '  Facility & Customer Fee  (key word)   	'Enter Facility & Customer Fee:
                                    ' The fee is the row text from ServiceChargeOffset to its end,
                                    ' formatted as currency.
                                    descFld = Format(List1.SelectedItems(j).ToString.Substring(ServiceChargeOffset), "currency")
                                Case 7  ' Purchaser's First Name 
                                    descFld = FName
                                Case 8  ' Purchaser's  Address Line
                                    descFld = FAddr
                                Case 9  '  Address 2 Line 
                                    descFld = FAddr2
                                Case 10  '  City & State
                                    descFld = TCity
                                Case 11  '  Zip Code
                                    descFld = SoldFor
                                Case 14 ' Credit Card Number 
                                    descFld = crd_Nmbr

                                Case 15 ' "This Is Your Receipt"
                                    descFld = "This Is Your Receipt"

                                Case 16 '  DiscountString
                                    descFld = thePKGname
                                Case 25 '  "Price Category Name"
                                    descFld = theShowInfo
                                Case 13 ' PackageName 
                                    descFld = SectionName
                                Case 18 ' ShowField1 
                                    ' Each ShowTicketField object runs its own query per ticket; a
                                    ' missing show row prints empty.
                                    aRS = theDBClass.getDatasetSubset(CInt(1), "SELECT [ShowTicketField1] FROM [theShows] WHERE [ShowID]=" & fixedPerf, "")
                                    If theDBClass.DBErrorString <> "" Then
                                        MsgBox("There was an error retrieving PROJECT INFO: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                        Exit Sub
                                    End If
                                    descFld = ""
                                    If Not aRS Is Nothing AndAlso aRS.Tables(0).Rows.Count <> 0 Then
                                        descFld = aRS.Tables(0).Rows(0).Item("ShowTicketField1")
                                        aRS.Clear() : aRS.Dispose() : aRS = Nothing
                                    End If
                                Case 19 ' ShowField2 
                                    aRS = theDBClass.getDatasetSubset(CInt(1), "SELECT [ShowTicketField2] FROM [theShows] WHERE [ShowID]=" & fixedPerf, "")
                                    If theDBClass.DBErrorString <> "" Then
                                        MsgBox("There was an error retrieving PROJECT INFO: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                        Exit Sub
                                    End If
                                    descFld = ""
                                    If Not aRS Is Nothing AndAlso aRS.Tables(0).Rows.Count <> 0 Then
                                        descFld = aRS.Tables(0).Rows(0).Item("ShowTicketField2")
                                        aRS.Clear() : aRS.Dispose() : aRS = Nothing
                                    End If
                                Case 20 ' ShowField3 
                                    aRS = theDBClass.getDatasetSubset(CInt(1), "SELECT [ShowTicketField3] FROM [theShows] WHERE [ShowID]=" & fixedPerf, "")
                                    If theDBClass.DBErrorString <> "" Then
                                        MsgBox("There was an error retrieving PROJECT INFO: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                        Exit Sub
                                    End If
                                    descFld = ""
                                    If Not aRS Is Nothing AndAlso aRS.Tables(0).Rows.Count <> 0 Then
                                        descFld = aRS.Tables(0).Rows(0).Item("ShowTicketField3")
                                        aRS.Clear() : aRS.Dispose() : aRS = Nothing
                                    End If
                                Case 21 ' ShowField4 
                                    aRS = theDBClass.getDatasetSubset(CInt(1), "SELECT [ShowTicketField4] FROM [theShows] WHERE [ShowID]=" & fixedPerf, "")
                                    If theDBClass.DBErrorString <> "" Then
                                        MsgBox("There was an error retrieving PROJECT INFO: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                        Exit Sub
                                    End If
                                    descFld = ""
                                    If Not aRS Is Nothing AndAlso aRS.Tables(0).Rows.Count <> 0 Then
                                        descFld = aRS.Tables(0).Rows(0).Item("ShowTicketField4")
                                        aRS.Clear() : aRS.Dispose() : aRS = Nothing
                                    End If
                                Case 17 '  PerfomanceDateShort
                                    descFld = Format(CDate(SeatRow.Substring(4)), "MM/dd/yyyy")
                                Case 22 ' Purchaser's  Last Name
                                    descFld = LName
                                Case 24 'for zalvinia image in text box
                                    descFld = "DO_ZALVINIA_IMAGE"
                            End Select
                            ' PRINT THE item's  value - descFld
                            If descFld = "DO_ZALVINIA_IMAGE" Then
                                Dim sB As New PictureBox
                                doImageGet(sB, CurTTID)
                                AxViewPro1.ObjectWidth = TwipsFromPixelsX(sB.Width) 'since object and thus its image gets stretched by viewpro - reset to orig pix dimensions
                                AxViewPro1.ObjectHeight = TwipsFromPixelsY(sB.Height)
                                AxViewPro1.CurrentX = sB.Left
                                AxViewPro1.CurrentX += leftMargin * 1440
                                AxViewPro1.CurrentY = sB.Top
                                AxViewPro1.CurrentY += topMargin * 1440
                                AxViewPro1.Picture = sB.Image
                                Continue For
                            End If
                            ' Assigning CalcTextWidth measures the text into ObjectWidth, which
                            ' the centering below depends on.
                            AxViewPro1.CalcTextWidth = descFld
                            ' Any justification other than Left is centred in the template box.
                            ' For example, X 1000, box width 2000 and text width 800 give 1000 +
                            ' 1000 − 400 = 1600.
                            If swDt.Tables(0).Rows(i).Item("ObjJustify") = HorizontalAlignment.Left Then
                                AxViewPro1.CurrentX = swDt.Tables(0).Rows(i).Item("ObjLocationX")
                            Else
                                AxViewPro1.CurrentX = swDt.Tables(0).Rows(i).Item("ObjLocationX") + (0.5 * swDt.Tables(0).Rows(i).Item("objSizeWidth")) - (0.5 * AxViewPro1.ObjectWidth)
                            End If
                            ' Template positions exclude the page margins, so the margins in twips
                            ' are added to both coordinates.
                            AxViewPro1.CurrentX += leftMargin * 1440
                            AxViewPro1.CurrentY = swDt.Tables(0).Rows(i).Item("ObjLocationY")
                            AxViewPro1.CurrentY += topMargin * 1440
                            AxViewPro1.Text = descFld

                        Next
                    End If
                End If
            Next
            ' The document is closed once after all rows, so every ticket page goes into one print
            ' job.
            AxViewPro1.EndDoc()
            ' swDt is Nothing when no template was loaded, and the resulting error is swallowed
            ' here.
            Try
                swDt.Clear()
                swDt.Dispose()
                swDt = Nothing
            Catch ex As Exception
            End Try
            ' Pages are printed only after at least one row reached page setup; the dialog lets
            ' the user choose a printer before pages 1 through TotalPages go out.
            If prntDialogSkip Then ' if NO printing was executed - skip the PRINTER DIALOG and PRINT processes.
                AxViewPro1.CurrentPage = 1
                AxViewPro1.PrintDialog = enumPrintDialog.VPR_PDSHOW
                AxViewPro1.PrintPages(1, AxViewPro1.TotalPages)
            End If
        End If
        ' Receipts are printed for each run of consecutive selected rows with the same
        ' 10-character sale field. Rows with equal fields that are not next to each other produce
        ' separate receipts.
        If rbRCPT0.Checked Or rbRCPT2.Checked Then  'add to the print-list
            descFld = ""
            For j = 0 To List1.SelectedItems.Count - 1
                If j = 0 Then
                    saleDiscount = 0
                    descFld = List1.SelectedItems(j).ToString.Substring(TotalSaleOffset, 10)
                Else
                    ' When the field changes, the previous run's receipt is printed before
                    ' tracking the new value. The field must contain at least two "|" separators,
                    ' since parts 0–2 are read.
                    If descFld <> List1.SelectedItems(j).ToString.Substring(TotalSaleOffset, 10) Then
                        Dim sepArr() As Char = {"|"}
                        Dim parts() As String = descFld.Split(sepArr)
                        ' The three parts are summed into the receipt total. For example,
                        ' "12.5|1.5|0" gives 14, and because part 2 is 0 no card number is
                        ' printed.
                        ServCharge = Val(parts(0)) + Val(parts(1)) + Val(parts(2))
                        If Val(parts(2)) <> 0 Then
                            PrintReceiptTicket(ServCharge, "This Is Your Receipt", crd_Nmbr)
                        Else
                            PrintReceiptTicket(ServCharge, "This Is Your Receipt", "")
                        End If
                        descFld = List1.SelectedItems(j).ToString.Substring(TotalSaleOffset, 10)
                    Else
                        Continue For
                    End If
                End If
            Next
            ' The loop only prints a receipt when the field changes, so the last run, or the only
            ' one, is printed here.
            Dim strarr() As Char = {"|"}
            Dim ss() As String = descFld.Split(strarr)
            ServCharge = Val(ss(0)) + Val(ss(1)) + Val(ss(2))
            ' A nonzero third amount prints the masked card number on the receipt.
            If Val(ss(2)) <> 0 Then
                PrintReceiptTicket(ServCharge, "This Is Your Receipt", crd_Nmbr)
            Else
                PrintReceiptTicket(ServCharge, "This Is Your Receipt", "")
            End If
        End If

        ' The loop bound is fixed at the starting count, and each pass deselects whichever
        ' selected row is now first, so all rows end up deselected.
        For j = 0 To List1.SelectedItems.Count - 1
            List1.SetSelected(List1.SelectedIndices(0), False)
        Next

        Finally
            Me.Enabled = True
        End Try

    End Sub
End Class
