'Customers (jobs 50-62): search, edit, delete, choose for a sale, labels, sales history, reprints, adding and address change.
Public Class CustomerTests
    Inherits FormDriver

    ''' <summary>
    ''' Reads the customer straight from the database, so the asserts see what a form stored and not
    ''' what it shows; Rows(0) throws IndexOutOfRangeException when no row has that CustomerID.
    ''' </summary>
    Private Function Customer(ByVal id As Integer) As DataRow
        Return theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & id).Tables(0).Rows(0)
    End Function

    'Customer Search, the customer whose last name starts with `name`, then Sales History, where act runs.
    'Under Mono a form stays disabled once a dialog it opened is closed by Dispose (as EXIT does), so each closes here by Dispose.
    Private Sub History(ByVal main As frmMain, ByVal name As String, ByVal act As Action(Of frmCustHistory))
        ' Both Drive calls are set up before the menu click below opens Customer Search; the
        ' History click there opens Sales History, which the second Drive handles, and the search
        ' form is disposed only after that click returns.
        Drive(Of frmCustomerInfo)(Sub(f)
                                      f.SearchText.Text = name
                                      f.HistoryButn.PerformClick()
                                      f.Dispose()
                                  End Sub)
        Drive(Of frmCustHistory)(Sub(f)
                                     act(f)
                                     f.Dispose()
                                 End Sub)
        ' Everything above runs inside this click, so the caller's asserts come after both forms
        ' have closed.
        main.MenuItem40.PerformClick()
        Pump()
    End Sub

    Private Sub Pick(ByVal list As ListBox, ByVal part As String)
        ' Clearing first leaves only the matched row selected; when no item contains part,
        ' FindIndex gives -1 and SetSelected throws ArgumentOutOfRangeException, failing the test
        ' at the pick.
        list.ClearSelected()
        list.SetSelected(Items(list).FindIndex(Function(x) x.Contains(part)), True)
    End Sub

    <Fact>
    Public Sub SearchFindsAndShowsACustomerAndUpdateStoresTheEdits()
        Dim main As frmMain = OpenProject()
        Dim smith, city, subscribers, history As New List(Of String)
        Drive(Of frmCustomerInfo)(Sub(f)
                                      f.SearchText.Text = "SM"
                                      smith = Items(f.List1)
                                      ' smith starts as the list that "SM" finds, then gets the
                                      ' selected customer's field texts and both check boxes
                                      ' appended, so one Assert checks them all.
                                      smith.AddRange({f.InfoText0.Text, f.InfoText1.Text, f.InfoText2.Text, f.InfoText11.Text, f.InfoText12.Text, f.GrpChk1.Text, CStr(f.GrpChk1.Checked), CStr(f.Chk1.Checked)})
                                      f.TabControl2.SelectTab(1)
                                      ' Control.OnClick is protected, so it is invoked by
                                      ' reflection to raise the tab control's Click event, which
                                      ' SelectTab does not raise; HistList is read after it.
                                      GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f.TabControl2, {EventArgs.Empty})
                                      history = Items(f.HistList)
                                      ' With SearchList at index 2, "SPRING" must find two
                                      ' customers; only the count is asserted.
                                      f.SearchList.SelectedIndex = 2
                                      f.SearchText.Text = "SPRING"
                                      city = Items(f.List1)
                                      f.SearchList.SelectedIndex = 0
                                      f.SearchText.Text = "JONES"
                                      ' These edits go to Jones, the one row that "JONES" finds,
                                      ' and the stored row is checked after the form closes: the
                                      ' phone lands in Telephone and "PO Box 9" in MAddLine1,
                                      ' while AddLine1 keeps "45 Oak Ave".
                                      f.InfoText13.Text = "217-555-7777"
                                      f.Chk1.Checked = False
                                      f.InfoText7.Text = "PO Box 9"
                                      f.SubscrChk.Checked = True
                                      f.UpdateButn.PerformClick()
                                      ' This is read after the update: with SearchList at 7 the
                                      ' search must list Jones alone, so the new SubscrChk value
                                      ' is seen by the next search.
                                      f.SearchList.SelectedIndex = 7
                                      f.SearchText.Text = "X"
                                      subscribers = Items(f.List1)
                                      f.ExitButn.PerformClick()
                                  End Sub)
        main.MenuItem40.PerformClick()
        Pump()
        ' A List1 item is the name, 100 spaces, the street, 5 spaces, then "|" and the CustomerID,
        ' so Smith is customer 1.
        Assert.Equal({"Smith, John" & Space(100) & "12 Main St" & Space(5) & "|1", "Smith", "John", "12 Main St", "62701", "john.smith@example.com", "Volunteers", "True", "True"}, smith)
        Assert.Equal({"Tempest"}, history)
        Assert.Equal(2, city.Count)
        Assert.Equal({"Jones, Mary" & Space(100) & "45 Oak Ave" & Space(5) & "|2"}, subscribers)
        Dim jones As DataRow = Customer(2)
        Assert.Equal({"217-555-7777", "PO Box 9", "45 Oak Ave", "True"}, {jones("Telephone"), jones("MAddLine1"), jones("AddLine1"), CStr(jones("Subscriber"))})
        Assert.Contains("OK: Customer Updated!", Shown)
    End Sub

    <Fact>
    Public Sub DeleteWarnsAboutSalesAndOnlyOKMarksTheCustomerDeleted()
        Dim main As frmMain = OpenProject()
        Dim left As New List(Of String)
        Drive(Of frmCustomerInfo)(Sub(f)
                                      f.SearchText.Text = "SMITH"
                                      ' Both answers are set before the click that raises the two
                                      ' prompts: Yes to confirming Smith, then Cancel to the
                                      ' sales-records warning, which must keep the customer.
                                      Answer("Smith, John of 12 Main St", "Yes")
                                      Answer("has sales records in", "Cancel")
                                      f.DelButn.PerformClick()
                                      ' This is read from the database between the two tries:
                                      ' after Cancel, Deleted must still be False.
                                      left.Add(CStr(Customer(1)("Deleted")))
                                      Answer("Smith, John of 12 Main St", "Yes")
                                      Answer("has sales records in", "OK")
                                      f.DelButn.PerformClick()
                                      ' Whatever List1 holds after the confirmed delete is
                                      ' appended; the expected {"False"} allows none, so the list
                                      ' must be empty afterwards.
                                      left.AddRange(Items(f.List1))
                                      f.ExitButn.PerformClick()
                                  End Sub)
        main.MenuItem40.PerformClick()
        Pump()
        Assert.Equal({"False"}, left)
        ' The row stays in theCustomers with Deleted set; Customer(1) would throw if the row had
        ' been removed.
        Assert.True(CBool(Customer(1)("Deleted")))
        Assert.Contains("Operation Complete: This customer has been deleted.", Shown)
    End Sub

    <Fact>
    Public Sub OKHandsTheChosenCustomerToTheMerchandiseSale()
        Dim main As frmMain = OpenProject()
        Dim buyer As New List(Of String)
        ' This Drive is set up first but runs second: the Merchandise form's btnFindCust opens
        ' this search, where "JO" and OK pick the customer.
        Drive(Of frmCustomerInfo)(Sub(f)
                                      f.SearchText.Text = "JO"
                                      f.OKButn.PerformClick()
                                  End Sub)
        Drive(Of frmMerchandise)(Sub(f)
                                     f.btnFindCust.PerformClick()
                                     ' The CustomerText fields show the name in first-last order,
                                     ' and glbCustomerID carries the chosen id 2, which, together
                                     ' with InfoText0 holding "JONES", shows that the choice came
                                     ' from this search.
                                     buyer.AddRange({f.CustomerText0.Text, f.CustomerText1.Text, f.CustomerText5.Text, f.CustomerText7.Text, f.InfoText0.Text, CStr(glbCustomerID)})
                                     f.Dispose()
                                 End Sub)
        main.MenuItem25.PerformClick()
        Pump()
        Assert.Equal({"Mary Jones", "45 Oak Ave", "62702", "217-555-0102", "JONES", "2"}, buyer)
    End Sub

    <Fact>
    Public Sub TheStampButtonPrintsTheMailingLabel()
        Dim main As frmMain = OpenProject()
        ' since is taken before the label prints, and it is passed to PdfText along with the text
        ' the label starts with.
        Dim since As Date = Now
        Drive(Of frmCustomerInfo)(Sub(f)
                                      f.SearchText.Text = "JONES"
                                      Answer("print a 'mailing label'", "Yes")
                                      f.btnMakeLabel.PerformClick()
                                      f.ExitButn.PerformClick()
                                  End Sub)
        main.MenuItem40.PerformClick()
        Pump()
        Dim label As String = PdfText(since, "Ms. Mary Jones")
        ' The regex allows any whitespace between the label's lines and any text after "Spring"
        ' before ", IL".
        Assert.Matches("Ms\. Mary Jones\s+45 Oak Ave\s+Apt 2\s+Spring.+, IL\s+62702", label)
        'The landscape label is turned onto upright Letter paper, as a printer turns it.
        Dim pdf As String = NewestPdf()
        ' For the landscape label, PageSz gives 15840 by 12240 twips; PrintPages swaps them back
        ' to 12240 / 14.4 = 850 by 15840 / 14.4 = 1100 hundredths of an inch, which pdfinfo
        ' reports as 612 x 792 points, upright Letter.
        Dim info As Process = Process.Start(New ProcessStartInfo("pdfinfo", """" & pdf & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Assert.Matches("Page size: +612 x 792 pts", info.StandardOutput.ReadToEnd())
    End Sub

    <Fact>
    Public Sub SalesHistoryListsTheSeatsBoughtAndTheGiftCards()
        Dim main As frmMain = OpenProject()
        Dim lines As List(Of String) = Nothing
        History(main, "SMITH", Sub(f)
                                   lines = Items(f.List1)
                                   ' With two rows, each sort must leave List1 exactly as first
                                   ' shown, so no sort may drop, add or reorder a row.
                                   For Each sortBy As RadioButton In {f.SortByOpt4, f.SortByOpt3, f.SortByOpt2, f.SortByOpt1}
                                       sortBy.Checked = True
                                       Assert.Equal(lines, Items(f.List1))
                                   Next
                               End Sub)
        Assert.Equal(2, lines.Count)
        ' The columns are padded to fixed widths, so the regex pins each run of spaces: the date,
        ' "Sold", the section, the seat with its price, the show, the performance date and time,
        ' then the "31|0|0" field and two amounts.
        Assert.Matches("^\d\d/\d\d/\d\d Sold {7}Orchestra {5}A1 \(\$30\.00\) {11}Tempest {13}\w{3} \w{3} \d\d, \d{4} 07:30PM {4}31\|0\|0 +30 +0$", lines(0))
        ' The gift card row ends with its "25|0|0" field and the amount 25.
        Assert.Matches("Orig Sale +1001 +Gift Card - Card Sold +25\|0\|0 +25$", lines(1))
    End Sub

    <Fact>
    Public Sub ReservedSeatsAreListedOnlyInTheCompleteHistory()
        Dim main As frmMain = OpenProject()
        Dim seats As New List(Of String)
        ' Substring(34, 2) is the seat column: "dd/dd/dd" (8), " Sold" (5), 7 spaces, "Orchestra"
        ' (9) and 5 spaces add up to 34, as in the row matched in the test above.
        Dim listed As Func(Of ListBox, String) = Function(l) String.Join(",", Items(l).Where(Function(x) x.Contains("Tempest")).Select(Function(x) x.Substring(34, 2)))
        History(main, "JONES", Sub(f)
                                   seats.Add(listed(f.List1))
                                   f.completeHistChk.Checked = True
                                   seats.Add(listed(f.List1))
                               End Sub)
        ' B1 is listed either way; A3, which the reprint test prints as RSRVD, appears only once
        ' completeHistChk is set.
        Assert.Equal({"B1", "A3,B1"}, seats)
    End Sub

    <Fact>
    Public Sub AUserSeesTheStoredCardMaskedAndCanEraseIt()
        Dim main As frmMain = OpenMain()
        LogIn(main, "user", "user")
        Answer("leave the current project", "Yes")
        main.mnuProjects.PerformClick()
        ' The number is stored encrypted with cypher, so the masked "XXXX-XXXX-XXXX-1111" shows
        ' that the form decrypted it and kept only the last four digits.
        Assert.True(theDBClass.doCustomerExecute("UPDATE [theCustomers] SET [CreditCardNumber]='" & New cypher().EncryptString("4111111111111111", "", "") & "', [CardExpires]='12/2030' WHERE [CustomerID]=1"))
        ' VB names ignore case, so this local shown hides the inherited Shown; the message checks
        ' below therefore go through Harness.Shown.
        Dim shown As New List(Of String)
        History(main, "SMITH", Sub(f)
                                   shown.AddRange({f.CardNumText.Text, f.ExpText.Text})
                                   'a failed erase says so and keeps the number
                                   Assert.True(theDBClass.doCustomerExecute("CREATE TRIGGER [locked] BEFORE UPDATE ON [theCustomers] BEGIN SELECT RAISE(ABORT, 'locked'); END"))
                                   Answer("permanently remove", "OK")
                                   f.EraseButn.PerformClick()
                                   shown.Add(f.CardNumText.Text)
                                   Assert.True(theDBClass.doCustomerExecute("DROP TRIGGER [locked]"))
                                   Answer("permanently remove", "OK")
                                   f.EraseButn.PerformClick()
                                   shown.Add(f.CardNumText.Text)
                               End Sub)
        ' In order: the masked number and expiry as loaded, the number still shown after the
        ' failed erase, and an empty box after the erase that worked.
        Assert.Equal({"XXXX-XXXX-XXXX-1111", "12/2030", "XXXX-XXXX-XXXX-1111", ""}, shown)
        Assert.Contains(Harness.Shown, Function(m) m.StartsWith("Sorry: There was an error removing the Credit Card number: ") AndAlso m.Contains("locked"))
        ' Erasing stores empty strings in both columns rather than NULL.
        Assert.Equal({"", ""}, {Customer(1)("CreditCardNumber"), Customer(1)("CardExpires")})
        Assert.Contains("OK: The Credit Card number has been removed...", Harness.Shown)
    End Sub

    <Fact>
    Public Sub ReprintAllPrintsAPagePerSeatAndTheTransactionHistoryListsTheReprints()
        Dim main As frmMain = OpenProject()
        Dim pages As New List(Of List(Of String))
        ' pages fills in order: the two print-all pages (0, 1) and the report that Button1 opens
        ' (2) in the first pass, then the report of the second pass (3).
        For Each seat As String In {"B1 (", ""}
            Drive(Of frmReportTrans)(Sub(f)
                                         pages.Add(Drawn(f.ViewPro1))
                                         f.ExitButn.PerformClick()
                                     End Sub)
            History(main, "JONES", Sub(f)
                                       f.completeHistChk.Checked = True
                                       If seat <> "" Then
                                           Answer("print ALL TICKETS", "OK")
                                           f.PrintAllButn.PerformClick()
                                           ' Print all draws one page per seat, so Jones's two
                                           ' seats give TotalPages 2.
                                           Assert.Equal(2, f.AxViewPro1.TotalPages)
                                           pages.Add(Drawn(f.AxViewPro1, 1))
                                           pages.Add(Drawn(f.AxViewPro1, 2))
                                           ' The "B1 (" text matches the seat followed by its
                                           ' price, as in "A1 ($30.00)"; with that row picked the
                                           ' report lists one reprint, of B1, while in the second
                                           ' pass nothing is picked and it lists both.
                                           Pick(f.List1, seat)
                                       End If
                                       f.Button1.PerformClick()
                                   End Sub)
        Next
        Assert.Superset(New HashSet(Of String)({"The Tempest", "7:30PM", "Orchestra", "A3", "RSRVD", "Mary Jones"}), New HashSet(Of String)(pages(0)))
        Assert.Superset(New HashSet(Of String)({"The Tempest", "B1", "$0.00", "Mary Jones"}), New HashSet(Of String)(pages(1)))
        ' The last twelve texts drawn on B1's ticket together spell "01-02-000002".
        Assert.Equal("01-02-000002", String.Concat(pages(1).Skip(pages(1).Count - 12)))
        ' ORDER BY Seats puts A3 first, so logged(1) is the B1 reprint; its Performance value
        ' builds the report line expected on pages(2).
        Dim logged As DataRowCollection = theDBClass.getGlbDataset("MT_DBases\Transactions.mdb", "SELECT * FROM [Transactions] WHERE [TransType]='TICKET_REPRINT' AND [CustomerID]=2 ORDER BY [Seats]").Tables(0).Rows
        Assert.Equal({"A3", "B1"}, logged.Cast(Of DataRow)().Select(Function(r) CStr(r("Seats"))))
        Assert.Equal({"Tempest", "admin"}, {logged(1)("Show"), logged(1)("LoginName")})
        Assert.Contains("Customer #2   Tempest   " & CStr(logged(1)("Performance")) & "   B1", pages(2))
        ' Where keeps the reprint markers and seat texts in drawn order, so the first report must
        ' show exactly one reprint, of B1, and the second must show A3, then B1.
        Assert.Equal({"TICKET_REPRINT", "B1"}, pages(2).Where(Function(x) x = "TICKET_REPRINT" Or x = "A3" Or x = "B1"))
        Assert.Equal({"TICKET_REPRINT", "A3", "TICKET_REPRINT", "B1"}, pages(3).Where(Function(x) x = "TICKET_REPRINT" Or x = "A3" Or x = "B1"))
    End Sub

    <Fact>
    Public Sub GiftCardAndMerchandiseReceiptsReprint()
        Dim main As frmMain = OpenProject()
        ' Adds a merchandise sale for Smith in the Financials layout the history reads: "12|0|0"
        ' like the gift card's "25|0|0", and the timestamp as yyyy-MM-dd HH:mm:ss.
        Assert.True(theDBClass.doProjectExecute("INSERT INTO [Financials] ([TransactionType], [timestamp], [CustomerID], [Memo], [PurchCategory], [TotalAmtThisSale], [TotalForSale]) VALUES ('MERCH', '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "', 1, 'SMITH, JOHN purchased T-Shirt', 9, 12, '12|0|0')"))
        Dim receipts As New List(Of List(Of String))
        History(main, "SMITH", Sub(f)
                                   Pick(f.List1, "Orig Sale")
                                   f.ReprintGiftCard.PerformClick()
                                   ' AxViewPro1 is read right after each reprint, and Drawn takes
                                   ' page 1 of what it holds at that moment.
                                   receipts.Add(Drawn(f.AxViewPro1))
                                   Pick(f.List1, "Merch Sale")
                                   f.Button2.PerformClick()
                                   receipts.Add(Drawn(f.AxViewPro1))
                               End Sub)
        Assert.Superset(New HashSet(Of String)({"This Is Your Receipt", "John Smith", "12 Main St", "Springfield, IL", "$25.00"}), New HashSet(Of String)(receipts(0)))
        Assert.Contains("$12.00", receipts(1))
        'with mailing labels on, a customer with no mailing address still gets the label; a missing receipt template stops with a message
        Assert.True(theDBClass.doCustomerExecute("UPDATE [theCustomers] SET [MAddLine1]=NULL, [MCity]=NULL, [MState]=NULL, [MZip]=NULL WHERE [CustomerID]=1"))
        main.MenuItem7.Checked = True
        Dim enabled As Boolean = False
        History(main, "SMITH", Sub(f)
                                   Pick(f.List1, "Orig Sale")
                                   f.ReprintGiftCard.PerformClick()
                                   receipts.Add(Drawn(f.AxViewPro1))
                                   ' An envelope ticket id with no template makes the next reprint
                                   ' fail with the TICKET INFO message.
                                   glbEnvTicketID = 999
                                   f.ReprintGiftCard.PerformClick()
                                   ' Enabled is read after the failed reprint and must be True, so
                                   ' the error path leaves the history form usable.
                                   enabled = f.Enabled
                               End Sub)
        ' Page 1 now holds only the label's five texts with its address parts emptied; ", " is
        ' what remains of the city and state line.
        Assert.Equal({"John Smith", "", "", ", ", ""}, receipts(2))
        Assert.Contains("Sorry: There was an error retrieving TICKET INFO: ", Shown)
        Assert.True(enabled)
    End Sub

    <Fact>
    Public Sub AddingCustomersFromBothMenusStoresThemAndPrintsTheirLabel()
        Dim main As frmMain = OpenProject()
        comingFrom = ""
        Dim label As List(Of String) = Nothing
        For Each item As MenuItem In {main.MenuItem42, main.MenuItem37}
            Drive(Of frmAddCustomer)(Sub(f)
                                         f.InfoText0.Text = If(item Is main.MenuItem42, "Brown", "Green")
                                         f.InfoText1.Text = "Ann"
                                         ' The first Button3 click comes before any address is
                                         ' entered and must give "Sorry: Please enter an address",
                                         ' asserted at the end.
                                         f.Button3.PerformClick()
                                         f.InfoText2.Text = "7 Elm St"
                                         f.InfoText4.Text = "Springfield"
                                         f.InfoText5.Text = "IL"
                                         f.InfoText6.Text = "62704"
                                         f.InfoText12.Text = "ann@example.com"
                                         f.GrpChk2.Checked = True
                                         Answer("print a 'mailing label'", If(item Is main.MenuItem42, "Yes", "No"))
                                         f.Button3.PerformClick()
                                         ' Only the first pass, answered Yes, prints the label,
                                         ' and the Nothing check keeps that one.
                                         If label Is Nothing Then label = Drawn(f.AxViewPro1)
                                     End Sub)
            item.PerformClick()
            Pump()
        Next
        Assert.Equal({"Ann Brown", "7 Elm St", "Springfield, IL", "62704"}, label)
        ' The two stored customers have ids 1 and 2, so Brown gets 3 and Green gets 4, the id left
        ' in glbCustomerID.
        Assert.Equal(4, glbCustomerID)
        Dim added As DataRowCollection = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]>2 ORDER BY [CustomerID]").Tables(0).Rows
        Assert.Equal({"Brown", "Green"}, added.Cast(Of DataRow)().Select(Function(r) CStr(r("LastName"))))
        ' The street typed into InfoText2 is stored as the mailing line MAddLine1, GrpChk2 as
        ' Group2Chk, and DateAdded as today's date, compared in the short date format.
        Assert.Equal({"7 Elm St", "62704", "ann@example.com", "True", "False", Today.ToString("d")}, {added(0)("MAddLine1"), added(0)("MZip"), added(0)("Email"), CStr(added(0)("Group2Chk")), CStr(added(0)("Deleted")), CDate(added(0)("DateAdded")).ToString("d")})
        Assert.Contains("Sorry: Please enter an address", Shown)
    End Sub

    <Fact>
    Public Sub DuplicateCheckFindsTheSameEmailAndAddressesAndShowsTheMatches()
        Dim main As frmMain = OpenProject()
        Dim matches As List(Of String) = Nothing
        Drive(Of frmAddCustomer)(Sub(f)
                                     f.InfoText0.Text = "Jones"
                                     f.InfoText2.Text = "7 Elm St"
                                     f.InfoText12.Text = "ann@example.com"
                                     ' With a new email and a new street, no "already exists"
                                     ' prompt may appear.
                                     f.Button1.PerformClick()
                                     Assert.DoesNotContain(Shown, Function(x) x.Contains("already exists"))
                                     ' "45 Oak Avenue" must still match Jones's stored "45 Oak
                                     ' Ave", so all three duplicate prompts appear, and OK on the
                                     ' last one opens the matches.
                                     f.InfoText2.Text = "45 Oak Avenue"
                                     f.InfoText12.Text = "mary.jones@example.com"
                                     Answer("This email address already exists", "Cancel")
                                     Answer("This Billing address already exists", "Cancel")
                                     Answer("This Mailing address already exists", "OK")
                                     f.Button1.PerformClick()
                                     f.Dispose()
                                 End Sub)
        Drive(Of frmCustomerInfo)(Sub(f)
                                      matches = Items(f.List1)
                                      f.ExitButn.PerformClick()
                                  End Sub)
        main.MenuItem42.PerformClick()
        Pump()
        ' A match row carries the name, 100 spaces and "|2", without the street that a search row
        ' has.
        Assert.Equal({"Jones, Mary" & Space(100) & "|2"}, matches)
        ' All three prompts share the "Duplicate Email Address: This " title.
        Assert.Equal(3, Shown.Where(Function(x) x.StartsWith("Duplicate Email Address: This ")).Count())
        ' There are still two customers, so none of the duplicate prompts ends in adding a row.
        Assert.Equal(2, theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers]").Tables(0).Rows.Count)
    End Sub

    <Fact>
    Public Sub AddressChangeWarnsWhenTheAddressesMatchThenStoresThemAndPrintsTheLabel()
        Dim main As frmMain = OpenProject()
        Dim label As List(Of String) = Nothing
        Dim before As String = ""
        ' This answer is set before the menu click, so it is in place even for a question asked
        ' before act runs.
        Answer("BILLING and MAILING addresses be the same", "No")
        Drive(Of frmAddChange)(Sub(f)
                                   f.SearchText.Text = "SMITH"
                                   f.InfoText2.Text = "99 New Rd"
                                   f.InfoText9.Text = "99 New Rd"
                                   ' Answering Yes to this warning must leave the stored address
                                   ' as it was, and before is read right after.
                                   Answer("indicated that the BILLING and MAILING addresses would *not* be the same", "Yes")
                                   f.UpdateButn.PerformClick()
                                   before = CStr(Customer(1)("AddLine1"))
                                   f.InfoText9.Text = "PO Box 5"
                                   f.InfoText13.Text = "62799"
                                   Answer("print a 'mailing label'", "Yes")
                                   ' The second update keeps the new billing street and stores the
                                   ' different mailing line and zip.
                                   f.UpdateButn.PerformClick()
                                   label = Drawn(f.AxViewPro1)
                                   f.OKButn.PerformClick()
                               End Sub)
        main.MenuItem41.PerformClick()
        Pump()
        Assert.Equal("12 Main St", before)
        Dim smith As DataRow = Customer(1)
        ' The values are trimmed before comparing; Zip keeps 62701 because only the mailing zip
        ' was changed.
        Assert.Equal({"99 New Rd", "PO Box 5", "62701", "62799", "Smith"}, {smith("AddLine1"), smith("MAddLine1"), smith("Zip"), smith("MZip"), smith("LastName")}.Select(Function(x) CStr(x).Trim()))
        ' The label uses the mailing address, "PO Box 5" and 62799, not the billing street.
        Assert.Equal({"John Smith", "PO Box 5", "Springfield, IL", "62799"}, label)
        Assert.Contains("Thank You: This customer's information has been updated", Shown)
    End Sub
End Class

'What the customer and label tests share: driving modal forms and reading the print preview.
Public MustInherit Class FormDriver
    Inherits GuardedTests

    'While form T is modal, runs act from the form's own message loop, so the dialogs act opens get answered.
    Protected Sub Drive(Of T As Form)(ByVal act As Action(Of T))
        ' A failing act is kept in thrown and its form disposed, which ends the modal wait, so the
        ' test moves on instead of hanging.
        OnForm(Of T)(Sub(f) f.BeginInvoke(New MethodInvoker(Sub()
                                                                 Try
                                                                     act(f)
                                                                 Catch ex As Exception
                                                                     thrown.Add(ex)
                                                                     f.Dispose()
                                                                 End Try
                                                             End Sub)))
    End Sub

    Protected Shared Function Items(ByVal list As ListBox) As List(Of String)
        ' Each item is turned into text with ToString, so lists of any item type compare as
        ' strings.
        Return list.Items.Cast(Of Object)().Select(Function(o) o.ToString()).ToList()
    End Function

    'The texts drawn on a page of the print-preview stand-in (the strings its drawing steps keep).
    Public Shared Function Drawn(ByVal ax As AxVIEWPR32Lib.AxViewPro, Optional ByVal page As Integer = 1) As List(Of String)
        Const all As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic
        ' The control's private pages field is read by reflection: it holds one list of drawing
        ' steps per page.
        Dim pages As IList = CType(GetType(AxVIEWPR32Lib.AxViewPro).GetField("pages", all).GetValue(ax), IList)
        Dim texts As New List(Of String)
        ' Pages count from 1 here, as in ShowPage and Replay, and a page past TotalPages throws.
        For Each op As [Delegate] In CType(pages(page - 1), IEnumerable)
            ' op.Target holds the variables that the step's lambda captured; only the steps from
            ' DrawAt capture a String, the drawn text, so pictures and lines add nothing and the
            ' texts come in drawing order.
            texts.AddRange(op.Target.GetType().GetFields(all).Where(Function(x) x.FieldType Is GetType(String)).Select(Function(x) CStr(x.GetValue(op.Target))))
        Next
        Return texts
    End Function

End Class
