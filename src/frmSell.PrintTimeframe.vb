' Builds a [Timestamp] range filter clause and its start and end dates, returned through the ByRef
' parameters. With TFOption0 checked the range is yesterday; otherwise it comes from the SText and
' EText boxes.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class frmSell
	Inherits System.Windows.Forms.Form

	Private Sub getPrintTimeframe(ByRef tfStr As String, ByRef endDate As Date, ByRef startDate As Date)
        Dim qd As Integer

        If TFOption0.Checked = True Then
            qd = VB.DatePart("w", Now)
            ' DateSerial turns day 0 into the last day of the previous month, so on the 1st this
            ' gives the prior month's end.
            endDate = VB.DateSerial(VB.Format(Now, "yy"), VB.Format(Now, "MM"), (VB.Format(Now, "dd") - 1))

            startDate = VB.DateSerial(VB.Format(Now, "yy"), VB.Format(Now, "MM"), (VB.Format(Now, "dd") - 1))

            ' The start gets 00:00:00 and the end gets 23:59:59, so the whole day is covered.
            tfStr = " and ([Timestamp]>= #" & VB.Format(startDate, "MM\/dd\/yyyy 00\:00\:00") & "# and [Timestamp]<= #" & VB.Format(endDate, "MM\/dd\/yyyy 23\:59\:59") & "#)"
        Else
            'Ensure that both anchors check out as valid dates
            If Not VB.IsDate(SText.Text) Then
                VB.MsgBox("The Starting Date appears malformed, please reenter it...", MsgBoxStyle.Information, "Sorry")
                SText.Focus()
                ' Leaving here keeps tfStr and both dates as the caller passed them.
                Exit Sub
            End If
            startDate = CDate(SText.Text)
            If Not VB.IsDate(EText.Text) Then
                VB.MsgBox("The Ending Date appears malformed, please reenter it...", MsgBoxStyle.Information, "Sorry")
                EText.Focus()
                ' By now startDate has already been overwritten, while tfStr and endDate keep
                ' their passed values.
                Exit Sub
            End If
            endDate = CDate(EText.Text)
            tfStr = " and ([Timestamp]>= #" & VB.Format(startDate, "MM\/dd\/yyyy 00\:00\:00") & "# and [Timestamp]<= #" & VB.Format(endDate, "MM\/dd\/yyyy 23\:59\:59") & "#)"
        End If
    End Sub
End Class
