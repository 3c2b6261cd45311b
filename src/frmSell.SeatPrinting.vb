' Builds one pipe-delimited ticket record per chosen seat of the current show and performance,
' then hands them all to PrintBlockTickets for printing. Each print handler splits
' ShowNamesList.Text and PerfList.Text on "|" and walks ctlImage from 1 to ctlImageCount. Where a
' price is needed, it reads ServiceCharge and AmountThisSeat from the financials table, and each
' record goes into TheBigList. Before printing, each handler sets ignoreThis to False and checks
' TickOrEnv0. Afterwards it clears TheBigList and SeatList and re-runs
' PerfList_SelectedIndexChanged. A few small handlers cover the magnifier, the date option and a
' seat-count label.
Imports System.Data.OleDb


Partial Public Class frmSell
    Inherits System.Windows.Forms.Form

#Region " MISC code - not for frmSeatSelector "

#End Region

    ''' <summary>
    ''' ShiftIsDown is cleared on every press and set only for the right button, so it tracks the
    ''' last mouse button pressed, not the Shift key.
    ''' </summary>
    Private Sub ImgMagnify_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ImgMagnify.MouseDown
        ShiftIsDown = False
        If e.Button = MouseButtons.Right Then
            ShiftIsDown = True
        End If
    End Sub

