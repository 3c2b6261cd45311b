'Mailing list output (jobs 63-66): the customer reports, mailing labels printed or exported, the label report, new-customer labels.
Public Class LabelTests
    Inherits FormDriver

    'Mailing List > Create Labels, where act runs after a filter tab is chosen (which enables the create buttons).
    Private Sub Labels(ByVal act As Action(Of frmLabels))
        Dim main As frmMain = OpenProject()
        ' The handler is registered before the menu click that opens the window, so it is waiting
        ' when the window appears.
        Drive(Of frmLabels)(Sub(f)
                                ' Tab 2 is only the default. act may select another tab, as the
                                ' Tempest and new-customer tests do.
                                f.TabControl1.SelectTab(2)
                                act(f)
                                ' Exit closes the window, so the menu click returns and Pump can
                                ' run.
                                f.ExitButn.PerformClick()
                            End Sub)
        main.MenuItem38.PerformClick()
        Pump()
    End Sub

    Private Shared Function NameLines() As String()
        ' The label table is sorted by last name, so the asserted orders do not depend on
        ' insertion order: Brown before Jones before Smith.
        Return theDBClass.getRPTDataset("\Reports\Labels.mdb", "SELECT [nameLine] FROM [theLabel] ORDER BY [Last Name]").Tables(0).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))).ToArray()
    End Function

    'The file dialog that shows next is given `path` and Open.
    Private Shared Sub SaveAs(ByVal path As String)
        ' A Windows Forms timer ticks on the UI thread, so it still fires while the file dialog
        ' runs its own modal loop.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In New ArrayList(Application.OpenForms)
                                   If f.Visible AndAlso f.GetType().Name = "DialogForm" Then
                                       ' Stopping before filling in means each SaveAs serves only
                                       ' one dialog, and a later dialog is left alone.
                                       t.Stop()
                                       ' The path goes into the first combo box with an editable
                                       ' text part.
                                       AllControls(f).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                                       Press(f, "Open")
                                       Return
                                   End If
                               Next
                           End Sub
        t.Start()
    End Sub

    'The cell drawn after `cell` in the preview.
    Private Shared Function After(ByVal texts As List(Of String), ByVal cell As String) As String
        ' Totals are drawn as a caption cell followed by its value cell, e.g. "Grand Total For
        ' Report: " then "2". If cell is absent, IndexOf gives -1 and texts(0) comes back.
        Return texts(texts.IndexOf(cell) + 1)
    End Function

    <Fact>
    Public Sub TheFiveCustomerReportsListTheRightCustomers()
        Dim main As frmMain = OpenProject()
        ' The number is stored through the program's cypher, so the by-card report, searched with
        ' the plain number, finds customer 1 (Smith).
        Assert.True(theDBClass.doCustomerExecute("UPDATE [theCustomers] SET [CreditCardNumber]='" & New cypher().EncryptString("4111111111111111", "", "") & "' WHERE [CustomerID]=1"))
        main.MenuItem44.PerformClick()
        ' The report window is not driven through Drive, because the click returns while the
        ' window stays open and the test works it directly.
        Dim r As frmCustReport = frmCustReport.form
        ' run picks a report by its position in RptTypeList and returns the texts Drawn finds in
        ' the ViewPro1 preview.
        Dim run = Function(i As Integer) As List(Of String)
                      r.RptTypeList.SelectedIndex = i
                      r.GOButn.PerformClick()
                      Return Drawn(r.ViewPro1)
                  End Function
        ' With no group checked, GO only shows the "Sorry" box, which the Harness watcher records
        ' in Shown and closes.
        r.GOButn.PerformClick()
        Assert.Contains("Sorry: Please pick at least one group!", Shown)
        r.GrpChk0.Checked = True
        ' Group 0 is Volunteers. Initializers run left to right, so the in-group report (0) is run
        ' before the not-in-group report (1).
        Dim inGroup As List(Of String) = run(0), notInGroup As List(Of String) = run(1)
        ' The card number must be set before report type 2 runs.
        r.CreditCardText.Text = "4111111111111111"
        Dim byCard As List(Of String) = run(2), alpha As List(Of String) = run(3), byZip As List(Of String) = run(4)
        r.ExitButn.PerformClick()
        ' Only the "Last, First" cells of the two demo customers are kept, so headers and other
        ' cells drop out.
        Dim names = Function(texts As List(Of String)) texts.Where(Function(x) x.EndsWith(", John") Or x.EndsWith(", Mary"))
        Assert.Contains("Volunteers", inGroup)
        Assert.Equal({"Smith, John"}, names(inGroup))
        Assert.Equal({"Jones, Mary"}, names(notInGroup))
        Assert.Contains("Card Number: 4111111111111111", byCard)
        Assert.Equal({"Smith, John"}, names(byCard))
        Assert.Equal({"Jones, Mary", "Smith, John"}, names(alpha))
        ' Alphabetical order puts Jones first. Zip order puts Smith (62701) before Jones (62702).
        Assert.Equal({"Smith, John", "Jones, Mary"}, names(byZip))
    End Sub

    <Fact>
    Public Sub LabelsForAShowsAudiencePreviewThreeAcrossAndPrintThePage()
        ' These are filled while the window is open and checked only after Labels returns.
        Dim names As String() = Nothing, preview As List(Of String) = Nothing
        ' PdfText skips PDFs written before this moment.
        Dim since As Date = Now
        Labels(Sub(f)
                   f.TabControl1.SelectTab(0)
                   f.showList.SetSelected(Items(f.showList).FindIndex(Function(x) x.EndsWith("} - Tempest")), True)
                   f.Button2.PerformClick()
                   names = NameLines()
                   preview = Drawn(f.ViewPro1)
                   f.PrintButn.PerformClick()
               End Sub)
        ' Name lines keep mixed case. The preview upper-cases every line and gives Jones an extra
        ' APT 2 line, so she has four lines and Smith three.
        Assert.Equal({"Ms. Mary Jones", "Mr. John Smith"}, names)
        Assert.Equal({"MS. MARY JONES", "45 OAK AVE", "APT 2", "SPRINGFIELD, IL    62702", "MR. JOHN SMITH", "12 MAIN ST", "SPRINGFIELD, IL    62701"}, preview)
        ' With pdftotext -layout, both names on one line means the labels sit side by side across
        ' the page.
        Assert.Matches("MS\. MARY JONES +MR\. JOHN SMITH", PdfText(since, "MR. JOHN SMITH"))
    End Sub

    <Fact>
    Public Sub ExcelGetsAllPagesWhileThisPageLeavesItHidden()
        Dim book As String = AppDomain.CurrentDomain.BaseDirectory & "Book1.csv"
        ' The file is deleted first so that its absence after PrintButn proves nothing was
        ' written.
        IO.File.Delete(book)
        Dim hidden As Boolean
        Labels(Sub(f)
                   f.Option13.Checked = True
                   f.Button2.PerformClick()
                   f.PrintButn.PerformClick()
                   hidden = Not IO.File.Exists(book)
                   f.PrintAllButn.PerformClick()
               End Sub)
        Assert.True(hidden)
        ' The first row is nine empty quoted fields. Names split into first and last, and state
        ' keeps a leading space. Smith's missing Address2 is "".
        Assert.Equal({String.Join(",", Enumerable.Repeat("""""", 9)),
                      """MS. MARY"",""JONES"",""45 OAK AVE"",""APT 2"",""SPRINGFIELD"","" IL"",""62702"",""MARY.JONES@EXAMPLE.COM"",""217-555-0102""",
                      """MR. JOHN"",""SMITH"",""12 MAIN ST"","""",""SPRINGFIELD"","" IL"",""62701"",""JOHN.SMITH@EXAMPLE.COM"",""217-555-0101"""}, IO.File.ReadAllLines(book))
    End Sub

    <Fact>
    Public Sub LabelFilesAreWrittenTabOrCommaDelimited()
        Dim tabs As String = IO.Path.GetTempFileName(), commas As String = IO.Path.GetTempFileName()
        Labels(Sub(f)
                   f.Button2.PerformClick()
                   f.Option11.Checked = True
                   ' SaveAs is called before the click so its timer is already polling when the
                   ' dialog opens.
                   SaveAs(tabs)
                   f.PrintAllButn.PerformClick()
                   f.Option12.Checked = True
                   SaveAs(commas)
                   f.PrintButn.PerformClick()
               End Sub)
        ' The tab file keeps City in mixed case and separate from State.
        Assert.Equal({"Name" & vbTab & "Address1" & vbTab & "Address2" & vbTab & "City" & vbTab & "State" & vbTab & "Zip" & vbTab & "Email" & vbTab & "Phone",
                      "MS. MARY JONES" & vbTab & "45 OAK AVE" & vbTab & "APT 2" & vbTab & "Springfield" & vbTab & " IL" & vbTab & "62702" & vbTab & "MARY.JONES@EXAMPLE.COM" & vbTab & "217-555-0102",
                      "MR. JOHN SMITH" & vbTab & "12 MAIN ST" & vbTab & vbTab & "Springfield" & vbTab & " IL" & vbTab & "62701" & vbTab & "JOHN.SMITH@EXAMPLE.COM" & vbTab & "217-555-0101"}, IO.File.ReadAllLines(tabs))
        ' The comma file upper-cases the city, joins city and state into one unquoted field, and
        ' lower-cases email.
        Assert.Equal({"Name,Address1,Address2,City,State,Zip,Email,Phone",
                      "MS. MARY JONES,45 OAK AVE,APT 2,SPRINGFIELD, IL,62702,mary.jones@example.com,217-555-0102",
                      "MR. JOHN SMITH,12 MAIN ST,,SPRINGFIELD, IL,62701,john.smith@example.com,217-555-0101"}, IO.File.ReadAllLines(commas))
        ' The watcher records the completion box, path included.
        Assert.Contains("Operation Complete: The mailing label file: " & commas & " has been created.", Shown)
        IO.File.Delete(tabs)
        IO.File.Delete(commas)
    End Sub

    <Fact>
    Public Sub LabelReportCountsByZipNarrowsToTheChosenZipAndSummarises()
        Dim full As List(Of String) = Nothing, narrowed As List(Of String) = Nothing, summary As List(Of String) = Nothing
        Labels(Sub(f)
                   f.Button1.PerformClick()
                   full = Drawn(f.ViewPro1)
                   ' Selecting zip 62702 narrows the report to Jones.
                   f.ZipList.SetSelected(f.ZipList.Items.IndexOf("62702"), True)
                   f.Button1.PerformClick()
                   narrowed = Drawn(f.ViewPro1)
                   ' The summary drops the name rows. 62702 is still selected, so the grand total
                   ' is 1.
                   f.CheckBox1.Checked = True
                   f.Button1.PerformClick()
                   summary = Drawn(f.ViewPro1)
               End Sub)
        Assert.Contains("Label Report", full)
        ' Name rows are the only cells holding a comma followed by two spaces.
        Assert.Equal({"SMITH,  JOHN", "JONES,  MARY"}, full.Where(Function(x) x.Contains(",  ")))
        Assert.Equal({"1", "1", "2"}, {After(full, "Total For zipCode: 62701"), After(full, "Total For zipCode: 62702"), After(full, "Grand Total For Report: ")})
        Assert.Equal({"JONES,  MARY"}, narrowed.Where(Function(x) x.Contains(",  ")))
        Assert.Equal({"1", "1"}, {After(narrowed, "Total For zipCode: 62702"), After(narrowed, "Grand Total For Report: ")})
        Assert.Empty(summary.Where(Function(x) x.Contains(",  ")))
        Assert.Equal("1", After(summary, "Grand Total For Report: "))
    End Sub

    <Fact>
    Public Sub GroupFiltersAllCapsAndDoNotMailShapeTheLabels()
        Dim nonVolunteers As String() = Nothing, volunteers As String() = Nothing, both As String() = Nothing
        Labels(Sub(f)
                   f.GOption21.Checked = True
                   f.Button2.PerformClick()
                   nonVolunteers = NameLines()
                   f.GOption20.Checked = True
                   ' ALLCAPS stays checked for the third run too, so its result is upper case.
                   f.chkBoxALLCAPS.Checked = True
                   f.Button2.PerformClick()
                   volunteers = NameLines()
                   ' This runs between runs while the window is open. With customer 2 flagged, the
                   ' GOption22 run leaves only Smith.
                   theDBClass.doCustomerExecute("UPDATE [theCustomers] SET [DoNotMail]=True WHERE [CustomerID]=2")
                   f.GOption22.Checked = True
                   f.Button2.PerformClick()
                   both = NameLines()
               End Sub)
        Assert.Equal({"Ms. Mary Jones"}, nonVolunteers)
        Assert.Equal({"MR. JOHN SMITH"}, volunteers)
        Assert.Equal({"MR. JOHN SMITH"}, both)
    End Sub

    <Fact>
    Public Sub NewCustomerLabelsTakeThoseAddedInTheTimeframe()
        Dim today As String() = Nothing, range As String() = Nothing, noSale As String() = Nothing, preview As List(Of String) = Nothing
        Labels(Sub(f)
                   ' Brown is added now, with empty email and phone, so only the new-customer runs
                   ' can pick her up.
                   Assert.True(theDBClass.doCustomerExecute("INSERT INTO [theCustomers] ([LastName], [FirstName], [Salutation], [MAddLine1], [MCity], [MState], [MZip], [Email], [Telephone], [DateAdded]) VALUES ('Brown', 'Ann', 'Ms.', '7 Elm St', 'Springfield', 'IL', '62704', '', '', '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "')"))
                   f.TabControl1.SelectTab(3)
                   ' The default timeframe takes only today's additions, hence Brown alone.
                   f.btnNewCustLabels.PerformClick()
                   today = NameLines()
                   preview = Drawn(f.ViewPro1)
                   ' A range from 45 days back to today also takes Jones, whose DateAdded in the
                   ' demo data falls inside it.
                   f.TFOption6.Checked = True
                   f.Begintext.Text = Format(Now.AddDays(-45), "MM/dd/yyyy")
                   f.Endtext.Text = Format(Now, "MM/dd/yyyy")
                   f.btnNewCustLabels.PerformClick()
                   range = NameLines()
                   ' Requiring no sale drops Jones and keeps Brown.
                   f.cbWithOutSale.Checked = True
                   f.btnNewCustLabels.PerformClick()
                   noSale = NameLines()
               End Sub)
        Assert.Equal({"Ms. Ann Brown"}, today)
        ' Unlike the show labels, this preview keeps an empty Address2 line and puts the zip on
        ' its own line.
        Assert.Equal({"MS. ANN BROWN", "7 ELM ST", "", "SPRINGFIELD, IL", "62704"}, preview)
        Assert.Equal({"Ms. Ann Brown", "Ms. Mary Jones"}, range)
        Assert.Equal({"Ms. Ann Brown"}, noSale)
    End Sub
End Class
