' Prints the tickets for the current sale through the AxViewPro1 print control, then optionally a
' payment receipt and a customer mailing label, and writes one TICKET_PRINT row to the
' Transactions table for each printed list item. PrintTickets first builds the customer block
' (name, chosen address, masked card number) from theCustomers. It then walks TheBigList, where
' each item is a pipe-separated sale row. For each row it looks up show, performance, section and
' price-category data, sizes a page from the show's ticket template, and draws each template
' element at its stored position. It reads form-level state such as glbCustomerID, doingXCHG,
' thisIsGeneralAdmission, the seat-word flags and the databases reached through theDBClass. Each
' of the three print jobs follows the same order: StartDoc, page setup, drawing, EndDoc, then
' PrintPages.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports System.Drawing.Printing
Imports VB = Microsoft.VisualBasic
Imports VIEWPR32Lib

Partial Public Class frmSell
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' amountTendered is a pipe-separated tender string that needs at least three fields; field 2
    ''' is treated as the card tender, and the receipt total adds fields 0 to 2. For example,
    ''' "20|5|10" has a nonzero card tender and a receipt total of 35. When any lookup sets
    ''' DBErrorString, the procedure shows a message and returns at once, before EndDoc, so nothing
    ''' queued so far is printed.
    ''' </summary>
    Private Sub PrintTickets(ByVal amountTendered As String)
        Dim aRS As DataSet
        Dim saRS As DataSet
        Dim invRS As DataSet
        ' leftMargin and showTopMargin hold the current show template's margins in inches. They
        ' are multiplied by 1440 (twips per inch) each time they are added to a coordinate or a
        ' page size, and the receipt reuses them after the loop.
        Dim leftMargin As Decimal
        ' lastShow is the numeric show ID of the last show loaded. It starts at 0, so the first
        ' row loads its show unless that show's ID is also 0. After the loop, the receipt's extra
        ' fields are read for this show.
        Dim lastShow As Integer
        Dim showTRS As DataSet
        Dim showTopMargin As Decimal
        ' showTemplate is the current show's ticket template ID. It keys both the element rows in
        ' the tickets table and the size and margin row in ttemplateIDs, and the image elements
        ' also use it.
        Dim showTemplate As Integer
        Dim rowSeat() As String
        Dim cellArr() As String
        Dim numTickets As Integer
        Dim i, j As Integer
        Dim TheToken As String = ""
        ' lastTemplateID is -1 until the first ticket page is opened and 0 afterwards. That switch
        ' makes the first ticket call StartDoc and every later ticket call NewPage, so all tickets
        ' share one document.
        Dim lastTemplateID As Integer
        Dim otfIndex As Integer
        Dim delim_loc As Integer
        Dim seatIndex As Integer
        Dim xchgIndex As Integer
        Dim zText As String
        ' ticketCounter holds the template ID whose element rows are cached in showTRS. It is set
        ' to -1 whenever the show name changes, so the element rows are fetched again for the new
        ' show.
        Dim ticketCounter As Integer
        Dim iSectionID As Integer
        Dim iPerfID As Integer
        Dim tempScanID As String

        Dim showID As String = ""
        Dim tSeat As String = ""
        Dim prevShowName As String = ""
        Dim tempZDateTime As String = ""
        Dim tempQty As String = ""
        Dim PriceCatDesc As String = ""
        Dim SectionDesc As String = ""
        Dim showTicketName As String = ""
        Dim tempShowSecName As String = ""

        'holders for the ticket text data
        Dim tempCustomerName As String = ""
        Dim tempCustomerAddress As String = ""
        Dim tempCustomerAddress2 As String = ""
        Dim tempCustomerCSZ As String = ""
        Dim tempCustomerZip As String = ""
        Dim aisleStr As String = ""
        ' Stays empty unless a real customer is selected, the card tender field is not the text
        ' "0", and a card number is stored for that customer.
        Dim CrCardAcctNum As String = ""
        Dim tempShowName As String = ""
        Dim tempCustomerBirthDate As String = ""

        ' myCrypt decrypts the stored card number only so its last four characters can be shown.
        ' The full number is kept only in TheToken, which is overwritten by later steps.
        Dim myCrypt As New cypher

        Dim totalItems As Decimal
        totalItems = 0

        ' objTypeList records whether ShowTicketField1 to 4 are already loaded for the current
        ' show. It is reset on each show change, so extra-field elements query the show row once
        ' per show rather than once per ticket.
        Dim objTypeList As Boolean = False

        Dim showTicketField1 As String = ""
        Dim showTicketField2 As String = ""
        Dim showTicketField3 As String = ""
        Dim showTicketField4 As String = ""

        ticketCounter = -99

        numTickets = 0

        lastTemplateID = -1

        CrCardAcctNum = ""
        Dim CrCardAcctExp As String = ""

        ' A customer ID of -1 or 0 means no customer is selected. The ticket then prints "Fast
        ' Sale" with blank address lines, and "FS" is the name passed to getScanID and printed by
        ' element type 22.
        If glbCustomerID = -1 Or glbCustomerID = 0 Then '''''''''''''''''''''''''''''''''''''''''''''''''
            'load the normal FastSale customer block
            tempCustomerName = "Fast Sale"
            tempShowName = "FS" 'Added as an addition to the Fast Sale block -- so we don't have to type it every time
            tempCustomerAddress = ""
            tempCustomerAddress2 = ""
            tempCustomerCSZ = ""
            tempCustomerZip = ""
        Else
            Try
                aRS = New DataSet
                aRS = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & glbCustomerID, "")
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Exit Sub
                End If
                ' The address fields are cleared before the choice below, so a customer with
                ' neither a street nor a mailing first line prints blank address lines.
                tempCustomerAddress = ""
                tempCustomerAddress2 = ""
                tempCustomerCSZ = ""
                tempCustomerZip = ""
                If Not aRS Is Nothing Then
                    If aRS.Tables(0).Rows.Count <> 0 Then
                        tempCustomerName = aRS.Tables(0).Rows(0).Item("FirstName") & " " & aRS.Tables(0).Rows(0).Item("LastName")
                        tempShowName = aRS.Tables(0).Rows(0).Item("LastName")
                        'Additional info for the scan ID
                        tempCustomerBirthDate = aRS.Tables(0).Rows(0).Item("FirstName")
                        'here we are going to test for a company name -- if so the company takes precedence as the ship to name (for this sale)
                        If Not IsDBNull(aRS.Tables(0).Rows(0).Item("AddLine1")) Then
                            If Not IsDBNull(aRS.Tables(0).Rows(0).Item("MAddLine1")) Then
                                If aRS.Tables(0).Rows(0).Item("AddLine1") <> aRS.Tables(0).Rows(0).Item("MAddLine1") Then
                                    'Now that we know that there is a different MAIL TO it may be a company name -- print only those items that are present at the mail to address
                                    tempCustomerAddress = aRS.Tables(0).Rows(0).Item("MAddLine1")
                                    tempCustomerCSZ = aRS.Tables(0).Rows(0).Item("MCity") & ", " & aRS.Tables(0).Rows(0).Item("MState")
                                    tempCustomerZip = aRS.Tables(0).Rows(0).Item("MZip")
                                    If Not IsDBNull(aRS.Tables(0).Rows(0).Item("MAddLine2")) Then
                                        tempCustomerAddress2 = aRS.Tables(0).Rows(0).Item("MAddLine2")
                                    End If
                                Else
                                    tempCustomerAddress = aRS.Tables(0).Rows(0).Item("AddLine1")
                                    tempCustomerCSZ = aRS.Tables(0).Rows(0).Item("City") & ", " & aRS.Tables(0).Rows(0).Item("State")
                                    tempCustomerZip = aRS.Tables(0).Rows(0).Item("Zip")
                                    If Not IsDBNull(aRS.Tables(0).Rows(0).Item("AddLine2")) Then
                                        tempCustomerAddress2 = aRS.Tables(0).Rows(0).Item("AddLine2")
                                    End If
                                End If
                            Else
                                tempCustomerAddress = aRS.Tables(0).Rows(0).Item("AddLine1")
                                tempCustomerCSZ = aRS.Tables(0).Rows(0).Item("City") & ", " & aRS.Tables(0).Rows(0).Item("State")
                                tempCustomerZip = aRS.Tables(0).Rows(0).Item("Zip")
                                If Not IsDBNull(aRS.Tables(0).Rows(0).Item("AddLine2")) Then
                                    tempCustomerAddress2 = aRS.Tables(0).Rows(0).Item("AddLine2")
                                End If
                            End If
                        Else
                            If Not IsDBNull(aRS.Tables(0).Rows(0).Item("MAddLine1")) Then
                                tempCustomerAddress = aRS.Tables(0).Rows(0).Item("MAddLine1")
                                tempCustomerCSZ = aRS.Tables(0).Rows(0).Item("MCity") & ", " & aRS.Tables(0).Rows(0).Item("MState")
                                tempCustomerZip = aRS.Tables(0).Rows(0).Item("MZip")
                                If Not IsDBNull(aRS.Tables(0).Rows(0).Item("MAddLine2")) Then
                                    tempCustomerAddress2 = aRS.Tables(0).Rows(0).Item("MAddLine2")
                                End If
                            End If
                        End If
                        ' The card tender is compared as text with "0", so a value such as "0.00"
                        ' counts as nonzero here. The receipt's card element instead uses Val,
                        ' where "0.00" counts as zero.
                        cellArr = amountTendered.Split("|")
                        If cellArr(2) <> "0" Then ' CC Tend Value
                            If Not IsDBNull(aRS.Tables(0).Rows(0).Item("CreditCardNumber")) Then
                                TheToken = myCrypt.DecryptString(aRS.Tables(0).Rows(0).Item("CreditCardNumber"), "CRYPT_KEY_PLACEHOLDER", "CRYPT_IV_PLACEHOLDER")
                                ' For example, a decrypted value ending in 1234 prints as
                                ' "xxxx-xxxx-xxxx-1234". A decrypted result shorter than four
                                ' characters makes Substring throw; the outer Catch then shows its
                                ' message, and the address fields already chosen are kept.
                                CrCardAcctNum = "xxxx-xxxx-xxxx-" & TheToken.Substring(TheToken.Length - 4)
                                CrCardAcctExp = aRS.Tables(0).Rows(0).Item("CardExpires")
                            End If
                        End If
                        aRS.Clear()
                        aRS.Dispose()
                        aRS = Nothing
                    End If
                End If
            Catch ex As Exception
                ' A failure anywhere in the customer block only shows a message. Ticket printing
                ' continues with whatever customer fields were set before the failure.
                MsgBox("Getting ADDRESS Area...", MsgBoxStyle.Critical, "THIS IS IT!")
            End Try
        End If

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' 
        'do the listbox loop -- retaining the amount class and qty out  
        For i = CInt(IIf(doingXCHG <> 0, TheBigList.Items.Count / 2, 0)) To TheBigList.Items.Count - 1
            ' Fields used below: 0 is the seat table name, 1 the show name (also a table name), 2
            ' the performance date-time text, 3 the seat, 4 the amount, 5 either "R" for a removed
            ' item or the price category number, and 7 the numeric show ID. A nine-field row takes
            ' its amount from field 8 instead of field 4.
            rowSeat = TheBigList.Items.Item(i).ToString.Split("|")
            showID = rowSeat(0).Trim
            tempZDateTime = rowSeat(2).Trim
            tSeat = rowSeat(3).Trim
            If UBound(rowSeat) = 8 Then
                tempQty = rowSeat(8).Trim
            Else
                tempQty = rowSeat(4).Trim
            End If

            ' Removed items fall through the empty branch to Next i. They get no page, no log row
            ' and no scan ID.
            If rowSeat(5).Trim = "R" Then 'the objType was R (Removed) so we need to get out of here without printing this one
            Else
                If doingXCHG <> 0 Then
                    ' The new item at position i is paired with the old item at i minus half the
                    ' count; with 6 items, i = 4 pairs with 1. From here on rowSeat holds that old
                    ' row, so the show name, show ID and category read below come from it, while
                    ' the seat, date and amount were already taken from the new item.
                    xchgIndex = CInt(i - (TheBigList.Items.Count / 2))
                    rowSeat = TheBigList.Items.Item(xchgIndex).ToString.Split("|")
                    TheToken = rowSeat(3).Trim
                    ' A package marker on the old seat is carried onto the new seat, so the seat
                    ' element later strips it and treats the new seat as a package seat.
                    If TheToken.IndexOf("$PKG$") <> -1 Then
                        tSeat = "$PKG$" & tSeat
                    End If
                End If

                Try
                    ' Show-level lookups run only when the show name differs from the previous
                    ' printed row. Consecutive items of the same show therefore share one
                    ' general-admission, template and margin lookup.
                    If prevShowName <> rowSeat(1).Trim Then
                        ' -1 differs from any real template ID, so it forces the cached element
                        ' rows in showTRS to be fetched again for this show.
                        ticketCounter = -1
                        prevShowName = rowSeat(1).Trim 'set the new value for check next time around
                        '------------------------------------------------------------
                        'get the General_Admission flag here and set the screen gp as is appropriate for the current show
                        thisIsGeneralAdmission = False
                        aRS = New DataSet
                        ' The performance table is named after the show. The date-time text after
                        ' its first three characters is parsed with CDate and wrapped in # to form
                        ' a date literal for the query.
                        aRS = theDBClass.getDatasetSubset(1, "SELECT [GeneralAdmission] FROM [" & prevShowName & "] WHERE [Performances]=#" & CDate(tempZDateTime.Substring(3)) & "#", "")
                        If theDBClass.DBErrorString <> "" Then
                            MsgBox("There was an error retrieving the GENERAL_ADM: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                            Exit Sub
                        End If

                        If Not aRS Is Nothing Then
                            If aRS.Tables(0).Rows.Count <> 0 Then
                                If aRS.Tables(0).Rows(0).Item("GeneralAdmission") Then
                                    thisIsGeneralAdmission = True
                                End If
                                aRS.Clear()
                                aRS.Dispose()
                                aRS = Nothing
                            End If
                        End If
                        '------------------------------------------------------------

                        If lastShow <> Val(rowSeat(7)) Then
                            'this is the first item of a new show -- and so the "objects" are available for excursion into the added show columns in the ticket info
                            objTypeList = False
                            ' The template, ticket name and margins reload only when the numeric
                            ' show ID also changes. A different show name with the same ID keeps
                            ' the previous template.
                            lastShow = rowSeat(7)

                            aRS = New DataSet
                            ' When no show row is found, showTemplate, showTicketName and the
                            ' margins keep the previous show's values.
                            aRS = theDBClass.getDatasetSubset(1, "SELECT [theShows], [ShowTicketName], [ShowTicketTemplateID] FROM [theShows] WHERE [ShowID]=" & lastShow, "")
                            If theDBClass.DBErrorString <> "" Then
                                MsgBox("There was an error retrieving the theSHOWs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                Exit Sub
                            End If

                            If Not aRS Is Nothing Then
                                If aRS.Tables(0).Rows.Count <> 0 Then
                                    showTemplate = aRS.Tables(0).Rows(0).Item("ShowTicketTemplateID")
                                    showTicketName = aRS.Tables(0).Rows(0).Item("ShowTicketName")

                                    aRS.Clear()
                                    aRS.Dispose()
                                    aRS = Nothing
                                    'at this point the showTemplate variable contains the given show's default ticket

                                    aRS = New DataSet
                                    ' The size and margin row comes from the ticket database. It
                                    ' is copied into saRS so it survives while aRS is reused for
                                    ' later queries, and saRS supplies the page size for every
                                    ' ticket until the next show change.
                                    aRS = theDBClass.getGlbDataset("MT_DBases\Tickets.mdb", "SELECT * FROM [ttemplateIDs] WHERE [anID]=" & showTemplate)

                                    saRS = New DataSet
                                    saRS = aRS.Copy

                                    If theDBClass.DBErrorString <> "" Then
                                        MsgBox("There was an error retrieving the TICKET_TEMPLATEs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                        Exit Sub
                                    End If

                                    'the template margins are used to implement the element margin shift
                                    showTopMargin = Val(saRS.Tables(0).Rows(0).Item("TopMargin").ToString)
                                    ' Val returns 0 for an empty or non-numeric margin, so a
                                    ' template without margins prints at the raw element
                                    ' coordinates.
                                    leftMargin = Val(saRS.Tables(0).Rows(0).Item("LeftMargin").ToString)

                                End If
                            End If
                        End If
                    End If

                    ' at this point we have the section id for the object template which tells us which objects can be printed on the ticket -- and in what order.
                    aRS = New DataSet
                    ' The seat is matched by KnownAs across the seat table (named by field 0), the
                    ' show's price-model table and TheaterSections, with apostrophes in the seat
                    ' doubled. Only the first matching row is used.
                    aRS = theDBClass.getDatasetSubset(1, "SELECT [AisleIndicator], [SectionDesc], [Description] FROM [TheaterSections] INNER JOIN ([" & showID & "] INNER JOIN [PriceModels_" & prevShowName & "] ON [" & showID & "].PriceModel = [PriceModels_" & prevShowName & "].ModelID) ON TheaterSections.SectionID = [" & showID & "].SectionID WHERE [KnownAs]='" & Replace(tSeat, "'", "''") & "'", "")
                    If theDBClass.DBErrorString <> "" Then
                        MsgBox("There was an error retrieving the PRICE_MODELs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        Exit Sub
                    End If
                    If Not aRS Is Nothing Then
                        If aRS.Tables(0).Rows.Count <> 0 Then
                            ' The aisle number becomes a letter: 1 gives "A" and 3 gives "C". When
                            ' no row matches, the aisle, description and section keep the values
                            ' from the previous ticket.
                            aisleStr = Chr(64 + aRS.Tables(0).Rows(0).Item("AisleIndicator"))
                            tempShowSecName = aRS.Tables(0).Rows(0).Item("Description")
                            SectionDesc = aRS.Tables(0).Rows(0).Item("SectionDesc")
                            aRS.Clear()
                            aRS.Dispose()
                            aRS = Nothing
                        End If
                    End If

                    '------------------------------------------------------------ 
                    aRS = New DataSet
                    ' The category-name table has one row with one CategoryNName column per
                    ' category; only its first row is read.
                    aRS = theDBClass.getDatasetSubset(1, "SELECT * FROM [PrModelCategoryNames_" & prevShowName & "]", "")
                    If theDBClass.DBErrorString <> "" Then
                        MsgBox("There was an error retrieving the PRICE_CATs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        Exit Sub
                    End If
                    If Not aRS Is Nothing Then
                        If aRS.Tables(0).Rows.Count <> 0 Then
                            'the idea is to dynamically create the category name from the number
                            Try
                                ' The column name is built from the category number in field 5.
                                ' For example, "3" reads Category3Name. A zero or non-numeric
                                ' value asks for a column that does not exist, and PriceCatDesc
                                ' is left empty.
                                PriceCatDesc = aRS.Tables(0).Rows(0).Item("Category" & Val(rowSeat(5)) & "Name")
                            Catch ex As Exception
                                'there is no Category Zero -- so let it go, it will catch itself on the next go around
                                PriceCatDesc = ""
                            End Try

                            aRS.Clear()
                            aRS.Dispose()
                            aRS = Nothing
                        End If
                    End If

                Catch ex As Exception
                    ' A failure anywhere in this preliminary block shows a message, and the ticket
                    ' is still drawn with whatever values are currently held.
                    MsgBox("Getting PRELIMINARY DATA Area...", MsgBoxStyle.Critical, "THIS IS IT!")
                End Try

                'if multiple tickets are being printed then the object template should be the actual size of the ticket stock
                'area in the Viewpro display output control. 

                Try
                    ' Every printed item gets exactly one page: the first opens the document and
                    ' each later one adds a page. All margins are zeroed so that template
                    ' coordinates, plus the template margins added below, are absolute on the
                    ' page.
                    If lastTemplateID <> 0 Then
                        AxViewPro1.StartDoc()
                        lastTemplateID = 0
                        AxViewPro1.ObjectMarginHorz = 0
                        AxViewPro1.ObjectMarginVert = 0
                        AxViewPro1.MarginTop = 0                    'set the margins to 0 with a destructive print using the CurrentX and CurrentY coordinates
                        AxViewPro1.MarginLeft = 0
                        AxViewPro1.MarginRight = 0
                        AxViewPro1.MarginBottom = 0
                    Else
                        AxViewPro1.NewPage()
                        AxViewPro1.ObjectMarginHorz = 0
                        AxViewPro1.ObjectMarginVert = 0
                        AxViewPro1.MarginTop = 0                    'set the margins to 0 with a destructive print using the CurrentX and CurrentY coordinates
                        AxViewPro1.MarginLeft = 0
                        AxViewPro1.MarginRight = 0
                        AxViewPro1.MarginBottom = 0
                    End If

                    ' With DONOTSET_PAPERSIZE set, only landscape orientation is applied and the
                    ' page size is left to the printer setup.
                    If DONOTSET_PAPERSIZE Then
                        AxViewPro1.Orientation = 1 'theorientation
                    Else
                        AxViewPro1.PageSize = enumPageSize.ppPaperPrivate
                        ' The page is sized in twips from the template's inch width and height
                        ' plus its margins, and the axes swap in landscape. For example, Width
                        ' 5.5, Height 2, left 0.25 and top 0.125 give landscape, PageHeight 7920 +
                        ' 360 = 8280 and PageWidth 2880 + 180 = 3060. Equal width and height count
                        ' as portrait.
                        If Val(saRS.Tables(0).Rows(0).Item("Width").ToString) > Val(saRS.Tables(0).Rows(0).Item("Height").ToString) Then
                            AxViewPro1.Orientation = 1
                            AxViewPro1.PageHeight = (1440 * Val(saRS.Tables(0).Rows(0).Item("Width").ToString)) + (leftMargin * 1440)
                            AxViewPro1.PageWidth = (1440 * Val(saRS.Tables(0).Rows(0).Item("Height").ToString)) + (showTopMargin * 1440)
                        Else
                            AxViewPro1.Orientation = 0
                            AxViewPro1.PageHeight = (1440 * Val(saRS.Tables(0).Rows(0).Item("Height").ToString)) + (showTopMargin * 1440)
                            AxViewPro1.PageWidth = (1440 * Val(saRS.Tables(0).Rows(0).Item("Width").ToString)) + (leftMargin * 1440)
                        End If
                    End If
                Catch ex As Exception
                    MsgBox("PAGE SETUP Area...", MsgBoxStyle.Critical, "THIS IS IT!")
                End Try

                'now lets compose the text info that we are going to print on the face of the ticket

                If LoginLevel = 1 Then TheToken = "ADMIN" Else TheToken = "USER"

                ' One log row is written per printed item, whether or not its elements draw
                ' successfully. It records the timestamp as "MM/dd/yy hh:mm:ss tt", the login
                ' level word, login name, discount, full tender string, customer ID, seat, show
                ' name and performance text, with apostrophes doubled.
                theDBClass.doTransaction("INSERT INTO [Transactions] ([Timestamp],[TransType], [LoginLevel], [LoginName], [Amount], [OrigSaleAmount], [CustomerID], [Seats], [Show], [Performance]) VALUES ('" & Format(Now, "MM/dd/yy hh:mm:ss tt") & "', 'TICKET_PRINT',' " & TheToken & "','" & Replace(glbLoginName, "'", "''") & "', '" & Replace(DiscountValue, "'", "''") & "', '" & Replace(amountTendered, "'", "''") & "', " & glbCustomerID & ",'" & Replace(tSeat, "'", "''") & "','" & Replace(prevShowName, "'", "''") & "','" & Replace(tempZDateTime, "'", "''") & "');")
                ' Element rows are fetched only when the template differs from the one cached, so
                ' consecutive tickets on the same template reuse showTRS.
                If ticketCounter <> showTemplate Then
                    ticketCounter = showTemplate
                    showTRS = New DataSet
                    showTRS = theDBClass.getGlbDataset("MT_DBases\Tickets.mdb", "SELECT * FROM [tickets] WHERE [TicketTemplateID]=" & showTemplate)
                    If theDBClass.DBErrorString <> "" Then
                        MsgBox("There was an error retrieving the TICKETs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        Exit Sub
                    End If
                End If

                ' A template with no element rows leaves the page blank, but that page is still
                ' part of the printed document.
                If Not showTRS Is Nothing Then
                    If showTRS.Tables(0).Rows.Count <> 0 Then
                        'And now we go into a table walk of the ticket template framework and perform the individual print jobs one text string at a time
                        For j = 0 To showTRS.Tables(0).Rows.Count - 1

                            Try
                                TheToken = ""
                                'the next series of print operations are not guaranteed to have each parameter set or re-set every time.

                                If CInt(showTRS.Tables(0).Rows(j).Item("objTypeID")) <> 24 Then 'ZALVINIA IMAGE
                                    ' Each element's font comes from its own row. When reading or
                                    ' applying it fails, the font set for the previous element
                                    ' stays in effect.
                                    Try
                                        AxViewPro1.FontName = enumFontName.ppCustom
                                        AxViewPro1.SetCustomFontName(showTRS.Tables(0).Rows(j).Item("objFontFace"))
                                        AxViewPro1.FontSize = showTRS.Tables(0).Rows(j).Item("objFontSize")
                                        AxViewPro1.FontBold = showTRS.Tables(0).Rows(j).Item("objFontBold")
                                        AxViewPro1.FontItalic = showTRS.Tables(0).Rows(j).Item("objFontItalic")
                                    Catch ex As Exception
                                        'take the default font information as desired on the details page for the ticket printer setup
                                    End Try
                                    ' The angle is reset for every non-image element, so rotation
                                    ' left by a landscape barcode does not carry over to the next
                                    ' text.
                                    AxViewPro1.TextAngle = 0 'we have to set the papersize to rotate 90 degrees if we want to print an element along the long side of the ticket
                                End If

                                Select Case CInt(showTRS.Tables(0).Rows(j).Item("objTypeID"))
                                    Case 26 'BARCODE SCAN ID
                                        'print the barcode for the ticket sale as text in the 3 of 9 font
                                        AxViewPro1.FontName = enumFontName.ppCustom
                                        AxViewPro1.SetCustomFontName("FREE 3 of 9")
                                        AxViewPro1.FontSize = 20
                                        AxViewPro1.FontBold = False
                                        AxViewPro1.FontItalic = False

                                        ' PerfID is looked up again for the barcode. When no
                                        ' performance row matches, Rows(0) throws and the
                                        ' per-element Catch reports this element type.
                                        aRS = theDBClass.getDatasetSubset(1, "SELECT [PerfID] FROM [" & prevShowName & "] WHERE [Performances]=#" & tempZDateTime.Substring(3) & "#", "")
                                        iPerfID = aRS.Tables(0).Rows(0).Item("PerfID")

                                        ' A return of -1 means no scan ID was issued. The GoTo
                                        ' then skips this ticket's remaining elements and moves on
                                        ' to the next list item.
                                        iSectionID = theDBClass.getScanID("ADD", tempShowName, tempCustomerBirthDate, tSeat, lastShow, iPerfID)
                                        If iSectionID <> -1 Then
                                            ' For example, show 7, performance 12 and scan ID 345
                                            ' give "07-12-000345". Larger numbers simply widen
                                            ' their part.
                                            tempScanID = Format(lastShow, "00") & "-" & Format(iPerfID, "00") & "-" & Format(iSectionID, "000000")
                                        Else
                                            GoTo SkipAllObjProcessing
                                        End If

                                        ' The barcode sits 150 twips, about a tenth of an inch,
                                        ' below its stored Y. No template margin is added to its X
                                        ' or Y, unlike other elements.
                                        AxViewPro1.CurrentY = showTRS.Tables(0).Rows(j).Item("objLocationY") + 150 'move the cursor down slightly lower for this item
                                        AxViewPro1.CurrentX = showTRS.Tables(0).Rows(j).Item("objLocationX")

                                        AxViewPro1.TextAngle = 0 'always the case for barcode rendering of this ID code pattern
                                        Dim iii As Integer
                                        ' Characters are drawn one at a time. CalcTextWidth loads
                                        ' each character's width into ObjectWidth, and the cursor
                                        ' advances by that width plus 30 twips before drawing, so
                                        ' the first character already sits one step past
                                        ' objLocationX. In landscape the cursor moves up in Y
                                        ' instead, and each character is rotated with TextAngle
                                        ' 900.
                                        For iii = 0 To tempScanID.Length - 1
                                            TheToken = tempScanID.Substring(iii, 1)
                                            AxViewPro1.CalcTextWidth = TheToken

                                            'AxViewpro1 lives at 1440 twips per inch
                                            If AxViewPro1.Orientation = 0 Then 'in portrait mode
                                                AxViewPro1.TextAngle = 0
                                                AxViewPro1.CurrentX += AxViewPro1.ObjectWidth + 30
                                            Else 'in land mode
                                                AxViewPro1.CurrentY -= AxViewPro1.ObjectWidth + 30
                                                AxViewPro1.TextAngle = 900
                                            End If
                                            AxViewPro1.Text = TheToken
                                        Next 'iii

                                        ' After the barcode, control jumps to the next list item,
                                        ' so any template elements listed after the barcode are
                                        ' not drawn on this ticket.
                                        GoTo SkipAllObjProcessing
                                    Case 12 'label (static text)
                                        TheToken = showTRS.Tables(0).Rows(j).Item("objObjectText")
                                    Case 1 'showname
                                        TheToken = showTicketName
                                    Case 2 'perf
                                        ' The date part is the text after its first four
                                        ' characters, formatted with full weekday and month names.
                                        TheToken = Format(CDate(tempZDateTime.Substring(4)), "dddd, MMMM d, yyyy")
                                    Case 3 'seat
                                        TheToken = tSeat
                                        'this block supports the ADA, OTF, PKG and OBS designations on the ticket face

                                        If thisIsGeneralAdmission Then
                                            TheToken = "Gen Adm"
                                        Else
                                            TheToken = tSeat
                                            ' The markers are checked in the order OTF, PKG, OBS,
                                            ' ADA. Each match replaces TheToken with the text
                                            ' after that marker in the whole tSeat, so the last
                                            ' marker found decides the printed text. For example,
                                            ' "$OTF$C12" gives "C12".
                                            otfIndex = tSeat.IndexOf("$OTF$")
                                            If otfIndex <> -1 Then
                                                TheToken = tSeat.Substring(otfIndex + 5)
                                            End If

                                            otfIndex = tSeat.IndexOf("$PKG$")
                                            If otfIndex <> -1 Then
                                                TheToken = tSeat.Substring(otfIndex + 5)
                                            End If
                                            delim_loc = tSeat.IndexOf("$OBS$")
                                            If delim_loc <> -1 Then
                                                TheToken = tSeat.Substring(delim_loc + 5)
                                            End If
                                            seatIndex = tSeat.IndexOf("$ADA$")
                                            If seatIndex <> -1 Then
                                                TheToken = tSeat.Substring(seatIndex + 5)
                                            End If

                                            ' The token is split at its trailing digits. For "C12"
                                            ' the backward scan stops at "C" (index 0), seatIndex
                                            ' becomes 1, the row is "C" and the seat is "12". An
                                            ' all-digit token scans to -1, Substring throws, and
                                            ' the per-element Catch reports it, so no seat is
                                            ' drawn. A token with no trailing digit gets an empty
                                            ' seat part.
                                            seatIndex = TheToken.Length - 1
                                            Do While IsNumeric(TheToken.Substring(seatIndex, 1))
                                                seatIndex -= 1
                                            Loop
                                            seatIndex += 1
                                            'for past events and certain private arrangements -- the intention is to include the row and seat words -- when appropriate for the show.
                                            If delim_loc <> -1 Then
                                                zText = ""
                                                If usePO_Words Then zText = "PO: "
                                                If useROW_SEAT_Words Then zText = zText & "Row " & TheToken.Substring(0, seatIndex) & " Seat " & TheToken.Substring(seatIndex)
                                                If IM_PELRADOR Then
                                                    ' otfIndex was reassigned by the $PKG$ search, so
                                                    ' the leading asterisk appears only when $PKG$ sits
                                                    ' after the first character of tSeat.
                                                    TheToken = IIf(otfIndex > 0, "*", "") & TheToken.Substring(0, seatIndex) & "            " & TheToken.Substring(seatIndex)
                                                ElseIf zText.IndexOf("Row") = -1 Then
                                                    TheToken = zText & TheToken
                                                Else
                                                    TheToken = zText
                                                End If
                                            Else
                                                ' For other seats, the row and seat words take
                                                ' precedence over IM_PELRADOR spacing. For example,
                                                ' "C12" with useROW_SEAT_Words prints "Row C Seat
                                                ' 12".
                                                If useROW_SEAT_Words Then
                                                    TheToken = IIf(otfIndex > 0, "*", "") & "Row " & TheToken.Substring(0, seatIndex) & " Seat " & TheToken.Substring(seatIndex)
                                                ElseIf IM_PELRADOR Then
                                                    TheToken = IIf(otfIndex > 0, "*", "") & TheToken.Substring(0, seatIndex) & "            " & TheToken.Substring(seatIndex)
                                                Else
                                                    TheToken = IIf(otfIndex > 0, "*", "") & TheToken
                                                End If
                                            End If
                                        End If

                                    Case 4 'time
                                        ' The time is the last seven characters of the performance
                                        ' text. For example, "7:30 PM" prints as "7:30PM".
                                        TheToken = Format(CDate(tempZDateTime.Substring(tempZDateTime.Length - 7)), "h:mmtt")
                                    Case 5 'section
                                        TheToken = SectionDesc
                                    Case 6 'amount
                                        ' The amount comes from field 4, or from field 8 in a
                                        ' nine-field row. Each amount element also adds to
                                        ' totalItems and counts one ticket in numTickets.
                                        TheToken = Format(Val(tempQty), "currency")
                                        totalItems += Val(tempQty)
                                        numTickets += 1
                                    Case 23 'per ticket service charge
                                        'return value will be the ServiceChargeValue / qty of tickets in the listbox
                                        TheToken = theDBClass.GetCurrencySymbol & (ServiceChargeValue / TheBigList.Items.Count)
                                    Case 7 'customer
                                        TheToken = tempCustomerName
                                    Case 8 'address
                                        TheToken = tempCustomerAddress
                                    Case 9 'address2
                                        TheToken = tempCustomerAddress2
                                    Case 10 'city/st/zip
                                        TheToken = tempCustomerCSZ
                                        ' Long city lines are shortened only when their last space
                                        ' falls past index 16: the first 17 characters are kept
                                        ' plus the last two. For example, "Albuquerque Heights,
                                        ' NM" (23 characters, last space at 20) prints
                                        ' "Albuquerque Heigh NM".
                                        If TheToken.Length > 17 Then
                                            delim_loc = TheToken.Trim.LastIndexOf(" ")
                                            If delim_loc > 16 Then
                                                TheToken = TheToken.Substring(0, 17) & " " & TheToken.Substring(TheToken.Length - 2)
                                            End If
                                        End If
                                    Case 11 'zipcode
                                        TheToken = tempCustomerZip
                                    Case 14 'ccAcctNum
                                        TheToken = CrCardAcctNum
                                    Case 15 'Token1
                                        TheToken = "This Is Your Receipt"
                                    Case 16 'showLine2
                                        TheToken = tempShowSecName
                                    Case 25 'showLine3
                                        TheToken = PriceCatDesc
                                    Case 13 'showLine1
                                        TheToken = aisleStr
                                    Case 18, 19, 20, 21 ' extras
                                        ' The show's four extra text fields are read on the first
                                        ' extra element of each show and reused for later tickets
                                        ' of the same show.
                                        If Not objTypeList Then 'Let's get the show's ticket fields and hold 'em for later retrieval
                                            objTypeList = True

                                            aRS = New DataSet
                                            aRS = theDBClass.getDatasetSubset(1, "SELECT [ShowTicketField1], [ShowTicketField2], [ShowTicketField3], [ShowTicketField4] FROM [theShows] WHERE [ShowID]=" & lastShow, "")
                                            If theDBClass.DBErrorString <> "" Then
                                                MsgBox("There was an error retrieving the SHOW_TICKET_FIELD: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                                Exit Sub
                                            End If

                                            If Not aRS Is Nothing Then
                                                If aRS.Tables(0).Rows.Count <> 0 Then
                                                    showTicketField1 = aRS.Tables(0).Rows(0).Item("ShowTicketField1")
                                                    showTicketField2 = aRS.Tables(0).Rows(0).Item("ShowTicketField2")
                                                    showTicketField3 = aRS.Tables(0).Rows(0).Item("ShowTicketField3")
                                                    showTicketField4 = aRS.Tables(0).Rows(0).Item("ShowTicketField4")

                                                    aRS.Clear()
                                                    aRS.Dispose()
                                                    aRS = Nothing
                                                End If
                                            End If
                                        End If

                                        ' The outer case already limits this to types 18 to 21, so
                                        ' each type picks the matching stored field.
                                        Select Case CInt(showTRS.Tables(0).Rows(j).Item("objTypeID"))
                                            Case 18
                                                TheToken = showTicketField1
                                            Case 19
                                                TheToken = showTicketField2
                                            Case 20
                                                TheToken = showTicketField3
                                            Case 21
                                                TheToken = showTicketField4
                                        End Select

                                    Case 17
                                        TheToken = Format(CDate(tempZDateTime.Substring(4)), "MM/dd/yyyy")
                                    Case 22
                                        TheToken = tempShowName
                                    Case 24 'zalvinia image
                                        'indicate this condition so the element is printed as an image
                                        TheToken = "DO_ZALVINIA_IMAGE"
                                End Select

                                ' Image elements fill a PictureBox through doImageGet for the
                                ' current template. Its pixel size is converted to twips, and it
                                ' is placed at the picture box's Left and Top plus the template
                                ' margins.
                                If TheToken = "DO_ZALVINIA_IMAGE" Then
                                    Dim imgRef As New PictureBox
                                    doImageGet(imgRef, showTemplate)

                                    AxViewPro1.ObjectWidth = TwipsFromPixelsX(imgRef.Width)
                                    AxViewPro1.ObjectHeight = TwipsFromPixelsY(imgRef.Height)

                                    AxViewPro1.CurrentX = imgRef.Left
                                    AxViewPro1.CurrentX += leftMargin * 1440

                                    AxViewPro1.CurrentY = imgRef.Top
                                    AxViewPro1.CurrentY += showTopMargin * 1440

                                    AxViewPro1.Picture = imgRef.Image
                                Else
                                    AxViewPro1.CalcTextWidth = TheToken
                                    ' Centred text starts at the element's X plus half its box
                                    ' width minus half the measured text width. For example, X
                                    ' 1000, box 2000 and text 800 give 1000 + 1000 - 400 = 1600,
                                    ' before the left margin is added.
                                    If showTRS.Tables(0).Rows(j).Item("objJustify") = 0 Then ' 0 as opposed to 1 represents left alignment
                                        AxViewPro1.CurrentX = showTRS.Tables(0).Rows(j).Item("objLocationX")
                                    Else
                                        AxViewPro1.CurrentX = showTRS.Tables(0).Rows(j).Item("objLocationX") + (0.5 * showTRS.Tables(0).Rows(j).Item("objSizeWidth")) - (0.5 * AxViewPro1.ObjectWidth)
                                    End If
                                    AxViewPro1.CurrentX += leftMargin * 1440
                                    AxViewPro1.CurrentY = showTRS.Tables(0).Rows(j).Item("objLocationY")
                                    AxViewPro1.CurrentY += showTopMargin * 1440
                                    AxViewPro1.Text = TheToken
                                End If

                            Catch ex As Exception
                                ' A failure on one element only shows its type number. The loop
                                ' continues with the next element, so the rest of the ticket still
                                ' prints.
                                MsgBox("ERROR in ticket print process -- oBJtype Was: " & CInt(showTRS.Tables(0).Rows(j).Item("objTypeID")), MsgBoxStyle.Information, "Sorry")

                            End Try
                        Next j

                    End If
                End If

            End If
' The barcode case jumps here, to the next list item, both after drawing the barcode and when no
' scan ID was issued.
SkipAllObjProcessing:
        Next i

        ' showTRS is Nothing when no item reached the element fetch, and the empty Catch absorbs
        ' that.
        Try
            showTRS.Clear()
            showTRS.Dispose()
            showTRS = Nothing
        Catch ex As Exception

        End Try
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' 

        'end the current document
        AxViewPro1.EndDoc()
        ' All ticket pages are printed as one job after the loop, from page 1 through the last
        ' page, with the print dialog set to automatic.
        AxViewPro1.CurrentPage = 1
        AxViewPro1.PrintDialog = enumPrintDialog.ppPDAuto
        AxViewPro1.PrintPages(1, AxViewPro1.TotalPages)

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' 
        'now print the corollary ticket information -- items that are relevant to the event -- but not to every seat or every ticket coming out of the show

        'begin printing the TEINVOICE
        If frmMain.Form.MenuItem6.Checked Or creditCardNumber <> "" Then 'has the sale item been of type cc then print the info about the payment portion of the piece as a little receipt
            ' The receipt prints when menu item 6 is checked or a card number is held, and only if
            ' a receipt template ID other than -1 is set. It is a separate document from the
            ' tickets.
            If glbEnvTicketID <> -1 Then
                AxViewPro1.StartDoc()

                AxViewPro1.ObjectMarginHorz = 0
                AxViewPro1.ObjectMarginVert = 0
                AxViewPro1.MarginTop = 0 'these lines set the outside region for the printhead area 
                AxViewPro1.MarginLeft = 0
                AxViewPro1.MarginRight = 0
                AxViewPro1.MarginBottom = 0
                AxViewPro1.TextAngle = 0 'we have to set the papersize to rotate 90 degrees if we want to print an element along the long side of the ticket

                If DONOTSET_PAPERSIZE Then
                    AxViewPro1.Orientation = 1 'theorientation
                Else
                    AxViewPro1.PageSize = enumPageSize.ppPaperPrivate
                    AxViewPro1.Orientation = 1 'always print long side down
                    ' The receipt page is fixed at 7920 by 3384 twips (5.5 by 2.35 inches), plus
                    ' the margins left from the last ticket's show template.
                    AxViewPro1.PageHeight = 7920.0 + (leftMargin * 1440) '1440 twips to the inch * # = horizontal page width definition
                    AxViewPro1.PageWidth = 3384.0 + (showTopMargin * 1440) '1440 twips to the inch * # = vertical page height definition 
                End If

                'next we get the ticket template object that we are using for the receipt
                aRS = New DataSet
                aRS = theDBClass.getGlbDataset("MT_DBases\Tickets.mdb", "SELECT * FROM [tickets] WHERE [TicketTemplateID]=" & glbEnvTicketID)
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the TICKETs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Exit Sub
                End If

                If Not aRS Is Nothing Then
                    If aRS.Tables(0).Rows.Count <> 0 Then
                        invRS = New DataSet
                        ' The element rows are copied to invRS because the extra-field cases below
                        ' reuse aRS for their own queries.
                        invRS = aRS.Copy

                        'And now we go into a table walk of the ticket template framework and perform the individual print jobs one text string at a time
                        For j = 0 To invRS.Tables(0).Rows.Count - 1
                            TheToken = ""
                            Select Case CInt(invRS.Tables(0).Rows(j).Item("objTypeID"))
                                Case 12 'label (static text)
                                    TheToken = invRS.Tables(0).Rows(j).Item("objObjectText")
                                Case 6 'total cost
                                    cellArr = amountTendered.Split("|")
                                    ' The receipt total is the Val sum of the three tender fields.
                                    ' For example, "20|5|10" gives 35, which prints in currency
                                    ' format.
                                    TheToken = Val(cellArr(0)) + Val(cellArr(1)) + Val(cellArr(2))
                                    TheToken = Format(CDec(TheToken), "currency")
                                Case 7 'customer
                                    TheToken = tempCustomerName
                                Case 8 'address
                                    TheToken = tempCustomerAddress
                                Case 9 'address2
                                    TheToken = tempCustomerAddress2
                                Case 10 'city/st/zip
                                    TheToken = tempCustomerCSZ
                                    If TheToken.Length > 17 Then
                                        delim_loc = TheToken.Trim.LastIndexOf(" ")
                                        If delim_loc > 16 Then
                                            TheToken = TheToken.Substring(0, 17) & " " & TheToken.Substring(TheToken.Length - 2)
                                        End If
                                    End If
                                Case 11 'zipcode
                                    TheToken = tempCustomerZip
                                Case 14 'ccAcctNum
                                    cellArr = amountTendered.Split("|")
                                    ' The masked card number prints only when Val of the card
                                    ' tender is nonzero; otherwise this element prints empty.
                                    If Val(cellArr(2)) <> 0 Then
                                        TheToken = CrCardAcctNum
                                    Else
                                        TheToken = ""
                                    End If
                                Case 15 'Token1
                                    TheToken = "This Is Your Receipt"
                                Case 18 ' extras
                                    aRS = New DataSet
                                    ' Unlike the ticket loop, each receipt extra field runs its
                                    ' own query. It uses lastShow, the show of the last ticket
                                    ' drawn.
                                    aRS = theDBClass.getDatasetSubset(1, "SELECT [ShowTicketField1] FROM [theShows] WHERE [ShowID]=" & lastShow, "")
                                    If theDBClass.DBErrorString <> "" Then
                                        MsgBox("There was an error retrieving the SHOW_TICKET_FIELD: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                        Exit Sub
                                    End If

                                    If Not aRS Is Nothing Then
                                        If aRS.Tables(0).Rows.Count <> 0 Then
                                            TheToken = aRS.Tables(0).Rows(0).Item("ShowTicketField1")
                                            aRS.Clear()
                                            aRS.Dispose()
                                            aRS = Nothing
                                        End If
                                    End If
                                Case 19 ' extras
                                    aRS = New DataSet
                                    aRS = theDBClass.getDatasetSubset(1, "SELECT [ShowTicketField2] FROM [theShows] WHERE [ShowID]=" & lastShow, "")
                                    If theDBClass.DBErrorString <> "" Then
                                        MsgBox("There was an error retrieving the SHOW_TICKET_FIELD: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                        Exit Sub
                                    End If

                                    If Not aRS Is Nothing Then
                                        If aRS.Tables(0).Rows.Count <> 0 Then
                                            TheToken = aRS.Tables(0).Rows(0).Item("ShowTicketField2")
                                            aRS.Clear()
                                            aRS.Dispose()
                                            aRS = Nothing
                                        End If
                                    End If
                                Case 20 ' extras
                                    aRS = New DataSet
                                    aRS = theDBClass.getDatasetSubset(1, "SELECT [ShowTicketField3] FROM [theShows] WHERE [ShowID]=" & lastShow, "")
                                    If theDBClass.DBErrorString <> "" Then
                                        MsgBox("There was an error retrieving the SHOW_TICKET_FIELD: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                        Exit Sub
                                    End If

                                    If Not aRS Is Nothing Then
                                        If aRS.Tables(0).Rows.Count <> 0 Then
                                            TheToken = aRS.Tables(0).Rows(0).Item("ShowTicketField3")
                                            aRS.Clear()
                                            aRS.Dispose()
                                            aRS = Nothing
                                        End If
                                    End If
                                Case 21 ' extras
                                    aRS = New DataSet
                                    aRS = theDBClass.getDatasetSubset(1, "SELECT [ShowTicketField4] FROM [theShows] WHERE [ShowID]=" & lastShow, "")
                                    If theDBClass.DBErrorString <> "" Then
                                        MsgBox("There was an error retrieving the SHOW_TICKET_FIELD: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                        Exit Sub
                                    End If

                                    If Not aRS Is Nothing Then
                                        If aRS.Tables(0).Rows.Count <> 0 Then
                                            TheToken = aRS.Tables(0).Rows(0).Item("ShowTicketField4")
                                            aRS.Clear()
                                            aRS.Dispose()
                                            aRS = Nothing
                                        End If
                                    End If

                                Case 17 'the performance date to stamp the receipt with
                                    TheToken = Format(CDate(tempZDateTime.Substring(4)), "MM/dd/yyyy")
                                Case 22 'custLine2
                                    TheToken = tempShowName
                                Case 24 'zalvinia image
                                    'indicate this condition so the element is printed as an image
                                    TheToken = "DO_ZALVINIA_IMAGE"

                            End Select

                            If TheToken = "DO_ZALVINIA_IMAGE" Then
                                Dim imgRef As New PictureBox
                                ' The image is fetched for showTemplate, the last ticket's
                                ' template, and not for the receipt template glbEnvTicketID.
                                doImageGet(imgRef, showTemplate)

                                AxViewPro1.ObjectWidth = TwipsFromPixelsX(imgRef.Width)
                                AxViewPro1.ObjectHeight = TwipsFromPixelsY(imgRef.Height)

                                AxViewPro1.CurrentX = imgRef.Left
                                AxViewPro1.CurrentX += leftMargin * 1440

                                AxViewPro1.CurrentY = imgRef.Top
                                AxViewPro1.CurrentY += showTopMargin * 1440

                                AxViewPro1.Picture = imgRef.Image

                            Else
                                ' Receipt elements set their font directly from each row, with no
                                ' fallback to the previous font.
                                AxViewPro1.FontName = enumFontName.ppCustom
                                AxViewPro1.SetCustomFontName(invRS.Tables(0).Rows(j).Item("objFontFace"))

                                AxViewPro1.FontSize = invRS.Tables(0).Rows(j).Item("objFontSize")
                                AxViewPro1.FontBold = invRS.Tables(0).Rows(j).Item("objFontBold")
                                AxViewPro1.FontItalic = invRS.Tables(0).Rows(j).Item("objFontItalic")

                                AxViewPro1.CalcTextWidth = TheToken
                                If invRS.Tables(0).Rows(j).Item("objJustify") = 0 Then ' 0 as opposed to 1 represents left alignment
                                    AxViewPro1.CurrentX = invRS.Tables(0).Rows(j).Item("objLocationX")
                                Else
                                    AxViewPro1.CurrentX = invRS.Tables(0).Rows(j).Item("objLocationX") + (0.5 * invRS.Tables(0).Rows(j).Item("objSizeWidth")) - (0.5 * AxViewPro1.ObjectWidth)
                                End If
                                AxViewPro1.CurrentX += leftMargin * 1440
                                AxViewPro1.CurrentY = invRS.Tables(0).Rows(j).Item("objLocationY")
                                AxViewPro1.CurrentY += showTopMargin * 1440

                                AxViewPro1.Text = TheToken
                            End If
                        Next j

                        ' saRS may be Nothing if no show template was loaded, so its release is
                        ' wrapped in an empty Catch.
                        invRS.Clear()
                        invRS.Dispose()
                        invRS = Nothing
                        Try
                            saRS.Clear()
                            saRS.Dispose()
                            saRS = Nothing
                        Catch ex As Exception

                        End Try
                        'end the current document
                        '-----------------------------------------------------------
                        AxViewPro1.NewPage() 'picks up on the invoice at the top of the page
                        '-----------------------------------------------------------
                        AxViewPro1.EndDoc()
                        AxViewPro1.CurrentPage = 1
                        AxViewPro1.PrintDialog = enumPrintDialog.ppPDAuto
                        ' NewPage added one trailing page before EndDoc, so printing through
                        ' TotalPages - 1 leaves it out. For example, one receipt page plus the
                        ' added page gives 2 pages, and only page 1 prints.
                        AxViewPro1.PrintPages(1, AxViewPro1.TotalPages - 1)
                    End If
                End If

            End If
        End If

        'DONE printing the TEINVOICE

        'begin printing the CUST INFO
        If frmMain.Form.MenuItem7.Checked And glbCustomerID <> -1 And glbCustomerID <> 0 Then
            ' The mailing label prints when menu item 7 is checked and a real customer is
            ' selected. It reads the customer row again and uses only the mailing address fields.
            aRS = New DataSet
            aRS = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & glbCustomerID, "")
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Exit Sub
            End If

            If Not aRS Is Nothing Then
                If aRS.Tables(0).Rows.Count <> 0 Then
                    AxViewPro1.StartDoc()
                    ' The label orientation comes from MFOrientation, where "LANDSCAPE" gives 1
                    ' and anything else gives 0.
                    AxViewPro1.Orientation = IIf(MFOrientation = "LANDSCAPE", 1, 0)
                    AxViewPro1.FontName = 3
                    AxViewPro1.FontSize = 10
                    AxViewPro1.FontBold = False
                    AxViewPro1.FontItalic = False
                    AxViewPro1.MarginBottom = 0
                    AxViewPro1.MarginLeft = 0
                    AxViewPro1.MarginRight = AxViewPro1.MarginLeft
                    AxViewPro1.MarginTop = AxViewPro1.MarginBottom

                    ' MFLOffset and MFTOffset place the first label line. Each following line is
                    ' 150 twips lower, and a missing second mailing line still takes its line as
                    ' blank.
                    AxViewPro1.CurrentX = MFLOffset
                    AxViewPro1.CurrentY = MFTOffset
                    AxViewPro1.Text = aRS.Tables(0).Rows(0).Item("FirstName") & " " & aRS.Tables(0).Rows(0).Item("LastName")

                    AxViewPro1.CurrentY += +150
                    AxViewPro1.Text = IIf(IsDBNull(aRS.Tables(0).Rows(0).Item("MAddLine1")), "", aRS.Tables(0).Rows(0).Item("MAddLine1"))

                    AxViewPro1.CurrentY += +150
                    AxViewPro1.Text = IIf(IsDBNull(aRS.Tables(0).Rows(0).Item("MAddLine2")), "", aRS.Tables(0).Rows(0).Item("MAddLine2"))

                    AxViewPro1.CurrentY += +150
                    AxViewPro1.Text = aRS.Tables(0).Rows(0).Item("MCity") & ", " & aRS.Tables(0).Rows(0).Item("MState")

                    AxViewPro1.CurrentY += +150
                    tempCustomerZip = IIf(IsDBNull(aRS.Tables(0).Rows(0).Item("MZip")), "", aRS.Tables(0).Rows(0).Item("MZip"))
                    ' A zip longer than five characters that ends in a hyphen loses the hyphen;
                    ' for example, "87101-" prints "87101". Zips of five characters or fewer are
                    ' printed unchanged.
                    If tempCustomerZip.Length > 5 AndAlso tempCustomerZip.Substring(tempCustomerZip.Length - 1, 1) = "-" Then tempCustomerZip = tempCustomerZip.Substring(0, tempCustomerZip.Length - 1)
                    AxViewPro1.Text = tempCustomerZip

                End If
            End If
            ' These calls run whenever the label option applies, including when no customer row
            ' was found and StartDoc was not called for the label.
            AxViewPro1.EndDoc()
            AxViewPro1.CurrentPage = 1
            AxViewPro1.PrintDialog = enumPrintDialog.ppPDAuto
            AxViewPro1.PrintPages(1, AxViewPro1.TotalPages)

        End If

        'DONE printing the CUST INFO

    End Sub

End Class
