' Refunds seats sold at the counter under customer ID -1: loadList fills List1 with one
' fixed-width text line per qualifying Financials row for a chosen date range, and HList with a
' parallel "FullShowName|timestamp" entry at the same index. Selecting lines totals the amount
' column into RefLbl, and GoButn_Click reads that label, optionally voids the total on a card
' through CreditCls, then resets each selected seat, marks the sale as refunded, writes REFUND and
' Transactions records, and removes the line from both lists. List1 and HList must stay
' index-aligned, because every add and remove is done on both. A card-swipe keystroke state
' machine fills the card and expiry boxes when SwipeChk is checked.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Public Class frmRefundFastSale
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Card-swipe progress: 0 waits for character code 98, 1 to 16 let the card digits through, 17
    ''' skips keys until "=", and 21 to 24 take two year digits and then two month digits.
    ''' </summary>
    Dim theCardSwipeStage As Integer
    ''' <summary>
    ''' Set in Load; SortByOpt handlers do nothing before it is True, so sort events raised before
    ''' the form loads don't query the database.
    ''' </summary>
    Dim pastStartup As Boolean
    ''' <summary>
    ''' Start columns in each List1 line, as built by loadList: TotalForSale at 97, the seat amount
    ''' at 180 and the service charge at 200. The totals and the refund loop read the amount window
    ''' starting at 180.
    ''' </summary>
    Const AmountOffset As Integer = 180
    Const TotalSaleOffset As Integer = 97
    Const ServiceChargeOffset As Integer = 200
    ''' <summary>
    ''' Codes accepted by loadList's byWhat; 1 to 6 pick the ORDER BY clause, and any other value
    ''' leaves the query unsorted.
    ''' </summary>
    Const byTime As Integer = 1
    Const byStatus As Integer = 2
    Const bySeat As Integer = 3
    Const byShow As Integer = 4
    Const byPerformance As Integer = 5
    Const byAmount As Integer = 6

    ''' <summary>
    ''' Turns the value into text by appending an empty string, then doubles each single quote so it
    ''' can sit inside a quoted SQL literal; for example O'Neil becomes O''Neil.
    ''' </summary>
    Private Function SqlText(ByVal value As Object) As String
        Return CStr(value & "").Replace("'", "''")
    End Function

    Private Sub EXITButn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles EXITButn.Click
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Clears the card fields while ignoreThis is set so the TextChanged handlers don't move focus,
    ''' then resets the stage to 0 so the next character code 98 starts reading a swipe.
    ''' </summary>
    Private Sub SwipeChk_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SwipeChk.CheckedChanged
        If SwipeChk.Checked Then
            ignoreThis = True
            CardNumberText0.Text = ""
            CardNumberText1.Text = ""
            CardNumberText2.Text = ""
            CardNumberText3.Text = ""
            ExpMonthText.Text = ""
            ExpYearText.Text = ""
            ignoreThis = False
            CardNumberText0.Focus()
            theCardSwipeStage = 0
            CardNumberText0.Focus()
            theCardSwipeStage = 0
        End If
    End Sub

    Private Sub ExpMonthText_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ExpMonthText.TextChanged
        ' Two month digits move focus to the year box, except while the fields are being cleared
        ' under ignoreThis.
        If ignoreThis Then Exit Sub
        If Len(ExpMonthText.Text) = 2 Then ExpYearText.Focus()
    End Sub

    ''' <summary>
    ''' Shared by all four card boxes. With SwipeChk off, every key passes through unchanged; with
    ''' it on, only the keys of stages 1 to 16 reach the box. The expiry characters are written
    ''' straight into the expiry boxes, and every other key is swallowed.
    ''' </summary>
    Private Sub CardNumberText0_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles CardNumberText0.KeyPress, CardNumberText1.KeyPress, CardNumberText2.KeyPress, CardNumberText3.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If SwipeChk.Checked Then
            If theCardSwipeStage > 0 Then
                ' Stages 1 to 16 exit before Handled is set, so exactly 16 keystrokes land in the
                ' card boxes; the TextChanged handlers move focus every 4 characters.
                If theCardSwipeStage < 17 Then
                    theCardSwipeStage = theCardSwipeStage + 1
                    Exit Sub
                Else
                    ' "=" ends the skipped section. It is swallowed, and stage 20 is turned into
                    ' 21 at the end of this block.
                    If KeyAscii = 61 Then
                        theCardSwipeStage = 20
                        eventArgs.Handled = True
                    End If
                    ' Checked before the year branch so one keystroke advances only one stage. For
                    ' example, after "=" the keys 2,6,0,9 give a year box of "26" and a month box
                    ' of "09", and the stage ends at 25.
                    If theCardSwipeStage = 23 Or theCardSwipeStage = 24 Then
                        ExpMonthText.Text = ExpMonthText.Text & eventArgs.KeyChar
                        theCardSwipeStage = theCardSwipeStage + 1
                        eventArgs.Handled = True
                    End If
                    If theCardSwipeStage = 21 Or theCardSwipeStage = 22 Then
                        ExpYearText.Text = ExpYearText.Text & eventArgs.KeyChar
                        theCardSwipeStage = theCardSwipeStage + 1
                        eventArgs.Handled = True
                    End If
                    If theCardSwipeStage = 20 Then theCardSwipeStage = 21
                End If
            End If
            ' Character code 98 starts a swipe. It is swallowed like every other key that no stage
            ' lets through.
            If theCardSwipeStage = 0 And KeyAscii = 98 Then theCardSwipeStage = 1
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub CardNumberText0_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CardNumberText0.TextChanged
        If ignoreThis Then Exit Sub
        ' Auto-advance to the next 4-digit box; only this box checks ignoreThis, and the other
        ' boxes never reach length 4 while being cleared.
        If Len(CardNumberText0.Text) = 4 Then CardNumberText1.Focus()
    End Sub

    Private Sub CardNumberText1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CardNumberText1.TextChanged
        If Len(CardNumberText1.Text) = 4 Then CardNumberText2.Focus()
    End Sub

    Private Sub CardNumberText2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CardNumberText2.TextChanged
        If Len(CardNumberText2.Text) = 4 Then CardNumberText3.Focus()
    End Sub

    Private Sub CardNumberText3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CardNumberText3.TextChanged
        If Len(CardNumberText3.Text) = 4 Then
            ' During a swipe, focus stays put after the last digits, because the swipe writes the
            ' expiry straight into the expiry boxes.
            If SwipeChk.Checked Then Exit Sub
            ExpMonthText.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Recomputes RefLbl as the selected seat amounts plus the extra amount typed here. Val reads
    ''' the leading number and ignores padding, so "25.00" followed by spaces counts as 25.
    ''' </summary>
    Private Sub RefText_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RefText.TextChanged
        Dim Amount As Decimal
        Dim i As Integer
        Amount = 0
        For i = 0 To List1.SelectedItems.Count - 1
            ' Only lines at least 200 characters long have an amount window; the shorter follow-up
            ' lines loadList adds for updated rows are skipped.
            If List1.SelectedItems(i).ToString.Length >= AmountOffset + 20 Then Amount = Amount + CDec(Val(List1.SelectedItems(i).ToString.Substring(AmountOffset, 20)))
        Next
        Amount = Amount + CDec(Val(RefText.Text))
        RefLbl.Text = "Total Refund: " & VB.Format(Amount, "currency")
    End Sub

    ''' <summary>
    ''' Clears and rebuilds List1 and HList for the selected date range and sort code. A malformed
    ''' custom date shows a message and leaves both lists empty. Performance-table lookups fill in
    ''' the show and section text of each line.
    ''' </summary>
    Public Sub loadList(ByVal byWhat As Integer)
        Dim DayPart As Integer
        Dim j As Integer
        Dim SQLcommand As String
        Dim theRecordSet As DataSet
        Dim theInnerRecordSet As DataSet
        Dim theInnerInnerRecordSet As DataSet
        Dim Line As String
        Dim thePerf As String
        Dim Ending As String
        Dim theArr() As String
        Dim tempDate1 As Date
        Dim oBDate As Date
        Dim oEDate As Date
        Dim RemoveString$ = ""
        List1.Items.Clear()
        HList.Items.Clear()
        ' Each option turns the current date into a begin bound at 00:00:00 and an end bound at
        ' 23:59:59 of the range.
        If RadioButton1.Checked Then
            oBDate = VB.Format(Now(), "yyyy/MM/dd 00:00:00")
            oEDate = VB.Format(Now(), "yyyy/MM/dd 23:59:59")
        ElseIf RadioButton2.Checked Then
            DayPart = DatePart(DateInterval.Weekday, Now())
            ' DateSerial rolls day 0 back into the previous month, so "yesterday" also works on
            ' the 1st.
            oEDate = VB.Format(DateSerial(VB.Format(Now(), "yy"), VB.Format(Now(), "MM"), VB.Format(Now(), "dd") - 1), "yyyy/MM/dd 23:59:59")
            oBDate = VB.Format(DateSerial(VB.Format(Now(), "yy"), VB.Format(Now(), "MM"), VB.Format(Now(), "dd") - 1), "yyyy/MM/dd 00:00:00")
        ElseIf RadioButton3.Checked Then
            DayPart = DatePart(DateInterval.Weekday, Now())
            ' Weekday counts Sunday as 1, so this builds a Monday-to-Sunday week. For example, on
            ' a Wednesday (4) the begin date is today - 2 and the end date is today + 4; on a
            ' Sunday it is today - 6 through today.
            oEDate = VB.Format(DateSerial(VB.Format(Now(), "yy"), VB.Format(Now(), "MM"), VB.Format(Now(), "dd") + IIf(DayPart = 1, 0, 8 - DayPart)), "yyyy/MM/dd 23:59:59")
            oBDate = VB.Format(DateSerial(VB.Format(Now(), "yy"), VB.Format(Now(), "MM"), VB.Format(Now(), "dd") + IIf(DayPart = 1, -6, 2 - DayPart)), "yyyy/MM/dd 00:00:00")
        ElseIf RadioButton4.Checked Then
            DayPart = DatePart(DateInterval.Weekday, Now())
            ' The Monday-to-Sunday week before the current one: on a Wednesday (4) it runs from
            ' today - 9 to today - 3, and on a Sunday from today - 13 to today - 7.
            oEDate = VB.Format(DateSerial(VB.Format(Now(), "yy"), VB.Format(Now(), "MM"), VB.Format(Now(), "dd") + IIf(DayPart = 1, -7, 1 - DayPart)), "yyyy/MM/dd 23:59:59")
            oBDate = VB.Format(DateSerial(VB.Format(Now(), "yy"), VB.Format(Now(), "MM"), VB.Format(Now(), "dd") + IIf(DayPart = 1, -13, 0 - (5 + DayPart))), "yyyy/MM/dd 00:00:00")
        ElseIf RadioButton5.Checked Then
            oEDate = VB.Format(DateSerial(VB.Format(Now(), "yy"), VB.Format(Now(), "MM"), DateTime.DaysInMonth(VB.Format(Now(), "yy"), VB.Format(Now(), "MM"))), "yyyy/MM/dd 23:59:59")
            oBDate = VB.Format(DateSerial(VB.Format(Now(), "yy"), VB.Format(Now(), "MM"), "01"), "yyyy/MM/dd 00:00:00")
        ElseIf RadioButton6.Checked Then
            ' In January, last month is December of the previous year rather than month 0.
            If VB.Format(Now(), "MM") = 1 Then
                oEDate = VB.Format(DateSerial(VB.Format(Now(), "yy") - 1, 12, DateTime.DaysInMonth(VB.Format(Now(), "yy") - 1, 12)), "yyyy/MM/dd 23:59:59")
                oBDate = VB.Format(DateSerial(VB.Format(Now(), "yy") - 1, 12, "01"), "yyyy/MM/dd 00:00:00")
            Else
                oEDate = VB.Format(DateSerial(VB.Format(Now(), "yy"), VB.Format(Now(), "MM") - 1, DateTime.DaysInMonth(VB.Format(Now(), "yy"), VB.Format(Now(), "MM") - 1)), "yyyy/MM/dd 23:59:59")
                oBDate = VB.Format(DateSerial(VB.Format(Now(), "yy"), VB.Format(Now(), "MM") - 1, "01"), "yyyy/MM/dd 00:00:00")
            End If
        Else
            ' The custom range is typed as month/day/year. A text with too few "/" parts or
            ' non-numeric parts throws, which is reported here before any query runs.
            theArr = Begintext.Text.Split("/")
            Try
                tempDate1 = DateSerial(theArr(2), theArr(0), theArr(1))
            Catch ex As Exception
                VB.MsgBox("The Starting Date appears malformed, please reenter it...", MsgBoxStyle.Information, "Sorry")
                Begintext.Focus()
                Exit Sub
            End Try
            oBDate = tempDate1
            theArr = Endtext.Text.Split("/")
            Try
                tempDate1 = DateSerial(theArr(2), theArr(0), theArr(1))
            Catch ex As Exception
                VB.MsgBox("The Ending Date appears malformed, please reenter it...", MsgBoxStyle.Information, "Sorry")
                Endtext.Focus()
                Exit Sub
            End Try
            oEDate = tempDate1
        End If
        Select Case byWhat
            Case 1
                RemoveString = " ORDER BY [Timestamp], [Seat]"
            Case 2
                RemoveString = " ORDER BY [TransactionType], [Seat]"
            Case 3
                RemoveString = " ORDER BY [Seat]"
            Case 4
                RemoveString = " ORDER BY [Show], [Seat]"
            Case 5
                RemoveString = " ORDER BY [Performance], [Seat]"
            Case 6
                RemoveString = " ORDER BY [AmountThisSeat], [Seat]"
        End Select
        ' Only counter sales (CustomerID -1) still in a SOLD or SOLD_EXCHG state within the range
        ' are listed.
        SQLcommand = "SELECT * FROM [financials] WHERE ([Timestamp]>= #" & JetDate(oBDate) & "# and [Timestamp]<= #" & JetDate(oEDate) & "#) and [CustomerID]=-1 and ([TransactionType]='SOLD' or [TransactionType]='SOLD_EXCHG')" & RemoveString
        theRecordSet = New DataSet
        theInnerRecordSet = New DataSet
        theInnerInnerRecordSet = New DataSet

        theRecordSet = theDBClass.getDatasetSubset(1, SQLcommand, "")
        If theDBClass.DBErrorString <> "" Then
            VB.MsgBox("There was an error retrieving the FINANCIALS: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End If
        ' The result is copied because theRecordSet is reused for the lookups inside the loop
        ' below. An empty result leaves theInnerRecordSet as Nothing, and nothing is listed.
        theInnerRecordSet = Nothing
        If theRecordSet Is Nothing Then
        Else
            If theRecordSet.Tables(0).Rows.Count = 0 Then
            Else
                theInnerRecordSet = theRecordSet.Copy()
            End If
        End If

        If theInnerRecordSet Is Nothing Then
        Else
            If theInnerRecordSet.Tables(0).Rows.Count = 0 Then
            Else
                For j = 0 To theInnerRecordSet.Tables(0).Rows.Count - 1
                    If theInnerRecordSet.Tables(0).Rows(j).Item("show") Is System.DBNull.Value Then
                        thePerf = ""
                        Ending = ""
                    Else
                        ' A non-empty show names a table. The performance date (the Performance
                        ' text after its first 3 characters) finds the PerfID, and the seat's
                        ' KnownAs in SC_<show>_<PerfID> finds the SectionID, whose SectionDesc
                        ' becomes the section column.
                        If theInnerRecordSet.Tables(0).Rows(j).Item("show") <> "" Then
                            thePerf = theInnerRecordSet.Tables(0).Rows(j).Item("show")
                            Ending = ""
                            theRecordSet = theDBClass.getDatasetSubset(1, "SELECT [PerfID] FROM [" & thePerf & "] WHERE [Performances]=#" & CDate(theInnerRecordSet.Tables(0).Rows(j).Item("Performance").ToString.Substring(3)) & "#", "")
                            theInnerInnerRecordSet = theDBClass.getDatasetSubset(1, "SELECT [SectionID] FROM [SC_" & thePerf & "_" & theRecordSet.Tables(0).Rows(0).Item("PerfID") & "] WHERE [KnownAs]='" & SqlText(theInnerRecordSet.Tables(0).Rows(j).Item("Seat")) & "'", "")

                            theRecordSet.Clear()
                            theRecordSet.Dispose()
                            theRecordSet = Nothing
                            theRecordSet = New DataSet

                            If Not theInnerInnerRecordSet Is Nothing And theInnerInnerRecordSet.Tables(0).Rows.Count <> 0 Then
                                theRecordSet = theDBClass.getDatasetSubset(1, "SELECT [SectionDesc] FROM [TheaterSections] WHERE [SectionID]=" & theInnerInnerRecordSet.Tables(0).Rows(0).Item("SectionID"), "")
                                Ending = theRecordSet.Tables(0).Rows(0).Item("SectionDesc")
                            End If
                            theInnerInnerRecordSet.Clear()
                            theInnerInnerRecordSet.Dispose()
                            theInnerInnerRecordSet = Nothing

                            theRecordSet.Clear()
                            theRecordSet.Dispose()
                            theRecordSet = Nothing
                        Else
                            thePerf = ""
                            Ending = ""
                        End If
                    End If
                    ' Fixed-width layout: date and status in 0–19, section at 20, seat at 34, show
                    ' at 49, performance at 69, TotalForSale at 97, amount at 180 and service
                    ' charge at 200. Each field is cut if the line already runs past its column
                    ' and then padded with spaces to it.
                    Line = VB.Format(CDate(theInnerRecordSet.Tables(0).Rows(j).Item("Timestamp")), "MM/dd/yy")
                    Line = Line & VB.Space(1)
                    ' The first test picks the base word (Credit, Reserved, Refund or Sold), and
                    ' the second appends a suffix for the combined SOLD/ types.
                    If theInnerRecordSet.Tables(0).Rows(j).Item("TransactionType") = "CREDIT" Then
                        Line = Line & "Credit"
                    ElseIf theInnerRecordSet.Tables(0).Rows(j).Item("TransactionType") = "RSRV/AVAIL" Then
                        Line = Line & "Reserved"
                    ElseIf theInnerRecordSet.Tables(0).Rows(j).Item("TransactionType") = "REFUND" Then
                        Line = Line & "Refund"
                    Else
                        Line = Line & "Sold"
                    End If
                    If theInnerRecordSet.Tables(0).Rows(j).Item("TransactionType") = "SOLD/CANCEL" Then
                        Line = Line & "Canceled"
                    ElseIf theInnerRecordSet.Tables(0).Rows(j).Item("TransactionType") = "SOLD/EXCHANGE" Then
                        Line = Line & "Exchange"
                    ElseIf theInnerRecordSet.Tables(0).Rows(j).Item("TransactionType") = "SOLD/REFUND" Then
                        Line = Line & "Refund"
                    End If

                    ' InStr returns the position of "Reserved" in the memo, and any non-zero
                    ' position counts as True.
                    If InStr(theInnerRecordSet.Tables(0).Rows(j).Item("Memo"), "Reserved") Then Line = Line & "(Rsrvd)"
                    If Len(Line) > 20 Then Line = Line.Substring(0, 19)
                    Line = Line & Space(20 - Len(Line))
                    Line = Line & Ending
                    If Len(Line) > 34 Then Line = Line.Substring(0, 33)
                    Line = Line & Space(34 - Len(Line))
                    Line = Line & theInnerRecordSet.Tables(0).Rows(j).Item("Seat")
                    If Len(Line) > 49 Then Line = Line.Substring(0, 48)
                    Line = Line & Space(49 - Len(Line))
                    Line = Line & thePerf
                    If Len(Line) > 69 Then Line = Line.Substring(0, 68)
                    Line = Line & Space(69 - Len(Line))
                    Line = Line & theInnerRecordSet.Tables(0).Rows(j).Item("Performance")
                    If Len(Line) > TotalSaleOffset Then Line = Line.Substring(0, 96)
                    Line = Line & Space(TotalSaleOffset - Len(Line))
                    Line = Line & theInnerRecordSet.Tables(0).Rows(j).Item("TotalForSale")
                    If Len(Line) > AmountOffset Then Line = Line.Substring(0, 179)
                    Line = Line & Space(AmountOffset - Len(Line))
                    Line = Line & theInnerRecordSet.Tables(0).Rows(j).Item("amountThisSeat")
                    If Len(Line) > ServiceChargeOffset Then Line = Line.Substring(0, 199)
                    Line = Line & Space(ServiceChargeOffset - Len(Line))
                    Line = Line & theInnerRecordSet.Tables(0).Rows(j).Item("ServiceCharge")

                    ' The Financials theID follows the last "|", and GoButn_Click uses it to find
                    ' and update the row.
                    Line = Line & "|" & theInnerRecordSet.Tables(0).Rows(j).Item("theID")

                    ' HList receives an entry for every List1 line, so the two lists share
                    ' indices; GoButn_Click reads field 0 of this entry as the seat table name.
                    thePerf = theInnerRecordSet.Tables(0).Rows(j).Item("FullShowName") & "|" & VB.Format(CDate(theInnerRecordSet.Tables(0).Rows(j).Item("Timestamp")), "MM/dd/yy hh:mm:00")
                    HList.Items.Add(thePerf)
                    List1.Items.Add(Line)

                    ' An updated row gets a second, shorter line with the update date and its
                    ' status. It stops at the performance column, is under 200 characters and has
                    ' no "|" id, so totals and refunds skip it.
                    If Not theInnerRecordSet.Tables(0).Rows(j).Item("TimestampUpdate") Is System.DBNull.Value Then
                        Line = VB.Format(CDate(theInnerRecordSet.Tables(0).Rows(j).Item("TimestampUpdate")), "MM/dd/yy")
                        Line = Line & VB.Space(1)
                        If theInnerRecordSet.Tables(0).Rows(j).Item("TransactionType") = "SOLD/CANCEL" Then
                            Line = Line & "Canceled"
                        ElseIf theInnerRecordSet.Tables(0).Rows(j).Item("TransactionType") = "SOLD/EXCHANGE" Then
                            Line = Line & "Exchange"
                        ElseIf theInnerRecordSet.Tables(0).Rows(j).Item("TransactionType") = "SOLD/EXCHG2" Then
                            Line = Line & "Exch2"
                        ElseIf theInnerRecordSet.Tables(0).Rows(j).Item("TransactionType") = "SOLD/REFUND" Then
                            Line = Line & "Refund"
                        ElseIf theInnerRecordSet.Tables(0).Rows(j).Item("TransactionType") = "RSRV/AVAIL" Then
                            Line = Line & "Rsrv Ret"
                        End If
                        If Len(Line) > 20 Then Line = Line.Substring(0, 19)
                        Line = Line & Space(20 - Len(Line))
                        Line = Line & Ending
                        If Len(Line) > 34 Then Line = Line.Substring(0, 33)
                        Line = Line & Space(34 - Len(Line))
                        Line = Line & theInnerRecordSet.Tables(0).Rows(j).Item("Seat")
                        If Len(Line) > 49 Then Line = Line.Substring(0, 48)
                        Line = Line & Space(49 - Len(Line))
                        Line = Line & theInnerRecordSet.Tables(0).Rows(j).Item("show")
                        If Len(Line) > 69 Then Line = Line.Substring(0, 68)
                        Line = Line & Space(69 - Len(Line))
                        Line = Line & theInnerRecordSet.Tables(0).Rows(j).Item("Performance")
                        List1.Items.Add(Line)
                        HList.Items.Add(thePerf)
                    End If
                Next
            End If
            theInnerRecordSet.Clear()
            theInnerRecordSet.Dispose()
            theInnerRecordSet = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Sums the amount window of the selected full-length lines into RefLbl; unlike
    ''' RefText_TextChanged, it does not add the extra amount.
    ''' </summary>
    Private Sub List1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.SelectedIndexChanged
        Dim i As Integer
        Dim Amount As Decimal
        Amount = 0
        For i = 0 To List1.SelectedItems.Count - 1
            If List1.SelectedItems(i).ToString.Length >= AmountOffset + 20 Then Amount = Amount + CDec(Val(List1.SelectedItems(i).ToString.Substring(AmountOffset, 20)))
        Next
        RefLbl.Text = "Total Refund: " & VB.Format(Amount, "currency")
    End Sub

    Private Sub RefreshButn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RefreshButn.Click
        ' Refresh always reloads in time order, whatever sort option is checked.
        loadList(1)
    End Sub

    Private Sub SortByOpt0_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SortByOpt0.CheckedChanged, SortByOpt1.CheckedChanged, SortByOpt2.CheckedChanged, SortByOpt3.CheckedChanged, SortByOpt4.CheckedChanged
        If pastStartup = False Then Exit Sub
        ' The five options map to sort codes 1 to 5.
        If SortByOpt0.Checked Then
            loadList(1)
        ElseIf SortByOpt1.Checked Then
            loadList(2)
        ElseIf SortByOpt2.Checked Then
            loadList(3)
        ElseIf SortByOpt3.Checked Then
            loadList(4)
        ElseIf SortByOpt4.Checked Then
            loadList(5)
        End If
    End Sub

    Private Sub frmRefundFastSale_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        pastStartup = True
        ' The UI culture is set first so the resource strings below are read in that language.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(useLanguage)
        EXITButn.Text = My.Resources.myControls.EXIT1
        GoButn.Text = My.Resources.myControls.GO
        RefreshButn.Text = My.Resources.myControls.Refresh_List
        RadioButton1.Text = My.Resources.myLabels.Today
        RadioButton2.Text = My.Resources.myLabels.Yesterday
        RadioButton3.Text = My.Resources.myLabels.ThisWeek
        RadioButton4.Text = My.Resources.myLabels.LastWeek
        RadioButton5.Text = My.Resources.myLabels.ThisMonth
        RadioButton6.Text = My.Resources.myLabels.LastMonth
        RadioButton7.Text = My.Resources.myLabels.Other
        Label5.Text = My.Resources.myLabels.Select_seats_to_be_refunded
        SwipeChk.Text = My.Resources.myLabels.Card_Swipe
        Label8.Text = My.Resources.myLabels.Add_any_additional_amount_here
    End Sub

    ''' <summary>
    ''' Runs the refund. It checks the password, validates the card, confirms with the user and
    ''' voids the card; then it updates the database for each selected seat and records any extra
    ''' amount. A void failure stops before any database change, but a failed statement within a
    ''' seat only shows a message, and processing continues.
    ''' </summary>
    Private Sub GoButn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GoButn.Click
        Dim CreditObj As CreditCls = New CreditCls
        Dim cashRefund As Boolean
        Dim theR As DialogResult
        Dim i, j As Integer
        Dim theCheese As String = ""
        Dim CardNumber As String = ""
        Dim SQLcommand As String
        Dim theSection As String
        Dim SeatName As String
        Dim ShowName As String
        Dim PerfID As String
        Dim tX As Decimal
        Dim TStamp As String
        Dim Ending As String
        Dim theArr() As String
        Dim theCommand As New OleDb.OleDbCommand

        Dim aCryptor As cypher

        ' The password is asked for on every refund while LoginLevel is not 1. frmPassword leaves
        ' "USER" for a non-admin login and an empty string for a wrong password.
        If LoginLevel <> 1 Then
            gAdminPword = ""
            Dim gPwd As New frmPassword
            gPwd.ShowDialog()
            If gAdminPword = "USER" Then
                VB.MsgBox("This entry was not found to be an 'ADMIN' Level user...", MsgBoxStyle.Critical, "Sorry")
                gAdminPword = ""
                Exit Sub
            ElseIf gAdminPword = "" Then
                VB.MsgBox("The password is incorrect.", MsgBoxStyle.Critical, "Sorry")
                Exit Sub
            End If
            gAdminPword = ""
        End If
        Dim aGrandTotalSale As Decimal
        Dim totsoldStr As String
        aGrandTotalSale = 0
        totsoldStr = ""
        CardNumber = ""
        ' Refund records are written with customer ID 0, not the -1 of the original counter sale.
        glbCustomerID = 0
        cashRefund = False

        If VoidCardChk.Checked Then
            ' A card number must be 15 or 16 digits across the four boxes. Otherwise the user may
            ' switch to cash, which unchecks VoidCardChk so every later step takes the cash path.
            CardNumber = CardNumberText0.Text & CardNumberText1.Text & _
                            CardNumberText2.Text & CardNumberText3.Text
            If CardNumber.Length <> 16 And CardNumber.Length <> 15 Then
                theR = VB.MsgBox("No credit card number was found ...", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, "Continue as a Cash Refund?")
                If theR = System.Windows.Forms.DialogResult.Yes Then
                    VoidCardChk.Checked = False
                    cashRefund = True
                Else
                    Exit Sub
                End If
            End If
            If Not cashRefund And (Val(ExpMonthText.Text) = 0 Or Val(ExpMonthText.Text) > 12) Then
                VB.MsgBox("The expiration date [month] for this card is incorrect...", MsgBoxStyle.Critical, "Sorry")
                Exit Sub
            End If
        End If

        ' The refund total is taken from the label text, not recomputed. The text after the
        ' currency symbol has its group separators removed and goes through Val, so "Total Refund:
        ' $1,234.50" gives 1234.50. If the symbol is missing, the whole label goes to Val and the
        ' result is 0.
        aGrandTotalSale = CDec(Val(RefLbl.Text.Substring(RefLbl.Text.IndexOf(theDBClass.GetCurrencySymbol) + 1).Replace(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyGroupSeparator, "")))
        Dim theExtraRS As DataSet
        ' The PNRef of the first selected sale that has a Financials row is the reference the card
        ' void is made against.
        For i = 0 To List1.SelectedItems.Count - 1
            If List1.SelectedItems(i).ToString.Length < AmountOffset + 20 Then Continue For
            theExtraRS = New DataSet
            theArr = List1.SelectedItems(i).ToString.Split("|")
            theExtraRS = theDBClass.getDatasetSubset(1, "SELECT * FROM [Financials] WHERE [theID]=" & theArr(1).Trim, "")
            If theDBClass.DBErrorString <> "" Then
                VB.MsgBox("There was an error retrieving the FINANCIALS: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
                Exit Sub
            End If
            If theExtraRS Is Nothing Then
            Else
                If theExtraRS.Tables(0).Rows.Count = 0 Then
                Else
                    totsoldStr = theExtraRS.Tables(0).Rows(0).Item("PNRef")
                    theExtraRS.Clear()
                    theExtraRS.Dispose()
                    theExtraRS = Nothing
                    Exit For
                End If
            End If
        Next
        SQLcommand = "You are about to REFUND: " & VB.Format(aGrandTotalSale, "currency") & " (and return seats to 'Available'.)"
        If VoidCardChk.Checked Then
            SQLcommand = SQLcommand & vbCrLf & vbCrLf & "as a 'CREDIT' to a CREDIT CARD."
        Else
            SQLcommand = SQLcommand & vbCrLf & vbCrLf & "as 'CASH'."
            ' An unchecked card box means cash, even when the card number was not checked.
            cashRefund = True
        End If
        theR = VB.MsgBox(SQLcommand, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Are You Sure?")
        If theR <> System.Windows.Forms.DialogResult.Yes Then Exit Sub
        ' A zero total skips the processor call, but the seat refunds below still run.
        If VoidCardChk.Checked And aGrandTotalSale <> 0 Then
            CreditObj.theCreditCardNumber = CardNumber
            CreditObj.theCreditCardExpires = ExpMonthText.Text & "/" & ExpYearText.Text
            CreditObj.theAmount = aGrandTotalSale
            CreditObj.setStreet = ""
            CreditObj.setZip = ""
            CreditObj.setPNRef = totsoldStr

            SQLcommand = CreditObj.doVoid()
            ' CreditAuthDetail is read as the outcome of doVoid; on an error the method exits
            ' before any seat or financial record is touched.
            If CreditAuthDetail.ErrNumber <> 0 Then
                VB.MsgBox("There was some error crediting the card's account. The message returned was: " & _
                        vbCrLf & vbCrLf & CreditAuthDetail.ErrDescr & vbCrLf & vbCrLf & _
                        "You may try again (with or without a different card) or proceed with a cash refund " & _
                        "(Uncheck the 'Apply a Credit...' box.)", _
                         MsgBoxStyle.Exclamation, "Sorry")
                Exit Sub
            Else
                ' From here on, the PNRef returned by the void is stored on the refund records
                ' instead of the original sale's.
                totsoldStr = CreditAuthDetail.PNRef
            End If
        End If

        i = -1
        aCryptor = New cypher
        ' The card number is encrypted before it is stored; for a cash refund the empty number is
        ' encrypted too.
        CardNumber = aCryptor.EncryptString(CardNumber, "<CRYPT_KEY>", "<CRYPT_SALT>")

        ' The loop runs backwards because each pass removes its line, which drops it from
        ' SelectedItems; going from the last selected index down keeps the lower indices valid.
        For i = List1.SelectedItems.Count - 1 To 0 Step -1
            If List1.SelectedItems(i).ToString.Length < AmountOffset + 20 Then Continue For
            ' Seat column text "X$OTF$Y" gives SeatName "Y" while ShowName stays "X$OTF$Y". A
            ' later "$PKG$" in SeatName sets ShowName to the text after it.
            SeatName = List1.SelectedItems(i).ToString.Substring(34, 15).Trim
            ShowName = SeatName
            j = SeatName.IndexOf("$OTF$")
            If j <> -1 Then SeatName = SeatName.Substring(j + 5)
            j = SeatName.IndexOf("$PKG$")
            If j <> -1 Then ShowName = SeatName.Substring(j + 5)

            ' The show column (49, 20 wide) goes into theSection and the performance column (69)
            ' into Ending; they are written to [Show] and [Performance] below.
            theSection = List1.SelectedItems(i).ToString.Substring(49, 20)
            theSection = theSection.Trim
            Ending = List1.SelectedItems(i).ToString.Substring(69, 24)
            Ending = Ending.Trim
            ' Only the first 10 characters of the amount window are read for each seat.
            tX = CDec(Val(List1.SelectedItems(i).ToString.Substring(AmountOffset, 10)))
            ' The HList entry at this line's list index gives the seat table name.
            theArr = HList.Items(List1.SelectedIndices(i)).ToString.Split("|")
            PerfID = theArr(0).Trim


            theCommand.Connection = theDBClass.ProjectDBConn
            ' Returns the seat row to an unsold state by resetting owner, category and quoted
            ' price, and stamps the sale date and amount.
            theCommand.CommandText = "UPDATE [" & PerfID & "] SET [KnownAs]='" & SqlText(ShowName) & "', [PriceNumQuoted]='" & 0 & "', [Owner]=" & 0 _
                        & ",[PurchCategory]=" & CType(0, String) & ",[DateSold]=#" _
                        & VB.Format(Now(), "MM/dd/yy hh:mm tt") & "#, [AmountPaid]=" & tX & " WHERE [KnownAs]='" & SqlText(SeatName) & "'"
            Try
                theCommand.ExecuteNonQuery()
            Catch ex As Exception
                VB.MsgBox("There was an error returning seat " & SeatName & " to 'Available': " & ex.Message, MsgBoxStyle.Critical, "Sorry")

            End Try

            theArr = List1.SelectedItems(i).ToString.Split("|")
            ' The original sale is found by the id after the last "|" of the line.
            theCommand.CommandText = "UPDATE [Financials] SET [TransactionType]='SOLD/REFUND' WHERE [theID]=" & theArr(UBound(theArr))
            Try
                theCommand.ExecuteNonQuery()
            Catch ex As Exception
                VB.MsgBox("There was an error marking seat " & SeatName & " as refunded in the FINANCIALS: " & ex.Message, MsgBoxStyle.Critical, "Sorry")

            End Try

            ' The amount string has three "|" slots, with cash in the first and card in the third;
            ' a 25 refund is "25|0|0" in cash or "0|0|25" on a card.
            If cashRefund Then
                TStamp = tX & "|0|0"
            Else
                TStamp = "0|0|" & tX
            End If

            ' Year, month, day, hour, minute and second are joined without separators or zero
            ' padding and stored as the memo.
            theCheese = VB.Year(Now()) & VB.Month(Now()) & VB.Day(Now()) & VB.Hour(Now()) & _
                                    VB.Minute(Now()) & VB.Second(Now())

            ' Writes the REFUND row, using the HList name as FullShowName and the slot-split
            ' amount in TotalForSale.
            theCommand.CommandText = "INSERT INTO [Financials] ([TotalAmtThisSale], [PriceModel], [PurchCategory]," & _
                                " [PriceCode], [Internet], [TransactionType], [timestamp],[FullShowName],[Seat]," & _
                                "[CustomerID],[CreditCardNumber], [PNRef],[AuthCode],[TotalForSale],[AmountThisSeat]," & _
                                "[DiscountAmt],[OriginalAmt],[ServiceCharge],[Show], [Performance],[Memo]) VALUES ('" _
                                & tX & "',1,9,1,False, 'REFUND', '" _
                                & VB.Format(Now(), "MM/dd/yy hh:mm:ss tt") & "','" & SqlText(PerfID) & "','" & SqlText(SeatName) & "'," & glbCustomerID _
                                & ",'" & CardNumber & "','" & SqlText(totsoldStr) & "','','" & TStamp & "'," & tX & ",'0','" & tX & "','0','" & SqlText(theSection) & "','" & SqlText(Ending) & "','" & theCheese & "')"
            Try
                theCommand.ExecuteNonQuery()
            Catch ex As Exception
                VB.MsgBox("There was an error recording the REFUND for seat " & SeatName & " in the FINANCIALS: " & ex.Message, MsgBoxStyle.Critical, "Sorry")

            End Try
            theDBClass.doTransaction("INSERT INTO [Transactions] " & _
                    "([Timestamp],[TransType], [LoginName], [Amount], [CustomerID], [Seats], " & _
                    "[Show], [Performance], [MEMO] ) VALUES ('" & _
                    VB.Format(Now(), "MM/dd/yy hh:mm:ss tt") & "', 'REFUND', '" & SqlText(glbLoginName) & "', '" & TStamp & "', " & glbCustomerID & ",'" & _
                             SqlText(ShowName) & "','" & SqlText(theSection) & "','" & SqlText(Ending) & "', 'Seat REFUNDed');")

            ' HList is removed first, because removing the List1 item changes SelectedIndices.
            HList.Items.RemoveAt(List1.SelectedIndices(i))
            List1.Items.RemoveAt(List1.SelectedIndices(i))
        Next

        ' A non-zero extra amount gets its own CREDIT row and its own Transactions entry, apart
        ' from any seat.
        If RefText.Text <> "" And Val(RefText.Text) <> 0 Then
            ' Str always uses "." as the decimal sign, so a typed 12.5 becomes "12.5" after
            ' trimming the leading space.
            Dim extraAmount As String = Str(Val(RefText.Text)).Trim
            theCheese = VB.Year(Now()) & VB.Month(Now()) & VB.Day(Now()) & VB.Hour(Now()) & _
                            VB.Minute(Now()) & VB.Second(Now())
            ' The card form carries the encrypted number and PNRef with the amount in the third
            ' slot; the cash form leaves both empty and puts the amount in the first slot.
            If VoidCardChk.Checked Then
                theCommand.CommandText = "INSERT INTO [Financials] ([PriceCode], [Internet], [TransactionType], [timestamp],[FullShowName],[Seat],[CustomerID],[CreditCardNumber],[AuthCode],[PNRef],[TotalForSale],[AmountThisSeat],[DiscountAmt],[OriginalAmt],[ServiceCharge],[Show],[Performance],[Memo]) " & _
                                    "VALUES (0, False, 'CREDIT', '" & VB.Format(Now(), "MM/dd/yy hh:mm:ss tt") & "',' ',''," _
                                        & glbCustomerID & ",'" & CardNumber & "','','" & SqlText(totsoldStr) & "','0|0|" & extraAmount & "'," & extraAmount _
                                        & ",'','','','',''," _
                                  & theCheese & ")"
            Else
                theCommand.CommandText = "INSERT INTO [Financials] ([PriceCode], [Internet], [TransactionType], [timestamp],[FullShowName],[Seat],[CustomerID],[CreditCardNumber],[AuthCode],[TotalForSale],[AmountThisSeat],[DiscountAmt],[OriginalAmt],[ServiceCharge],[Show],[Performance],[Memo]) " & _
                                    "VALUES (0, False, 'CREDIT', '" & VB.Format(Now(), "MM/dd/yy hh:mm:ss tt") & "',' ',''," _
                                        & glbCustomerID & ",'','','" & extraAmount & "|0|0'," & extraAmount _
                                        & ",'','','','',''," _
                                  & theCheese & ")"
            End If
            theCommand.Connection = theDBClass.ProjectDBConn
            Try
                theCommand.ExecuteNonQuery()
            Catch ex As Exception
                VB.MsgBox("There was an error recording the extra REFUND in the FINANCIALS: " & ex.Message, MsgBoxStyle.Critical, "Sorry")

            End Try
            theDBClass.doTransaction("INSERT INTO [Transactions] " & _
                           "([Timestamp],[TransType], [LoginName], [Amount], [CustomerID], [Seats], " & _
                           "[Show], [Performance], [MEMO] ) VALUES ('" & _
                           VB.Format(Now(), "MM/dd/yy hh:mm:ss tt") & "', 'REFUND', '" & SqlText(glbLoginName) & "', '" & extraAmount & "', " & glbCustomerID & ",'','','', 'Separate REFUND');")

        End If

        ' Setting RefText to "0" fires RefText_TextChanged, which recomputes the label from the
        ' lines still selected.
        VoidCardChk.Checked = False
        SwipeChk.Checked = False
        RefText.Text = "0"
        CardNumberText0.Text = ""
        CardNumberText1.Text = ""
        CardNumberText2.Text = ""
        CardNumberText3.Text = ""
        ExpMonthText.Text = ""
        ExpYearText.Text = ""
        VB.MsgBox("The REFUND operation is complete.", MsgBoxStyle.Information, "Thanks")
    End Sub
End Class
