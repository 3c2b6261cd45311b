' Builds a landscape refund-summary report in the AxViewPro1 control and opens it in preview. The
' layout is one of four, chosen by whichKind: one show split by performance, one show with all
' performances together, or every show listed in theShows, either together or split by
' performance. Each run first replaces the local Reports\Report.mdb with a copy of MT_Report.mdb
' from driveMap. For each unit being totalled, the Fields table in that copy is emptied,
' getrefundData is called once per performance, and Fields is read back sorted by Field3 and
' Field1 and printed row by row under a centred heading. Every NewPage is paired with a TopOfPage
' call and a one-step rise in PScroll.Maximum, so that value ends as the page count; a last page
' shows glbRefundAmt as the grand total before PageNumbering and the preview.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.IO
Imports System.Drawing.Color
Imports System.Drawing.Printing
Imports AxVIEWPR32Lib
Imports VIEWPR32Lib
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports TicketOnline
Partial Public Class frmReport
	Inherits System.Windows.Forms.Form

    '----------
    '  Report 
    'By Groups
    '----------
    Public Sub doRefundSummary(ByVal whichType As String)
        '-------------------------
        'rpts_refundSummary.frm
        '-------------------------
        'Report that shows a summary of the refunds
        'The glbRefundAmt variable is cleared at the beginning of the report.
        'Other routines can call and update the glbRefundAmt variable.

        'run through the REFUNDS file and select the events that match the show name(s).

        Dim v As Integer
        Dim rowCtr As Integer
        Dim perfName As String
        Dim numShow As String
        Dim showName As String

        ' Refund total for the current unit: a performance in the EACH layouts, a whole show in
        ' ONE_ALL and ALL_ALL. It is passed to getrefundData, printed afterwards as Total Refunds,
        ' and set back to zero after each print.
        Dim totalRefundedPerShow As Decimal
        Dim amtDonRef As Decimal

        Dim SQL As String
        ' ds holds whatever was loaded last (the show list, then a show's performance table) and
        ' is cleared and set to Nothing inside the loops. The loops therefore walk over copies
        ' instead: ds2 for performances, ds3 for the show list, and ds4 for the Fields rows to
        ' print.
        Dim ds As DataSet
        Dim ds2 As DataSet
        Dim ds3 As DataSet
        Dim ds4 As DataSet
        Dim sS As String()
        Dim ctr As Integer
        Dim cmd As OleDbCommand

        ' Its value after the chosen case has run is what the final page prints as the grand
        ' total.
        glbRefundAmt = 0

        '------------------------
        'get the GROUP name(s)
        '-----------------------
        showName = ShowNamesList.Text

        ' The names are split on pipes, but only the first element is used below, and only by the
        ' ONE_EACH and ONE_ALL cases. For a text of "Hamlet |Macbeth", sS(0) becomes "Hamlet"
        ' after the trim and "Macbeth" is never read. Text with no pipe gives a single element.
        sS = showName.Split(New Char() {"|"c})

        'get rid of the trailing spaces in the showname var
        sS(0) = sS(0).Trim

        '----------------------------------
        'COPY THE RECOVERY VERSION
        '----------------------------------

        'make sure that no one is in the database
        Try
            ' Errors from closing are ignored, so the run carries on to the delete whether or not
            ' a report connection was open.
            CloseRPTDB()
        Catch ex As Exception
        End Try
        Try
            ' Deleting and then copying gives each run a fresh report database from the recovery
            ' version. If the copy fails, the report stops with a message.
            File.Delete(Application.StartupPath & "\Reports\Report.mdb")
        Catch ex As Exception
        End Try

        '--------------------------------------------------------------------
        'Copy the recovery version to the local hard drive
        '---------------------------------------------------------------------

        Try
            ' Overwrite is True, so the copy still replaces Report.mdb if the delete above failed
            ' silently. If the copy itself fails, the run stops before StartDoc, so no document
            ' has been begun.
            File.Copy(driveMap & "\MT_DBases\MT_Report.mdb", Application.StartupPath & "\Reports\Report.mdb", True)
        Catch ex As Exception
            MsgBox("There was an error copying the REPORT database: " & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, _
            "Sorry")
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try

        'set to ONE so when a new page is created is sets to TWO. PScroll.value sets the upper limit
        PScroll.Minimum = 1
        PScroll.Maximum = 1

        'turn lsum (sum of Last, First name, co-channel, FullAddress, Apt#) off. it is
        'turned on in some of the lister routines
        lsum = 0
        'show that the document is being worked on
        AxViewPro1.StartDoc()
        ' Landscape is set right after StartDoc and before TopOfPage draws the first header.
        AxViewPro1.Orientation = VIEWPR32Lib.enumOrientation.orLandscape

        'Add this to put the page header on the page 
        TopOfPage(whichType)

        ds = New DataSet
        glbwhichType = ""

        '----------------------------------------------------------------------------------
        'PROCESS INDIVIDUALLY 
        '-----------------------------------------------------------------------------------
        Select Case whichKind

            ' whichKind, not the whichType argument, selects the layout; whichType only goes to
            ' TopOfPage. A value matching none of the four Case labels draws nothing here, and the
            ' run goes straight to the grand-total page. ONE_EACH gives each performance of the
            ' first selected show its own heading, row list and total.
            Case "ONE_EACH"
                'one show, each performance with its own total
                amtDonRef = 0

                ' Only the first selected name is used. It is also the name of the table whose
                ' Performances column lists the show's performances.
                numShow = sS(0)

                'load the performances of the show
                ds = getDatasetSubset(1, "SELECT * FROM " & "[" & numShow.Replace("]", "") & "]", "")

                'put the info into an array so it can be used later. yes, put the ds into the ds2
                ds2 = New DataSet
                ' A non-empty DBErrorString after the load stops the report here. The check comes
                ' before ds is touched, so a failed load is not read as an empty show.
                If DBErrorString <> "" Then
                    MsgBox("There was an error retrieving PROJECT Info: " & DBErrorString, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, _
                    "Sorry")
                    Exit Sub
                End If
                ' If the show's table has no rows, this case prints nothing and only the
                ' grand-total page follows.
                If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count <> 0 Then
                    ' The loop reads ds2, not ds, because ds is cleared and set to Nothing near
                    ' the end of a pass. This copy keeps every performance row available to later
                    ' passes.
                    ds2 = ds.Copy

                    'run through the group and process each project/performance
                    For rowCtr = 0 To ds2.Tables(0).Rows.Count - 1
                        'get the title of the project
                        perfName = ds2.Tables(0).Rows(rowCtr).Item("Performances")

                        'clear out the fields table
                        cmd = New OleDbCommand
                        ' cmd takes glbDBConn as it stands after ArchDBConnect is called on the
                        ' local Report.mdb, so the delete runs against the fresh local copy rather
                        ' than the file under driveMap.
                        ArchDBConnect(Application.StartupPath & "\Reports\Report.mdb")
                        cmd.Connection = glbDBConn
                        ' Fields has to be empty before getrefundData runs, because the listing
                        ' below prints every row in the table. Without the delete, rows from the
                        ' previous performance would be printed again.
                        SQL = "DELETE * FROM FIELDS"
                        cmd.CommandText = SQL

                        Try
                            ' A failed delete is ignored and the report goes on.
                            cmd.ExecuteNonQuery()
                        Catch ex As Exception

                        End Try

                        'blank line before the next performance header
                        AxViewPro1.FontBold = False
                        AxViewPro1.FontItalic = True
                        ' The heading block moves down 450 before the italic 16-point show name,
                        ' 450 before the bold 12-point performance name, and 350 before the column
                        ' heads. The same block is redrawn after every page break, so each page
                        ' starts with its own heading.
                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
                        AxViewPro1.FontSize = 16
                        AxViewPro1.CalcTextWidth = numShow
                        ' CalcTextWidth is set just before, so ObjectWidth holds the width of this
                        ' text. Subtracting half of it and the left margin from half the page
                        ' width centres the text. With a page width of 15000, a text width of 3000
                        ' and a margin of 500, X is 7500 - 1500 - 500 = 5500.
                        AxViewPro1.CurrentX = AxViewPro1.PageWidth / 2 - AxViewPro1.ObjectWidth / 2 - AxViewPro1.MarginLeft
                        AxViewPro1.Text = numShow

                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
                        AxViewPro1.FontBold = True
                        AxViewPro1.FontItalic = False
                        AxViewPro1.FontSize = 12
                        AxViewPro1.CalcTextWidth = perfName
                        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.objalignHCenter
                        AxViewPro1.CurrentX = AxViewPro1.PageWidth / 2 - AxViewPro1.ObjectWidth / 2 - AxViewPro1.MarginLeft
                        AxViewPro1.Text = perfName

                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
                        AxViewPro1.FontSize = 10
                        AxViewPro1.FontBold = True
                        AxViewPro1.FontItalic = False
                        AxViewPro1.CurrentX = 1000
                        ' Alignment returns to default so the column heads and rows start at X =
                        ' 1000 instead of being centred.
                        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.objalignDefault

                        ' The four column widths for name, sale date, seat and refund amount add
                        ' up to 3400 + 3300 + 2800 + 1200 = 10700. With the table starting at X =
                        ' 1000, its right edge is at 11700.
                        AxViewPro1.TableFormat = "3400|3300|2800|1200"
                        AxViewPro1.Table = "Last, First name|Sale Date|Seat|" _
                            & "Refund Amount"
                        AxViewPro1.FontBold = False
                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

                        ' Reset before each performance so each printed total covers only that
                        ' performance.
                        totalRefundedPerShow = 0

                        ' getrefundData receives the show name, the performance name and the
                        ' running total. Whatever it leaves in Fields and in totalRefundedPerShow
                        ' is what gets printed next.
                        getrefundData(numShow, perfName, totalRefundedPerShow)

                        Try
                            ' The global connection is closed and a fresh one opened on the local
                            ' Report.mdb before Fields is read, whatever state getrefundData left
                            ' it in. Close errors are ignored.
                            CloseGlbDB()
                        Catch ex As Exception
                        End Try
                        '--------------------------
                        'put the refunds in 
                        'list for this performance
                        '--------------------------
                        ArchDBConnect(Application.StartupPath & "\Reports\Report.mdb")
                        'get the list of names to display
                        ds4 = New DataSet
                        ' Rows come back sorted by Field3 first and then by Field1, and that is
                        ' the printed order.
                        ds4 = getRPTDataset("\Reports\Report.mdb", "SELECT * FROM [Fields] ORDER BY [Field3], [Field1] ")

                        '------------------------------------------------------------------------------
                        If DBErrorString <> "" Then
                            ' Both the global and the report connections are closed before
                            ' leaving.
                            MsgBox("There was an error retrieving the REPORTs: " & DBErrorString, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, _
                            "Sorry")
                            Me.Cursor = Cursors.Default
                            CloseGlbDB()
                            Try
                                CloseRPTDB()
                            Catch ex As Exception
                            End Try
                            Exit Sub
                        End If
                        ' When Fields is empty for a performance, its heading and column heads are
                        ' still drawn. No Total Refunds line appears, because the total is printed
                        ' inside this If.
                        If Not ds4 Is Nothing AndAlso ds4.Tables(0).Rows.Count <> 0 Then
                            For v = 0 To ds4.Tables(0).Rows.Count - 1
                                AxViewPro1.FontSize = 10
                                AxViewPro1.FontBold = False
                                AxViewPro1.FontItalic = False
                                AxViewPro1.CurrentX = 1000

                                ' Each row is Field1 followed directly by Field3, with nothing
                                ' inserted between them. It is drawn against the TableFormat set
                                ' for the column heads.
                                AxViewPro1.Table = ds4.Tables(0).Rows(v).Item("Field1") & ds4.Tables(0).Rows(v).Item("Field3")

                                'resize the page after each entry added and to leave a space for the total
                                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250

                                ' Each row moves CurrentY down by 250, and once it passes 9360 a
                                ' new page is started before the next row. For example, a row
                                ' drawn at 9200 leaves CurrentY at 9450, which triggers the break.
                                ' A break after the last row puts the total line on the new page.
                                If AxViewPro1.CurrentY > 9360 Then
                                    'add a new page
                                    AxViewPro1.NewPage()

                                    ' TopOfPage redraws the page header. The show and performance
                                    ' heading and the column heads are then repeated, so rows on
                                    ' the new page keep their context.
                                    TopOfPage(whichType)

                                    'blank line before the next performance header
                                    AxViewPro1.FontBold = False
                                    AxViewPro1.FontItalic = True
                                    AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
                                    AxViewPro1.FontSize = 16
                                    AxViewPro1.CalcTextWidth = numShow
                                    AxViewPro1.CurrentX = AxViewPro1.PageWidth / 2 - AxViewPro1.ObjectWidth / 2 - AxViewPro1.MarginLeft
                                    AxViewPro1.Text = numShow

                                    AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
                                    AxViewPro1.FontBold = True
                                    AxViewPro1.FontItalic = False
                                    AxViewPro1.FontSize = 12
                                    AxViewPro1.CalcTextWidth = perfName
                                    AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.objalignHCenter
                                    AxViewPro1.CurrentX = AxViewPro1.PageWidth / 2 - AxViewPro1.ObjectWidth / 2 - AxViewPro1.MarginLeft
                                    AxViewPro1.Text = perfName

                                    AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
                                    AxViewPro1.FontSize = 10
                                    AxViewPro1.FontBold = True
                                    AxViewPro1.FontItalic = False
                                    AxViewPro1.CurrentX = 1000
                                    AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.objalignDefault

                                    AxViewPro1.TableFormat = "3400|3300|2800|1200"
                                    AxViewPro1.Table = "Last, First name|Sale Date|Seat|" _
                                        & "Refund Amount"
                                    AxViewPro1.FontBold = False
                                    AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

                                    'increment the Pscroll by 1
                                    PScroll.Maximum = PScroll.Maximum + 1
                                    ' PScroll.Maximum rises by one with each new page, so it stays
                                    ' equal to the page count. The scroll bar and page label are
                                    ' shown once a second page exists.
                                    PScroll.Visible = True
                                    PageLbl.Visible = True
                                End If
                            Next v

                            AxViewPro1.FontSize = 10
                            AxViewPro1.FontBold = False
                            AxViewPro1.FontItalic = False
                            AxViewPro1.CurrentX = 1000
                            ' The performance total is printed under the last row and then zeroed.
                            AxViewPro1.Text = "Total Refunds: " & Format(CStr(totalRefundedPerShow), "currency")
                            totalRefundedPerShow = 0

                            Try
                                ' ds holds the show's performance table, which is already copied
                                ' to ds2. On later passes ds is already Nothing, and the resulting
                                ' exception is caught here.
                                ds.Clear()
                                ds.Dispose()
                                ds = Nothing
                            Catch ex As Exception

                            End Try
                        End If
                    Next rowCtr
                End If

            ' ONE_ALL prints one heading with All Performances and empties Fields once.
            ' getrefundData then adds every performance's refunds into Fields, and they are listed
            ' and totalled together.
            Case "ONE_ALL"
                'ONE_ALL means one show for all performances with one total.
                amtDonRef = 0

                numShow = sS(0)

                'blank line before the next performance header
                AxViewPro1.FontBold = False
                AxViewPro1.FontItalic = True
                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
                AxViewPro1.FontSize = 16
                AxViewPro1.CalcTextWidth = numShow
                AxViewPro1.CurrentX = AxViewPro1.PageWidth / 2 - AxViewPro1.ObjectWidth / 2 - AxViewPro1.MarginLeft
                AxViewPro1.Text = numShow

                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
                AxViewPro1.FontBold = True
                AxViewPro1.FontItalic = False
                AxViewPro1.FontSize = 12
                AxViewPro1.CalcTextWidth = "All Performances"
                AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.objalignHCenter
                AxViewPro1.CurrentX = AxViewPro1.PageWidth / 2 - AxViewPro1.ObjectWidth / 2 - AxViewPro1.MarginLeft
                AxViewPro1.Text = "All Performances"

                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
                AxViewPro1.FontSize = 10
                AxViewPro1.FontBold = True
                AxViewPro1.FontItalic = False
                AxViewPro1.CurrentX = 1000
                AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.objalignDefault

                AxViewPro1.TableFormat = "3400|3300|2800|1200"
                AxViewPro1.Table = "Last, First name|Sale Date|Seat|" _
                    & "Refund Amount"
                AxViewPro1.FontBold = False
                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

                'clear out the fields table
                cmd = New OleDbCommand
                ' Fields is emptied only once here, before the performance loop. Rows from all
                ' performances build up together and are listed as one sorted list.
                ArchDBConnect(Application.StartupPath & "\Reports\Report.mdb")
                cmd.Connection = glbDBConn
                SQL = "DELETE * FROM FIELDS"
                cmd.CommandText = SQL

                Try
                    cmd.ExecuteNonQuery()
                Catch ex As Exception

                End Try

                'load the performances of the show
                ds = getDatasetSubset(1, "SELECT * FROM " & "[" & numShow.Replace("]", "") & "]", "")

                'put the info into an array so it can be used later. yes, put the ds into the ds2
                ds2 = New DataSet
                If DBErrorString <> "" Then
                    MsgBox("There was an error retrieving PROJECT Info: " & DBErrorString, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, _
                    "Sorry")
                    Exit Sub
                End If

                ' Zeroed once before the loop so the total grows across all performances of the
                ' show.
                totalRefundedPerShow = 0

                If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count <> 0 Then
                    ds2 = ds.Copy

                    'run through the group and get each project
                    For rowCtr = 0 To ds2.Tables(0).Rows.Count - 1
                        'get the title of the project
                        perfName = ds2.Tables(0).Rows(rowCtr).Item("Performances")
                        ' Nothing is printed inside this loop; it only fills Fields and the total.
                        getrefundData(numShow, perfName, totalRefundedPerShow)
                    Next rowCtr
                End If

                Try
                    CloseGlbDB()
                Catch ex As Exception
                End Try
                ArchDBConnect(Application.StartupPath & "\Reports\Report.mdb")
                'get the list of names to display
                ds4 = New DataSet
                ' A single read after all performances, sorted by Field3 then Field1, merges rows
                ' from different performances into one order.
                ds4 = getRPTDataset("\Reports\Report.mdb", "SELECT * FROM [Fields] ORDER BY [Field3], [Field1] ")

                '------------------------------------------------------------------------------
                If DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the REPORTs: " & DBErrorString, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, _
                    "Sorry")
                    Me.Cursor = Cursors.Default
                    CloseGlbDB()
                    Try
                        CloseRPTDB()
                    Catch ex As Exception
                    End Try
                    Exit Sub
                End If

                ' Unlike ONE_EACH, the total line sits outside this If. A show with no refund rows
                ' still prints Total Refunds, using whatever total getrefundData left.
                If Not ds4 Is Nothing AndAlso ds4.Tables(0).Rows.Count <> 0 Then
                    For v = 0 To ds4.Tables(0).Rows.Count - 1
                        AxViewPro1.FontSize = 10
                        AxViewPro1.FontBold = False
                        AxViewPro1.FontItalic = False
                        AxViewPro1.CurrentX = 1000
                        'put each one on a field line
                        AxViewPro1.Table = ds4.Tables(0).Rows(v).Item("Field1") & ds4.Tables(0).Rows(v).Item("Field3")

                        'resize the page after each entry added and to leave a space for the total
                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250

                        If AxViewPro1.CurrentY > 9360 Then
                            'add a new page
                            AxViewPro1.NewPage()
                            'Add this to put the page header on the page 
                            TopOfPage(whichType)

                            'blank line before the next performance header
                            AxViewPro1.FontBold = False
                            AxViewPro1.FontItalic = True
                            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
                            AxViewPro1.FontSize = 16
                            AxViewPro1.CalcTextWidth = numShow
                            AxViewPro1.CurrentX = AxViewPro1.PageWidth / 2 - AxViewPro1.ObjectWidth / 2 - AxViewPro1.MarginLeft
                            AxViewPro1.Text = numShow

                            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
                            AxViewPro1.FontBold = True
                            AxViewPro1.FontItalic = False
                            AxViewPro1.FontSize = 12
                            AxViewPro1.CalcTextWidth = "All Performances"
                            AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.objalignHCenter
                            AxViewPro1.CurrentX = AxViewPro1.PageWidth / 2 - AxViewPro1.ObjectWidth / 2 - AxViewPro1.MarginLeft
                            AxViewPro1.Text = "All Performances"

                            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
                            AxViewPro1.FontSize = 10
                            AxViewPro1.FontBold = True
                            AxViewPro1.FontItalic = False
                            AxViewPro1.CurrentX = 1000
                            AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.objalignDefault

                            AxViewPro1.TableFormat = "3400|3300|2800|1200"
                            AxViewPro1.Table = "Last, First name|Sale Date|Seat|" _
                                & "Refund Amount"
                            AxViewPro1.FontBold = False
                            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

                            'increment the Pscroll by 1
                            PScroll.Maximum = PScroll.Maximum + 1
                            PScroll.Visible = True
                            PageLbl.Visible = True
                        End If
                    Next v

                    ds.Clear()
                    ds.Dispose()
                    ds = Nothing
                End If

                AxViewPro1.FontSize = 10
                AxViewPro1.FontBold = False
                AxViewPro1.FontItalic = False
                AxViewPro1.CurrentX = 1000
                ' Printed once for the whole show.
                AxViewPro1.Text = "Total Refunds: " & Format(CStr(totalRefundedPerShow), "currency")
                totalRefundedPerShow = 0

            ' ALL_ALL walks every entry in theShows. Each show gets one heading, one combined row
            ' list and one total, and is followed by a new page.
            Case "ALL_ALL"
                'ALL_ALL: every show in the database, one total per show
                amtDonRef = 0

                'theShows is a table that contains a list of all of the shows in the database
                ds = New DataSet
                ' Each row's theShows column gives one show entry to process.
                ds = getDatasetSubset(1, "SELECT * FROM [theShows]", "")
                If DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the THE_SHOWs: " & DBErrorString, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, _
                    "Sorry")
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If

                ds3 = New DataSet

                If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count <> 0 Then
                    ' The loop walks ds3 because ds is replaced by each show's performance table
                    ' inside the loop.
                    ds3 = ds.Copy

                    For ctr = 0 To ds3.Tables(0).Rows.Count - 1
                        numShow = ds3.Tables(0).Rows(ctr).Item("theShows")
                        ' Keeps the text before the first underscore, so "Hamlet_A" gives
                        ' "Hamlet". An entry with no underscore makes IndexOf return -1, and
                        ' Substring then throws ArgumentOutOfRangeException. ALL_EACH trims the
                        ' name the same way.
                        numShow = numShow.Substring(0, numShow.IndexOf("_"))

                        'blank line before the next performance header
                        AxViewPro1.FontBold = False
                        AxViewPro1.FontItalic = True
                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
                        AxViewPro1.FontSize = 16
                        AxViewPro1.CalcTextWidth = numShow
                        AxViewPro1.CurrentX = AxViewPro1.PageWidth / 2 - AxViewPro1.ObjectWidth / 2 - AxViewPro1.MarginLeft
                        AxViewPro1.Text = numShow

                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
                        AxViewPro1.FontBold = True
                        AxViewPro1.FontItalic = False
                        AxViewPro1.FontSize = 12
                        AxViewPro1.CalcTextWidth = "All Performances"
                        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.objalignHCenter
                        AxViewPro1.CurrentX = AxViewPro1.PageWidth / 2 - AxViewPro1.ObjectWidth / 2 - AxViewPro1.MarginLeft
                        AxViewPro1.Text = "All Performances"

                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
                        AxViewPro1.FontSize = 10
                        AxViewPro1.FontBold = True
                        AxViewPro1.FontItalic = False
                        AxViewPro1.CurrentX = 1000
                        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.objalignDefault

                        AxViewPro1.TableFormat = "3400|3300|2800|1200"
                        AxViewPro1.Table = "Last, First name|Sale Date|Seat|" _
                            & "Refund Amount"
                        AxViewPro1.FontBold = False
                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

                        'clear out the fields table
                        cmd = New OleDbCommand
                        ' As in ONE_ALL, Fields is cleared once per show, so all of its
                        ' performances are listed together.
                        ArchDBConnect(Application.StartupPath & "\Reports\Report.mdb")
                        cmd.Connection = glbDBConn
                        SQL = "DELETE * FROM FIELDS"
                        cmd.CommandText = SQL

                        Try
                            cmd.ExecuteNonQuery()
                        Catch ex As Exception

                        End Try

                        'get each project under each type of show
                        ds = getDatasetSubset(1, "SELECT * FROM " & "[" & numShow.Replace("]", "") & "]", "")

                        'put the info into an array so it can be used later. yes, put the ds into the ds2
                        ds2 = New DataSet
                        ' A load error for any show stops the whole report, including shows not
                        ' yet printed.
                        If DBErrorString <> "" Then
                            MsgBox("There was an error retrieving PROJECT Info: " & DBErrorString, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, _
                            "Sorry")
                            Exit Sub
                        End If

                        ' Zeroed per show, so each Total Refunds line covers one show.
                        totalRefundedPerShow = 0

                        If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count <> 0 Then
                            ds2 = ds.Copy

                            'run through the group and get each project
                            For rowCtr = 0 To ds2.Tables(0).Rows.Count - 1
                                'get the title of the project
                                perfName = ds2.Tables(0).Rows(rowCtr).Item("Performances")
                                getrefundData(numShow, perfName, totalRefundedPerShow)
                            Next rowCtr
                        End If

                        Try
                            CloseGlbDB()
                        Catch ex As Exception
                        End Try
                        ArchDBConnect(Application.StartupPath & "\Reports\Report.mdb")
                        'get the list of names to display
                        ds4 = New DataSet
                        ds4 = getRPTDataset("\Reports\Report.mdb", "SELECT * FROM [Fields] ORDER BY [Field3], [Field1] ")

                        '------------------------------------------------------------------------------
                        If DBErrorString <> "" Then
                            MsgBox("There was an error retrieving the REPORTs: " & DBErrorString, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, _
                            "Sorry")
                            Me.Cursor = Cursors.Default
                            CloseGlbDB()
                            Try
                                CloseRPTDB()
                            Catch ex As Exception
                            End Try
                            Exit Sub
                        End If

                        If Not ds4 Is Nothing AndAlso ds4.Tables(0).Rows.Count <> 0 Then
                            For v = 0 To ds4.Tables(0).Rows.Count - 1
                                AxViewPro1.FontSize = 10
                                AxViewPro1.FontBold = False
                                AxViewPro1.FontItalic = False
                                AxViewPro1.CurrentX = 1000
                                'put each one on a field line
                                AxViewPro1.Table = ds4.Tables(0).Rows(v).Item("Field1") & ds4.Tables(0).Rows(v).Item("Field3")

                                'resize the page after each entry added and to leave a space for the total
                                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250

                                If AxViewPro1.CurrentY > 9360 Then
                                    'add a new page
                                    AxViewPro1.NewPage()
                                    'Add this to put the page header on the page 
                                    TopOfPage(whichType)

                                    'blank line before the next performance header
                                    AxViewPro1.FontBold = False
                                    AxViewPro1.FontItalic = True
                                    AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
                                    AxViewPro1.FontSize = 16
                                    AxViewPro1.CalcTextWidth = numShow
                                    AxViewPro1.CurrentX = AxViewPro1.PageWidth / 2 - AxViewPro1.ObjectWidth / 2 - AxViewPro1.MarginLeft
                                    AxViewPro1.Text = numShow

                                    AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
                                    AxViewPro1.FontBold = True
                                    AxViewPro1.FontItalic = False
                                    AxViewPro1.FontSize = 12
                                    AxViewPro1.CalcTextWidth = "All Performances"
                                    AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.objalignHCenter
                                    AxViewPro1.CurrentX = AxViewPro1.PageWidth / 2 - AxViewPro1.ObjectWidth / 2 - AxViewPro1.MarginLeft
                                    AxViewPro1.Text = "All Performances"

                                    AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
                                    AxViewPro1.FontSize = 10
                                    AxViewPro1.FontBold = True
                                    AxViewPro1.FontItalic = False
                                    AxViewPro1.CurrentX = 1000
                                    AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.objalignDefault

                                    AxViewPro1.TableFormat = "3400|3300|2800|1200"
                                    AxViewPro1.Table = "Last, First name|Sale Date|Seat|" _
                                        & "Refund Amount"
                                    AxViewPro1.FontBold = False
                                    AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

                                    'increment the Pscroll by 1
                                    PScroll.Maximum = PScroll.Maximum + 1
                                    PScroll.Visible = True
                                    PageLbl.Visible = True
                                End If
                            Next v

                            ' ds is set to Nothing here and reloaded for the next show, so nothing
                            ' later in this pass may read it.
                            ds.Clear()
                            ds.Dispose()
                            ds = Nothing
                        End If

                        AxViewPro1.FontSize = 10
                        AxViewPro1.FontBold = False
                        AxViewPro1.FontItalic = False
                        AxViewPro1.CurrentX = 1000
                        ' Printed whether or not Fields had rows for this show.
                        AxViewPro1.Text = "Total Refunds: " & Format(CStr(totalRefundedPerShow), "currency")
                        totalRefundedPerShow = 0

                        'each show starts on a new page
                        AxViewPro1.NewPage()
                        ' Each show, including the last, is followed by a new page with its
                        ' TopOfPage header. The grand-total page below therefore comes after one
                        ' more page carrying only that header.
                        TopOfPage(whichType)
                        PScroll.Maximum = PScroll.Maximum + 1
                        PScroll.Visible = True
                        PageLbl.Visible = True
                    Next ctr

                    ' The show list is released only after all shows are done.
                    ds3.Clear()
                    ds3.Dispose()
                    ds3 = Nothing
                End If

            ' Same per-performance flow as ONE_EACH, run for every show in theShows, with a new
            ' page after each show.
            Case "ALL_EACH"
                '-----------------------------------------------------------------------------------
                'ALL_EACH:
                'every show in the database, each performance with its own total
                '-----------------------------------------------------------------------------------
                amtDonRef = 0

                ds = New DataSet
                ds = getDatasetSubset(1, "SELECT * FROM [theShows]", "")
                If DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the THE_SHOWs: " & DBErrorString, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, _
                    "Sorry")
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If

                ds3 = New DataSet

                If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count <> 0 Then
                    ds3 = ds.Copy

                    For ctr = 0 To ds3.Tables(0).Rows.Count - 1
                        ' The text before the first "_" names this show's performance table, as in
                        ' ALL_ALL. A null value throws InvalidCastException on this String
                        ' assignment.
                        numShow = ds3.Tables(0).Rows(ctr).Item("theShows")
                        numShow = numShow.Substring(0, numShow.IndexOf("_"))

                        'get the performances of this show
                        ds = getDatasetSubset(1, "SELECT * FROM " & "[" & numShow.Replace("]", "") & "]", "")

                        ds2 = New DataSet
                        ' DBErrorString is checked before ds, as in the other cases. An error for
                        ' one show ends the whole run.
                        If DBErrorString <> "" Then
                            MsgBox("There was an error retrieving PROJECT Info: " & DBErrorString, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, _
                            "Sorry")
                            Exit Sub
                        End If

                        ' A show whose table has no rows gets no heading, only the new page below.
                        If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count <> 0 Then
                            ds2 = ds.Copy

                            'get each project under each type of show
                            For rowCtr = 0 To ds2.Tables(0).Rows.Count - 1
                                'get the title of the project
                                perfName = ds2.Tables(0).Rows(rowCtr).Item("Performances")

                                'clear out the fields table
                                cmd = New OleDbCommand
                                ' Cleared once per performance, as in ONE_EACH, so each listing
                                ' holds only that performance's rows.
                                ArchDBConnect(Application.StartupPath & "\Reports\Report.mdb")
                                cmd.Connection = glbDBConn
                                SQL = "DELETE * FROM FIELDS"
                                cmd.CommandText = SQL

                                Try
                                    cmd.ExecuteNonQuery()
                                Catch ex As Exception

                                End Try

                                'blank line before the next performance header
                                AxViewPro1.FontBold = False
                                AxViewPro1.FontItalic = True
                                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
                                AxViewPro1.FontSize = 16
                                AxViewPro1.CalcTextWidth = numShow
                                AxViewPro1.CurrentX = AxViewPro1.PageWidth / 2 - AxViewPro1.ObjectWidth / 2 - AxViewPro1.MarginLeft
                                AxViewPro1.Text = numShow

                                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
                                AxViewPro1.FontBold = True
                                AxViewPro1.FontItalic = False
                                AxViewPro1.FontSize = 12
                                AxViewPro1.CalcTextWidth = perfName
                                AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.objalignHCenter
                                AxViewPro1.CurrentX = AxViewPro1.PageWidth / 2 - AxViewPro1.ObjectWidth / 2 - AxViewPro1.MarginLeft
                                AxViewPro1.Text = perfName

                                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
                                AxViewPro1.FontSize = 10
                                AxViewPro1.FontBold = True
                                AxViewPro1.FontItalic = False
                                AxViewPro1.CurrentX = 1000
                                AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.objalignDefault

                                AxViewPro1.TableFormat = "3400|3300|2800|1200"
                                AxViewPro1.Table = "Last, First name|Sale Date|Seat|" _
                                    & "Refund Amount"
                                AxViewPro1.FontBold = False
                                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

                                ' Zeroed per performance, so each Total Refunds line here covers a
                                ' single performance.
                                totalRefundedPerShow = 0

                                getrefundData(numShow, perfName, totalRefundedPerShow)

                                Try
                                    CloseGlbDB()
                                Catch ex As Exception
                                End Try
                                ArchDBConnect(Application.StartupPath & "\Reports\Report.mdb")
                                'get the list of names to display
                                ds4 = New DataSet
                                ds4 = getRPTDataset("\Reports\Report.mdb", "SELECT * FROM [Fields] ORDER BY [Field3], [Field1] ")

                                '------------------------------------------------------------------------------
                                If DBErrorString <> "" Then
                                    MsgBox("There was an error retrieving the REPORTs: " & DBErrorString, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, _
                                    "Sorry")
                                    Me.Cursor = Cursors.Default
                                    CloseGlbDB()
                                    Try
                                        CloseRPTDB()
                                    Catch ex As Exception
                                    End Try
                                    Exit Sub
                                End If

                                ' A performance with no Fields rows gets no Total Refunds line.
                                If Not ds4 Is Nothing AndAlso ds4.Tables(0).Rows.Count <> 0 Then
                                    For v = 0 To ds4.Tables(0).Rows.Count - 1
                                        AxViewPro1.FontSize = 10
                                        AxViewPro1.FontBold = False
                                        AxViewPro1.FontItalic = False
                                        AxViewPro1.CurrentX = 1000
                                        'put each one on a field line
                                        AxViewPro1.Table = ds4.Tables(0).Rows(v).Item("Field1") & ds4.Tables(0).Rows(v).Item("Field3")

                                        'resize the page after each entry added and to leave a space for the total
                                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250

                                        If AxViewPro1.CurrentY > 9360 Then
                                            'add a new page
                                            AxViewPro1.NewPage()
                                            'Add this to put the page header on the page 
                                            TopOfPage(whichType)

                                            'blank line before the next performance header
                                            AxViewPro1.FontBold = False
                                            AxViewPro1.FontItalic = True
                                            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
                                            AxViewPro1.FontSize = 16
                                            AxViewPro1.CalcTextWidth = numShow
                                            AxViewPro1.CurrentX = AxViewPro1.PageWidth / 2 - AxViewPro1.ObjectWidth / 2 - AxViewPro1.MarginLeft
                                            AxViewPro1.Text = numShow

                                            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
                                            AxViewPro1.FontBold = True
                                            AxViewPro1.FontItalic = False
                                            AxViewPro1.FontSize = 12
                                            AxViewPro1.CalcTextWidth = perfName
                                            AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.objalignHCenter
                                            AxViewPro1.CurrentX = AxViewPro1.PageWidth / 2 - AxViewPro1.ObjectWidth / 2 - AxViewPro1.MarginLeft
                                            AxViewPro1.Text = perfName

                                            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
                                            AxViewPro1.FontSize = 10
                                            AxViewPro1.FontBold = True
                                            AxViewPro1.FontItalic = False
                                            AxViewPro1.CurrentX = 1000
                                            AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.objalignDefault

                                            AxViewPro1.TableFormat = "3400|3300|2800|1200"
                                            AxViewPro1.Table = "Last, First name|Sale Date|Seat|" _
                                                & "Refund Amount"
                                            AxViewPro1.FontBold = False
                                            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

                                            'increment the Pscroll by 1
                                            PScroll.Maximum = PScroll.Maximum + 1
                                            PScroll.Visible = True
                                            PageLbl.Visible = True
                                        End If
                                    Next v

                                    AxViewPro1.FontSize = 10
                                    AxViewPro1.FontBold = False
                                    AxViewPro1.FontItalic = False
                                    AxViewPro1.CurrentX = 1000
                                    AxViewPro1.Text = "Total Refunds: " & Format(CStr(totalRefundedPerShow), "currency")
                                    totalRefundedPerShow = 0

                                    Try
                                        ' ds is Nothing after the first performance that printed
                                        ' rows. The Try absorbs the exception on later passes.
                                        ds.Clear()
                                        ds.Dispose()
                                        ds = Nothing
                                    Catch ex As Exception

                                    End Try
                                End If
                            Next rowCtr
                        End If

                        'each show starts on a new page
                        AxViewPro1.NewPage()
                        ' The page count also rises with this new page.
                        TopOfPage(whichType)
                        PScroll.Maximum = PScroll.Maximum + 1
                        PScroll.Visible = True
                        PageLbl.Visible = True
                    Next ctr

                    ds3.Clear()
                    ds3.Dispose()
                    ds3 = Nothing
                End If

        End Select

        ' The global connection is closed once more after whichever case ran.
        CloseGlbDB()

        '-----------------------------
        'add totals to the end of the
        'last page and increment pagescroll
        '-----------------------------
        AxViewPro1.NewPage()

        'Add this to put the page header on the page 
        TopOfPage(whichType)
        'define the fields being used below
        AxViewPro1.FontSize = 10
        ' The grand-total line is bold 10-point text at X = 1000 with default alignment.
        AxViewPro1.FontBold = True
        AxViewPro1.FontItalic = False
        AxViewPro1.CurrentX = 1000
        AxViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.objalignDefault

        ' This figure comes from glbRefundAmt, not from the per-unit totals printed above.
        AxViewPro1.Text = "Grand Total Refunds for this report: " & Format(CStr(glbRefundAmt), "currency")
        ' This last page completes the count. For one ONE_EACH performance whose rows broke onto a
        ' second page, Maximum goes from 1 to 2 at the break and to 3 here, and the label reads
        ' Page 1 of 3.
        PScroll.Maximum = PScroll.Maximum + 1
        PScroll.Visible = True
        PageLbl.Visible = True

        'show that the document is finished
        AxViewPro1.EndDoc()

        ' Called after EndDoc, when all pages exist.
        PageNumbering()
        AxViewPro1.ShowPage(1)

        ' Setting Action to viewpro32Preview shows the finished document, opened at page 1. The
        ' page label is then set from the final Maximum.
        AxViewPro1.Action = VIEWPR32Lib.enumAction.viewpro32Preview

        'change the name in the plabel
        PageLbl.Text = "Page 1 of " & PScroll.Maximum
    End Sub

End Class
