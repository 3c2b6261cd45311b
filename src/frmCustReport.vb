' Builds printable customer reports in a preview control and shows them on this form, one report
' type per entry in RptTypeList. Load localizes the captions, fills the report list and reveals
' one group checkbox per named group in the GroupText table. GOButn_Click sends the selected index
' to one of four report builders. Each builder opens a document with StartDoc, draws a title
' through TopOfPage, a column header and one table row per customer, and closes it with EndDoc.
' The builders that page their output add one to PScroll.Maximum per new page, so PScroll's range
' matches the page count used by PScroll_ValueChanged and PrintButn_Click.
Imports System.Globalization
Public Class frmCustReport
    ''' <summary>
    ''' Shared reference to the open instance; Load stores Me here and ExitButn_Click clears it
    ''' after disposing, so it never keeps pointing at a closed form through that path.
    ''' </summary>
    Public Shared form As frmCustReport
    ''' <summary>
    ''' Sort selectors passed to doCustomers; any value other than byALPHA sorts by postal code, so
    ''' byZIPCODE is simply the other branch.
    ''' </summary>
    Const byALPHA As Integer = 1
    Const byZIPCODE As Integer = 2

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Runs once when the form opens: it localizes the captions, lists the five report types and
    ''' turns each named customer group into a visible, unchecked checkbox.
    ''' </summary>
    Private Sub frmCustReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The culture must be set before the My.Resources lookups below, or every caption and list
        ' item would be read in the thread's previous UI culture.
        Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(LorleLin.useLanguage)
        GOButn.Text = My.Resources.myControls.Run_Report
        ExitButn.Text = My.Resources.myControls.EXIT1
        PrintButn.Text = My.Resources.myControls.PRINT
        GroupBox1.Text = My.Resources.myLabels.Report_Parameters
        Label3.Text = My.Resources.myLabels.Report_Type
        ' Publishes this instance through the shared field before any early return below.
        form = Me
        ' The order of these five items is the contract with GOButn_Click: index 0 is the group
        ' report, 1 the not-in-group report, 2 the card lookup, 3 alphabetical and 4 by postal
        ' code.
        RptTypeList.Items.Add(My.Resources.myMessages.CustRpt1)
        RptTypeList.Items.Add(My.Resources.myMessages.CustRpt2)
        RptTypeList.Items.Add(My.Resources.myMessages.CustRpt3)
        RptTypeList.Items.Add(My.Resources.myMessages.CustRpt4)
        RptTypeList.Items.Add(My.Resources.myMessages.Custrpt5)
        ' Preselecting the first entry keeps SelectedIndex at 0 to 4, so GOButn_Click always finds
        ' a case.
        RptTypeList.SelectedIndex = 0
        Dim CustomerDataSet As New DataSet
        ' Only the first row of GroupText is read; its six GroupNText columns hold the labels for
        ' the six group checkboxes.
        CustomerDataSet = theDBClass.getDatasetSubset(0, "Select * FROM [GroupText]", "")
        ' theDBClass reports failure through a non-empty DBErrorString rather than an exception,
        ' so the form is disposed and Load stops before touching the result.
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the THE_GROUPTEXT: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Me.Dispose()
            Return
        Else
            If Not CustomerDataSet Is Nothing Then
                ' An empty GroupText table leaves every group checkbox as the designer set it.
                If Not CustomerDataSet.Tables(0).Rows.Count = 0 Then
                    ' Each GroupNText column feeds checkbox GrpChk(N-1), so Group1Text labels
                    ' GrpChk0; a blank label leaves that checkbox untouched.
                    If CustomerDataSet.Tables(0).Rows(0).Item("Group1Text") <> "" Then
                        GrpChk0.Text = CustomerDataSet.Tables(0).Rows(0).Item("Group1Text")
                        GrpChk0.Visible = True
                        GrpChk0.Checked = False
                    End If
                    If CustomerDataSet.Tables(0).Rows(0).Item("Group2Text") <> "" Then
                        GrpChk1.Text = CustomerDataSet.Tables(0).Rows(0).Item("Group2Text")
                        GrpChk1.Visible = True
                        GrpChk1.Checked = False
                    End If
                    If CustomerDataSet.Tables(0).Rows(0).Item("Group3Text") <> "" Then
                        GrpChk2.Text = CustomerDataSet.Tables(0).Rows(0).Item("Group3Text")
                        GrpChk2.Visible = True
                        GrpChk2.Checked = False
                    End If
                    If CustomerDataSet.Tables(0).Rows(0).Item("Group4Text") <> "" Then
                        GrpChk3.Text = CustomerDataSet.Tables(0).Rows(0).Item("Group4Text")
                        GrpChk3.Visible = True
                        GrpChk3.Checked = False
                    End If
                    If CustomerDataSet.Tables(0).Rows(0).Item("Group5Text") <> "" Then
                        GrpChk4.Text = CustomerDataSet.Tables(0).Rows(0).Item("Group5Text")
                        GrpChk4.Visible = True
                        GrpChk4.Checked = False
                    End If
                    If CustomerDataSet.Tables(0).Rows(0).Item("Group6Text") <> "" Then
                        GrpChk5.Text = CustomerDataSet.Tables(0).Rows(0).Item("Group6Text")
                        GrpChk5.Visible = True
                        GrpChk5.Checked = False
                    End If
                    ' The label row is no longer needed once the checkbox texts are copied.
                    CustomerDataSet.Clear()
                    CustomerDataSet.Dispose()
                    CustomerDataSet = Nothing
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Closes the form and clears the shared reference so it no longer refers to the disposed
    ''' instance.
    ''' </summary>
    Private Sub ExitButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButn.Click
        Me.Dispose()
        frmCustReport.form = Nothing
    End Sub
    Private Sub PrintButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButn.Click
        ' Asks the control to show the print dialog before printing.
        ViewPro1.PrintDialog = VIEWPR32Lib.enumPrintDialog.PrintDialogShow
        ' Prints from page 1 to PScroll.Maximum, which the paged report builders raise by one for
        ' each NewPage call, so the range covers every generated page.
        ViewPro1.PrintPages(1, PScroll.Maximum)
    End Sub
    Private Sub PScroll_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PScroll.ValueChanged
        ' The scrollbar value is used directly as a page number; ShowPage selects it and the
        ' GoToPage action moves the preview there.
        ViewPro1.ShowPage(PScroll.Value)
        ViewPro1.Action = VIEWPR32Lib.enumAction.PreviewAction_GoToPage
    End Sub
    ''' <summary>
    ''' Draws the two centred title lines at the top of the current page and leaves CurrentY 900
    ''' units below the top, where callers start their own header rows.
    ''' </summary>
    Sub TopOfPage(ByVal Title As String)
        'Print Header at the top of the page
        Dim SomeString As String
        ViewPro1.CurrentX = 0
        ViewPro1.CurrentY = 0
        ViewPro1.FontName = VIEWPR32Lib.enumFontName.Arial
        ViewPro1.FontSize = 20
        ViewPro1.FontBold = True
        ViewPro1.FontItalic = False
        SomeString = "Ticket Selling Software"
        ' Assigning CalcTextWidth only measures the string; the measured width comes back in
        ' ObjectWidth for the centring below.
        ViewPro1.CalcTextWidth = SomeString
        ' Centres the text: half the page width minus half the text width, less the left margin
        ' since positions are taken from the margin. For example, page width 15840, text width
        ' 4000 and margin 1440 give 7920 - 2000 - 1440 = 4480.
        ViewPro1.CurrentX = ViewPro1.PageWidth / 2 - ViewPro1.ObjectWidth / 2 - ViewPro1.MarginLeft
        ViewPro1.Text = SomeString
        ' Fixed 450-unit step below the 20-point line so the title does not overlap it.
        ViewPro1.CurrentY = ViewPro1.CurrentY + 450
        ViewPro1.CalcTextWidth = Title
        ViewPro1.CurrentX = ViewPro1.PageWidth / 2 - ViewPro1.ObjectWidth / 2 - ViewPro1.MarginLeft
        ViewPro1.Text = Title
        ViewPro1.CurrentY = ViewPro1.CurrentY + 450
    End Sub

    ''' <summary>
    ''' Lets only digits and backspace reach the card-number box, keeping the text comparable with
    ''' the stored encrypted numbers.
    ''' </summary>
    Private Sub CreditCardText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CreditCardText.KeyPress
        ' Only allow numbers and the backspace to be entered
        If ((Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57) And Asc(e.KeyChar) <> 8) Then
            e.Handled = True
        End If
    End Sub

    Private Sub GOButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GOButn.Click
        ' Each case index matches the order of the items added to RptTypeList in Load.
        Select Case RptTypeList.SelectedIndex
            Case 0
                ' At least one group must be checked for the group report.
                Dim GroupFounded As Integer
                ' Becomes 1 if any of the seven boxes is checked; the subscriber box counts as a
                ' group here just as it adds a filter in doGroupReport.
                GroupFounded = 0
                If SubScrChk.Checked = True Then
                    GroupFounded = 1
                End If
                If GrpChk0.Checked = True Then
                    GroupFounded = 1
                End If
                If GrpChk1.Checked = True Then
                    GroupFounded = 1
                End If
                If GrpChk2.Checked = True Then
                    GroupFounded = 1
                End If
                If GrpChk3.Checked = True Then
                    GroupFounded = 1
                End If
                If GrpChk4.Checked = True Then
                    GroupFounded = 1
                End If
                If GrpChk5.Checked = True Then
                    GroupFounded = 1
                End If
                ' With nothing checked the group report would filter only on deleted customers, so
                ' the user is stopped before any document is started.
                If GroupFounded <> 1 Then
                    MsgBox("Please pick at least one group!", MsgBoxStyle.Information, "Sorry")
                    Exit Sub
                End If
                doGroupReport()
            Case 1
                ' The not-in-group report runs without this check; with nothing checked it lists
                ' every customer not marked deleted.
                doNotGroupReport()
            Case 2
                doCreditCardNumReport()
            Case 3
                doCustomers(byALPHA)
            Case 4
                doCustomers(byZIPCODE)
        End Select
    End Sub
    ''' <summary>
    ''' Lists every customer not marked deleted in six columns, sorted by last name when whichWay is
    ''' byALPHA and by postal code otherwise, starting a new page with a repeated title and header
    ''' whenever CurrentY passes 10800.
    ''' </summary>
    Sub doCustomers(ByVal whichWay As Integer)
        ' Zipcode order or alphabetically.
        Dim CustCounter As Integer
        Dim CustomerSet As DataSet
        Dim CustomerRowString As String
        Dim CustomerQuery As String

        ' PScroll doubles as the page counter: reset to a single page here and raised once per
        ' NewPage below.
        PScroll.Minimum = 1
        PScroll.Maximum = 1
        ' Everything drawn from here until EndDoc belongs to one new document, replacing the
        ' previous report in the preview.
        ViewPro1.StartDoc()
        ViewPro1.Orientation = VIEWPR32Lib.enumOrientation.Landscape
        ' The wait cursor is restored on both the error return and the normal end.
        Cursor = Cursors.WaitCursor

        If whichWay = byALPHA Then
            TopOfPage("Alphabetical Customer List")
            ' CustomerQuery holds only the ORDER BY clause, appended to the fixed SELECT below.
            CustomerQuery = " ORDER BY [LastName]"
        Else
            ' The title uses ZIPPOSTALStr, the same label as the postal column header.
            TopOfPage("Customer List by " & ZIPPOSTALStr & " code")
            CustomerQuery = " ORDER BY [Mzip]"
        End If

        ViewPro1.FontSize = 10
        ViewPro1.FontBold = True
        ViewPro1.FontItalic = False
        ViewPro1.CurrentX = 500
        ViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CalcWidth
        ' Six column widths, one for each pipe-separated field in the header and in every data
        ' row; a row with a different field count would not line up.
        ViewPro1.TableFormat = "2800|3000|3000|800|800|1500"
        ViewPro1.Table = "Last, First name|Address|City|" & STATEStr & "|" & ZIPPOSTALStr & "|" & "Tel"
        ViewPro1.FontBold = False
        ViewPro1.CurrentY = ViewPro1.CurrentY + 350
        ViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CalcWidth
        'Retrieve records from the database
        CustomerSet = New DataSet
        ' Only customers with [Deleted]=False are read, in the order chosen above.
        CustomerSet = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] Where [Deleted]=False " & CustomerQuery, "")
        ' Same error convention as Load: a non-empty DBErrorString means the DataSet must not be
        ' used.
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Me.Dispose()
            Cursor = Cursors.Default
            Return
        Else
            If Not CustomerSet Is Nothing Then
                If Not CustomerSet.Tables(0).Rows.Count = 0 Then
                    For CustCounter = 0 To (CustomerSet.Tables(0).Rows.Count - 1)
                        ' Names are trimmed and joined as "Last, First"; ToString turns a database
                        ' null into an empty string before Trim.
                        CustomerRowString = CustomerSet.Tables(0).Rows(CustCounter).Item("LastName").ToString.Trim & ", " & CustomerSet.Tables(0).Rows(CustCounter).Item("FirstName").ToString.Trim & "|"
                        CustomerRowString = CustomerRowString & CustomerSet.Tables(0).Rows(CustCounter).Item("MAddLine1") & "|"
                        CustomerRowString = CustomerRowString & CustomerSet.Tables(0).Rows(CustCounter).Item("MCity") & "|"
                        CustomerRowString = CustomerRowString & CustomerSet.Tables(0).Rows(CustCounter).Item("MState") & "|"
                        CustomerRowString = CustomerRowString & CustomerSet.Tables(0).Rows(CustCounter).Item("MZip") & "|"
                        CustomerRowString = CustomerRowString & CustomerSet.Tables(0).Rows(CustCounter).Item("Telephone")
                        ViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CalcWidth
                        ' Assigning Table draws one row using the current TableFormat.
                        ViewPro1.Table = CustomerRowString
                        ' Each row advances 250 units. From the explicit steps alone the first row
                        ' starts at 1250 (900 after the title plus 350 after the header), so after
                        ' row 39 CurrentY is 1250 + 39 * 250 = 11000 and the page breaks, while
                        ' after row 38 it is 10750 and printing continues.
                        ViewPro1.CurrentY = ViewPro1.CurrentY + 250
                        ' Need to check if on a new page.
                        If ViewPro1.CurrentY > 10800 Then
                            ' NewPage itself does not reposition the drawing point; TopOfPage
                            ' resets CurrentY to 0 for the new page.
                            ViewPro1.NewPage()
                            If whichWay = byALPHA Then
                                TopOfPage("Alphabetical Customer List")
                                CustomerQuery = " ORDER BY [LastName]"
                            Else
                                TopOfPage("Customer List by Zipcode")
                                CustomerQuery = " ORDER BY [Mzip]"
                            End If
                            ViewPro1.FontSize = 10
                            ViewPro1.FontBold = True
                            ViewPro1.FontItalic = False
                            ViewPro1.CurrentX = 1000
                            ViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CalcWidth
                            ViewPro1.TableFormat = "2800|3000|3000|800|800|1500"
                            ViewPro1.Table = "Last, First name|Address|City|" & STATEStr & "|" & ZIPPOSTALStr & "|" & "Tel"
                            ViewPro1.FontBold = False
                            ViewPro1.CurrentY = ViewPro1.CurrentY + 350
                            ViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CalcWidth
                            ' We need to add a page to the PScroll if on a new page.
                            PScroll.Maximum = PScroll.Maximum + 1
                            PScroll.Visible = True
                        End If
                    Next CustCounter
                    CustomerSet.Clear()
                    CustomerSet.Dispose()
                    CustomerSet = Nothing
                End If
            End If
        End If
        ' The document must be closed before the preview can show its pages; the view is then sent
        ' back to page 1.
        ViewPro1.EndDoc()
        ViewPro1.ShowPage(1)
        ViewPro1.Action = VIEWPR32Lib.enumAction.PreviewAction_GoToPage
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Finds customers whose stored card number matches the typed one and lists their name and
    ''' address on a single document; the entered digits are encrypted first because the comparison
    ''' is done on the stored encrypted text.
    ''' </summary>
    Sub doCreditCardNumReport()
        ' An empty box stops the report before a document is started and returns focus to the
        ' input.
        If CreditCardText.Text = "" Then
            MsgBox("Please enter a Credit Card Number...", MsgBoxStyle.Information, "Sorry")
            CreditCardText.Focus()
            Exit Sub
        End If

        Dim SomeString As String
        Dim CustomerDataSet As DataSet
        Dim RowDataString As String
        Dim CntrCust As Integer

        CntrCust = 0
        PScroll.Minimum = 1
        PScroll.Maximum = 1
        ViewPro1.StartDoc()
        ViewPro1.Orientation = VIEWPR32Lib.enumOrientation.Landscape
        ' Title text comes from resources, while the card line and column headers below are fixed
        ' English.
        TopOfPage(My.Resources.myMessages.CustRpt7)
        ' Insert 'fields' below the ReportTitle.
        ViewPro1.FontSize = 12
        ViewPro1.FontBold = True
        ViewPro1.FontItalic = False
        ViewPro1.CurrentX = 0
        ' Prints the number as typed, in 12-point bold above the column header.
        SomeString = "Card Number: " & CreditCardText.Text
        ViewPro1.Text = SomeString
        ViewPro1.CurrentY = ViewPro1.CurrentY + 550
        ViewPro1.FontSize = 10
        ViewPro1.FontBold = True
        ViewPro1.FontItalic = False
        ViewPro1.CurrentX = 1000
        ViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CalcWidth
        ' Five columns here, with no telephone field, to match the five-field rows built below.
        ViewPro1.TableFormat = "2800|3000|3000|800|1000"
        ViewPro1.Table = "Last, First name|Address|City|" & STATEStr & "|" & ZIPPOSTALStr
        ViewPro1.FontBold = False
        ViewPro1.CurrentY = ViewPro1.CurrentY + 350
        ViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CalcWidth
        'Retrieve records from the database
        Dim MyCypherClass As New cypher

        CustomerDataSet = New DataSet
        ' The card number is stored encrypted, so the entered number is encrypted to compare.
        CustomerDataSet = theDBClass.getDatasetSubset(0, "SELECT * FROM [thecustomers] WHERE [CreditCardNumber]='" & MyCypherClass.EncryptString(CreditCardText.Text, "YOUR_CARD_KEY", "YOUR_CARD_SALT") & "'", "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Me.Dispose()
            Cursor = Cursors.Default
            Return
        Else
            If Not CustomerDataSet Is Nothing Then
                If Not CustomerDataSet.Tables(0).Rows.Count = 0 Then
                    ' Each matching customer becomes one five-field row; deleted customers are not
                    ' excluded here.
                    For CntrCust = 0 To (CustomerDataSet.Tables(0).Rows.Count - 1)
                        RowDataString = CustomerDataSet.Tables(0).Rows(CntrCust).Item("LastName") & ", " & CustomerDataSet.Tables(0).Rows(CntrCust).Item("FirstName") & "|"
                        RowDataString = RowDataString & CustomerDataSet.Tables(0).Rows(CntrCust).Item("MAddLine1") & "|"
                        RowDataString = RowDataString & CustomerDataSet.Tables(0).Rows(CntrCust).Item("MCity") & "|"
                        RowDataString = RowDataString & CustomerDataSet.Tables(0).Rows(CntrCust).Item("MState") & "|"
                        RowDataString = RowDataString & CustomerDataSet.Tables(0).Rows(CntrCust).Item("MZip")
                        ViewPro1.Table = RowDataString
                        ViewPro1.CurrentY = ViewPro1.CurrentY + 250
                    Next CntrCust
                    CustomerDataSet.Clear()
                    CustomerDataSet.Dispose()
                    CustomerDataSet = Nothing
                End If
            End If
        End If
        ' End of report
        ViewPro1.EndDoc()
        ViewPro1.Action = VIEWPR32Lib.enumAction.PreviewAction_GoToPage
    End Sub
    ''' <summary>
    ''' Lists non-deleted customers who belong to every checked group, sorted by last name; the
    ''' checked group names are printed under the title and the whole header block is repeated on
    ''' each new page.
    ''' </summary>
    Sub doGroupReport()
        Dim CntrCust As Integer
        Dim x As Integer
        Dim SomeString As String
        Dim CustomerDataSet As DataSet
        Dim RowDataString As String
        Dim WhereStr As String
        Dim GroupString As String
        x = 0
        CntrCust = 0
        ' Base filter; each checked box appends one more AND condition, so adding boxes can only
        ' narrow the result.
        WhereStr = "WHERE [Deleted]=False "
        GroupString = ""
        PScroll.Minimum = 1
        PScroll.Maximum = 1
        ViewPro1.StartDoc()
        ViewPro1.Orientation = VIEWPR32Lib.enumOrientation.Landscape
        TopOfPage(My.Resources.myMessages.CustRpt9)

        ViewPro1.FontSize = 10
        ViewPro1.FontBold = True
        ViewPro1.FontItalic = False
        ViewPro1.CurrentX = 0
        ViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CalcWidth
        ' Seven equal columns, enough for the subscriber label plus the six group labels in the
        ' criteria row.
        ViewPro1.TableFormat = "2000|2000|2000|2000|2000|2000|2000"

        ' Build the filter and the list of checked groups.
        If SubScrChk.Checked = True Then
            ' Subscriber is tested in its own column, separate from the six group flags.
            WhereStr = WhereStr & " and [Subscriber]=True"
            GroupString = "Subscribers|"
            CntrCust = 1
        End If
        ' Checkbox GrpChkN filters on column Group(N+1)Chk, matching how Load labelled it from
        ' Group(N+1)Text. For example, Subscribers and GrpChk1 checked give WHERE [Deleted]=False
        ' and [Subscriber]=True and [Group2Chk]=True.
        If GrpChk0.Checked = True Then
            GroupString = GroupString & GrpChk0.Text & "|"
            WhereStr = WhereStr & " and [Group1Chk]=True"
        End If
        If GrpChk1.Checked = True Then
            GroupString = GroupString & GrpChk1.Text & "|"
            WhereStr = WhereStr & " and [Group2Chk]=True"
        End If
        If GrpChk2.Checked = True Then
            GroupString = GroupString & GrpChk2.Text & "|"
            WhereStr = WhereStr & " and [Group3Chk]=True"
        End If
        If GrpChk3.Checked = True Then
            GroupString = GroupString & GrpChk3.Text & "|"
            WhereStr = WhereStr & " and [Group4Chk]=True"
        End If
        If GrpChk4.Checked = True Then
            GroupString = GroupString & GrpChk4.Text & "|"
            WhereStr = WhereStr & " and [Group5Chk]=True"
        End If
        If GrpChk5.Checked = True Then
            GroupString = GroupString & GrpChk5.Text & "|"
            WhereStr = WhereStr & " and [Group6Chk]=True"
        End If
        ' Check if there at least one group is activated...
        If GroupString <> "" Then
            ' Show the groups that are searched for
            ViewPro1.Table = GroupString
            ' The criteria row is followed by two 250 steps, so with groups listed the column
            ' header starts at 1400 rather than 1150.
            ViewPro1.CurrentY = ViewPro1.CurrentY + 250
        End If

        ViewPro1.CurrentY = ViewPro1.CurrentY + 250

        ' Insert 'fields' below the ReportTitle.
        ViewPro1.FontSize = 10
        ViewPro1.FontBold = True
        ViewPro1.FontItalic = False
        ViewPro1.CurrentX = 1000
        ViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CalcWidth
        ' Data rows use the five-column layout; only the criteria row uses the seven-column one.
        ViewPro1.TableFormat = "2800|3000|3000|800|1000"
        ViewPro1.Table = "Last, First name|Address|City|" & STATEStr & "|" & ZIPPOSTALStr
        ViewPro1.FontBold = False
        ViewPro1.CurrentY = ViewPro1.CurrentY + 350
        ViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CalcWidth
        'Retrieve records from the database
        CustomerDataSet = New DataSet
        ' WhereStr already starts with WHERE, so the ORDER BY is appended directly.
        CustomerDataSet = theDBClass.getDatasetSubset(0, "SELECT * FROM [thecustomers] " & WhereStr & " order by [LastName]", "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Me.Dispose()
            Cursor = Cursors.Default
            Return
        Else
            If Not CustomerDataSet Is Nothing Then
                If Not CustomerDataSet.Tables(0).Rows.Count = 0 Then
                    For CntrCust = 0 To (CustomerDataSet.Tables(0).Rows.Count - 1)
                        RowDataString = CustomerDataSet.Tables(0).Rows(CntrCust).Item("LastName") & ", " & CustomerDataSet.Tables(0).Rows(CntrCust).Item("FirstName") & "|"
                        RowDataString = RowDataString & CustomerDataSet.Tables(0).Rows(CntrCust).Item("MAddLine1") & "|"
                        RowDataString = RowDataString & CustomerDataSet.Tables(0).Rows(CntrCust).Item("MCity") & "|"
                        RowDataString = RowDataString & CustomerDataSet.Tables(0).Rows(CntrCust).Item("MState") & "|"
                        RowDataString = RowDataString & CustomerDataSet.Tables(0).Rows(CntrCust).Item("MZip")
                        ViewPro1.Table = RowDataString
                        ' With the criteria row shown, the first data row starts at 1750 (1400
                        ' plus 350), so the page breaks after row 37 (1750 + 37 * 250 = 11000),
                        ' while after row 36 CurrentY is 10750.
                        ViewPro1.CurrentY = ViewPro1.CurrentY + 250
                        ' IF ON NEWPAGE THEN ..... repeat the header
                        If ViewPro1.CurrentY > 10800 Then
                            ViewPro1.NewPage()
                            TopOfPage(My.Resources.myMessages.CustRpt9)

                            ' Print picker criterials here...
                            ViewPro1.FontSize = 10
                            ViewPro1.FontBold = True
                            ViewPro1.FontItalic = False
                            ViewPro1.CurrentX = 0
                            ViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CalcWidth
                            ViewPro1.TableFormat = "2000|2000|2000|2000|2000|2000|2000"
                            If GroupString <> "" Then
                                ' Show the groups that are searched for
                                ViewPro1.Table = GroupString
                                ViewPro1.CurrentY = ViewPro1.CurrentY + 250
                            End If

                            ViewPro1.CurrentY = ViewPro1.CurrentY + 250
                            ' We need to add a page to the PScroll if on a new page.
                            PScroll.Maximum = PScroll.Maximum + 1
                            PScroll.Visible = True

                            ' Our standard fields...
                            ViewPro1.FontSize = 10
                            ViewPro1.FontBold = True
                            ViewPro1.FontItalic = False
                            ViewPro1.CurrentX = 1000
                            ViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CalcWidth
                            ViewPro1.TableFormat = "2800|3000|3000|800|1000"
                            ViewPro1.Table = "Last, First name|Address|City|" & STATEStr & "|" & ZIPPOSTALStr
                            ViewPro1.FontBold = False
                            ViewPro1.CurrentY = ViewPro1.CurrentY + 350
                            ViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CalcWidth

                        End If
                    Next CntrCust
                    CustomerDataSet.Clear()
                    CustomerDataSet.Dispose()
                    CustomerDataSet = Nothing
                End If
            End If
        End If
        ' Closes the document and shows page 1, like the other paged builders.
        ViewPro1.EndDoc()
        ViewPro1.ShowPage(1)
        ViewPro1.Action = VIEWPR32Lib.enumAction.PreviewAction_GoToPage
    End Sub
    ''' <summary>
    ''' Mirror of doGroupReport with every condition inverted: it lists non-deleted customers who
    ''' are in none of the checked groups. For example, GrpChk2 and GrpChk4 checked give
    ''' [Group3Chk]=False and [Group5Chk]=False, and with nothing checked only the deleted filter
    ''' applies.
    ''' </summary>
    Sub doNotGroupReport()
        Dim CntrCust As Integer
        Dim x As Integer
        Dim SomeString As String
        Dim CustomerDataSet As DataSet
        Dim RowDataString As String
        Dim WhereStr As String
        Dim GroupString As String
        x = 0
        CntrCust = 0

        WhereStr = "WHERE [Deleted]=False "
        GroupString = ""
        PScroll.Minimum = 1
        PScroll.Maximum = 1
        ViewPro1.StartDoc()
        ViewPro1.Orientation = VIEWPR32Lib.enumOrientation.Landscape
        TopOfPage(My.Resources.myMessages.CustRpt10)

        ViewPro1.FontSize = 10
        ViewPro1.FontBold = True
        ViewPro1.FontItalic = False
        ViewPro1.CurrentX = 0
        ViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CalcWidth
        ViewPro1.TableFormat = "2000|2000|2000|2000|2000|2000|2000"

        ' Build the filter and the list of checked groups.
        If SubScrChk.Checked = True Then
            ' The subscriber box here excludes subscribers instead of requiring them.
            WhereStr = WhereStr & " and [Subscriber]=False"
            ' group list as reverse
            GroupString = "Subscribers|"
            CntrCust = 1
        End If
        If GrpChk0.Checked = True Then
            GroupString = GroupString & GrpChk0.Text & "|"
            WhereStr = WhereStr & " and [Group1Chk]=False"
        End If
        If GrpChk1.Checked = True Then
            GroupString = GroupString & GrpChk1.Text & "|"
            WhereStr = WhereStr & " and [Group2Chk]=False"
        End If
        If GrpChk2.Checked = True Then
            GroupString = GroupString & GrpChk2.Text & "|"
            WhereStr = WhereStr & " and [Group3Chk]=False"
        End If
        If GrpChk3.Checked = True Then
            GroupString = GroupString & GrpChk3.Text & "|"
            WhereStr = WhereStr & " and [Group4Chk]=False"
        End If
        If GrpChk4.Checked = True Then
            GroupString = GroupString & GrpChk4.Text & "|"
            WhereStr = WhereStr & " and [Group5Chk]=False"
        End If
        If GrpChk5.Checked = True Then
            GroupString = GroupString & GrpChk5.Text & "|"
            WhereStr = WhereStr & " and [Group6Chk]=False"
        End If

        ' Check if there at least one group is activated...
        If GroupString <> "" Then
            ' Show the groups that are searched for
            ViewPro1.Table = GroupString
            ViewPro1.CurrentY = ViewPro1.CurrentY + 250
        End If

        ViewPro1.CurrentY = ViewPro1.CurrentY + 250

        ' Insert 'fields' below the ReportTitle.
        ViewPro1.FontSize = 10
        ViewPro1.FontBold = True
        ViewPro1.FontItalic = False
        ViewPro1.CurrentX = 1000
        ViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CalcWidth
        ViewPro1.TableFormat = "2800|3000|3000|800|1000"
        ViewPro1.Table = "Last, First name|Address|City|" & STATEStr & "|" & ZIPPOSTALStr
        ViewPro1.FontBold = False
        ViewPro1.CurrentY = ViewPro1.CurrentY + 350
        ViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CalcWidth
        'Retrieve records from the database
        CustomerDataSet = New DataSet
        ' Same query shape as doGroupReport; only the True/False values in WhereStr differ.
        CustomerDataSet = theDBClass.getDatasetSubset(0, "SELECT * FROM [thecustomers] " & WhereStr & " order by [LastName]", "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Me.Dispose()
            Cursor = Cursors.Default
            Return
        Else
            If Not CustomerDataSet Is Nothing Then
                If Not CustomerDataSet.Tables(0).Rows.Count = 0 Then
                    For CntrCust = 0 To (CustomerDataSet.Tables(0).Rows.Count - 1)
                        RowDataString = CustomerDataSet.Tables(0).Rows(CntrCust).Item("LastName") & ", " & CustomerDataSet.Tables(0).Rows(CntrCust).Item("FirstName") & "|"
                        RowDataString = RowDataString & CustomerDataSet.Tables(0).Rows(CntrCust).Item("MAddLine1") & "|"
                        RowDataString = RowDataString & CustomerDataSet.Tables(0).Rows(CntrCust).Item("MCity") & "|"
                        RowDataString = RowDataString & CustomerDataSet.Tables(0).Rows(CntrCust).Item("MState") & "|"
                        RowDataString = RowDataString & CustomerDataSet.Tables(0).Rows(CntrCust).Item("MZip")
                        ViewPro1.Table = RowDataString
                        ViewPro1.CurrentY = ViewPro1.CurrentY + 250
                        ' IF ON NEWPAGE THEN ..... repeat the header
                        If ViewPro1.CurrentY > 10800 Then
                            ViewPro1.NewPage()
                            TopOfPage(My.Resources.myMessages.CustRpt10)

                            ' Print picker criterials here...
                            ViewPro1.FontSize = 10
                            ViewPro1.FontBold = True
                            ViewPro1.FontItalic = False
                            ViewPro1.CurrentX = 0
                            ViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CalcWidth
                            ViewPro1.TableFormat = "2000|2000|2000|2000|2000|2000|2000"

                            If GroupString <> "" Then
                                ' Show the groups that are searched for
                                ViewPro1.Table = GroupString
                                ViewPro1.CurrentY = ViewPro1.CurrentY + 250
                            End If

                            ViewPro1.CurrentY = ViewPro1.CurrentY + 250
                            ' We need to add a page to the PScroll if on a new page.
                            PScroll.Maximum = PScroll.Maximum + 1
                            PScroll.Visible = True
                            ' Our standard fields...
                            ViewPro1.FontSize = 10
                            ViewPro1.FontBold = True
                            ViewPro1.FontItalic = False
                            ViewPro1.CurrentX = 1000
                            ViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CalcWidth
                            ViewPro1.TableFormat = "2800|3000|3000|800|1000"
                            ViewPro1.Table = "Last, First name|Address|City|" & STATEStr & "|" & ZIPPOSTALStr
                            ViewPro1.FontBold = False
                            ViewPro1.CurrentY = ViewPro1.CurrentY + 350
                            ViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.CalcWidth

                        End If
                    Next CntrCust
                    CustomerDataSet.Clear()
                    CustomerDataSet.Dispose()
                    CustomerDataSet = Nothing
                End If
            End If
        End If
        ' Closes the document and returns the preview to its first page.
        ViewPro1.EndDoc()
        ViewPro1.ShowPage(1)
        ViewPro1.Action = VIEWPR32Lib.enumAction.PreviewAction_GoToPage
    End Sub

End Class
