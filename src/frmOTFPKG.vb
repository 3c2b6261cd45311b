' Builds an on-the-fly package of show performances that all use one seating plan. On load, the
' form labels are set from resources, and LoadShowList gathers every upcoming performance of shows
' already on sale into alphabetical (AL) and date-ordered (PD) hidden lists, then shows the
' alphabetical set in List1. Each visible list has a parallel hidden list whose entries append
' "|SC_", the show name and the PerfID, and selections are matched to these by index. Adding,
' removing and clearing keep List2, OTFHidden, OTFListMAX and thisPLAN in step, and
' exitButton_Click copies OTFHidden into OTFList from index 1.
Imports System.Threading
Imports System.Globalization
Public Class frmOTFPKG

    ''' <summary>
    ''' Upper-cased SeatPlanName shared by every show in the package; an empty value means no show
    ''' has fixed the plan yet.
    ''' </summary>
    Dim thisPLAN As String

#Region " Windows Form Designer generated code "



#End Region

    Private Sub frmOTFPKG_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' LOAD all shows that REALLY ARE ON SALE TODAY!

        ' SET CULTURE
        System.Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(useLanguage)
        ' ASSIGN RESOURCES
        Me.exitButton.Text = My.Resources.myControls.Continue_On_to_Select_Seats
        Me.cancelButn.Text = My.Resources.myControls.cancel
        Me.AddButn.Text = My.Resources.myControls.Add_To_Package
        Me.clrButn.Text = My.Resources.myControls.Clear_All_Additions
        Me.delButn.Text = My.Resources.myControls.Remove_Selected_Show
        Me.Text = My.Resources.myLabels.frm_On_the_fly
        Me.Label1.Text = My.Resources.myLabels.Select_the_Shows_Performances
        Me.Label3.Text = My.Resources.myLabels.This_OTF_Package_list

        ' Starts with no plan, so the first show added in AddButn_Click decides it.
        thisPLAN = ""
        Call LoadShowList()
    End Sub

    ''' <summary>
    ''' Reads each show whose GoesOnSale time has passed, then that show's own performance table. It
    ''' keeps the performances whose start time plus four hours is still in the future, and fills
    ''' the AL lists in show-then-date order and the PD lists sorted by date alone.
    ''' </summary>
    Public Sub LoadShowList()
        Dim asDate As Date, x As Integer, y As Integer, i As Integer
        Dim aQEPLAN As DataSet, selectString As String
        Dim aQ As DataSet, aShowName As String
        Dim iVal As Integer, nMin As Integer
        ' Each array starts with entries 0 to 250 and grows when more performances are on sale.
        Dim nMean(250) As Date, PerfIDMin(250) As Integer, ShowIDmin(250) As Integer
        Dim showName(250) As String

        iVal = 0
        List1.Items.Clear()
        aQEPLAN = New DataSet

        Dim aQ2 As DataSet
        aQ2 = New DataSet

        '1. Retrieve the shows from the database... make sure they're ON SALE!
        '   a. If there are not shows, then MsgBox and back out.
        selectString = "SELECT * FROM theShows ORDER BY theShows"
        aQEPLAN = theDBClass.getDatasetSubset(1, selectString, "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the SHOWs: " & theDBClass.DBErrorString, vbOKOnly + vbInformation, "Sorry")
            Exit Sub
        End If
        If Not aQEPLAN Is Nothing Then
            If aQEPLAN.Tables(0).Rows.Count = 0 Then
                'NO GOT VALUE
            Else ' SHOWs HAVE BEEN FOUND...
                ' The show rows are copied because aQEPLAN is reused below for each show's
                ' performance table.
                aQ2 = aQEPLAN.Copy
                For x = 0 To aQ2.Tables(0).Rows.Count - 1
                    ' 1. Are they ON Sale toda?
                    If Now() >= aQ2.Tables(0).Rows(x)("GoesOnSale") Then
                        ' 2. Get the SHOWs PERFORMANCE that:
                        '    a. If not sold out...
                        aShowName = aQ2.Tables(0).Rows(x)("theShows")
                        ' Drops the last two characters of the stored name, so "Show_1" becomes
                        ' the table name "Show"; AddButn_Click adds "_1" back.
                        aShowName = aShowName.Substring(0, aShowName.Length - 2)

                        ' Doubling "]" keeps a name that contains it inside the bracketed table
                        ' identifier.
                        selectString = "SELECT * FROM [" & aShowName.Replace("]", "]]") & "] ORDER BY [Performances]"
                        aQEPLAN = theDBClass.getDatasetSubset(1, selectString, "")
                        If theDBClass.DBErrorString <> "" Then
                            MsgBox("There was an error retrieving the aSHOW: " & theDBClass.DBErrorString, vbOKOnly + vbInformation, "Sorry")
                            aQ2.Clear() : aQ2.Dispose() : aQ2 = Nothing
                            Exit Sub
                        End If
                        If Not aQEPLAN Is Nothing Then
                            If aQEPLAN.Tables(0).Rows.Count = 0 Then
                                'NO GOT VALUE
                            Else
                                For y = 0 To aQEPLAN.Tables(0).Rows.Count - 1
                                    ' b. NOT yet "performed"
                                    If DateAndTime.Hour(aQEPLAN.Tables(0).Rows(y)("Performances")) + 4 >= 24 Then
                                        ' For 22:30, this gives the next day at 02:30 ((22+4) Mod
                                        ' 24 = 2); DateSerial rolls day+1 into the next month or
                                        ' year when needed.
                                        asDate = CStr(DateValue(DateSerial(Year(aQEPLAN.Tables(0).Rows(y)("Performances")), Month(aQEPLAN.Tables(0).Rows(y)("Performances")), Microsoft.VisualBasic.Day(aQEPLAN.Tables(0).Rows(y)("Performances")) + 1))) & " " & CStr(TimeValue((CInt(DateAndTime.Hour(aQEPLAN.Tables(0).Rows(y)("Performances")) + 4) Mod CInt(24)) & ":" & Minute(aQEPLAN.Tables(0).Rows(y)("Performances")) & ":00"))
                                    Else
                                        asDate = CStr(DateValue(DateSerial(Year(aQEPLAN.Tables(0).Rows(y)("Performances")), Month(aQEPLAN.Tables(0).Rows(y)("Performances")), Microsoft.VisualBasic.Day(aQEPLAN.Tables(0).Rows(y)("Performances"))))) & " " & CStr(TimeValue(CStr((DateAndTime.Hour(aQEPLAN.Tables(0).Rows(y)("Performances")) + 4) & ":" & Minute(aQEPLAN.Tables(0).Rows(y)("Performances")) & ":00")))
                                    End If
                                    ' A performance stays listed until four hours after it starts.
                                    If asDate > Now() Then
                                        ' The four arrays grow together once iVal passes their
                                        ' upper bound, e.g. at iVal 251 they are resized to upper
                                        ' bound 502.
                                        If iVal > UBound(nMean) Then
                                            ReDim Preserve nMean(iVal * 2)
                                            ReDim Preserve PerfIDMin(iVal * 2)
                                            ReDim Preserve ShowIDmin(iVal * 2)
                                            ReDim Preserve showName(iVal * 2)
                                        End If
                                        nMean(iVal) = aQEPLAN.Tables(0).Rows(y)("Performances")
                                        PerfIDMin(iVal) = aQEPLAN.Tables(0).Rows(y)("PerfID")
                                        showName(iVal) = aShowName
                                        ShowIDmin(iVal) = aQ2.Tables(0).Rows(x)("ShowID")
                                        iVal = iVal + 1
                                        List1AL.Items.Add(aShowName & " ~ " & Format(CDate(aQEPLAN.Tables(0).Rows(y)("Performances")), "ddd MMM dd, yyyy hh:mmtt"))
                                        ' The hidden entry matches the visible text, followed by
                                        ' "|SC_", the show name and the PerfID.
                                        HiddenListAL.Items.Add(aShowName & " ~ " & Format(aQEPLAN.Tables(0).Rows(y)("Performances"), "ddd MMM dd, yyyy hh:mmtt") & "|SC_" & aShowName & "_" & aQEPLAN.Tables(0).Rows(y)("PerfID"))
                                    End If
                                Next
                            End If
                        End If
                    End If
                Next
            End If
        End If
        ' With nothing on sale, the lists stay empty and List1 gets no selection.
        If iVal = 0 Then
            MsgBox("There are no shows ON SALE as of today.", vbOKOnly + vbExclamation, "Sorry")
            Exit Sub
        Else
            ' iVal now becomes the last used array index rather than the count.
            iVal = iVal - 1 ' subtract for 0 based array
        End If
        ' WE NOW HAVE ALL PERFORMANCES OF SHOWS ON SALE TODAY
        '    created also LISTs of the shows names AND the IDs of those shows & performances...
        asDate = CDate(nMean(0))
        ' Selection sort: each pass picks the earliest date not yet marked with the 10/06/1954
        ' sentinel and then marks it. For example, dates Mar 5, Mar 2, Mar 9 come out as indices
        ' 1, 0, 2.
        For x = 0 To iVal
            nMin = 0
            For y = 0 To iVal
                ' Entries whose date part equals the sentinel count as already taken.
                If CDate(Format(nMean(y), "MM/dd/yyyy")) <> "10/06/1954" Then
                    ' After the first pass, asDate is the sentinel, so the first untaken entry
                    ' becomes the starting candidate.
                    If CDate(Format(asDate, "MM/dd/yyyy")) = "10/06/1954" Then
                        asDate = nMean(y)
                        nMin = y
                    End If
                    ' The strict comparison keeps the earlier index on ties, which preserves
                    ' alphabetical order among equal times.
                    If nMean(y) < asDate Then
                        nMin = y
                        asDate = nMean(y)
                    End If
                End If
            Next ' y loop
            List1PD.Items.Add(showName(nMin) & " ~ " & Format(asDate, "ddd MMM dd, yyyy hh:mmtt"))
            HiddenListPD.Items.Add(showName(nMin) & " ~ " & Format(asDate, "ddd MMM dd, yyyy hh:mmtt") & "|SC_" & showName(nMin) & "_" & PerfIDMin(nMin))
            nMean(nMin) = CDate("10/06/1954")
            asDate = CDate("10/06/1954")
        Next ' x loop
        ' Add Default SHOWs To Main list 
        For x = 0 To List1AL.Items.Count - 1
            List1.Items.Add(List1AL.Items(x))
            HiddenList.Items.Add(HiddenListAL.Items(x))
        Next
        List1.SelectedIndex = 0
    End Sub

    Private Sub clrButn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles clrButn.Click
        List2.Items.Clear()
        OTFHidden.Items.Clear()
        OTFListMAX = 0
        ' thisPLAN is reset, so the next show added fixes the plan again.
        thisPLAN = ""
        Me.Refresh()
    End Sub

    Private Sub cancelButn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cancelButn.Click
        isOTFPKG = False
        Me.Dispose()
    End Sub

    Private Sub delButn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles delButn.Click
        Dim j As Integer
        If List2.SelectedIndices.Count = 0 Then Return
        ' Removing from the highest selected index down keeps the lower indices valid.
        For j = List2.SelectedIndices.Count - 1 To 0 Step -1
            ' OTFHidden is removed first, because removing from List2 changes its selection.
            OTFHidden.Items.RemoveAt(List2.SelectedIndices(j))
            List2.Items.RemoveAt(List2.SelectedIndices(j))
        Next
        ' Emptying the package frees the seating plan for the next addition.
        OTFListMAX = List2.Items.Count
        If List2.Items.Count = 0 Then thisPLAN = ""
    End Sub

    Private Sub exitButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles exitButton.Click
        Dim i As Integer
        ' Leaving with an empty package clears isOTFPKG, the same as cancelling.
        If List2.Items.Count = 0 Then
            Me.Dispose()
            isOTFPKG = False
        Else
            ' OTFList is filled from index 1, so entry i holds OTFHidden item i-1.
            For i = 1 To OTFListMAX
                OTFList(i) = OTFHidden.Items(i - 1)
            Next i
            Me.Dispose()
        End If
    End Sub

    ' On-The-Fly (OFT) Package functionality
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged
        ' Handles both buttons; the sender's Tag chooses alphabetical (0) or date (1) order.
        Dim rb As New RadioButton, i As Integer

        rb = CType(sender, RadioButton)
        ' Both lists are rebuilt together so that index i in List1 still matches index i in
        ' HiddenList.
        List1.Items.Clear()
        HiddenList.Items.Clear()
        Select Case CInt(rb.Tag)
            Case 0 ' ALPHA ORDER
                For i = 0 To List1AL.Items.Count - 1
                    List1.Items.Add(List1AL.Items(i))
                    HiddenList.Items.Add(HiddenListAL.Items(i))
                Next
            Case 1 ' PERFORMANCE DATE ORDER
                ' The PD lists hold the same entries as the AL lists, so the AL count covers both.
                For i = 0 To List1AL.Items.Count - 1
                    List1.Items.Add(List1PD.Items(i))
                    HiddenList.Items.Add(HiddenListPD.Items(i))
                Next
        End Select
    End Sub

    Private Sub AddButn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButn.Click
        Dim i As Integer, z As Integer
        Dim s As String, aQ As DataSet

        ' A single selected item already in the package cancels the whole addition before anything
        ' is added.
        For z = 0 To List1.SelectedItems.Count - 1
            'First check for duplicates...
            For i = List2.Items.Count - 1 To 0 Step -1
                If List2.Items(i).ToString() = List1.SelectedItems(z).ToString() Then
                    MsgBox("This Show/Performance is already listed on the package...", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Sorry")
                    Exit Sub
                End If
            Next
        Next
        For i = 0 To List1.SelectedItems.Count - 1
            ' The show name is the text before " ~ "; for "Show ~ ...", IndexOf gives 5 and
            ' Substring(0, 4) yields "Show".
            z = List1.SelectedItems(i).ToString().IndexOf("~")
            s = List1.SelectedItems(i).ToString().Substring(0, z - 1).Trim()
            aQ = New DataSet
            ' Stored show names carry a "_1" suffix, which LoadShowList strips for display.
            aQ = theDBClass.getDatasetSubset(1, "SELECT [SeatPlanName] FROM [theShows] WHERE [theShows]='" & s.Replace("'", "''") & "_1'", "")
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the SEATPLANNAME: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Exit Sub
            End If
            If Not aQ Is Nothing Then
                ' A show with no matching row is skipped without a message.
                If aQ.Tables(0).Rows.Count = 0 Then
                    'NO GOT VALUE
                Else ' Get SeatPlan
                    ' The first show added sets the plan; later shows are compared
                    ' case-insensitively through ToUpper.
                    If thisPLAN = "" Then
                        thisPLAN = aQ.Tables(0).Rows(0)("SeatPlanName").ToString().ToUpper()
                        aQ.Clear() : aQ.Dispose() : aQ = Nothing
                    Else
                        If thisPLAN <> aQ.Tables(0).Rows(0)("SeatPlanName").ToString().ToUpper() Then
                            MsgBox("The Show/Performance: " & List1.SelectedItems(i).ToString() & vbNewLine & "Does Not use the same Seating Plan as the others included so far..." & vbNewLine & vbNewLine & "It will NOT be included.", MsgBoxStyle.Critical, "Sorry")
                            aQ.Clear() : aQ.Dispose() : aQ = Nothing
                            ' A show with a different plan is skipped, but the remaining selected
                            ' items are still processed.
                            Continue For
                        End If
                    End If
                    List2.Items.Add(List1.SelectedItems(i))
                    ' The hidden entry is taken at the same index as the selection, which relies
                    ' on List1 and HiddenList staying aligned.
                    OTFHidden.Items.Add(HiddenList.Items(List1.SelectedIndices(i)))
                    OTFListMAX = OTFHidden.Items.Count
                End If
            End If
        Next
    End Sub
End Class
