' Lets the user pick shows, zip codes, customer groups or a new-customer date range, and then make
' reports, labels or file and spreadsheet output. On load it sets the UI culture and fills every
' caption from resources. It then fills the zip code list from the customer table and shows a
' group box for each group name stored in GroupText. Last, it lists the shows from every project
' database in the Projects folder. A database error at any of these steps shows a message and
' disposes the form, which ends the rest of the setup.
Partial Public Class frmLabels
    Inherits System.Windows.Forms.Form

  Private Sub ExitButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButn.Click
    Me.Dispose()
  End Sub

  Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
    ' Only the user's selection is cleared; the zip codes stay in ZipList.
    ZipList.ClearSelected()
  End Sub


  Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
    showList.ClearSelected()
  End Sub

  Private Sub frmLabels_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim theProjectNames() As String
    Dim theProjNumb As String
    Dim theProjName As String

    Dim z As Int32

    ' The culture must be set before any resource is read, so that My.Resources returns strings in
    ' the chosen language; captions read before this line would stay in the old language.
    Threading.Thread.CurrentThread.CurrentUICulture = New _
       System.Globalization.CultureInfo(LorleLin.useLanguage) ' Set to current UI

    Button1.Text = My.Resources.myControls.Create_Report
    Button2.Text = My.Resources.myControls.Create_Labels
    Button4.Text = My.Resources.myControls.DESELECT_ALL
    Button3.Text = My.Resources.myControls.DESELECT_ALL
    btnNewCustLabels.Text = My.Resources.myControls.Make_Labels

    ' Tab pages are addressed by index 0 to 4, so reordering the tabs in the designer would
    ' mislabel them; index 4 is also the tab selected at the end of Load.
    TabControl1.TabPages(0).Text = My.Resources.myLabels.Show_Attendance
    TabControl1.TabPages(1).Text = My.Resources.myLabels.zipCodes_1
    TabControl1.TabPages(2).Text = My.Resources.myLabels.Groups
    TabControl1.TabPages(3).Text = My.Resources.myLabels.New_Customers
    TabControl1.TabPages(4).Text = My.Resources.myLabels.Printed_Output

    RadioButton1.Text = My.Resources.myLabels.Mailing
    RadioButton2.Text = My.Resources.myLabels.Billing
    Label4.Text = My.Resources.myLabels.Select_the_Shows_For
    Label5.Text = My.Resources.myLabels.If_no_shows_are_selected
    Label6.Text = My.Resources.myLabels.If_multiple_shows_are_selected
    Label1.Text = My.Resources.myLabels.Select_Which_Zipcodes
    Label2.Text = My.Resources.myLabels.If_no_Zipcodes_are_selected
    Label3.Text = My.Resources.myLabels.Select_Which_Groups
    Label8.Text = My.Resources.myLabels.This_will_extract_Customers
    Label16.Text = My.Resources.myLabels.NOTE_Labels_made
    cbWithOutSale.Text = My.Resources.myLabels.Without_a_Sale
    TFOption0.Text = My.Resources.myLabels.Today
    TFOption1.Text = My.Resources.myLabels.Yesterday
    TFOption2.Text = My.Resources.myLabels.ThisWeek
    TFOption3.Text = My.Resources.myLabels.LastWeek
    TFOption4.Text = My.Resources.myLabels.ThisMonth
    TFOption5.Text = My.Resources.myLabels.LastMonth
    TFOption6.Text = My.Resources.myLabels.Other
    Label13.Text = My.Resources.myLabels.From
    Label12.Text = My.Resources.myLabels.To1

    Label9.Text = My.Resources.myLabels.Customers_may_have_been

    chkBoxALLCAPS.Text = My.Resources.myLabels.Print_as_ALL_CAPs

    ExitButn.Text = My.Resources.myControls.EXIT1
    PrintButn.Text = My.Resources.myControls.Print_This_Page
    PrintAllButn.Text = My.Resources.myControls.Print_All_Pages

    Option11.Text = My.Resources.myLabels.Tab_Delimited_File_Output
    Option12.Text = My.Resources.myLabels.Comma_Delimited_File_Output
    Option13.Text = My.Resources.myLabels.EXCEL_Spreadsheet

    Dim ds10s As New DataSet

    'get list of DISTINCT ZipCodes SORTED ascending
    'Do this first, if these do NOT WORK, then stop the remainder of the setup...

    ds10s = theDBClass.getDatasetSubset(0, _
                                        "Select Distinct [MZip] from [theCustomers] WHERE [Deleted]=False Order By [MZip]", "")
    ' A non-empty DBErrorString after the call means the query failed; it is checked before the
    ' dataset is touched, and Dispose plus Exit Sub skips all remaining setup.
    If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving DISTINCT Zipcodes: " & _
                   theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
          Me.Dispose()
          Exit Sub
        End If

        If Not ds10s Is Nothing Then
            If ds10s.Tables(0).Rows.Count <> 0 Then
                For z = 0 To ds10s.Tables(0).Rows.Count - 1
                    'Do not add if ZipCode is shorter than 4...
                    If ds10s.Tables(0).Rows(z).Item("MZip") IsNot System.DBNull.Value Then
                        If ds10s.Tables(0).Rows(z).Item("MZip").ToString.Length > 3 Then
                            ZipList.Items.Add(ds10s.Tables(0).Rows(z).Item("MZip"))
                        End If
                    End If
                Next z
                ds10s.Clear()
                ds10s.Dispose()
                ds10s = Nothing
 
            End If
        End If

    ' All six group boxes start hidden; each one is shown below only when its matching GroupNText
    ' column is non-empty.
    GroupBox2.Visible = False
    GroupBox3.Visible = False
    GroupBox4.Visible = False
    GroupBox5.Visible = False
    GroupBox6.Visible = False
    GroupBox7.Visible = False

    ds10s = New DataSet
    ds10s = theDBClass.getDatasetSubset(0, _
                                       "Select * FROM [" & "GroupText" & "]", "")
    If theDBClass.DBErrorString <> "" Then
      MsgBox("There was an error retrieving the THE_GROUPTEXT: " & _
             theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
      Me.Dispose()
      Exit Sub
    End If

    If Not ds10s Is Nothing Then
    If ds10s.Tables(0).Rows.Count <> 0 Then
      ' Only the first GroupText row is read. For each group N, the name becomes the first
      ' option's caption and the second option gets "NON-" plus that name, e.g. "Members" and
      ' "NON-Members". The third option is checked as the default.
      If ds10s.Tables(0).Rows(0).Item("Group1Text").ToString <> "" Then
        GroupBox2.Visible = True
        GOption20.Text = ds10s.Tables(0).Rows(0).Item("Group1Text")
        GOption22.Checked = True
        GOption21.Text = "NON-" & GOption20.Text
      End If
      If ds10s.Tables(0).Rows(0).Item("Group2Text").ToString <> "" Then
        GroupBox3.Visible = True
        GOption30.Text = ds10s.Tables(0).Rows(0).Item("Group2Text")
        GOption32.Checked = True
        GOption31.Text = "NON-" & GOption30.Text
      End If

      If ds10s.Tables(0).Rows(0).Item("Group3Text").ToString <> "" Then
        GroupBox4.Visible = True
        GOption40.Text = ds10s.Tables(0).Rows(0).Item("Group3Text")
        GOption42.Checked = True
        GOption41.Text = "NON-" & GOption40.Text

      End If


      If ds10s.Tables(0).Rows(0).Item("Group4Text").ToString <> "" Then
        GroupBox5.Visible = True
        GOption50.Text = ds10s.Tables(0).Rows(0).Item("Group4Text")
        GOption52.Checked = True
        GOption51.Text = "NON-" & GOption50.Text

      End If
      If ds10s.Tables(0).Rows(0).Item("Group5Text").ToString <> "" Then
        GroupBox6.Visible = True
        GOption60.Text = ds10s.Tables(0).Rows(0).Item("Group5Text")
        GOption62.Checked = True
        GOption61.Text = "NON-" & GOption60.Text

      End If
      If ds10s.Tables(0).Rows(0).Item("Group6Text").ToString <> "" Then
        GroupBox7.Visible = True
        GOption70.Text = ds10s.Tables(0).Rows(0).Item("Group6Text")
        GOption72.Checked = True
        GOption71.Text = "NON-" & GOption70.Text
      End If
      ds10s.Clear()
      ds10s.Dispose()
      ds10s = Nothing

    End If
    End If

    Dim y As Int32
    ' Every .mdb file in the Projects folder under driveMap is treated as a project database.
    theProjectNames = System.IO.Directory.GetFiles(driveMap & "\Projects\", "*.mdb")
    For y = 0 To UBound(theProjectNames)
      'get slash preceding project name
      theProjNumb = theProjectNames(y).Substring(theProjectNames(y).Replace("/", "\").LastIndexOf("\"))
      ' The path from "Projects\" onward, e.g. "Projects\1234.mdb", is the name passed to
      ' getGlbDataset.
      theProjName = theProjectNames(y).Substring(theProjectNames(y).LastIndexOf("Projects\"))

      ds10s = New DataSet
      ds10s = theDBClass.getGlbDataset(theProjName, "SELECT [TheShows] FROM [TheShows]")
      If theDBClass.DBErrorString <> "" Then
        MsgBox("There was an error retrieving the THE_SHOWS: " & _
               theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
        Me.Dispose()
        Exit Sub
      End If

      If Not ds10s Is Nothing Then

      If ds10s.Tables(0).Rows.Count <> 0 Then
        For z = 0 To ds10s.Tables(0).Rows.Count - 1
          ' Each entry reads "{\1234.mdb} - " plus the show name with its last two characters
          ' removed. An item is added to ProjList for every show, so index i in showList matches
          ' index i in ProjList as long as neither list reorders its items.
          showList.Items.Add("{" & theProjNumb & "} - " & ds10s.Tables(0).Rows(z).Item("TheShows").ToString.Substring(0, ds10s.Tables(0).Rows(z).Item("TheShows").ToString.Length - 2))
          ProjList.Items.Add(theProjNumb)
        Next z
        ds10s.Clear()
        ds10s.Dispose()
        ds10s = Nothing
      End If
      End If

    Next y
    ' The form opens on the printed output tab, index 4.
    TabControl1.SelectTab(4)
  End Sub

End Class
