' Builds three on-screen reports in the AxViewPro1 document control: hourly sales counts split by
' box office and internet, customers with no sales, and the seating list of one or all
' performances with the owner of each held seat. Each report runs in the same order: reset PScroll
' to one page, StartDoc, draw a heading with TopOfPage, and write table rows while moving CurrentY
' down. When CurrentY passes 13680 it starts a new page and repeats the heading. It then calls
' EndDoc and PageNumbering, shows page 1, and builds the page label from PScroll.Maximum. Data
' comes from theDBClass.getDatasetSubset, and DBErrorString is checked after each main query; on
' error the user is told, the cursor is reset, the global database is closed and the report is
' abandoned. Unless UseAllCheck is ticked, rows are limited to gStartDate through gEndDate,
' formatted with JetDate.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

#Region "Global Variables for This Class"
#End Region

    ' handles the case of the TimeOfDay which sells when
#Region "DO SALES CONSENTRATION REPORT"
    ''' <summary>
    ''' Counts SALEWIDE transactions in the Financials table of every project database by the hour
    ''' of their TimeStamp, split by the Internet flag. It prints one row for each hour from 0 to
    ''' 23. The arrays are not reset between databases, so the counts add up across all projects.
    ''' </summary>
    Private Sub DoSalesConRpt()
        ' This report never breaks pages, which matches the fixed "Page 1 of 1" label set at the
        ' end.
        PScroll.Minimum = 1
        PScroll.Maximum = 1
        'FIND THE files in the DIR
        'FOREACH FILE
        'GET A DATASET FROM EACH PERFORMANCE
        'SORT and then Gather each row for the hour
        '       (addded all of the Avail or whatever, so seats sold, seatheld, not for sale, deleted, changed to not for sale)
        'write on the screen

        With Me.AxViewPro1

            .StartDoc()
            .ObjectAlign = 1
            .Orientation = 0
            TopOfPage("Sales Concentration Broken Out By HOUR")
            .FontItalic = False
            .FontSize = 10
            .FontBold = True
            .CurrentX = 800
            .ObjectAlign = 0
            .TableFormat = "3600|3200|3200"
            .Table = "HOUR|# Box Office SALES|# Internet SALES"
            .FontBold = False
            .CurrentY = .CurrentY + 450 ' move down 1/8 of an inch
            Dim i As Integer
            Dim ds As New DataSet 'active tickets' seating database
            Dim msg As String



            Dim iFiles() As String

            Dim a As Integer
            Dim tmpInt As Integer
            ' The upper bound of 24 gives 25 slots, but only 0 to 23 are filled and printed,
            ' because DatePart with DateInterval.Hour yields 0 to 23.
            Dim BoxArray(24) As Integer
            Dim InetArray(24) As Integer


            ' LET get a dir listing of all the projects and their performances
            iFiles = Directory.GetFiles(driveMap + "\Projects", "*.mdb")
            ' Keeps only the file name, which is what ProjectDBConnect is given. The Replace makes
            ' forward slashes count when finding the last separator, so "X:\Projects\SHOW1.MDB"
            ' becomes "SHOW1.MDB".
            For a = 0 To UBound(iFiles)
                iFiles(a) = iFiles(a).Substring(iFiles(a).Replace("/", "\").LastIndexOf("\") + 1) ' Remove the path.
            Next a

            Dim rptType As String
            Dim talrum As String
            For a = 0 To UBound(iFiles)

                ' Closes the previous project before opening the next one. The connection is made
                ' before the archive and demo checks, so skipped files are still opened.
                theDBClass.CloseProjectDB()
                theDBClass.ProjectDBConnect(iFiles(a))
                ' OR this one against addr.dbname in case they want to see a historical
                '   project that is no longer current
                If IncludeArchCheck.Checked = False And iFiles(a).IndexOf("_ARC.MDB") <> -1 Then Continue For

                'REPORTS ONLY DONE ON TEST/REAL FILES NOT DEMO FILES
                If iFiles(a).IndexOf("DEMO") <> -1 Then
                    ' IndexOf here is case-sensitive, so only names containing upper-case "DEMO"
                    ' (and, above, upper-case "_ARC.MDB") are skipped.
                    Continue For
                End If

                ' Ticked means every SALEWIDE row; otherwise only rows whose Timestamp falls
                ' between gStartDate and gEndDate, both ends included as BETWEEN does. The
                ' ordering does not affect the counts.
                If UseAllCheck.Checked = True Then
                    ds = theDBClass.getDatasetSubset(1, "SELECT Internet, TimeStamp FROM [Financials] where ([TransactionType]= " & "'" & "SALEWIDE" & "'" & ") order by [Timestamp]", "")
                Else
                    ds = theDBClass.getDatasetSubset(1, "SELECT  Internet, TimeStamp FROM [Financials] where ([TransactionType]= " & "'" & "SALEWIDE" & "'" & " and [Timestamp]  between #" & JetDate(gStartDate) & "# and #" & JetDate(gEndDate) & "#) order by [Timestamp]", "")
                End If
                ' An error here leaves the report without EndDoc, and the counts gathered from
                ' earlier files are never printed.
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the Sales Info: " & theDBClass.DBErrorString, MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Sorry")
                    Me.Cursor = Cursors.Default
                    theDBClass.CloseGlbDB()
                    Exit Sub
                End If

                ' SET ALL BACK TO ZERO
                tmpInt = 0
                ' A Nothing or empty result adds nothing to either array.
                If ds Is Nothing = False Then
                    If ds.Tables(0).Rows.Count > 0 Then
                        For i = 0 To ds.Tables(0).Rows.Count - 1
                            ' The hour of the timestamp is the array index. For example, 14:35
                            ' with Internet false adds 1 to BoxArray(14).
                            If CBool(ds.Tables(0).Rows(i)("Internet")) = True Then
                                InetArray(CInt(Val(DatePart(DateInterval.Hour, CDate(ds.Tables(0).Rows(i)("TimeStamp")))))) = InetArray(CInt(Val(DatePart(DateInterval.Hour, CDate(ds.Tables(0).Rows(i)("TimeStamp")))))) + 1
                            Else
                                BoxArray(CInt(Val(DatePart(DateInterval.Hour, CDate(ds.Tables(0).Rows(i)("TimeStamp")))))) = BoxArray(CInt(Val(DatePart(DateInterval.Hour, CDate(ds.Tables(0).Rows(i)("TimeStamp")))))) + 1
                            End If
                        Next i
                    End If
                End If
            Next a
            ' The global database is closed once, after all files have been read.
            theDBClass.CloseGlbDB()
            .FontSize = 10
            .FontBold = False
            .FontItalic = False
            .CurrentX = 0
            ' Hours below 12 keep their number with AM; others subtract 12 and use PM. So i=9
            ' gives "09:00 - 09:59 AM" and i=13 gives "01:00 - 01:59 PM".
            For i = 0 To 23
                If i < 12 Then
                    talrum = Format(i, "00") & ":00 - " & Format(i, "00") & ":59" & " AM"
                Else
                    talrum = Format(i - 12, "00") & ":00 - " & Format(i - 12, "00") & ":59" & " PM"

                End If

                ' Relabels the midnight hour as 12 instead of 00.
                If i = 0 Then talrum = "12:00 - 12:59 AM"
                ' The pipes split the text into the three columns set by TableFormat above.
                rptType = talrum & "|" & BoxArray(i) & "|" & InetArray(i)

                .Table = rptType
                .CurrentY = .CurrentY + 425
            Next i
            .EndDoc()

            PageNumbering()
            .ShowPage(1)
            .Action = 0
            PageLbl.Text = "Page 1 of " & "1"
        End With

    End Sub
#End Region

    ' prints the customers that dont have sales for report to the designated device
#Region "DO NO SALES REPORT"
    ''' <summary>
    ''' Lists customers not marked Deleted who either have no LastSaleDate (all mode) or whose
    ''' LastSaleDate lies outside the chosen range. The rows are sorted by name, and a total count
    ''' follows the last row.
    ''' </summary>
    Private Sub donoSalesRpt()
        PScroll.Minimum = 1
        PScroll.Maximum = 1
        'FIRST Do the header, then do the detail, and then do the footer
        With Me.AxViewPro1

            .StartDoc()
            .ObjectAlign = 1
            .Orientation = 0
            TopOfPage("Customers With No Sales")
            .FontItalic = False
            .FontSize = 10
            .FontBold = True
            .CurrentX = 800
            .ObjectAlign = 0
            .TableFormat = "3600|3200|3200"
            .Table = "Last, First name|Phone|Last Sale Date"
            .FontBold = False
            .CurrentY = .CurrentY + 450 ' move down 1/8 of an inch
            Dim i As Integer
            Dim ds As New DataSet 'active tickets' seating database
            Dim msg As String


            If UseAllCheck.Checked = True Then
                ds = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] where ([Deleted]=False and [LastSaleDate] is NULL)", "")
            Else
                ' NOT BETWEEN on a NULL date is not true, so in range mode customers with no
                ' LastSaleDate at all are left out; they appear only in all mode.
                ds = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] where ([Deleted]=False and [LastSaleDate]  not between #" & JetDate(gStartDate) & "# and #" & JetDate(gEndDate) & "#)", "")
            End If

            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the CUSTOMERS: " & theDBClass.DBErrorString, MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Sorry")
                Me.Cursor = Cursors.Default
                theDBClass.CloseGlbDB()
                Exit Sub
            End If

            ' Capacity is raised by the row count before adding; Clear empties the list but keeps
            ' that capacity.
            Dim theResArrayList As ArrayList = New ArrayList
            With theResArrayList
                .Capacity = .Capacity + ds.Tables(0).Rows.Count
                .Clear()
            End With

            For i = 0 To ds.Tables(0).Rows.Count - 1
                ' Each entry starts with the last name and then the first name, so the string sort
                ' on the next lines orders customers by last name, then first name.
                theResArrayList.Add(ds.Tables(0).Rows(i)("lastName") & ", " & ds.Tables(0).Rows(i)("firstName") & "|" & ds.Tables(0).Rows(i)("telephone") & "|" & ds.Tables(0).Rows(i)("LastSaleDate"))
            Next i

            theResArrayList.Sort()
            Dim TempStr As String

            For i = 0 To theResArrayList.Count - 1
                .FontSize = 10
                .FontBold = False
                .FontItalic = False
                .CurrentX = 0

                TempStr = theResArrayList(i)
                .Table = TempStr
                .CurrentY = .CurrentY + 275
                ' Do ok lets do the next days worth once the current y goes beyond 7 inches, will be more than 1 page
                If .CurrentY > 13680 Then
                    ' Each overflow adds one to PScroll.Maximum, which serves as the page count in
                    ' PageLbl. The new page repeats the title and column header.
                    PScroll.Visible = True
                    PScroll.Maximum = PScroll.Maximum + 1

                    .NewPage()
                    TopOfPage("Customers With No Sales")
                    .FontSize = 10
                    .FontBold = True
                    .CurrentX = 800
                    .ObjectAlign = 0
                    .TableFormat = "3600|3200|3200"
                    .Table = "Last, First name|Phone|Last Sale Date"
                    .FontBold = False
                    .CurrentY = .CurrentY + 450 ' move down 1/8 of an inch
                End If
            Next i
            .CurrentY = .CurrentY + 450
            .FontSize = 18
            .FontBold = True
            .CurrentX = 1200
            .ObjectAlign = 0
            ' The total is the number of listed customers. It is printed once, after the last row,
            ' in larger bold type.
            .Text = "Total Customer Count without Sales: " & theResArrayList.Count
            .EndDoc()
            PageNumbering()
            .ShowPage(1)
            .Action = 0
            PageLbl.Text = "Page 1 of " & PScroll.Maximum
            theDBClass.CloseGlbDB()
        End With

    End Sub
