' Turns the report form's time-frame choices into a start and end date, stores them in gStartDate
' and gEndDate, and then runs the report named in RptTypeList when GOButn is clicked. The preset
' options are built from Now(): today, yesterday, this or last Monday-to-Sunday week, and this or
' last month. Otherwise the typed m/d/y dates and optional times are checked, and any failure
' shows a message, focuses the field and stops. When VerisignChk is checked, the hour count from
' GetCurrentTimeZoneBias is worked into each range, so the start falls at that hour. UseAllCheck
' then replaces the range with a fixed span, and where a shared report routine needs a mode,
' whichKind is set before it is called.
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.IO.Ports
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.DateAndTime
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form


    Private Sub GOButn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GOButn.Click
        ' The bias is used as a whole number of hours: it is concatenated into the hour field of
        ' date strings and added to Hour() values below.
        Dim TimeSpan As Integer = GetCurrentTimeZoneBias()
        Dim startDate As Date
        Dim endDate As Date
        ' Each preset branch formats a day into a "yyyy/MM/dd HH:mm:ss" string and parses it back
        ' with CDate, which fixes the time of day for that bound.
        If TFOption0.Checked = True Then
            startDate = CDate(Format(Now(), "yyyy/MM/dd 00:00:00"))
            endDate = CDate(Format(Now(), "yyyy/MM/dd 23:59:59"))
            If VerisignChk.Checked = True Then
                ' Only the start moves in this case: with TimeSpan = 5 the range runs from
                ' 05:00:00 to 23:59:59 of the same day.
                startDate = CDate(Format(Now(), "yyyy/MM/dd " & TimeSpan & ":00:00"))
                endDate = CDate(Format(Now(), "yyyy/MM/dd 23:59:59"))
            End If
        ElseIf TFOption1.Checked = True Then
            Dim WeekCnt As Integer = DatePart("w", Now(), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
            ' DateSerial rolls an out-of-range day over, so day - 1 on the 1st of a month gives
            ' the last day of the previous month. The Format strings are converted to numbers
            ' implicitly.
            endDate = CDate(Format(DateSerial(Format(Now(), "yy"), Format(Now(), "MM"), Format(Now(), "dd") - 1), "yyyy/MM/dd 23:59:59"))
            startDate = CDate(Format(DateSerial(Format(Now(), "yy"), Format(Now(), "MM"), Format(Now(), "dd") - 1), "yyyy/MM/dd 00:00:00"))
            If VerisignChk.Checked = True Then
                ' With TimeSpan = 5 the shifted range runs from 05:00:00 yesterday to 04:59:59
                ' today.
                endDate = CDate(Format(DateSerial(Format(Now(), "yy"), Format(Now(), "MM"), Format(Now(), "dd")), "yyyy/MM/dd " & TimeSpan - 1 & ":59:59"))
                startDate = CDate(Format(DateSerial(Format(Now(), "yy"), Format(Now(), "MM"), Format(Now(), "dd") - 1), "yyyy/MM/dd " & TimeSpan & ":00:00"))
            End If
        ElseIf TFOption2.Checked = True Then    ' Week-to-date
            Dim WeekCnt = DatePart("w", Now(), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) ' Monday is first day; 8 - weekcnt = days to end of the cycle
            ' DatePart "w" with Sunday first gives 1 for Sunday through 7 for Saturday. On a
            ' Wednesday (4) the end is today + 4, the coming Sunday, and the start is today - 2,
            ' Monday. On a Sunday (1) the end is today and the start is today - 6.
            endDate = CDate(Format(DateSerial(Format(Now(), "yy"), Format(Now(), "MM"), Format(Now(), "dd") + IIf(WeekCnt = 1, 0, (8 - WeekCnt))), "yyyy/MM/dd 23:59:59"))
            startDate = CDate(Format(DateSerial(Format(Now(), "yy"), Format(Now(), "MM"), Format(Now(), "dd") + IIf(WeekCnt = 1, -6, (2 - WeekCnt))), "yyyy/MM/dd 00:00:00"))
            If VerisignChk.Checked = True Then
                ' The shifted end moves one day later, to the Monday after Sunday with hour
                ' TimeSpan - 1, so Sunday is covered for a full 24 hours.
                endDate = CDate(Format(DateSerial(Format(Now(), "yy"), Format(Now(), "MM"), Format(Now(), "dd") + 1 + IIf(WeekCnt = 1, 0, (8 - WeekCnt))), "yyyy/MM/dd " & TimeSpan - 1 & ":59:59"))
                startDate = CDate(Format(DateSerial(Format(Now(), "yy"), Format(Now(), "MM"), Format(Now(), "dd") + IIf(WeekCnt = 1, -6, (2 - WeekCnt))), "yyyy/MM/dd " & TimeSpan & ":00:00"))
            End If
        ElseIf TFOption3.Checked = True Then        ' Week prior to this one
            Dim WeekCnt = DatePart("w", Now(), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) ' Monday is first day; 8 - weekcnt = days to end of the cycle
            ' This is the previous Monday-to-Sunday week. On a Wednesday (4) the end is today - 3,
            ' last Sunday, and the start is today - 9, the Monday before it. On a Sunday (1) the
            ' offsets are -7 and -13.
            endDate = CDate(Format(DateSerial(Format(Now(), "yy"), Format(Now(), "MM"), Format(Now(), "dd") + IIf(WeekCnt = 1, -7, (1 - WeekCnt))), "yyyy/MM/dd 23:59:59"))
            startDate = CDate(Format(DateSerial(Format(Now(), "yy"), Format(Now(), "MM"), Format(Now(), "dd") + IIf(WeekCnt = 1, -13, (0 - (5 + WeekCnt)))), "yyyy/MM/dd 00:00:00"))
            If VerisignChk.Checked = True Then
                ' As in the week-to-date case, the shifted end is the Monday after that Sunday, at
                ' hour TimeSpan - 1.
                endDate = CDate(Format(DateSerial(Format(Now(), "yy"), Format(Now(), "MM"), Format(Now(), "dd") + 1 + IIf(WeekCnt = 1, -7, (1 - WeekCnt))), "yyyy/MM/dd " & TimeSpan - 1 & ":59:59"))
                startDate = CDate(Format(DateSerial(Format(Now(), "yy"), Format(Now(), "MM"), Format(Now(), "dd") + IIf(WeekCnt = 1, -13, (0 - (5 + WeekCnt)))), "yyyy/MM/dd " & TimeSpan & ":00:00"))
            End If
        ElseIf TFOption4.Checked = True Then    ' Month to Date
            ' DaysInMonth supplies the last day, so the range covers the whole current month,
            ' including days not yet reached.
            endDate = CDate(Format(DateSerial(Format(Now(), "yy"), Format(Now(), "MM"), DateTime.DaysInMonth(Format(Now(), "yy"), (Format(Now(), "MM")))), "yyyy/MM/dd 23:59:59"))
            startDate = CDate(Format(DateSerial(Format(Now(), "yy"), Format(Now(), "MM"), "01"), "yyyy/MM/dd 00:00:00"))
            If VerisignChk.Checked = True Then
                ' DateSerial rolls month 13 into January of the next year, so a December run ends
                ' on 1 January at hour TimeSpan - 1.
                endDate = CDate(Format(DateSerial(Format(Now(), "yy"), Format(Now(), "MM") + 1, "01"), "yyyy/MM/dd " & TimeSpan - 1 & ":59:59"))
                startDate = CDate(Format(DateSerial(Format(Now(), "yy"), Format(Now(), "MM"), "01"), "yyyy/MM/dd " & TimeSpan & ":00:00"))
            End If
        ElseIf TFOption5.Checked = True Then    ' Month prior to this one 
            ' January gets its own branch because DaysInMonth accepts only months 1 to 12, so
            ' month - 1 = 0 cannot be passed to it. Instead, December of the previous year is
            ' used.
            If CInt(Format(Now(), "MM")) = 1 Then
                endDate = CDate(Format(DateSerial(Format(Now(), "yy") - 1, 12, DateTime.DaysInMonth(Format(Now(), "yy") - 1, 12)), "yyyy/MM/dd 23:59:59"))
                startDate = CDate(Format(DateSerial(Format(Now(), "yy") - 1, 12, "01"), "yyyy/MM/dd 00:00:00"))
            Else
                endDate = CDate(Format(DateSerial(Format(Now(), "yy"), Format(Now(), "MM") - 1, DateTime.DaysInMonth(Format(Now(), "yy"), Format(Now(), "MM") - 1)), "yyyy/MM/dd 23:59:59"))
                startDate = CDate(Format(DateSerial(Format(Now(), "yy"), Format(Now(), "MM") - 1, "01"), "yyyy/MM/dd 00:00:00"))
            End If

            ' For today, verisign is not true, due to the hours
            If VerisignChk.Checked = True Then
                If CInt(Format(Now(), "MM")) = 1 Then
                    ' In January the shifted range runs from 1 December of last year at hour
                    ' TimeSpan to 1 January of this year at TimeSpan - 1:59:59.
                    endDate = CDate(Format(DateSerial(Format(Now(), "yy"), 1, "01"), "yyyy/MM/dd " & TimeSpan - 1 & ":59:59"))
                    startDate = CDate(Format(DateSerial(Format(Now(), "yy") - 1, 12, "01"), "yyyy/MM/dd " & TimeSpan & ":00:00"))
                Else
                    ' In other months the shifted range runs from the 1st of last month at hour
                    ' TimeSpan to the 1st of this month, one second before that hour.
                    endDate = CDate(Format(DateSerial(Format(Now(), "yy"), Format(Now(), "MM"), "01"), "yyyy/MM/dd " & TimeSpan - 1 & ":59:59"))
                    startDate = CDate(Format(DateSerial(Format(Now(), "yy"), Format(Now(), "MM") - 1, "01"), "yyyy/MM/dd " & TimeSpan & ":00:00"))
                End If
            End If
        Else    ' This leaves a begin and end date to work with
            ' Get the dates and make sure there are none malformed or missing

            Dim startDateArray() As String = Begintext.Text.Split("/") ' m/d/y
            ' Both fields are split on "/" as month/day/year, so index 0 is the month, 1 the day
            ' and 2 the year.
            Dim endDateArray() As String = Endtext.Text.Split("/")
            Dim dtBuild As Date
            Dim startHourPos As Integer

            ' Fewer than three parts, or a non-numeric part, throws here and is reported. An
            ' out-of-range month or day does not throw, because DateSerial rolls it over:
            ' 13/1/2024 becomes 1 January 2025.
            Try
                dtBuild = DateSerial(startDateArray(2), startDateArray(0), startDateArray(1))
            Catch ex As Exception
                MsgBox("The Starting Date appears malformed, please reenter it...", MsgBoxStyle.Information, "Sorry")
                Begintext.Focus()
                Exit Sub
            End Try
            ' A blank start time means midnight. A typed time must pass IsDate, and only its hours
            ' and minutes are kept, with seconds set to 00.
            If Not STime.Text = "" Then
                If Not IsDate(STime.Text) Then
                    MsgBox("The Starting Time appears malformed, please reenter it...", MsgBoxStyle.Information, "Sorry")
                    STime.Focus()
                    Exit Sub
                End If
                startDate = CDate(Format(dtBuild, "yyyy/MM/dd ") & Format(CDate(STime.Text), "HH:mm") & ":00")

                ' Correct the times for comparing to the dates in the db
                If VerisignChk.Checked = True Then
                    startHourPos = InStr(STime.Text, ":")
                    ' The hour and minutes come from the start time read above. If the shifted hour
                    ' passes 23, the date moves to the next day and the hour wraps: 22:30 with
                    ' TimeSpan = 5 gives 03:30:00 on the following day.
                    If Hour(startDate) + TimeSpan > 23 Then
                        startDate = CDate(Format(DateSerial(startDateArray(2), startDateArray(0), startDateArray(1) + 1), "yyyy/MM/dd " & ((Hour(startDate) + TimeSpan) Mod 24) & ":" & Format(startDate, "mm") & ":00"))
                    Else
                        startDate = CDate(Format(DateSerial(startDateArray(2), startDateArray(0), startDateArray(1)), "yyyy/MM/dd " & (Hour(startDate) + TimeSpan) & ":" & Format(startDate, "mm") & ":00"))
                    End If
                End If
            Else    ' If the starting time is blank, then we set it to 00:00
                ' The split parts already passed the DateSerial check above, so rebuilding the
                ' date from them here is not wrapped in a Try.
                startDate = CDate(Format(DateSerial(startDateArray(2), startDateArray(0), startDateArray(1)), "yyyy/MM/dd 00:00:00"))
                If VerisignChk.Checked = True Then
                    ' With TimeSpan = 5, a blank start time becomes 05:00:00 on the start date.
                    startDate = CDate(Format(DateSerial(startDateArray(2), startDateArray(0), startDateArray(1)), "yyyy/MM/dd " & TimeSpan & ":00:00"))
                End If
            End If
            Try
                ' The end date is checked the same way as the start. A failure here exits before
                ' anything has been stored in gStartDate or gEndDate.
                dtBuild = DateSerial(endDateArray(2), endDateArray(0), endDateArray(1))
            Catch ex As Exception
                MsgBox("The Ending Date appears malformed, please reenter it...", MsgBoxStyle.Information, "Sorry")
                Endtext.Focus()
                Exit Sub
            End Try
            If Not ETime.Text = "" Then
                If Not IsDate(ETime.Text) Then
                    MsgBox("The Ending Time appears malformed, please reenter it...", MsgBoxStyle.Information, "Sorry")
                    ETime.Focus()
                    Exit Sub
                End If
                ' Typed end times get seconds 59, so an end of 17:30 covers 17:30:00 through
                ' 17:30:59.
                endDate = CDate(Format(DateSerial(endDateArray(2), endDateArray(0), endDateArray(1)), "yyyy/MM/dd ") & Format(CDate(ETime.Text), "HH:mm") & ":00")
                If VerisignChk.Checked = True Then
                    startHourPos = InStr(ETime.Text, ":")
                    ' The same wrap as for the start applies: 21:15 with TimeSpan = 5 becomes
                    ' 02:15:59 on the next day.
                    If Hour(endDate) + TimeSpan > 23 Then
                        endDate = CDate(Format(DateSerial(endDateArray(2), endDateArray(0), endDateArray(1) + 1), "yyyy/MM/dd " & ((Hour(endDate) + TimeSpan) Mod 24) & ":" & Format(endDate, "mm") & ":59"))
                    Else
                        endDate = CDate(Format(DateSerial(endDateArray(2), endDateArray(0), endDateArray(1)), "yyyy/MM/dd " & (Hour(endDate) + TimeSpan) & ":" & Format(endDate, "mm") & ":59"))
                    End If
                End If
            Else
                ' A blank end time takes the whole end day.
                endDate = CDate(Format(DateSerial(endDateArray(2), endDateArray(0), endDateArray(1)), ("yyyy/MM/dd 23:59:59")))
                If VerisignChk.Checked = True Then
                    ' When shifted, the end moves to the next day, one second before hour
                    ' TimeSpan. With TimeSpan = 5, an end date of 12/31 gives 04:59:59 on 1
                    ' January, through DateSerial's day roll-over.
                    endDate = CDate(Format(DateSerial(endDateArray(2), endDateArray(0), endDateArray(1) + 1), "yyyy/MM/dd " & TimeSpan - 1 & ":59:59"))
                End If
            End If
        End If
        ' The range reaches the report routines only through these fields; none of the calls below
        ' takes a date argument.
        gStartDate = startDate
        gEndDate = endDate
        ' In case they clicked on Use All, reset the Start and End Dates
        If UseAllCheck.Checked Then
            ' This override runs after validation, so a malformed custom date still stops the run
            ' even when UseAllCheck is checked.
            gStartDate = CDate("2000/01/01 00:00:00")
            gEndDate = CDate("2050/12/31 00:00:00")
        End If

        ' Every early exit below resets the cursor to Default before returning, so a missing show
        ' or performance does not leave the wait cursor up.
        Me.Cursor = Cursors.WaitCursor
        ' putWarning is cleared here so a value set during an earlier run does not carry into this
        ' one.
        putWarning = False
        ' Cases match the list text exactly, including the leading " - ". Text that matches no
        ' case runs no report and just restores the cursor, so a renamed list entry must be
        ' renamed here too.
        Select Case RptTypeList.Text
            Case " - All Shows - All Performances REFUNDs"
                ' The four refund cases share doRefundSummary. They differ only in the whichKind
                ' code set first and the text passed to it.
                whichKind = "ALL_ALL"
                doRefundSummary("All Shows - All Performances REFUNDs")
            Case " - One Show - All Performances REFUNDs"
                If ShowNamesList.SelectedIndex = -1 Then
                    Me.Cursor = Cursors.Default
                    MsgBox("Please select a show for this report...", MsgBoxStyle.Information, "Sorry")
                    ShowNamesList.Focus()
                    Exit Sub
                End If
                whichKind = "ONE_ALL"
                doRefundSummary("One Shows - All Performances REFUNDs")
            Case " - All Shows - Each Performance REFUNDs"
                whichKind = "ALL_EACH"
                doRefundSummary("All Shows - Each Performances REFUNDs")
            Case " - One Show - Each Performance REFUNDs"
                If ShowNamesList.SelectedIndex = -1 Then
                    Me.Cursor = Cursors.Default
                    MsgBox("Please select a show for this report...", MsgBoxStyle.Information, "Sorry")
                    ShowNamesList.Focus()
                    Exit Sub
                End If
                whichKind = "ONE_EACH"
                doRefundSummary("One Shows - Each Performances REFUNDs")
            Case " - Sales Concentration Detail"
                DoSalesConRpt()
            Case " - Customers with NO SALES"
                donoSalesRpt()
            Case " - One Performance"
                ' This case checks the show first, then the performance, and names whichever is
                ' missing.
                If ShowNamesList.SelectedIndex = -1 Then
                    Me.Cursor = Cursors.Default
                    MsgBox("Please select a show for this report...", MsgBoxStyle.Information, "Sorry")
                    ShowNamesList.Focus()
                    Exit Sub
                ElseIf cboxPerformances.SelectedIndex = -1 Then
                    Me.Cursor = Cursors.Default
                    MsgBox("Please select a PERFORMANCE for this report...", MsgBoxStyle.Information, "Sorry")
                    cboxPerformances.Focus()
                    Exit Sub
                End If
                whichKind = "ONE"
                doShowSeatingList()
            Case " - All Performances"
                If ShowNamesList.SelectedIndex = -1 Then
                    Me.Cursor = Cursors.Default
                    MsgBox("Please select a show for this report...", MsgBoxStyle.Information, "Sorry")
                    ShowNamesList.Focus()
                    Exit Sub
                End If
                whichKind = "ALL"
                doShowSeatingList()
            Case " - Merchandise"
                doMerchandise()
            Case " - Reserved ... One Show - All Performances"
                If ShowNamesList.SelectedIndex = -1 Then
                    Me.Cursor = Cursors.Default
                    MsgBox("Please select a show for this report...", MsgBoxStyle.Information, "Sorry")
                    ShowNamesList.Focus()
                    Exit Sub
                End If
                ' Both reservation cases call doReservations, and only whichKind ("ALL" or "EACH")
                ' tells them apart.
                whichKind = "ALL"
                doReservations()
            Case " - Reserved ... One Show - Each Performance"
                If ShowNamesList.SelectedIndex = -1 Then
                    Me.Cursor = Cursors.Default
                    MsgBox("Please select a show for this report...", MsgBoxStyle.Information, "Sorry")
                    ShowNamesList.Focus()
                    Exit Sub
                End If
                whichKind = "EACH"
                doReservations()
            Case " - All Shows"
                whichKind = "ALL"
                ' whichKind "ALL", "ONE" and "ON SALE" separate the three cases that share
                ' doPromoInfoReport. Only "ONE" requires a selected show.
                doPromoInfoReport()
            Case " - One Show"
                If ShowNamesList.SelectedIndex = -1 Then
                    Me.Cursor = Cursors.Default
                    MsgBox("Please select a show for this report...", MsgBoxStyle.Information, "Sorry")
                    ShowNamesList.Focus()
                    Exit Sub
                End If
                whichKind = "ONE"
                doPromoInfoReport()
            Case " - Shows Still On Sale"
                whichKind = "ON SALE"
                doPromoInfoReport()
            Case " - Summary ... One Show - All Performances"
                If ShowNamesList.SelectedIndex = -1 Then
                    Me.Cursor = Cursors.Default
                    MsgBox("Please select a show for this report...", MsgBoxStyle.Information, "Sorry")
                    ShowNamesList.Focus()
                    Exit Sub
                End If
                ' doCompSummary gets its mode as a string argument, "|ALL" or "|EACH", rather than
                ' through whichKind.
                doCompSummary("|ALL")
            Case " - Summary ... One Show - Each Performance"
                If ShowNamesList.SelectedIndex = -1 Then
                    Me.Cursor = Cursors.Default
                    MsgBox("Please select a show for this report...", MsgBoxStyle.Information, "Sorry")
                    ShowNamesList.Focus()
                    Exit Sub
                End If
                doCompSummary("|EACH")
            Case " - Summary ... By Category"
                If ShowNamesList.SelectedIndex = -1 Then
                    Me.Cursor = Cursors.Default
                    MsgBox("Please select a show for this report...", MsgBoxStyle.Information, "Sorry")
                    ShowNamesList.Focus()
                    Exit Sub
                End If
                compSeatByCategory()
            Case " - Summary"
                doDiscountCouponSummaryRpt()
            Case " - Sales Summary"
                doGiftCardSales()
            Case " - Report by Purchaser Order"
                ' The argument picks the order: 0 for purchaser order, 1 for card number order.
                doGiftCardSummary(0)
            Case " - Report by Card Number Order"
                doGiftCardSummary(1)
            Case " - Internet Ticket Sales"
                ' doCCRreport serves both Internet Ticket Sales (True) and Credit Card Receipts
                ' (False).
                doCCRreport(True)
            Case " - Media Sources"
                doMediaSourcesRpt()
            Case " - Customer Receipts"
                doCRreport()
            Case " - Credit Card Receipts"
                doCCRreport(False)
            Case " - Show & Performance Sales Activity"
                If ShowNamesList.SelectedIndex = -1 Then
                    Me.Cursor = Cursors.Default
                    MsgBox("Please select a show for this report...", MsgBoxStyle.Information, "Sorry")
                    ShowNamesList.Focus()
                    Exit Sub
                End If
                doSPSreport()
            Case " - One Show - Names and # Tickets, All Perfs"
                ' Report by names and their quantity of ticket purchases
                If ShowNamesList.SelectedIndex = -1 Then
                    Me.Cursor = Cursors.Default
                    MsgBox("Please select a show for this report...", MsgBoxStyle.Information, "Sorry")
                    ShowNamesList.Focus()
                    Exit Sub
                End If
                doNamesandTicksSummary()
            Case " - One Show - Each Performance"
                If ShowNamesList.SelectedIndex = -1 Then
                    Me.Cursor = Cursors.Default
                    MsgBox("Please select a show for this report...", MsgBoxStyle.Information, "Sorry")
                    ShowNamesList.Focus()
                    Exit Sub
                End If
                ' doSalesSummary takes "|EACH" or "|ALL" for one selected show, and
                ' "EACH_SHOW_ALL" or "EACH_SHOW_EACH" for all shows, which need no selection.
                doSalesSummary("|EACH")
            Case " - One Show - All Performances"
                If ShowNamesList.SelectedIndex = -1 Then
                    Me.Cursor = Cursors.Default
                    MsgBox("Please select a show for this report...", MsgBoxStyle.Information, "Sorry")
                    ShowNamesList.Focus()
                    Exit Sub
                End If
                doSalesSummary("|ALL")
            Case " - All Shows - All Performances"
                doSalesSummary("EACH_SHOW_ALL")
            Case " - All Shows - Each Performance"
                doSalesSummary("EACH_SHOW_EACH")
            Case " - Subscription Sales Summary"
                doTSSreport("SUMMARY")
            Case " - Subscription Sales Detail"
                doTSSreport("DETAIL")
            Case " - Subscribers List Detail"
                doSubscribersList()
            ' Both settlement labels call the same routine with no argument and without setting
            ' whichKind.
            Case " - Settlement Report ... Just Sales", " - Settlement Report ... Full"
                doSettlementReport()
            Case " - Customer Receipts Totals"
                doCRreportALLProjects()
        End Select
        ' This line is reached after any report case finishes, or when no case matched.
        Me.Cursor = Cursors.Default
    End Sub
End Class
