' These are the load and control handlers for a report window. On load, button and label captions
' are localized and the report-type list is filled with headings, underscore separators and " - "
' items. Choosing a report type refills ShowNamesList with either coupons or shows. Choosing a
' show then fills cboxPerformances with that show's performances. Every list entry is display
' text, 100 spaces, "|" and an ID, so readers split on "|" to recover the ID. Typing dates or
' ticking YTDCheck selects TFOption6, UseAllCheck disables every timeframe input, and the logo
' path is kept in txtLogo, glbRptLogo and the config together.
Imports System.Threading
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Globalization

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' The UI culture must be set before the resource reads below, because the My.Resources lookups
    ''' follow Thread.CurrentThread.CurrentUICulture when choosing the localized string.
    ''' </summary>
    Private Sub frmReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(useLanguage)
        ExitButn.Text = My.Resources.myControls.EXIT1
        GOButn.Text = My.Resources.myControls.Run_Report
        PrintButn.Text = My.Resources.myControls.Print_All_Pages
        Button1.Text = My.Resources.myControls.Print_This_Page

        GroupBox1.Text = My.Resources.myLabels.Timeframe_For_Report 'groupbox

        TFOption0.Text = My.Resources.myLabels.Today 'radiobutton
        TFOption1.Text = My.Resources.myLabels.Yesterday 'radiobutton
        TFOption2.Text = My.Resources.myLabels.ThisWeek 'radiobutton
        TFOption3.Text = My.Resources.myLabels.LastWeek 'radiobutton
        TFOption4.Text = My.Resources.myLabels.ThisMonth 'radiobutton
        TFOption5.Text = My.Resources.myLabels.LastMonth 'radiobutton
        TFOption6.Text = My.Resources.myLabels.Other 'radiobutton

        Label5.Text = My.Resources.myLabels.Report_Type

        form = Me

        txtLogo.Text = glbRptLogo
        ' Other handlers compare RptTypeList.Text to exact item strings (" - Summary", " -
        ' Internet Ticket Sales", " - One Performance") or test substrings of them. Renaming or
        ' reordering an item here therefore changes which branch those handlers take. Of these
        ' items, " - Summary" matches exactly only the DISCOUNT REPORTS entry.
        RptTypeList.Items.Add("PROMOTER INFORMATION REPORTS")
        RptTypeList.Items.Add(" - All Shows")
        RptTypeList.Items.Add(" - One Show")
        RptTypeList.Items.Add(" - Shows Still On Sale")
        RptTypeList.Items.Add("______________________________________________")
        RptTypeList.Items.Add("RESERVED SEAT REPORTS")
        RptTypeList.Items.Add(" - Reserved ... One Show - All Performances")
        RptTypeList.Items.Add(" - Reserved ... One Show - Each Performance")
        RptTypeList.Items.Add("______________________________________________")
        RptTypeList.Items.Add("COMP SEAT REPORTS")
        RptTypeList.Items.Add(" - Summary ... One Show - All Performances")
        RptTypeList.Items.Add(" - Summary ... One Show - Each Performance")
        RptTypeList.Items.Add(" - Summary ... By Category")
        RptTypeList.Items.Add("______________________________________________")
        RptTypeList.Items.Add("DISCOUNT REPORTS")
        RptTypeList.Items.Add(" - Summary")
        RptTypeList.Items.Add("______________________________________________")
        RptTypeList.Items.Add("SHOW SEATING REPORTS")
        RptTypeList.Items.Add(" - All Performances")
        RptTypeList.Items.Add(" - One Performance")
        RptTypeList.Items.Add("______________________________________________")
        RptTypeList.Items.Add("GIFT CARD REPORTS")
        RptTypeList.Items.Add(" - Sales Summary")
        RptTypeList.Items.Add(" - Report by Purchaser Order")
        RptTypeList.Items.Add(" - Report by Card Number Order")
        RptTypeList.Items.Add("______________________________________________")
        RptTypeList.Items.Add("INTERNET SALES REPORTS")
        RptTypeList.Items.Add(" - Internet Ticket Sales")
        RptTypeList.Items.Add("______________________________________________")
        RptTypeList.Items.Add("MEDIA REPORTS")
        RptTypeList.Items.Add(" - Media Sources")
        RptTypeList.Items.Add("______________________________________________")
        RptTypeList.Items.Add("MERCHANDISE ONLY REPORTS")
        RptTypeList.Items.Add(" - Merchandise")
        RptTypeList.Items.Add("______________________________________________")
        RptTypeList.Items.Add("RECEIPT REPORTS")
        RptTypeList.Items.Add(" - Customer Receipts")
        RptTypeList.Items.Add(" - Credit Card Receipts")
        RptTypeList.Items.Add("______________________________________________")
        RptTypeList.Items.Add("SALES SUMMARY REPORTS")
        RptTypeList.Items.Add(" - One Show - Names and # Tickets, All Perfs")
        RptTypeList.Items.Add(" - All Shows - All Performances")
        RptTypeList.Items.Add(" - One Show - All Performances")
        RptTypeList.Items.Add(" - All Shows - Each Performance")
        RptTypeList.Items.Add(" - One Show - Each Performance")
        RptTypeList.Items.Add(" - Show & Performance Sales Activity")
        RptTypeList.Items.Add("______________________________________________")
        RptTypeList.Items.Add("SUBSCRIPTION REPORTS")
        RptTypeList.Items.Add(" - Subscription Sales Summary")
        RptTypeList.Items.Add(" - Subscription Sales Detail")
        RptTypeList.Items.Add(" - Subscribers List Detail")
        RptTypeList.Items.Add("______________________________________________")
        RptTypeList.Items.Add("ALL PROJECTS REPORTS")
        RptTypeList.Items.Add(" - Settlement Report ... Full")
        RptTypeList.Items.Add(" - Settlement Report ... Just Sales")
        RptTypeList.Items.Add(" - Customer Receipts Totals")
        RptTypeList.Items.Add(" - Sales Concentration Detail")
        RptTypeList.Items.Add("______________________________________________")
        RptTypeList.Items.Add("CUSTOMER REPORTS")
        RptTypeList.Items.Add(" - Customers with NO SALES")
        RptTypeList.Items.Add("______________________________________________")
        RptTypeList.Items.Add("REFUND REPORTS")
        RptTypeList.Items.Add(" - All Shows - All Performances REFUNDs")
        RptTypeList.Items.Add(" - One Show - All Performances REFUNDs")
        RptTypeList.Items.Add(" - All Shows - Each Performance REFUNDs")
        RptTypeList.Items.Add(" - One Show - Each Performance REFUNDs")

        ' Moving from -1 to 0 raises RptTypeList_SelectedIndexChanged. That handler takes its
        ' shows branch for the first heading, so ShowNamesList is already filled with shows when
        ' the form opens.
        RptTypeList.SelectedIndex = 0

    End Sub

    Private Sub YTDCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YTDCheck.CheckedChanged
        If YTDCheck.Checked = True Then
            ' Builds the year-to-date range from the clock. On 15 June 2024 this gives Begintext
            ' "01/01/24" and Endtext "06/15/24". Setting the text also raises
            ' Begintext_TextChanged, which selects TFOption6 as well; the time boxes are then
            ' emptied.
            Begintext.Text = "01/01/" & Format(Now, "yy")
            Endtext.Text = Format(Now, "MM/dd/yy")
            TFOption6.Checked = True
            STime.Text = ""
            ETime.Text = ""
        End If
    End Sub
    Private Sub Begintext_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Begintext.TextChanged, Endtext.TextChanged
        ' Typed dates are the report range only under Other, as YTDCheck sets it.
        TFOption6.Checked = True
    End Sub
    ''' <summary>
    ''' Lists the show's performances as the seating reports read them: the date text, spaces, "|"
    ''' and the PerfID.
    ''' </summary>
    Private Sub ShowNamesList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowNamesList.SelectedIndexChanged
        Dim ds As DataSet
        Dim j As Integer
        cboxPerformances.Items.Clear()
        ' The discount summary lists coupons, which have no performances.
        If ShowNamesList.SelectedIndex = -1 Or RptTypeList.Text = " - Summary" Then Exit Sub
        ' The table name is the show text before "|" with its padding trimmed. For example,
        ' "ShowA" plus 100 spaces plus "|12" yields the table [ShowA]. Each show has its own
        ' table, and its rows are read in Performances order.
        ds = theDBClass.getDatasetSubset(1, "Select * FROM [" & ShowNamesList.Text.Split("|")(0).Trim & "] ORDER BY [Performances]", "")
        ' Failures are reported through a non-empty DBErrorString rather than an exception. The
        ' performance list stays empty because it was cleared above.
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the PERFORMANCEs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End If
        If Not ds Is Nothing Then
            For j = 0 To ds.Tables(0).Rows.Count - 1
                ' Each row is formatted like "Sat Mar 02, 2024 07:30PM". The 100 spaces push "|"
                ' and the PerfID out of the visible width while keeping them in the item text for
                ' later splitting.
                cboxPerformances.Items.Add(Format(CDate(ds.Tables(0).Rows(j).Item("Performances")), "ddd MMM dd, yyyy hh:mmtt") & Space(100) & "|" & ds.Tables(0).Rows(j).Item("PerfID"))
            Next
        End If
    End Sub
    ''' <summary>
    ''' Cancelling the dialog leaves all three copies of the path unchanged. On OK, the path goes to
    ''' the text box, the glbRptLogo global and the config key "reportLogoImage".
    ''' </summary>
    Private Sub btnLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogo.Click
        If OFD.ShowDialog() = DialogResult.OK Then
            txtLogo.Text = OFD.FileName
            glbRptLogo = OFD.FileName
            UpdateConfig("reportLogoImage", OFD.FileName)
        End If
    End Sub
    Private Sub chkWithLogo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWithLogo.CheckedChanged
        ' Browsing for a logo is allowed only while chkWithLogo is ticked. txtLogo keeps its path
        ' either way.
        btnLogo.Enabled = chkWithLogo.Checked
    End Sub
    ''' <summary>
    ''' Only Enabled changes here, never Checked. Whatever timeframe option or dates were set before
    ''' ticking come back in effect once the box is cleared.
    ''' </summary>
    Private Sub UseAllCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseAllCheck.CheckedChanged
        If UseAllCheck.Checked = True Then
            YTDCheck.Enabled = False
            TFOption0.Enabled = False
            TFOption1.Enabled = False
            TFOption2.Enabled = False
            TFOption3.Enabled = False
            TFOption4.Enabled = False
            TFOption5.Enabled = False
            TFOption6.Enabled = False
            Begintext.Enabled = False
            Endtext.Enabled = False
        Else
            YTDCheck.Enabled = True
            TFOption0.Enabled = True
            TFOption1.Enabled = True
            TFOption2.Enabled = True
            TFOption3.Enabled = True
            TFOption4.Enabled = True
            TFOption5.Enabled = True
            TFOption6.Enabled = True
            Begintext.Enabled = True
            Endtext.Enabled = True
        End If
    End Sub
    Private Sub RptTypeList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RptTypeList.SelectedIndexChanged
        ' redo show list
        VerisignChk.Checked = True
        GCFrame.Visible = False
        ' GCFrame is shown only for the two gift card listing reports. The match is a
        ' case-sensitive substring of " - Report by Purchaser Order" and " - Report by Card Number
        ' Order".
        If RptTypeList.Text.IndexOf("by Purchaser Order") <> -1 Then
            GCFrame.Visible = True
        End If
        If RptTypeList.Text.IndexOf("by Card Number Order") <> -1 Then
            GCFrame.Visible = True
        End If

        ' Internet Ticket Sales returns before the archive checkbox or any list is touched.
        ' ShowNamesList therefore keeps whatever the previous report type loaded.
        If RptTypeList.Text = " - Internet Ticket Sales" Then
            Exit Sub
        End If

        ' The archive option is unticked and hidden on every change. It is shown again only for
        ' the four ALL PROJECTS reports: the two settlement reports via StartsWith, plus two exact
        ' matches.
        IncludeArchCheck.Checked = False
        IncludeArchCheck.Visible = False
        If RptTypeList.Text.StartsWith(" - Settlement Report", StringComparison.Ordinal) Or RptTypeList.Text = " - Customer Receipts Totals" Or RptTypeList.Text = " - Sales Concentration Detail" Then
            IncludeArchCheck.Visible = True
        End If
        Dim ds As New DataSet
        Dim i, j As Integer
        ' populate the list with names
        Dim TheShowCode As String
        ' For the discount summary, the list holds ALL and MANUAL, then one entry per coupon. Each
        ' coupon entry is couponNumber, " - Inactive" when couponActive is false, padding, "|" and
        ' CouponID.
        If RptTypeList.Text = " - Summary" Then
            ShowNamesList.Items.Clear()
            ShowNamesList.Items.Add("ALL")
            ShowNamesList.Items.Add("MANUAL")
            ds = theDBClass.getGlbDataset("MT_Dbases\Coupons.mdb", "SELECT * FROM [theCoupons]")
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the COUPONs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Exit Sub
            End If
            ' When no coupons exist, ALL and MANUAL stay in the list. This branch never changes
            ' cboxPerformances or lblPerf visibility, and ShowNamesList_SelectedIndexChanged loads
            ' no performances for " - Summary".
            If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count <> 0 Then               'are there any coupons
                For i = 0 To ds.Tables(0).Rows.Count - 1
                    ShowNamesList.Items.Add(ds.Tables(0).Rows(i)("couponNumber") & IIf(ds.Tables(0).Rows(i)("couponActive"), "", " - Inactive") & Space(100) & "|" & ds.Tables(0).Rows(i)("CouponID"))
                Next
                ds.Clear()
                ds.Dispose()
                ds = Nothing

            Else
                MsgBox("There are NO DISCOUNT COUPONS defined!... You may select 'ALL' or 'MANUAL' only", MsgBoxStyle.Information, "Sorry")
                Exit Sub

            End If
        Else
            ' populate list with show names
            ShowNamesList.Items.Clear()
            ' Shows are read in ShowID order, and the list keeps that order.
            ds = theDBClass.getDataset(1, "theShows", " Order By ShowID")                   ' get all THEShow records
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the THE_SHOWs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Exit Sub
            End If
            If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count <> 0 Then              ' are there any shows yet?
                For j = 0 To ds.Tables(0).Rows.Count - 1               ' load  existing shows into list
                    ' Every TheShows value must contain "_". The display name is everything before
                    ' the last one, so "ShowA_X1" becomes "ShowA". A value without "_" makes
                    ' LastIndexOf return -1, and Substring then throws.
                    TheShowCode = ds.Tables(0).Rows(j).Item("TheShows")
                    TheShowCode = TheShowCode.Substring(0, TheShowCode.LastIndexOf("_"))
                    TheShowCode = TheShowCode & Space(100) & "|" & ds.Tables(0).Rows(j).Item("showID")
                    ShowNamesList.Items.Add(TheShowCode)
                Next
                ds.Clear()
                ds.Dispose()
                ds = Nothing
            End If                                                  ' end of check for empty Shows recordset
            ' populate performance list
            cboxPerformances.Visible = False
            lblPerf.Visible = False
            ' The performance picker and its label are visible only for " - One Performance". For
            ' other show reports cboxPerformances is still filled when a show is picked, but it
            ' stays hidden.
            If RptTypeList.Text = " - One Performance" Then
                cboxPerformances.Visible = True
                lblPerf.Visible = True
            End If
        End If                                      ' end of coupons VS Shows
    End Sub
End Class