#End Region

    ' This needs to use all the ones in the active projects and put it to the screen
#Region "Show Performance Seating List"
    ''' <summary>
    ''' For each chosen performance, prints a centred heading and then the customers who own seats,
    ''' sorted by name, each with the seat's KnownAs label.
    ''' </summary>
    Public Sub doShowSeatingList()
        PScroll.Minimum = 1
        PScroll.Maximum = 1
        With Me.AxViewPro1
            .StartDoc()
            .ObjectAlign = 1
            .Orientation = 0
            Dim i As Integer
            Dim a As Integer, c As Integer
            Dim ds As DataSet, dsSeats As DataSet, theSeats As ArrayList
            Dim theCust As String
            Dim talrum() As String, ShowDate() As String
            Dim GoThrough() As String
            'HERE WE GET HOW MANY PERFORMANCES WE ARE PROCESSING ith FOR LOOP
            If whichKind = "ALL" Then
                ReDim GoThrough(cboxPerformances.Items.Count - 1)
                For i = 0 To cboxPerformances.Items.Count - 1
                    GoThrough(i) = cboxPerformances.Items.Item(i).ToString()
                Next i
            Else
                ReDim GoThrough(0)
                GoThrough(0) = cboxPerformances.Text
            End If

            For a = 0 To UBound(GoThrough) ' each performance

                ' order by the last name
                TopOfPage("Show Seating List Report")
                .FontSize = 14
                .FontBold = True
                .FontItalic = False
                ' For an entry "A |B", the heading shows "A" and "B" goes into the table name.
                ' Only part 0 is trimmed.
                talrum = GoThrough(a).Split("|")
                talrum(0) = talrum(0).Trim
                .CalcTextWidth = "Performance: " & talrum(0)
                ' Centres the heading using ObjectWidth after CalcTextWidth is set. For example, a
                ' PageWidth of 12240, ObjectWidth of 3000 and MarginLeft of 1440 give
                ' 6120-1500-1440 = 3180.
                .CurrentX = .PageWidth / 2 - .ObjectWidth / 2 - .MarginLeft
                .Text = "Performance: " & talrum(0)
                .CurrentY = .CurrentY + 450
                .FontSize = 10
                .FontBold = False ' move down 1/8 of an inch
                .FontItalic = False

                .FontSize = 10
                .FontBold = True
                .FontItalic = False
                .CurrentX = 3200
                .ObjectAlign = 0
                .TableFormat = "3600|3200"
                .Table = "Last, First name|Seat"
                .FontBold = False
                .CurrentY = .CurrentY + 450 ' move down 1/8 of an inch

                ds = New DataSet 'active tickets' seating database
                dsSeats = New DataSet
                'GET THE NAME OF THE PERFORMANCE
                ShowDate = ShowNamesList.Text.Split("|")
                ShowDate(0) = ShowDate(0).Trim()
                'GET SHOWDATE AND SHOWTIME FROM THE GO THROUGH (a) ARRAY
                ds = theDBClass.getDatasetSubset(1, "SELECT * FROM [SC_" & ShowDate(0) & "_" & talrum(1) & "]", "Where Owner>0 Order By Owner")

                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the seats: " & theDBClass.DBErrorString, MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Sorry")
                    Me.Cursor = Cursors.Default
                    theDBClass.CloseGlbDB()
                    Exit Sub
                End If

                ' The copy keeps the seat rows while ds is reused for the customer lookups below.
                dsSeats = ds.Copy

                Dim theResArrayList As ArrayList = New ArrayList
                With theResArrayList
                    .Capacity = .Capacity + dsSeats.Tables(0).Rows.Count
                    .Clear()
                End With

                For c = 0 To dsSeats.Tables(0).Rows.Count - 1
                    ds = New DataSet
                    ' Runs one query per seat. Rows(0) is read without a check, so every Owner
                    ' must match a theCustomers row.
                    ds = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & dsSeats.Tables(0).Rows(c)("Owner"), "")
                    theResArrayList.Add(ds.Tables(0).Rows(0)("lastName") & ", " & ds.Tables(0).Rows(0)("firstName") & "|" & dsSeats.Tables(0).Rows(c)("KnownAs"))
                    ds.Clear()
                    ds.Dispose()
                    ds = Nothing
                Next c

                ' Sorting by the "Last, First" text replaces the Owner order that came from the
                ' query.
                theResArrayList.Sort()

                For c = 0 To theResArrayList.Count - 1
                    .FontSize = 10
                    .FontBold = False
                    .FontItalic = False
                    .CurrentX = 3200
                    .Table = theResArrayList.Item(c)
                    .CurrentY = .CurrentY + 275
                    ' Do ok lets do the next days worth once the current y goes beyond 7 inches, will be more than 1 page
                    If .CurrentY > 13680 Then
                        PScroll.Visible = True
                        PScroll.Maximum = PScroll.Maximum + 1
                        .NewPage()
                        TopOfPage("Show Seating List Report")
                        .FontSize = 14
                        .FontBold = True
                        .FontItalic = False
                        talrum = GoThrough(a).Split("|")
                        talrum(0) = talrum(0).Trim
                        .CalcTextWidth = "Performance: " & talrum(0)
                        .CurrentX = .PageWidth / 2 - .ObjectWidth / 2 - .MarginLeft
                        .Text = "Performance: " & talrum(0)
                        .CurrentY = .CurrentY + 450
                        .FontSize = 10
                        .FontBold = False ' move down 1/8 of an inch
                        .FontItalic = False

                        .FontSize = 10
                        .FontBold = True
                        .FontItalic = False
                        .CurrentX = 3200
                        .ObjectAlign = 0
                        .TableFormat = "3600|3200"
                        .Table = "Last, First name|Seat"
                        .FontBold = False
                        .CurrentY = .CurrentY + 450 ' move down 1/8 of an inch

                    End If
                Next c
                ' If the last row already filled the page, a fresh page with only the headings is
                ' started before moving on.
                If .CurrentY > 13680 Then
                    PScroll.Visible = True
                    PScroll.Maximum = PScroll.Maximum + 1
                    .NewPage()
                    TopOfPage("Show Seating List Report")
                    .FontSize = 14
                    .FontBold = True
                    .FontItalic = False
                    talrum = GoThrough(a).Split("|")
                    talrum(0) = talrum(0).Trim
                    .CalcTextWidth = "Performance: " & talrum(0)
                    .CurrentX = .PageWidth / 2 - .ObjectWidth / 2 - .MarginLeft
                    .Text = "Performance: " & talrum(0)
                    .CurrentY = .CurrentY + 450
                    .FontSize = 10
                    .FontBold = False ' move down 1/8 of an inch
                    .FontItalic = False

                    .FontSize = 10
                    .FontBold = True
                    .FontItalic = False
                    .CurrentX = 3200
                    .ObjectAlign = 0
                    .TableFormat = "3600|3200"
                    .Table = "Last, First name|Seat"
                    .FontBold = False
                    .CurrentY = .CurrentY + 450 ' move down 1/8 of an inch
                End If


                ' Starts a new page between performances but not after the last one, and counts
                ' each added page in PScroll.Maximum.
                If a <> UBound(GoThrough) Then
                    PScroll.Visible = True
                    PScroll.Maximum = PScroll.Maximum + 1
                    .NewPage()
                End If

            Next a ' moving to to the next one
            .EndDoc()
            PageNumbering()
            .ShowPage(1)
            .Action = 0
            ' PScroll.Maximum has counted every NewPage, so it gives the total page count.
            PageLbl.Text = "Page 1 of " & PScroll.Maximum
            theDBClass.CloseGlbDB()
        End With

    End Sub
#End Region


End Class
