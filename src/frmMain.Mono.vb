Partial Public Class frmMain
    ''' <summary>
    ''' Under Mono a dialog that disposes itself, as the program's dialogs do, leaves the windows that
    ''' its ShowDialog disabled still disabled. Once no dialog is open they are enabled again, as on Windows.
    ''' </summary>
    Shared Sub New()
        AddHandler Application.Idle, AddressOf EnableAfterDialogs
    End Sub

    Private Shared Sub EnableAfterDialogs(ByVal sender As Object, ByVal e As EventArgs)
        Dim openForms As New ArrayList(Application.OpenForms)
        ' While dialogs are open only the last one shown is in use: enabled again if a dialog it opened left it disabled.
        For i As Integer = openForms.Count - 1 To 0 Step -1
            If CType(openForms(i), Form).Modal Then
                CType(openForms(i), Form).Enabled = True
                Exit Sub
            End If
        Next
        For Each f As Form In openForms
            If Not f.Enabled Then f.Enabled = True
        Next
    End Sub
End Class
