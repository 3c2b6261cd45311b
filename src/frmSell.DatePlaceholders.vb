' Clicking either date box while it still shows the MM/DD/YY placeholder selects all its text, so
' the first keystroke replaces the placeholder.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmSell
    Inherits System.Windows.Forms.Form

    Private Sub SText_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SText.Click
        ' Exact match only, so text that differs from the placeholder, such as a typed date, is
        ' left as clicked.
        If SText.Text = "MM/DD/YY" Then
            SText.SelectionStart = 0
            SText.SelectionLength = SText.TextLength
        End If

    End Sub

    ''' <summary>
    ''' Same placeholder check as SText_Click, applied to EText.
    ''' </summary>
    Private Sub EText_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles EText.Click
        If EText.Text = "MM/DD/YY" Then
            EText.SelectionStart = 0
            EText.SelectionLength = EText.TextLength
        End If

    End Sub
End Class
