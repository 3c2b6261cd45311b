''' <summary>
''' Collects a new customer or mailing-list entry, checks the required billing fields, inserts one
''' row into theCustomers, and then reads back the highest CustomerID into glbCustomerID. On load it
''' sets the captions for the current language, shows a group check box for each non-empty label in
''' GroupText, and reads a city#state#zip file into cityZips. Typing a city completes it from that
''' table, and leaving the city box fills state and zip. While Chk1 is checked, the billing boxes
''' InfoText2..6 are copied into the mailing boxes InfoText7..11, and the shared ignoreThis flag
''' stops the TextChanged handlers from re-entering each other during that copy. After saving, the
''' form passes the entry back to the caller named by comingFrom, opens a merchandise form, or
''' offers to print a mailing label.
''' </summary>
Public Class frmAddCustomer
    ''' <summary>
    ''' Lookup table indexed from 1 in both dimensions: row 1 holds the city, row 2 the state and
    ''' row 3 the zip, filled by the load loop and read by the city autocomplete and LostFocus
    ''' handlers.
    ''' </summary>
    Dim cityZips(3, 1000) As String
    ''' <summary>
    ''' Number of filled columns in cityZips; both lookup loops run 1 To this value.
    ''' </summary>
    Dim MAXcityZips As Integer
    ''' <summary>
    ''' Set when Backspace is typed in any entry box, and cleared by the next TextChanged on
    ''' InfoText4 or InfoText9. That one change then skips autocompletion, so deleting the selected
    ''' completed tail does not bring it straight back.
    ''' </summary>
    Private lcomingFrom As Boolean

    Private Sub frmAddCustomer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'for language translation
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(useLanguage)
        Me.Button2.Text = My.Resources.myControls.cancel
        Me.Button3.Text = My.Resources.myControls.ADD
        Me.Button1.Text = My.Resources.myControls.check_address_duplication
        Me.Text = My.Resources.myLabels.frm_ADD_NEW_CUSTOMER
        Me.Label3.Text = My.Resources.myLabels.Add_a_new_Mailing_List_or_Customer_entry
        Me.Label5.Text = My.Resources.myLabels.last
        Me.Label6.Text = My.Resources.myLabels.first
        Me.Label15.Text = My.Resources.myLabels.email
        Me.Label16.Text = My.Resources.myLabels.Phone
        Me.Label17.Text = My.Resources.myLabels.Other_Daytime
        Me.Label4.Text = My.Resources.myLabels.memo
        Me.Chk1.Text = My.Resources.myLabels.Make_Mailing
        Me.TabControl1.TabPages(0).Text = My.Resources.myLabels.Billing
        Me.TabControl1.TabPages(1).Text = My.Resources.myLabels.Mailing
        Me.DNMCheck.Text = My.Resources.myLabels.DO_NOT_MAIL
        Dim I As Integer
        Dim MyDataset As New DataSet
        ' Only the first row of GroupText is used; its Group1Text..Group6Text columns become the
        ' captions of GrpChk1..GrpChk6.
        MyDataset = theDBClass.getDatasetSubset(0, "Select * FROM [GroupText]", "")
        ' On a read error the form gives up before it is shown: it re-enables the main menu item
        ' and disposes itself.
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the THE_GROUPTEXT: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            frmMain.Form.MenuItem1.Enabled = True
            Me.Dispose()
            Me.Cursor = Cursors.Default
            Return
        End If
        If (Not MyDataset Is Nothing) Then
            If (MyDataset.Tables(0).Rows.Count <> 0) Then
                ' An empty label leaves its check box with its designer visibility, so only groups
                ' that have a name can be ticked.
                If (MyDataset.Tables(0).Rows(0)("Group1Text").ToString <> "") Then
                    Me.GrpChk1.Text = CStr(MyDataset.Tables(0).Rows(0)("Group1Text"))
                    Me.GrpChk1.Visible = True
                    Me.GrpChk1.Checked = False
                End If
                If (MyDataset.Tables(0).Rows(0)("Group2Text").ToString <> "") Then
                    Me.GrpChk2.Text = CStr(MyDataset.Tables(0).Rows(0)("Group2Text"))
                    Me.GrpChk2.Visible = True
                    Me.GrpChk2.Checked = False
                End If
                If (MyDataset.Tables(0).Rows(0)("Group3Text").ToString <> "") Then
                    Me.GrpChk3.Text = CStr(MyDataset.Tables(0).Rows(0)("Group3Text"))
                    Me.GrpChk3.Visible = True
                    Me.GrpChk3.Checked = False
                End If
                If (MyDataset.Tables(0).Rows(0)("Group4Text").ToString <> "") Then
                    Me.GrpChk4.Text = CStr(MyDataset.Tables(0).Rows(0)("Group4Text"))
                    Me.GrpChk4.Visible = True
                    Me.GrpChk4.Checked = False
                End If
                If (MyDataset.Tables(0).Rows(0)("Group5Text").ToString <> "") Then
                    Me.GrpChk5.Text = CStr(MyDataset.Tables(0).Rows(0)("Group5Text"))
                    Me.GrpChk5.Visible = True
                    Me.GrpChk5.Checked = False
                End If
                If (MyDataset.Tables(0).Rows(0)("Group6Text").ToString <> "") Then
                    Me.GrpChk6.Text = CStr(MyDataset.Tables(0).Rows(0)("Group6Text"))
                    Me.GrpChk6.Visible = True
                    Me.GrpChk6.Checked = False
                End If
                ' GoldCardChk is shown only when IM_PELRADOR is set, which matches the Add handler
                ' writing the GoldCard column only in that case.
                GoldCardChk.Checked = False
                GoldCardChk.Visible = False
                If IM_PELRADOR Then
                    GoldCardChk.Visible = True

                End If

                ' The dataset is released here only when it had rows.
                MyDataset.Clear()
                MyDataset.Dispose()
                MyDataset = Nothing
            End If
        End If

        Dim Myinput As System.IO.StreamReader
        I = 0
        ' Each usable line has the form city#state#zip and is split at its first two '#'. For
        ' example, "Springfield#IL#62701" fills cityZips(1,1)="Springfield", (2,1)="IL" and
        ' (3,1)="62701". A line with no '#' is skipped, and a line with only one '#' is undone by
        ' decrementing I, so the next line reuses that slot.
        If System.IO.File.Exists(Application.StartupPath & "\zipCodes.txt") Then

            Myinput = New System.IO.StreamReader(Application.StartupPath & "\zipCodes.txt")
            Dim Line As String
            Dim loc As Integer
            Line = Myinput.ReadLine()
            Do While Not Line Is Nothing
                loc = Line.IndexOf("#")
                If loc <> -1 Then
                    I = I + 1
                    ' Reading stops before any write past the array's upper column bound of 1000.
                    If I > 1000 Then Exit Do
                    cityZips(1, I) = Line.Substring(0, loc)
                    Line = Line.Substring(loc + 1)
                    loc = Line.IndexOf("#")
                    If loc <> -1 Then
                        cityZips(2, I) = Line.Substring(0, loc)
                        cityZips(3, I) = Line.Substring(loc + 1)
                    Else
                        I = I - 1
                    End If
                End If
                Line = Myinput.ReadLine()
            Loop
            Myinput.Close()
        End If
        MAXcityZips = I
        DNMCheck.Checked = False
        Me.Label9.Text = STATEStr
        Me.Label10.Text = ZIPPOSTALStr
        Me.Label12.Text = STATEStr
        Me.Label11.Text = ZIPPOSTALStr
        ' The mailing tab starts locked and is unlocked only when Chk1 is unchecked.
        TabControl1.TabPages(1).Enabled = False
    End Sub

    ''' <summary>
    ''' Cancel resets glbCustomerID to 0 so the caller sees no new customer. When the form was not
    ''' opened from the main menu, it also clears the name boxes and subscriber tick on the selling
    ''' form that opened it. Errors from those forms are swallowed so that the form always closes.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        glbCustomerID = 0
        If fromMainMenu Then
            Me.Dispose()
            Return
        End If
        Try
            If (comingFrom = "SELL") Then
                frmSell.form.LNameText.Text = ""
                frmSell.form.FNameText.Text = ""
                frmSell.form.SubscrChk.Checked = False
            End If
            If (comingFrom = "PKGSELL") Then
                frmSellPKG.Form.LNameText.Text = ""
                frmSellPKG.Form.FNameText.Text = ""
                frmSellPKG.Form.SubscrChk.Checked = False
            End If
        Catch ex As Exception

        End Try
        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Checking Chk1 locks the mailing tab and copies billing into mailing (address 1, address 2,
    ''' city, state, zip). ignoreThis is raised around the copy so that the TextChanged handlers on
    ''' the mailing boxes do not run autocomplete or copy again.
    ''' </summary>
    Private Sub Chk1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chk1.CheckedChanged
        If (Me.Chk1.Checked) Then
            Me.TabControl1.TabPages(1).Enabled = False
            ignoreThis = True
            Me.InfoText7.Text = Me.InfoText2.Text
            Me.InfoText8.Text = Me.InfoText3.Text
            Me.InfoText9.Text = Me.InfoText4.Text
            Me.InfoText10.Text = Me.InfoText5.Text
            Me.InfoText11.Text = Me.InfoText6.Text
            ignoreThis = False
        Else
            Me.TabControl1.TabPages(1).Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Inserts dashes into the phone boxes (InfoText13 is saved as telephone, InfoText14 as
    ''' workphone). Typing "555" becomes "555-", and "555-123" becomes "555-123-". Setting Text
    ''' raises TextChanged again at length 4 or 8, which matches neither test, so the handler does
    ''' not loop. The caret is moved to the end so typing continues after the dash.
    ''' </summary>
    Private Sub InfoText14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InfoText14.TextChanged, InfoText13.TextChanged
        Dim lTextBox As TextBox
        lTextBox = CType(sender, TextBox)
        If (lTextBox.TextLength = 3 Or lTextBox.TextLength = 7) Then
            lTextBox.Text = lTextBox.Text & "-"
            lTextBox.SelectionStart = lTextBox.TextLength
        End If
    End Sub

    ''' <summary>
    ''' Completes the billing or mailing city from cityZips as the user types, then mirrors billing
    ''' into mailing when Chk1 is checked. The three early returns skip one change after Backspace,
    ''' changes made by code under ignoreThis, and an empty box.
    ''' </summary>
    Private Sub InfoText4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InfoText4.TextChanged, InfoText9.TextChanged
        If (lcomingFrom) Then
            lcomingFrom = False
            Return
        End If
        If (ignoreThis) Then Return
        Dim lTextBox As TextBox
        lTextBox = CType(sender, TextBox)
        If (lTextBox.Text = "") Then Return
        Dim i As Integer
        Dim textLen As Integer

        ' The first entry whose upper-cased city starts with the typed text wins. The comparison
        ' is case-sensitive against the upper-cased city, so only upper-case input matches;
        ' KeyPress upper-cases keys when IM_PELRADOR is set. For example, typed "SPR" with entry
        ' "Springfield" becomes "SPRINGFIELD" with the caret after "SPR" and the added tail
        ' selected, so the next keystroke replaces the tail.
        For i = 1 To MAXcityZips
            ' Only cities longer than the typed text are tried, which also keeps the Substring
            ' inside the city's length.
            If cityZips(1, i).Length > lTextBox.TextLength Then
                If lTextBox.Text = cityZips(1, i).ToUpper.Substring(0, lTextBox.Text.Length) Then
                    ' ignoreThis stops the Text assignment below from re-entering this handler and
                    ' the mirror handler.
                    ignoreThis = True
                    textLen = lTextBox.Text.Length()
                    lTextBox.Text = cityZips(1, i).ToUpper
                    lTextBox.SelectionStart = textLen
                    lTextBox.SelectionLength = lTextBox.Text.Length()
                    ignoreThis = False
                    Exit For
                End If
            End If
        Next
        ' The mirror copy runs under ignoreThis so that writing InfoText9 does not start
        ' autocomplete on the mailing city.
        ignoreThis = True
        If (Me.Chk1.Checked) Then
            Me.InfoText7.Text = Me.InfoText2.Text
            Me.InfoText8.Text = Me.InfoText3.Text
            Me.InfoText9.Text = Me.InfoText4.Text
            Me.InfoText10.Text = Me.InfoText5.Text
            Me.InfoText11.Text = Me.InfoText6.Text
        End If
        ignoreThis = False
    End Sub

    Private Sub InfoText4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles InfoText0.KeyPress, InfoText1.KeyPress, InfoText2.KeyPress, InfoText3.KeyPress, InfoText5.KeyPress, InfoText7.KeyPress, _
                     InfoText8.KeyPress, InfoText12.KeyPress, InfoText6.KeyPress, InfoText4.KeyPress, InfoText9.KeyPress, InfoText10.KeyPress, InfoText11.KeyPress, _
                     InfoText13.KeyPress, InfoText14.KeyPress
        Dim lTextBox As TextBox
        lTextBox = CType(sender, TextBox)
        If (e.KeyChar = Chr(13) Or e.KeyChar = Chr(9)) Then
            ' 'enter' and TAB move on to the next field
            If (lTextBox.Name = "InfoText0") Then
                Me.InfoText1.Focus()
                e.Handled = True
                Return
            End If
            If (lTextBox.Name = "InfoText1") Then
                Me.InfoText2.Focus()
                e.Handled = True
                Return
            End If
            If (lTextBox.Name = "InfoText2") Then
                Me.InfoText4.Focus()
                e.Handled = True
                Return
            End If
            If (lTextBox.Name = "InfoText3") Then
                Me.InfoText4.Focus()
                e.Handled = True
                Return
            End If
            If (lTextBox.Name = "InfoText4") Then
                Me.InfoText5.Focus()
                e.Handled = True
                Return
            End If
            If (lTextBox.Name = "InfoText5") Then
                Me.InfoText6.Focus()
                e.Handled = True
                Return
            End If
            If (lTextBox.Name = "InfoText6") Then
                Me.InfoText13.Focus()
                e.Handled = True
                Return
            End If
            If (lTextBox.Name = "InfoText12") Then
                Me.InfoText13.Focus()
                e.Handled = True
                Return
            End If
            If (lTextBox.Name = "InfoText13") Then
                Me.InfoText14.Focus()
                e.Handled = True
                Return
            End If
            If (lTextBox.Name = "InfoText14") Then
                Me.Button3.Focus()
                e.Handled = True
                Return
            End If

            If (lTextBox.Name = "InfoText7") Then
                Me.InfoText8.Focus()
                e.Handled = True
                Return
            End If
            If (lTextBox.Name = "InfoText8") Then
                Me.InfoText9.Focus()
                e.Handled = True
                Return
            End If
            If (lTextBox.Name = "InfoText9") Then
                Me.InfoText10.Focus()
                e.Handled = True
                Return
            End If
            If (lTextBox.Name = "InfoText10") Then
                Me.InfoText11.Focus()
                e.Handled = True
                Return
            End If
            If (lTextBox.Name = "InfoText11") Then
                Me.InfoText12.Focus()
                e.Handled = True
                Return
            End If
            If (lTextBox.Name = "InfoText12") Then
                Me.InfoText13.Focus()
                e.Handled = True
                Return
            End If
            If (lTextBox.Name = "InfoText13") Then
                Me.InfoText14.Focus()
                e.Handled = True
                Return
            End If
            If (lTextBox.Name = "InfoText14") Then
                Me.Button3.Focus()
                e.Handled = True
                Return
            End If
            ' Enter or Tab is swallowed even when no rule above matched.
            e.Handled = True
            Return
        End If
        ' Backspace arms lcomingFrom so that the next city TextChanged does not re-complete the
        ' text just deleted.
        If e.KeyChar = ControlChars.Back Then
            lcomingFrom = True
        End If
        ' With IM_PELRADOR set, every typed character is upper-cased before it reaches the box.
        If (IM_PELRADOR) Then
            e.KeyChar = Char.ToUpper(e.KeyChar)
        End If
    End Sub

    ''' <summary>
    ''' When focus leaves a city box, an exact case-insensitive match fills the state and zip boxes
    ''' of the same tab in upper case and moves focus to the state box. The loop does not stop at
    ''' the first hit, so the last matching entry in the file wins.
    ''' </summary>
    Private Sub InfoText10_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles InfoText4.LostFocus, InfoText9.LostFocus
        Dim lTextBox As TextBox
        lTextBox = CType(sender, TextBox)
        If (lTextBox.Text = "") Then Return
        Dim i As Integer
        For i = 1 To MAXcityZips
            If (lTextBox.Text.ToUpper = cityZips(1, i).ToUpper) Then
                If (lTextBox.Name = "InfoText4") Then
                    Me.InfoText5.Text = cityZips(2, i).ToUpper
                    Me.InfoText6.Text = cityZips(3, i).ToUpper
                    Me.InfoText5.Focus()
                Else
                    Me.InfoText10.Text = cityZips(2, i).ToUpper
                    Me.InfoText11.Text = cityZips(3, i).ToUpper
                    Me.InfoText10.Focus()
                End If
            End If
        Next
        ' Mirrors billing into mailing again, because the state and zip filled above changed
        ' InfoText5 and InfoText6.
        If (Me.Chk1.Checked) Then
            Me.InfoText7.Text = Me.InfoText2.Text
            Me.InfoText8.Text = Me.InfoText3.Text
            Me.InfoText9.Text = Me.InfoText4.Text
            Me.InfoText10.Text = Me.InfoText5.Text
            Me.InfoText11.Text = Me.InfoText6.Text
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If Me.InfoText0.Text.Length = 0 Then
            MsgBox("Please enter a last name", MsgBoxStyle.Information, "Sorry")
            Me.InfoText0.Focus()
            Return
        End If
        If Me.InfoText1.Text.Length = 0 Then
            Me.InfoText1.Text = ""
        End If
        If Me.InfoText2.Text.Length = 0 Then
            MsgBox("Please enter an address", MsgBoxStyle.Information, "Sorry")
            Me.InfoText2.Focus()
            Return
        End If
        If Me.InfoText4.Text.Length = 0 Then
            MsgBox("Please enter a city", MsgBoxStyle.Information, "Sorry")
            Me.InfoText4.Focus()
            Return
        End If
        If Me.InfoText5.Text.Length = 0 Then
            MsgBox("Please enter a state", MsgBoxStyle.Information, "Sorry")
            Me.InfoText5.Focus()
            Return
        End If
        If Me.InfoText6.Text.Length = 0 Then
            MsgBox("Please enter a zip", MsgBoxStyle.Information, "Sorry")
            Me.InfoText6.Focus()
            Return
        End If
        Dim myQuery As System.Data.OleDb.OleDbCommand
        Dim MyDataset As DataSet
        Dim RetVal As Integer
        myQuery = New OleDb.OleDbCommand
        ' Every single quote is doubled in place so that the text can sit inside the quoted SQL
        ' literals below; for example, O'Brien becomes O''Brien. ignoreThis keeps these writes
        ' from starting autocomplete or mirroring.
        ignoreThis = True
        Me.MemoText.Text = Me.MemoText.Text.Replace("'", "''")
        Me.InfoText0.Text = Me.InfoText0.Text.Replace("'", "''")
        Me.InfoText1.Text = Me.InfoText1.Text.Replace("'", "''")
        Me.InfoText2.Text = Me.InfoText2.Text.Replace("'", "''")
        Me.InfoText3.Text = Me.InfoText3.Text.Replace("'", "''")
        Me.InfoText4.Text = Me.InfoText4.Text.Replace("'", "''")
        Me.InfoText5.Text = Me.InfoText5.Text.Replace("'", "''")
        Me.InfoText6.Text = Me.InfoText6.Text.Replace("'", "''")
        Me.InfoText7.Text = Me.InfoText7.Text.Replace("'", "''")
        Me.InfoText8.Text = Me.InfoText8.Text.Replace("'", "''")
        Me.InfoText9.Text = Me.InfoText9.Text.Replace("'", "''")
        Me.InfoText10.Text = Me.InfoText10.Text.Replace("'", "''")
        Me.InfoText11.Text = Me.InfoText11.Text.Replace("'", "''")
        Me.InfoText12.Text = Me.InfoText12.Text.Replace("'", "''")
        Me.InfoText13.Text = Me.InfoText13.Text.Replace("'", "''")
        Me.InfoText14.Text = Me.InfoText14.Text.Replace("'", "''")
        ignoreThis = False
        ' The two INSERTs differ only in the GoldCard column. Values map as InfoText0 last name, 1
        ' first name, 2..6 billing address, city, state and zip, 7..11 the mailing equivalents, 13
        ' telephone, 14 work phone and 12 email. Check boxes become TRUE/FALSE literals, deleted
        ' is FALSE, and dateadded is the current time as text in MM/dd/yy hh:mm:ss tt form.
        If IM_PELRADOR Then
            myQuery.CommandText = "INSERT INTO [theCustomers] ([DoNotMail], [Group1Chk], [Group2Chk], [Group3Chk], [Group4Chk], [Group5Chk], [Group6Chk], [GoldCard], [subscriber],[lastname], [firstname], [addline1], [addline2], [city], [state], [zip], [maddline1], [maddline2], [mcity], [mstate], [mzip], [telephone], [workphone], [email], [memodata], [deleted], [dateadded]) VALUES (" _
            & IIf(Me.DNMCheck.Checked, "TRUE", "FALSE") & ", " _
            & IIf(Me.GrpChk1.Checked, "TRUE", "FALSE") & ", " _
            & IIf(Me.GrpChk2.Checked, "TRUE", "FALSE") & ", " _
            & IIf(Me.GrpChk3.Checked, "TRUE", "FALSE") & ", " _
            & IIf(Me.GrpChk4.Checked, "TRUE", "FALSE") & ", " _
            & IIf(Me.GrpChk5.Checked, "TRUE", "FALSE") & ", " _
            & IIf(Me.GrpChk6.Checked, "TRUE", "FALSE") & ", " _
            & IIf(Me.GoldCardChk.Checked, "TRUE", "FALSE") & ", " _
            & IIf(Me.SubscrChk.Checked, "TRUE", "FALSE") & ", '" _
            & Me.InfoText0.Text.Trim & "', '" _
            & Me.InfoText1.Text.Trim & "', '" _
            & Me.InfoText2.Text.Trim & "', '" _
            & Me.InfoText3.Text.Trim & "', '" _
            & Me.InfoText4.Text.Trim & "', '" _
            & Me.InfoText5.Text.Trim & "', '" _
            & Me.InfoText6.Text.Trim & "', '" _
            & Me.InfoText7.Text.Trim & "', '" _
            & Me.InfoText8.Text.Trim & "', '" _
            & Me.InfoText9.Text.Trim & "', '" _
            & Me.InfoText10.Text.Trim & "', '" _
            & Me.InfoText11.Text.Trim & "', '" _
            & Me.InfoText13.Text.Trim & "', '" _
            & Me.InfoText14.Text.Trim & "', '" _
            & Me.InfoText12.Text.Trim & "', '" _
            & Me.MemoText.Text & "', " _
            & "FALSE,'" & Format(Now, "MM/dd/yy hh:mm:ss tt") & "')"
        Else
            myQuery.CommandText = "INSERT INTO [theCustomers] ([DoNotMail], [Group1Chk], [Group2Chk], [Group3Chk], [Group4Chk], [Group5Chk], [Group6Chk], [subscriber],[lastname], [firstname], [addline1], [addline2], [city], [state], [zip], [maddline1], [maddline2], [mcity], [mstate], [mzip], [telephone], [workphone], [email], [memodata], [deleted], [dateadded]) VALUES (" _
            & IIf(Me.DNMCheck.Checked, "TRUE", "FALSE") & ", " _
            & IIf(Me.GrpChk1.Checked, "TRUE", "FALSE") & ", " _
            & IIf(Me.GrpChk2.Checked, "TRUE", "FALSE") & ", " _
            & IIf(Me.GrpChk3.Checked, "TRUE", "FALSE") & ", " _
            & IIf(Me.GrpChk4.Checked, "TRUE", "FALSE") & ", " _
            & IIf(Me.GrpChk5.Checked, "TRUE", "FALSE") & ", " _
            & IIf(Me.GrpChk6.Checked, "TRUE", "FALSE") & ", " _
            & IIf(Me.SubscrChk.Checked, "TRUE", "FALSE") & ", '" _
            & Me.InfoText0.Text.Trim & "', '" _
            & Me.InfoText1.Text.Trim & "', '" _
            & Me.InfoText2.Text.Trim & "', '" _
            & Me.InfoText3.Text.Trim & "', '" _
            & Me.InfoText4.Text.Trim & "', '" _
            & Me.InfoText5.Text.Trim & "', '" _
            & Me.InfoText6.Text.Trim & "', '" _
            & Me.InfoText7.Text.Trim & "', '" _
            & Me.InfoText8.Text.Trim & "', '" _
            & Me.InfoText9.Text.Trim & "', '" _
            & Me.InfoText10.Text.Trim & "', '" _
            & Me.InfoText11.Text.Trim & "', '" _
            & Me.InfoText13.Text.Trim & "', '" _
            & Me.InfoText14.Text.Trim & "', '" _
            & Me.InfoText12.Text.Trim & "', '" _
            & Me.MemoText.Text & "', " _
            & "FALSE,'" & Format(Now, "MM/dd/yy hh:mm:ss tt") & "')"
        End If
        ' If the insert fails, the message is shown and the form stays open with the entered data.
        myQuery.Connection = theDBClass.CustomerDBConn
        Try
            myQuery.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("There was an ERROR Adding the new customer: " & ex.Message, MsgBoxStyle.Information, "Sorry")
            Return
        End Try

        MyDataset = New DataSet
        ' The new record's ID is taken as the highest CustomerID in the table and stored in
        ' glbCustomerID for the calling form.
        MyDataset = theDBClass.getDatasetSubset(0, "Select MAX([CustomerID]) AS [theMAX] FROM [theCustomers]", "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the Newly Added ID: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Return
        End If
        If (Not MyDataset Is Nothing) Then
            If (MyDataset.Tables(0).Rows.Count <> 0) Then
                glbCustomerID = CLng(MyDataset.Tables(0).Rows(0)("theMAX"))
            End If
        End If
        ' Sends the saved names back to the form named by comingFrom. For MERCH it fills
        ' frmMerchandise with "First Last", both address lines, city, state, zip, email and
        ' telephone, and that form's InfoText3 receives the zip.
        If fromMainMenu = False Then
            If (comingFrom = "SELL") Then
                frmSell.form.LNameText.Text = Me.InfoText0.Text.Trim
                frmSell.form.FNameText.Text = Me.InfoText1.Text.Trim
                frmSell.form.SubscrChk.Checked = Me.SubscrChk.Checked
            ElseIf (comingFrom = "PKGSELL") Then
                frmSellPKG.Form.LNameText.Text = Me.InfoText0.Text.Trim
                frmSellPKG.Form.FNameText.Text = Me.InfoText1.Text.Trim
                frmSellPKG.Form.SubscrChk.Checked = Me.SubscrChk.Checked
            ElseIf (comingFrom = "MERCH") Then
                frmMerchandise.CustomerText0.Text = Me.InfoText1.Text & " " & Me.InfoText0.Text
                frmMerchandise.CustomerText1.Text = Me.InfoText2.Text
                frmMerchandise.CustomerText2.Text = Me.InfoText3.Text
                frmMerchandise.CustomerText3.Text = Me.InfoText4.Text
                frmMerchandise.CustomerText4.Text = Me.InfoText5.Text
                frmMerchandise.CustomerText5.Text = Me.InfoText6.Text
                frmMerchandise.CustomerText6.Text = Me.InfoText12.Text
                frmMerchandise.CustomerText7.Text = Me.InfoText13.Text

                frmMerchandise.InfoText0.Text = Me.InfoText0.Text
                frmMerchandise.InfoText1.Text = Me.InfoText1.Text
                frmMerchandise.InfoText2.Text = Me.InfoText2.Text
                frmMerchandise.InfoText3.Text = Me.InfoText6.Text

            End If
        End If
        ' When doGiftCard is 2, a new frmMerchandise is filled with the same data and shown
        ' modally. This form then closes without offering a label.
        If (doGiftCard = 2) Then
            ' this is coming from 2nd screen of frmMerchandise             
            Dim MerchandisFrom As New frmMerchandise
            MerchandisFrom.CustomerText0.Text = Me.InfoText1.Text & " " & Me.InfoText0.Text
            MerchandisFrom.CustomerText1.Text = Me.InfoText2.Text
            MerchandisFrom.CustomerText2.Text = Me.InfoText3.Text
            MerchandisFrom.CustomerText3.Text = Me.InfoText4.Text
            MerchandisFrom.CustomerText4.Text = Me.InfoText5.Text
            MerchandisFrom.CustomerText5.Text = Me.InfoText6.Text
            MerchandisFrom.CustomerText6.Text = Me.InfoText12.Text
            MerchandisFrom.CustomerText7.Text = Me.InfoText13.Text

            MerchandisFrom.InfoText0.Text = Me.InfoText0.Text
            MerchandisFrom.InfoText1.Text = Me.InfoText1.Text
            MerchandisFrom.InfoText2.Text = Me.InfoText2.Text
            MerchandisFrom.InfoText3.Text = Me.InfoText6.Text

            MerchandisFrom.ShowDialog()
            Me.Dispose()
            Return

        End If

        ' The label uses the mailing boxes InfoText7..11, which match billing when Chk1 is
        ' checked. It starts at MFLOffset/MFTOffset with zero margins, and each line is placed 150
        ' units below the previous one.
        RetVal = MsgBox("Would you like to print a 'mailing label'?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Mailing Label")
        If RetVal = MsgBoxResult.Yes Then
            Me.AxViewPro1.StartDoc()
            Me.AxViewPro1.Orientation = IIf(MFOrientation = "LANDSCAPE", 1, 0)
            Me.AxViewPro1.FontName = 3
            Me.AxViewPro1.FontSize = 10
            Me.AxViewPro1.FontBold = False
            Me.AxViewPro1.FontItalic = False
            Me.AxViewPro1.MarginBottom = 0
            Me.AxViewPro1.MarginLeft = 0
            Me.AxViewPro1.MarginRight = Me.AxViewPro1.MarginLeft
            Me.AxViewPro1.MarginTop = Me.AxViewPro1.MarginBottom
            Me.AxViewPro1.CurrentX = MFLOffset
            Me.AxViewPro1.CurrentY = MFTOffset
            Me.AxViewPro1.Text = InfoText1.Text & " " & InfoText0.Text
            Me.AxViewPro1.CurrentY = Me.AxViewPro1.CurrentY + 150
            Me.AxViewPro1.Text = InfoText7.Text
            Me.AxViewPro1.CurrentY = Me.AxViewPro1.CurrentY + 150
            If (InfoText8.Text <> "") Then
                Me.AxViewPro1.Text = InfoText8.Text
                Me.AxViewPro1.CurrentY = Me.AxViewPro1.CurrentY + 150
            End If
            ' City and state share one line, separated by a comma, and the zip goes on the last
            ' line.
            Me.AxViewPro1.Text = InfoText9.Text & ", " & InfoText10.Text
            Me.AxViewPro1.CurrentY = Me.AxViewPro1.CurrentY + 150
            Me.AxViewPro1.Text = InfoText11.Text
            Me.AxViewPro1.EndDoc()
            Me.AxViewPro1.CurrentPage = 1
            ' All pages print at once without showing a print dialog.
            Me.AxViewPro1.PrintDialog = VIEWPR32Lib.enumPrintDialog.PrintDialogHide
            Me.AxViewPro1.PrintPages(1, Me.AxViewPro1.TotalPages)
        End If
        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Keeps the mailing boxes in step with billing while Chk1 is checked. It is wired to the
    ''' mailing boxes too, so the copy's own writes would re-enter it without ignoreThis; with the
    ''' flag set they return at once.
    ''' </summary>
    Private Sub InfoText2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InfoText2.TextChanged, InfoText3.TextChanged, InfoText5.TextChanged, InfoText6.TextChanged, InfoText7.TextChanged, InfoText8.TextChanged, InfoText10.TextChanged, InfoText11.TextChanged, InfoText12.TextChanged, InfoText13.TextChanged, InfoText14.TextChanged
        If (ignoreThis) Then Return
        ignoreThis = True
        If (Me.Chk1.Checked) Then
            Me.InfoText7.Text = Me.InfoText2.Text
            Me.InfoText8.Text = Me.InfoText3.Text
            Me.InfoText9.Text = Me.InfoText4.Text
            Me.InfoText10.Text = Me.InfoText5.Text
            Me.InfoText11.Text = Me.InfoText6.Text
        End If
        ignoreThis = False
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim RetVal As DialogResult

        ' first email, then billing address, then mailing address
        If Me.InfoText12.Text <> "" Then
            Dim MyDataset1 As New DataSet
            ' Single quotes in the email are doubled so that the value stays inside its SQL
            ' literal.
            MyDataset1 = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [Email]='" + Me.InfoText12.Text.Replace("'", "''") + "' and [Deleted]=False", "")
            If (theDBClass.DBErrorString <> "") Then
                MsgBox("There was an error retrieving the CUSTOMER data: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Return
            End If
            If (MyDataset1 IsNot Nothing) Then
                If (MyDataset1.Tables(0).Rows.Count <> 0) Then
                    RetVal = MsgBox("This email address already exists..." & vbCrLf & vbCrLf _
                     & "Click 'OK' to bring up details, 'CANCEL' to continue", MsgBoxStyle.Information + MsgBoxStyle.OkCancel, "Duplicate Email Address")
                    If (RetVal = Windows.Forms.DialogResult.OK) Then
                        Dim MyForm As New frmCustomerInfo

                        Dim I As Integer
                        For I = 0 To MyDataset1.Tables(0).Rows.Count - 1
                            ' Each item is "Last, First", then 100 spaces and "|" and the
                            ' CustomerID, so the ID sits after the "|" out of the visible width.
                            MyForm.List1.Items.Add(MyDataset1.Tables(0).Rows(I)("LastName") & ", " & MyDataset1.Tables(0).Rows(I)("FirstName") & Space(100) & "|" & MyDataset1.Tables(0).Rows(I)("CustomerID"))
                        Next
                        MyForm.ShowDialog()
                    End If
                    MyDataset1.Clear()
                    MyDataset1.Dispose()
                    MyDataset1 = Nothing
                End If
            End If
        End If
        Dim myValue As String
        Dim pathList As String()

        If Me.InfoText2.Text <> "" Then
            ' Only the first two space-separated words are matched as a prefix. For example, "123
            ' Main Street" is searched as LIKE '123 Main%', so "123 Main St" also counts as a
            ' duplicate.
            pathList = Me.InfoText2.Text.Split(New Char() {" "c})
            myValue = pathList(0).Trim & " " & pathList(1).Trim

            Dim MyDataset1 As New DataSet
            MyDataset1 = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [AddLine1] LIKE '" + myValue.Replace("'", "''") + "%' and [Deleted]=False", "")
            If (theDBClass.DBErrorString <> "") Then
                MsgBox("There was an error retrieving the CUSTOMER data: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Return
            End If
            If (MyDataset1 IsNot Nothing) Then
                If (MyDataset1.Tables(0).Rows.Count <> 0) Then
                    RetVal = MsgBox("This Billing address already exists..." & vbCrLf & vbCrLf _
                     & "Click 'OK' to bring up details, 'CANCEL' to continue", MsgBoxStyle.Information + MsgBoxStyle.OkCancel, "Duplicate Email Address")
                    If (RetVal = Windows.Forms.DialogResult.OK) Then
                        Dim MyForm As New frmCustomerInfo

                        Dim I As Integer
                        For I = 0 To MyDataset1.Tables(0).Rows.Count - 1
                            MyForm.List1.Items.Add(MyDataset1.Tables(0).Rows(I)("LastName") & ", " & MyDataset1.Tables(0).Rows(I)("FirstName") & Space(100) & "|" & MyDataset1.Tables(0).Rows(I)("CustomerID"))
                        Next
                        MyForm.ShowDialog()
                    End If
                    MyDataset1.Clear()
                    MyDataset1.Dispose()
                    MyDataset1 = Nothing
                End If
            End If
        End If
        If Me.InfoText7.Text <> "" Then
            pathList = Me.InfoText7.Text.Split(New Char() {" "c})
            myValue = pathList(0).Trim & " " & pathList(1).Trim

            Dim MyDataset1 As New DataSet
            MyDataset1 = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [MAddLine1] LIKE '" + myValue.Replace("'", "''") + "%' and [Deleted]=False", "")
            If (theDBClass.DBErrorString <> "") Then
                MsgBox("There was an error retrieving the CUSTOMER data: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Return
            End If
            If (MyDataset1 IsNot Nothing) Then
                If (MyDataset1.Tables(0).Rows.Count <> 0) Then
                    RetVal = MsgBox("This Mailing address already exists..." & vbCrLf & vbCrLf _
                     & "Click 'OK' to bring up details, 'CANCEL' to continue", MsgBoxStyle.Information + MsgBoxStyle.OkCancel, "Duplicate Email Address")
                    If (RetVal = Windows.Forms.DialogResult.OK) Then
                        Dim MyForm As New frmCustomerInfo

                        Dim I As Integer
                        For I = 0 To MyDataset1.Tables(0).Rows.Count - 1
                            MyForm.List1.Items.Add(MyDataset1.Tables(0).Rows(I)("LastName") & ", " & MyDataset1.Tables(0).Rows(I)("FirstName") & Space(100) & "|" & MyDataset1.Tables(0).Rows(I)("CustomerID"))
                        Next
                        MyForm.ShowDialog()
                    End If
                    MyDataset1.Clear()
                    MyDataset1.Dispose()
                    MyDataset1 = Nothing
                End If
            End If
        End If
    End Sub

End Class
