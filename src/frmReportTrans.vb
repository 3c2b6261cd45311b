''' <summary>
''' Builds a print preview of one customer's transaction history, pages through it and prints it.
''' The caller sets theSeat, theShowName and thePerfDT before showing the form, and glbCustomerID
''' picks the customer. Load sets the language and captions, then runs doTransReport. doTransReport
''' queries the Transactions table and draws one table row per transaction. TopOfPage writes the
''' title and headings again on each new page, and each new page adds one step to PScroll's range.
''' PScroll then picks which preview page is shown, and PrintButn prints pages 1 through
''' PScroll.Maximum.
''' </summary>
Public Class frmReportTrans
    ''' <summary>
    ''' Set by frmCustHistory before ShowDialog. Each one that is not "" narrows the report to
    ''' that seat, show or performance.
    ''' </summary>
    Public theSeat As String
    Public theShowName As String
    Public thePerfDT As String

    Private Sub frmReportTrans_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The UI culture has to be set before the resource lookups below, because My.Resources
        ' picks each string by the current thread's UI culture.
        Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(useLanguage)
        Me.Text = My.Resources.myControls.Print_Transaction_History
        PrintButn.Text = My.Resources.myControls.PRINT
        ExitButn.Text = My.Resources.myControls.EXIT1
        doTransReport()
    End Sub

    Private Sub ExitButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButn.Click
        Me.Dispose()
    End Sub

    Private Sub PrintButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButn.Click
        ViewPro1.PrintDialog = VIEWPR32Lib.enumPrintDialog.PrintDialogShow
        ' PScroll.Maximum equals the page count, because doTransReport starts it at 1 and adds one
        ' for each NewPage.
        ViewPro1.PrintPages(1, PScroll.Maximum)
    End Sub

    Private Sub PScroll_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PScroll.ValueChanged
        ViewPro1.ShowPage(PScroll.Value)
        ViewPro1.Action = VIEWPR32Lib.enumAction.PreviewAction_GoToPage
    End Sub

    ''' <summary>
    ''' Writes the centred title, the narrowing line and the column headings, as frmCustReport's
    ''' TopOfPage does, and leaves the font plain for the rows.
    ''' </summary>
    Sub TopOfPage(ByVal Title As String)
        ViewPro1.CurrentX = 0
        ViewPro1.CurrentY = 0
        ViewPro1.FontName = VIEWPR32Lib.enumFontName.Arial
        ViewPro1.FontSize = 20
        ViewPro1.FontBold = True
        ViewPro1.FontItalic = False
        ViewPro1.CalcTextWidth = Title
        ' The title is centred by taking half its measured width, and then MarginLeft, off the
        ' page's midpoint. For example, a page width of 15840, a title width of 4000 and a margin
        ' of 1440 give 7920 - 2000 - 1440 = 4480.
        ViewPro1.CurrentX = ViewPro1.PageWidth / 2 - ViewPro1.ObjectWidth / 2 - ViewPro1.MarginLeft
        ViewPro1.Text = Title
        ViewPro1.CurrentY = ViewPro1.CurrentY + 450
        ViewPro1.FontSize = 12
        ViewPro1.CurrentX = 0
        ViewPro1.Text = "Customer #" & glbCustomerID & "   " & theShowName & "   " & thePerfDT & "   " & theSeat
        ViewPro1.CurrentY = ViewPro1.CurrentY + 550
        ViewPro1.FontSize = 10
        ViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CalcWidth
        ' There are eight column widths, one for each heading below. Every row string that
        ' doTransReport later gives to Table supplies the same eight pipe-separated fields in this
        ' order.
        ViewPro1.TableFormat = "1800|1400|1200|1000|1000|2200|2200|2100"
        ViewPro1.Table = "Timestamp|Type|Login|Amount|Seats|Show|Performance|Memo"
        ViewPro1.FontBold = False
        ViewPro1.CurrentY = ViewPro1.CurrentY + 350
    End Sub

    ''' <summary>
    ''' The customer's [Transactions] rows in time order, one table row each.
    ''' </summary>
    Sub doTransReport()
        Dim TransDataSet As New DataSet
        Dim aRow As DataRow
        Dim selectCommand As New System.Data.OleDb.OleDbCommand
        selectCommand.Connection = theDBClass.TransDBConn
        ' OleDb matches ? placeholders by position, not by the @ names. The parameters must
        ' therefore be added in the same order as their clauses are appended below.
        selectCommand.CommandText = "SELECT * FROM [Transactions] WHERE [CustomerID]=?"
        selectCommand.Parameters.AddWithValue("@CustomerID", glbCustomerID)
        If theSeat <> "" Then
            selectCommand.CommandText &= " and [Seats]=?"
            selectCommand.Parameters.AddWithValue("@Seats", theSeat)
        End If
        If theShowName <> "" Then
            selectCommand.CommandText &= " and [Show]=?"
            selectCommand.Parameters.AddWithValue("@Show", theShowName)
        End If
        If thePerfDT <> "" Then
            selectCommand.CommandText &= " and [Performance]=?"
            selectCommand.Parameters.AddWithValue("@Performance", thePerfDT)
        End If
        selectCommand.CommandText &= " ORDER BY [Timestamp]"
        Try
            Using adapter As New System.Data.OleDb.OleDbDataAdapter(selectCommand)
                adapter.Fill(TransDataSet)
            End Using
        Catch ex As Exception
            MsgBox("There was an error retrieving the TRANSACTIONs: " & ex.Message, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End Try

        PScroll.Minimum = 1
        PScroll.Maximum = 1
        ViewPro1.StartDoc()
        ViewPro1.Orientation = VIEWPR32Lib.enumOrientation.Landscape
        TopOfPage(Me.Text)
        For Each aRow In TransDataSet.Tables(0).Rows
            ViewPro1.Table = aRow("Timestamp") & "|" & aRow("TransType") & "|" & aRow("LoginName") & "|" & aRow("Amount") & "|" _
             & aRow("Seats") & "|" & aRow("Show") & "|" & aRow("Performance") & "|" & aRow("MEMO")
            ViewPro1.CurrentY = ViewPro1.CurrentY + 250
            ' Each row moves the pen down 250. Once CurrentY passes 10800, the next row goes to a
            ' new page with the headings drawn again.
            If ViewPro1.CurrentY > 10800 Then
                ViewPro1.NewPage()
                TopOfPage(Me.Text)
                PScroll.Maximum = PScroll.Maximum + 1
                ' The scroll bar appears only once a second page exists.
                PScroll.Visible = True
            End If
        Next
        ViewPro1.EndDoc()
        ViewPro1.ShowPage(1)
        ViewPro1.Action = VIEWPR32Lib.enumAction.PreviewAction_GoToPage
    End Sub
End Class
