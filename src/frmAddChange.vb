' Lets a user search customers by a chosen field, pick one from the match list, edit the details
' and save them back to the theCustomers table, then optionally print a mailing label. Load
' localizes the captions, reveals the group checkboxes named in GroupText and fills SearchList.
' Each keystroke in SearchText runs loadList, which fills List1 with entries ending in
' "|CustomerID" and selects the first one; that selection runs List1_SelectedIndexChanged, which
' copies the customer's row into the edit boxes. UpdateButn validates those boxes and writes them
' back using the ID after the pipe. The ignoreThis flag and lComingFrom decide when the shared
' TextChanged handler may move the caret.
Option Strict Off
Option Explicit On

Imports VIEWPR32Lib

Public Class frmAddChange
    ''' <summary>
    ''' Set by the KeyPress handler when Backspace is typed. The next call to the shared TextChanged
    ''' handler clears it and leaves the caret where it is. InfoText14 sets it but is not wired to
    ''' that handler, so a Backspace there stays pending until another wired box changes.
    ''' </summary>
    Dim lComingFrom As Boolean
    ''' <summary>
    ''' Set True only after a successful UPDATE. Load, a new search and a new list selection all set
    ''' it back to False.
    ''' </summary>
    Dim didIt As Boolean

    Private Sub ExitButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' closes the dialog box
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Disposing the form closes it without writing anything, so edits not already saved through
    ''' UpdateButn are dropped.
    ''' </summary>
    Private Sub OKButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButn.Click
        ignoreThis = False
        If ignoreThis = True Then
            ignoreThis = False
            Exit Sub
        End If
        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Runs in a fixed order: an address check, required-field checks, mailing fields copied when
    ''' there is one address, the UPDATE for the selected list entry, then the optional label print.
    ''' Any early Exit Sub leaves the database untouched.
    ''' </summary>
    Private Sub UpdateButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateButn.Click
        Dim answer As Integer
        Dim cmd As OleDb.OleDbCommand
        Dim custInfo() As String
        Dim msg As String
        Dim result As DialogResult

        ' A nonzero glbAddChg means separate billing and mailing addresses are shown. Only the
        ' first address lines are compared, so "12 MAIN ST" in both boxes triggers the prompt even
        ' if the cities differ. Yes returns focus to the mailing line; No saves both as entered.
        If glbAddChg <> 0 Then
            If InfoText9.Text = InfoText2.Text Then
                msg = "You had originally indicated that the BILLING and MAILING addresses would *not* be the same, but they appear to be..." & vbCrLf & vbCrLf
                msg = msg & "Would you like to return and edit the Addresses?" & vbCrLf & vbCrLf
                msg = msg & "(by choosing 'no', the 2 addresses WILL BE SAVED as the same.)"
                result = MsgBox(msg, MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Address Change")
                If result = vbYes Then
                    InfoText9.Focus()
                    ignoreThis = False
                    Exit Sub
                End If
            End If
        End If

        ' Check to make sure that the following fields HAVE BEEN COMPLETED...
        ' LAST NAME, FIRST NAME

        ' LAST NAME
        If InfoText0.Text.Length = 0 Then
            ' Only a truly empty box stops the save. A box holding just spaces has a nonzero
            ' length and passes, and the Trim in the UPDATE then stores it as blank. The first
            ' empty field in the order last name, first name, address, city, state, zip gets the
            ' message and focus.
            MsgBox("Please enter a last name", MsgBoxStyle.Information, "Sorry")
            InfoText0.Focus()
            Exit Sub
        End If

        ' FIRST NAME
        If InfoText1.Text.Length = 0 Then
            MsgBox("Please enter a first name", MsgBoxStyle.Information, "Sorry")
            InfoText1.Focus()
            Exit Sub
        End If


        ' ADDRESS LINE ONE (EVEN IF IT'S THE SAME AS MAILING)
        If InfoText2.Text.Length = 0 Then
            MsgBox("Please enter an address", MsgBoxStyle.Information, "Sorry")
            InfoText2.Focus()
            Exit Sub
        End If

        ' CITY (EVEN IF IT'S THE SAME AS MAILING)
        If InfoText4.Text.Length = 0 Then
            MsgBox("Please enter a city", MsgBoxStyle.Information, "Sorry")
            InfoText4.Focus()
            Exit Sub
        End If

        ' STATE (EVEN IF IT'S THE SAME AS MAILING)
        If InfoText5.Text.Length = 0 Then
            ' STATEStr and ZIPPOSTALStr are also the SearchList captions, so the prompt uses the
            ' same wording the user sees there.
            MsgBox("Please enter a " & STATEStr, MsgBoxStyle.Information, "Sorry")
            InfoText5.Focus()
            Exit Sub
        End If

        ' ZIP (EVEN IF IT'S THE SAME AS MAILING)
        If InfoText6.Text.Length = 0 Then
            MsgBox("Please enter a " & ZIPPOSTALStr & " code", MsgBoxStyle.Information, "Sorry")
            InfoText6.Focus()
            Exit Sub
        End If

        ' Raising ignoreThis makes the shared TextChanged handler return at once while the mailing
        ' boxes are filled in code.
        ignoreThis = True
        ' With one address (glbAddChg = 0), the mailing boxes are overwritten from the billing
        ' boxes. The mailing columns and the label below then always hold a copy of the billing
        ' address.
        If glbAddChg = 0 Then
            InfoText9.Text = InfoText2.Text
            InfoText10.Text = InfoText3.Text
            InfoText11.Text = InfoText4.Text
            InfoText12.Text = InfoText5.Text
            InfoText13.Text = InfoText6.Text
        End If
        ignoreThis = False


        ' if we have everything then update the reccord

        If List1.SelectedItem Is Nothing Then Exit Sub
        ' Entries built by loadList look like "SMITH, JOHN" + 100 spaces + "12 MAIN ST" + 5 spaces
        ' + "|42". Splitting on '|' gives custInfo(1) = "42", the CustomerID used in the WHERE
        ' clause.
        custInfo = List1.SelectedItem.ToString().Split("|"c)
        cmd = New OleDb.OleDbCommand

        ' Each text value has its single quotes doubled and is trimmed. A space is then added
        ' inside the closing quote, so O'Neil is written as 'O''Neil ' and every stored text ends
        ' in one space. Checkboxes become TRUE/FALSE literals, deleted is forced to False, and
        ' dateadded is set to the current time in MM/dd/yy hh:mm:ss tt form. The ID is not quoted,
        ' so it must be numeric.
        cmd.CommandText = "UPDATE [theCustomers] " & _
                                    " SET [Group1Chk]=" & IIf(GrpChk1.Checked = True, "TRUE", "FALSE") & ",  " & _
                                         "[Group2Chk]=" & IIf(GrpChk2.Checked = True, "TRUE", "FALSE") & ",  " & _
                                         "[Group3Chk]=" & IIf(GrpChk3.Checked = True, "TRUE", "FALSE") & ",  " & _
                                         "[Group4Chk]=" & IIf(GrpChk4.Checked = True, "TRUE", "FALSE") & ",  " & _
                                         "[Group5Chk]=" & IIf(GrpChk5.Checked = True, "TRUE", "FALSE") & ",  " & _
                                         "[Group6Chk]=" & IIf(GrpChk6.Checked = True, "TRUE", "FALSE") & ",  " & _
                                         "[subscriber]=" & IIf(SubscrChk.Checked = True, "TRUE", "FALSE") & ",  " & _
                                         "[lastname]='" & (InfoText0.Text.Replace("'", "''")).Trim() & " ', " & _
                                         "[firstname]='" & (InfoText1.Text.Replace("'", "''")).Trim() & " ', " & _
                                         "[addline1]='" & (InfoText2.Text.Replace("'", "''")).Trim() & " ', " & _
                                         "[addline2]='" & (InfoText3.Text.Replace("'", "''")).Trim() & " ', " & _
                                         "[city]='" & (InfoText4.Text.Replace("'", "''")).Trim() & " ', " & _
                                         "[state]='" & (InfoText5.Text.Replace("'", "''")).Trim() & " ', " & _
                                         "[zip]='" & (InfoText6.Text.Replace("'", "''")).Trim() & " ', " & _
                                         "[maddline1]='" & (InfoText9.Text.Replace("'", "''")).Trim() & " ', " & _
                                         "[maddline2]='" & (InfoText10.Text.Replace("'", "''")).Trim() & " ', " & _
                                         "[mcity]='" & (InfoText11.Text.Replace("'", "''")).Trim() & " ', " & _
                                         "[mstate]='" & (InfoText12.Text.Replace("'", "''")).Trim() & " ', " & _
                                         "[mzip]='" & (InfoText13.Text.Replace("'", "''")).Trim() & " ', " & _
                                         "[telephone]='" & (InfoText14.Text.Replace("'", "''")).Trim() & " ', " & _
                                         "[workphone]='" & (InfoText15.Text.Replace("'", "''")).Trim() & " ', " & _
                                         "[email]='" & (InfoText8.Text.Replace("'", "''")).Trim() & " ', " & _
                                         "[memodata]='" & (MemoText.Text.Replace("'", "''")).Trim() & " ', " & _
                                         "[deleted]=False, " & _
                                         "[dateadded]='" & Format(Now, "MM/dd/yy hh:mm:ss tt") & "'" & _
                                         " WHERE [CustomerID]=" & custInfo(1)

        ' The shared connection is used as it is. Nothing in this method opens or closes it.
        cmd.Connection = theDBClass.CustomerDBConn

        Try
            ' On any failure the message is shown and the method returns. didIt stays False and no
            ' label is offered.
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            answer = MsgBox("There was an ERROR Adding the new customer: " & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End Try
        didIt = True
        answer = MsgBox("This customer's information has been updated", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Thank You")
        ' The label always prints the mailing boxes (InfoText9–13). With one address, those were
        ' just copied from billing above.
        answer = MsgBox("Would you like to print a 'mailing label'?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Mailing Label")
        If answer = vbYes Then
            'set common info
            AxViewPro1.StartDoc()
            ' Landscape is used only when MFOrientation is exactly "LANDSCAPE"; any other value
            ' gives portrait.
            AxViewPro1.Orientation = IIf(MFOrientation = "LANDSCAPE", enumOrientation.FvpoLandscape, enumOrientation.FvpoPortrait)
            AxViewPro1.FontName = 3
            AxViewPro1.FontSize = 10
            AxViewPro1.FontBold = False
            AxViewPro1.FontItalic = False
            AxViewPro1.MarginBottom = 0
            AxViewPro1.MarginLeft = 0
            ' Right and top copy the left and bottom margins just set, so all four margins are 0.
            ' The label's position then comes only from the MFLOffset/MFTOffset starting point.
            AxViewPro1.MarginRight = AxViewPro1.MarginLeft
            AxViewPro1.MarginTop = AxViewPro1.MarginBottom
            AxViewPro1.CurrentX = MFLOffset
            AxViewPro1.CurrentY = MFTOffset

            AxViewPro1.Text = InfoText1.Text & " " & _
                        InfoText0.Text
            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 150
            AxViewPro1.Text = InfoText9.Text
            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 150
            ' A blank second address line is skipped, so it leaves no empty gap on the label.
            If InfoText10.Text <> "" Then
                AxViewPro1.Text = InfoText10.Text
                AxViewPro1.CurrentY = AxViewPro1.CurrentY + 150
            End If
            AxViewPro1.Text = InfoText11.Text & ", " & _
                        InfoText12.Text
            AxViewPro1.CurrentY = AxViewPro1.CurrentY + 150
            AxViewPro1.Text = InfoText13.Text

            ' The document is closed before printing. With PrintDialog set to none, pages 1
            ' through TotalPages print straight away with no dialog.
            AxViewPro1.EndDoc()
            AxViewPro1.CurrentPage = 1
            AxViewPro1.PrintDialog = enumPrintDialog.FvpdNone
            AxViewPro1.PrintPages(1, AxViewPro1.TotalPages)

        End If
    End Sub

    Private Sub frmAddChange_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The UI culture has to be set before the resource strings below are read, or the captions
        ' come out in the thread's previous language.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(useLanguage)
        OKButn.Text = My.Resources.myControls.ok
        UpdateButn.Text = My.Resources.myControls.Update_Info
        Label1.Text = My.Resources.myLabels.Find_A
        Label2.Text = My.Resources.myLabels.Using1
        GroupBox1.Text = My.Resources.myLabels.All_Current_Matches
        Label5.Text = My.Resources.myLabels.last
        Label6.Text = My.Resources.myLabels.first
        Me.Text = My.Resources.myLabels.frm_Customer_Address_Change
        Label15.Text = My.Resources.myLabels.email
        Label16.Text = My.Resources.myLabels.Phone
        Label17.Text = My.Resources.myLabels.Other_Daytime
        Label4.Text = My.Resources.myLabels.memo

        ' The wait cursor covers the GroupText read. Every path out of Load sets it back to
        ' Default.
        Cursor = Cursors.WaitCursor
        Me.Refresh()
        Dim answer As Integer
        Dim dstemp As DataSet

        didIt = False
        dstemp = New DataSet
        ' Only the first GroupText row is read. Each GroupNText that is neither null nor empty
        ' becomes the caption of GrpChkN and makes that box visible and unchecked. Empty entries
        ' leave their checkbox as it was.
        dstemp = theDBClass.getDatasetSubset(0, "Select * FROM [GroupText]", "")
        If theDBClass.DBErrorString <> "" Then
            ' On a read error, the main form's MenuItem1 is re-enabled and this form is disposed
            ' before the rest of Load runs.
            answer = MsgBox("There was an error retrieving the THE_GROUPTEXT: " & theDBClass.DBErrorString, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Sorry")
            frmMain.Form.MenuItem1.Enabled = True
            Me.Dispose()
            Cursor = Cursors.Default
            Exit Sub
        End If
        If dstemp Is Nothing = False Then
            If dstemp.Tables(0).Rows.Count <> 0 Then
                If Not IsDBNull(dstemp.Tables(0).Rows(0)("Group1Text")) AndAlso dstemp.Tables(0).Rows(0)("Group1Text") <> "" Then
                    GrpChk1.Text = dstemp.Tables(0).Rows(0)("Group1Text")
                    GrpChk1.Visible = True
                    GrpChk1.Checked = False
                End If
                If Not IsDBNull(dstemp.Tables(0).Rows(0)("Group2Text")) AndAlso dstemp.Tables(0).Rows(0)("Group2Text") <> "" Then
                    GrpChk2.Text = dstemp.Tables(0).Rows(0)("Group2Text")
                    GrpChk2.Visible = True
                    GrpChk2.Checked = False

                End If
                If Not IsDBNull(dstemp.Tables(0).Rows(0)("Group3Text")) AndAlso dstemp.Tables(0).Rows(0)("Group3Text") <> "" Then
                    GrpChk3.Text = dstemp.Tables(0).Rows(0)("Group3Text")
                    GrpChk3.Visible = True
                    GrpChk3.Checked = False

                End If
                If Not IsDBNull(dstemp.Tables(0).Rows(0)("Group4Text")) AndAlso dstemp.Tables(0).Rows(0)("Group4Text") <> "" Then
                    GrpChk4.Text = dstemp.Tables(0).Rows(0)("Group4Text")
                    GrpChk4.Visible = True
                    GrpChk4.Checked = False

                End If
                If Not IsDBNull(dstemp.Tables(0).Rows(0)("Group5Text")) AndAlso dstemp.Tables(0).Rows(0)("Group5Text") <> "" Then
                    GrpChk5.Text = dstemp.Tables(0).Rows(0)("Group5Text")
                    GrpChk5.Visible = True
                    GrpChk5.Checked = False

                End If
                If Not IsDBNull(dstemp.Tables(0).Rows(0)("Group6Text")) AndAlso dstemp.Tables(0).Rows(0)("Group6Text") <> "" Then
                    GrpChk6.Text = dstemp.Tables(0).Rows(0)("Group6Text")
                    GrpChk6.Visible = True
                    GrpChk6.Checked = False

                End If

                dstemp.Clear()
                dstemp.Dispose()
                dstemp = Nothing
            End If
        End If

        ' These captions must match the Case labels in loadList character for character. If one is
        ' renamed without the other, the search falls through with only the Deleted filter applied
        ' and lists every customer.
        SearchList.Items.Add("Last Name")
        SearchList.Items.Add("Address")
        SearchList.Items.Add("City")
        SearchList.Items.Add(STATEStr)
        SearchList.Items.Add(ZIPPOSTALStr)
        SearchList.Items.Add("Telephone")
        SearchList.Items.Add("Email Adddress")
        SearchList.Items.Add("Subscribers")
        ' The search field starts at "Last Name".
        SearchList.SelectedIndex = 0

        Me.Refresh()
        Cursor = Cursors.Default

        ' With a zero glbAddChg, MFrame stays hidden and one block serves as both billing and
        ' mailing address. Otherwise MFrame is shown and the two blocks get separate captions.
        If glbAddChg = 0 Then
            ' billing and mailing addresses are the same
            topLBL.Text = "Billing/Mailing Address"
        Else
            MFrame.Visible = True
            topLBL.Text = "Billing Address"
            botLbl.Text = "Mailing Address"
        End If
    End Sub

    ''' <summary>
    ''' Builds the WHERE clause as [Deleted]=False plus one filter chosen by the SearchList caption.
    ''' Last name, city, state, zip and telephone are prefix matches, while address and email match
    ''' anywhere in the field. Address, city, state and zip test both the billing and mailing
    ''' columns. For example, "SM" under Last Name adds [LastName] LIKE 'SM%'. Subscribers ignores
    ''' the typed text.
    ''' </summary>
    Sub loadList()

        List1.Items.Clear()

        Dim x As Integer
        Dim dsTemp As DataSet
        Dim SQLStr As String
        Dim tempstr As String


        tempstr = SearchText.Text
        ' Doubling quotes keeps a name such as O'BRIEN from ending the SQL string literal early.
        tempstr = tempstr.Replace("'", "''")
        SQLStr = " WHERE [Deleted]=False"
        Select Case SearchList.Text
            Case "Last Name"
                SQLStr = SQLStr & " and [LastName] LIKE '" & tempstr & "%'"
            Case "Address"
                SQLStr = SQLStr & " and ([AddLine1] LIKE '%" & tempstr & "%' or [MAddLine1] LIKE '%" & tempstr & "%')"
            Case "City"
                SQLStr = SQLStr & " and ([City] LIKE '" & tempstr & "%' or [MCity] LIKE '" & tempstr & "%')"
            Case STATEStr
                SQLStr = SQLStr & " and ([State] LIKE '" & tempstr & "%' or [MState] LIKE '" & tempstr & "%')"
            Case ZIPPOSTALStr
                SQLStr = SQLStr & " and ([Zip] LIKE '" & tempstr & "%' or [MZip] LIKE '" & tempstr & "%')"
            Case "Telephone"
                SQLStr = SQLStr & " and [Telephone] LIKE '" & tempstr & "%'"
            Case "Email Adddress"
                SQLStr = SQLStr & " and [email] LIKE '%" & tempstr & "%'"
            Case "Subscribers"
                SQLStr = SQLStr & " and [Subscriber]=True"
        End Select

        dsTemp = New DataSet
        ' Matches come back sorted by last name, and List1 shows them in that order.
        dsTemp = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers]" & SQLStr & " ORDER BY [LastName]", "")
        ' On a query error the method returns before the edit boxes are cleared. List1 has already
        ' been emptied at the top.
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End If
        If dsTemp Is Nothing = False Then
            If dsTemp.Tables(0).Rows.Count <> 0 Then
                For x = 0 To dsTemp.Tables(0).Rows.Count - 1
                    ' The entry format is the one UpdateButn and List1_SelectedIndexChanged depend
                    ' on: the text after the single "|" is the CustomerID.
                    List1.Items.Add(dsTemp.Tables(0).Rows(x)("Lastname") & ", " & dsTemp.Tables(0).Rows(x)("Firstname") & _
                                    Space(100) & dsTemp.Tables(0).Rows(x)("Addline1") & Space(5) & "|" & _
                                    dsTemp.Tables(0).Rows(x)("CustomerID"))
                Next
                dsTemp.Clear()
                dsTemp.Dispose()
                dsTemp = Nothing
            End If
        End If

        ' The edit boxes and checkboxes are cleared so no previous customer's data stays on
        ' screen. Selecting index 0 afterwards raises List1_SelectedIndexChanged, which refills
        ' them for the first match. With no matches they stay blank.
        InfoText0.Text = ""
        InfoText1.Text = ""
        InfoText2.Text = ""
        InfoText3.Text = ""
        InfoText4.Text = ""
        InfoText5.Text = ""
        InfoText6.Text = ""
        InfoText8.Text = ""
        InfoText9.Text = ""
        InfoText10.Text = ""
        InfoText11.Text = ""
        InfoText12.Text = ""
        InfoText13.Text = ""
        InfoText14.Text = ""
        InfoText15.Text = ""
        MemoText.Text = ""
        GrpChk1.Checked = False
        GrpChk2.Checked = False
        GrpChk3.Checked = False
        GrpChk4.Checked = False
        GrpChk5.Checked = False
        GrpChk6.Checked = False
        SubscrChk.Checked = False

        If List1.Items.Count > 0 Then
            List1.SelectedIndex = 0
        End If
    End Sub

    Private Sub SearchText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SearchText.KeyPress
        ' Every typed character is uppercased, so the search text and the LIKE patterns built from
        ' it are uppercase.
        e.KeyChar = Char.ToUpper(e.KeyChar)
    End Sub

    Private Sub SearchText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SearchText.TextChanged
        ' Emptying the box does not re-query, so the list keeps showing the last results.
        If SearchText.Text = "" Then
            Exit Sub
        End If
        If ignoreThis = True Then Exit Sub

        ' ignoreThis is raised while the caret is moved to the end, so this handler does not
        ' re-enter during that step.
        ignoreThis = True
        SearchText.SelectionStart = SearchText.TextLength + 1
        ignoreThis = False

        ' Every nonblank change runs a fresh database query and resets the selected customer.
        loadList()
        didIt = False
    End Sub

    Private Sub List1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles List1.SelectedIndexChanged
        Dim crypt As cypher
        Dim dsTemp As DataSet
        Dim tempArray() As String

        crypt = New cypher

        dsTemp = New DataSet

        didIt = False

        ' The index is -1 when loadList clears List1, and the handler returns before touching the
        ' edit boxes.
        If List1.SelectedIndex < 0 Then Exit Sub
        tempArray = List1.Items(List1.SelectedIndex).ToString.Split("|"c)

        ' CustIDText is first taken from the list entry and then overwritten from the fetched row.
        ' Both come from the same CustomerID.
        CustIDText = CInt(tempArray(1))

        dsTemp = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & tempArray(1), "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End If
        If dsTemp Is Nothing = False Then
            If dsTemp.Tables(0).Rows.Count <> 0 Then
                ' Last and first names are copied directly. The other text columns go through IIf,
                ' which turns DBNull into an empty string. Each assignment raises the shared
                ' TextChanged handler, which puts the caret at the end of that box.
                InfoText0.Text = dsTemp.Tables(0).Rows(0)("LastName")
                InfoText1.Text = dsTemp.Tables(0).Rows(0)("FirstName")
                CustIDText = dsTemp.Tables(0).Rows(0)("CustomerID")
                InfoText2.Text = IIf(dsTemp.Tables(0).Rows(0)("AddLine1") Is DBNull.Value, "", dsTemp.Tables(0).Rows(0)("AddLine1"))
                InfoText3.Text = IIf(dsTemp.Tables(0).Rows(0)("AddLine2") Is DBNull.Value, "", dsTemp.Tables(0).Rows(0)("AddLine2"))
                InfoText4.Text = IIf(dsTemp.Tables(0).Rows(0)("City") Is DBNull.Value, "", dsTemp.Tables(0).Rows(0)("City"))
                InfoText5.Text = IIf(dsTemp.Tables(0).Rows(0)("State") Is DBNull.Value, "", dsTemp.Tables(0).Rows(0)("State"))
                InfoText6.Text = IIf(dsTemp.Tables(0).Rows(0)("Zip") Is DBNull.Value, "", dsTemp.Tables(0).Rows(0)("Zip"))

                InfoText8.Text = IIf(dsTemp.Tables(0).Rows(0)("Email") Is DBNull.Value, "", dsTemp.Tables(0).Rows(0)("Email"))
                InfoText14.Text = IIf(dsTemp.Tables(0).Rows(0)("Telephone") Is DBNull.Value, "", dsTemp.Tables(0).Rows(0)("Telephone"))
                InfoText15.Text = IIf(dsTemp.Tables(0).Rows(0)("WorkPhone") Is DBNull.Value, "", dsTemp.Tables(0).Rows(0)("WorkPhone"))
                MemoText.Text = IIf(dsTemp.Tables(0).Rows(0)("MemoData") Is DBNull.Value, "", dsTemp.Tables(0).Rows(0)("MemoData"))

                InfoText9.Text = IIf(dsTemp.Tables(0).Rows(0)("MAddLine1") Is DBNull.Value, "", dsTemp.Tables(0).Rows(0)("MAddLine1"))
                InfoText10.Text = IIf(dsTemp.Tables(0).Rows(0)("MAddLine2") Is DBNull.Value, "", dsTemp.Tables(0).Rows(0)("MAddLine2"))
                InfoText11.Text = IIf(dsTemp.Tables(0).Rows(0)("MCity") Is DBNull.Value, "", dsTemp.Tables(0).Rows(0)("MCity"))
                InfoText12.Text = IIf(dsTemp.Tables(0).Rows(0)("MState") Is DBNull.Value, "", dsTemp.Tables(0).Rows(0)("MState"))
                InfoText13.Text = IIf(dsTemp.Tables(0).Rows(0)("MZip") Is DBNull.Value, "", dsTemp.Tables(0).Rows(0)("MZip"))


                ' The group and subscriber columns are assigned straight to Checked, so they are
                ' read as booleans.
                GrpChk1.Checked = dsTemp.Tables(0).Rows(0)("Group1Chk")
                GrpChk2.Checked = dsTemp.Tables(0).Rows(0)("Group2Chk")
                GrpChk3.Checked = dsTemp.Tables(0).Rows(0)("Group3Chk")
                GrpChk4.Checked = dsTemp.Tables(0).Rows(0)("Group4Chk")
                GrpChk5.Checked = dsTemp.Tables(0).Rows(0)("Group5Chk")
                GrpChk6.Checked = dsTemp.Tables(0).Rows(0)("Group6Chk")
                SubscrChk.Checked = dsTemp.Tables(0).Rows(0)("Subscriber")

                dsTemp.Clear()
                dsTemp.Dispose()
                dsTemp = Nothing
            End If
        End If

    End Sub
    ''' <summary>
    ''' After a typed change, the caret is put back at the end of the text. This is skipped while
    ''' ignoreThis is set or on the change that follows a Backspace, which clears lComingFrom.
    ''' InfoText6, 13, 14 and 15 are not wired to this handler.
    ''' </summary>
    Private Sub InfoText0_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles InfoText0.TextChanged, InfoText1.TextChanged, _
    InfoText2.TextChanged, InfoText3.TextChanged, InfoText4.TextChanged, InfoText5.TextChanged, _
    InfoText8.TextChanged, InfoText9.TextChanged, InfoText10.TextChanged, InfoText11.TextChanged, InfoText12.TextChanged
        Dim tmptxt As TextBox

        If ignoreThis = True Then Exit Sub

        If lComingFrom = True Then
            lComingFrom = False
            Exit Sub
        End If

        tmptxt = CType(sender, System.Windows.Forms.TextBox)
        If tmptxt.Text = "" Then
            Exit Sub
        End If
        tmptxt.SelectionStart = tmptxt.Text.Length

    End Sub

    ''' <summary>
    ''' Enter moves focus along three fixed chains and is always swallowed so it does not beep or
    ''' reach the box. The chains are 0→1→2→3→4→5→6, 8→14→15 and 9→10→11→12→13. InfoText6, 13 and 15
    ''' are not wired here, so Enter in them gets default handling.
    ''' </summary>
    Private Sub InfoText0_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles InfoText0.KeyPress, _
    InfoText1.KeyPress, _
    InfoText2.KeyPress, _
    InfoText3.KeyPress, _
    InfoText4.KeyPress, _
    InfoText5.KeyPress, _
    InfoText8.KeyPress, InfoText9.KeyPress, InfoText10.KeyPress, InfoText11.KeyPress, _
    InfoText12.KeyPress, InfoText14.KeyPress
        Dim tmpText As TextBox

        tmpText = CType(sender, System.Windows.Forms.TextBox)
        ' next line advances focus to next item in TAB ORDER (when a user presses ENTER)
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            Select Case tmpText.Name
                Case "InfoText0"
                    InfoText1.Focus()
                    e.Handled = True
                Case "InfoText1"
                    InfoText2.Focus()
                    e.Handled = True
                Case "InfoText2"
                    InfoText3.Focus()
                    e.Handled = True
                Case "InfoText3"
                    InfoText4.Focus()
                    e.Handled = True
                Case "InfoText4"
                    InfoText5.Focus()
                    e.Handled = True
                Case "InfoText5"
                    InfoText6.Focus()
                    e.Handled = True
                Case "InfoText8"
                    InfoText14.Focus()
                    e.Handled = True
                Case "InfoText14"
                    InfoText15.Focus()
                    e.Handled = True
                Case "InfoText9"
                    InfoText10.Focus()
                    e.Handled = True
                Case "InfoText10"
                    InfoText11.Focus()
                    e.Handled = True
                Case "InfoText11"
                    InfoText12.Focus()
                    e.Handled = True
                Case "InfoText12"
                    InfoText13.Focus()
                    e.Handled = True
                Case Else
                    e.Handled = True
            End Select
            Exit Sub
        End If

        ' remember a BACKSPACE so the next text change leaves the caret where it is
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Back) Then
            ' Marks this keystroke so the TextChanged it causes leaves the caret where the
            ' deletion happened.
            lComingFrom = True
        End If

        ' When IM_LRPAC is set, each typed character in the wired boxes is uppercased before it is
        ' inserted.
        If IM_LRPAC Then
            e.KeyChar = Char.ToUpper(e.KeyChar)
        End If


    End Sub

End Class
