' Prints receipt tickets for the customer whose history is listed in List1, plus an optional
' mailing label. PrintAllButn_Click selects every row and passes control to ReprintButn_Click,
' while ReprintGiftCard_Click reads fixed-width columns from each selected row and calls
' PrintReceiptTicket once per qualifying row. PrintReceiptTicket reads the customer record for
' glbCustomerID and the ticket template for glbEnvTicketID, then places each template object on
' AxViewPro1 and prints the page. It checks theDBClass.DBErrorString after each query, and each
' early exit re-enables the form.
Partial Public Class frmCustHistory
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Character index in a List1 row where the amount text starts. Everything from here to the end
    ''' of the row goes to Val, which stops at the first non-numeric character, so a row holding
    ''' "12.50" at this index yields 12.5.
    ''' </summary>
    Private Const AmountOffset As Integer = 157

    ''' <summary>
    ''' Selecting every row first means ReprintButn_Click sees all rows as selected. Afterwards every
    ''' row is deselected, so the user's earlier selection is lost, not restored.
    ''' </summary>
    Private Sub PrintAllButn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintAllButn.Click

        ' MsgBox returns a MsgBoxResult, and the comparison below works because
        ' MsgBoxResult.Cancel and DialogResult.Cancel share the value 2.
        Dim intRes As DialogResult

        intRes = MsgBox("This will print ALL TICKETS regardless of what you may have selected...Press 'OK' to continue, 'CANCEL' otherwise", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Are You Sure?")
        If intRes = DialogResult.Cancel Then Exit Sub

        Dim I As Integer

        For I = 0 To List1.Items.Count - 1
            List1.SetSelected(I, True)
        Next

        ' Called directly with the same sender and e, so it runs to completion while every row is
        ' still selected.
        Call ReprintButn_Click(sender, e)

        For I = 0 To List1.Items.Count - 1
            List1.SetSelected(I, False)
        Next
    End Sub
    Private Sub ReprintGiftCard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReprintGiftCard.Click

        ' SelectedItems is read once per pass, so the index addresses the current selection, not
        ' the full list.
        For I As Integer = 0 To List1.SelectedItems.Count - 1

            ' Takes the 14 characters starting at index 20. A row shorter than 34 characters makes
            ' Substring throw ArgumentOutOfRangeException.
            Dim purityString As String = List1.SelectedItems.Item(I).ToString.Substring(20, 14)

            ' Val returns 0 for blank or non-numeric text, so such rows and rows whose column
            ' reads zero get no receipt.
            If Val(purityString.Trim()) = 0 Then Continue For

            ' The row must be at least AmountOffset characters long. The Double from Val is
            ' converted to the Decimal parameter, and the credit card text is always empty from
            ' this caller.
            PrintReceiptTicket(Val(List1.SelectedItems.Item(I).ToString.Substring(AmountOffset)), "This Is Your Receipt", "")

        Next

    End Sub
    ''' <summary>
    ''' purchaseAmount fills template objects of type 6, creditCardString those of type 14 and
    ''' receiptString those of type 15. Every other value comes from the database.
    ''' </summary>
    Public Sub PrintReceiptTicket(ByVal purchaseAmount As Decimal, ByVal receiptString As String, ByVal creditCardString As String)

        Dim sCustomer, sAddL1, sAddL2, sCityState, lastName As String
        sCustomer = ""
        lastName = ""
        sAddL1 = ""
        sAddL2 = ""
        sCityState = ""
        Dim Zip As String = ""

        ' Blocks further clicks while the print documents are built. Each Exit Sub below and the
        ' normal end set it back to True.
        Me.Enabled = False

        'Print out the receipt on a small printer

        Dim I As Integer
        Dim SPECIALTEXT As String

        ' Zeroing every margin makes template coordinates count from the page edge, so only the
        ' template's TopOffset and LeftOffset shift the objects.
        AxViewPro1.StartDoc()
        AxViewPro1.ObjectMarginHorz = 0
        AxViewPro1.ObjectMarginVert = 0
        AxViewPro1.MarginTop = 0
        AxViewPro1.MarginLeft = 0
        AxViewPro1.MarginRight = 0
        AxViewPro1.MarginBottom = 0
        AxViewPro1.TextAngle = 0

        'get customer info
        Dim ds As New DataSet
        ' The customer ID is concatenated into the SQL text.
        ds = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & glbCustomerID, "")

        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the THE_CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Me.Enabled = True
            Exit Sub
        Else
            'continue

            If ds IsNot Nothing Then
                ' With no matching customer the name and address strings stay empty and the
                ' receipt still prints.
                If ds.Tables(0).Rows.Count <> 0 Then
                    sCustomer = ds.Tables(0).Rows(0).Item("FirstName") & " " & ds.Tables(0).Rows(0).Item("LastName")
                    lastName = ds.Tables(0).Rows(0).Item("LastName")

                    ' When both AddLine1 and MAddLine1 are present and differ, the mailing (M)
                    ' fields are used. When they are equal, or only AddLine1 exists, the home
                    ' fields are used. When only MAddLine1 exists, the mailing fields are used,
                    ' and when neither exists the address stays blank.
                    If Not IsDBNull(ds.Tables(0).Rows(0).Item("AddLine1")) Then
                        If Not IsDBNull(ds.Tables(0).Rows(0).Item("MAddLine1")) Then
                            If ds.Tables(0).Rows(0).Item("AddLine1") <> ds.Tables(0).Rows(0).Item("MAddLine1") Then
                                sAddL1 = ds.Tables(0).Rows(0).Item("MAddLine1")
                                sCityState = ds.Tables(0).Rows(0).Item("MCity") & ", " & ds.Tables(0).Rows(0).Item("MState")
                                Zip = ds.Tables(0).Rows(0).Item("MZip")
                                If Not IsDBNull(ds.Tables(0).Rows(0).Item("MAddLine2")) Then sAddL2 = ds.Tables(0).Rows(0).Item("MAddLine2")
                            Else
                                sAddL1 = ds.Tables(0).Rows(0).Item("AddLine1")
                                sCityState = ds.Tables(0).Rows(0).Item("City") & ", " & ds.Tables(0).Rows(0).Item("State")
                                Zip = ds.Tables(0).Rows(0).Item("Zip")
                                If Not IsDBNull(ds.Tables(0).Rows(0).Item("AddLine2")) Then sAddL2 = ds.Tables(0).Rows(0).Item("AddLine2")
                            End If
                        Else
                            sAddL1 = ds.Tables(0).Rows(0).Item("AddLine1")
                            sCityState = ds.Tables(0).Rows(0).Item("City") & ", " & ds.Tables(0).Rows(0).Item("State")
                            Zip = ds.Tables(0).Rows(0).Item("Zip")
                            If Not IsDBNull(ds.Tables(0).Rows(0).Item("AddLine2")) Then sAddL2 = ds.Tables(0).Rows(0).Item("AddLine2")
                        End If
                    Else
                        If Not IsDBNull(ds.Tables(0).Rows(0).Item("MAddLine1")) Then
                            sAddL1 = ds.Tables(0).Rows(0).Item("MAddLine1")
                            sCityState = ds.Tables(0).Rows(0).Item("MCity") & ", " & ds.Tables(0).Rows(0).Item("MState")
                            Zip = ds.Tables(0).Rows(0).Item("MZip")
                            If Not IsDBNull(ds.Tables(0).Rows(0).Item("MAddLine2")) Then sAddL2 = ds.Tables(0).Rows(0).Item("MAddLine2")
                        End If
                    End If

                    ds.Clear()
                    ds.Dispose()
                    ds = Nothing
                    ds = New DataSet

                End If
            End If
        End If

        'get receipt info
        ds = New DataSet
        ' TopMargin and LeftMargin are in inches and are scaled by 1440 to twips below.
        ds = theDBClass.getGlbDataset("MT_DBases\Tickets.mdb", "SELECT * FROM [ttemplateIDs] WHERE [anID]=" & glbEnvTicketID)
        ' Unlike the customer lookup, a missing template row also aborts. In that case
        ' DBErrorString may be empty, so the message shows no detail.
        If theDBClass.DBErrorString <> "" OrElse ds.Tables(0).Rows.Count = 0 Then
            MsgBox("There was an error retrieving TICKET INFO: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Me.Enabled = True
            Exit Sub
        End If

        ' For example, a LeftMargin of 0.25 becomes 360 twips wherever it is applied below.
        Dim TopOffset As Decimal = ds.Tables(0).Rows(0).Item("TopMargin")
        Dim LeftOffset As Decimal = ds.Tables(0).Rows(0).Item("LeftMargin")

        ds = New DataSet
        ' Each row returned here is one object to draw on the ticket: its type, font, position and
        ' size.
        ds = theDBClass.getGlbDataset("MT_DBases\Tickets.mdb", "SELECT * FROM [tickets] WHERE [TicketTemplateID]=" & glbEnvTicketID)

        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving TICKET INFO: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Me.Enabled = True
            Exit Sub
        Else
            'continue
        End If

        ' When set, the printer's own paper size is kept and only landscape is forced.
        If DONOTSET_PAPERSIZE Then
            AxViewPro1.Orientation = enumOrientation.LANDSCAPE
        Else
            AxViewPro1.PageSize = enumPageSize.CUSTOM
            AxViewPro1.Orientation = enumOrientation.LANDSCAPE
            ' The height grows with LeftOffset and the width with TopOffset. A LeftOffset of 0.5
            ' gives 7920 + 720 = 8640.
            AxViewPro1.PageHeight = 7920.0 + (LeftOffset * 1440)
            AxViewPro1.PageWidth = 3384.0 + (TopOffset * 1440)
        End If

        If ds IsNot Nothing Then
            If ds.Tables(0).Rows.Count <> 0 Then

                For I = 0 To ds.Tables(0).Rows.Count - 1
                    SPECIALTEXT = ""
                    ' The type ID picks the text to print. Types 1–5 and 13 print an empty string,
                    ' and IDs not listed keep the empty value set just above. CInt throws if
                    ' objTypeID is DBNull.
                    Select Case CInt(ds.Tables(0).Rows(I).Item("objTypeID"))
                        ' Type 12 prints fixed text stored in the template itself.
                        Case 12
                            SPECIALTEXT = ds.Tables(0).Rows(I).Item("objObjectText")
                        Case 1

                            SPECIALTEXT = ""
                        Case 2

                            SPECIALTEXT = ""
                        Case 3

                            SPECIALTEXT = ""
                        Case 4
                            'customer code
                            SPECIALTEXT = ""
                        Case 5
                            'pos code
                            SPECIALTEXT = ""
                        Case 6
                            'purchase amount
                            SPECIALTEXT = Format(purchaseAmount, "currency")
                        Case 7
                            'customer name
                            SPECIALTEXT = sCustomer
                        Case 8
                            'address line 1
                            SPECIALTEXT = sAddL1
                        Case 9
                            'address line 2
                            SPECIALTEXT = sAddL2
                        ' Type 10 is the "City, State" text and type 11 the ZIP chosen by the
                        ' address logic above.
                        Case 10

                            SPECIALTEXT = sCityState
                        Case 11

                            SPECIALTEXT = Zip
                        Case 14
                            'credit card string
                            SPECIALTEXT = creditCardString
                        Case 15
                            'receipt string
                            SPECIALTEXT = receiptString
                        Case 13

                            SPECIALTEXT = ""
                        Case 22
                            'last name only
                            SPECIALTEXT = lastName
                    End Select

                    ' The generic font is set first, then replaced by the template's named font
                    ' face.
                    AxViewPro1.FontName = enumFontName.sanSerifProp
                    AxViewPro1.SetCustomFontName(ds.Tables(0).Rows(I).Item("objFontFace"))
                    AxViewPro1.FontSize = ds.Tables(0).Rows(I).Item("objFontSize")
                    AxViewPro1.FontBold = ds.Tables(0).Rows(I).Item("objFontBold")
                    AxViewPro1.FontItalic = ds.Tables(0).Rows(I).Item("objFontItalic")

                    ' The text is assigned here so that ObjectWidth, read in the centering step,
                    ' reflects this object's text in the font just set.
                    AxViewPro1.CalcTextWidth = SPECIALTEXT
                    ' Any justification other than Left is centered inside objSizeWidth. For X
                    ' 1000, width 2000 and text width 800, CurrentX = 1000 + 1000 − 400 = 1600,
                    ' before LeftOffset is added.
                    If ds.Tables(0).Rows(I).Item("objJustify") = HorizontalAlignment.Left Then
                        AxViewPro1.CurrentX = ds.Tables(0).Rows(I).Item("objLocationX")
                    Else
                        AxViewPro1.CurrentX = ds.Tables(0).Rows(I).Item("objLocationX") + (0.5 * ds.Tables(0).Rows(I).Item("objSizeWidth")) - (0.5 * AxViewPro1.ObjectWidth)
                    End If
                    ' Offsets are added after alignment, so centering works in template
                    ' coordinates and the whole layout shifts together.
                    AxViewPro1.CurrentX += (LeftOffset * 1440)

                    AxViewPro1.CurrentY = ds.Tables(0).Rows(I).Item("objLocationY")
                    AxViewPro1.CurrentY += (TopOffset * 1440)
                    AxViewPro1.Text = SPECIALTEXT
                Next
            End If
        End If

        ds.Clear()
        ds.Dispose()
        ds = Nothing

        ' The document must be ended before printing. All pages go from page 1 to TotalPages, with
        ' the printer dialog setting applied.
        AxViewPro1.EndDoc()
        AxViewPro1.CurrentPage = 1
        AxViewPro1.PrintDialog = enumPrintDialog.pdPrinter
        AxViewPro1.PrintPages(1, AxViewPro1.TotalPages)

        'see if we need to print a mailing label on this ticket
        If frmMain.Form.MenuItem7.Checked = True Then

            ' The label prints only for a real customer; IDs −1 and 0 are skipped.
            If (glbCustomerID <> -1) And (glbCustomerID <> 0) Then
                ds = New DataSet
                ' The customer is fetched again, and the label uses only the mailing (M) fields,
                ' whichever address the receipt used.
                ds = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & glbCustomerID, "")

                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving THE_CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Me.Enabled = True
                    Exit Sub
                Else
                    'continue

                    If ds IsNot Nothing Then
                        If ds.Tables(0).Rows.Count <> 0 Then

                            AxViewPro1.StartDoc()
                            ' Orientation, left offset and top offset come from the MF settings.
                            ' The offsets are converted with CInt, so fractional values are
                            ' rounded.
                            AxViewPro1.Orientation = IIf(MFOrientation = "LANDSCAPE", enumOrientation.LANDSCAPE, enumOrientation.PORTRAIT)
                            AxViewPro1.FontName = enumFontName.sanSerifProp2
                            AxViewPro1.FontSize = 10
                            AxViewPro1.FontBold = False
                            AxViewPro1.FontItalic = False
                            AxViewPro1.MarginBottom = 0
                            AxViewPro1.MarginLeft = 0
                            AxViewPro1.MarginRight = AxViewPro1.MarginLeft
                            AxViewPro1.MarginTop = AxViewPro1.MarginBottom
                            AxViewPro1.CurrentX = CInt(MFLOffset)
                            AxViewPro1.CurrentY = CInt(MFTOffset)
                            AxViewPro1.Text = ds.Tables(0).Rows(0).Item("FirstName") & " " & ds.Tables(0).Rows(0).Item("LastName")
                            ' Each label line sits 150 units below the previous one, so a blank
                            ' MAddLine2 still leaves an empty line.
                            AxViewPro1.CurrentY += 150
                            AxViewPro1.Text = IIf(ds.Tables(0).Rows(0).Item("MAddLine1") Is DBNull.Value, "", ds.Tables(0).Rows(0).Item("MAddLine1"))
                            AxViewPro1.CurrentY += 150
                            AxViewPro1.Text = IIf(ds.Tables(0).Rows(0).Item("MAddLine2") Is DBNull.Value, "", ds.Tables(0).Rows(0).Item("MAddLine2"))
                            AxViewPro1.CurrentY += 150
                            AxViewPro1.Text = ds.Tables(0).Rows(0).Item("MCity") & ", " & ds.Tables(0).Rows(0).Item("MState")
                            AxViewPro1.CurrentY += 150
                            ' A ZIP longer than 5 characters that ends in a hyphen loses the
                            ' hyphen, so "12345-" prints as "12345" while "12345-6789" is
                            ' unchanged. A DBNull ZIP has empty ToString text and falls through to
                            ' the empty-string branch.
                            If ((ds.Tables(0).Rows(0).Item("MZip").ToString.Length > 5) AndAlso (ds.Tables(0).Rows(0).Item("MZip").ToString.Substring(ds.Tables(0).Rows(0).Item("MZip").ToString.Length - 1, 1) = "-")) Then
                                AxViewPro1.Text = ds.Tables(0).Rows(0).Item("MZip").ToString.Substring(0, ds.Tables(0).Rows(0).Item("MZip").ToString.Length - 1)
                            Else
                                AxViewPro1.Text = IIf(ds.Tables(0).Rows(0).Item("MZip") Is DBNull.Value, "", ds.Tables(0).Rows(0).Item("MZip"))
                            End If
                            AxViewPro1.EndDoc()
                            AxViewPro1.CurrentPage = 1
                            AxViewPro1.PrintDialog = enumPrintDialog.pdPrinter
                            ' The label is a separate document, sent to the printer after the
                            ' receipt.
                            AxViewPro1.PrintPages(1, AxViewPro1.TotalPages)

                            ds.Clear()
                            ds.Dispose()
                            ds = Nothing
                        End If
                    End If
                End If
            End If
        End If

        ' Reached after the receipt and any label have been sent to the printer, or when no label
        ' is wanted.
        Me.Enabled = True

    End Sub

End Class
