' Builds the "Comp Seat Summary" print preview for the show named in ShowNamesList by counting
' comp seats per customer. For each performance listed in the show's table, it reads that
' performance's seat table filtered to PriceNumQuoted 'C' and groups consecutive rows by Owner.
' For each group it inserts a "Last, First" name and a seat count into the Fields table of
' Report.mdb, a fresh copy of the MT_Report.mdb template. The Fields rows are then read back
' sorted by name and printed as a two-column table ending in a Total row, with page breaks at a
' fixed CurrentY limit and pages counted in PScroll.Maximum. With whichType "|ALL" every
' performance goes into one list with one grand total; otherwise Report.mdb is rebuilt for each
' performance, which gets its own pages and total.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Imports VIEWPR32Lib
Imports AxVIEWPR32Lib

Partial Public Class frmReport
	Inherits System.Windows.Forms.Form

    '--------------------------------------------------------------------------
    Public Sub doCompSummary(ByVal whichType As String)

        ' Index over the performance rows in both branches, and over the Fields rows when printing
        ' in the "|ALL" branch.
        Dim dsi As Integer

        ' Index over one performance's seat rows, and also over the Fields rows when printing in
        ' the per-performance branch, once the seat loop has finished.
        Dim sw As Integer

        Dim cmd As OleDbCommand
        ' ArchDSShows is a working variable that is reassigned by every query below. ArchDSSC_SHOW
        ' and ArchDSSC_SHOW_2 hold copies of the performance list and the seat rows, so the loops
        ' over them survive each reassignment of ArchDSShows.
        Dim ArchDSShows As DataSet
        Dim ArchDSSC_SHOW As DataSet
        Dim ArchDSSC_SHOW_2 As DataSet
        Dim insertSql As String
        ' Owner of the group of seats being counted. -1 means no group has been opened yet for the
        ' current performance.
        Dim prevOwner As Integer

        ' Segments of ShowNamesList.Text split on "|". Only the first, trimmed, is used, both as
        ' the show's table name and in the page title.
        Dim perfArr() As String
        Dim tperf As String

        ' The report file is replaced by a copy of MT_Report.mdb on each run instead of having
        ' Fields cleared, so rows from an earlier run are not carried over. A failed delete is
        ' ignored, Copy overwrites in any case, and a failed copy stops the report.
        Try
            System.IO.File.Delete(Application.StartupPath & "\Reports\Report.mdb")
        Catch ex As Exception
        End Try

        Try
            System.IO.File.Copy(driveMap & "\MT_DBases\MT_Report.mdb", Application.StartupPath & "\Reports\Report.mdb", True)

        Catch ex As Exception
            ' The wait cursor is not set until later, so only the message is needed before
            ' leaving.
            MsgBox("There was an error preparing the REPORT database: " & ex.Message, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End Try

        ' One command object serves every insert. Its Connection must be set after ArchDBConnect
        ' so that the inserts go to the newly copied report file.
        cmd = New OleDbCommand

        ArchDBConnect(Application.StartupPath & "\Reports\Report.mdb")
        cmd.Connection = (glbDBConn)

        insertSql = "INSERT INTO [Fields] ("

        ' PScroll tracks the page count. It starts at 1, and each NewPage below adds one, so the
        ' final Maximum becomes the N in "Page 1 of N".
        PScroll.Minimum = 1
        PScroll.Maximum = 1

        ' Opens the preview document. Portrait pages and the margins set here apply to every page
        ' drawn in both branches.
        AxViewPro1.StartDoc()
        AxViewPro1.Orientation = enumOrientation.VP_PORTRAIT
        AxViewPro1.MarginLeft = 720
        AxViewPro1.MarginRight = 4320
        ' lsum is the running comp-seat total that the Total row prints. In the "|ALL" branch it
        ' is never reset, so it becomes a grand total.
        lsum = 0

        Me.Cursor = Cursors.WaitCursor

        ' Trim is needed because perfArr(0) is placed inside [ ] as a table name, and surrounding
        ' spaces from the list text would name a different table.
        perfArr = Me.ShowNamesList.Text.Split("|"c)
        perfArr(0) = perfArr(0).Trim()

        glbwhichType = ""

        ' Only the exact string "|ALL" selects the combined report. Any other value, including an
        ' empty string, produces the per-performance report.
        Select Case whichType
            Case Is = "|ALL"

                ArchDSShows = New DataSet
                ArchDSSC_SHOW = New DataSet
                ArchDSSC_SHOW_2 = New DataSet

                ' Each row of the show's table is one performance. Its PerfID names that
                ' performance's seat table below.
                ArchDSShows = getDatasetSubset(1, "SELECT * FROM [" & perfArr(0) & "]", "")
                ' getDatasetSubset reports failure through DBErrorString rather than by throwing,
                ' so a non-empty string after each call stops the report and closes the
                ' connection.
                If DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the SHOWs: " & DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Me.Cursor = Cursors.Default
                    CloseGlbDB()
                    Exit Sub
                End If

                If IsNothing(ArchDSShows) = False Then
                    If ArchDSShows.Tables(0).Rows.Count <> 0 Then

                        ' The copy keeps the performance list intact while ArchDSShows is reused
                        ' for the seat and customer queries inside the loop.
                        ArchDSSC_SHOW = ArchDSShows.Copy
                        For dsi = 0 To ArchDSSC_SHOW.Tables(0).Rows.Count - 1
                            ' The owner grouping restarts for each performance, so a customer who
                            ' holds comp seats in two performances gets two separate Fields rows.
                            prevOwner = -1
                            tComp(0) = 0

                            ArchDSShows = New DataSet
                            ' ORDER BY OWNER is what makes the grouping below correct. The loop
                            ' only detects a change against the previous row, so an owner whose
                            ' seats were not contiguous would be split into several rows.
                            ArchDSShows = getDatasetSubset(1, "SELECT * FROM [SC_" & perfArr(0) & "_" & ArchDSSC_SHOW.Tables(0).Rows(dsi)("PerfID") & "] WHERE [PriceNumQuoted]='C' ORDER BY OWNER", "")
                            If DBErrorString <> "" Then
                                MsgBox("There was an error retrieving the SC_SHOW_PerfID: " & DBErrorString, MsgBoxStyle.Information, "Sorry")
                                Me.Cursor = Cursors.Default
                                CloseGlbDB()
                                Exit Sub
                            End If

                            If IsNothing(ArchDSShows) = False Then
                                If ArchDSShows.Tables(0).Rows.Count <> 0 Then

                                    ' The seat rows are copied for the same reason as the
                                    ' performance list: ArchDSShows is reused for the customer
                                    ' lookup while this loop is still running.
                                    ArchDSSC_SHOW_2 = ArchDSShows.Copy
                                    For sw = 0 To ArchDSSC_SHOW_2.Tables(0).Rows.Count - 1

                                        ' Option Strict Off lets the Object Owner value be
                                        ' compared with the Integer prevOwner. For example, owners
                                        ' 5,5,9 give: open group 5 (count 1), count 2, insert (5,
                                        ' 2) and open 9, then the insert after the loop writes (9,
                                        ' 1). lsum rises by 3, once per seat.
                                        If ArchDSSC_SHOW_2.Tables(0).Rows(sw)("Owner") <> prevOwner Then

                                            ' tComp(0) is 0 only at the first seat of a
                                            ' performance. The first group is opened without an
                                            ' insert because there is no earlier group to write.
                                            If tComp(0) = 0 Then
                                                tComp(0) = 1
                                                ' Both arms add one, so this counts the first seat
                                                ' of the performance on top of any earlier
                                                ' performances' seats.
                                                If lsum = 0 Then
                                                    lsum = 1
                                                Else
                                                    lsum = lsum + 1
                                                End If
                                                prevOwner = ArchDSSC_SHOW_2.Tables(0).Rows(sw)("Owner")
                                            Else
                                                ' The owner has changed, so the finished group for
                                                ' prevOwner is written before the new owner's group
                                                ' starts.
                                                ArchDSShows = New DataSet
                                                ArchDSShows = getDatasetSubset(0, "SELECT * FROM [TheCustomers] WHERE [CustomerID]=" & prevOwner, "")
                                                If DBErrorString <> "" Then
                                                    MsgBox("There was an error retrieving the CUSTOMERs: " & DBErrorString, MsgBoxStyle.Information, "Sorry")
                                                    Me.Cursor = Cursors.Default
                                                    CloseGlbDB()
                                                    Exit Sub
                                                End If

                                                If IsNothing(ArchDSShows) = False Then
                                                    If ArchDSShows.Tables(0).Rows.Count <> 0 Then

                                                        insertSql = "INSERT INTO [Fields] ("
                                                        ' Field1 holds "Last, First" with each single quote
                                                        ' doubled so that it stays inside the SQL string
                                                        ' literal. Field2 holds the group's seat count as
                                                        ' text.
                                                        insertSql = insertSql & "[Field1], [Field2]) VALUES ('" & ArchDSShows.Tables(0).Rows(0)("lastName").ToString.Replace("'", "''") & ", " & ArchDSShows.Tables(0).Rows(0)("firstName").ToString.Replace("'", "''") & "', '" & tComp(0) & "')"

                                                        ArchDSShows.Clear()
                                                        ArchDSShows.Dispose()
                                                        ArchDSShows = Nothing
                                                    Else
                                                        ' When no customer row matches prevOwner, the group
                                                        ' is still written under the literal name 'UNKOWN',
                                                        ' so its seats still appear.
                                                        insertSql = "INSERT INTO [Fields] ("
                                                        insertSql = insertSql & "[Field1], [Field2]) VALUES ('UNKOWN', '" & tComp(0) & "')"
                                                    End If
                                                Else
                                                    insertSql = "INSERT INTO [Fields] ("
                                                    insertSql = insertSql & "[Field1], [Field2]) VALUES ('UNKOWN', '" & tComp(0) & "')"
                                                End If


                                                cmd.CommandText = (insertSql)
                                                ' A failed insert is passed over silently. That
                                                ' customer's row then does not print, although lsum
                                                ' has already counted those seats.
                                                Try
                                                    cmd.ExecuteNonQuery()
                                                Catch ex As Exception
                                                End Try
                                                ' Counts the new owner's first seat and starts that
                                                ' owner's group at 1.
                                                lsum = lsum + 1
                                                tComp(0) = 1
                                                prevOwner = ArchDSSC_SHOW_2.Tables(0).Rows(sw)("Owner")

                                            End If

                                        Else
                                            ' Same owner as the previous row: the group's count
                                            ' and the running total both grow by one seat.
                                            tComp(0) = tComp(0) + 1
                                            lsum = lsum + 1
                                        End If

                                    Next

                                    ' The loop writes a group only when the next owner differs, so
                                    ' the last group is still pending here and is written now.
                                    If prevOwner <> -1 Then
                                        ArchDSShows = New DataSet
                                        ArchDSShows = getDatasetSubset(0, "SELECT * FROM [TheCustomers] WHERE [CustomerID]=" & prevOwner, "")
                                        If DBErrorString <> "" Then
                                            MsgBox("There was an error retrieving the CUSTOMERs: " & DBErrorString, MsgBoxStyle.Information, "Sorry")
                                            Me.Cursor = Cursors.Default
                                            CloseGlbDB()
                                            Exit Sub
                                        End If
                                        If IsNothing(ArchDSShows) = False Then
                                            If ArchDSShows.Tables(0).Rows.Count <> 0 Then

                                                insertSql = "INSERT INTO [Fields] ("
                                                insertSql = insertSql & "[Field1], [Field2]) VALUES ('" & ArchDSShows.Tables(0).Rows(0)("lastName").ToString.Replace("'", "''") & ", " & ArchDSShows.Tables(0).Rows(0)("firstName").ToString.Replace("'", "''") & "', '" & tComp(0) & "')"

                                                ArchDSShows.Clear()
                                                ArchDSShows.Dispose()
                                                ArchDSShows = Nothing
                                            Else
                                                insertSql = "INSERT INTO [Fields] ("
                                                insertSql = insertSql & "[Field1], [Field2]) VALUES ('UNKOWN', '" & tComp(0) & "')"
                                            End If
                                        Else
                                            insertSql = "INSERT INTO [Fields] ("
                                            insertSql = insertSql & "[Field1], [Field2]) VALUES ('UNKOWN', '" & tComp(0) & "')"
                                        End If

                                        cmd.CommandText = (insertSql)
                                        Try
                                            cmd.ExecuteNonQuery()
                                        Catch ex As Exception
                                        End Try
                                    End If
                                End If
                            End If
                        Next

                    End If
                End If

                ' Draws the page header: the shared top-of-page block, the centred show title,
                ' then the bold column headings. The same sequence is repeated after every page
                ' break.
                TopOfPage("Comp Seat Summary")

                AxViewPro1.CurrentX = 0
                ' The title is measured first so that ObjectWidth can be read for centring. For
                ' example, PageWidth 12240 and ObjectWidth 4000 give 6120 - 2000 - 720 = 3400.
                AxViewPro1.CalcTextWidth = perfArr(0) & " ... " & "all performances"
                AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2) - AxViewPro1.MarginLeft
                AxViewPro1.FontSize = 10
                AxViewPro1.FontBold = True
                AxViewPro1.FontItalic = False

                AxViewPro1.Text = perfArr(0) & " ... " & "all performances"
                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
                AxViewPro1.CurrentX = 2000
                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

                AxViewPro1.FontSize = 12
                AxViewPro1.FontBold = True
                AxViewPro1.FontItalic = False

                ' Two equal columns: the name and the comp-seat count. The headings are printed
                ' left-aligned, and data rows are printed centred after the switch below.
                AxViewPro1.TableFormat = 2880 & "|" & 2880
                AxViewPro1.ObjectAlign = enumObjectAlign.VP_LEFT

                AxViewPro1.Table = "Name" & "|" & "# of Comp Seats"

                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
                AxViewPro1.ObjectAlign = enumObjectAlign.VP_CENTER
                AxViewPro1.FontSize = 10
                AxViewPro1.FontBold = False

                ' The inserts used glbDBConn on Report.mdb. Closing it before getRPTDataset reads
                ' the same file means the insert connection no longer holds the file.
                CloseGlbDB()

                ' Sorting on Field1 orders the rows by the "Last, First" text. Rows named 'UNKOWN'
                ' sort among them, and repeated customers from different performances land next to
                ' each other.
                ArchDSShows = getRPTDataset("\Reports\Report.mdb", "SELECT * FROM [Fields] ORDER BY [Field1]")
                If DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the REPORTs: " & DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Me.Cursor = Cursors.Default
                    Try
                        CloseRPTDB()
                    Catch ex As Exception
                    End Try
                    Exit Sub
                End If
                If IsNothing(ArchDSShows) = False Then
                    If ArchDSShows.Tables(0).Rows.Count <> 0 Then

                        For dsi = 0 To ArchDSShows.Tables(0).Rows.Count - 1

                            ' Prints one table row per Fields record, then moves down by the fixed
                            ' row spacing.
                            AxViewPro1.Table = ArchDSShows.Tables(0).Rows(dsi)("Field1") & "|" & ArchDSShows.Tables(0).Rows(dsi)("Field2")

                            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250

                            ' Once CurrentY passes 13680, a new page is started and the full
                            ' header is redrawn, so every page begins with the title and column
                            ' headings. PScroll.Maximum is incremented so the page count stays
                            ' correct.
                            If AxViewPro1.CurrentY > 13680 Then
                                AxViewPro1.NewPage()

                                TopOfPage("Comp Seat Summary")

                                AxViewPro1.CalcTextWidth = perfArr(0) & " ... " & "all performances"
                                AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2) - AxViewPro1.MarginLeft
                                AxViewPro1.FontSize = 10
                                AxViewPro1.FontBold = True
                                AxViewPro1.FontItalic = False

                                AxViewPro1.Text = perfArr(0) & " ... " & "all performances"
                                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
                                AxViewPro1.CurrentX = 2000
                                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

                                AxViewPro1.FontSize = 12
                                AxViewPro1.FontBold = True
                                AxViewPro1.FontItalic = False

                                AxViewPro1.TableFormat = 2880 & "|" & 2880
                                AxViewPro1.ObjectAlign = enumObjectAlign.VP_LEFT

                                AxViewPro1.Table = "Name" & "|" & "# of Comp Seats"

                                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
                                AxViewPro1.ObjectAlign = enumObjectAlign.VP_CENTER
                                AxViewPro1.FontSize = 10
                                AxViewPro1.FontBold = False

                                PScroll.Maximum = PScroll.Maximum + 1

                            End If

                        Next
                        ' The Fields dataset is released after printing; ArchDSShows is not used
                        ' again in this branch.
                        ArchDSShows.Clear()
                        ArchDSShows.Dispose()

                        ArchDSShows = Nothing


                    End If
                End If


                ' Leaves a gap before the Total row. If that gap passes the page limit, the Total
                ' moves to a fresh page with its own header.
                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

                If AxViewPro1.CurrentY > 13680 Then
                    AxViewPro1.NewPage()

                    TopOfPage("Comp Seat Summary")

                    AxViewPro1.CurrentX = 0
                    AxViewPro1.CalcTextWidth = perfArr(0) & " ... " & "all performances"
                    AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2) - AxViewPro1.MarginLeft
                    AxViewPro1.FontSize = 10
                    AxViewPro1.FontBold = True
                    AxViewPro1.FontItalic = False

                    AxViewPro1.Text = perfArr(0) & " ... " & "all performances"
                    AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
                    AxViewPro1.CurrentX = 2000
                    AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

                    AxViewPro1.FontSize = 12
                    AxViewPro1.FontBold = True
                    AxViewPro1.FontItalic = False

                    AxViewPro1.TableFormat = 2880 & "|" & 2880
                    AxViewPro1.ObjectAlign = enumObjectAlign.VP_LEFT

                    AxViewPro1.Table = "Name" & "|" & "# of Comp Seats"

                    AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
                    AxViewPro1.ObjectAlign = enumObjectAlign.VP_CENTER

                    PScroll.Maximum = PScroll.Maximum + 1
                End If

                AxViewPro1.FontSize = 12
                AxViewPro1.FontBold = True
                AxViewPro1.ObjectAlign = enumObjectAlign.VP_CENTER

                ' The grand total is the number of comp seat rows counted across all performances.
                ' This includes seats whose Fields insert failed, so it can exceed the sum of the
                ' printed counts.
                AxViewPro1.Table = "Total" & "|" & lsum

            Case Else


                ArchDSShows = New DataSet
                ArchDSSC_SHOW = New DataSet
                ArchDSSC_SHOW_2 = New DataSet

                ' The same performance list as in the "|ALL" branch, but here each performance
                ' produces its own report pages.
                ArchDSShows = getDatasetSubset(1, "SELECT * FROM [" & perfArr(0) & "]", "")
                If DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the SHOWs: " & DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Me.Cursor = Cursors.Default
                    CloseGlbDB()
                    Try
                        CloseRPTDB()
                    Catch ex As Exception
                    End Try
                    Exit Sub
                End If

                If IsNothing(ArchDSShows) = False Then
                    If ArchDSShows.Tables(0).Rows.Count <> 0 Then

                        ArchDSSC_SHOW = ArchDSShows.Copy
                        For dsi = 0 To ArchDSSC_SHOW.Tables(0).Rows.Count - 1

                            ' The Performances column supplies the per-performance label shown in
                            ' the title.
                            tperf = ArchDSSC_SHOW.Tables(0).Rows(dsi)("Performances")

                            ' The report file is rebuilt for every performance so that Fields
                            ' holds only this performance's customers. The connections are closed
                            ' first so the file is not held open while it is deleted and copied.
                            ' The close is wrapped because on later passes the connection was
                            ' already closed before the previous pass read its rows. A failed
                            ' copy stops the report.
                            Try
                                CloseGlbDB()
                                CloseRPTDB()
                            Catch ex As Exception
                            End Try

                            Try
                                System.IO.File.Delete(Application.StartupPath & "\Reports\Report.mdb")
                            Catch ex As Exception
                            End Try

                            Try
                                System.IO.File.Copy(driveMap & "\MT_DBases\MT_Report.mdb", Application.StartupPath & "\Reports\Report.mdb", True)
                            Catch ex As Exception
                                MsgBox("There was an error preparing the REPORT database: " & ex.Message, MsgBoxStyle.Information, "Sorry")
                                Me.Cursor = Cursors.Default
                                Exit Sub
                            End Try

                            ' The command is pointed at glbDBConn again after reconnecting,
                            ' because the previous connection was closed above before the file was
                            ' replaced.
                            ArchDBConnect(Application.StartupPath & "\Reports\Report.mdb")
                            cmd.Connection = (glbDBConn)

                            insertSql = "INSERT INTO [Fields] ("

                            ' Grouping state is reset for each performance, just as the report
                            ' file is.
                            prevOwner = -1
                            tComp(0) = 0

                            ArchDSShows = New DataSet
                            ArchDSShows = getDatasetSubset(1, "SELECT * FROM [SC_" & perfArr(0) & "_" & ArchDSSC_SHOW.Tables(0).Rows(dsi)("PerfID") & "] WHERE [PriceNumQuoted]='C' ORDER BY OWNER", "")
                            If DBErrorString <> "" Then
                                MsgBox("There was an error retrieving the SC_SHOW_PerfID: " & DBErrorString, MsgBoxStyle.Information, "Sorry")
                                Me.Cursor = Cursors.Default
                                CloseGlbDB()
                                Try
                                    CloseRPTDB()
                                Catch ex As Exception
                                End Try
                                Exit Sub
                            End If

                            If IsNothing(ArchDSShows) = False Then
                                If ArchDSShows.Tables(0).Rows.Count <> 0 Then

                                    ArchDSSC_SHOW_2 = ArchDSShows.Copy
                                    For sw = 0 To ArchDSSC_SHOW_2.Tables(0).Rows.Count - 1

                                        If ArchDSSC_SHOW_2.Tables(0).Rows(sw)("Owner") <> prevOwner Then

                                            If tComp(0) = 0 Then
                                                tComp(0) = 1
                                                ' Unlike the "|ALL" branch, lsum is set to 1 here
                                                ' instead of being increased, so each performance's
                                                ' total starts from its own first seat.
                                                lsum = 1
                                                prevOwner = ArchDSSC_SHOW_2.Tables(0).Rows(sw)("Owner")
                                            Else
                                                ' The finished group for prevOwner is written to
                                                ' this performance's freshly copied Fields table.
                                                ArchDSShows = New DataSet
                                                ArchDSShows = getDatasetSubset(0, "SELECT * FROM [TheCustomers] WHERE [CustomerID]=" & prevOwner, "")
                                                If DBErrorString <> "" Then
                                                    MsgBox("There was an error retrieving the CUSTOMERs: " & DBErrorString, MsgBoxStyle.Information, "Sorry")
                                                    Me.Cursor = Cursors.Default
                                                    CloseGlbDB()
                                                    Try
                                                        CloseRPTDB()
                                                    Catch ex As Exception
                                                    End Try
                                                    Exit Sub
                                                End If

                                                If IsNothing(ArchDSShows) = False Then
                                                    If ArchDSShows.Tables(0).Rows.Count <> 0 Then

                                                        insertSql = "INSERT INTO [Fields] ("
                                                        insertSql = insertSql & "[Field1], [Field2]) VALUES ('" & ArchDSShows.Tables(0).Rows(0)("lastName").ToString.Replace("'", "''") & ", " & ArchDSShows.Tables(0).Rows(0)("firstName").ToString.Replace("'", "''") & "', '" & tComp(0) & "')"

                                                        ArchDSShows.Clear()
                                                        ArchDSShows.Dispose()
                                                        ArchDSShows = Nothing
                                                    Else
                                                        insertSql = "INSERT INTO [Fields] ("
                                                        insertSql = insertSql & "[Field1], [Field2]) VALUES ('UNKOWN', '" & tComp(0) & "')"
                                                    End If
                                                Else
                                                    insertSql = "INSERT INTO [Fields] ("
                                                    insertSql = insertSql & "[Field1], [Field2]) VALUES ('UNKOWN', '" & tComp(0) & "')"
                                                End If


                                                cmd.CommandText = (insertSql)
                                                ' As in the combined branch, a failed insert is
                                                ' passed over silently, while lsum keeps the seats.
                                                Try
                                                    cmd.ExecuteNonQuery()
                                                Catch ex As Exception
                                                End Try

                                                lsum = lsum + 1
                                                tComp(0) = 1
                                                prevOwner = ArchDSSC_SHOW_2.Tables(0).Rows(sw)("Owner")

                                            End If

                                        Else
                                            tComp(0) = tComp(0) + 1
                                            lsum = lsum + 1
                                        End If
                                    Next


                                    ' Writes the last pending group, which the seat loop never
                                    ' reaches because no later owner follows it.
                                    If prevOwner <> -1 Then
                                        ArchDSShows = New DataSet
                                        ArchDSShows = getDatasetSubset(0, "SELECT * FROM [TheCustomers] WHERE [CustomerID]=" & prevOwner, "")
                                        If DBErrorString <> "" Then
                                            MsgBox("There was an error retrieving the CUSTOMERs: " & DBErrorString, MsgBoxStyle.Information, "Sorry")
                                            Me.Cursor = Cursors.Default
                                            CloseGlbDB()
                                            Try
                                                CloseRPTDB()
                                            Catch ex As Exception
                                            End Try
                                            Exit Sub
                                        End If

                                        If IsNothing(ArchDSShows) = False Then
                                            If ArchDSShows.Tables(0).Rows.Count <> 0 Then

                                                insertSql = "INSERT INTO [Fields] ("
                                                insertSql = insertSql & "[Field1], [Field2]) VALUES ('" & ArchDSShows.Tables(0).Rows(0)("lastName").ToString.Replace("'", "''") & ", " & ArchDSShows.Tables(0).Rows(0)("firstName").ToString.Replace("'", "''") & "', '" & tComp(0) & "')"

                                                ArchDSShows.Clear()
                                                ArchDSShows.Dispose()
                                                ArchDSShows = Nothing
                                            Else
                                                insertSql = "INSERT INTO [Fields] ("
                                                insertSql = insertSql & "[Field1], [Field2]) VALUES ('UNKOWN', '" & tComp(0) & "')"
                                            End If
                                        Else
                                            insertSql = "INSERT INTO [Fields] ("
                                            insertSql = insertSql & "[Field1], [Field2]) VALUES ('UNKOWN', '" & tComp(0) & "')"
                                        End If

                                        cmd.CommandText = (insertSql)
                                        Try
                                            cmd.ExecuteNonQuery()
                                        Catch ex As Exception
                                        End Try
                                    End If
                                End If
                            End If

                            ' Each performance starts its own header block on the current page.
                            ' The NewPage at the end of the previous iteration ensures this is a
                            ' new page.
                            AxViewPro1.CurrentX = 0

                            TopOfPage("Comp Seat Summary")

                            AxViewPro1.CalcTextWidth = perfArr(0) & " ... " & tperf
                            AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2) - AxViewPro1.MarginLeft
                            AxViewPro1.FontSize = 10
                            AxViewPro1.FontBold = True
                            AxViewPro1.FontItalic = False

                            AxViewPro1.Text = perfArr(0) & " ... " & tperf

                            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
                            AxViewPro1.CurrentX = 2000
                            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

                            AxViewPro1.FontSize = 12
                            AxViewPro1.FontBold = True
                            AxViewPro1.FontItalic = False

                            AxViewPro1.TableFormat = 2880 & "|" & 2880
                            AxViewPro1.ObjectAlign = enumObjectAlign.VP_LEFT

                            AxViewPro1.Table = "Name" & "|" & "# of Comp Seats"

                            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
                            AxViewPro1.ObjectAlign = enumObjectAlign.VP_CENTER
                            AxViewPro1.FontSize = 10
                            AxViewPro1.FontBold = False

                            ' Closes the insert connection before reading Fields back from the
                            ' same report file.
                            CloseGlbDB()

                            ArchDSShows = getRPTDataset("\Reports\Report.mdb", "SELECT * FROM [Fields] ORDER BY [Field1]")
                            If DBErrorString <> "" Then
                                MsgBox("There was an error retrieving the REPORTs: " & DBErrorString, MsgBoxStyle.Information, "Sorry")
                                Me.Cursor = Cursors.Default
                                Try
                                    CloseRPTDB()
                                Catch ex As Exception
                                End Try
                                CloseGlbDB()
                                Exit Sub
                            End If
                            If IsNothing(ArchDSShows) = False Then
                                If ArchDSShows.Tables(0).Rows.Count <> 0 Then

                                    ' Prints this performance's customers in name order, with the
                                    ' same overflow rule and header redraw as the combined report.
                                    For sw = 0 To ArchDSShows.Tables(0).Rows.Count - 1

                                        AxViewPro1.Table = ArchDSShows.Tables(0).Rows(sw)("Field1") & "|" & ArchDSShows.Tables(0).Rows(sw)("Field2")

                                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250

                                        If AxViewPro1.CurrentY > 13680 Then
                                            AxViewPro1.NewPage()

                                            AxViewPro1.CurrentX = 0

                                            TopOfPage("Comp Seat Summary")

                                            AxViewPro1.CalcTextWidth = perfArr(0) & " ... " & tperf
                                            AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2) - AxViewPro1.MarginLeft
                                            AxViewPro1.FontSize = 10
                                            AxViewPro1.FontBold = True
                                            AxViewPro1.FontItalic = False

                                            AxViewPro1.Text = perfArr(0) & " ... " & tperf
                                            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
                                            AxViewPro1.CurrentX = 2000
                                            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

                                            AxViewPro1.FontSize = 12
                                            AxViewPro1.FontBold = True
                                            AxViewPro1.FontItalic = False

                                            AxViewPro1.TableFormat = 2880 & "|" & 2880
                                            AxViewPro1.ObjectAlign = enumObjectAlign.VP_LEFT

                                            AxViewPro1.Table = "Name" & "|" & "# of Comp Seats"

                                            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
                                            AxViewPro1.ObjectAlign = enumObjectAlign.VP_CENTER
                                            AxViewPro1.FontSize = 10
                                            AxViewPro1.FontBold = False

                                            PScroll.Maximum = PScroll.Maximum + 1

                                        End If

                                    Next
                                    ArchDSShows.Clear()
                                    ArchDSShows.Dispose()
                                    ArchDSShows = Nothing

                                End If
                            End If

                            ' The gap before this performance's Total row, with the same move to a
                            ' fresh page if it passes the limit.
                            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

                            If AxViewPro1.CurrentY > 13680 Then
                                AxViewPro1.NewPage()

                                TopOfPage("Comp Seat Summary")

                                AxViewPro1.CalcTextWidth = perfArr(0) & " ... " & tperf
                                AxViewPro1.CurrentX = (AxViewPro1.PageWidth / 2) - (AxViewPro1.ObjectWidth / 2) - AxViewPro1.MarginLeft
                                AxViewPro1.FontSize = 10
                                AxViewPro1.FontBold = True
                                AxViewPro1.FontItalic = False

                                AxViewPro1.Text = perfArr(0) & " ... " & tperf
                                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
                                AxViewPro1.CurrentX = 2000
                                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

                                AxViewPro1.FontSize = 12
                                AxViewPro1.FontBold = True
                                AxViewPro1.FontItalic = False

                                AxViewPro1.TableFormat = 2880 & "|" & 2880
                                AxViewPro1.ObjectAlign = enumObjectAlign.VP_LEFT

                                AxViewPro1.Table = "Name" & "|" & "# of Comp Seats"

                                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
                                AxViewPro1.ObjectAlign = enumObjectAlign.VP_CENTER

                                PScroll.Maximum = PScroll.Maximum + 1
                            End If

                            AxViewPro1.FontSize = 12
                            AxViewPro1.FontBold = True
                            AxViewPro1.ObjectAlign = enumObjectAlign.VP_CENTER

                            ' Prints this performance's total, then clears lsum. A following
                            ' performance with no comp seats never reaches the code that sets lsum
                            ' to 1, so it prints 0.
                            AxViewPro1.Table = "Total" & "|" & lsum
                            lsum = 0

                            ' Each performance ends with a page break, and the page count grows
                            ' with it.
                            AxViewPro1.NewPage()
                            PScroll.Maximum = PScroll.Maximum + 1

                        Next

                        ' Removes the page counted after the last performance's break, since no
                        ' further performance is drawn on that page.
                        PScroll.Maximum = PScroll.Maximum - 1

                    End If

                End If


        End Select

        ' Completes the document, then closes both connections. Each close is wrapped in Try
        ' because either may already be closed, depending on the branch taken.
        Me.Cursor = Cursors.Default
        AxViewPro1.EndDoc()
        PageNumbering()
        Try
            CloseGlbDB()
        Catch ex As Exception
        End Try
        Try
            CloseRPTDB()
        Catch ex As Exception
        End Try
        ' Shows the first page in preview. The label uses the page count built up in
        ' PScroll.Maximum.
        AxViewPro1.ShowPage(1)
        AxViewPro1.Action = VIEWPR32Lib.enumAction.VP_ACTION_PREVIEW
        PageLbl.Visible = True
        PageLbl.Text = "Page 1" & " of " & PScroll.Maximum
        PScroll.Visible = True

    End Sub
End Class
