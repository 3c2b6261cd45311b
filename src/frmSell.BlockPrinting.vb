Partial Public Class frmSell
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints one page per line of TheBigList with the show's ticket layout, logs each seat
    ''' line to Transactions, then can print envelopes and mailing labels for the same list.
    ''' whichWay is logged as the TransType, and fromInternetSales adds "(I)" to it. When
    ''' TickOrEnv1 is checked, the ticket pass is skipped and the run starts at the envelope
    ''' pass.
    ''' </summary>
    Private Sub PrintBlockTickets(ByVal whichWay As String, Optional ByVal fromInternetSales As Boolean = False)

        Dim thisRSRVD As Boolean
        ' TemplateDT is a copy of the current template's ttemplateIDs row. Its Width, Height and
        ' margin columns set the page size of every page drawn with that template.
        Dim TemplateDT As DataSet
        ' These are the left and top margins of the current template, in inches. Every object
        ' position on the page is shifted by these values times 1440.
        Dim daLeftMargin As Decimal
        Dim currentTransactionDT As DataSet
        Dim daTopMargin As Decimal
        ' rptIDX is the ID of the template whose objects are drawn on the current page. Receipt
        ' and envelope pages use glbEnvTicketID, and seat pages use the show's
        ' ShowTicketTemplateID.
        Dim rptIDX As Integer
        Dim aisleLetter As String
        Dim customerAddress As String
        Dim customerAddress2 As String
        Dim customerAddressMerge As String
        Dim firstName As String
        Dim customerLastName As String
        Dim customerName As String
        Dim customerZip As String
        ' moreTypesSet becomes True once the four show ticket fields have been read for the
        ' current show, so objects of types 18 to 21 query at most once per show. It is cleared
        ' whenever the show page or the performance changes.
        Dim moreTypesSet As Boolean
        ' jn tracks whether the ticket document is open. It is -1 before the first list line and 0
        ' once StartDoc has run; after that, every line calls NewPage instead.
        Dim jn As Integer
        Dim sectionName As String
        ' theActualSeats holds the seat text of the current line, taken from list field 4 or from
        ' a seat control's KnownAs. It keys the section query, is passed to getScanID and is
        ' printed by type 3 objects.
        Dim theActualSeats As String
        ' rptLineCntr indexes TheBigList in each pass. Between the ticket pass and the label
        ' prompt it also holds the MsgBox answer.
        Dim rptLineCntr As Integer
        Dim isSubscriber As Boolean
        Dim rptCntr As Integer
        ' seatLoc, pkgLoc and obsIDX hold the marker positions found in the seat text. obsIDX is
        ' also reused for the last-space test on the city and state text.
        Dim seatLoc As Integer
        Dim pkgLoc As Integer
        ' thisSCID is the customer ID or seat control index of the current line. It starts at -99
        ' and is set to -1 before the loop and after each receipt, so the next seat line looks up
        ' its customer unless its field 7 is itself -1.
        Dim thisSCID As Integer
        ' oneTransactionDT is a scratch dataset shared by nearly every query in this method. Each
        ' query replaces the reference, so values are copied into locals before the next query
        ' runs.
        Dim oneTransactionDT As DataSet
        Dim TemporarySCName As String
        ' SCName is general scratch text. In turn it holds the decrypted card text, the logged
        ' role name, each barcode character and the text of each template object.
        Dim SCName As String = ""
        Dim SCloc As Integer = -99
        Dim obsIDX As Integer
        ' lastCustomerID is the last seat-control CustomerID that was looked up, starting at -99.
        ' A run of seats owned by one buyer therefore needs only one customer query.
        Dim lastCustomerID As Integer
        ' whichPerfNumb holds the performance date and time of the current seat line as formatted
        ' text. Comparing it with the next line's field 3 decides whether the general admission
        ' flag must be read again.
        Dim whichPerfNumb As String
        ' PricingCatName is the name of the seat's price category. It keeps the previous seat's
        ' value when the category column cannot be read.
        Dim PricingCatName As String
        Dim sectionDescriptor As String
        Dim Showfld1 As String
        Dim showfld2 As String
        Dim showfld3 As String
        Dim showfld4 As String
        ' TransactionPrice is the price of the current seat, taken from field 8, or from field 5
        ' when ignoreThis is set. On a receipt line it is the receipt total.
        Dim TransactionPrice As Decimal
        Dim passedSection As String
        ' CCNumber is the masked card text printed by type 14 objects. It is "" when no card is
        ' stored; otherwise it is x groups followed by the last four characters of the decrypted
        ' text.
        Dim CCNumber As String
        Dim ccExpireDate As String
        Dim theStringArray() As String
        ' showIDX is the ShowID of the current show, used in the barcode text and in the envelope
        ' pass's show-field queries. It is -99 until a show row is found and is set to -1 after a
        ' receipt line.
        Dim showIDX As Integer = -99

        sectionName = ""
        ' perfPageNbr is the show page name of the current seat line (field 2). It names the
        ' performance, price model and category tables, and it is compared with the next line to
        ' detect a change of show.
        Dim perfPageNbr As String = ""
        theActualSeats = ""
        whichPerfNumb = ""
        passedSection = ""
        Dim ShowName As String = ""
        customerName = ""
        customerAddress = ""
        customerAddress2 = ""
        customerAddressMerge = ""
        customerZip = ""
        aisleLetter = ""
        thisSCID = -99
        sectionDescriptor = ""
        PricingCatName = ""
        Dim TransDate As Date
        Dim seatDate As Date
        ' transPrice is a running amount. Each receipt line resets it from field 1, and each
        ' printed price object then adds to it. In the envelope pass it is set from field 1 of
        ' every line.
        Dim transPrice As Decimal
        transPrice = 0
        customerLastName = ""
        firstName = ""
        TemporarySCName = ""
        lastCustomerID = -99
        moreTypesSet = False
        Showfld1 = ""
        showfld2 = ""
        showfld3 = ""
        showfld4 = ""

        ' The form stays disabled while the documents are built and printed. The Enabled = True
        ' before the early Exit Sub statements, and the one at ExitTheSub, restore it on every
        ' path that ends without an exception.
        Enabled = False

        jn = -1

        ' When TickOrEnv1 is checked, the empty Then branch runs and control continues after End
        ' If, where the envelope pass begins.
        If TickOrEnv1.Checked Then

        Else

            oneTransactionDT = New DataSet

            CCNumber = ""
            ' Setting thisSCID to -1 makes the first seat line of the list look up its customer.
            thisSCID = -1

            TransDate = Now()

            ' here i just need to be reading the list box lines (which are in pairs)
            ' and then parsing the needed line to dig out the proper info

            For rptLineCntr = 0 To TheBigList.Items.Count - 1

                ' Each list item is one pipe-separated record, and field 0 tells a receipt line
                ' from a seat line. A receipt line is read up to field 2 and a seat line up to
                ' field 9.
                Dim tmpStr_TheBigList_Item As String = TheBigList.Items(rptLineCntr).ToString()

                theStringArray = tmpStr_TheBigList_Item.Split("|"c)

                ' A receipt line (field 0 "RCPT") carries the total in field 1 and the
                ' customer ID in field 2. Its page uses the envelope template glbEnvTicketID,
                ' not a show layout.
                If theStringArray(0) = "RCPT" Then
                    ' process the receipt line

                    transPrice = CDec(theStringArray(1))
                    ' The receipt total is also the price shown by any type 6 object on the
                    ' receipt page, and transPrice restarts from it.
                    TransactionPrice = transPrice
                    ' Field 2 of a receipt line is always treated as the CustomerID itself,
                    ' whatever ignoreThis holds.
                    thisSCID = CInt(theStringArray(2))

                    isSubscriber = False

                    oneTransactionDT = New DataSet

                    ' The ID is appended as a number that CInt produced, so the SQL needs no
                    ' quoting.
                    oneTransactionDT = theDBClass.getDatasetSubset(0, "SELECT * FROM [" & "theCustomers" & "] WHERE [CustomerID]=" & thisSCID, "")

                    ' This DBErrorString check follows each query. On an error, a message is shown
                    ' and the jump to ExitTheSub re-enables the form. The jump skips all remaining
                    ' printing, so the document being built is never printed.
                    If theDBClass.DBErrorString <> "" Then
                        MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        GoTo ExitTheSub
                    End If

                    ' A Nothing dataset or an empty table leads to the placeholder branch below
                    ' rather than to an exception.
                    If Not oneTransactionDT Is Nothing AndAlso oneTransactionDT.Tables(0).Rows.Count <> 0 Then

                        ' FirstName and LastName are joined with one space for type 7 objects. The
                        ' last name is also kept alone for type 22 objects and for getScanID.
                        customerName = oneTransactionDT.Tables(0).Rows(0).Item("FirstName") & " " & oneTransactionDT.Tables(0).Rows(0).Item("LastName")

                        customerLastName = CStr(oneTransactionDT.Tables(0).Rows(0).Item("LastName"))
                        firstName = CStr(oneTransactionDT.Tables(0).Rows(0).Item("FirstName"))

                        customerAddress2 = ""
                        ' The address is chosen as follows. When both the home line (AddLine1) and
                        ' the mailing line (MAddLine1) exist and differ, the mailing set is used.
                        ' When they match, or only the home line exists, the home set is used.
                        ' When only the mailing line exists, the mailing set is used. When neither
                        ' exists, the address fields keep their earlier values.
                        If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("AddLine1")) Then
                            If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("MAddLine1")) Then
                                ' For example, AddLine1 "12 Elm St" and MAddLine1 "PO Box 9"
                                ' differ, so the page gets "PO Box 9" together with MCity, MState
                                ' and MZip.
                                If oneTransactionDT.Tables(0).Rows(0).Item("AddLine1") <> oneTransactionDT.Tables(0).Rows(0).Item("MAddLine1") Then
                                    customerAddress = oneTransactionDT.Tables(0).Rows(0).Item("MAddLine1")
                                    customerAddressMerge = oneTransactionDT.Tables(0).Rows(0).Item("MCity") & ", " & oneTransactionDT.Tables(0).Rows(0).Item("MState")
                                    ' A null zip becomes "", so customerZip always holds text.
                                    customerZip = IIf(IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("MZip")), "", oneTransactionDT.Tables(0).Rows(0).Item("MZip"))
                                    If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("MAddLine2")) Then
                                        customerAddress2 = oneTransactionDT.Tables(0).Rows(0).Item("MAddLine2")
                                    End If
                                Else
                                    customerAddress = oneTransactionDT.Tables(0).Rows(0).Item("AddLine1")
                                    customerAddressMerge = oneTransactionDT.Tables(0).Rows(0).Item("City") & ", " & oneTransactionDT.Tables(0).Rows(0).Item("State")
                                    customerZip = IIf(IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("Zip")), "", oneTransactionDT.Tables(0).Rows(0).Item("Zip"))
                                    If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("AddLine2")) Then
                                        customerAddress2 = oneTransactionDT.Tables(0).Rows(0).Item("AddLine2")
                                    End If
                                End If
                            Else
                                customerAddress = oneTransactionDT.Tables(0).Rows(0).Item("AddLine1")
                                customerAddressMerge = oneTransactionDT.Tables(0).Rows(0).Item("City") & ", " & oneTransactionDT.Tables(0).Rows(0).Item("State")
                                customerZip = IIf(IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("Zip")), "", oneTransactionDT.Tables(0).Rows(0).Item("Zip"))
                                If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("AddLine2")) Then
                                    customerAddress2 = oneTransactionDT.Tables(0).Rows(0).Item("AddLine2")
                                End If
                            End If
                        Else
                            If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("MAddLine1")) Then
                                customerAddress = oneTransactionDT.Tables(0).Rows(0).Item("MAddLine1")
                                customerAddressMerge = oneTransactionDT.Tables(0).Rows(0).Item("MCity") & ", " & oneTransactionDT.Tables(0).Rows(0).Item("MState")
                                customerZip = IIf(IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("MZip")), "", oneTransactionDT.Tables(0).Rows(0).Item("MZip"))
                                If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("MAddLine2")) Then
                                    customerAddress2 = oneTransactionDT.Tables(0).Rows(0).Item("MAddLine2")
                                End If
                            End If
                        End If
                        ' Subscriber controls the "*" prefix that type 7 objects put before the
                        ' name.
                        isSubscriber = CBool(oneTransactionDT.Tables(0).Rows(0).Item("Subscriber"))
                        ' OrElse keeps the comparison with "" from running on a DBNull value, so a
                        ' null or an empty card column both give blank card text.
                        If IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("CreditCardNumber")) OrElse oneTransactionDT.Tables(0).Rows(0).Item("CreditCardNumber") = "" Then
                            CCNumber = ""
                            ccExpireDate = ""
                        Else
                            Dim cccy As cypher
                            cccy = New cypher
                            ' Only the last four characters of the string DecryptString
                            ' returns are kept. For example, "1234567812345678" becomes
                            ' "xxxx-xxxx-xxxx-5678".
                            SCName = cccy.DecryptString(CStr(oneTransactionDT.Tables(0).Rows(0).Item("CreditCardNumber")), "YOUR-CARD-KEY", "YOUR-IV8")
                            CCNumber = "xxxx-xxxx-xxxx-" & SCName.Substring(SCName.Length - 4)
                            ccExpireDate = CStr(oneTransactionDT.Tables(0).Rows(0).Item("CardExpires"))
                        End If

                        ' This runs after the address choice, so a non-null home AddLine2
                        ' replaces any MAddLine2 taken above.
                        If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("AddLine2")) Then
                            customerAddress2 = oneTransactionDT.Tables(0).Rows(0).Item("AddLine2")
                        End If

                        ' The variable is set to Nothing so the Nothing checks after later
                        ' queries see a cleared state.
                        oneTransactionDT.Clear()
                        oneTransactionDT.Dispose()
                        oneTransactionDT = Nothing
                    Else
                        ' may not have such a customer record
                        customerName = "{Name Unknown}"
                        ' The placeholder is copied into the last name so that type 22 objects
                        ' print it too.
                        customerLastName = customerName
                        customerAddress = "{Address Unknown}"
                        customerAddressMerge = ""
                        customerZip = ""
                        isSubscriber = False
                        ' An unknown customer still gets a fully masked card number rather than
                        ' blank text.
                        CCNumber = "xxxx-xxxx-xxxx-xxxx"
                        ccExpireDate = ""
                    End If

                    ' Receipt pages use the envelope template.
                    rptIDX = glbEnvTicketID

                    oneTransactionDT = New DataSet
                    ' Templates are stored in Tickets.mdb and fetched through getGlbDataset, which
                    ' takes the database path and the query.
                    oneTransactionDT = theDBClass.getGlbDataset("MT_DBases\Tickets.mdb", "SELECT * FROM [" & "ttemplateIDs" & "] WHERE [anID]=" & rptIDX)

                    TemplateDT = New DataSet
                    ' TemplateDT gets its own Copy, so the page width, height and margins stay
                    ' readable after later queries replace oneTransactionDT. The margins are not
                    ' read again for a receipt. Its page therefore keeps the margins of the last
                    ' show template, or 0 when none has been read yet.
                    TemplateDT = oneTransactionDT.Copy

                    If theDBClass.DBErrorString <> "" Then
                        MsgBox("There was an error retrieving the TICKET_TEMPLATEs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        GoTo ExitTheSub
                    End If

                    ' These resets make the next seat line differ from perfPageNbr and
                    ' whichPerfNumb, so it reloads its own show template, margins and general
                    ' admission flag. thisSCID = -1 forces a fresh customer lookup on that
                    ' line.
                    SCloc = -99
                    thisSCID = -1
                    showIDX = -1
                    whichPerfNumb = ""
                    perfPageNbr = ""
                Else

                    ' On a seat line, field 0 is printed by type 23 after the currency symbol.
                    ' Field 1 is the section table, 2 the show page, 3 the performance, 4 the
                    ' seats, 5 the price, 6 the price category, 7 the customer or seat index,
                    ' 8 the price text or "RSRVD", and 9 the seat date.
                    TemporarySCName = theStringArray(0)
                    ' Field 1 names the section's table. It is trimmed because it goes into the
                    ' price query as a bracketed name.
                    sectionName = theStringArray(1).Trim
                    seatDate = CDate(theStringArray(9))
                    thisRSRVD = False
                    If theStringArray(8) = "RSRVD" Then
                        thisRSRVD = True
                    End If
                    Dim priceText As String
                    ' Val reads only the leading number, so "RSRVD" gives a price of 0 and
                    ' "25.50" gives 25.5.
                    priceText = Val(theStringArray(8))
                    TransactionPrice = CDec(priceText)
                    ' Subscriber status is reset on every seat line and set again only when a
                    ' customer lookup runs. For consecutive seats of one buyer, the "*" therefore
                    ' appears only on the seat that triggered the lookup.
                    isSubscriber = False

                    ' The customer is looked up again only when field 7 changes, so
                    ' consecutive seats of one buyer reuse the name, address and card fields
                    ' already set.
                    If thisSCID <> CType(theStringArray(7), Double) Then
                        thisSCID = CInt(theStringArray(7))

                        ' With ignoreThis set, field 7 is the CustomerID itself. Otherwise
                        ' field 7 indexes a ctlImage seat control, and the buyer comes from
                        ' that control's CustomerID.
                        If ignoreThis Then

                            oneTransactionDT = New DataSet

                            ' This is the same customer query as on a receipt line, but the
                            ' CustomerID comes from field 7.
                            oneTransactionDT = theDBClass.getDatasetSubset(0, "SELECT * FROM [" & "theCustomers" & "] WHERE [CustomerID]=" & thisSCID, "")

                            If theDBClass.DBErrorString <> "" Then
                                MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                GoTo ExitTheSub
                            End If

                            If Not oneTransactionDT Is Nothing AndAlso oneTransactionDT.Tables(0).Rows.Count <> 0 Then

                                customerName = oneTransactionDT.Tables(0).Rows(0).Item("FirstName") & " " & oneTransactionDT.Tables(0).Rows(0).Item("LastName")

                                customerLastName = CStr(oneTransactionDT.Tables(0).Rows(0).Item("LastName"))
                                firstName = CStr(oneTransactionDT.Tables(0).Rows(0).Item("FirstName"))

                                customerAddress2 = ""
                                ' The address choice is the same as on a receipt line. Both lines
                                ' present and different give the mailing set, and a missing
                                ' mailing line gives the home set.
                                If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("AddLine1")) Then
                                    If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("MAddLine1")) Then
                                        If oneTransactionDT.Tables(0).Rows(0).Item("AddLine1") <> oneTransactionDT.Tables(0).Rows(0).Item("MAddLine1") Then
                                            customerAddress = oneTransactionDT.Tables(0).Rows(0).Item("MAddLine1")
                                            customerAddressMerge = oneTransactionDT.Tables(0).Rows(0).Item("MCity") & ", " & oneTransactionDT.Tables(0).Rows(0).Item("MState")
                                            customerZip = IIf(IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("MZip")), "", oneTransactionDT.Tables(0).Rows(0).Item("MZip"))
                                            If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("MAddLine2")) Then
                                                customerAddress2 = oneTransactionDT.Tables(0).Rows(0).Item("MAddLine2")
                                            End If
                                        Else
                                            customerAddress = oneTransactionDT.Tables(0).Rows(0).Item("AddLine1")
                                            customerAddressMerge = oneTransactionDT.Tables(0).Rows(0).Item("City") & ", " & oneTransactionDT.Tables(0).Rows(0).Item("State")
                                            customerZip = IIf(IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("Zip")), "", oneTransactionDT.Tables(0).Rows(0).Item("Zip"))
                                            If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("AddLine2")) Then
                                                customerAddress2 = oneTransactionDT.Tables(0).Rows(0).Item("AddLine2")
                                            End If
                                        End If
                                    Else
                                        customerAddress = oneTransactionDT.Tables(0).Rows(0).Item("AddLine1")
                                        customerAddressMerge = oneTransactionDT.Tables(0).Rows(0).Item("City") & ", " & oneTransactionDT.Tables(0).Rows(0).Item("State")
                                        customerZip = IIf(IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("Zip")), "", oneTransactionDT.Tables(0).Rows(0).Item("Zip"))
                                        If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("AddLine2")) Then
                                            customerAddress2 = oneTransactionDT.Tables(0).Rows(0).Item("AddLine2")
                                        End If
                                    End If
                                Else
                                    If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("MAddLine1")) Then
                                        customerAddress = oneTransactionDT.Tables(0).Rows(0).Item("MAddLine1")
                                        customerAddressMerge = oneTransactionDT.Tables(0).Rows(0).Item("MCity") & ", " & oneTransactionDT.Tables(0).Rows(0).Item("MState")
                                        customerZip = IIf(IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("MZip")), "", oneTransactionDT.Tables(0).Rows(0).Item("MZip"))
                                        If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("MAddLine2")) Then
                                            customerAddress2 = oneTransactionDT.Tables(0).Rows(0).Item("MAddLine2")
                                        End If
                                    End If
                                End If
                                ' The subscriber flag is set only here, after a successful lookup.
                                ' A missing customer leaves it False.
                                isSubscriber = CBool(oneTransactionDT.Tables(0).Rows(0).Item("Subscriber"))
                                If IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("CreditCardNumber")) OrElse oneTransactionDT.Tables(0).Rows(0).Item("CreditCardNumber") = "" Then
                                    CCNumber = ""
                                    ccExpireDate = ""
                                Else
                                    Dim cccy As cypher
                                    cccy = New cypher
                                    SCName = cccy.DecryptString(CStr(oneTransactionDT.Tables(0).Rows(0).Item("CreditCardNumber")), "YOUR-CARD-KEY", "YOUR-IV8")
                                    CCNumber = "xxxx-xxxx-xxxx-" & SCName.Substring(SCName.Length - 4)
                                    ccExpireDate = CStr(oneTransactionDT.Tables(0).Rows(0).Item("CardExpires"))
                                End If
                                oneTransactionDT.Clear()
                                oneTransactionDT.Dispose()
                                oneTransactionDT = Nothing
                            Else
                                ' may not have such a customer record
                                customerName = "{Name Unknown}"
                                customerLastName = customerName
                                customerAddress = "{Address Unknown}"
                                customerAddressMerge = ""
                                customerZip = ""
                                isSubscriber = False
                                CCNumber = "xxxx-xxxx-xxxx-xxxx"
                                ccExpireDate = ""
                            End If

                        Else

                            ' A CustomerID of -1 or 0 on the seat control means no buyer is
                            ' attached, so the ticket is made out to "Our Guest".
                            If ctlImage(thisSCID).CustomerID = -1 Or ctlImage(thisSCID).CustomerID = 0 Then
                                customerName = "Our Guest"
                                customerLastName = "Our Guest"
                                customerAddress = ""
                                customerAddress2 = ""
                                customerAddressMerge = ""
                                customerZip = ""
                            Else

                                ' lastCustomerID skips the query when different seat controls
                                ' belong to the same buyer. Across that run, the name and
                                ' address fields keep the values from the earlier lookup.
                                If lastCustomerID <> ctlImage(thisSCID).CustomerID Then
                                    ' The control's CustomerID is stored with CInt, so the next
                                    ' seat control with the same owner skips the query.
                                    lastCustomerID = CInt(ctlImage(thisSCID).CustomerID)
                                    oneTransactionDT = New DataSet
                                    oneTransactionDT = theDBClass.getDatasetSubset(0, "SELECT * FROM [" & "theCustomers" & "] WHERE [CustomerID]=" & ctlImage(thisSCID).CustomerID, "")

                                    If theDBClass.DBErrorString <> "" Then
                                        MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                        GoTo ExitTheSub
                                    End If

                                    If Not oneTransactionDT Is Nothing AndAlso oneTransactionDT.Tables(0).Rows.Count <> 0 Then

                                        customerName = oneTransactionDT.Tables(0).Rows(0).Item("FirstName") & " " & oneTransactionDT.Tables(0).Rows(0).Item("LastName")
                                        customerLastName = CStr(oneTransactionDT.Tables(0).Rows(0).Item("LastName"))

                                        customerAddress2 = ""
                                        If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("AddLine1")) Then
                                            If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("MAddLine1")) Then
                                                If oneTransactionDT.Tables(0).Rows(0).Item("AddLine1") <> oneTransactionDT.Tables(0).Rows(0).Item("MAddLine1") Then
                                                    customerAddress = oneTransactionDT.Tables(0).Rows(0).Item("MAddLine1")
                                                    customerAddressMerge = oneTransactionDT.Tables(0).Rows(0).Item("MCity") & ", " & oneTransactionDT.Tables(0).Rows(0).Item("MState")
                                                    customerZip = IIf(IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("MZip")), "", oneTransactionDT.Tables(0).Rows(0).Item("MZip"))
                                                    If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("MAddLine2")) Then
                                                        customerAddress2 = oneTransactionDT.Tables(0).Rows(0).Item("MAddLine2")
                                                    End If
                                                Else
                                                    customerAddress = oneTransactionDT.Tables(0).Rows(0).Item("AddLine1")
                                                    customerAddressMerge = oneTransactionDT.Tables(0).Rows(0).Item("City") & ", " & oneTransactionDT.Tables(0).Rows(0).Item("State")
                                                    customerZip = IIf(IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("Mzip")), "", oneTransactionDT.Tables(0).Rows(0).Item("mZip"))
                                                    If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("AddLine2")) Then
                                                        customerAddress2 = oneTransactionDT.Tables(0).Rows(0).Item("AddLine2")
                                                    End If
                                                End If
                                            Else
                                                customerAddress = oneTransactionDT.Tables(0).Rows(0).Item("AddLine1")
                                                customerAddressMerge = oneTransactionDT.Tables(0).Rows(0).Item("City") & ", " & oneTransactionDT.Tables(0).Rows(0).Item("State")
                                                customerZip = IIf(IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("Zip")), "", oneTransactionDT.Tables(0).Rows(0).Item("Zip"))
                                                If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("AddLine2")) Then
                                                    customerAddress2 = oneTransactionDT.Tables(0).Rows(0).Item("AddLine2")
                                                End If
                                            End If
                                        Else
                                            If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("MAddLine1")) Then
                                                customerAddress = oneTransactionDT.Tables(0).Rows(0).Item("MAddLine1")
                                                customerAddressMerge = oneTransactionDT.Tables(0).Rows(0).Item("MCity") & ", " & oneTransactionDT.Tables(0).Rows(0).Item("MState")
                                                customerZip = IIf(IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("MZip")), "", oneTransactionDT.Tables(0).Rows(0).Item("MZip"))
                                                If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("MAddLine2")) Then
                                                    customerAddress2 = oneTransactionDT.Tables(0).Rows(0).Item("MAddLine2")
                                                End If
                                            End If
                                        End If
                                        isSubscriber = CBool(oneTransactionDT.Tables(0).Rows(0).Item("Subscriber"))
                                        If IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("CreditCardNumber")) Then
                                            CCNumber = ""
                                            ccExpireDate = ""
                                        Else
                                            Dim cccy As cypher
                                            cccy = New cypher
                                            SCName = cccy.DecryptString(CStr(oneTransactionDT.Tables(0).Rows(0).Item("CreditCardNumber")), "YOUR-CARD-KEY", "YOUR-IV8")
                                            CCNumber = "xxxx-xxxx-xxxx-" & SCName.Substring(SCName.Length - 4)
                                            ccExpireDate = CStr(oneTransactionDT.Tables(0).Rows(0).Item("CardExpires"))
                                        End If
                                        ' As on a receipt line, a non-null home AddLine2 replaces
                                        ' the mailing second line chosen above.
                                        If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("AddLine2")) Then
                                            customerAddress2 = oneTransactionDT.Tables(0).Rows(0).Item("AddLine2")
                                        End If
                                        oneTransactionDT.Clear()
                                        oneTransactionDT.Dispose()
                                        oneTransactionDT = Nothing
                                    Else
                                        ' may not have such a customer record
                                        customerName = "{Name Unknown}"
                                        customerLastName = customerName
                                        customerAddress = "{Address Unknown}"
                                        customerAddressMerge = ""
                                        customerZip = ""
                                        isSubscriber = False
                                        CCNumber = "xxxx-xxxx-xxxx-xxxx"
                                        ccExpireDate = ""
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' With ignoreThis set, the seat text and the price come from list fields 4
                    ' and 5, and that price replaces the one parsed from field 8.
                    If ignoreThis Then
                        theActualSeats = theStringArray(4)
                        TransactionPrice = CDec(Val(theStringArray(5)))
                    Else
                        ' Without ignoreThis, the seat text is the KnownAs of the seat control
                        ' that field 7 indexes.
                        theActualSeats = ctlImage(thisSCID).KnownAs
                    End If

                    ' SCName is reused here as scratch text for the role name logged with the
                    ' sale.
                    If LoginLevel = 0 Then
                        SCName = "USER"
                    ElseIf LoginLevel = 1 Then
                        SCName = "ADMIN"
                    Else
                        SCName = "RPT_ONLY"
                    End If

                    ' One Transactions row is written per seat line before its page is drawn,
                    ' so a later error still leaves the earlier seats logged. Amount is always
                    ' '0'. The raw field 8 text goes into OrigSaleAmount and may be "RSRVD".
                    ' Each text value has its single quotes doubled; thisSCID comes from CInt
                    ' and is written unquoted.
                    theDBClass.doTransaction("INSERT INTO [" & "Transactions" & "] ([Timestamp],[TransType], [LoginLevel], [LoginName], " _
                                        & "[Amount], [OrigSaleAmount], [CustomerID], [Seats], [Show], [Performance] ) " _
                                        & "VALUES ('" _
                                        & Format(Now, "MM/dd/yy hh:mm:ss tt") & "', '" & Replace(whichWay, "'", "''") & IIf(fromInternetSales, "(I)", "") _
                                        & "', '" & SCName & "','" _
                                        & Replace(glbLoginName, "'", "''") _
                                        & "', '0', '" _
                                        & Replace(theStringArray(8), "'", "''") & "', " _
                                        & thisSCID & ",'" _
                                        & Replace(theStringArray(4), "'", "''") & "','" _
                                        & Replace(theStringArray(2), "'", "''") & "','" _
                                        & Replace(theStringArray(3), "'", "''") _
                                        & "');")

                    ' Show data is reloaded only when the show page (field 2) or the
                    ' performance (field 3) changes, so consecutive seats of one performance
                    ' reuse the template and margins. whichPerfNumb is kept in the "ddd MMM
                    ' dd, yyyy hh:mmtt" format. Substring(4) drops the weekday and its space,
                    ' and the last 8 characters are the space plus "hh:mmtt".
                    If (perfPageNbr <> theStringArray(2)) Or (whichPerfNumb <> Format(CDate(theStringArray(3)), "ddd MMM dd, yyyy hh:mmtt")) Then
                        perfPageNbr = theStringArray(2)
                        ' A new show or performance forces the show ticket fields to be read again
                        ' for types 18 to 21.
                        moreTypesSet = False
                        oneTransactionDT = New DataSet
                        ' A show's row is keyed by its page name followed by "_1". Its
                        ' ShowTicketTemplateID replaces rptIDX, so seat pages use the show's
                        ' own layout rather than the envelope template, and its ShowID goes
                        ' to showIDX for the barcode and the show fields.
                        oneTransactionDT = theDBClass.getDatasetSubset(1, "SELECT [theShows], [ShowTicketName], [ShowTicketTemplateID], [ShowID] FROM [" & "theShows" & "] WHERE [theShows]='" & Replace(perfPageNbr, "'", "''") & "_1'", "")
                        If theDBClass.DBErrorString <> "" Then
                            MsgBox("There was an error retrieving the Show Info: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                            GoTo ExitTheSub
                        End If

                        If Not oneTransactionDT Is Nothing Then
                            ' When no show row matches, rptIDX, showIDX, ShowName and the margins
                            ' keep their values from the previous show or receipt, so the page is
                            ' laid out with that earlier template.
                            If oneTransactionDT.Tables(0).Rows.Count <> 0 Then

                                ' ShowTicketTemplateID now selects the objects and page size for
                                ' this seat and for the following seats of the same show.
                                rptIDX = CInt(oneTransactionDT.Tables(0).Rows(0).Item("ShowTicketTemplateID"))
                                showIDX = CInt(oneTransactionDT.Tables(0).Rows(0).Item("ShowID"))

                                ' Type 1 objects print ShowTicketName, not the page name.
                                ShowName = CStr(oneTransactionDT.Tables(0).Rows(0).Item("ShowTicketName"))

                                oneTransactionDT.Clear()
                                oneTransactionDT.Dispose()
                                oneTransactionDT = Nothing

                                oneTransactionDT = New DataSet
                                ' The show's template row is loaded into TemplateDT the same way
                                ' the envelope template is loaded on a receipt line.
                                oneTransactionDT = theDBClass.getGlbDataset("MT_DBases\Tickets.mdb", "SELECT * FROM [" & "ttemplateIDs" & "] WHERE [anID]=" & rptIDX)

                                TemplateDT = New DataSet
                                TemplateDT = oneTransactionDT.Copy

                                If theDBClass.DBErrorString <> "" Then
                                    MsgBox("There was an error retrieving the TICKET_TEMPLATEs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                    GoTo ExitTheSub
                                End If

                                ' Margins are in inches. Val on the ToString text gives 0 for
                                ' a null or blank value instead of throwing.
                                daTopMargin = CDec(Val(TemplateDT.Tables(0).Rows(0).Item("TopMargin").ToString()))
                                daLeftMargin = CDec(Val(TemplateDT.Tables(0).Rows(0).Item("LeftMargin").ToString()))
                            End If
                        End If

                        ' The general admission flag is recomputed only when the performance
                        ' changes, and it stays False when no matching performance row is
                        ' found.
                        If whichPerfNumb <> Format(CDate(theStringArray(3)), "ddd MMM dd, yyyy hh:mmtt") Then
                            whichPerfNumb = Format(CDate(theStringArray(3)), "ddd MMM dd, yyyy hh:mmtt")
                            ' thisIsGeneralAdmission is a field of the form, not a local, so its
                            ' last value stays on the form after this method ends.
                            thisIsGeneralAdmission = False

                            oneTransactionDT = New DataSet
                            ' The performance table is named after the show page. The date is
                            ' parsed from whichPerfNumb without its weekday and placed between #
                            ' delimiters. Concatenating the Date value writes it in the current
                            ' culture's date format.
                            oneTransactionDT = theDBClass.getDatasetSubset(1, "SELECT [GeneralAdmission] FROM " & BracketName(perfPageNbr) & " WHERE [Performances]=#" & CDate(whichPerfNumb.Substring(4)) & "#", "")

                            If theDBClass.DBErrorString <> "" Then
                                MsgBox("There was an error retrieving the GENERAL_ADMIN: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                GoTo ExitTheSub
                            End If

                            If Not oneTransactionDT Is Nothing Then
                                If oneTransactionDT.Tables(0).Rows.Count <> 0 Then
                                    If oneTransactionDT.Tables(0).Rows(0).Item("GeneralAdmission") Then
                                        thisIsGeneralAdmission = True
                                    End If
                                    oneTransactionDT.Clear()
                                    oneTransactionDT.Dispose()
                                    oneTransactionDT = Nothing
                                End If
                            End If
                        End If
                    End If

                    oneTransactionDT = New DataSet
                    ' This joins the section's own table to the show's PriceModels table and
                    ' TheaterSections to find the seat row by KnownAs. The table names go
                    ' through BracketName because they are built from data.
                    oneTransactionDT = theDBClass.getDatasetSubset(1, "SELECT [AisleIndicator], [SectionDesc], [Description] FROM [TheaterSections] INNER JOIN (" & BracketName(sectionName) & " INNER JOIN " & BracketName("PriceModels_" & perfPageNbr) & " ON " & BracketName(sectionName) & ".PriceModel = " & BracketName("PriceModels_" & perfPageNbr) & ".ModelID) ON TheaterSections.SectionID = " & BracketName(sectionName) & ".SectionID WHERE [KnownAs]='" & Replace(theActualSeats, "'", "''") & "'", "")

                    If theDBClass.DBErrorString <> "" Then
                        MsgBox("There was an error retrieving the PRICE_MODELs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        GoTo ExitTheSub
                    End If

                    If Not oneTransactionDT Is Nothing Then
                        If oneTransactionDT.Tables(0).Rows.Count <> 0 Then
                            ' Chr(64 + n) turns AisleIndicator 1 into "A" and 2 into "B". When
                            ' no row matches, the aisle and section texts keep their previous
                            ' values.
                            aisleLetter = Chr(64 + oneTransactionDT.Tables(0).Rows(0).Item("AisleIndicator"))
                            sectionDescriptor = CStr(oneTransactionDT.Tables(0).Rows(0).Item("Description"))
                            passedSection = CStr(oneTransactionDT.Tables(0).Rows(0).Item("SectionDesc"))
                            oneTransactionDT.Clear()
                            oneTransactionDT.Dispose()
                            oneTransactionDT = Nothing
                        End If
                    End If

                    oneTransactionDT = New DataSet
                    ' Only the first row of the category names table is read. Its columns are
                    ' selected below by the category number.
                    oneTransactionDT = theDBClass.getDatasetSubset(1, "SELECT * FROM " & BracketName("PrModelCategoryNames_" & perfPageNbr), "")

                    If theDBClass.DBErrorString <> "" Then
                        MsgBox("There was an error retrieving the PRICE_CATs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        GoTo ExitTheSub
                    End If

                    If Not oneTransactionDT Is Nothing Then
                        If oneTransactionDT.Tables(0).Rows.Count <> 0 Then
                            Try
                                ' The column name is built from the category number in field
                                ' 6, so "3" reads Category3Name. A missing column is swallowed
                                ' and PricingCatName keeps its previous value.
                                PricingCatName = CStr((oneTransactionDT.Tables(0).Rows(0).Item("Category" & Val(theStringArray(6)) & "Name")))
                            Catch ex As Exception
                            End Try

                            oneTransactionDT.Clear()
                            oneTransactionDT.Dispose()
                            oneTransactionDT = Nothing
                        End If
                    End If

                End If

                ' jn starts at -1, so only the first list line opens the document and every
                ' later line adds a page. Margins are zeroed on every page so that each
                ' template object lands exactly at its stored coordinates plus the template
                ' margins.
                If jn <> 0 Then
                    AxViewPro1.StartDoc()
                    jn = 0
                    AxViewPro1.ObjectMarginHorz = 0
                    AxViewPro1.ObjectMarginVert = 0
                    AxViewPro1.MarginTop = 0
                    AxViewPro1.MarginLeft = 0
                    AxViewPro1.MarginRight = 0
                    AxViewPro1.MarginBottom = 0
                Else
                    ' NewPage starts the next ticket. The margins are zeroed again below because
                    ' each page is set up from scratch.
                    AxViewPro1.NewPage()

                    AxViewPro1.ObjectMarginHorz = 0
                    AxViewPro1.ObjectMarginVert = 0
                    AxViewPro1.MarginTop = 0
                    AxViewPro1.MarginLeft = 0
                    AxViewPro1.MarginRight = 0
                    AxViewPro1.MarginBottom = 0
                End If

                ' With DONOTSET_PAPERSIZE set, the printer's own paper size is kept and only
                ' the orientation is forced.
                If DONOTSET_PAPERSIZE Then
                    AxViewPro1.Orientation = VIEWPR32Lib.enumOrientation.vpLandscape
                Else

                    ' A custom page size lets the PageHeight and PageWidth set below take effect.
                    ' Both are in twips, at 1440 per inch.
                    AxViewPro1.PageSize = VIEWPR32Lib.enumPageSize.vpCustom
                    ' A layout wider than it is tall prints in landscape, with the template
                    ' width becoming the page height. For example, a 5.5 x 2 inch layout with
                    ' LeftMargin 0.25 and TopMargin 0.1 gives PageHeight 7920 + 360 = 8280
                    ' twips and PageWidth 2880 + 144 = 3024 twips.
                    If Val(TemplateDT.Tables(0).Rows(0).Item("Width").ToString()) > Val(TemplateDT.Tables(0).Rows(0).Item("Height").ToString()) Then
                        AxViewPro1.Orientation = VIEWPR32Lib.enumOrientation.vpLandscape

                        AxViewPro1.PageHeight = CInt(1440 * Val(TemplateDT.Tables(0).Rows(0).Item("Width").ToString()) + (daLeftMargin * 1440))
                        AxViewPro1.PageWidth = CInt(1440 * Val(TemplateDT.Tables(0).Rows(0).Item("Height").ToString()) + (daTopMargin * 1440))

                    Else
                        ' Portrait reads the margins straight from the template row, where Val
                        ' turns a null or blank value into 0.
                        AxViewPro1.Orientation = VIEWPR32Lib.enumOrientation.vpPortrait
                        AxViewPro1.PageHeight = CInt(1440 * Val(TemplateDT.Tables(0).Rows(0).Item("Height").ToString()) + Val(TemplateDT.Tables(0).Rows(0).Item("TopMargin").ToString()) * 1440)
                        AxViewPro1.PageWidth = CInt(1440 * Val(TemplateDT.Tables(0).Rows(0).Item("Width").ToString()) + Val(TemplateDT.Tables(0).Rows(0).Item("LeftMargin").ToString()) * 1440)
                    End If

                End If

                currentTransactionDT = New DataSet
                ' Each row of the tickets table is one template object, with columns for its type,
                ' location, size, justification and font. On a receipt line rptIDX is the envelope
                ' template; on a seat line it is the show's template.
                currentTransactionDT = theDBClass.getGlbDataset("MT_DBases\Tickets.mdb", "SELECT * FROM [" & "tickets" & "] WHERE [TicketTemplateID]=" & rptIDX)

                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the TICKETs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    GoTo ExitTheSub
                End If

                If Not currentTransactionDT Is Nothing Then
                    If currentTransactionDT.Tables(0).Rows.Count <> 0 Then
                        ' Objects are drawn in the order the query returns them, because the query
                        ' has no ORDER BY.
                        For rptCntr = 0 To currentTransactionDT.Tables(0).Rows.Count - 1
                            ' SCName is cleared for each object, so a type with no case below
                            ' draws empty text rather than repeating the previous object's text.
                            SCName = ""

                            ' Image objects (type 24) carry no font. For the others, a bad
                            ' font value is ignored and the previous font stays in effect.
                            If CInt(currentTransactionDT.Tables(0).Rows(rptCntr).Item("objTypeID")) <> 24 Then
                                Try
                                    AxViewPro1.FontName = VIEWPR32Lib.enumFontName.vpCustomFont
                                    AxViewPro1.SetCustomFontName(CStr(currentTransactionDT.Tables(0).Rows(rptCntr).Item("objFontFace")))
                                    AxViewPro1.FontSize = CShort(currentTransactionDT.Tables(0).Rows(rptCntr).Item("objFontSize"))
                                    AxViewPro1.FontBold = CBool(currentTransactionDT.Tables(0).Rows(rptCntr).Item("objFontBold"))
                                    AxViewPro1.FontItalic = CBool(currentTransactionDT.Tables(0).Rows(rptCntr).Item("objFontItalic"))
                                Catch ex As Exception
                                End Try
                                ' TextAngle returns to 0 here because a landscape barcode leaves
                                ' it at 900.
                                AxViewPro1.TextAngle = 0
                            End If

                            Select Case CInt(currentTransactionDT.Tables(0).Rows(rptCntr).Item("objTypeID"))

                                ' The barcode text has the form "SS-PP-NNNNNN". For example,
                                ' show 3, performance 12 and scan ID 457 give "03-12-000457".
                                ' Each character is drawn on its own and the pen moves by its
                                ' measured width plus 30 twips. In portrait the pen moves
                                ' right; in landscape it moves up, because CurrentY decreases,
                                ' and TextAngle is 900. The Exit For at the end stops the loop
                                ' over template rows, so no rows after the barcode are drawn
                                ' on this page, even when getScanID returns -1 and no barcode
                                ' is printed.
                                Case 26 ' scan barcode
                                    ' The barcode is drawn in the FREE 3 of 9 font at size 20,
                                    ' which replaces the template font applied above.
                                    AxViewPro1.FontName = VIEWPR32Lib.enumFontName.vpCustomFont
                                    AxViewPro1.SetCustomFontName("FREE 3 of 9")
                                    AxViewPro1.FontSize = 20
                                    AxViewPro1.FontBold = False
                                    AxViewPro1.FontItalic = False
                                    ' well let's dig out most of the same data again

                                    Dim perfID As Integer
                                    Dim scanID As Integer
                                    Dim barCodeText As String

                                    ' The barcode needs the PerfID for this performance.
                                    ' Substring(3) keeps the leading space before the month.
                                    oneTransactionDT = theDBClass.getDatasetSubset(1, "SELECT [PerfID] FROM " & BracketName(perfPageNbr) & " WHERE [Performances]=#" & whichPerfNumb.Substring(3) & "#", "")
                                    perfID = CInt(oneTransactionDT.Tables(0).Rows(0).Item("PerfID"))
                                    ' getScanID is called with "ADD" for each barcode drawn; a
                                    ' result of -1 prints no barcode.
                                    scanID = theDBClass.getScanID("ADD", customerLastName, firstName, theActualSeats, showIDX, perfID)

                                    If Not (scanID = -1) Then
                                        ' Format pads with zeros to at least 2 and 6 digits, and
                                        ' wider values print all their digits. For example, show
                                        ' 123 gives a barcode that begins "123-".
                                        barCodeText = Format(showIDX, "00") & "-" & Format(perfID, "00") & "-" & Format(scanID, "000000")
                                        ' The barcode starts 150 below the stored Y, at the stored
                                        ' X. Unlike every other object, it does not have the
                                        ' template margins added.
                                        AxViewPro1.CurrentY = CInt(currentTransactionDT.Tables(0).Rows(rptCntr).Item("objLocationY") + 150)
                                        AxViewPro1.CurrentX = CInt(currentTransactionDT.Tables(0).Rows(rptCntr).Item("objLocationX"))
                                        AxViewPro1.TextAngle = 0
                                        For i As Integer = 0 To barCodeText.Length - 1
                                            SCName = barCodeText.Substring(i, 1)
                                            AxViewPro1.CalcTextWidth = SCName
                                            ' The pen moves before each character is drawn, so the
                                            ' first character lands one character width plus 30
                                            ' past the stored point.
                                            If AxViewPro1.Orientation = VIEWPR32Lib.enumOrientation.vpPortrait Then
                                                AxViewPro1.TextAngle = 0
                                                AxViewPro1.CurrentX += (AxViewPro1.ObjectWidth + 30)
                                            Else
                                                AxViewPro1.CurrentY -= (AxViewPro1.ObjectWidth + 30)
                                                AxViewPro1.TextAngle = 900
                                            End If
                                            AxViewPro1.Text = SCName
                                        Next
                                    End If
                                    Exit For

                                Case 12 ' "CONCRETE TEXT"
                                    SCName = CStr(currentTransactionDT.Tables(0).Rows(rptCntr).Item("objObjectText"))
                                Case 1 ' "ShowName"
                                    SCName = ShowName
                                Case 2 ' "Show Date"
                                    ' The date is printed with the full weekday and month names.
                                    ' It is parsed back from whichPerfNumb after the abbreviated
                                    ' weekday is removed.
                                    SCName = Format(CDate(whichPerfNumb.Substring(4)), "dddd, MMMM d, yyyy")
                                ' Seat text may carry the markers $OTF$, $PKG$, $OBS$ or
                                ' $ADA$, each five characters long, which is why every
                                ' Substring adds 5. The markers are checked in that order, so
                                ' when several are present the text after the last one checked
                                ' wins, and $ADA$ wins over all. pkgLoc ends up holding only
                                ' the $PKG$ position.
                                Case 3 ' "Section"
                                    SCName = theActualSeats
                                    ' A general admission performance prints "Gen Adm" in place of
                                    ' any row and seat.
                                    If thisIsGeneralAdmission Then
                                        SCName = "Gen Adm"
                                    Else

                                        SCName = theActualSeats
                                        pkgLoc = theActualSeats.IndexOf("$OTF$")
                                        If Not (pkgLoc = -1) Then
                                            SCName = theActualSeats.Substring(pkgLoc + 5)
                                        End If

                                        pkgLoc = theActualSeats.IndexOf("$PKG$")
                                        If Not (pkgLoc = -1) Then
                                            SCName = theActualSeats.Substring(pkgLoc + 5)
                                        End If

                                        obsIDX = theActualSeats.IndexOf("$OBS$")
                                        If Not (obsIDX = -1) Then
                                            SCName = theActualSeats.Substring(obsIDX + 5)
                                        End If

                                        seatLoc = theActualSeats.IndexOf("$ADA$")
                                        If Not (seatLoc = -1) Then
                                            SCName = theActualSeats.Substring(seatLoc + 5)
                                        End If

                                        ' This scans back from the end over the digits to
                                        ' split row from seat. For "AA12", seatLoc ends at 2,
                                        ' giving row "AA" and seat "12".
                                        seatLoc = SCName.Length - 1

                                        ' AndAlso stops the scan before Substring sees index -1.
                                        ' An all-digit text such as "12" therefore ends with
                                        ' seatLoc 0, an empty row and seat "12".
                                        While seatLoc >= 0 AndAlso IsNumeric(SCName.Substring(seatLoc, 1))
                                            seatLoc = seatLoc - 1
                                        End While
                                        ' seatLoc now indexes the first digit of the trailing seat
                                        ' number. When the text ends in a non-digit, it equals the
                                        ' length and the seat part is empty.
                                        seatLoc = seatLoc + 1

                                        ' Seats marked $OBS$ get the PO wording below; all other
                                        ' seats follow the plain Row and Seat rules.
                                        If Not (obsIDX = -1) Then
                                            Dim poText As String
                                            poText = ""
                                            If usePO_Words Then
                                                poText = "PO: "
                                            End If
                                            If useROW_SEAT_Words Then
                                                ' With both options on, "AA12" becomes "PO: Row AA
                                                ' Seat 12".
                                                poText = poText & "Row " & SCName.Substring(0, seatLoc) & " Seat " & SCName.Substring(seatLoc)
                                            End If
                                            If IM_PELRADOR Then
                                                ' In this mode the row and seat are separated by
                                                ' twelve spaces instead of the Row/Seat words.
                                                SCName = IIf(pkgLoc > 0, "*", "") & SCName.Substring(0, seatLoc) & "            " & SCName.Substring(seatLoc)
                                            Else
                                                ' When no Row wording was added, poText is "PO: " or
                                                ' "" and is simply put before the seat text, so
                                                ' "AA12" prints as "PO: AA12" or as "AA12".
                                                If poText.IndexOf("Row") = -1 Then
                                                    SCName = poText & SCName
                                                Else
                                                    SCName = poText
                                                End If
                                            End If
                                        Else
                                            If useROW_SEAT_Words Then
                                                ' For example, "AA12" becomes "Row AA Seat 12". A
                                                ' "*" prefix is added only when "$PKG$" was found
                                                ' after the first character, because pkgLoc must be
                                                ' greater than 0.
                                                SCName = IIf(pkgLoc > 0, "*", "") & "Row " & SCName.Substring(0, seatLoc) & " Seat " & SCName.Substring(seatLoc)
                                            Else
                                                If IM_PELRADOR Then
                                                    SCName = IIf(pkgLoc > 0, "*", "") & SCName.Substring(0, seatLoc) & "            " & SCName.Substring(seatLoc)
                                                Else
                                                    ' With neither option set, the seat text prints as
                                                    ' it is, with "*" added only for a $PKG$ seat.
                                                    SCName = IIf(pkgLoc > 0, "*", "") & SCName
                                                End If
                                            End If
                                        End If

                                    End If

                                Case 4 ' "Show Time"
                                    ' The last 8 characters of whichPerfNumb are the space
                                    ' plus "hh:mmtt", which is reformatted to "h:mmtt".
                                    SCName = Format(CDate(whichPerfNumb.Substring(whichPerfNumb.Length - 8)), "h:mmtt")
                                Case 5 ' "Section Desc"
                                    ' Type 5 prints the SectionDesc from the most recent section
                                    ' query that found a row.
                                    SCName = passedSection
                                ' Every printed price object adds its amount to transPrice,
                                ' including reserved seats at 0.
                                Case 6 ' "Seat Price"
                                    If thisRSRVD Then
                                        SCName = "RSRVD"
                                    Else
                                        ' The "currency" format uses the current culture's symbol
                                        ' and number of decimals.
                                        SCName = Format((TransactionPrice), "currency")
                                    End If
                                    transPrice = transPrice + TransactionPrice
                                Case 23
                                    SCName = theDBClass.GetCurrencySymbol & TemporarySCName
                                Case 7 ' "Cust Name"
                                    SCName = customerName
                                    ' A leading "*" marks a subscriber.
                                    If isSubscriber Then
                                        SCName = "*" & SCName
                                    End If
                                Case 8 ' "Addr1"
                                    SCName = customerAddress
                                Case 9 ' "Addr2"
                                    SCName = customerAddress2
                                ' Long city and state text is shortened. When it is over 17
                                ' characters and the last space of the trimmed text is past index
                                ' 16, the first 17 characters are kept and the last two are
                                ' appended. For example, "North Riverside Falls, OH" (25
                                ' characters, last space at 22) prints as "North Riverside F OH".
                                Case 10 ' "CityState"
                                    SCName = customerAddressMerge
                                    If SCName.Length > 17 Then
                                        obsIDX = SCName.Trim.LastIndexOf(" ")
                                        If obsIDX > 16 Then
                                            SCName = SCName.Substring(0, 17) & " " & SCName.Substring(SCName.Length - 2)
                                        End If
                                    End If
                                Case 11 ' "Zip"
                                    SCName = customerZip
                                Case 14 ' "ccNum"
                                    SCName = CCNumber
                                Case 15 ' "LblRcpt"
                                    SCName = "This Is Your Receipt"
                                Case 16
                                    ' Type 16 prints the Description column from the section
                                    ' query.
                                    SCName = sectionDescriptor

                                Case 25
                                    ' Type 25 prints the price category name that was looked up
                                    ' from field 6.
                                    SCName = PricingCatName

                                Case 13 ' "Aisle Letter"
                                    SCName = aisleLetter
                                ' The four show ticket fields are queried once per show;
                                ' moreTypesSet is cleared when the show changes.
                                Case 18, 19, 20, 21 ' theShowField Type = 1 thru 4
                                    If Not moreTypesSet Then
                                        moreTypesSet = True
                                        oneTransactionDT = New DataSet
                                        oneTransactionDT = theDBClass.getDatasetSubset(1, "SELECT [ShowTicketField1], [ShowTicketField2], [ShowTicketField3], [ShowTicketField4] FROM [" & "theShows" & "] WHERE [theShows]='" & Replace(perfPageNbr, "'", "''") & "_1'", "")

                                        If theDBClass.DBErrorString <> "" Then
                                            MsgBox("There was an error retrieving the SHOW_TICKET_FIELD: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                            GoTo ExitTheSub
                                        End If
                                        If Not oneTransactionDT Is Nothing Then
                                            If oneTransactionDT.Tables(0).Rows.Count <> 0 Then
                                                Showfld1 = CStr(oneTransactionDT.Tables(0).Rows(0).Item("ShowTicketField1"))
                                                showfld2 = CStr(oneTransactionDT.Tables(0).Rows(0).Item("ShowTicketField2"))
                                                showfld3 = CStr(oneTransactionDT.Tables(0).Rows(0).Item("ShowTicketField3"))
                                                showfld4 = CStr(oneTransactionDT.Tables(0).Rows(0).Item("ShowTicketField4"))

                                                oneTransactionDT.Clear()
                                                oneTransactionDT.Dispose()
                                                oneTransactionDT = Nothing
                                            End If
                                        End If
                                    End If

                                    ' This inner Select picks one of the four cached show fields
                                    ' by the same objTypeID.
                                    Select Case CInt(currentTransactionDT.Tables(0).Rows(rptCntr).Item("objTypeID"))
                                        Case 18 ' show field 1
                                            SCName = Showfld1
                                        Case 19 ' show field 2
                                            SCName = showfld2
                                        Case 20 ' show field 3
                                            SCName = showfld3
                                        Case 21 ' show field 4
                                            SCName = showfld4
                                    End Select
                                ' Type 17 prints the same performance date as type 2, in the short
                                ' "MM/dd/yyyy" form.
                                Case 17 ' "Show Date"
                                    SCName = Format(CDate(whichPerfNumb.Substring(4)), "MM/dd/yyyy")
                                Case 22 ' LBL_FULL_NAME
                                    ' Type 22 prints the last name alone, or the placeholder text
                                    ' when no customer was found.
                                    SCName = customerLastName
                                Case 24 ' DO_ZALVINIA_IMAGE
                                    SCName = "DO_ZALVINIA_IMAGE"
                            End Select

                            ' Image objects are recognised by the marker text that case 24 sets;
                            ' any other SCName is drawn as text. A type 12 object whose text is
                            ' exactly "DO_ZALVINIA_IMAGE" also takes this branch.
                            If SCName = "DO_ZALVINIA_IMAGE" Then
                                Dim rptThePicture As New PictureBox
                                doImageGet(rptThePicture, rptIDX)

                                ' Picture size is converted from pixels to twips. The position
                                ' comes from the PictureBox that doImageGet filled for
                                ' template rptIDX, shifted by the same margins as text.
                                AxViewPro1.ObjectWidth = TwipsFromPixelsX(rptThePicture.Width)
                                AxViewPro1.ObjectHeight = TwipsFromPixelsY(rptThePicture.Height)
                                AxViewPro1.CurrentX = rptThePicture.Left
                                AxViewPro1.CurrentX += daLeftMargin * 1440
                                AxViewPro1.CurrentY = rptThePicture.Top
                                AxViewPro1.CurrentY += daTopMargin * 1440
                                AxViewPro1.Picture = rptThePicture.Image
                            Else

                                ' CalcTextWidth measures SCName, in the font just set for this
                                ' object, into ObjectWidth, which the centring below then uses.
                                AxViewPro1.CalcTextWidth = SCName

                                ' An objJustify of 0 means left-aligned at objLocationX. Any
                                ' other value centres the text in objSizeWidth, using
                                ' ObjectWidth as measured by CalcTextWidth. For example, X
                                ' 1000, width 2000 and text 600 give 1000 + 1000 - 300 = 1700.
                                If currentTransactionDT.Tables(0).Rows(rptCntr).Item("objJustify") = 0 Then
                                    AxViewPro1.CurrentX = CInt(currentTransactionDT.Tables(0).Rows(rptCntr).Item("objLocationX"))
                                Else
                                    AxViewPro1.CurrentX = CInt((currentTransactionDT.Tables(0).Rows(rptCntr).Item("objLocationX") + (0.5 * currentTransactionDT.Tables(0).Rows(rptCntr).Item("objSizeWidth"))) - (0.5 * AxViewPro1.ObjectWidth))
                                End If

                                ' Template margins are stored in inches and object positions
                                ' in twips, so the margins are scaled by 1440 twips per inch.
                                AxViewPro1.CurrentX += daLeftMargin * 1440
                                ' Y is never centred; only X depends on objJustify.
                                AxViewPro1.CurrentY = CInt(currentTransactionDT.Tables(0).Rows(rptCntr).Item("objLocationY"))
                                AxViewPro1.CurrentY += daTopMargin * 1440
                                AxViewPro1.Text = SCName
                            End If
                        Next
                    End If
                End If
            Next
            ' EndDoc closes the ticket document before printing, and CurrentPage = 1 moves the
            ' preview back to the first ticket.
            AxViewPro1.EndDoc()
            AxViewPro1.CurrentPage = 1

            ' These cleanups are wrapped in Try because the datasets are still Nothing when
            ' the list was empty, and Clear would then throw.
            Try
                currentTransactionDT.Clear()
                currentTransactionDT.Dispose()
                currentTransactionDT = Nothing
            Catch ex As Exception

            End Try

            Try
                TemplateDT.Clear()
                TemplateDT.Dispose()
                TemplateDT = Nothing
            Catch ex As Exception

            End Try

            AxViewPro1.PrintDialog = VIEWPR32Lib.enumPrintDialog.vpPDDefault
            ' Pages 1 to TotalPages are printed with the default print dialog setting. The ticket
            ' document has no trailing blank page, because pages are added at the start of each
            ' line rather than at the end.
            AxViewPro1.PrintPages(1, AxViewPro1.TotalPages)
            ' The form is enabled here because both exits that follow leave before reaching
            ' ExitTheSub.
            Enabled = True

            ' The label prompt is offered only for internet sales with MenuItem7 checked;
            ' otherwise the method returns after the tickets. rptLineCntr is reused to hold
            ' the MsgBox answer.
            If fromInternetSales And frmMain.Form.MenuItem7.Checked Then
                rptLineCntr = MsgBox("Would you like to print a Mailing Label for each sale?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Mailing Label")
            Else
                Exit Sub
            End If

            If rptLineCntr = MsgBoxResult.Yes Then
                ' Yes jumps past the envelope pass straight to the labels.
                GoTo try_to_print_a_mailing_laberl
            End If
            ' Together with the Exit Sub above, this means the envelope pass below runs only when
            ' TickOrEnv1 skipped the tickets. After a ticket pass, only the labels can follow.
            Exit Sub

        End If

        '#######################################################################################

        rptIDX = glbEnvTicketID
        ' The envelope pass begins here. The template row is loaded before MenuItem6 is checked,
        ' so a failed load ends the run even when envelopes are turned off, and the labels are
        ' then skipped too.
        oneTransactionDT = New DataSet
        oneTransactionDT = theDBClass.getGlbDataset("MT_DBases\Tickets.mdb", "SELECT * FROM [" & "ttemplateIDs" & "] WHERE [anID]=" & rptIDX)

        TemplateDT = New DataSet
        TemplateDT = oneTransactionDT.Copy

        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the TICKET_TEMPLATEs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            GoTo ExitTheSub
        End If

        CCNumber = ""

        ' Envelopes print only when MenuItem6 is checked and an envelope template is set,
        ' meaning glbEnvTicketID is not -1.
        If (frmMain.Form.MenuItem6.Checked) AndAlso (glbEnvTicketID <> -1) Then
            ' A fresh document is started for all the envelopes, and the margins are zeroed once
            ' for the whole pass.
            AxViewPro1.StartDoc()

            AxViewPro1.ObjectMarginHorz = 0
            AxViewPro1.ObjectMarginVert = 0
            AxViewPro1.MarginTop = 0
            AxViewPro1.MarginLeft = 0
            AxViewPro1.MarginRight = 0
            AxViewPro1.MarginBottom = 0
            ' TextAngle is set once here, and envelope objects never rotate.
            AxViewPro1.TextAngle = 0

            If DONOTSET_PAPERSIZE Then
                AxViewPro1.Orientation = VIEWPR32Lib.enumOrientation.vpLandscape
            Else
                AxViewPro1.PageSize = VIEWPR32Lib.enumPageSize.vpCustom
                AxViewPro1.Orientation = VIEWPR32Lib.enumOrientation.vpLandscape
                ' The envelope page is fixed at 5.5 x 2.35 inches in landscape, which is 7920
                ' x 3384 twips before margins. daLeftMargin and daTopMargin still hold
                ' whatever the ticket pass last set; they are 0 when that pass was skipped.
                AxViewPro1.PageHeight = CInt(1440 * 5.5 + (daLeftMargin * 1440))
                AxViewPro1.PageWidth = CInt(1440 * 2.35 + (daTopMargin * 1440))
            End If

            For rptLineCntr = 0 To TheBigList.Items.Count - 1
                ' Placeholders are reset for every line, so a failed lookup never prints the
                ' previous buyer's details.
                customerName = "{Name Unknown}"
                customerLastName = customerName
                customerAddress = "{Address Unknown}"
                customerAddressMerge = ""
                customerZip = ""
                isSubscriber = False
                CCNumber = "xxxx-xxxx-xxxx-xxxx"
                ccExpireDate = ""

                Dim tmpStr_TheBigList_Item As String = TheBigList.Items(rptLineCntr).ToString()

                theStringArray = tmpStr_TheBigList_Item.Split("|"c)

                ' Val turns a non-numeric field into 0 instead of throwing.
                thisSCID = CInt(Val(theStringArray(2)))
                ' On a seat line, field 1 is the section table name, so Val gives 0 unless that
                ' name starts with digits. Only receipt lines carry a real total in this field.
                transPrice = CDec(Val(theStringArray(1)))

                isSubscriber = False

                ' When ignoreThis is set, field 2 is used directly as the CustomerID; otherwise it
                ' indexes a seat control.
                If ignoreThis Then
                    oneTransactionDT = New DataSet

                    oneTransactionDT = theDBClass.getDatasetSubset(0, "SELECT * FROM [" & "theCustomers" & "] WHERE [CustomerID]=" & thisSCID, "")

                    If theDBClass.DBErrorString <> "" Then
                        MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        GoTo ExitTheSub
                    End If

                    If Not oneTransactionDT Is Nothing Then
                        If oneTransactionDT.Tables(0).Rows.Count <> 0 Then

                            customerName = oneTransactionDT.Tables(0).Rows(0).Item("FirstName") & " " & oneTransactionDT.Tables(0).Rows(0).Item("LastName")

                            customerLastName = CStr(oneTransactionDT.Tables(0).Rows(0).Item("LastName"))

                            customerAddress2 = ""
                            If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("AddLine1")) Then
                                If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("MAddLine1")) Then
                                    If oneTransactionDT.Tables(0).Rows(0).Item("AddLine1") <> oneTransactionDT.Tables(0).Rows(0).Item("MAddLine1") Then
                                        customerAddress = oneTransactionDT.Tables(0).Rows(0).Item("MAddLine1")
                                        customerAddressMerge = oneTransactionDT.Tables(0).Rows(0).Item("MCity") & ", " & oneTransactionDT.Tables(0).Rows(0).Item("MState")
                                        customerZip = oneTransactionDT.Tables(0).Rows(0).Item("MZip")
                                        If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("MAddLine2")) Then
                                            customerAddress2 = oneTransactionDT.Tables(0).Rows(0).Item("MAddLine2")
                                        End If
                                    Else
                                        customerAddress = oneTransactionDT.Tables(0).Rows(0).Item("AddLine1")
                                        customerAddressMerge = oneTransactionDT.Tables(0).Rows(0).Item("City") & ", " & oneTransactionDT.Tables(0).Rows(0).Item("State")
                                        customerZip = oneTransactionDT.Tables(0).Rows(0).Item("Zip")
                                        If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("AddLine2")) Then
                                            customerAddress2 = oneTransactionDT.Tables(0).Rows(0).Item("AddLine2")
                                        End If
                                    End If
                                Else
                                    customerAddress = oneTransactionDT.Tables(0).Rows(0).Item("AddLine1")
                                    customerAddressMerge = oneTransactionDT.Tables(0).Rows(0).Item("City") & ", " & oneTransactionDT.Tables(0).Rows(0).Item("State")
                                    customerZip = oneTransactionDT.Tables(0).Rows(0).Item("Zip")
                                    If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("AddLine2")) Then
                                        customerAddress2 = oneTransactionDT.Tables(0).Rows(0).Item("AddLine2")
                                    End If
                                End If
                            Else
                                If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("MAddLine1")) Then
                                    customerAddress = oneTransactionDT.Tables(0).Rows(0).Item("MAddLine1")
                                    customerAddressMerge = oneTransactionDT.Tables(0).Rows(0).Item("MCity") & ", " & oneTransactionDT.Tables(0).Rows(0).Item("MState")
                                    customerZip = oneTransactionDT.Tables(0).Rows(0).Item("MZip")
                                    If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("MAddLine2")) Then
                                        customerAddress2 = oneTransactionDT.Tables(0).Rows(0).Item("MAddLine2")
                                    End If
                                End If
                            End If
                            ' As in the ticket pass, the subscriber flag adds the "*" before the
                            ' name on type 7 objects.
                            isSubscriber = CBool(oneTransactionDT.Tables(0).Rows(0).Item("Subscriber"))
                            If IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("CreditCardNumber")) Then
                                CCNumber = ""
                                ccExpireDate = ""
                            Else
                                Dim cccy As cypher
                                cccy = New cypher

                                ' These are the defaults when a card column exists but is empty.
                                CCNumber = "xxxx-xxxx-xxxx-xxxx"
                                ccExpireDate = "xx/xx"
                                If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("CreditCardNumber")) Then
                                    If oneTransactionDT.Tables(0).Rows(0).Item("CreditCardNumber") <> "" Then
                                        SCName = cccy.DecryptString(CStr(oneTransactionDT.Tables(0).Rows(0).Item("CreditCardNumber")), "YOUR-CARD-KEY", "YOUR-IV8")
                                        CCNumber = "xxxx-xxxx-xxxx-" & SCName.Substring(SCName.Length - 4)
                                        ccExpireDate = CStr(oneTransactionDT.Tables(0).Rows(0).Item("CardExpires"))
                                    End If
                                End If

                            End If
                        End If
                    End If

                    oneTransactionDT.Clear()
                    oneTransactionDT.Dispose()
                    oneTransactionDT = Nothing
                Else
                    ' A seat control CustomerID of -1 or 0 addresses the envelope to "Our Guest",
                    ' as in the ticket pass.
                    If ctlImage(thisSCID).CustomerID = -1 Or ctlImage(thisSCID).CustomerID = 0 Then
                        customerName = "Our Guest"
                        customerLastName = customerName
                        customerAddress = ""
                        customerAddress2 = ""
                        customerAddressMerge = ""
                        customerZip = ""
                    Else
                        ' Unlike the ticket pass, this branch queries for every line; there is no
                        ' lastCustomerID shortcut here.
                        oneTransactionDT = New DataSet
                        oneTransactionDT = theDBClass.getDatasetSubset(0, "SELECT * FROM [" & "theCustomers" & "] WHERE [CustomerID]=" & ctlImage(thisSCID).CustomerID, "")

                        If theDBClass.DBErrorString <> "" Then
                            MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                            GoTo ExitTheSub
                        End If

                        If Not oneTransactionDT Is Nothing AndAlso oneTransactionDT.Tables(0).Rows.Count <> 0 Then
                            customerName = oneTransactionDT.Tables(0).Rows(0).Item("FirstName") & " " & oneTransactionDT.Tables(0).Rows(0).Item("LastName")
                            customerLastName = CStr(oneTransactionDT.Tables(0).Rows(0).Item("LastName"))
                            ' Address fields are cleared before the choice so a buyer without
                            ' an address does not inherit the previous one.
                            customerAddress = ""
                            customerAddress2 = ""
                            customerAddressMerge = ""
                            customerZip = ""

                            customerAddress2 = ""
                            If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("AddLine1")) Then
                                If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("MAddLine1")) Then
                                    If oneTransactionDT.Tables(0).Rows(0).Item("AddLine1") <> oneTransactionDT.Tables(0).Rows(0).Item("MAddLine1") Then
                                        customerAddress = oneTransactionDT.Tables(0).Rows(0).Item("MAddLine1")
                                        customerAddressMerge = oneTransactionDT.Tables(0).Rows(0).Item("MCity") & ", " & oneTransactionDT.Tables(0).Rows(0).Item("MState")
                                        customerZip = oneTransactionDT.Tables(0).Rows(0).Item("MZip")
                                        If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("MAddLine2")) Then
                                            customerAddress2 = oneTransactionDT.Tables(0).Rows(0).Item("MAddLine2")
                                        End If
                                    Else
                                        customerAddress = oneTransactionDT.Tables(0).Rows(0).Item("AddLine1")
                                        customerAddressMerge = oneTransactionDT.Tables(0).Rows(0).Item("City") & ", " & oneTransactionDT.Tables(0).Rows(0).Item("State")
                                        customerZip = oneTransactionDT.Tables(0).Rows(0).Item("Zip")
                                        If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("AddLine2")) Then
                                            customerAddress2 = oneTransactionDT.Tables(0).Rows(0).Item("AddLine2")
                                        End If
                                    End If
                                Else
                                    customerAddress = oneTransactionDT.Tables(0).Rows(0).Item("AddLine1")
                                    customerAddressMerge = oneTransactionDT.Tables(0).Rows(0).Item("City") & ", " & oneTransactionDT.Tables(0).Rows(0).Item("State")
                                    customerZip = oneTransactionDT.Tables(0).Rows(0).Item("Zip")
                                    If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("AddLine2")) Then
                                        customerAddress2 = oneTransactionDT.Tables(0).Rows(0).Item("AddLine2")
                                    End If
                                End If
                            Else
                                If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("MAddLine1")) Then
                                    customerAddress = oneTransactionDT.Tables(0).Rows(0).Item("MAddLine1")
                                    customerAddressMerge = oneTransactionDT.Tables(0).Rows(0).Item("MCity") & ", " & oneTransactionDT.Tables(0).Rows(0).Item("MState")
                                    customerZip = oneTransactionDT.Tables(0).Rows(0).Item("MZip")
                                    If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("MAddLine2")) Then
                                        customerAddress2 = oneTransactionDT.Tables(0).Rows(0).Item("MAddLine2")
                                    End If
                                End If
                            End If
                            isSubscriber = CBool(oneTransactionDT.Tables(0).Rows(0).Item("Subscriber"))
                            If IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("CreditCardNumber")) Then
                                CCNumber = ""
                                ccExpireDate = ""
                            Else
                                Dim cccy As cypher
                                cccy = New cypher
                                SCName = cccy.DecryptString(CStr(oneTransactionDT.Tables(0).Rows(0).Item("CreditCardNumber")), "YOUR-CARD-KEY", "YOUR-IV8")
                                CCNumber = "xxxx-xxxx-xxxx-" & SCName.Substring(SCName.Length - 4)
                                ccExpireDate = CStr(oneTransactionDT.Tables(0).Rows(0).Item("CardExpires"))
                            End If
                            oneTransactionDT.Clear()
                            oneTransactionDT.Dispose()
                            oneTransactionDT = Nothing
                        Else
                            ' may not have such a customer record
                            customerName = "{Name Unknown}"
                            customerLastName = customerName
                            customerAddress = "{Address Unknown}"
                            customerAddressMerge = ""
                            customerZip = ""
                            isSubscriber = False
                            CCNumber = "xxxx-xxxx-xxxx-xxxx"
                            ccExpireDate = ""
                        End If
                    End If
                End If

                ' Margins are reloaded from the envelope template for every line, so they
                ' replace any show margins left over from the ticket pass.
                oneTransactionDT = New DataSet
                oneTransactionDT = theDBClass.getGlbDataset("MT_DBases\Tickets.mdb", "SELECT * FROM [" & "ttemplateIDs" & "] WHERE [anID]=" & glbEnvTicketID)

                ' The margins are read with CDec directly, without the Val step that the ticket
                ' pass uses.
                daTopMargin = CDec(oneTransactionDT.Tables(0).Rows(0).Item("TopMargin"))
                daLeftMargin = CDec(oneTransactionDT.Tables(0).Rows(0).Item("LeftMargin"))

                oneTransactionDT = New DataSet
                ' The envelope object rows are loaded again for every line, although they do not
                ' change within the pass.
                oneTransactionDT = theDBClass.getGlbDataset("MT_DBases\Tickets.mdb", "SELECT * FROM [" & "tickets" & "] WHERE [TicketTemplateID]=" & glbEnvTicketID)

                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the TICKETs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    GoTo ExitTheSub
                End If

                If Not oneTransactionDT Is Nothing Then
                    If oneTransactionDT.Tables(0).Rows.Count <> 0 Then

                        Dim tmpOneTransDT As New DataSet
                        ' The rows are iterated from a copy because cases 18 to 21 reuse
                        ' oneTransactionDT for their show-field queries. Without the copy,
                        ' those queries would replace the table being walked.
                        tmpOneTransDT = oneTransactionDT.Copy

                        For rptCntr = 0 To tmpOneTransDT.Tables(0).Rows.Count - 1
                            SCName = ""
                            ' Types without a case here, such as 1 to 5, 13, 16, 23, 25 and 26,
                            ' leave SCName empty and draw nothing visible.
                            Select Case CInt(tmpOneTransDT.Tables(0).Rows(rptCntr).Item("objTypeID"))
                                Case 12 ' "CONCRETE TEXT"
                                    SCName = CStr(tmpOneTransDT.Tables(0).Rows(rptCntr).Item("objObjectText"))
                                ' On envelopes, "Total Price" is the field 1 amount of the
                                ' line.
                                Case 6 ' "Total Price"
                                    SCName = Format(transPrice, "currency")
                                Case 7 ' "Cust Name"
                                    SCName = customerName
                                    If isSubscriber Then
                                        SCName = "*" & SCName
                                    End If
                                Case 8 ' "Addr1"
                                    SCName = customerAddress
                                Case 9 ' "Addr2"
                                    SCName = customerAddress2
                                Case 10 ' "CityState"
                                    SCName = customerAddressMerge
                                    If Len(SCName) > 17 Then
                                        obsIDX = SCName.Trim.LastIndexOf(" ")
                                        If obsIDX > 16 Then
                                            SCName = SCName.Substring(0, 17) & " " & SCName.Substring(SCName.Length - 2)
                                        End If
                                    End If
                                Case 11 ' "Zip"
                                    SCName = customerZip
                                Case 14 ' "ccNum"
                                    SCName = CCNumber
                                Case 15 ' "cREC"
                                    SCName = "This Is Your Receipt"
                                Case 18 ' Show Field 1 Type
                                    oneTransactionDT = New DataSet
                                    ' Here the show fields are looked up by ShowID = showIDX,
                                    ' one query per object.
                                    oneTransactionDT = theDBClass.getDatasetSubset(1, "SELECT [ShowTicketField1] FROM [" & "theShows" & "] WHERE [ShowID]=" & showIDX, "")

                                    If theDBClass.DBErrorString <> "" Then
                                        MsgBox("There was an error retrieving the SHOW_TICKET_FIELD: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                        GoTo ExitTheSub
                                    End If
                                    If Not oneTransactionDT Is Nothing Then
                                        If oneTransactionDT.Tables(0).Rows.Count <> 0 Then
                                            SCName = CStr(oneTransactionDT.Tables(0).Rows(0).Item("ShowTicketField1"))

                                            oneTransactionDT.Clear()
                                            oneTransactionDT.Dispose()
                                            oneTransactionDT = Nothing
                                        End If
                                    End If
                                Case 19 ' Show Field 2 Type
                                    oneTransactionDT = New DataSet
                                    oneTransactionDT = theDBClass.getDatasetSubset(1, "SELECT [ShowTicketField2] FROM [" & "theShows" & "] WHERE [ShowID]=" & showIDX, "")

                                    If theDBClass.DBErrorString <> "" Then
                                        MsgBox("There was an error retrieving the SHOW_TICKET_FIELD: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                        GoTo ExitTheSub
                                    End If
                                    If Not oneTransactionDT Is Nothing Then
                                        If oneTransactionDT.Tables(0).Rows.Count <> 0 Then
                                            SCName = CStr(oneTransactionDT.Tables(0).Rows(0).Item("ShowTicketField2"))

                                            oneTransactionDT.Clear()
                                            oneTransactionDT.Dispose()
                                            oneTransactionDT = Nothing
                                        End If
                                    End If
                                Case 20 ' Show Field 3 Type
                                    oneTransactionDT = New DataSet
                                    oneTransactionDT = theDBClass.getDatasetSubset(1, "SELECT [ShowTicketField3] FROM [" & "theShows" & "] WHERE [ShowID]=" & showIDX, "")

                                    If theDBClass.DBErrorString <> "" Then
                                        MsgBox("There was an error retrieving the SHOW_TICKET_FIELD: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                        GoTo ExitTheSub
                                    End If
                                    If Not oneTransactionDT Is Nothing Then
                                        If oneTransactionDT.Tables(0).Rows.Count <> 0 Then
                                            SCName = CStr(oneTransactionDT.Tables(0).Rows(0).Item("ShowTicketField3"))

                                            oneTransactionDT.Clear()
                                            oneTransactionDT.Dispose()
                                            oneTransactionDT = Nothing
                                        End If
                                    End If
                                Case 21 ' Show Field 4 Type
                                    oneTransactionDT = New DataSet
                                    oneTransactionDT = theDBClass.getDatasetSubset(1, "SELECT [ShowTicketField4] FROM [" & "theShows" & "] WHERE [ShowID]=" & showIDX, "")

                                    If theDBClass.DBErrorString <> "" Then
                                        MsgBox("There was an error retrieving the SHOW_TICKET_FIELD: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                        GoTo ExitTheSub
                                    End If
                                    If Not oneTransactionDT Is Nothing Then
                                        If oneTransactionDT.Tables(0).Rows.Count <> 0 Then
                                            SCName = CStr(oneTransactionDT.Tables(0).Rows(0).Item("ShowTicketField4"))
                                            oneTransactionDT.Clear()
                                            oneTransactionDT.Dispose()
                                            oneTransactionDT = Nothing
                                        End If
                                    End If
                                Case 17 ' "Show Date"
                                    ' whichPerfNumb likewise keeps the last performance from the
                                    ' ticket pass.
                                    SCName = Format(CDate(whichPerfNumb.Substring(4)), "MM/dd/yyyy")
                                Case 22 ' LBL_FULL_NAME
                                    SCName = customerLastName
                                Case 24 ' DO_ZALVINIA_IMAGE
                                    SCName = "DO_ZALVINIA_IMAGE"
                            End Select

                            If SCName = "DO_ZALVINIA_IMAGE" Then
                                Dim rptThePicture As New PictureBox
                                ' rptIDX was set to glbEnvTicketID at the start of this pass, so
                                ' the image is fetched for the envelope template.
                                doImageGet(rptThePicture, rptIDX)

                                AxViewPro1.ObjectWidth = TwipsFromPixelsX(rptThePicture.Width)
                                AxViewPro1.ObjectHeight = TwipsFromPixelsY(rptThePicture.Height)
                                AxViewPro1.CurrentX = rptThePicture.Left
                                AxViewPro1.CurrentX += daLeftMargin * 1440
                                AxViewPro1.CurrentY = rptThePicture.Top
                                AxViewPro1.CurrentY += daTopMargin * 1440
                                AxViewPro1.Picture = rptThePicture.Image
                            Else
                                ' Unlike the ticket pass, each text object sets its font here
                                ' without a Try, so an unreadable font value stops the run with an
                                ' exception.
                                AxViewPro1.FontName = VIEWPR32Lib.enumFontName.vpCustomFont

                                AxViewPro1.SetCustomFontName(CStr(tmpOneTransDT.Tables(0).Rows(rptCntr).Item("objFontFace")))
                                AxViewPro1.FontSize = CShort(tmpOneTransDT.Tables(0).Rows(rptCntr).Item("objFontSize"))
                                AxViewPro1.FontBold = CBool(tmpOneTransDT.Tables(0).Rows(rptCntr).Item("objFontBold"))
                                AxViewPro1.FontItalic = CBool(tmpOneTransDT.Tables(0).Rows(rptCntr).Item("objFontItalic"))

                                AxViewPro1.CalcTextWidth = SCName

                                If tmpOneTransDT.Tables(0).Rows(rptCntr).Item("objJustify") = 0 Then
                                    AxViewPro1.CurrentX = CInt(tmpOneTransDT.Tables(0).Rows(rptCntr).Item("objLocationX"))
                                Else
                                    AxViewPro1.CurrentX = CInt((tmpOneTransDT.Tables(0).Rows(rptCntr).Item("objLocationX") + (0.5 * tmpOneTransDT.Tables(0).Rows(rptCntr).Item("objSizeWidth"))) - (0.5 * AxViewPro1.ObjectWidth))
                                End If
                                AxViewPro1.CurrentX += daLeftMargin * 1440
                                AxViewPro1.CurrentY = CInt(tmpOneTransDT.Tables(0).Rows(rptCntr).Item("objLocationY"))
                                AxViewPro1.CurrentY += daTopMargin * 1440
                                AxViewPro1.Text = SCName
                            End If
                        Next
                        ' Every list line ends with NewPage, so the document always ends with
                        ' one blank page. PrintPages stops at TotalPages - 1 to leave that
                        ' page out.
                        AxViewPro1.NewPage()
                    End If
                End If
            Next
            ' EndDoc closes the envelope document, and CurrentPage = 1 moves the preview back to
            ' the first envelope before printing.
            AxViewPro1.EndDoc()
            AxViewPro1.CurrentPage = 1

            Try
                TemplateDT.Clear()
                TemplateDT.Dispose()
                TemplateDT = Nothing
            Catch ex As Exception

            End Try

            AxViewPro1.PrintDialog = VIEWPR32Lib.enumPrintDialog.vpPDDefault
            AxViewPro1.PrintPages(1, AxViewPro1.TotalPages - 1)
        End If

        '#######################################################################################
try_to_print_a_mailing_laberl:

        ' Labels print one per page at MFLOffset/MFTOffset in twips, in Courier New 10 with
        ' all margins zeroed.
        If frmMain.Form.MenuItem7.Checked Then

            ' The label document is separate from the envelope document and uses a fixed layout
            ' rather than a template.
            AxViewPro1.StartDoc()

            ' Only the exact text "LANDSCAPE" selects landscape; any other MFOrientation value
            ' gives portrait.
            AxViewPro1.Orientation = CType(IIf(MFOrientation = "LANDSCAPE", VIEWPR32Lib.enumOrientation.vpLandscape, VIEWPR32Lib.enumOrientation.vpPortrait), VIEWPR32Lib.enumOrientation)

            AxViewPro1.TextAngle = 0
            AxViewPro1.FontName = VIEWPR32Lib.enumFontName.CourierNew
            AxViewPro1.FontSize = 10
            AxViewPro1.FontBold = False
            AxViewPro1.FontItalic = False
            AxViewPro1.MarginBottom = 0
            AxViewPro1.MarginLeft = 0
            ' Right and top copy the left and bottom values just set, so all four margins end at
            ' 0.
            AxViewPro1.MarginRight = AxViewPro1.MarginLeft
            AxViewPro1.MarginTop = AxViewPro1.MarginBottom

            AxViewPro1.CurrentX = CInt((MFLOffset))
            AxViewPro1.CurrentY = CInt(MFTOffset)

            ' Setting thisSCID to -1 and lastShowName to "" makes the first eligible line start a
            ' label.
            thisSCID = -1
            Dim lastShowName As String
            lastShowName = ""
            For rptLineCntr = 0 To TheBigList.Items.Count - 1

                Dim tmpStr_TheBigList_Item As String = TheBigList.Items(rptLineCntr).ToString()

                theStringArray = tmpStr_TheBigList_Item.Split("|"c)

                ' Only lines with at least twelve fields get a label, because field 11 is the
                ' purchase category used in the query below. Shorter lines, such as RCPT
                ' lines, are passed over.
                If UBound(theStringArray) >= 11 Then

                    ' Only a change of customer (field 7) or show (field 8) starts a new
                    ' label, so this dedupes only lines that sit next to each other in the
                    ' list.
                    If (thisSCID <> Val(theStringArray(7))) OrElse (lastShowName <> theStringArray(8)) Then ' since the letter is sorted this avoids any repeat letters
                        ' These values are stored before the MAIL check below, so they count as
                        ' seen even when the label is then skipped.
                        thisSCID = CInt(Val(theStringArray(7)))
                        lastShowName = theStringArray(8)

                        oneTransactionDT = New DataSet
                        ' Val(...).ToString(InvariantCulture) always writes "." as the decimal
                        ' point, so the SQL number does not depend on the machine's regional
                        ' settings.
                        oneTransactionDT = theDBClass.getGlbDataset("MT_DBases\Transactions.mdb", "SELECT [TransType] FROM [" & "Transactions" & "] WHERE [CustomerID]=" & thisSCID & " and [PurchCategory]=" & Val(theStringArray(11)).ToString(System.Globalization.CultureInfo.InvariantCulture))

                        If theDBClass.DBErrorString <> "" Then
                            MsgBox("There was an error retrieving the TRANSACTIONs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                            GoTo ExitTheSub
                        End If

                        If Not oneTransactionDT Is Nothing Then
                            If oneTransactionDT.Tables(0).Rows.Count <> 0 Then
                                ' A label is skipped only when the first matching transaction
                                ' exists and is not MAIL. A customer with no matching
                                ' transaction still gets a label.
                                If oneTransactionDT.Tables(0).Rows(0).Item("TransType") <> "MAIL" Then
                                    ' they must have missed the proper transaction (somehow?)
                                    oneTransactionDT.Clear()
                                    oneTransactionDT.Dispose()
                                    oneTransactionDT = Nothing
                                    ' Continue For skips this label. Because thisSCID and
                                    ' lastShowName already hold this line's values, following
                                    ' lines for the same customer and show are skipped as well.
                                    Continue For
                                End If
                            End If
                        End If

                        oneTransactionDT = New DataSet
                        ' The customer is read again by the CustomerID from field 7 to fill in the
                        ' label text.
                        oneTransactionDT = theDBClass.getDatasetSubset(0, "SELECT * FROM [" & "theCustomers" & "] WHERE [CustomerID]=" & thisSCID, "")

                        If theDBClass.DBErrorString <> "" Then
                            MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                            GoTo ExitTheSub
                        End If

                        If Not oneTransactionDT Is Nothing Then
                            If oneTransactionDT.Tables(0).Rows.Count <> 0 Then

                                customerName = oneTransactionDT.Tables(0).Rows(0).Item("FirstName") & " " & oneTransactionDT.Tables(0).Rows(0).Item("LastName")

                                customerLastName = CStr(oneTransactionDT.Tables(0).Rows(0).Item("LastName"))

                                ' Labels use only the mailing columns and never read the home
                                ' address. A missing part still leaves its blank line on the
                                ' label.
                                customerAddress = ""
                                customerAddress2 = ""
                                customerAddressMerge = ""
                                If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("MAddLine1")) Then
                                    customerAddress = oneTransactionDT.Tables(0).Rows(0).Item("MAddLine1")
                                End If

                                If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("MAddLine2")) Then
                                    customerAddress2 = oneTransactionDT.Tables(0).Rows(0).Item("MAddLine2")
                                End If

                                If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("MCity")) Then
                                    If Not IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("MState")) Then
                                        ' City and state print only when both are present;
                                        ' otherwise that line is blank.
                                        customerAddressMerge = oneTransactionDT.Tables(0).Rows(0).Item("MCity") & ", " & oneTransactionDT.Tables(0).Rows(0).Item("MState")
                                    End If
                                End If

                                ' A trailing dash on a ZIP longer than 5 characters is
                                ' dropped, so "12345-" prints as "12345".
                                customerZip = IIf(IsDBNull(oneTransactionDT.Tables(0).Rows(0).Item("MZip")), "", oneTransactionDT.Tables(0).Rows(0).Item("MZip"))

                                If customerZip.Length > 5 Then
                                    If customerZip.Substring(customerZip.Length - 1, 1) = "-" Then
                                        customerZip = customerZip.Substring(0, customerZip.Length - 1)
                                    End If
                                End If

                                ' Every label starts at the same offsets on its own page.
                                AxViewPro1.CurrentX = CInt(MFLOffset)
                                AxViewPro1.CurrentY = CInt(MFTOffset)
                                ' The name, two address lines, city and state, and ZIP print as
                                ' five lines. Empty parts still take their line, so the ZIP always
                                ' sits 600 below the name.
                                AxViewPro1.Text = customerName

                                ' Each label line sits 150 twips, or about 0.1 inch, below the
                                ' previous one.
                                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 150
                                AxViewPro1.Text = customerAddress

                                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 150
                                AxViewPro1.Text = customerAddress2

                                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 150
                                AxViewPro1.Text = customerAddressMerge

                                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 150
                                AxViewPro1.Text = customerZip

                                oneTransactionDT.Clear()
                                oneTransactionDT.Dispose()
                                oneTransactionDT = Nothing

                                ' The same trailing blank page rule applies here: NewPage
                                ' follows each label, and PrintPages stops one page short.
                                AxViewPro1.NewPage()
                            End If
                        End If
                    End If
                End If
            Next
            ' EndDoc closes the label document, and the preview returns to the first label before
            ' printing.
            AxViewPro1.EndDoc()
            AxViewPro1.CurrentPage = 1

            AxViewPro1.PrintDialog = VIEWPR32Lib.enumPrintDialog.vpPDDefault
            AxViewPro1.PrintPages(1, AxViewPro1.TotalPages - 1)
        End If
ExitTheSub:
        ' This line is reached by every error jump and after the envelope and label passes, so the
        ' form is always enabled again on those paths.
        Enabled = True

    End Sub

    ''' <summary>
    ''' Wraps a name in brackets for an Access SQL identifier and doubles any "]". For example,
    ''' "A]B" becomes "[A]]B]".
    ''' </summary>
    Private Shared Function BracketName(ByVal name As String) As String
        Return "[" & name.Replace("]", "]]") & "]"
    End Function
End Class
