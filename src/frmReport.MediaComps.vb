Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one page per show. Each page is a grid of media-source labels with the number of
    ''' sales in the date range for each, leaving out SALEWIDE transactions.
    ''' </summary>
    Public Sub doMediaSourcesRpt()
        Dim x As Integer
        Dim y As Integer
        Dim strPrintData As String = ""                             'used to build the string that is printed to the report.
        Dim strShowNames() As String
        Dim theseShowNames As string
        Dim intShowNames As Integer
        Dim intIndex As String

        'set the values of the pagenumber control.
        ReDim Preserve strShowNames(0)
        pscroll.Minimum = 1
        pscroll.Maximum = 1
        PScroll.visible = True
        PageLbl.visible = True

        'start the document.
        axviewPro1.StartDoc()
        axviewPro1.Orientation = VIEWPR32Lib.enumOrientation.PORTRAIT

        'creates a topOfPage... with the title, date, version.
        Call TopOfPage("Media Sources Report")

        axviewPro1.FontSize = 12
        axviewPro1.FontBold = True
        axviewPro1.FontItalic = False


        'Check to see if the user has chosen a show, if he has then use that, otherwise create a dataset
        'of all of the shows.
        If shownamesList.SelectedIndex <> -1 Then              'a show name was selected from the dropdown.
            ' The dropdown text holds fields separated by "|", and the first field, trimmed, is
            ' the show name.
            Dim arr As String() = Me.showNamesList.Text.Split("|")
            strShowNames(0) = arr(0).Trim
            ' The array always keeps one spare trailing slot. The show loop runs to UBound - 1, so
            ' the number of shows is UBound.
            ReDim Preserve strShowNames(UBound(strShowNames) + 1)
        Else
            'didn't choose a show from the dropdown... then list the shows here....
            Dim ShowDs As DataSet
            Dim ab As Integer
            ShowDs = New DataSet
            ShowDs = theDBClass.getDatasetSubset(1, "SELECT * FROM [theShows]", "")

            'check to see if there was an error.
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the SHOWS: " & theDBClass.DBErrorString, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Sorry")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            'make sure that there are some returned records...
            If ShowDs Is Nothing = False Then
                If ShowDs.Tables(0).Rows.Count <> 0 Then
                    ' One slot more than the row count, matching the spare slot the show loop
                    ' expects.
                    ReDim Preserve strShowNames(ShowDs.Tables(0).Rows.Count - 1 + 1)
                    For ab = 0 To ShowDs.Tables(0).rows.Count - 1
                        ' The last two characters of each stored show name are dropped. A value
                        ' shorter than two characters makes Substring throw.
                        strShowNames(ab) = ShowDs.Tables(0).rows(ab).Item("theshows").ToString.Substring(0, ShowDs.Tables(0).rows(ab).Item("theshows").ToString.Length - 2)
                    Next
                    'clean up.
                    ShowDs.Clear()
                    ShowDs.Dispose()
                    ShowDs = Nothing
                End If
            End If
        End If

        'going to need to loop for each performance....
        For intShowNames = 0 To UBound(strShowNames) - 1
            'set the showname.
            theseShowNames = strShowNames(intShowNames)
            axviewPro1.CalcTextWidth = "Media Sources - " + theseShowNames
            ' Centring subtracts half the measured text width and the left margin from the page
            ' middle. For example, PageWidth 12240, text width 3000 and margin 1440 give 6120 -
            ' 1500 - 1440 = 3180.
            axviewPro1.CurrentX = (axviewPro1.PageWidth / 2) - (axviewPro1.ObjectWidth / 2) - axviewPro1.MarginLeft
            axviewPro1.text = "Media Sources - " + theseShowNames
            axviewPro1.CurrentY += 450

            'create the column headers and define the size of the columns.
            axviewPro1.FontSize = 8
            axviewPro1.FontBold = False
            axviewPro1.FontItalic = False
            axviewPro1.CurrentX = 100
            ' Setting the margin to 0 here also affects how later show titles are centred.
            axviewPro1.MarginLeft = 0
            axviewPro1.ObjectAlign = 0
            ' Eleven columns are defined, but each row fills only ten.
            axviewPro1.TableFormat = "1550|1550|1550|1550|1550|1550|1550|1550|1550|1550|1550"

            Dim MatrixDs As New DataSet
            Dim newDs As New DataSet

            ' The matrix is read again for every show.
            MatrixDs = theDBClass.getDatasetSubset(1, "SELECT * FROM [MediaSources] ORDER BY [ID]", "")

            'check to see if there was an error.
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the MEDIA_SOURCES: " & theDBClass.DBErrorString, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Sorry")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If


            'make sure that there are some returned records...
            If MatrixDs Is Nothing = False AndAlso MatrixDs.Tables(0).Rows.Count <> 0 Then

                'print out the titles of the columns.
                newDs = MatrixDs.Copy
                strPrintData = ""
                ' Titles and labels are read from newDs, a copy, because MatrixDs is replaced by
                ' every count query in the loop below. Row 0 holds the ten column titles
                ' MediaSource1 to MediaSource10.
                For y = 0 To 9
                    strPrintData = strPrintData & newDs.Tables(0).Rows(0).Item("MediaSource" & CStr(y + 1)) & "|"
                Next
                'cleans off the trailing pipe.
                strPrintData = strPrintData.Substring(0, strPrintData.Length - 1)          'cleans up the strPrintData.
                axviewPro1.Table = strPrintData
                axviewPro1.CurrentY = axviewPro1.CurrentY + 175
                axviewPro1.FontBold = False

                axviewPro1.CurrentY += 350

                'now print the information..
                For x = 1 To 10
                    strPrintData = ""

                    For y = 0 To 9
                        ' An empty label still adds a pipe, so the later cells stay in their
                        ' columns.
                        If newDs.Tables(0).Rows(x).Item("MediaSource" & CStr(y + 1)).ToString <> "" Then
                            strPrintData = strPrintData & newDs.Tables(0).Rows(x).Item("MediaSource" & CStr(y + 1)) & ": "

                            ' The AuthCode for a cell is the row times 10 plus the column index.
                            ' For example, row 3 with MediaSource5 (y = 4) gives "34", and row 10
                            ' with MediaSource10 gives "109". The value is kept as a string
                            ' because it is compared as text.
                            intIndex = CStr(x * 10 + y)

                            'count the sales that used this media source.
                            MatrixDs = New DataSet
                            MatrixDs = theDBClass.getDatasetSubset(1, "SELECT COUNT(*) as theCount FROM [FINANCIALS] WHERE [TransactionType]<>'SALEWIDE' and ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) and [Show]='" & Replace(theseShowNames, "'", "''") & "' and [AuthCode]='" & intIndex & "'", "")

                            'check to see if there was an error.
                            If theDBClass.DBErrorString <> "" Then
                                MsgBox("There was an error retrieving the COUNT_OF_MEDIA_SOURCE_IN_FINANCIALS: " & theDBClass.DBErrorString, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Sorry")
                                Me.Cursor = Cursors.Default
                                Exit Sub
                            End If

                            'make sure that there are some returned records...
                            If MatrixDs Is Nothing = False Then
                                If MatrixDs.Tables(0).Rows.Count <> 0 Then
                                    ' With a zero count, the ": " just added is cut off, so only
                                    ' the label prints. For example, "Radio: " becomes "Radio|".
                                    If MatrixDs.Tables(0).Rows(0).Item("theCount") <> 0 Then
                                        strPrintData = strPrintData & MatrixDs.Tables(0).Rows(0).Item("theCount") & "|"
                                    Else
                                        strPrintData = strPrintData.Substring(0, strPrintData.Length - 2) + "|"                            'cleans up the strPrintData.
                                    End If

                                    'clean up.
                                    MatrixDs.Clear()
                                    MatrixDs.Dispose()
                                    MatrixDs = Nothing
                                End If
                            End If

                        Else
                            'cleans up the strPrintData.
                            strPrintData = strPrintData & "|"
                        End If
                    Next

                    'print out all the information in the table. 
                    axviewPro1.Table = strPrintData
                    axviewPro1.CurrentY = axviewPro1.CurrentY + 250
                Next


                ' A new page is added between shows but not after the last one. Each new page
                ' raises PScroll.Maximum, which becomes the "of N" in the page label.
                If intShowNames < UBound(strShowNames) - 1 Then            'not the last record so go ahead and add a new page.....
                    axviewPro1.NewPage()
                    Call TopOfPage("Media Sources Report")
                    axviewPro1.FontSize = 12
                    axviewPro1.FontBold = True
                    axviewPro1.FontItalic = False
                    pscroll.Maximum = pscroll.Maximum + 1
                    axviewPro1.CurrentX = 100
                End If

            Else
                ' A missing matrix ends the document at once, even partway through the shows.
                ' Pages already built for earlier shows are kept.
                MsgBox("There does not appear to be a Media Source Matrix in this project... ", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Sorry")
                axviewPro1.EndDoc()
                Call PageNumbering()
                axviewPro1.ShowPage(1)
                axviewPro1.Action = 0
                PageLbl.Text = "Page " & "1" & " of " & PScroll.Maximum
                Exit Sub
            End If
        Next

        'End the document.

        'cleans up the last of the output.
        axviewPro1.EndDoc()

        'set the lable at the bottom of the form with page numbers.
        'In addition, add the page numbers to the individual pages.
        Call PageNumbering()
        'show the user the first page of the report.
        axviewPro1.ShowPage(1)
        axviewPro1.Action = 0
        PageLbl.Text = "Page 1 of " & PScroll.Maximum
        PScroll.visible = True

    End Sub

    ''' <summary>
    ''' Lists comp seats for the selected show by category, then by customer with a per-customer
    ''' count. It ends with a total for each category.
    ''' </summary>
    Public Sub compSeatByCategory()
        Dim Categories() As String
        Dim TotalCounts() As Integer
        Dim x As Integer
        Dim i As Long
        Dim y As Integer
        Dim ShowDs As DataSet
        Dim FinancialsDs As DataSet
        Dim CustomerDs As DataSet
        Dim originalDs As DataSet
        Dim counter As Integer
        Dim wlText As String = ""

        ReDim Categories(0)
        ReDim TotalCounts(0)
        ShowDs = New DataSet
        FinancialsDs = New DataSet


        ShowDs = theDBClass.getDatasetSubset(1, "Select CSCategories FROM CSCategories Order By CSCategories", "")

        'check to see if there was an error.
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the COMP_SEAT_CATEGORIES: " & theDBClass.DBErrorString, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Sorry")
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        'make sure that there are some returned records...
        If ShowDs Is Nothing = False Then
            If ShowDs.Tables(0).Rows.Count <> 0 Then
                ' One slot more than the category count, so UBound equals the number of
                ' categories. With no categories, both loops below run zero times.
                ReDim Preserve Categories(ShowDs.Tables(0).Rows.Count)
                ReDim Preserve TotalCounts(ShowDs.Tables(0).Rows.Count)
                For x = 0 To ShowDs.Tables(0).rows.Count - 1
                    Categories(x) = ShowDs.Tables(0).Rows(x).Item("CSCategories")
                    TotalCounts(x) = 0
                Next
                'clean up.
                ShowDs.Clear()
                ShowDs.Dispose()
                ShowDs = Nothing
            End If
        End If

        ' The wait cursor is set only after the categories load. Every later early exit puts the
        ' default cursor back.
        Me.Cursor = Cursors.WaitCursor


        Dim arr As String() = Me.showNamesList.Text.Split("|")
        arr(0) = arr(0).Trim
        pscroll.Minimum = 1
        pscroll.Maximum = 1


        'start the document.
        axviewPro1.StartDoc()
        axviewPro1.Orientation = VIEWPR32Lib.enumOrientation.LANDSCAPE
        axviewPro1.MarginLeft = 720
        axviewPro1.MarginRight = 4320

        'creates a topOfPage... with the title, date, version.
        Call TopOfPage("Comp Seat Summary By Category")

        'set the header of the report.
        axviewPro1.CalcTextWidth = arr(0) & " ... all performances"
        axviewPro1.CurrentX = (axviewPro1.PageWidth / 2) - (axviewPro1.ObjectWidth / 2) - axviewPro1.MarginLeft
        axviewPro1.FontSize = 10
        axviewPro1.FontBold = True
        axviewPro1.FontItalic = False
        axviewPro1.text = arr(0) & " ... all performances"
        axviewPro1.CurrentY += 450

        ' This is the same show name already used in the page header, trimmed for the filter.
        arr = Me.ShowNamesList.Text.Split("|")
        Dim theseShowNames As String = arr(0).Trim

        For x = 0 To UBound(Categories) - 1
            FinancialsDs = New DataSet
            ' Dates are compared with >= and <=, so both ends of the range are included. The
            ' category and show names have quotes doubled before they go into the SQL text.
            FinancialsDs = theDBClass.getDatasetSubset(1, "Select * from [Financials] Where [TransactionType]<>'SALEWIDE' and ([Timestamp]>= #" & JetDate(gStartDate) & "# and [Timestamp]<= #" & JetDate(gEndDate) & "#) and [CSACategory]='" & Replace(Categories(x), "'", "''") & "' and [Show]='" & Replace(theseShowNames, "'", "''") & "' order by [CustomerID]", "")

            'check to see if there was an error.
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the COMP_SEAT_CATEGORIES: " & theDBClass.DBErrorString, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Sorry")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            'make sure that there are some returned records...
            If FinancialsDs Is Nothing = False Then
                If FinancialsDs.Tables(0).Rows.Count <> 0 Then
                    ' Only categories that have sales get a heading and a table. The closing
                    ' summary still lists every category, including those with a total of 0.
                    axviewPro1.CurrentY += 450

                    ' Past a CurrentY of 13680 a new page starts, and the report header is
                    ' repeated. PScroll.Maximum must rise with every new page so the page label
                    ' stays correct.
                    If axviewPro1.CurrentY > 13680 Then
                        axviewPro1.NewPage()
                        Call TopOfPage("Comp Seat Summary By Category")              'creates a topOfPage... with the title, date, version.

                        'set the header of the report.
                        axviewPro1.CalcTextWidth = arr(0) & " ... all performances"
                        axviewPro1.CurrentX = (axviewPro1.PageWidth / 2) - (axviewPro1.ObjectWidth / 2) - axviewPro1.MarginLeft
                        axviewPro1.FontSize = 10
                        axviewPro1.FontBold = True
                        axviewPro1.FontItalic = False
                        axviewPro1.text = arr(0) & " ... all performances"
                        axviewPro1.CurrentY += 450


                        pscroll.Maximum = pscroll.Maximum + 1
                    End If

                    'Print Category
                    axviewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.ALIGN_CENTER
                    axviewPro1.FontSize = 12
                    axviewPro1.FontBold = True
                    axviewPro1.FontUnderline = True
                    axviewPro1.CalcTextWidth = Categories(x)
                    axviewPro1.CurrentX = (axviewPro1.PageWidth / 2) - (axviewPro1.ObjectWidth / 2) - axviewPro1.MarginLeft
                    axviewPro1.text = Categories(x)
                    axviewPro1.CurrentY += 300
                    axviewPro1.FontUnderline = False

                    'print the header of the table.
                    axviewPro1.CurrentX = 1500
                    axviewPro1.FontSize = 12
                    axviewPro1.FontBold = True
                    axviewPro1.FontItalic = False
                    axviewPro1.TableFormat = 2880 & "|" & 2880 & "|" & 2880
                    axviewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.ALIGN_CENTER
                    axviewPro1.Table = "Name|Date|# of Comp Seats"
                    axviewPro1.CurrentY += 350

                    axviewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.ALIGN_NEXT_TO_LAST
                    axviewPro1.FontSize = 10
                    axviewPro1.FontBold = False


                    ' Starting at -1 makes the first row always count as a new customer, as long
                    ' as no CustomerID equals -1.
                    i = -1                          'will contain the last customerID that was examined.
                    counter = 0
                    originalDs = FinancialsDs.Copy
                    For y = 0 To originalDs.Tables(0).Rows.Count - 1
                        ' Rows arrive ordered by CustomerID, so each customer's comp seats are
                        ' adjacent. A change of CustomerID ends one customer's line, and each row
                        ' counts as one seat.
                        If i <> originalDs.Tables(0).Rows(y).Item("CustomerID") Then         'not looking at the same info... new customerID.
                            ' A counter of 0 means no customer line is pending yet in this
                            ' category. Otherwise the previous customer's line is printed first,
                            ' with its seat count as the third column.
                            If counter = 0 Then
                                'go get the customers name here.
                                CustomerDs = New DataSet
                                CustomerDs = theDBClass.getDatasetSubset(0, "SELECT * FROM [TheCustomers] WHERE [CustomerID]=" & originalDs.Tables(0).Rows(y).Item("CustomerID"), "")

                                'check to see if there was an error.
                                If theDBClass.DBErrorString <> "" Then
                                    MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Sorry")
                                    Me.Cursor = Cursors.Default
                                    Exit Sub
                                End If

                                'make sure that there are some returned records...
                                If CustomerDs Is Nothing = False AndAlso CustomerDs.Tables(0).Rows.Count <> 0 Then
                                    ' The name and date are held in wlText until the customer's
                                    ' seat count is known.
                                    wlText = CustomerDs.Tables(0).Rows(0).Item("lastname") & ", " & CustomerDs.Tables(0).Rows(0).Item("firstname") & "|" & originalDs.Tables(0).Rows(y).Item("timestamp")
                                Else
                                    ' A customer that cannot be found is still listed and counted,
                                    ' under UNKNOWN.
                                    wlText = "UNKNOWN|" & originalDs.Tables(0).Rows(y).Item("timestamp")
                                End If

                                counter = 1
                                TotalCounts(x) = TotalCounts(x) + 1
                            Else                                            'not in the loop add new customer ID and then print, reset total to 1.

                                wlText = wlText & "|" & counter
                                'print out all the information in the table.
                                axviewPro1.Table = wlText
                                axviewPro1.CurrentY += 175

                                ' This check runs after a customer line prints, so a break repeats
                                ' both the category heading and the table header before the next
                                ' customer.
                                If axviewPro1.CurrentY > 13680 Then
                                    axviewPro1.NewPage()
                                    Call TopOfPage("Comp Seat Summary By Category")              'creates a topOfPage... with the title, date, version.
                                    'set the header of the report.
                                    axviewPro1.CalcTextWidth = arr(0) & " ... all performances"
                                    axviewPro1.CurrentX = (axviewPro1.PageWidth / 2) - (axviewPro1.ObjectWidth / 2) - axviewPro1.MarginLeft
                                    axviewPro1.FontSize = 10
                                    axviewPro1.FontBold = True
                                    axviewPro1.FontItalic = False
                                    axviewPro1.text = arr(0) & " ... all performances"
                                    axviewPro1.CurrentY += 450


                                    pscroll.Maximum = pscroll.Maximum + 1

                                    'Print Category
                                    axviewPro1.FontSize = 12
                                    axviewPro1.FontBold = True
                                    axviewPro1.FontUnderline = True
                                    axviewPro1.CalcTextWidth = Categories(x)
                                    axviewPro1.CurrentX = (axviewPro1.PageWidth / 2) - (axviewPro1.ObjectWidth / 2) - axviewPro1.MarginLeft
                                    axviewPro1.text = Categories(x)
                                    axviewPro1.CurrentY += 300
                                    axviewPro1.FontUnderline = False

                                    'print the header of the table.
                                    axviewPro1.CurrentX = 1500
                                    axviewPro1.FontSize = 12
                                    axviewPro1.FontBold = True
                                    axviewPro1.FontItalic = False
                                    axviewPro1.TableFormat = 2880 & "|" & 2880 & "|" & 2880
                                    axviewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.ALIGN_CENTER
                                    axviewPro1.Table = "Name|Date|# of Comp Seats"
                                    axviewPro1.CurrentY += 350

                                    axviewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.ALIGN_NEXT_TO_LAST
                                    axviewPro1.FontSize = 10
                                    axviewPro1.FontBold = False
                                End If

                                'go get the customers name here.
                                CustomerDs = New DataSet
                                CustomerDs = theDBClass.getDatasetSubset(0, "SELECT * FROM [TheCustomers] WHERE [CustomerID]=" & originalDs.Tables(0).Rows(y).Item("CustomerID"), "")

                                'check to see if there was an error.
                                If theDBClass.DBErrorString <> "" Then
                                    MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Sorry")
                                    Me.Cursor = Cursors.Default
                                    Exit Sub
                                End If

                                'make sure that there are some returned records...
                                If CustomerDs Is Nothing = False AndAlso CustomerDs.Tables(0).Rows.Count <> 0 Then
                                    wlText = CustomerDs.Tables(0).Rows(0).Item("lastname") & ", " & CustomerDs.Tables(0).Rows(0).Item("firstname") & "|" & originalDs.Tables(0).Rows(y).Item("timestamp")
                                Else
                                    wlText = "UNKNOWN|" & originalDs.Tables(0).Rows(y).Item("timestamp")
                                End If
                                counter = 1
                                TotalCounts(x) = TotalCounts(x) + 1
                            End If
                            i = originalDs.Tables(0).Rows(y).Item("CustomerID")
                        Else                    'equal... must mean that we have another of a name to be added.
                            ' Each further row for the same customer adds one seat to that
                            ' customer and to the category total. For example, customer rows 5, 5,
                            ' 8 print 2 seats for customer 5 and 1 for customer 8, with a category
                            ' total of 3. The date shown is the timestamp of the customer's first
                            ' row.
                            counter = counter + 1                               'last customer count
                            TotalCounts(x) = TotalCounts(x) + 1
                        End If
                    Next

                End If
            End If

            ' The last customer in the category is never printed inside the loop, so it is printed
            ' here. The counter is reset so the next category starts with nothing pending.
            If counter <> 0 Then
                wlText = wlText & "|" & counter
                'print out all the information in the table.
                axviewPro1.Table = wlText
                axviewPro1.CurrentY += 175
                counter = 0
            End If
        Next

        'print out the last of the reports.
        axviewPro1.CurrentY += 450
        axviewPro1.CurrentX = 2500
        axviewPro1.FontSize = 12
        axviewPro1.FontBold = True
        axviewPro1.FontItalic = False
        axviewPro1.TableFormat = 2880 & "|" & 2880
        axviewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.ALIGN_CENTER
        axviewPro1.Table = "Category|Total"
        axviewPro1.CurrentY += 450

        axviewPro1.FontSize = 10
        axviewPro1.FontBold = False
        ' Categories print in the order they were read, which is sorted by name.
        For x = 0 To UBound(Categories) - 1
            wlText = Categories(x) & "|" & TotalCounts(x)

            'print out all the information in the table.
            axviewPro1.Table = wlText
            axviewPro1.CurrentY += 350

            ' The check runs after each summary row, so a break repeats the Category/Total header
            ' before the next row.
            If axviewPro1.CurrentY > 13680 Then
                axviewPro1.NewPage()
                Call TopOfPage("Comp Seat Summary By Category")

                'set the header of the report.
                axviewPro1.CalcTextWidth = arr(0) & " ... all performances"
                axviewPro1.CurrentX = (axviewPro1.PageWidth / 2) - (axviewPro1.ObjectWidth / 2) - axviewPro1.MarginLeft
                axviewPro1.FontSize = 10
                axviewPro1.FontBold = True
                axviewPro1.FontItalic = False
                axviewPro1.text = arr(0) & " ... all performances"
                axviewPro1.CurrentY += 450


                pscroll.Maximum = pscroll.Maximum + 1

                'print the header of the table.
                axviewPro1.CurrentX = 2000
                axviewPro1.FontSize = 12
                axviewPro1.FontBold = True
                axviewPro1.FontItalic = False
                axviewPro1.TableFormat = 2880 & "|" & 2880
                axviewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.ALIGN_CENTER
                axviewPro1.Table = "Category|Total"
                axviewPro1.CurrentY += 350

                axviewPro1.FontSize = 10
                axviewPro1.FontBold = False
            End If
        Next


        'End the document.
        axviewPro1.EndDoc()
        Me.Cursor = Cursors.Default

        'set the lable at the bottom of the form with page numbers.
        'In addition, add the page numbers to the individual pages.
        Call PageNumbering()

        'show the user the first page of the report.
        axviewPro1.ShowPage(1)
        axviewPro1.Action = 0
        PageLbl.visible = True
        PageLbl.Text = "Page 1 of " & PScroll.Maximum
        PScroll.visible = True
    End Sub
End Class
