' Builds a print preview of reserved seats for one show on the AxViewPro1 control. The first entry
' of ShowNamesList names a table whose rows are performances. For each performance, its seat table
' is filtered to reservations, and each seat's owner is turned into a customer name or "FAST
' SALE". The rows are staged in the [Fields] table of a scratch Report.mdb. When whichKind isn't
' "ALL", each performance is printed right away, sorted by name, and the scratch file is then
' recreated; in "ALL" mode rows from every performance pile up and one summary is printed at the
' end. The theDBClass connection to Report.mdb is closed before getRPTDataset reads the staged
' rows back, and reopened before further inserts.
Imports System.IO
Imports System.Data.OleDb

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads whichKind, driveMap, ShowNamesList and theDBClass from the form. Each error path shows
    ''' a message, restores the cursor and leaves early.
    ''' </summary>
    Public Sub doReservations()

        ' PScroll counts pages: it starts at 1 and gains one at each later NewPage, so its Maximum
        ' ends as the page total.
        PScroll.Minimum = 1
        PScroll.Maximum = 1

        Dim RowCount As Integer
        Dim rowctr As Integer
        Dim FieldCmd As OleDbCommand
        Dim InsCmd As String
        Dim theshownames() As String
        Dim theptrs As DataSet
        Dim showNames As DataSet
        Dim showCustomers As DataSet
        Dim superString As String
        Dim showName As String
        Dim FSCust As String
        Dim foundnew As Boolean

        Me.Cursor = Cursors.WaitCursor

        AxViewPro1.StartDoc()
        AxViewPro1.Orientation = 0 'Portrait
        TopOfPage("Reservations Report")
        '*****************************************************
        '     Get ShowNames and SC_ShowNames Data
        '*****************************************************
        Try
            ' Report.mdb is replaced by a fresh copy of the template, so each run starts with an
            ' empty [Fields] table. A failed delete is ignored, and a failed copy stops the report.
            File.Delete(Application.StartupPath & "\Reports\Report.mdb")
        Catch ex As Exception
        End Try

        Try
            File.Copy(driveMap & "\MT_DBases\MT_Report.mdb", Application.StartupPath & "\Reports\Report.mdb", True)
        Catch ex As Exception
            MsgBox("There was an error preparing the REPORT database: " & ex.Message, MsgBoxStyle.Information, "Sorry")
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try

        FieldCmd = New OleDbCommand
        ' ArchDBConnect opens Report.mdb as glbDBConn. FieldCmd is bound to it and reused for
        ' every insert; only its text and parameters change.
        theDBClass.ArchDBConnect(Application.StartupPath & "\Reports\Report.mdb")
        FieldCmd.Connection = theDBClass.glbDBConn
        InsCmd = "INSERT INTO [Fields] ("

        '******************************************************
        '****Produce Report***********************************
        '******************************************************
        theshownames = ShowNamesList.Text.Split("|")
        ' Only the first entry of the pipe-separated list is used. It is trimmed because it
        ' becomes a bracketed table name, e.g. "ShowA | x" gives [ShowA].
        theshownames(0) = theshownames(0).Trim

        showNames = New DataSet
        ' Each row of the show's table is one performance, carrying a PerfID and a Performances
        ' caption.
        showNames = theDBClass.getDatasetSubset(1, "SELECT * FROM [" & theshownames(0) & "]", "")

        ' Query failures come back through DBErrorString, not as exceptions, so it is checked
        ' after each getDatasetSubset call.
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the THE_SHOWs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Me.Cursor = Cursors.Default
            theDBClass.CloseGlbDB()
            Exit Sub
        End If

        theptrs = New DataSet
        showCustomers = New DataSet

        FSCust = ""
        showName = ""
        foundnew = False

        If Not showNames Is Nothing AndAlso showNames.Tables(0).Rows.Count <> 0 Then
            ' The performance rows are copied into theptrs because showNames is reassigned by the
            ' seat and customer queries inside this loop.
            theptrs = showNames.Copy
            For rowctr = 0 To theptrs.Tables(0).Rows.Count - 1
                ' superString is the performance caption. It heads each per-performance page, and
                ' in ALL mode it prefixes every staged row.
                superString = theptrs.Tables(0).Rows(rowctr).Item("Performances").ToString

                showNames = New DataSet
                ' The seat table is named SC_<show>_<PerfID>, e.g. show ShowA with PerfID 3 gives
                ' [SC_ShowA_3]. Only seats whose PriceNumQuoted is 'R' are taken as reservations.
                showNames = theDBClass.getDatasetSubset(1, "SELECT * FROM [" & "SC_" & theshownames(0) & "_" & theptrs.Tables(0).Rows(rowctr).Item("PerfID") & "] " & "WHERE [PriceNumQuoted]='R'", "")

                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the sC_SHOWNAME_x: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Me.Cursor = Cursors.Default
                    theDBClass.CloseGlbDB()
                    Exit Sub
                End If

                If Not showNames Is Nothing AndAlso showNames.Tables(0).Rows.Count <> 0 Then
                    ' Copied for the same reason as theptrs: the customer lookup below replaces
                    ' showNames on each seat.
                    showCustomers = showNames.Copy
                    For RowCount = 0 To showCustomers.Tables(0).Rows.Count - 1

                        ' Owner values 0 and -1 have no customer lookup and print as FAST SALE;
                        ' any other value is used as a CustomerID in theCustomers.
                        If showCustomers.Tables(0).Rows(RowCount).Item("Owner") <> 0 AndAlso showCustomers.Tables(0).Rows(RowCount).Item("Owner") <> -1 Then
                            showNames = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & showCustomers.Tables(0).Rows(RowCount).Item("Owner"), "")

                            If theDBClass.DBErrorString <> "" Then
                                MsgBox("There was an error retrieving the THE_CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                                Me.Cursor = Cursors.Default
                                theDBClass.CloseGlbDB()
                                Exit Sub
                            End If

                            If Not showNames Is Nothing AndAlso showNames.Tables(0).Rows.Count <> 0 Then
                                ' The name is stored as "Last, First" to match the first column
                                ' heading, and the lookup dataset is released at once.
                                showName = showNames.Tables(0).Rows(0).Item("LastName") & ", " & showNames.Tables(0).Rows(0).Item("FirstName")
                                showNames.Clear()
                                showNames.Dispose()
                                showNames = Nothing
                            End If
                        Else
                            showName = "FAST SALE"
                        End If

                        ' Field3 holds pipe-separated cells that the preview table splits into
                        ' columns. In ALL mode "caption|date|seat" fills Performance, Sale Date
                        ' and Seat of the four-column summary; otherwise "date|seat" fills the
                        ' last two of three columns.
                        If whichKind = "ALL" Then
                            FSCust = superString & "|" & showCustomers.Tables(0).Rows(RowCount).Item("DateSold") & "|" & showCustomers.Tables(0).Rows(RowCount).Item("KnownAs")
                        Else
                            FSCust = showCustomers.Tables(0).Rows(RowCount).Item("DateSold") & "|" & showCustomers.Tables(0).Rows(RowCount).Item("KnownAs")
                        End If

                        InsCmd = "INSERT INTO [Fields] ("
                        ' OleDb binds ? placeholders by position, so the parameters must be added
                        ' as Field1 then Field3; their names play no part in matching.
                        InsCmd = InsCmd & "[Field1], " & " [Field3]) VALUES (?, ?)"

                        FieldCmd.CommandText = InsCmd
                        FieldCmd.Parameters.Clear()
                        FieldCmd.Parameters.AddWithValue("@Field1", showName)
                        FieldCmd.Parameters.AddWithValue("@Field3", FSCust)

                        ' A failed insert is ignored, so that seat simply does not appear in the
                        ' report.
                        Try
                            FieldCmd.ExecuteNonQuery()
                        Catch ex As Exception
                        End Try
                    Next
                End If

                ' In per-performance mode each performance is printed here, even one with no
                ' reservations, which gets its headings and an empty table.
                If whichKind <> "ALL" Then
                    ' foundnew is false only for the first performance, which uses the page
                    ' TopOfPage already began; each later performance starts a new page, and
                    ' PScroll.Maximum grows with it.
                    If foundnew Then
                        AxViewPro1.NewPage()
                        TopOfPage("Reservations Report")
                        PScroll.Maximum = PScroll.Maximum + 1
                        PScroll.Visible = True
                    End If
                    foundnew = True

                    AxViewPro1.FontSize = 14
                    AxViewPro1.FontBold = True
                    AxViewPro1.FontItalic = False
                    AxViewPro1.CalcTextWidth = theshownames(0)
                    ' Centres the title: after CalcTextWidth is set, ObjectWidth is read as the
                    ' text width, half of it is taken from the page midpoint, and MarginLeft is
                    ' subtracted.
                    AxViewPro1.CurrentX = AxViewPro1.PageWidth / 2 - AxViewPro1.ObjectWidth / 2 - AxViewPro1.MarginLeft
                    AxViewPro1.Text = theshownames(0)
                    AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
                    AxViewPro1.FontSize = 12
                    AxViewPro1.CalcTextWidth = superString
                    AxViewPro1.CurrentX = AxViewPro1.PageWidth / 2 - AxViewPro1.ObjectWidth / 2 - AxViewPro1.MarginLeft
                    AxViewPro1.Text = superString
                    AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

                    AxViewPro1.FontSize = 10
                    AxViewPro1.FontBold = True
                    AxViewPro1.FontItalic = False
                    AxViewPro1.CurrentX = 1000
                    AxViewPro1.ObjectAlign = 0
                    ' Three columns for name, sale date and seat. Header and data rows share this
                    ' format, so each '|'-separated cell falls into one of these widths.
                    AxViewPro1.TableFormat = "3300|3300|2800"
                    AxViewPro1.Table = "Last, First Name|Sale Date|Seat"
                    AxViewPro1.FontBold = False
                    AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

                    showNames = New DataSet
                    ' glbDBConn is closed before getRPTDataset reopens Report.mdb to read back the
                    ' rows inserted through it.
                    theDBClass.CloseGlbDB()
                    ' Ordering by Field1 sorts the page by customer name, with FAST SALE rows
                    ' placed among the names alphabetically.
                    showNames = theDBClass.getRPTDataset("\Reports\Report.mdb", "SELECT * FROM [Fields] ORDER BY [Field1]")

                    If theDBClass.DBErrorString <> "" Then
                        MsgBox("There was an error retrieving the REPORTs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                        Me.Cursor = Cursors.Default
                        theDBClass.CloseGlbDB()
                        Try
                            theDBClass.CloseRPTDB()
                        Catch ex As Exception
                        End Try
                        Exit Sub
                    End If

                    If Not showNames Is Nothing AndAlso showNames.Tables(0).Rows.Count <> 0 Then
                        For RowCount = 0 To showNames.Tables(0).Rows.Count - 1
                            AxViewPro1.FontSize = 10
                            AxViewPro1.FontBold = False
                            AxViewPro1.FontItalic = False
                            AxViewPro1.CurrentX = 1000
                            ' Field1 plus the two cells inside Field3 make the three cells of one
                            ' row.
                            AxViewPro1.Table = showNames.Tables(0).Rows(RowCount).Item("Field1") & "|" & showNames.Tables(0).Rows(RowCount).Item("Field3")
                            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250
                            ' Each row moves down 250. Once CurrentY passes 13680 a new page is
                            ' begun, and the title, caption and column headers are redrawn so
                            ' continuation pages carry the same headings.
                            If AxViewPro1.CurrentY > 13680 Then
                                AxViewPro1.NewPage()
                                TopOfPage("Reservations Report")
                                AxViewPro1.FontSize = 14
                                AxViewPro1.FontBold = True
                                AxViewPro1.FontItalic = False
                                AxViewPro1.CalcTextWidth = theshownames(0)
                                AxViewPro1.CurrentX = AxViewPro1.PageWidth / 2 - AxViewPro1.ObjectWidth / 2 - AxViewPro1.MarginLeft
                                AxViewPro1.Text = theshownames(0)
                                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
                                AxViewPro1.FontSize = 12
                                AxViewPro1.CalcTextWidth = superString
                                AxViewPro1.CurrentX = AxViewPro1.PageWidth / 2 - AxViewPro1.ObjectWidth / 2 - AxViewPro1.MarginLeft
                                AxViewPro1.Text = superString
                                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

                                AxViewPro1.FontSize = 10
                                AxViewPro1.FontBold = True
                                AxViewPro1.FontItalic = False
                                AxViewPro1.CurrentX = 1000
                                AxViewPro1.ObjectAlign = 0
                                AxViewPro1.TableFormat = "3300|3300|2800"
                                AxViewPro1.Table = "Last, First Name|Sale Date|Seat"
                                AxViewPro1.FontBold = False
                                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
                                ' Each page break adds one to PScroll.Maximum and shows the page
                                ' controls.
                                PScroll.Maximum = PScroll.Maximum + 1
                                PScroll.Visible = True
                                PageLbl.Visible = True
                            End If
                        Next
                    End If
                    ' Report.mdb is emptied again by recopying the template. The connections are
                    ' closed first, and FieldCmd is rebound to the new connection, because the old
                    ' one is closed. A failed copy stops the report.
                    theDBClass.CloseGlbDB()
                    theDBClass.CloseRPTDB()
                    Try
                        File.Delete(Application.StartupPath & "\Reports\Report.mdb")
                    Catch ex As Exception
                    End Try

                    Try
                        File.Copy(driveMap & "\MT_DBases\MT_Report.mdb", Application.StartupPath & "\Reports\Report.mdb", True)
                    Catch ex As Exception
                        MsgBox("There was an error preparing the REPORT database: " & ex.Message, MsgBoxStyle.Information, "Sorry")
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End Try

                    theDBClass.ArchDBConnect(Application.StartupPath & "\Reports\Report.mdb")
                    FieldCmd.Connection = theDBClass.glbDBConn
                End If
            Next
        End If

        ' In ALL mode, Report.mdb now holds the staged rows from all performances for the summary
        ' below.
        theDBClass.CloseGlbDB()

        '*******************************************
        '****Print Report Summary by Customer*******
        '*******************************************
        If whichKind = "ALL" Then
            ' The ALL summary is printed under the first page's TopOfPage heading, with "All
            ' Performances" in place of a single caption.
            AxViewPro1.FontSize = 14
            AxViewPro1.FontBold = True
            AxViewPro1.FontItalic = False
            AxViewPro1.CalcTextWidth = theshownames(0)
            AxViewPro1.CurrentX = AxViewPro1.PageWidth / 2 - AxViewPro1.ObjectWidth / 2 - AxViewPro1.MarginLeft
            AxViewPro1.Text = theshownames(0)
            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
            AxViewPro1.FontSize = 12
            AxViewPro1.CalcTextWidth = "All Performances"
            AxViewPro1.CurrentX = AxViewPro1.PageWidth / 2 - AxViewPro1.ObjectWidth / 2 - AxViewPro1.MarginLeft
            AxViewPro1.Text = "All Performances"
            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

            AxViewPro1.FontSize = 10
            AxViewPro1.FontBold = True
            AxViewPro1.FontItalic = False
            AxViewPro1.CurrentX = 1000
            AxViewPro1.ObjectAlign = 0
            ' Four equal columns, because here each Field3 carries the performance caption ahead
            ' of date and seat.
            AxViewPro1.TableFormat = "2800|2800|2800|2800"
            AxViewPro1.Table = "Last, First Name|Performance|Sale Date|Seat"
            AxViewPro1.FontBold = False
            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

            showNames = New DataSet
            ' Sorting by Field3 groups rows by caption first, since it leads the text, then by
            ' date and seat, with Field1 breaking ties; e.g. "Mon|d1|A1" sorts before "Tue|d0|A1".
            showNames = theDBClass.getRPTDataset("\Reports\Report.mdb", "SELECT * FROM [Fields] ORDER BY [Field3], [Field1]")

            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the REPORTs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Me.Cursor = Cursors.Default
                Try
                    theDBClass.CloseRPTDB()
                Catch ex As Exception
                End Try
                theDBClass.CloseGlbDB()
                Exit Sub
            End If

            If Not showNames Is Nothing AndAlso showNames.Tables(0).Rows.Count <> 0 Then
                For RowCount = 0 To showNames.Tables(0).Rows.Count - 1
                    AxViewPro1.FontSize = 10
                    AxViewPro1.FontBold = False
                    AxViewPro1.FontItalic = False
                    AxViewPro1.CurrentX = 1000
                    ' Same per-row step as the per-performance loop, but Field3 here splits into
                    ' three cells, filling four columns.
                    AxViewPro1.Table = showNames.Tables(0).Rows(RowCount).Item("Field1") & "|" & showNames.Tables(0).Rows(RowCount).Item("Field3")
                    AxViewPro1.CurrentY = AxViewPro1.CurrentY + 250
                    ' Continuation pages repeat the "All Performances" headings and the
                    ' four-column header.
                    If AxViewPro1.CurrentY > 13680 Then
                        AxViewPro1.NewPage()
                        TopOfPage("Reservations Report")
                        AxViewPro1.FontSize = 14
                        AxViewPro1.FontBold = True
                        AxViewPro1.FontItalic = False
                        AxViewPro1.CalcTextWidth = theshownames(0)
                        AxViewPro1.CurrentX = AxViewPro1.PageWidth / 2 - AxViewPro1.ObjectWidth / 2 - AxViewPro1.MarginLeft
                        AxViewPro1.Text = theshownames(0)
                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 450
                        AxViewPro1.FontSize = 12
                        AxViewPro1.CalcTextWidth = "All Performances"
                        AxViewPro1.CurrentX = AxViewPro1.PageWidth / 2 - AxViewPro1.ObjectWidth / 2 - AxViewPro1.MarginLeft
                        AxViewPro1.Text = "All Performances"
                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350

                        AxViewPro1.FontSize = 10
                        AxViewPro1.FontBold = True
                        AxViewPro1.FontItalic = False
                        AxViewPro1.CurrentX = 1000
                        AxViewPro1.ObjectAlign = 0
                        AxViewPro1.TableFormat = "2800|2800|2800|2800"
                        AxViewPro1.Table = "Last, First Name|Performance|Sale Date|Seat"
                        AxViewPro1.FontBold = False
                        AxViewPro1.CurrentY = AxViewPro1.CurrentY + 350
                        PScroll.Maximum = PScroll.Maximum + 1
                        PScroll.Visible = True
                        PageLbl.Visible = True
                    End If
                Next
            End If
        End If

        ' Both connections are closed on the normal path; as on the error paths, any exception
        ' from CloseRPTDB is ignored.
        theDBClass.CloseGlbDB()
        Try
            theDBClass.CloseRPTDB()
        Catch ex As Exception
        End Try

        ' EndDoc finishes the document before PageNumbering runs and the first page is shown.
        AxViewPro1.EndDoc()
        PageNumbering()
        AxViewPro1.ShowPage(1)
        AxViewPro1.Action = 0
        ' The page count shown is PScroll.Maximum: 1 plus one for each further page.
        PageLbl.Text = "Page 1 of " & PScroll.Maximum
    End Sub
End Class
