' Lays out and prints the admission tickets of a package sale, then optionally a second ticket
' built from a separate template and a customer mailing sheet. PrintTickets first reads the
' buyer's name, address and last four card digits. It then walks the performances in PerfList and,
' inside each, the seat rows of List1. For each seat it looks up the price, general-admission
' flag, template, promo text, price category and section, logs a TICKET_PRINT transaction and
' draws one page on AxViewPro1. The second document reuses the summed ALLOC_PRICE and the customer
' strings, and SqlLiteral quotes the text spliced into every SQL string.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Math
Partial Public Class frmSellPKG
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds all seat pages in one AxViewPro1 document. StartDoc runs on the first page, NewPage
    ''' on each later one, and EndDoc and PrintPages run only after both loops end, so every page
    ''' prints in one job. Any database error shows a message and leaves at once; pages built before
    ''' that are never printed.
    ''' </summary>
    Private Sub PrintTickets()
        Dim TICKET_TEMPLATE_ID As Integer
        Dim ALLOC_PRICE As Decimal
        Dim GCustFullName As String = ""
        Dim GCustAddLine1 As String = ""
        Dim GCustAddLine2 As String = ""
        Dim GCustCityStZip As String = ""
        Dim GZIP As String = ""
        Dim GRowLetter As String = ""
        Dim MyBarCodeString As String
        Dim GFieldString As String = ""
        Dim GLastName As String = ""
        Dim GFName As String = ""
        Dim GROWCHAR As String = ""
        ' Marks the first page. It is -1 until StartDoc has run, then 0, so later seats call
        ' NewPage instead.
        Dim JUSTGOTCHA As Integer = -1
        Dim gPMname As String
        Dim eRToke As Integer
        Dim theLEN As Integer
        Dim gCCnumber As String
        Dim gCDesc As String = ""
        Dim gCDescSAVE As String = ""
        ' Decrypts the stored card number so its last four digits can be printed.
        Dim gECOMStuff As cypher = New cypher
        Dim gPriceCat As String = ""
        Dim gMyline1 As String
        Dim gMyCArray() As String
        Dim i, j, k, q, c As Integer
        Dim wholeG As DataSet
        Dim gAllocAmount As Decimal
        Dim gQty As Integer
        Dim gAMid As Integer
        Dim scrTMP As DataSet
        Dim gAllocShow As String
        Dim gAGuess As String = ""
        Dim gTGuess As String = ""
        Dim gPrice As String = ""
        Dim GGTickName As String = ""
        Dim GDescription As String = ""
        Dim GSectionID As Integer
        Dim GSecDesc As String = ""
        Dim TicketHeight, TICKET_LENGTH As Double
        Dim TOP_MARGIN, LEFT_MARGIN As Decimal
        Dim GCCNum As String = ""
        Dim gCCExpire As String = ""
        ' Customer strings are read once here and shared by the admission pages and the second
        ' ticket.
        Dim gTagPos, gFoundPos As Integer


        ' CustomerID -1 or 0 means no customer is attached. The ticket then reads "Fast Sale" with
        ' last name "FS", which also feeds the scan-number registration below.
        If glbCustomerID = -1 Or glbCustomerID = 0 Then
            GCustFullName = "Fast Sale"
            GLastName = "FS"
            GCustAddLine1 = ""
            GCustAddLine2 = ""
            GCustCityStZip = ""
            GZIP = ""
        Else
            '*******************
            'get the CUSTOMERs first name and last name for the tickets.
            scrTMP = New DataSet
            ' Customer database (index 0), unlike the show tables, which use index 1.
            scrTMP = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & glbCustomerID, "")
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Exit Sub
            End If

            If Not (scrTMP Is Nothing) Then
                ' With no customer row, every name and address string stays empty, and no card
                ' digits are read.
                If scrTMP.Tables(0).Rows.Count = 0 Then
                Else
                    GCustFullName = scrTMP.Tables(0).Rows(0).Item("FirstName") & " " & scrTMP.Tables(0).Rows(0).Item("LastName")
                    GLastName = scrTMP.Tables(0).Rows(0).Item("LastName")
                    GFName = scrTMP.Tables(0).Rows(0).Item("FirstName")
                    ' An address is printed only when both AddLine1 and MAddLine1 are present. If
                    ' either is null, all address strings stay empty.
                    If IsDBNull(scrTMP.Tables(0).Rows(0).Item("AddLine1")) Then
                    Else
                        If IsDBNull(scrTMP.Tables(0).Rows(0).Item("MAddLine1")) Then
                        Else
                            ' A mailing address that differs from the billing one wins. When the
                            ' two first lines match, the City/State/Zip of the billing fields are
                            ' used. GCustCityStZip holds only "City, State", and the zip goes to
                            ' GZIP.
                            If scrTMP.Tables(0).Rows(0).Item("AddLine1") <> scrTMP.Tables(0).Rows(0).Item("MAddLine1") Then
                                GCustAddLine1 = scrTMP.Tables(0).Rows(0).Item("MAddLine1")
                                GCustCityStZip = scrTMP.Tables(0).Rows(0).Item("MCity") & ", " & scrTMP.Tables(0).Rows(0).Item("MState")
                                GZIP = scrTMP.Tables(0).Rows(0).Item("MZip")
                                If IsDBNull(scrTMP.Tables(0).Rows(0).Item("MAddLine2")) Then
                                Else
                                    GCustAddLine2 = scrTMP.Tables(0).Rows(0).Item("MAddLine2")
                                End If
                            Else
                                GCustAddLine1 = scrTMP.Tables(0).Rows(0).Item("AddLine1")
                                GCustCityStZip = scrTMP.Tables(0).Rows(0).Item("City") & ", " & scrTMP.Tables(0).Rows(0).Item("State")
                                GZIP = scrTMP.Tables(0).Rows(0).Item("Zip")
                                If IsDBNull(scrTMP.Tables(0).Rows(0).Item("AddLine2")) Then
                                Else
                                    GCustAddLine2 = scrTMP.Tables(0).Rows(0).Item("AddLine2")
                                End If
                            End If
                        End If
                    End If
                    ' AmountTendered is a "|"-separated record. Its third field, other than "0",
                    ' is taken as a card payment. The string needs at least three fields or the
                    ' index fails.
                    gMyCArray = AmountTendered.Split("|"c)
                    If gMyCArray(2) <> "0" Then
                        If IsDBNull(scrTMP.Tables(0).Rows(0).Item("CreditCardNumber")) Then
                        Else
                            gCCnumber = gECOMStuff.DecryptString(scrTMP.Tables(0).Rows(0).Item("CreditCardNumber"), "<DECRYPT_PASSWORD>", "<DECRYPT_KEY>")
                            ' Keeps only the last four characters, so "4111111111111111" prints as
                            ' "xxxx-xxxx-xxxx-1111". The decrypted text needs at least four
                            ' characters.
                            GCCNum = "xxxx-xxxx-xxxx-" & gCCnumber.Substring(gCCnumber.Length - 4)
                            gCCExpire = scrTMP.Tables(0).Rows(0).Item("CardExpires")
                        End If
                    End If

                    scrTMP.Clear()
                    scrTMP.Dispose()
                    scrTMP = Nothing
                End If
            End If
        End If
        '**********
        For q = 0 To (PerfList.Items.Count - 1) 'go thru all the selected perfs

            ' A PerfList entry is "~"-separated. Its trimmed first field is the show name that
            ' suffixes the per-show tables, such as PriceModels_<show>.
            gMyCArray = PerfList.Items.Item(q).ToString.Split("~"c)
            gAllocShow = gMyCArray(0).Trim

            ' Each seat is priced by its own allocation: its List1 row gives the model and quantity.
            For c = 0 To (List1.Items.Count - 1)
            '/////////////////////
            gMyCArray = List1.Items.Item(c).ToString.Split("|"c)
            ' A List1 seat row is "|"-separated: field 1 the price model, field 2 the quantity and
            ' field 3 the ctlImage index of the seat. Val turns empty or non-numeric text into 0.
            gAMid = Val(gMyCArray(1))
            gQty = Val(gMyCArray(2))


            scrTMP = New DataSet

            ' The quantity picks the column, so 3 reads AllocAmount3. A quantity of 0 falls back
            ' to AllocAmount1.
            scrTMP = theDBClass.getDatasetSubset(1, "SELECT [AllocAmount" & IIf(gQty = 0, 1, gQty) & "] FROM [PriceModels_" & gAllocShow & "] WHERE [ModelID]=" & gAMid, "")
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the ALLOCATIONs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Exit Sub
            End If

            ' An unknown model falls back to ModelID 1. If that is also missing, gAllocAmount
            ' keeps the value from the previous seat, or 0 on the first.
            If scrTMP Is Nothing OrElse scrTMP.Tables(0).Rows.Count = 0 Then
                '/////////////////////
                scrTMP = New DataSet

                scrTMP = theDBClass.getDatasetSubset(1, "SELECT [AllocAmount" & IIf(gQty = 0, 1, gQty) & "] FROM [PriceModels_" & gAllocShow & "] WHERE [ModelID]=1", "")
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the ALLOCATIONs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Exit Sub
                End If

                If Not (scrTMP Is Nothing) Then
                    If scrTMP.Tables(0).Rows.Count <> 0 Then
                        gAllocAmount = scrTMP.Tables(0).Rows(0).Item("AllocAmount" & IIf(gQty = 0, 1, gQty))

                        scrTMP.Clear()
                        scrTMP.Dispose()
                        scrTMP = Nothing

                    End If
                End If
            Else
                ' Found on the first try. The dataset is released at once so scrTMP can be reused
                ' for the next query.
                gAllocAmount = scrTMP.Tables(0).Rows(0).Item("AllocAmount" & IIf(gQty = 0, 1, gQty))
                scrTMP.Clear()
                scrTMP.Dispose()
                scrTMP = Nothing
            End If

                gMyCArray = List1.Items.Item(c).ToString.Split("|"c)
                ' i keeps the seat row's model number and becomes the first part of the bar code
                ' text.
                i = gMyCArray(1)
                gCDesc = ctlImage(gMyCArray(3)).KnownAs

                ' gCDescSAVE keeps the plain seat label for the section lookup, while gCDesc may
                ' gain the "$PKG$" tag that is logged and parsed on the ticket.
                gCDescSAVE = gCDesc

                '   8-24-10
                If (gCDesc.IndexOf("$PKG$") = -1) And (isOTFPKG = False) Then      ' handles already printing $PKG$ on matrix template 
                    gCDescSAVE = gCDesc
                    gCDesc = "$PKG$" & gCDesc
                End If

                ' A seat whose PriceQuote is "R" ends the seat loop for this performance. Control
                ' falls through to NextPerf, so the remaining seats of that performance get no
                ' page.
                If ctlImage(gMyCArray(3)).PriceQuote = "R" Then
                    Exit For
                End If

                ' gAGuess is the show name and gTGuess the performance text; the date and time
                ' fields and the bar code lookup cut them by fixed positions.
                gMyCArray = PerfList.Items.Item(q).ToString.Split("~"c)
                gAGuess = gMyCArray(0).Trim
                gTGuess = gMyCArray(1).Trim

                ' For a regular package the price is the allocation read above, and the HList2
                ' entry of the same index gives, after "~" then "|" splitting, the fields whose
                ' index 1 is the PerfID.
                If isOTFPKG = False Then
                    gPrice = gAllocAmount

                    '/////////////////////
                    gMyCArray = HList2.Items.Item(q).ToString.Split("~"c)
                    gMyline1 = gMyCArray(1).Trim
                    gMyCArray = gMyline1.Split("|"c)
                Else
                    scrTMP = New DataSet

                    ' For an on-the-fly package, the chart table for this performance (theCharts
                    ' is indexed from 1, hence q + 1) gives the seat's price model by its label.
                    scrTMP = theDBClass.getDatasetSubset(1, "SELECT [PriceModel] FROM [" & theCharts(q + 1) & "] WHERE [KnownAs]='" & SqlLiteral(gCDesc) & "'", "")
                    If theDBClass.DBErrorString <> "" Then
                        MsgBox("There was an error retrieving the PRICE_MODELs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        Exit Sub
                    End If

                    If Not (scrTMP Is Nothing) Then
                        If scrTMP.Tables(0).Rows.Count <> 0 Then
                            ' If the chart has no row for this seat, gAMid keeps the model read
                            ' from its List1 row.
                            gAMid = scrTMP.Tables(0).Rows(0).Item("PriceModel")
                            scrTMP.Clear()
                            scrTMP.Dispose()
                            scrTMP = Nothing

                        End If
                    End If

                    ' ''////////////////////////////////////////////////
                    gMyCArray = List1.Items.Item(c).ToString.Split("|"c)
                    gQty = Val(gMyCArray(2))


                    scrTMP = New DataSet
                    ' The OTF price is the Category<qty> column of the model, with the same 0-to-1
                    ' fallback as the allocation columns. If no row is found, gPrice keeps its
                    ' prior value.
                    scrTMP = theDBClass.getDatasetSubset(1, "SELECT [Category" & IIf(gQty = 0, 1, gQty) & "] FROM [PriceModels_" & gAGuess & "] WHERE [ModelID]=" & gAMid, "")
                    If theDBClass.DBErrorString <> "" Then
                        MsgBox("There was an error retrieving the PRICE_MODELs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        Exit Sub
                    End If

                    If Not (scrTMP Is Nothing) Then
                        If scrTMP.Tables(0).Rows.Count <> 0 Then
                            gPrice = scrTMP.Tables(0).Rows(0).Item("Category" & IIf(gQty = 0, 1, gQty))
                            scrTMP.Clear()
                            scrTMP.Dispose()
                            scrTMP = Nothing
                        End If
                    End If

                    ' Leaves gMyCArray holding the OTFList fields, so later lookups use index 2
                    ' for the PerfID.
                    gMyCArray = OTFList(q + 1).Split("_"c)
                End If

                ' Sums the price of each seat that reaches this point, including seats whose page
                ' is later cut short by the bar code jump. The total, less DiscountValue, prints
                ' on the second ticket. Option Strict Off lets the string gPrice add to a Decimal.
                ALLOC_PRICE = ALLOC_PRICE + gPrice

                'GET GENERAL_ADM
                thisIsGeneralAdmission = False 'initializes value to show


                scrTMP = New DataSet
                ' The PerfID is the HList2 field gMyCArray(1), or the OTFList field gMyCArray(2)
                ' of "SC_<Show>_<PerfID>".
                scrTMP = theDBClass.getDatasetSubset(1, "SELECT [GeneralAdmission] FROM [" & gAGuess & "] WHERE [PerfID]=" & gMyCArray(IIf(isOTFPKG, 2, 1)), "")
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the GENERAL_ADM: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Exit Sub
                End If

                If Not (scrTMP Is Nothing) Then
                    If scrTMP.Tables(0).Rows.Count <> 0 Then
                        If scrTMP.Tables(0).Rows(0).Item("GeneralAdmission") Then
                            thisIsGeneralAdmission = True
                        End If
                        scrTMP.Clear()
                        scrTMP.Dispose()
                        scrTMP = Nothing
                    End If
                End If


                '///////////////////
                'get the TICKET_TEMPLATE_ID
                scrTMP = New DataSet

                ' Show settings are keyed by "<show>_1" in theShows. The template id and ticket
                ' name keep their previous values if no row matches.
                scrTMP = theDBClass.getDatasetSubset(1, "SELECT [theShows], [ShowTicketName], [ShowTicketTemplateID] FROM [theShows] WHERE [theShows]='" & SqlLiteral(gAGuess) & "_1'", "")
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the theSHOWs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Exit Sub
                End If

                If Not (scrTMP Is Nothing) Then
                    If scrTMP.Tables(0).Rows.Count <> 0 Then
                        TICKET_TEMPLATE_ID = scrTMP.Tables(0).Rows(0).Item("ShowTicketTemplateID")
                        GGTickName = scrTMP.Tables(0).Rows(0).Item("ShowTicketName")
                        scrTMP.Clear()
                        scrTMP.Dispose()
                        scrTMP = Nothing

                    End If
                End If

                'get the PROMO_DESC
                scrTMP = New DataSet

                ' The promo description comes from PriceModels_<show> for the PrModel of the
                ' ctlImage entry picked by the PerfID field of gMyCArray.
                If isOTFPKG Then
                    scrTMP = theDBClass.getDatasetSubset(1, "SELECT [Description] FROM [PriceModels_" & gAGuess & "] WHERE [ModelID]=" & ctlImage(gMyCArray(2)).PrModel, "")
                Else
                    scrTMP = theDBClass.getDatasetSubset(1, "SELECT [Description] FROM [PriceModels_" & gAGuess & "] WHERE [ModelID]=" & ctlImage(gMyCArray(1)).PrModel, "")
                End If

                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the DESCRIPTIONs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Exit Sub
                End If

                If Not (scrTMP Is Nothing) Then
                    If scrTMP.Tables(0).Rows.Count <> 0 Then
                        GDescription = scrTMP.Tables(0).Rows(0).Item("Description")
                        scrTMP.Clear()
                        scrTMP.Dispose()
                        scrTMP = Nothing
                    End If
                End If
                'get the PRICE_CATEGORY
                scrTMP = New DataSet

                ' Only the first row of the category names table is read.
                scrTMP = theDBClass.getDatasetSubset(1, "SELECT * FROM [PrModelCategoryNames_" & gAGuess & "]", "")
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the PRICE_CATs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")

                    Exit Sub
                End If

                If Not (scrTMP Is Nothing) Then
                    If scrTMP.Tables(0).Rows.Count <> 0 Then
                        Try
                            ' Unlike the price lookups, gQty is used as is here, so a quantity of
                            ' 0 asks for Category0Name. A missing column throws, the exception is
                            ' swallowed, and gPriceCat keeps its previous value.
                            gPriceCat = scrTMP.Tables(0).Rows(0).Item("Category" & gQty & "Name")
                        Catch ex As Exception
                        End Try
                        scrTMP.Clear()
                        scrTMP.Dispose()
                        scrTMP = Nothing
                    End If
                End If
                'get the SECTION_ID & AISLE_IND
                scrTMP = New DataSet


                ' The seat chart table is SC_<show>_<PerfID>. OTF seats are stored under their
                ' label prefixed with "$OTF$", so the prefix is added to the untagged label kept
                ' in gCDescSAVE.
                scrTMP = theDBClass.getDatasetSubset(1, "SELECT [SectionID], [AisleIndicator] FROM [SC_" & gAGuess & "_" & gMyCArray(IIf(isOTFPKG, 2, 1)) & "] WHERE [KnownAs]='" & SqlLiteral(IIf(isOTFPKG, "$OTF$", "") & gCDescSAVE) & "'", "")
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the SECTIONs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Exit Sub
                End If

                If Not (scrTMP Is Nothing) Then
                    If scrTMP.Tables(0).Rows.Count <> 0 Then
                        GSectionID = scrTMP.Tables(0).Rows(0).Item("SectionID")
                        ' AisleIndicator is a number turned into a capital letter: 1 gives "A"
                        ' (Chr 65), 2 gives "B".
                        GRowLetter = Chr(64 + scrTMP.Tables(0).Rows(0).Item("AisleIndicator"))
                        scrTMP.Clear()
                        scrTMP.Dispose()
                        scrTMP = Nothing
                    End If
                End If
                'get the GSecDesc
                scrTMP = New DataSet
                ' Runs with whatever GSectionID holds. If the chart lookup found no row, that is
                ' the previous seat's value, which the seat-label parsing below may have
                ' overwritten with a scratch index.
                scrTMP = theDBClass.getDatasetSubset(1, "SELECT [SectionDesc] FROM [TheaterSections] WHERE [SectionID]=" & GSectionID, "")
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the SECTION_DESC: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Exit Sub
                End If

                If Not (scrTMP Is Nothing) Then
                    If scrTMP.Tables(0).Rows.Count <> 0 Then
                        GSecDesc = scrTMP.Tables(0).Rows(0).Item("SectionDesc")
                        scrTMP.Clear()
                        scrTMP.Dispose()
                        scrTMP = Nothing
                    End If
                End If
                '***********

                If JUSTGOTCHA <> 0 Then
                    AxViewPro1.StartDoc()
                    JUSTGOTCHA = 0

                    AxViewPro1.ObjectMarginHorz = 0
                    AxViewPro1.ObjectMarginVert = 0
                    AxViewPro1.MarginTop = 0
                    AxViewPro1.MarginLeft = 0
                    AxViewPro1.MarginRight = 0
                    AxViewPro1.MarginBottom = 0
                Else
                    AxViewPro1.NewPage()
                End If
                ' Margins are set again after NewPage, so each new page also starts with zero
                ' margins.
                AxViewPro1.ObjectMarginHorz = 0
                AxViewPro1.ObjectMarginVert = 0
                AxViewPro1.MarginTop = 0
                AxViewPro1.MarginLeft = 0
                AxViewPro1.MarginRight = 0
                AxViewPro1.MarginBottom = 0
                '*******************************************************************
                'build up the ADMISSION TICKET
                '*******************************************************************
                scrTMP = New DataSet

                ' Template geometry lives in a separate Tickets database. Height, Width and the
                ' margins are in inches and are turned into twips by the factor 1440.
                scrTMP = theDBClass.getGlbDataset("MT_DBases\Tickets.mdb", "SELECT * FROM [ttemplateIDs] WHERE [anID]=" & TICKET_TEMPLATE_ID)
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the TICKET_TEMPLATE: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Exit Sub
                End If

                TicketHeight = scrTMP.Tables(0).Rows(0).Item("Height")
                TICKET_LENGTH = scrTMP.Tables(0).Rows(0).Item("Width")
                TOP_MARGIN = scrTMP.Tables(0).Rows(0).Item("TopMargin")
                LEFT_MARGIN = scrTMP.Tables(0).Rows(0).Item("LeftMargin")
                AxViewPro1.PageSize = iconHeight

                ' With DONOTSET_PAPERSIZE only the orientation is forced, and the page size is
                ' left as it is.
                If DONOTSET_PAPERSIZE Then
                    AxViewPro1.Orientation = 1
                Else
                    ' A ticket wider than it is tall prints in orientation 1, with its length
                    ' mapped to PageHeight. For example, width 5.5 and left margin 0.25 give a
                    ' PageHeight of (5.5 + 0.25) * 1440 = 8280 twips.
                    If TICKET_LENGTH > TicketHeight Then
                        AxViewPro1.Orientation = 1      'wide print
                        AxViewPro1.PageHeight = (TICKET_LENGTH * 1440) + (LEFT_MARGIN * 1440)
                        AxViewPro1.PageWidth = (TicketHeight * 1440) + (TOP_MARGIN * 1440)
                    Else
                        AxViewPro1.Orientation = 0      'portrait print
                        AxViewPro1.PageHeight = (TicketHeight * 1440) + (TOP_MARGIN * 1440)
                        AxViewPro1.PageWidth = (TICKET_LENGTH * 1440) + (LEFT_MARGIN * 1440)
                    End If
                End If


                ' Login level 1 is logged as ADMIN, and any other level as USER.
                If LoginLevel = 1 Then
                    gPMname = "ADMIN"
                Else
                    gPMname = "USER"
                End If

                ' One TICKET_PRINT row is written per seat page before the page is drawn, so it is
                ' logged even if the page is later cut short. Seats carries the tagged gCDesc, and
                ' Amount and OrigSaleAmount carry DiscountValue and the raw AmountTendered record.
                theDBClass.doTransaction("INSERT INTO [Transactions] ([Timestamp],[TransType], [LoginLevel], [LoginName], [Amount], [OrigSaleAmount], [CustomerID], [Seats], [Show], [Performance] ) VALUES ('" & VB.Format(Now(), "MM/dd/yy hh:mm:ss tt") & "', 'TICKET_PRINT', '" & SqlLiteral(gPMname) & "' ,'" & SqlLiteral(glbLoginName) & "', '" & SqlLiteral(DiscountValue) & "', '" & SqlLiteral(AmountTendered) & "', " & glbCustomerID & ",'" & SqlLiteral(gCDesc) & "','" & SqlLiteral(gAGuess) & "','" & SqlLiteral(gTGuess) & "');")


                scrTMP = New DataSet

                scrTMP = theDBClass.getGlbDataset("MT_DBases\Tickets.mdb", "SELECT * FROM [tickets] WHERE [TicketTemplateID]=" & TICKET_TEMPLATE_ID)
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the TICKETs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Exit Sub
                End If


                If Not (scrTMP Is Nothing) Then
                    If scrTMP.Tables(0).Rows.Count <> 0 Then

                        ' The template rows are copied because scrTMP is reassigned inside the row
                        ' loop, by the bar code, allocation and show-field queries.
                        wholeG = scrTMP.Copy
                        For j = 0 To (wholeG.Tables(0).Rows.Count - 1)
                            '********************
                            GFieldString = ""
                            ' Every object except type 24 (the image) takes its font from the
                            ' template row. Font errors are ignored and the previous font stays;
                            ' the text angle is reset to horizontal.
                            If CInt(wholeG.Tables(0).Rows(j).Item("objTypeID")) <> 24 Then
                                Try
                                    AxViewPro1.FontName = 15
                                    AxViewPro1.SetCustomFontName(wholeG.Tables(0).Rows(j).Item("objFontFace"))
                                    AxViewPro1.FontSize = wholeG.Tables(0).Rows(j).Item("objFontSize")
                                    AxViewPro1.FontBold = wholeG.Tables(0).Rows(j).Item("objFontBold")
                                    AxViewPro1.FontItalic = wholeG.Tables(0).Rows(j).Item("objFontItalic")
                                Catch ex As Exception
                                End Try
                                AxViewPro1.TextAngle = 0
                            End If

                            Select Case CInt(wholeG.Tables(0).Rows(j).Item("objTypeID"))

                                Case 26 'BAR CODE
                                    ' BAR CODE NUMBER
                                    AxViewPro1.FontName = 15 'custom
                                    AxViewPro1.SetCustomFontName("FREE 3 of 9")
                                    AxViewPro1.FontSize = 20
                                    AxViewPro1.FontBold = False
                                    AxViewPro1.FontItalic = False

                                    ' Finds the PerfID whose Performances date equals gTGuess from
                                    ' its fourth character on, using an Access date literal. The
                                    ' code reads Rows(0) without a row-count check.
                                    scrTMP = theDBClass.getDatasetSubset(1, "SELECT [PerfID] FROM [" & gAGuess & "] WHERE [Performances]=#" & gTGuess.Substring(3) & "#", "")

                                    eRToke = scrTMP.Tables(0).Rows(0).Item("PerfID")

                                    ' Registers the seat with getScanID, passing the customer
                                    ' names, tagged seat label, model number and PerfID, and
                                    ' receives the scan number.
                                    theLEN = theDBClass.getScanID("ADD", GLastName, GFName, gCDesc, i, eRToke)

                                    ' getScanID returns -1 when no scan number could be
                                    ' registered. In that case nothing is drawn for the bar code,
                                    ' and the jump goes on with the next performance.
                                    If theLEN = -1 Then GoTo NextPerf
                                    ' With i = 3, PerfID 12 and scan number 4567 the text is
                                    ' "03-12-004567". Each part is zero-padded but not cut, so
                                    ' longer numbers simply widen it.
                                    MyBarCodeString = VB.Format(i, "00") & "-" & VB.Format(eRToke, "00") & "-" & VB.Format(theLEN, "000000")

                                    ' Drawing starts 150 twips below the object's Y, with no
                                    ' template margins added, unlike ordinary text objects.
                                    AxViewPro1.CurrentY = wholeG.Tables(0).Rows(j).Item("objLocationY") + 150
                                    AxViewPro1.CurrentX = wholeG.Tables(0).Rows(j).Item("objLocationX")
                                    AxViewPro1.TextAngle = 900

                                    ' Characters are drawn one at a time. CalcTextWidth measures
                                    ' each into ObjectWidth, and the cursor steps by that width
                                    ' plus 30 before drawing: along X in portrait, and up along Y
                                    ' with the text turned (angle 900) in orientation 1.
                                    For k = 0 To (MyBarCodeString.Length - 1)
                                        GFieldString = MyBarCodeString.Substring(k, 1)
                                        AxViewPro1.CalcTextWidth = GFieldString
                                        If AxViewPro1.Orientation = 0 Then
                                            AxViewPro1.TextAngle = 0
                                            AxViewPro1.CurrentX = AxViewPro1.CurrentX + AxViewPro1.ObjectWidth + 30
                                        Else
                                            AxViewPro1.CurrentY = AxViewPro1.CurrentY - AxViewPro1.ObjectWidth - 30
                                            AxViewPro1.TextAngle = 900
                                        End If
                                        AxViewPro1.Text = GFieldString
                                    Next k
                                    ' GoTo NextSeat leaves the template row loop and goes on with
                                    ' the next seat. No template row after the bar code row is
                                    ' laid out on this page.
                                    GoTo NextSeat

                                Case 12
                                    GFieldString = wholeG.Tables(0).Rows(j).Item("objObjectText")
                                Case 27 'VERTICAL TEXT
                                    GFieldString = wholeG.Tables(0).Rows(j).Item("objObjectText")

                                Case 1
                                    GFieldString = GGTickName

                                Case 2 'Perf Date
                                    ' The performance date starts at the fifth character of
                                    ' gTGuess and prints like "Saturday, March 5, 2011".
                                    GFieldString = VB.Format(CDate(gTGuess.Substring(4)), "dddd, MMMM d, yyyy")
                                Case 3
                                    GFieldString = gCDesc

                                    ' General admission seats print "Gen Adm" instead of a row and
                                    ' seat.
                                    If thisIsGeneralAdmission Then
                                        GFieldString = "Gen Adm"
                                    Else
                                        GFieldString = gCDesc
                                        ' The tags are checked in turn, $OTF$, $PKG$, $OBS$ and
                                        ' $ADA$. Each found tag makes the label the text after it,
                                        ' so a later tag wins. gTagPos keeps the $PKG$ position
                                        ' for the "*" mark and gFoundPos the $OBS$ one. GSectionID
                                        ' is borrowed as a scratch index here.
                                        gTagPos = gCDesc.IndexOf("$OTF$")
                                        If gTagPos <> -1 Then
                                            GFieldString = gCDesc.Substring(gTagPos + 5)
                                        End If
                                        gTagPos = gCDesc.IndexOf("$PKG$")
                                        If gTagPos <> -1 Then
                                            GFieldString = gCDesc.Substring(gTagPos + 5)
                                        End If
                                        gFoundPos = gCDesc.IndexOf("$OBS$")
                                        If gFoundPos <> -1 Then
                                            GFieldString = gCDesc.Substring(gFoundPos + 5)
                                        End If
                                        GSectionID = gCDesc.IndexOf("$ADA$")
                                        If GSectionID <> -1 Then
                                            GFieldString = gCDesc.Substring(GSectionID + 5)
                                        End If
                                        ' The seat number is the trailing run of digits, and
                                        ' everything before it is the row. For example,
                                        ' "$PKG$AA12" leaves "AA12", so GSectionID ends at 2,
                                        ' giving row "AA" and seat "12". An empty label, or one
                                        ' made only of digits, gives an empty row.
                                        GSectionID = Len(GFieldString) - 1

                                        Do While GSectionID >= 0 AndAlso IsNumeric(GFieldString.Substring(GSectionID, 1))
                                            GSectionID = GSectionID - 1
                                        Loop
                                        GSectionID = GSectionID + 1
                                        ' An $OBS$ seat may get a "PO: " prefix and/or a "Row x
                                        ' Seat y" form, both driven by the usePO_Words and
                                        ' useROW_SEAT_Words settings.
                                        If gFoundPos <> -1 Then
                                            GROWCHAR = ""
                                            If usePO_Words Then GROWCHAR = "PO: "
                                            If useROW_SEAT_Words Then GROWCHAR = GROWCHAR & "Row " & GFieldString.Substring(0, GSectionID) & " Seat " & GFieldString.Substring(GSectionID)

                                            If IM_PELRADOR Then
                                                ' IM_PELRADOR separates row and seat by twelve
                                                ' spaces, so "AA12" prints as "AA            12". A
                                                ' "*" is added only when "$PKG$" sits after the
                                                ' start of gCDesc (position above 0).
                                                GFieldString = IIf(gTagPos > 0, "*", "") & GFieldString.Substring(0, GSectionID) & "            " & GFieldString.Substring(GSectionID)
                                            Else
                                                ' GROWCHAR is prepended only when it contains no
                                                ' "Row". With useROW_SEAT_Words set, the Row/Seat
                                                ' text built above replaces the label.
                                                If GROWCHAR.IndexOf("Row") = -1 Then
                                                    GFieldString = GROWCHAR & GFieldString
                                                Else
                                                    GFieldString = GROWCHAR
                                                End If
                                            End If
                                        Else
                                            If useROW_SEAT_Words Then
                                                ' "AA12" becomes "Row AA Seat 12", with the same "*"
                                                ' rule as the IM_PELRADOR form.
                                                GFieldString = IIf(gTagPos > 0, "*", "") & "Row " & GFieldString.Substring(0, GSectionID) & " Seat " & GFieldString.Substring(GSectionID)
                                            Else
                                                If IM_PELRADOR Then
                                                    GFieldString = IIf(gTagPos > 0, "*", "") & GFieldString.Substring(0, GSectionID) & "            " & GFieldString.Substring(GSectionID)
                                                Else
                                                    GFieldString = IIf(gTagPos > 0, "*", "") & GFieldString
                                                End If
                                            End If
                                        End If
                                    End If

                                Case 4 'Perf Time
                                    ' The time is the last seven characters of gTGuess, which must
                                    ' parse as a time. "7:30 PM" prints as "7:30PM".
                                    GFieldString = VB.Format(CDate(gTGuess.Substring(gTGuess.Length - 7)), "h:mmtt")

                                Case 5
                                    GFieldString = GSecDesc

                                Case 6 'Allocated PRICE
                                    ' The per-seat price is formatted as local currency, so 45
                                    ' prints as "$45.00" under a US locale.
                                    GFieldString = VB.Format(CDec(gPrice), "currency")

                                Case 28 'INDIV ALLOC
                                    ' gAMid is the model read for this seat. The amount prints
                                    ' unformatted, unlike field 6.
                                    scrTMP = theDBClass.getDatasetSubset(1, "SELECT [AllocAmount" & IIf(gQty = 0, 1, gQty) & "] FROM [PriceModels_" & gAGuess & "] WHERE [ModelID]=" & gAMid, "")
                                    If theDBClass.DBErrorString <> "" Then
                                        MsgBox("There was an error retrieving the ALLOCATED AMOUNT: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                        Exit Sub
                                    End If

                                    If Not (scrTMP Is Nothing) Then
                                        If scrTMP.Tables(0).Rows.Count <> 0 Then
                                            GFieldString = scrTMP.Tables(0).Rows(0).Item("AllocAmount" & IIf(gQty = 0, 1, gQty))
                                            scrTMP.Clear()
                                            scrTMP.Dispose()
                                            scrTMP = Nothing
                                        End If
                                    End If

                                Case 23 'SERVICE
                                    ' The service charge is the currency symbol followed by
                                    ' ServiceChargeValue as it stands, without currency
                                    ' formatting.
                                    GFieldString = theDBClass.GetCurrencySymbol & ServiceChargeValue

                                Case 7 'CUSTOMER NAME
                                    GFieldString = GCustFullName


                                Case 8 'CUST ADD LINE1
                                    GFieldString = GCustAddLine1


                                Case 9 'CUST ADD LINE2
                                    GFieldString = GCustAddLine2


                                Case 10 'CUST CITY ST
                                    GFieldString = GCustCityStZip
                                    ' Long "City, State" text is shortened when its last space is
                                    ' past index 16. The first 17 characters are kept, then a
                                    ' space and the last two characters: "North Little Rockville,
                                    ' AR" becomes "North Little Rock AR".
                                    If GFieldString.Length > 17 Then
                                        gFoundPos = GFieldString.Trim.LastIndexOf(" ")
                                        If gFoundPos > 16 Then
                                            GFieldString = GFieldString.Substring(0, 17) & " " & GFieldString.Substring(GFieldString.Length - 2)
                                        End If
                                    End If

                                Case 11 'CUST ZIP
                                    GFieldString = GZIP

                                Case 14 'CREDIT CARD #
                                    GFieldString = GCCNum

                                Case 15 'THIS IS YOUR RECEIPT
                                    GFieldString = "This Is Your Receipt"

                                Case 16 'PROMO DESC
                                    GFieldString = GDescription

                                Case 25 'Price Cat
                                    GFieldString = gPriceCat

                                Case 13 'SECTION
                                    ' Prints the letter made from AisleIndicator, not the section
                                    ' description (that is field 5).
                                    GFieldString = GRowLetter

                                Case 18 'FIELD 1


                                    scrTMP = New DataSet


                                    ' Each of the four custom show fields is read fresh from
                                    ' theShows for each template row that uses it, and stays empty
                                    ' if no row is found.
                                    scrTMP = theDBClass.getDatasetSubset(1, "SELECT [ShowTicketField1] FROM [theShows] WHERE [theShows]='" & SqlLiteral(gAGuess) & "_1'", "")
                                    If theDBClass.DBErrorString <> "" Then
                                        MsgBox("There was an error retrieving the SHOW_TICKET_FIELD: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                        Exit Sub
                                    End If

                                    If Not (scrTMP Is Nothing) Then
                                        If scrTMP.Tables(0).Rows.Count <> 0 Then
                                            GFieldString = scrTMP.Tables(0).Rows(0).Item("ShowTicketField1")
                                            scrTMP.Clear()
                                            scrTMP.Dispose()
                                            scrTMP = Nothing
                                        End If
                                    End If
                                Case 19 'FIELD 2

                                    scrTMP = New DataSet


                                    scrTMP = theDBClass.getDatasetSubset(1, "SELECT [ShowTicketField2] FROM [theShows] WHERE [theShows]='" & SqlLiteral(gAGuess) & "_1'", "")
                                    If theDBClass.DBErrorString <> "" Then
                                        MsgBox("There was an error retrieving the SHOW_TICKET_FIELD: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                        Exit Sub
                                    End If

                                    If Not (scrTMP Is Nothing) Then
                                        If scrTMP.Tables(0).Rows.Count <> 0 Then
                                            GFieldString = scrTMP.Tables(0).Rows(0).Item("ShowTicketField2")
                                            scrTMP.Clear()
                                            scrTMP.Dispose()
                                            scrTMP = Nothing
                                        End If
                                    End If
                                Case 20 'FIELD 3

                                    scrTMP = New DataSet


                                    scrTMP = theDBClass.getDatasetSubset(1, "SELECT [ShowTicketField3] FROM [theShows] WHERE [theShows]='" & SqlLiteral(gAGuess) & "_1'", "")
                                    If theDBClass.DBErrorString <> "" Then
                                        MsgBox("There was an error retrieving the SHOW_TICKET_FIELD: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                        Exit Sub
                                    End If

                                    If Not (scrTMP Is Nothing) Then
                                        If scrTMP.Tables(0).Rows.Count <> 0 Then
                                            GFieldString = scrTMP.Tables(0).Rows(0).Item("ShowTicketField3")
                                            scrTMP.Clear()
                                            scrTMP.Dispose()
                                            scrTMP = Nothing
                                        End If
                                    End If
                                Case 21 'FIELD 4

                                    scrTMP = New DataSet


                                    scrTMP = theDBClass.getDatasetSubset(1, "SELECT [ShowTicketField4] FROM [theShows] WHERE [theShows]='" & SqlLiteral(gAGuess) & "_1'", "")
                                    If theDBClass.DBErrorString <> "" Then
                                        MsgBox("There was an error retrieving the SHOW_TICKET_FIELD: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                        Exit Sub
                                    End If

                                    If Not (scrTMP Is Nothing) Then
                                        If scrTMP.Tables(0).Rows.Count <> 0 Then
                                            GFieldString = scrTMP.Tables(0).Rows(0).Item("ShowTicketField4")
                                            scrTMP.Clear()
                                            scrTMP.Dispose()
                                            scrTMP = Nothing
                                        End If
                                    End If
                                Case 17 'PERF_DATE#2
                                    ' The same date source as field 2, in short form such as
                                    ' "03/05/2011".
                                    GFieldString = VB.Format(CDate(gTGuess.Substring(4)), "MM/dd/yyyy")

                                Case 22 'Account Reps LAST NAME
                                    ' Holds the customer's last name, or "FS" on a fast sale.
                                    GFieldString = GLastName
                                Case 24
                                    ' The marker routes type 24 to the image branch below.
                                    GFieldString = "DO_ZALVINIA_IMAGE"
                            End Select

                            ' "DO_ZALVINIA_IMAGE" is a marker for type 24. A text object whose text
                            ' is exactly this string is drawn as the image too.
                            If GFieldString = "DO_ZALVINIA_IMAGE" Then
                                ' doImageGet fills a new PictureBox for this template. Its pixel
                                ' size is turned into twips for the object size, while its Left
                                ' and Top go straight into the cursor before the margins are
                                ' added.
                                Dim GLCImage As PictureBox = New PictureBox
                                doImageGet(GLCImage, TICKET_TEMPLATE_ID)

                                AxViewPro1.ObjectWidth = TwipsFromPixelsX(GLCImage.Width)
                                AxViewPro1.ObjectHeight = TwipsFromPixelsY(GLCImage.Height)

                                AxViewPro1.CurrentX = GLCImage.Left
                                AxViewPro1.CurrentX = AxViewPro1.CurrentX + (LEFT_MARGIN * 1440)

                                AxViewPro1.CurrentY = GLCImage.Top
                                AxViewPro1.CurrentY = AxViewPro1.CurrentY + (TOP_MARGIN * 1440)

                                AxViewPro1.Picture = GLCImage.Image

                            Else
                                AxViewPro1.CalcTextWidth = GFieldString
                                ' objJustify 0 left-aligns at objLocationX. Any other value
                                ' centres the measured text in the object's width: X 1000, width
                                ' 2000 and text width 600 give 1000 + 1000 - 300 = 1700, before
                                ' the left margin is added.
                                If wholeG.Tables(0).Rows(j).Item("objJustify") = 0 Then
                                    AxViewPro1.CurrentX = wholeG.Tables(0).Rows(j).Item("objLocationX")
                                Else
                                    AxViewPro1.CurrentX = wholeG.Tables(0).Rows(j).Item("objLocationX") + (0.5 * wholeG.Tables(0).Rows(j).Item("objSizeWidth")) - (0.5 * AxViewPro1.ObjectWidth)
                                End If

                                ' Template positions are relative to the printable area. The
                                ' margins (inches times 1440) shift each object right and down.
                                AxViewPro1.CurrentX = AxViewPro1.CurrentX + (LEFT_MARGIN * 1440)

                                AxViewPro1.CurrentY = wholeG.Tables(0).Rows(j).Item("objLocationY")
                                AxViewPro1.CurrentY = AxViewPro1.CurrentY + (TOP_MARGIN * 1440)

                                AxViewPro1.Text = GFieldString
                            End If

                        Next j
                        wholeG.Clear()
                        wholeG.Dispose()
                        wholeG = Nothing
                    End If
                End If
' Target of the GoTo after the bar code. Control resumes with the next seat.
NextSeat:
            Next c
NextPerf:
        Next q
        ' Closes the document once every performance and seat has been visited. Then the whole
        ' range from page 1 to TotalPages goes to print.
        AxViewPro1.EndDoc()
        'PRINT 

        AxViewPro1.CurrentPage = 1
        AxViewPro1.PrintDialog = 1
        AxViewPro1.PrintPages(1, AxViewPro1.TotalPages)

        '*****************************************
        'PRINT MERCH TICKET & NOT receipt when they select the MerchandiseTicket CREDIT

        If ((frmMain.Form.MenuItem6.Checked) Or (creditCardNumber <> "")) AndAlso (glbEnvTicketID <> -1) Then
            AxViewPro1.StartDoc()
            AxViewPro1.ObjectMarginHorz = 0
            AxViewPro1.ObjectMarginVert = 0
            AxViewPro1.MarginTop = 0
            AxViewPro1.MarginLeft = 0
            AxViewPro1.MarginRight = 0
            AxViewPro1.MarginBottom = 0
            AxViewPro1.TextAngle = 0

            scrTMP = New DataSet

            ' Only the margins are taken from this template. Its page size is fixed at 7920 by
            ' 3384 twips plus margins rather than read from Height and Width.
            scrTMP = theDBClass.getGlbDataset("MT_DBases\Tickets.mdb", "SELECT * FROM [ttemplateIDs] WHERE [anID]=" & glbEnvTicketID)
            TOP_MARGIN = scrTMP.Tables(0).Rows(0).Item("TopMargin")
            LEFT_MARGIN = scrTMP.Tables(0).Rows(0).Item("LeftMargin")

            '*******************************************************************
            'build up the ADMISSION TICKET
            '*******************************************************************

            scrTMP = New DataSet

            scrTMP = theDBClass.getGlbDataset("MT_DBases\Tickets.mdb", "SELECT * FROM [tickets] WHERE [TicketTemplateID]=" & glbEnvTicketID)
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the TICKETs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Exit Sub
            End If

            If DONOTSET_PAPERSIZE Then
                AxViewPro1.Orientation = 1
            Else
                AxViewPro1.PageSize = iconHeight
                AxViewPro1.Orientation = 1
                AxViewPro1.PageHeight = 7920.0 + (LEFT_MARGIN * 1440)
                AxViewPro1.PageWidth = 3384.0 + (TOP_MARGIN * 1440)
            End If

            If Not (scrTMP Is Nothing) Then
                If scrTMP.Tables(0).Rows.Count <> 0 Then


                    wholeG = New DataSet
                    wholeG = scrTMP.Copy
                    ' q is reused as the template row index, since the performance loop is over.
                    ' Only static text, customer, card, show fields, date, last name and image are
                    ' filled. Other object types print as empty strings.
                    For q = 0 To (wholeG.Tables(0).Rows.Count - 1) 'lay down stuff only!!!!! if needed. 
                        GFieldString = ""
                        Select Case CInt(wholeG.Tables(0).Rows(q).Item("objTypeID"))


                            Case 12 'Given Text
                                GFieldString = wholeG.Tables(0).Rows(q).Item("objObjectText")
                            Case 27 'VERTICAL TEXT
                                GFieldString = wholeG.Tables(0).Rows(q).Item("objObjectText")


                            Case 6 'Allocated PRICE
                                ' Prints the seat prices summed in ALLOC_PRICE, less
                                ' DiscountValue, as currency. For example 90 - 10 prints "$80.00"
                                ' under a US locale.
                                GFieldString = VB.Format(ALLOC_PRICE - DiscountValue, "currency")


                            Case 7 'CUSTOMER NAME
                                GFieldString = GCustFullName


                            Case 8 'CUST ADD LINE1
                                GFieldString = GCustAddLine1


                            Case 9 'CUST ADD LINE2
                                GFieldString = GCustAddLine2


                            Case 10 'CUST CITY ST
                                GFieldString = GCustCityStZip
                                If GFieldString.Length > 17 Then
                                    gFoundPos = GFieldString.Trim.LastIndexOf(" ")
                                    If gFoundPos > 16 Then
                                        GFieldString = GFieldString.Substring(0, 17) & " " & GFieldString.Substring(GFieldString.Length - 2)
                                    End If
                                End If

                            Case 11 'CUST ZIP
                                GFieldString = GZIP

                            Case 14 'CREDIT CARD #
                                GFieldString = GCCNum

                            Case 15
                                GFieldString = "This Is Your Receipt"

                            Case 18 'FIELD 1


                                scrTMP = New DataSet


                                ' Uses gAGuess and gTGuess as left by the last seat processed, so
                                ' the show fields and date come from the last performance reached.
                                scrTMP = theDBClass.getDatasetSubset(1, "SELECT [ShowTicketField1] FROM [theShows] WHERE [theShows]='" & SqlLiteral(gAGuess) & "_1'", "")
                                If theDBClass.DBErrorString <> "" Then
                                    MsgBox("There was an error retrieving the SHOW_TICKET_FIELD: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                    Exit Sub
                                End If

                                If Not (scrTMP Is Nothing) Then
                                    If scrTMP.Tables(0).Rows.Count <> 0 Then
                                        GFieldString = scrTMP.Tables(0).Rows(0).Item("ShowTicketField1")
                                        scrTMP.Clear()
                                        scrTMP.Dispose()
                                        scrTMP = Nothing
                                    End If
                                End If
                            Case 19 'FIELD 2

                                scrTMP = New DataSet


                                scrTMP = theDBClass.getDatasetSubset(1, "SELECT [ShowTicketField2] FROM [theShows] WHERE [theShows]='" & SqlLiteral(gAGuess) & "_1'", "")
                                If theDBClass.DBErrorString <> "" Then
                                    MsgBox("There was an error retrieving the SHOW_TICKET_FIELD: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                    Exit Sub
                                End If

                                If Not (scrTMP Is Nothing) Then
                                    If scrTMP.Tables(0).Rows.Count <> 0 Then
                                        GFieldString = scrTMP.Tables(0).Rows(0).Item("ShowTicketField2")
                                        scrTMP.Clear()
                                        scrTMP.Dispose()
                                        scrTMP = Nothing
                                    End If
                                End If
                            Case 20 'FIELD 3

                                scrTMP = New DataSet


                                scrTMP = theDBClass.getDatasetSubset(1, "SELECT [ShowTicketField3] FROM [theShows] WHERE [theShows]='" & SqlLiteral(gAGuess) & "_1'", "")
                                If theDBClass.DBErrorString <> "" Then
                                    MsgBox("There was an error retrieving the SHOW_TICKET_FIELD: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                    Exit Sub
                                End If

                                If Not (scrTMP Is Nothing) Then
                                    If scrTMP.Tables(0).Rows.Count <> 0 Then
                                        GFieldString = scrTMP.Tables(0).Rows(0).Item("ShowTicketField3")
                                        scrTMP.Clear()
                                        scrTMP.Dispose()
                                        scrTMP = Nothing
                                    End If
                                End If
                            Case 21 'FIELD 4

                                scrTMP = New DataSet


                                scrTMP = theDBClass.getDatasetSubset(1, "SELECT [ShowTicketField4] FROM [theShows] WHERE [theShows]='" & SqlLiteral(gAGuess) & "_1'", "")
                                If theDBClass.DBErrorString <> "" Then
                                    MsgBox("There was an error retrieving the SHOW_TICKET_FIELD: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                    Exit Sub
                                End If

                                If Not (scrTMP Is Nothing) Then
                                    If scrTMP.Tables(0).Rows.Count <> 0 Then
                                        GFieldString = scrTMP.Tables(0).Rows(0).Item("ShowTicketField4")
                                        scrTMP.Clear()
                                        scrTMP.Dispose()
                                        scrTMP = Nothing
                                    End If
                                End If
                            Case 17 'PERF_DATE#2
                                GFieldString = VB.Format(CDate(gTGuess.Substring(4)), "MM/dd/yyyy")

                            Case 22 'Account Reps LAST NAME
                                GFieldString = GLastName
                            Case 24 'IMAGE
                                GFieldString = "DO_ZALVINIA_IMAGE"

                        End Select

                        If GFieldString = "DO_ZALVINIA_IMAGE" Then
                            Dim GLCImage As PictureBox = New PictureBox
                            ' The image is fetched with TICKET_TEMPLATE_ID, the admission template
                            ' of the last seat processed, not glbEnvTicketID.
                            doImageGet(GLCImage, TICKET_TEMPLATE_ID)

                            AxViewPro1.ObjectWidth = TwipsFromPixelsX(GLCImage.Width)
                            AxViewPro1.ObjectHeight = TwipsFromPixelsY(GLCImage.Height)

                            AxViewPro1.CurrentX = GLCImage.Left
                            AxViewPro1.CurrentX = AxViewPro1.CurrentX + (LEFT_MARGIN * 1440)

                            AxViewPro1.CurrentY = GLCImage.Top
                            AxViewPro1.CurrentY = AxViewPro1.CurrentY + (TOP_MARGIN * 1440)

                            AxViewPro1.Picture = GLCImage.Image

                        Else
                            ' Here every text object sets its font right before measuring, so
                            ' CalcTextWidth uses the row's own font for centring.
                            AxViewPro1.FontName = 15 'custom
                            AxViewPro1.SetCustomFontName(wholeG.Tables(0).Rows(q).Item("objFontFace"))
                            AxViewPro1.FontSize = wholeG.Tables(0).Rows(q).Item("objFontSize")
                            AxViewPro1.FontBold = wholeG.Tables(0).Rows(q).Item("objFontBold")
                            AxViewPro1.FontItalic = wholeG.Tables(0).Rows(q).Item("objFontItalic")
                            AxViewPro1.CalcTextWidth = GFieldString
                            If wholeG.Tables(0).Rows(q).Item("objJustify") = 0 Then
                                AxViewPro1.CurrentX = wholeG.Tables(0).Rows(q).Item("objLocationX")
                            Else
                                AxViewPro1.CurrentX = wholeG.Tables(0).Rows(q).Item("objLocationX") + (0.5 * wholeG.Tables(0).Rows(q).Item("objSizeWidth")) - (0.5 * AxViewPro1.ObjectWidth)
                            End If
                            AxViewPro1.CurrentX = AxViewPro1.CurrentX + (LEFT_MARGIN * 1440)

                            AxViewPro1.CurrentY = wholeG.Tables(0).Rows(q).Item("objLocationY")
                            AxViewPro1.CurrentY = AxViewPro1.CurrentY + (TOP_MARGIN * 1440)
                            AxViewPro1.Text = GFieldString
                        End If

                    Next q
                    wholeG.Clear()
                    wholeG.Dispose()
                    wholeG = Nothing

                    ' NewPage before EndDoc adds one more page. PrintPages then stops at
                    ' TotalPages - 1, so that page is left out of the print range.
                    AxViewPro1.NewPage()
                    AxViewPro1.EndDoc()

                    AxViewPro1.CurrentPage = 1
                    AxViewPro1.PrintDialog = 1
                    AxViewPro1.PrintPages(1, AxViewPro1.TotalPages - 1)
                End If
            End If
        End If
        ''''''''marketing 
        If frmMain.Form.MenuItem7.Checked Then
            ' The marketing sheet needs a real customer and prints nothing on a fast sale.
            If (glbCustomerID <> -1) And (glbCustomerID <> 0) Then
                '*******************************************************************
                'build up the Marketing Sheet
                '*******************************************************************

                scrTMP = New DataSet

                ' Re-reads the customer because this sheet prints the mailing fields (MAddLine1,
                ' MCity and so on) regardless of the billing and mailing choice made for the
                ' tickets.
                scrTMP = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & glbCustomerID, "")
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Exit Sub
                End If


                If Not (scrTMP Is Nothing) Then
                    If scrTMP.Tables(0).Rows.Count <> 0 Then

                        AxViewPro1.StartDoc()

                        ' MFOrientation "LANDSCAPE" selects orientation 1. Any other value gives
                        ' 0.
                        AxViewPro1.Orientation = IIf(MFOrientation = "LANDSCAPE", 1, 0)
                        ' LETTER
                        AxViewPro1.FontName = 3 'here roman but courier better.
                        AxViewPro1.FontSize = startingLeftOffset
                        AxViewPro1.FontBold = False
                        AxViewPro1.FontItalic = False
                        AxViewPro1.MarginBottom = 0
                        AxViewPro1.MarginLeft = 0
                        AxViewPro1.MarginRight = AxViewPro1.MarginLeft
                        AxViewPro1.MarginTop = AxViewPro1.MarginBottom


                        ' The block starts at the MFLOffset/MFTOffset position, and each later
                        ' line moves down 150 twips.
                        AxViewPro1.CurrentX = MFLOffset
                        AxViewPro1.CurrentY = MFTOffset


                        AxViewPro1.Text = scrTMP.Tables(0).Rows(0).Item("FirstName") & " " & scrTMP.Tables(0).Rows(0).Item("LastName")

                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 150
                        AxViewPro1.Text = IIf(IsDBNull(scrTMP.Tables(0).Rows(0).Item("MAddLine1")), "", scrTMP.Tables(0).Rows(0).Item("MAddLine1"))

                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 150
                        AxViewPro1.Text = IIf(IsDBNull(scrTMP.Tables(0).Rows(0).Item("MAddLine2")), "", scrTMP.Tables(0).Rows(0).Item("MAddLine2"))
                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 150
                        AxViewPro1.Text = scrTMP.Tables(0).Rows(0).Item("MCity") & ", " & scrTMP.Tables(0).Rows(0).Item("MState")
                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 150
                        GZIP = IIf(IsDBNull(scrTMP.Tables(0).Rows(0).Item("MZip")), "", scrTMP.Tables(0).Rows(0).Item("MZip"))
                        ' *** drop a trailing dash from the GZIP
                        If GZIP.Length > 5 Then
                            If GZIP.Substring(GZIP.Length - 1, 1) = "-" Then
                                GZIP = GZIP.Substring(0, GZIP.Length() - 1)
                            End If
                        End If
                        AxViewPro1.Text = GZIP

                    End If
                End If
                ' EndDoc and printing run even when no customer row was found, so a document with
                ' no text is still sent.
                AxViewPro1.EndDoc()

                AxViewPro1.CurrentPage = 1
                AxViewPro1.PrintDialog = 1
                AxViewPro1.PrintPages(1, AxViewPro1.TotalPages)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Makes text usable inside a single-quoted SQL literal by doubling each apostrophe: "O'Neil"
    ''' becomes "O''Neil". Convert.ToString turns Nothing into an empty string, and other values
    ''' into their string form.
    ''' </summary>
    Private Shared Function SqlLiteral(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function
End Class
