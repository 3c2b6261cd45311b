' Customer lookup and edit form. The user picks a search field and types. Each keystroke rebuilds
' List1 from [theCustomers]. Every list entry ends in "|" plus the CustomerID, and the other
' handlers split on that "|" to recover the ID. Selecting an entry loads the full record into the
' detail boxes. From there the buttons update or soft-delete the record, print a mailing label,
' open history or gift-card forms, or hand the customer back to a selling form through shared
' globals (glbCustomerID, CustIDText, doGiftCard, comingFrom, fromMainMenu, waitForMe). The
' ignoreThis flag keeps the billing-to-mailing copy handlers quiet while code, not the user, fills
' the fields.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Globalization


''' <summary>
''' Lookup form for choosing or maintaining a customer; it is opened by selling, merchandise and
''' main-menu paths, which are told apart by the fromMainMenu, comingFrom and doGiftCard globals.
''' </summary>
Public Class frmCustomerInfo
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Re-entrancy guard. List1_SelectedIndexChanged holds it True while it fills the detail boxes,
    ''' so Chk1_CheckedChanged and InfoText0_TextChanged do not copy billing fields over the mailing
    ''' fields being loaded. SearchText_TextChanged also tests it.
    ''' </summary>
    Dim ignoreThis As Boolean
    ''' <summary>
    ''' Points at the open instance of this form; Load sets it and the Exit and OK buttons reset it
    ''' to Nothing after disposing.
    ''' </summary>
    Public Shared form As frmCustomerInfo

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' Closing turns MenuItem1 on frmMain back on before the form is disposed and the shared
    ''' reference cleared.
    ''' </summary>
    Private Sub ExitButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButn.Click
        frmMain.Form.MenuItem1.Enabled = True
        Me.Dispose()
        form = Nothing
    End Sub

    ''' <summary>
    ''' Each time the form is activated, the caret returns to the search box, so typing starts a new
    ''' search at once.
    ''' </summary>
    Private Sub frmCustomerInfo_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        SearchText.Focus()
    End Sub

    Public Sub frmCustomerInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The UI culture has to be set before any My.Resources lookup below, or the captions would
        ' come from the thread's previous culture.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(useLanguage)

        OKButn.Text = My.Resources.myControls.ok
        ExitButn.Text = My.Resources.myControls.EXIT1
        UpdateButn.Text = My.Resources.myControls.Update_Info
        AddNewCustButn.Text = My.Resources.myControls.Add_New_Customer
        doGiftCardButn.Text = My.Resources.myControls.Create_New_Gift_Card
        ' In refund mode (doingRefund = -1) the button gets a fixed English caption; both captions
        ' lead to the same HistoryButn_Click handler.
        If doingRefund = -1 Then
            HistoryButn.Text = "Do A Refund"
        Else
            HistoryButn.Text = My.Resources.myControls.Sales_History
        End If
        AddNewButn2.Text = My.Resources.myControls.Add_New_Customer
        Me.Text = My.Resources.myLabels.frm_Customer_Information
        Label1.Text = My.Resources.myLabels.Find_A
        Label2.Text = My.Resources.myLabels.Using1
        GroupBox1.Text = My.Resources.myLabels.All_Current_Matches
        Label3.Text = My.Resources.myLabels.Individual_Detail
        Label5.Text = My.Resources.myLabels.last
        Label6.Text = My.Resources.myLabels.first
        Chk1.Text = My.Resources.myLabels.Make_Mailing
        DNMCheck.Text = My.Resources.myLabels.DO_NOT_MAIL
        TabControl1.TabPages(0).Text = My.Resources.myLabels.Billing
        TabControl1.TabPages(1).Text = My.Resources.myLabels.Mailing
        Label15.Text = My.Resources.myLabels.email
        Label16.Text = My.Resources.myLabels.Phone
        Label17.Text = My.Resources.myLabels.Other_Daytime
        Label4.Text = My.Resources.myLabels.memo
        CompChk.Text = My.Resources.myLabels.List_Reserved_House_and_Comp_Seats_Only
        SellLbl.Text = My.Resources.myLabels.Click_OK_to_update_customer

        ' Published before the early exit below, so the shared reference is set even when the list
        ' was already prepared.
        form = Me

        ' A non-empty SearchList means setup already ran for this instance; stopping here keeps
        ' the search fields from being added a second time.
        If SearchList.Items.Count <> 0 Then Exit Sub

        ' The gift-card frame shows only in gift-card mode (doGiftCard = 1). The OK button and its
        ' hint are hidden there and when opened from the main menu, where no selling form receives
        ' the customer.
        GCFrame.Visible = False
        If doGiftCard = 1 Then
            GCFrame.Visible = True
            SellLbl.Visible = False
            OKButn.Visible = False
        End If
        If fromMainMenu Then
            SellLbl.Visible = False
            OKButn.Visible = False
        End If

        Me.Cursor = Cursors.WaitCursor
        Me.Refresh()

        ' [GroupText] supplies the captions for the six group checkboxes. If DBErrorString is
        ' non-empty after the read, it is taken as failure: the form re-enables the main menu
        ' item, disposes itself and stops.
        Dim tssdb As DataSet = New DataSet()
        tssdb = theDBClass.getDatasetSubset(0, "Select * FROM [GroupText]", "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the THE_GROUPTEXT: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            frmMain.Form.MenuItem1.Enabled = True
            Me.Dispose()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        If Not (tssdb Is Nothing) Then
            If tssdb.Tables(0).Rows.Count <> 0 Then
                ' A caption is applied only when its column is neither NULL nor empty; otherwise
                ' that checkbox keeps the text and visibility it was designed with. Only the first
                ' row of the table is read.
                If Not IsDBNull(tssdb.Tables(0).Rows(0).Item("Group1Text")) AndAlso tssdb.Tables(0).Rows(0).Item("Group1Text") <> "" Then
                    GrpChk1.Text = tssdb.Tables(0).Rows(0).Item("Group1Text")
                    GrpChk1.Visible = True
                    GrpChk1.Checked = False
                End If
                If Not IsDBNull(tssdb.Tables(0).Rows(0).Item("Group2Text")) AndAlso tssdb.Tables(0).Rows(0).Item("Group2Text") <> "" Then
                    GrpChk2.Text = tssdb.Tables(0).Rows(0).Item("Group2Text")
                    GrpChk2.Visible = True
                    GrpChk2.Checked = False
                End If
                If Not IsDBNull(tssdb.Tables(0).Rows(0).Item("Group3Text")) AndAlso tssdb.Tables(0).Rows(0).Item("Group3Text") <> "" Then
                    GrpChk3.Text = tssdb.Tables(0).Rows(0).Item("Group3Text")
                    GrpChk3.Visible = True
                    GrpChk3.Checked = False
                End If
                If Not IsDBNull(tssdb.Tables(0).Rows(0).Item("Group4Text")) AndAlso tssdb.Tables(0).Rows(0).Item("Group4Text") <> "" Then
                    GrpChk4.Text = tssdb.Tables(0).Rows(0).Item("Group4Text")
                    GrpChk4.Visible = True
                    GrpChk4.Checked = False
                End If
                If Not IsDBNull(tssdb.Tables(0).Rows(0).Item("Group5Text")) AndAlso tssdb.Tables(0).Rows(0).Item("Group5Text") <> "" Then
                    GrpChk5.Text = tssdb.Tables(0).Rows(0).Item("Group5Text")
                    GrpChk5.Visible = True
                    GrpChk5.Checked = False
                End If
                If Not IsDBNull(tssdb.Tables(0).Rows(0).Item("Group6Text")) AndAlso tssdb.Tables(0).Rows(0).Item("Group6Text") <> "" Then
                    GrpChk6.Text = tssdb.Tables(0).Rows(0).Item("Group6Text")
                    GrpChk6.Visible = True
                    GrpChk6.Checked = False
                End If
                ' Sits inside the row-count test, so with an empty [GroupText] table GoldCardChk
                ' is left as designed. With rows present, it shows only when IM_PELRADOR is set.
                GoldCardChk.Visible = False
                GoldCardChk.Checked = False
                If IM_PELRADOR Then
                    GoldCardChk.Visible = True
                End If

                tssdb.Clear()
                tssdb.Dispose()
                tssdb = Nothing
            End If

        End If

        ' These strings are matched literally by the Select Case in loadList through
        ' SearchList.Text, spelling included. Renaming one here without changing the matching Case
        ' makes that choice fall through to the Deleted-only filter. STATEStr and ZIPPOSTALStr
        ' serve as both item text and Case label.
        SearchList.Items.Add("Last Name")
        SearchList.Items.Add("Address")
        SearchList.Items.Add("City")
        SearchList.Items.Add(STATEStr)
        SearchList.Items.Add(ZIPPOSTALStr)
        SearchList.Items.Add("Telephone")
        SearchList.Items.Add("Email Adddress")
        SearchList.Items.Add("Subscribers")
        SearchList.SelectedIndex = 0
        Label9.Text = STATEStr
        Label10.Text = ZIPPOSTALStr
        Label12.Text = STATEStr
        Label11.Text = ZIPPOSTALStr
        Me.Refresh()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Rebuilds List1 from the current search field and text, then selects the first match so its
    ''' detail loads. Apostrophes are doubled for the SQL literal. For example, "O'BR" under Last
    ''' Name gives " WHERE [Deleted]=False and [LastName] LIKE 'O''BR%'". Name, city, state, zip and
    ''' telephone are prefix matches. Address and email match anywhere in the column. Subscribers
    ''' ignores the typed text.
    ''' </summary>
    Public Sub loadList()

        List1.Items.Clear()
        Dim icount As Integer
        Dim tssdb As DataSet
        Dim QString As String = SearchText.Text
        QString = QString.Replace("'", "''")
        Dim Filterstr As String = " WHERE [Deleted]=False"
        Select Case SearchList.Text
            Case "Last Name"
                Filterstr = Filterstr & " and [LastName] LIKE '" & QString & "%'"
            Case "Address"
                ' Address, City, State and Zip searches test both the billing column and its
                ' mailing twin, so a customer matches on either address.
                Filterstr = Filterstr & " and ([AddLine1] LIKE '%" & QString & "%' or [MAddLine1] LIKE '%" & QString & "%')"
            Case "City"
                Filterstr = Filterstr & " and ([City] LIKE '" & QString & "%' or [MCity] LIKE '" & QString & "%')"
            Case STATEStr
                Filterstr = Filterstr & " and ([State] LIKE '" & QString & "%' or [MState] LIKE '" & QString & "%')"
            Case ZIPPOSTALStr
                Filterstr = Filterstr & " and ([Zip] LIKE '" & QString & "%' or [MZip] LIKE '" & QString & "%')"
            Case "Telephone"
                Filterstr = Filterstr & " and [Telephone] LIKE '" & QString & "%'"
            Case "Email Adddress"
                Filterstr = Filterstr & " and [email] LIKE '%" & QString & "%'"
            Case "Subscribers"
                Filterstr = Filterstr & " and [Subscriber]=True"
        End Select
        tssdb = New DataSet
        ' Only the four columns needed to build the list entry are read. Rows come back sorted by
        ' last then first name, and soft-deleted customers are always excluded.
        tssdb = theDBClass.getDatasetSubset(0, "SELECT [Lastname], [Firstname], [Addline1], [CustomerID]  FROM [theCustomers]" & Filterstr & " ORDER BY [LastName], [FirstName]", "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End If
        If Not (tssdb Is Nothing) Then
            If tssdb.Tables(0).Rows.Count <> 0 Then
                List1.BeginUpdate()
                For icount = 0 To tssdb.Tables(0).Rows.Count - 1
                    ' Entry layout is "Last, First" + 100 spaces + Addline1 + 5 spaces + "|" +
                    ' CustomerID. Handlers split on "|" and take element 1 as the ID, so they rely
                    ' on the name and address holding no "|". DelButn_Click reads the name from
                    ' the first 99 characters and the address from index 100 on; the 100-space pad
                    ' keeps every entry longer than 100 characters.
                    List1.Items.Add(tssdb.Tables(0).Rows(icount).Item("Lastname") & ", " & tssdb.Tables(0).Rows(icount).Item("Firstname") & Space(100) & tssdb.Tables(0).Rows(icount).Item("Addline1") & Space(5) & "|" & tssdb.Tables(0).Rows(icount).Item("CustomerID"))
                Next
                List1.EndUpdate()
                tssdb.Clear()
                tssdb.Dispose()
                tssdb = Nothing
            End If
        End If
        ' The detail boxes are blanked first. Selecting index 0 then fires
        ' List1_SelectedIndexChanged, which refills them from the first match; with no matches
        ' they stay blank.
        emptyStrings()
        If List1.Items.Count > 0 Then List1.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Blanks every detail text box and clears the group, gold-card, do-not-mail and subscriber
    ''' boxes. Chk1, txtID and HCardNum are left as they are. Because ignoreThis is not set here,
    ''' clearing InfoText2-6 can still mirror blanks into the mailing fields when Chk1 is checked.
    ''' </summary>
    Public Sub emptyStrings()
        infoText00.Text = ""
        InfoText0.Text = ""
        InfoText1.Text = ""
        InfoText2.Text = ""
        InfoText3.Text = ""
        InfoText4.Text = ""
        InfoText5.Text = ""
        InfoText6.Text = ""
        InfoText7.Text = ""
        InfoText8.Text = ""
        InfoText9.Text = ""
        InfoText10.Text = ""
        InfoText11.Text = ""
        InfoText12.Text = ""
        InfoText13.Text = ""
        InfoText14.Text = ""
        MemoText.Text = ""
        GrpChk1.Checked = False
        GrpChk2.Checked = False
        GrpChk3.Checked = False
        GrpChk4.Checked = False
        GrpChk5.Checked = False
        GrpChk6.Checked = False
        GoldCardChk.Checked = False
        DNMCheck.Checked = False
        SubscrChk.Checked = False

    End Sub

    ''' <summary>
    ''' Double-clicking an entry behaves exactly like the history button.
    ''' </summary>
    Private Sub List1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles List1.DoubleClick
        HistoryButn_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Publishes the selected customer's ID in glbCustomerID and opens frmCustHistory modally, so
    ''' this form waits until the history dialog closes.
    ''' </summary>
    Private Sub HistoryButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HistoryButn.Click
        Dim brr As String
        Dim frm As frmCustHistory
        Dim theIDs() As String

        If List1.SelectedIndex = -1 Then Exit Sub

        brr = List1.SelectedItem.ToString     'Customer to be displayed and/or sold...
        theIDs = brr.Split(New Char() {"|"c})
        glbCustomerID = theIDs(1)
        frm = New frmCustHistory()
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Loads the chosen customer into the detail area. It takes the ID after "|" and clears
    ''' HistList, so the Brief History tab reloads for the new customer. It resets both tab controls
    ''' to their first page. When CanDoDonor is set it marks donors, then reads the full
    ''' [theCustomers] row. CustIDText set here is the ID that UpdateButn_Click and DelButn_Click
    ''' later act on.
    ''' </summary>
    Private Sub List1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles List1.SelectedIndexChanged

        Dim brr As String
        Dim theCypher As New cypher
        Dim theIDs() As String
        Dim zalviniaDB As DataSet = New DataSet()
        Dim MonExp As String

        If List1.SelectedIndex = -1 Then Exit Sub

        brr = List1.Items.Item(List1.SelectedIndex).ToString    'Customer to be displayed and/or sold...

        theIDs = brr.Split(New Char() {"|"c})

        CustIDText = theIDs(1)
        txtID.Text = CustIDText
        HistList.Items.Clear()
        TabControl2.SelectTab(0)
        TabControl1.SelectTab(0)

        ' When donor checking is on, any non-deleted, active [DONORs] row for this CustomerID
        ' turns the form khaki and replaces the Label3 caption. Otherwise the form is ivory with
        ' an English "Individual Detail" caption, which replaces the localized one set in Load.
        If CanDoDonor Then
            zalviniaDB = theDBClass.getGlbDataset("MT_DBases\ZALVINIADonor.mdb", "SELECT * FROM [DONORs] WHERE [deleted]=False and [isInactive]=false and [CustomerID]=" & theIDs(1))
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the ZALVINIADonors: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Exit Sub
            End If
            Me.BackColor = Color.Ivory
            Label3.Text = "Individual Detail"
            If Not (zalviniaDB Is Nothing) Then
                If zalviniaDB.Tables(0).Rows.Count <> 0 Then
                    Me.BackColor = Color.Khaki
                    Label3.Text = "! ! !  DONOR !!!"
                End If
            End If
        End If
        zalviniaDB = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [CustomerID]=" & theIDs(1), "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the CUSTOMERs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End If

        If Not (zalviniaDB Is Nothing) Then
            If zalviniaDB.Tables(0).Rows.Count <> 0 Then

                ' Held True until every field and Chk1 are set, so the change handlers do not copy
                ' billing into mailing midway, for example when Chk1 is still checked from the
                ' previous customer.
                ignoreThis = True
                infoText00.Text = IIf(IsDBNull(zalviniaDB.Tables(0).Rows(0).Item("Salutation")), "", zalviniaDB.Tables(0).Rows(0).Item("Salutation"))
                InfoText0.Text = zalviniaDB.Tables(0).Rows(0).Item("LastName")
                InfoText1.Text = IIf(zalviniaDB.Tables(0).Rows(0).Item("FirstName") Is DBNull.Value, "", zalviniaDB.Tables(0).Rows(0).Item("FirstName"))
                CustIDText = zalviniaDB.Tables(0).Rows(0).Item("CustomerID")
                txtID.Text = CustIDText
                InfoText2.Text = IIf((zalviniaDB.Tables(0).Rows(0).Item("AddLine1") Is DBNull.Value), "", zalviniaDB.Tables(0).Rows(0).Item("AddLine1"))
                InfoText3.Text = IIf(zalviniaDB.Tables(0).Rows(0).Item("AddLine2") Is DBNull.Value, "", zalviniaDB.Tables(0).Rows(0).Item("AddLine2"))
                InfoText4.Text = IIf(zalviniaDB.Tables(0).Rows(0).Item("City") Is DBNull.Value, "", zalviniaDB.Tables(0).Rows(0).Item("City"))
                InfoText5.Text = IIf(zalviniaDB.Tables(0).Rows(0).Item("State") Is DBNull.Value, "", zalviniaDB.Tables(0).Rows(0).Item("State"))
                InfoText6.Text = IIf(zalviniaDB.Tables(0).Rows(0).Item("Zip") Is DBNull.Value, "", zalviniaDB.Tables(0).Rows(0).Item("Zip"))
                InfoText7.Text = IIf(zalviniaDB.Tables(0).Rows(0).Item("MAddLine1") Is DBNull.Value, "", zalviniaDB.Tables(0).Rows(0).Item("MAddLine1"))
                InfoText8.Text = IIf(zalviniaDB.Tables(0).Rows(0).Item("MAddLine2") Is DBNull.Value, "", zalviniaDB.Tables(0).Rows(0).Item("MAddLine2"))
                InfoText9.Text = IIf(zalviniaDB.Tables(0).Rows(0).Item("MCity") Is DBNull.Value, "", zalviniaDB.Tables(0).Rows(0).Item("MCity"))
                InfoText10.Text = IIf(zalviniaDB.Tables(0).Rows(0).Item("MState") Is DBNull.Value, "", zalviniaDB.Tables(0).Rows(0).Item("MState"))
                InfoText11.Text = IIf(zalviniaDB.Tables(0).Rows(0).Item("MZip") Is DBNull.Value, "", zalviniaDB.Tables(0).Rows(0).Item("MZip"))
                InfoText12.Text = IIf(zalviniaDB.Tables(0).Rows(0).Item("Email") Is DBNull.Value, "", zalviniaDB.Tables(0).Rows(0).Item("Email"))
                InfoText13.Text = IIf(zalviniaDB.Tables(0).Rows(0).Item("Telephone") Is DBNull.Value, "", zalviniaDB.Tables(0).Rows(0).Item("Telephone"))
                InfoText14.Text = IIf(zalviniaDB.Tables(0).Rows(0).Item("WorkPhone") Is DBNull.Value, "", zalviniaDB.Tables(0).Rows(0).Item("WorkPhone"))
                MemoText.Text = IIf(zalviniaDB.Tables(0).Rows(0).Item("MemoData") Is DBNull.Value, "", zalviniaDB.Tables(0).Rows(0).Item("MemoData"))
                ' Under Option Strict Off, the Boolean columns convert implicitly to Checked.
                GrpChk1.Checked = (zalviniaDB.Tables(0).Rows(0).Item("Group1Chk"))
                GrpChk2.Checked = (zalviniaDB.Tables(0).Rows(0).Item("Group2Chk"))
                GrpChk3.Checked = (zalviniaDB.Tables(0).Rows(0).Item("Group3Chk"))
                GrpChk4.Checked = (zalviniaDB.Tables(0).Rows(0).Item("Group4Chk"))
                GrpChk5.Checked = (zalviniaDB.Tables(0).Rows(0).Item("Group5Chk"))
                GrpChk6.Checked = (zalviniaDB.Tables(0).Rows(0).Item("Group6Chk"))
                ' A missing GoldCard column or a NULL value raises here. The empty Catch lets the
                ' load go on and leaves GoldCardChk as it was.
                Try
                    GoldCardChk.Checked = (zalviniaDB.Tables(0).Rows(0).Item("GoldCard"))
                Catch ex As Exception

                End Try
                DNMCheck.Checked = zalviniaDB.Tables(0).Rows(0).Item("DoNotMail")
                ' HCardNum ends up as card number, "|", then expiry. With no stored card it starts
                ' as just "|", so the expiry always follows a "|".
                HCardNum.Text = "|"
                If (zalviniaDB.Tables(0).Rows(0).Item("CreditCardNumber") IsNot DBNull.Value) Then HCardNum.Text = theCypher.DecryptString(zalviniaDB.Tables(0).Rows(0).Item("CreditCardNumber"), "<card-encryption-key>", "<card-encryption-iv>") & "|"
                MonExp = IIf((zalviniaDB.Tables(0).Rows(0).Item("CardExpires") Is DBNull.Value), "", zalviniaDB.Tables(0).Rows(0).Item("CardExpires"))
                ' Expiry is normalised to month "/" two-digit remainder: "3/7" becomes "3/07" and
                ' "11/9" becomes "11/09". A non-numeric tail gives Val 0, so "3/ab" becomes
                ' "3/00". Longer values keep their digits, so "12/2025" stays "12/2025". A value
                ' without "/" is dropped.
                If MonExp.IndexOf("/") = -1 Then
                    MonExp = ""
                Else
                    MonExp = MonExp.Substring(0, MonExp.IndexOf("/")) & "/" & Format(Val(MonExp.Substring(MonExp.IndexOf("/") + 1)), "00")
                End If
                HCardNum.Text = HCardNum.Text & MonExp
                SubscrChk.Checked = (zalviniaDB.Tables(0).Rows(0).Item("Subscriber"))
                zalviniaDB.Clear()
                zalviniaDB.Dispose()
                zalviniaDB = Nothing

                ' Chk1 ("mailing same as billing") is ticked only when all five mailing fields
                ' equal their billing twins and the customer is not do-not-mail. ignoreThis is
                ' still True, so ticking it here copies nothing.
                If InfoText7.Text <> InfoText2.Text Or InfoText8.Text <> InfoText3.Text Or InfoText9.Text <> InfoText4.Text Or InfoText10.Text <> InfoText5.Text Or InfoText11.Text <> InfoText6.Text Or DNMCheck.Checked Then
                    Chk1.Checked = False
                Else
                    Chk1.Checked = True
                End If
                ignoreThis = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keystrokes typed into the search box are upper-cased; text that arrives by paste does not
    ''' pass through KeyPress.
    ''' </summary>
    Private Sub SearchText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SearchText.KeyPress
        e.KeyChar = Char.ToUpper(e.KeyChar)
    End Sub
    ''' <summary>
    ''' An emptied search box runs no query, so the previous matches stay listed.
    ''' </summary>
    Private Sub SearchText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SearchText.TextChanged
        If SearchText.Text = "" Then Exit Sub
        If ignoreThis Then Exit Sub
        ignoreThis = True
        If SearchList.SelectedIndex = -1 Then
            Exit Sub
        End If

        ' A SelectionStart past the end is clamped to the text length, which keeps the caret after
        ' the last character.
        SearchText.SelectionStart = SearchText.TextLength + 1
        ignoreThis = False
        ' Every non-empty change reruns the database query.
        loadList()
    End Sub

    ''' <summary>
    ''' Soft-deletes the last loaded customer (CustIDText) after confirmation. Every .mdb under
    ''' driveMap\Projects\ is first checked for [financials] rows for that ID. Each file with rows
    ''' asks OK/Cancel: Cancel aborts the whole delete, OK moves to the next file. A read error in
    ''' any file aborts with no refresh. The list is reloaded afterwards, including when the first
    ''' prompt is answered No.
    ''' </summary>
    Private Sub DelButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelButn.Click
        Dim drr As DialogResult
        Dim crr As String
        Dim x As Integer

        If List1.SelectedIndex = -1 Then Exit Sub

        ' Example: the entry "SMITH, ANN" + pad + "12 MAIN ST     |42" gives "SMITH, ANN", then
        ' "12 MAIN ST     |42". After the cut at "|" the prompt shows "SMITH, ANN of 12 MAIN ST"
        ' plus the five pad spaces.
        crr = List1.SelectedItem.ToString.Substring(0, 99).Trim
        crr = crr & " of " & List1.SelectedItem.ToString.Substring(100).Trim
        crr = crr.Substring(0, crr.IndexOf("|"))
        drr = MsgBox("This will mark the customer: " & crr & " as DELETED... Shall I Continue?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "DELETE a Selected Customer?")
        If drr = DialogResult.Yes Then
            Dim addTOthePath() As String = IO.Directory.GetFiles(driveMap & "\Projects\", "*.mdb")
            For x = 0 To UBound(addTOthePath)
                ' Keeps the path from "Projects\" on; for instance "D:\Data\Projects\Fall.mdb"
                ' becomes "Projects\Fall.mdb", the form getGlbDataset is given.
                crr = addTOthePath(x).Substring(addTOthePath(x).LastIndexOf("Projects\"))
                Dim tssdb As DataSet = New DataSet()


                tssdb = theDBClass.getGlbDataset(crr, "SELECT * FROM [financials] WHERE [CustomerID]=" & CustIDText)
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the financials in: " & addTOthePath(x) & "  -  " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Exit Sub
                End If
                If Not (tssdb Is Nothing) Then
                    If tssdb.Tables(0).Rows.Count <> 0 Then
                        drr = MsgBox("This customer has sales records in " & addTOthePath(x) & " and may not be deleted, perhaps you meant to 'Combine' records?" & vbCrLf & vbCrLf & "Hit 'OK' to continue, 'CANCEL' otherwise.", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, "Are You Sure?")
                        tssdb.Clear()
                        tssdb.Dispose()
                        tssdb = Nothing
                        If drr = DialogResult.Cancel Then
                            Exit Sub
                        End If
                    End If
                End If
            Next

            ' The row is kept and only flagged; loadList filters on [Deleted]=False, so the
            ' customer disappears from searches. UpdateButn_Click writes [deleted]=FALSE, so
            ' saving that customer afterwards brings it back.
            theDBClass.doCustomerExecute("UPDATE [theCustomers] SET [Deleted]=True WHERE [CustomerID]=" & CustIDText)

            MsgBox("This customer has been deleted.", MsgBoxStyle.Information, "Operation Complete")
        End If
        loadList()
    End Sub

    ''' <summary>
    ''' Both add-customer buttons share one handler.
    ''' </summary>
    Private Sub AddNewCustButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddNewCustButn.Click
        AddNewButn2_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Hides this form and resets glbCustomerID to 0 before opening frmAddCustomer, prefilled with
    ''' a name. The name comes from frmSell when comingFrom is "SELL", from frmSellPKG for other
    ''' selling callers, or from the search text when opened from the main menu. After the dialog
    ''' closes, this form is disposed and waitForMe is cleared.
    ''' </summary>
    Private Sub AddNewButn2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddNewButn2.Click
        Me.Hide()
        glbCustomerID = 0
        Dim frm As New frmAddCustomer
        If Not fromMainMenu Then
            If comingFrom = "SELL" Then
                frm.InfoText0.Text = frmSell.Form.LNameText.Text
                frm.InfoText1.Text = frmSell.Form.FNameText.Text
            Else
                ' frmSellPKG.Form may not be open on this path; any exception from reading it is
                ' swallowed and the add form opens without a prefilled name.
                Try
                    frm.InfoText0.Text = frmSellPKG.Form.LNameText.Text
                    frm.InfoText1.Text = frmSellPKG.Form.FNameText.Text
                Catch ex As Exception

                End Try
            End If
        Else
            frm.InfoText0.Text = SearchText.Text
        End If
        frm.ShowDialog()
        Me.Dispose()
        waitForMe = False
    End Sub

    ''' <summary>
    ''' Starts a gift-card sale for the selected customer. It sets glbCustomerID and doGiftCard = 1,
    ''' lists the customer's existing gift cards as a reminder, then sets doGiftCard = 2 and opens
    ''' frmMerchandise prefilled with the customer's details. This form is disposed once that dialog
    ''' closes.
    ''' </summary>
    Private Sub doGiftCardButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles doGiftCardButn.Click

        Dim frm As frmMerchandise
        Dim xx As Integer
        Dim zalviniaDB As DataSet
        Dim brr As String
        Dim crr As String
        Dim theIDs() As String

        If List1.SelectedIndex = -1 Then Exit Sub

        brr = List1.SelectedItem.ToString
        theIDs = brr.Split(New Char() {"|"c})

        glbCustomerID = theIDs(1)
        txtID.Text = glbCustomerID
        doGiftCard = 1

        zalviniaDB = New DataSet()
        ' The pattern is the ID followed by at least one more character; for ID 42 it matches any
        ' CustomerID text that starts with "42" and is longer than two characters.
        zalviniaDB = theDBClass.getDatasetSubset(0, "SELECT [GiftCardID] FROM [GiftCardsTbl] WHERE [CustomerID] LIKE '" & glbCustomerID & "_%'", "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the CUSTOMER INFO: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End If

        If Not (zalviniaDB Is Nothing) Then
            If zalviniaDB.Tables(0).Rows.Count <> 0 Then
                crr = ""
                crr = crr & "This customer has already purchased the following Gift Cards:" & vbCrLf
                xx = 0
                For xx = 0 To zalviniaDB.Tables(0).Rows.Count - 1
                    crr = crr & "Card Number: " & zalviniaDB.Tables(0).Rows(xx).Item("GiftCardID") & vbCrLf
                Next
                ' A For loop leaves its counter one past the last pass, so xx equals the row count
                ' here. Inside this branch that is at least 1, so the reminder always shows.
                If xx > 0 Then
                    MsgBox(crr, MsgBoxStyle.Information, "Just  a Reminder ---")
                End If
                zalviniaDB.Clear()
                zalviniaDB.Dispose()
                zalviniaDB = Nothing
            End If
        End If
        doGiftCard = 2

        frm = New frmMerchandise()
        ' Same field mapping as the "MERCH" branch of OKButn_Click: "First Last", then address
        ' lines, city, state, zip, email and home phone. frm.InfoText3 receives the zip.
        frm.CustomerText0.Text = InfoText1.Text & " " & InfoText0.Text
        frm.CustomerText1.Text = InfoText2.Text
        frm.CustomerText2.Text = InfoText3.Text
        frm.CustomerText3.Text = InfoText4.Text
        frm.CustomerText4.Text = InfoText5.Text
        frm.CustomerText5.Text = InfoText6.Text
        frm.CustomerText6.Text = InfoText12.Text
        frm.CustomerText7.Text = InfoText13.Text

        frm.InfoText0.Text = InfoText0.Text
        frm.InfoText1.Text = InfoText1.Text
        frm.InfoText2.Text = InfoText2.Text
        frm.InfoText3.Text = InfoText6.Text
        frm.ShowDialog()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Hands the selected customer back to the caller. glbCustomerID gets the selected entry's ID,
    ''' or 0 with nothing selected. Unless opened from the main menu, name fields go to frmSell for
    ''' "SELL", to frmMerchandise for "MERCH" and to frmSellPKG for anything else. The hand-off
    ''' comes before the empty-phone prompt, so answering No leaves the form open with the caller's
    ''' fields already overwritten; a second OK copies them again.
    ''' </summary>
    Private Sub OKButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButn.Click
        Dim brr As String
        Dim theIDs() As String
        Dim drr As System.Windows.Forms.DialogResult

        glbCustomerID = 0

        If List1.SelectedIndex <> -1 Then
            brr = List1.SelectedItem.ToString()      'Customer to be displayed and/or sold...
            theIDs = brr.Split(New Char() {"|"c})

            glbCustomerID = theIDs(1)
        End If

        If Not fromMainMenu Then
            If comingFrom = "SELL" Then
                frmSell.Form.LNameText.Text = InfoText0.Text
                frmSell.Form.FNameText.Text = InfoText1.Text
                frmSell.Form.SubscrChk.Checked = SubscrChk.Checked
            ElseIf comingFrom = "MERCH" Then
                frmMerchandise.Form.CustomerText0.Text = InfoText1.Text & " " & InfoText0.Text
                frmMerchandise.Form.CustomerText1.Text = InfoText2.Text
                frmMerchandise.Form.CustomerText2.Text = InfoText3.Text
                frmMerchandise.Form.CustomerText3.Text = InfoText4.Text
                frmMerchandise.Form.CustomerText4.Text = InfoText5.Text
                frmMerchandise.Form.CustomerText5.Text = InfoText6.Text
                frmMerchandise.Form.CustomerText6.Text = InfoText12.Text
                frmMerchandise.Form.CustomerText7.Text = InfoText13.Text

                frmMerchandise.Form.InfoText0.Text = InfoText0.Text
                frmMerchandise.Form.InfoText1.Text = InfoText1.Text
                frmMerchandise.Form.InfoText2.Text = InfoText2.Text
                frmMerchandise.Form.InfoText3.Text = InfoText6.Text
            Else
                frmSellPKG.Form.LNameText.Text = InfoText0.Text
                frmSellPKG.Form.FNameText.Text = InfoText1.Text
                frmSellPKG.Form.SubscrChk.Checked = SubscrChk.Checked
            End If
        End If

        If InfoText13.Text = "" Then
            drr = MsgBox("The Home Telephone Number Is Empty..." & vbCrLf & vbCrLf & "Continue anyway?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Missing Customer Information!")
            If drr = DialogResult.No Then
                InfoText13.Focus()
                Exit Sub
            End If
        End If
        ' Leaving gift-card mode, closing the form and clearing the shared reference happen only
        ' after the phone check passes.
        doGiftCard = 0

        Me.Dispose()
        form = Nothing
        waitForMe = False
    End Sub

    ''' <summary>
    ''' Prints one mailing label on the AxViewPro1 control. Margins are zero and the start point
    ''' comes from MFLOffset/MFTOffset. Each assignment to Text writes one line, and CurrentY then
    ''' moves down 150 units. The billing address is used while Chk1 says mailing matches billing,
    ''' the mailing fields otherwise. An empty second address line is skipped, and a trailing "-" is
    ''' stripped from zips longer than five characters, so "12345-" prints as "12345".
    ''' </summary>
    Private Sub btnMakeLabel_Click(sender As System.Object, e As System.EventArgs) Handles btnMakeLabel.Click
        Dim drr As System.Windows.Forms.DialogResult

        drr = MsgBox("Would you like to print a 'mailing label'?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Mailing Label")
        If drr = DialogResult.Yes Then
            AxViewPro1.StartDoc()

            ' Orientation takes enum value 1 when MFOrientation is "LANDSCAPE" and 0 for any other
            ' value.
            AxViewPro1.Orientation = IIf(MFOrientation = "LANDSCAPE", CType(1, VIEWPR32Lib.enumOrientation), CType(0, VIEWPR32Lib.enumOrientation))
            AxViewPro1.FontName = CType(3, VIEWPR32Lib.enumFontName)
            AxViewPro1.FontSize = 10
            AxViewPro1.FontBold = False
            AxViewPro1.FontItalic = False
            AxViewPro1.MarginBottom = 0
            AxViewPro1.MarginLeft = 0
            AxViewPro1.MarginRight = AxViewPro1.MarginLeft
            AxViewPro1.MarginTop = AxViewPro1.MarginBottom

            AxViewPro1.CurrentX = CInt(MFLOffset)
            AxViewPro1.CurrentY = CInt(MFTOffset)
            AxViewPro1.Text = infoText00.Text & " " & InfoText1.Text & " " & InfoText0.Text
            AxViewPro1.CurrentY += 150
            If Chk1.Checked Then
                AxViewPro1.Text = InfoText2.Text
                AxViewPro1.CurrentY += 150
                If InfoText3.Text <> "" Then
                    AxViewPro1.Text = InfoText3.Text
                    AxViewPro1.CurrentY += 150
                End If
                AxViewPro1.Text = InfoText4.Text & ", " & InfoText5.Text
                AxViewPro1.CurrentY += 150
                ' The length test protects a five-character zip: "12345" prints unchanged, while
                ' "12345-" (six characters) loses its trailing hyphen.
                If InfoText6.Text.Length > 5 Then
                    If InfoText6.Text.Substring(InfoText6.Text.Length - 1, 1) = "-" Then
                        AxViewPro1.Text = InfoText6.Text.Substring(0, InfoText6.Text.Length - 1)
                    Else
                        AxViewPro1.Text = InfoText6.Text
                    End If
                Else
                    AxViewPro1.Text = InfoText6.Text
                End If
            Else
                AxViewPro1.Text = InfoText7.Text
                AxViewPro1.CurrentY += 150
                If InfoText8.Text <> "" Then
                    AxViewPro1.Text = InfoText8.Text
                    AxViewPro1.CurrentY += 150
                End If
                AxViewPro1.Text = InfoText9.Text & ", " & InfoText10.Text
                AxViewPro1.CurrentY += 150
                If InfoText11.Text.Length > 5 Then
                    If InfoText11.Text.Substring(InfoText11.Text.Length - 1, 1) = "-" Then
                        AxViewPro1.Text = InfoText11.Text.Substring(0, InfoText11.Text.Length - 1)
                    Else
                        AxViewPro1.Text = InfoText11.Text
                    End If
                Else
                    AxViewPro1.Text = InfoText11.Text
                End If
            End If

            ' The document has to be ended before printing. Pages 1 through TotalPages are then
            ' sent with the print-dialog option set.
            AxViewPro1.EndDoc()

            AxViewPro1.CurrentPage = 1
            AxViewPro1.PrintDialog = CType(1, VIEWPR32Lib.enumPrintDialog)
            AxViewPro1.PrintPages(1, AxViewPro1.TotalPages)
        End If
    End Sub

    ''' <summary>
    ''' A user tick copies all five billing fields into the mailing fields and returns to the
    ''' Billing tab. Unticking leaves the mailing fields as they are.
    ''' </summary>
    Private Sub Chk1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chk1.CheckedChanged
        If ignoreThis Then Exit Sub
        If Chk1.Checked Then
            InfoText7.Text = InfoText2.Text
            InfoText8.Text = InfoText3.Text
            InfoText9.Text = InfoText4.Text
            InfoText10.Text = InfoText5.Text
            InfoText11.Text = InfoText6.Text
            TabControl1.SelectTab(0)
        End If
    End Sub

    ''' <summary>
    ''' Despite its name this handles Click: while Chk1 is ticked, any tab click snaps back to
    ''' Billing, so the mailing tab cannot be edited apart from billing.
    ''' </summary>
    Private Sub TabControl1_TabIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        If Chk1.Checked Then TabControl1.SelectTab(0)
    End Sub

    ''' <summary>
    ''' Writes every detail field back to the [theCustomers] row for CustIDText, the customer most
    ''' recently loaded by List1_SelectedIndexChanged. Text values are trimmed and apostrophes
    ''' doubled. The same statement always clears [deleted]. Card data in HCardNum is not written.
    ''' </summary>
    Private Sub UpdateButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateButn.Click
        Dim aCmd As OleDbCommand = New OleDbCommand
        ' The IM_PELRADOR branch also writes GoldCard. The other branch leaves GoldCard untouched
        ' and stores the salutation in upper case. Memo text is never trimmed.
        If IM_PELRADOR Then
            aCmd.CommandText = "UPDATE [theCustomers] SET [Group1Chk]=" & IIf(GrpChk1.Checked, "TRUE", "FALSE") & ", " & _
                                                            "[Group2Chk]=" & IIf(GrpChk2.Checked, "TRUE", "FALSE") & ", " & _
                                                            "[Group3Chk]=" & IIf(GrpChk3.Checked, "TRUE", "FALSE") & ", " & _
                                                            "[Group4Chk]=" & IIf(GrpChk4.Checked, "TRUE", "FALSE") & ", " & _
                                                            "[Group5Chk]=" & IIf(GrpChk5.Checked, "TRUE", "FALSE") & ", " & _
                                                            "[Group6Chk]=" & IIf(GrpChk6.Checked, "TRUE", "FALSE") & ", " & _
                                                            "[GoldCard]=" & IIf(GoldCardChk.Checked, "TRUE", "FALSE") & ", " & _
                                                            "[subscriber]=" & IIf(SubscrChk.Checked, "TRUE", "FALSE") & ", " & _
                                                            "[Salutation]='" & infoText00.Text.Trim.Replace("'", "''") & "', " & _
                                                            "[lastname]='" & InfoText0.Text.Trim.Replace("'", "''") & "', " & _
                                                            "[firstname]='" & InfoText1.Text.Trim.Replace("'", "''") & "', " & _
                                                            "[addline1]='" & InfoText2.Text.Trim.Replace("'", "''") & "', " & _
                                                            "[addline2]='" & InfoText3.Text.Trim.Replace("'", "''") & "', " & _
                                                            "[city]='" & InfoText4.Text.Trim.Replace("'", "''") & "', " & _
                                                            "[state]='" & InfoText5.Text.Trim.Replace("'", "''") & "', " & _
                                                            "[zip]='" & InfoText6.Text.Trim.Replace("'", "''") & "', " & _
                                                            "[maddline1]='" & InfoText7.Text.Trim.Replace("'", "''") & "', " & _
                                                            "[maddline2]='" & InfoText8.Text.Trim.Replace("'", "''") & "', " & _
                                                            "[mcity]='" & InfoText9.Text.Trim.Replace("'", "''") & "', " & _
                                                            "[mstate]='" & InfoText10.Text.Trim.Replace("'", "''") & "', " & _
                                                            "[mzip]='" & InfoText11.Text.Trim.Replace("'", "''") & "', " & _
                                                            "[telephone]='" & InfoText13.Text.Trim.Replace("'", "''") & "', " & _
                                                            "[workphone]='" & InfoText14.Text.Trim.Replace("'", "''") & "', " & _
                                                            "[email]='" & InfoText12.Text.Trim.Replace("'", "''") & "', " & _
                                                            "[DoNotMail]=" & IIf(DNMCheck.Checked, "TRUE", "FALSE") & ", " & _
                                                            "[memodata]='" & MemoText.Text.Replace("'", "''") & "', " & _
                                                            "[deleted]=FALSE  WHERE [CustomerID]=" & CustIDText
        Else
            aCmd.CommandText = "UPDATE [theCustomers] SET [Group1Chk]=" & IIf(GrpChk1.Checked, "TRUE", "FALSE") & ", " & _
                                                           "[Group2Chk]=" & IIf(GrpChk2.Checked, "TRUE", "FALSE") & ", " & _
                                                           "[Group3Chk]=" & IIf(GrpChk3.Checked, "TRUE", "FALSE") & ", " & _
                                                           "[Group4Chk]=" & IIf(GrpChk4.Checked, "TRUE", "FALSE") & ", " & _
                                                           "[Group5Chk]=" & IIf(GrpChk5.Checked, "TRUE", "FALSE") & ", " & _
                                                           "[Group6Chk]=" & IIf(GrpChk6.Checked, "TRUE", "FALSE") & ", " & _
                                                           "[subscriber]=" & IIf(SubscrChk.Checked, "TRUE", "FALSE") & ", " & _
                                                           "[Salutation]='" & infoText00.Text.ToUpperInvariant.Trim.Replace("'", "''") & "', " & _
                                                           "[lastname]='" & InfoText0.Text.Trim.Replace("'", "''") & "', " & _
                                                           "[firstname]='" & InfoText1.Text.Trim.Replace("'", "''") & "', " & _
                                                           "[addline1]='" & InfoText2.Text.Trim.Replace("'", "''") & "', " & _
                                                           "[addline2]='" & InfoText3.Text.Trim.Replace("'", "''") & "', " & _
                                                           "[city]='" & InfoText4.Text.Trim.Replace("'", "''") & "', " & _
                                                           "[state]='" & InfoText5.Text.Trim.Replace("'", "''") & "', " & _
                                                           "[zip]='" & InfoText6.Text.Trim.Replace("'", "''") & "', " & _
                                                           "[maddline1]='" & InfoText7.Text.Trim.Replace("'", "''") & "', " & _
                                                           "[maddline2]='" & InfoText8.Text.Trim.Replace("'", "''") & "', " & _
                                                           "[mcity]='" & InfoText9.Text.Trim.Replace("'", "''") & "', " & _
                                                           "[mstate]='" & InfoText10.Text.Trim.Replace("'", "''") & "', " & _
                                                           "[mzip]='" & InfoText11.Text.Trim.Replace("'", "''") & "', " & _
                                                           "[telephone]='" & InfoText13.Text.Trim.Replace("'", "''") & "', " & _
                                                           "[workphone]='" & InfoText14.Text.Trim.Replace("'", "''") & "', " & _
                                                           "[email]='" & InfoText12.Text.Trim.Replace("'", "''") & "', " & _
                                                           "[DoNotMail]=" & IIf(DNMCheck.Checked, "TRUE", "FALSE") & ", " & _
                                                           "[memodata]='" & MemoText.Text.Replace("'", "''") & "', " & _
                                                           "[deleted]=FALSE  WHERE [CustomerID]=" & CustIDText
        End If

        ' The command runs on theDBClass.CustomerDBConn directly. Any exception is reported and
        ' stops the method before the success message.
        aCmd.Connection = theDBClass.CustomerDBConn
        Try
            aCmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("There was an ERROR updating the customer: " & ex.Message, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End Try
        MsgBox("Customer Updated!", MsgBoxStyle.Information, "OK")
    End Sub

    ''' <summary>
    ''' Inserts phone separators as the user types: reaching 3 characters appends "-" ("555" becomes
    ''' "555-"), and reaching 7 does the same ("555-123" becomes "555-123-"). The handler fires
    ''' again on its own change, but lengths 4 and 8 add nothing. It also fires on loaded values and
    ''' backspacing, so a stored 7-character number or a backspace back to "555" gets a dash
    ''' appended.
    ''' </summary>
    Private Sub InfoText14_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles InfoText13.TextChanged, InfoText14.TextChanged

        Dim tBox As TextBox

        tBox = CType(sender, TextBox)
        If tBox.TextLength = 3 Or tBox.TextLength = 7 Then
            tBox.Text = tBox.Text & "-"
            tBox.SelectionStart = tBox.TextLength
        End If
    End Sub

    ''' <summary>
    ''' Enter or Tab moves to the next field. Billing runs salutation, last, first, address 1, city
    ''' (address 2 is skipped), state, zip, home phone, then work phone. Mailing runs address 1
    ''' through zip, then email and home phone. Any other box swallows the key without moving, so
    ''' Enter in the work phone box does nothing.
    ''' </summary>
    Private Sub InfoText0_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles InfoText9.KeyPress, InfoText8.KeyPress, InfoText7.KeyPress, InfoText6.KeyPress, InfoText5.KeyPress, InfoText4.KeyPress, InfoText3.KeyPress, InfoText2.KeyPress, InfoText14.KeyPress, InfoText13.KeyPress, InfoText12.KeyPress, InfoText11.KeyPress, InfoText10.KeyPress, InfoText1.KeyPress, InfoText0.KeyPress, infoText00.KeyPress

        Dim tBox As TextBox
        tBox = CType(sender, TextBox)
        If e.KeyChar = ControlChars.Cr Or e.KeyChar = ControlChars.Tab Then
            If tBox.Name = "infoText00" Then
                InfoText0.Focus()
                e.Handled = True
            ElseIf tBox.Name = "InfoText0" Then
                InfoText1.Focus()
                e.Handled = True
            ElseIf tBox.Name = "InfoText1" Then
                InfoText2.Focus()
                e.Handled = True
            ElseIf tBox.Name = "InfoText2" Then
                InfoText4.Focus()
                e.Handled = True
            ElseIf tBox.Name = "InfoText3" Then
                InfoText4.Focus()
                e.Handled = True
            ElseIf tBox.Name = "InfoText4" Then
                InfoText5.Focus()
                e.Handled = True
            ElseIf tBox.Name = "InfoText5" Then
                InfoText6.Focus()
                e.Handled = True
            ElseIf tBox.Name = "InfoText6" Then
                InfoText13.Focus()
                e.Handled = True
            ElseIf tBox.Name = "InfoText12" Then
                InfoText13.Focus()
                e.Handled = True
            ElseIf tBox.Name = "InfoText13" Then
                InfoText14.Focus()
                e.Handled = True
            ElseIf tBox.Name = "InfoText7" Then
                InfoText8.Focus()
                e.Handled = True
            ElseIf tBox.Name = "InfoText8" Then
                InfoText9.Focus()
                e.Handled = True
            ElseIf tBox.Name = "InfoText9" Then
                InfoText10.Focus()
                e.Handled = True
            ElseIf tBox.Name = "InfoText10" Then
                InfoText11.Focus()
                e.Handled = True
            ElseIf tBox.Name = "InfoText11" Then
                InfoText12.Focus()
                e.Handled = True
            ElseIf tBox.Name = "InfoText12" Then
                InfoText13.Focus()
                e.Handled = True
            ElseIf tBox.Name = "InfoText13" Then
                InfoText14.Focus()
                e.Handled = True
            Else
                e.Handled = True
            End If
        Else
            ' Other characters are upper-cased only when IM_PELRADOR is set.
            If IM_PELRADOR Then
                e.KeyChar = Char.ToUpper(e.KeyChar)
            End If
        End If
    End Sub

    ''' <summary>
    ''' While Chk1 is ticked, each edit to a billing address field is mirrored into its mailing
    ''' twin. ignoreThis is skipped during a record load and is held True during the copy.
    ''' </summary>
    Private Sub InfoText0_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles InfoText2.TextChanged, InfoText3.TextChanged, InfoText4.TextChanged, InfoText5.TextChanged, InfoText6.TextChanged
        If ignoreThis Then Exit Sub
        ignoreThis = True
        If Chk1.Checked Then
            InfoText7.Text = InfoText2.Text
            InfoText8.Text = InfoText3.Text
            InfoText9.Text = InfoText4.Text
            InfoText10.Text = InfoText5.Text
            InfoText11.Text = InfoText6.Text
        End If
        ignoreThis = False
    End Sub

    ''' <summary>
    ''' Fills the Brief History list the first time that tab is clicked after a selection;
    ''' List1_SelectedIndexChanged clears HistList so it reloads. It scans every .mdb under
    ''' driveMap\Projects\ for DISTINCT [Show] values of this customer, excluding 'SALEWIDE' rows,
    ''' and appends them file by file, so a show found in two files is listed twice. With nothing
    ''' selected the query uses CustomerID 0.
    ''' </summary>
    Private Sub TabControl2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl2.Click
        If HistList.Items.Count > 0 Then Exit Sub
        Dim myTABControl As TabControl
        myTABControl = CType(sender, TabControl)
        Dim theIDs() As String
        Dim x As Integer
        Dim icount As Integer
        Dim brr As String
        Dim crr As String

        Me.Cursor = Cursors.WaitCursor
        Dim zalviniaDB As DataSet
        ' Compares the literal caption "Brief History"; any other tab text skips the load.
        If myTABControl.SelectedTab.Text = "Brief History" Then
            Dim addTOthePath() As String = IO.Directory.GetFiles(driveMap & "\Projects\", "*.mdb")
            glbCustomerID = 0
            If List1.SelectedIndex <> -1 Then
                brr = List1.SelectedItem.ToString           'Customer to be displayed and/or sold...
                theIDs = brr.Split(New Char() {"|"c})
                glbCustomerID = theIDs(1)
            End If
            For x = 0 To UBound(addTOthePath)
                crr = addTOthePath(x).Substring(addTOthePath(x).Replace("/", "\").LastIndexOf("\"))
                brr = addTOthePath(x).Substring(addTOthePath(x).LastIndexOf("Projects\"))

                zalviniaDB = New DataSet
                zalviniaDB = theDBClass.getGlbDataset(brr, "SELECT DISTINCT [Show] FROM [financials] WHERE [TransactionType]<>'SALEWIDE' and [CustomerID]=" & glbCustomerID & " order by Show")
                ' A read error in any project file disposes the whole form, not just the tab.
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the THE_SHOWS: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    Me.Dispose()
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If

                If Not (zalviniaDB Is Nothing) Then
                    If zalviniaDB.Tables(0).Rows.Count <> 0 Then
                        For icount = 0 To zalviniaDB.Tables(0).Rows.Count - 1
                            HistList.Items.Add(zalviniaDB.Tables(0).Rows(icount).Item("Show"))
                        Next
                        zalviniaDB.Clear()
                        zalviniaDB.Dispose()
                        zalviniaDB = Nothing
                    End If
                End If
            Next
        End If
        Me.Cursor = Cursors.Default
    End Sub
End Class
