' Dialog that finishes a sale. Its Load handler localises the captions and shows only the group
' checkboxes whose captions are set in GroupText. Its two buttons leave the outcome in the outside
' variables CompleteTheSale, glbCustComment and AmountTendered, then dispose the form. While
' HistList is empty, selecting the History tab fills it with the customer's show names from each
' project .mdb file, then loads that customer's stored flags and memo into the checkboxes and
' comment box. The comment box takes Enter away from the OK button while it has focus.
Imports System.Threading
Imports System.Globalization

Public Class frmCompleteTheSale
    ''' <summary>
    ''' Records a completed sale and the typed comment in variables declared outside this class,
    ''' then disposes the form; nothing is written to the database here.
    ''' </summary>
    Private Sub CompleteSaleButn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CompleteSaleButn.Click
        CompleteTheSale = True
        glbCustComment = txtComment.Text

        Dispose()
    End Sub


    ''' <summary>
    ''' Abandons completion: puts the selling form's amount-due label back to origAmount, choosing
    ''' frmSell when comingFrom is "SELL" and frmSellPKG for any other value, then clears
    ''' CompleteTheSale and AmountTendered.
    ''' </summary>
    Private Sub CancelButn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelButn.Click
        If comingFrom = "SELL" Then
            ' Format with "currency" follows the current culture, so 12.5 shows as $12.50 under
            ' en-US.
            frmSell.form.AmountDueLbl.Text = "Amount Due:  " + Format(origAmount, "currency")
        Else
            frmSellPKG.Form.AmountDueLbl.Text = "Amount Due:  " + Format(origAmount, "currency")
        End If

        CompleteTheSale = False
        AmountTendered = ""

        Dispose()
    End Sub


    Private Sub frmCompleteTheSale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The UI culture must be set before the resource lookups below so that each caption comes
        ' from the useLanguage resources.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(useLanguage)

        CompleteSaleButn.Text = My.Resources.myControls.ok
        CancelButn.Text = My.Resources.myControls.cancel
        Me.Text = My.Resources.myLabels.Complete_This_Sale
        TheLabel.Text = My.Resources.myLabels.Complete_This_Sale_1
        Label2.Text = My.Resources.myLabels.name
        TabControl1.TabPages(0).Text = My.Resources.myLabels.Current_Sale
        TabControl1.TabPages(1).Text = My.Resources.myLabels.Add_to_Customer_Memo
        TabControl1.TabPages(2).Text = My.Resources.myLabels.History

        ' An empty list is what tells the TabControl1 click handler that history has not been
        ' loaded yet.
        HistList.Items.Clear()


        Dim dsGT As DataSet = New DataSet
        ' Only the first row of GroupText is read; it holds the six group captions.
        dsGT = theDBClass.getDatasetSubset(0, "Select * FROM [GroupText]", "")

        ' On an error the form is disposed without being shown, and frmMain's MenuItem1 is enabled
        ' again.
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the THE_GROUPTEXT: " & theDBClass.DBErrorString, vbInformation, "Sorry")
            frmMain.Form.MenuItem1.Enabled = True
            Dispose()
            Cursor = Cursors.Default
            Exit Sub
        End If

        If Not dsGT Is Nothing Then
            If dsGT.Tables(0).Rows.Count <> 0 Then
                'Set the Labels
                If Not IsDBNull(dsGT.Tables(0).Rows(0)("Group1Text")) AndAlso dsGT.Tables(0).Rows(0)("Group1Text") <> "" Then
                    GrpChk1.Text = dsGT.Tables(0).Rows(0)("Group1Text")
                    GrpChk1.Visible = True
                    GrpChk1.Checked = False
                End If
                If Not IsDBNull(dsGT.Tables(0).Rows(0)("Group2Text")) AndAlso dsGT.Tables(0).Rows(0)("Group2Text") <> "" Then
                    GrpChk2.Text = dsGT.Tables(0).Rows(0)("Group2Text")
                    GrpChk2.Visible = True
                    GrpChk2.Checked = False
                End If
                If Not IsDBNull(dsGT.Tables(0).Rows(0)("Group3Text")) AndAlso dsGT.Tables(0).Rows(0)("Group3Text") <> "" Then
                    GrpChk3.Text = dsGT.Tables(0).Rows(0)("Group3Text")
                    GrpChk3.Visible = True
                    GrpChk3.Checked = False
                End If
                If Not IsDBNull(dsGT.Tables(0).Rows(0)("Group4Text")) AndAlso dsGT.Tables(0).Rows(0)("Group4Text") <> "" Then
                    GrpChk4.Text = dsGT.Tables(0).Rows(0)("Group4Text")
                    GrpChk4.Visible = True
                    GrpChk4.Checked = False
                End If
                If Not IsDBNull(dsGT.Tables(0).Rows(0)("Group5Text")) AndAlso dsGT.Tables(0).Rows(0)("Group5Text") <> "" Then
                    GrpChk5.Text = dsGT.Tables(0).Rows(0)("Group5Text")
                    GrpChk5.Visible = True
                    GrpChk5.Checked = False
                End If
                If Not IsDBNull(dsGT.Tables(0).Rows(0)("Group6Text")) AndAlso dsGT.Tables(0).Rows(0)("Group6Text") <> "" Then
                    GrpChk6.Text = dsGT.Tables(0).Rows(0)("Group6Text")
                    GrpChk6.Visible = True
                    GrpChk6.Checked = False
                End If

                ' These settings, like the group captions, are applied only when GroupText returns
                ' a row.
                GoldCardChk.Visible = False
                GoldCardChk.Checked = False

                ' The Golden Age box appears only when IM_PELRADOR is True.
                If IM_PELRADOR = True Then
                    GoldCardChk.Visible = True
                End If

                dsGT.Clear()
                dsGT.Dispose()
                dsGT = Nothing
            End If
        End If

    End Sub


    Private Sub TabControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    TabControl1.Click
        Dim ctrl As TabControl
        ctrl = sender

        ' Once HistList holds an item, later clicks do nothing; a customer with no history rows
        ' leaves it empty, so each History click repeats every query and reloads the checkboxes.
        If HistList.Items.Count > 0 Then Exit Sub

        ' Any tab click while the list is empty switches to the wait cursor, even when the
        ' selected tab is not History.
        Me.Cursor = Cursors.WaitCursor

        If ctrl.SelectedTab Is TabControl1.TabPages(2) Then
            Dim theDataFile As String
            Dim projName As String

            'First, get this links history
            Dim fileList As String() = System.IO.Directory.GetFiles(driveMap & "\Projects\", "*.mdb")
            For i As Integer = 0 To UBound(fileList)
                projName = fileList(i).Substring(fileList(i).LastIndexOf("\"))

                ' Keeps the path from "Projects\" onward, so "D:\Data\Projects\Fair.mdb" becomes
                ' "Projects\Fair.mdb", which is what getGlbDataset receives.
                theDataFile = fileList(i).Substring(fileList(i).LastIndexOf("Projects\"))

                Dim dsP As DataSet = New DataSet
                ' SALEWIDE rows are left out, and DISTINCT works per file, so a show name found in
                ' two files is added twice.
                dsP = theDBClass.getGlbDataset(theDataFile, "SELECT DISTINCT [Show] FROM [financials] WHERE [TransactionType]<>'SALEWIDE' and [CustomerID]=" & glbCustomerID & " order by Show")

                ' A failure in any one file stops the whole load and disposes the form.
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the THE_SHOWS: " & theDBClass.DBErrorString, vbInformation, "Sorry")
                    Dispose()
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If


                If Not dsP Is Nothing Then
                    If dsP.Tables(0).Rows.Count <> 0 Then
                        For ii As Integer = 0 To dsP.Tables(0).Rows.Count - 1
                            HistList.Items.Add(dsP.Tables(0).Rows(ii)("Show"))
                        Next
                        dsP.Clear()
                        dsP.Dispose()
                        dsP = Nothing
                    End If
                End If
            Next


            Dim ds As DataSet = New DataSet
            ' After the history, the customer's stored settings overwrite whatever the checkboxes
            ' and comment box hold at that moment.
            ds = theDBClass.getDatasetSubset(0, "SELECT [Subscriber], [Group1Chk], [Group2Chk], [Group3Chk], [Group4Chk], [Group5Chk], [Group6Chk], [GoldCard], [MemoData] FROM [TheCustomers] WHERE [CustomerID]=" & glbCustomerID, "")

            If Not ds Is Nothing Then
                If ds.Tables(0).Rows.Count <> 0 Then
                    ' A null memo becomes an empty string.
                    txtComment.Text = IIf(ds.Tables(0).Rows(0)("MemoData") Is System.DBNull.Value, "", ds.Tables(0).Rows(0)("MemoData"))
                    SubscrChk.Checked = CBool(ds.Tables(0).Rows(0)("Subscriber"))
                    GrpChk1.Checked = CBool(ds.Tables(0).Rows(0)("Group1Chk"))
                    GrpChk2.Checked = CBool(ds.Tables(0).Rows(0)("Group2Chk"))
                    GrpChk3.Checked = CBool(ds.Tables(0).Rows(0)("Group3Chk"))
                    GrpChk4.Checked = CBool(ds.Tables(0).Rows(0)("Group4Chk"))
                    GrpChk5.Checked = CBool(ds.Tables(0).Rows(0)("Group5Chk"))
                    GrpChk6.Checked = CBool(ds.Tables(0).Rows(0)("Group6Chk"))
                    ' A GoldCard value that is missing or cannot convert to Boolean leaves
                    ' GoldCardChk unchanged.
                    Try
                        GoldCardChk.Checked = CBool(ds.Tables(0).Rows(0)("GoldCard"))
                    Catch ex As Exception
                    End Try
                    ds.Clear()
                    ds.Dispose()
                    ds = Nothing
                End If
            End If

        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Clearing AcceptButton while the comment box has focus keeps Enter from pressing
    ''' CompleteSaleButn; LostFocus restores it.
    ''' </summary>
    Private Sub txtComment_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    txtComment.GotFocus
        Me.AcceptButton = Nothing
    End Sub
    Private Sub txtComment_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    txtComment.LostFocus
        Me.AcceptButton = CompleteSaleButn
    End Sub

End Class