#Region " Printing and the like!! "

    ''' <summary>
    ''' Prints only seats whose Tag starts with "Y". Seats with PriceQuote "R" are looked up under
    ''' PurchCategory -97 and print "RSRVD" as their price; all others use PurchCategory 9 and print
    ''' AmountThisSeat. A database error stops the whole run and leaves the MenuItem6/7 settings
    ''' untouched.
    ''' </summary>
    Private Sub PrintSelectedButn_Click(sender As System.Object, e As System.EventArgs) Handles PrintSelectedButn.Click
        ' The placeholder text means no show has been picked yet.
        If ShowNamesList.Text = "__Pick a Show__" Then Exit Sub
        Dim result0 As DialogResult = MsgBox("You are about to print TICKETS for Selected Seats to this performance..." & ControlChars.NewLine & ControlChars.NewLine & "Click 'OK' to Continue, else 'Cancel'", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Are You Sure?")
        If result0 = MsgBoxResult.Cancel Then Exit Sub ' user does not select....
        TheBigList.Items.Clear()
        Me.Cursor = Cursors.WaitCursor
        Dim thisString As String
        Dim MB, MI As Integer
        ' lotsa PART STRINGS!!
        Dim pr0 As String = PerfList.Text
        ' Both list texts must contain a "|". Index 0 is the trimmed name, and index 1 supplies
        ' the performance part of the SC_ field.
        Dim part11() As String = pr0.Split(CChar("|"))
        part11(0) = part11(0).Trim
        Dim pr1 As String = ShowNamesList.Text
        Dim part22() As String = pr1.Split(CChar("|"))
        part22(0) = part22(0).Trim

        'Step1: get total # of seats, set ProgressBar
        ProgressBar1.Visible = True
        ProgressBar1.Minimum = 0
        ' The maximum equals ctlImageCount because the loop sets Value to X for X = 1 to that
        ' count.
        ProgressBar1.Maximum = ctlImageCount
        ProgressBar1.Value = 0

        ' BYPASS SELECTION BOX !!!!!!!!!!!!!! BYE BYE !!!::: USE ARRAY?? ihah
        For X = 1 To ctlImageCount
            ' The first Tag character is the selection marker. PrintUnsoldButn reads the second
            ' character instead.
            If ctlImage(X).Tag.Substring(0, 1) = "Y" Then ' SELECTED - using Y-T marker from sell and redux screens
                If ctlImage(X).PriceQuote = "R" Then
                    ' Doubling apostrophes keeps a name such as O'Neil valid inside the SQL
                    ' literal as O''Neil. CustomerID goes in unquoted, as a number.
                    thisString = "Select [ServiceCharge], [AmountThisSeat] FROM [financials] WHERE [TransactionType]='SOLD' and [PurchCategory]=-97 and [CustomerID]=" & ctlImage(X).CustomerID & " and [show]='" & part22(0).Replace("'", "''") & "' and [Performance]='" & part11(0).Replace("'", "''") & "'"
                Else ' regular FINALCIAL ticket (avail seats)
                    thisString = "Select [ServiceCharge], [AmountThisSeat] FROM [financials] WHERE [TransactionType]='SOLD' and [PurchCategory]=9 and [CustomerID]=" & ctlImage(X).CustomerID & " and [show]='" & part22(0).Replace("'", "''") & "' and [Performance]='" & part11(0).Replace("'", "''") & "'"
                End If

                Dim tDS As New DataSet
                ' bookmark!!! tick/env
                tDS = theDBClass.getDatasetSubset(1, thisString, "")
                If theDBClass.DBErrorString <> "" Then
                    MsgBox("There was an error retrieving the FINANCIALSs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                    ProgressBar1.Visible = False
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
                ' Only the first matching row is used. If Tables(0) is empty, the seat falls
                ' through to the all-zero record below.
                If Not tDS Is Nothing AndAlso tDS.Tables(0).Rows.Count <> 0 Then
                    If ctlImage(X).PriceQuote = "R" Then
                        ' The record layout is charge|SC_show_perf|show|performance|seat
                        ' name|0|0|seat index|price|time|show suffix. For example, show
                        ' "Hamlet|A", performance "Fri|3", charge 2 and seat 5 named "B12" give
                        ' "2|SC_Hamlet_3|Hamlet|Fri|B12|0|0|5|RSRVD|…|A". The time uses a 12-hour
                        ' clock with seconds fixed at 00.
                        TheBigList.Items.Add(tDS.Tables(0).Rows(0).Item("ServiceCharge") & "|SC_" & part22(0) & "_" & Val(part11(1)) & "|" & part22(0) & "|" & part11(0) & "|" & ctlImage(X).KnownAs & "|0|0|" & X & "|RSRVD|" & Format(Now, "MM-dd-yy hh:mm:00") & "|" & part22(1))
                    Else ' regular ticket
                        TheBigList.Items.Add(tDS.Tables(0).Rows(0).Item("ServiceCharge") & "|SC_" & part22(0) & "_" & Val(part11(1)) & "|" & part22(0) & "|" & part11(0) & "|" & ctlImage(X).KnownAs & "|0|0|" & X & "|" & tDS.Tables(0).Rows(0).Item("AmountThisSeat") & "|" & Format(Now, "MM-dd-yy hh:mm:00") & "|" & part22(1))
                    End If
                    tDS.Clear()
                    tDS.Dispose()
                    tDS = Nothing
                Else ' NO RECORD OF SELECTED (bad imported data) == prints zeroes
                    ' With no financial row, the charge and price fields are both 0.
                    TheBigList.Items.Add("0|SC_" & part22(0) & "_" & Val(part11(1)) & "|" & part22(0) & "|" & part11(0) & "|" & ctlImage(X).KnownAs & "|0|0|" & X & "|0|" & Format(Now, "MM-dd-yy hh:mm:00") & "|" & part22(1))
                End If
            End If
            ProgressBar1.Value = X
        Next
        ProgressBar1.Visible = False

        ' 2. set image to print and to print ALL of them
        MB = CInt(frmMain.MenuItem6.Checked)
        frmMain.MenuItem6.Checked = False
        MI = CInt(frmMain.MenuItem7.Checked)
        frmMain.MenuItem7.Checked = False
        ignoreThis = False   ' => false to print, true to bypass

        ' 3. set other options (StandPrint, InterlockPrint)
        TickOrEnv0.Checked = True   ' forces

        ' The "TICKET_REPRINT" tag marks these as already-sold seats being printed again.
        PrintBlockTickets("TICKET_REPRINT", False)

        ' either one, not combined
        ' reinstate settings
        frmMain.MenuItem6.Checked = CBool(MB)
        frmMain.MenuItem7.Checked = CBool(MI)

        TheBigList.Items.Clear()
        SeatList.Items.Clear()
        PerfList_SelectedIndexChanged(sender, e)
        ' Only the counter and label are reset; the ctlImage tags are not changed here.
        seatsSelected = 0 '  (RESET)
        SeatsLbl2.Text = "Seats Selected #" & seatsSelected
        Me.Refresh()
        ' DoEvents is called twice so the refresh and any queued messages are processed before the
        ' cursor is restored.
        Application.DoEvents()
        Application.DoEvents()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Prints every seat whose Tag has "0" as its second character. No database lookup is done, so
    ''' each record carries charge 0 and the price "$$$". Unlike the selected-seat handler,
    ''' part11(1) goes into the SC_ field as raw text, without Val.
    ''' </summary>
    Private Sub PrintUnsoldButn_Click(sender As System.Object, e As System.EventArgs) Handles PrintUnsoldButn.Click
        If ShowNamesList.Text = "__Pick a Show__" Then Exit Sub
        Dim result0 As DialogResult = MsgBox("You are about to print ALL UNSOLD TICKETS to this performance..." & ControlChars.NewLine & ControlChars.NewLine & "Click 'OK' to Continue, else 'Cancel'", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Are You Sure?")
        If result0 = MsgBoxResult.Cancel Then Exit Sub ' user does not select....
        TheBigList.Items.Clear()
        Me.Cursor = Cursors.WaitCursor
        ' lotsa PART STRINGS!!
        Dim pr1 As String = ShowNamesList.Text
        Dim part22() As String = pr1.Split(CChar("|"))
        part22(0) = part22(0).Trim
        Dim pr0 As String = PerfList.Text
        Dim part11() As String = pr0.Split(CChar("|"))
        part11(0) = part11(0).Trim

        ProgressBar1.Visible = True
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = ctlImageCount
        ProgressBar1.Value = 0

        ' BYPASS SELECTION BOX !!!!!!!!!!!!!! BYE BYE !!!::: USE ARRAY?? ihah
        For X = 1 To ctlImageCount      ' ctlIMage
            ' Substring(1, 1) needs every Tag to be at least two characters long.
            If ctlImage(X).Tag.Substring(1, 1) = "0" Then ' unsold
                TheBigList.Items.Add("0|SC_" & part22(0) & "_" & part11(1) & "|" & part22(0) & "|" & part11(0) & "|" & ctlImage(X).KnownAs & "|0|0|" & X & "|$$$|" & Format(Now, "MM-dd-yy hh:mm:00") & "|" & part22(1))
            End If
            ProgressBar1.Value = X
        Next
        ProgressBar1.Visible = False

        ' 2. set image to print and to print ALL of them
        Dim MB As Integer = CInt(frmMain.MenuItem6.Checked)
        frmMain.MenuItem6.Checked = False
        Dim MI As Integer = CInt(frmMain.MenuItem7.Checked)
        frmMain.MenuItem7.Checked = False
        ignoreThis = False   ' => false to print, true to bypass

        ' 3. set other options (StandPrint, InterlockPrint)
        TickOrEnv0.Checked = True   ' forces

        ' Same save/clear/restore of MenuItem6 and MenuItem7 as for selected seats, but with the
        ' "TICKET_PRINT" tag.
        PrintBlockTickets("TICKET_PRINT", False)

        ' either one, not combined
        ' reinstate settings
        frmMain.MenuItem6.Checked = CBool(MB)
        frmMain.MenuItem7.Checked = CBool(MI)

        TheBigList.Items.Clear()
        SeatList.Items.Clear()
        PerfList_SelectedIndexChanged(sender, e)
        seatsSelected = 0 '  (RESET)
        SeatsLbl2.Text = "Seats Selected #" & seatsSelected
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Prints every seat regardless of its Tag. It always looks seats up under PurchCategory 9,
    ''' ignoring PriceQuote. Unlike the other two handlers, it leaves MenuItem6/7 as they are and
    ''' does not reset seatsSelected.
    ''' </summary>
    Private Sub PrintAllButn_Click(sender As System.Object, e As System.EventArgs) Handles PrintAllButn.Click
        If ShowNamesList.Text = "__Pick a Show__" Then Exit Sub
        Dim result0 As DialogResult = MsgBox("You are about to print ALL TICKETS to this performance..." & ControlChars.NewLine & ControlChars.NewLine & "Click 'OK' to Continue, else 'Cancel'", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Are You Sure?")
        If result0 = MsgBoxResult.Cancel Then Exit Sub ' user does not select....
        TheBigList.Items.Clear()
        Me.Cursor = Cursors.WaitCursor
        Dim thisString As String
        ' lotsa PART STRINGS!!
        Dim pr1 As String = ShowNamesList.Text
        Dim part22() As String = pr1.Split(CChar("|"))
        part22(0) = part22(0).Trim
        Dim pr0 As String = PerfList.Text
        Dim part11() As String = pr0.Split(CChar("|"))
        part11(0) = part11(0).Trim

        ProgressBar1.Visible = True
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = ctlImageCount
        ProgressBar1.Value = 0

        ' BYPASS SELECTION BOX !!!!!!!!!!!!!! BYE BYE !!!::: USE ARRAY?? ihah
        For X = 1 To ctlImageCount      ' ctlIMage

            ' all tixs may/not be indexed, must use Custs = some sort of search....

            thisString = "Select [ServiceCharge], [AmountThisSeat] FROM [financials] WHERE [TransactionType]='SOLD' and [PurchCategory]=9 and [CustomerID]=" & ctlImage(X).CustomerID & " and [show]='" & part22(0).Replace("'", "''") & "' and [Performance]='" & part11(0).Replace("'", "''") & "'"
            ' One query runs per seat, so a run costs ctlImageCount round trips to the database.
            Dim tDS As New DataSet
            ' bookmark!!! tick/env
            tDS = theDBClass.getDatasetSubset(1, thisString, "")
            If theDBClass.DBErrorString <> "" Then
                MsgBox("There was an error retrieving the FINANCIALSs: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                ProgressBar1.Visible = False
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            ' Seats with no sold financial row, such as unsold seats, still get a record, with 0
            ' for charge and price.
            If Not tDS Is Nothing AndAlso tDS.Tables(0).Rows.Count <> 0 Then
                TheBigList.Items.Add(tDS.Tables(0).Rows(0).Item("ServiceCharge") & "|SC_" & part22(0) & "_" & part11(1) & "|" & part22(0) & "|" & part11(0) & "|" & ctlImage(X).KnownAs & "|0|0|" & X & "|" & tDS.Tables(0).Rows(0).Item("AmountThisSeat") & "|" & Format(Now, "MM-dd-yy hh:mm:00") & "|" & part22(1))
                tDS.Clear()
                tDS.Dispose()
                tDS = Nothing
            Else ' NO RECORDS! Value to empyt SC___ files... in bitmaplist only
                TheBigList.Items.Add("0|SC_" & part22(0) & "_" & part11(1) & "|" & part22(0) & "|" & part11(0) & "|" & ctlImage(X).KnownAs & "|0|0|" & X & "|0|" & Format(Now, "MM-dd-yy hh:mm:00") & "|" & part22(1))
            End If
            ProgressBar1.Value = X
        Next
        ProgressBar1.Visible = False

        ' This is set just before PrintBlockTickets, as in the other handlers.
        ignoreThis = False   ' => false to print, true to bypass

        ' 3. set other options (StandPrint, InterlockPrint)
        TickOrEnv0.Checked = True   ' forces

        PrintBlockTickets("TICKET_PRINT", False)

        TheBigList.Items.Clear()
        SeatList.Items.Clear()
        ' This refreshes the seat display after printing; the menu settings were never changed
        ' here, so nothing is restored.
        PerfList_SelectedIndexChanged(sender, e)
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub TFOption1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles TFOption1.CheckedChanged
        If TFOption1.Checked = True Then
            ' Checking this option sets both the start and end date boxes to today in
            ' two-digit-year form. Unchecking it leaves them as they are.
            SText.Text = Format(Now, "MM/dd/yy")
            EText.Text = Format(Now, "MM/dd/yy")
        End If
    End Sub

    Private Sub SeatsLbl0_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles SeatsLbl0.MouseHover
        SelectedSeatLbl.Text = ""
        ' Hovering shows the SeatsREALLYSold count in SectionLbl. MouseLeave clears the label
        ' again.
        SectionLbl.Text = "NOT including R,C, or House: " & SeatsREALLYSold
    End Sub

    Private Sub SeatsLbl0_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SeatsLbl0.MouseLeave
        SectionLbl.Text = ""
    End Sub

#End Region

End Class
