Partial Public Class frmMain
    ''' <summary>
    ''' Under Mono a dialog that disposes itself, as the program's dialogs do, leaves the windows that
    ''' its ShowDialog disabled still disabled. Once no dialog is open they are enabled again, as on Windows.
    ''' Mono scales a form whose AutoScaleBaseSize is (5, 13), the Windows default font's, by its own substitute
    ''' font's rounded size plus a fudge (1.28 wider, or 1.16 taller for Arial), so windows outgrow the main window;
    ''' forms keep their designed size, as on Windows, where that base size is the font's own.
    ''' </summary>
    Shared Sub New()
        Environment.SetEnvironmentVariable("MONO_MWF_SCALING", "disable")
        AddHandler Application.Idle, AddressOf EnableAfterDialogs
        AddHandler Application.Idle, AddressOf FitOpenedForms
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

    Private Shared ReadOnly fitted As New List(Of Form)

    ' Mono sizes a form without a control box from its ClientSize before its Text gives it a caption, so the caption
    ' then covers the bottom of the client area: once a form is open its client area is grown to hold its controls.
    Private Shared Sub FitOpenedForms(ByVal sender As Object, ByVal e As EventArgs)
        fitted.RemoveAll(Function(f) f.IsDisposed)
        For Each f As Form In New ArrayList(Application.OpenForms)
            If Not f.Visible OrElse fitted.Contains(f) Then Continue For
            fitted.Add(f)
            Dim need As Size = f.ClientSize
            For Each c As Control In f.Controls
                If c.Visible Then need = New Size(Math.Max(need.Width, c.Right), Math.Max(need.Height, c.Bottom))
            Next
            If need <> f.ClientSize Then f.ClientSize = need
            ShowCaptions(f)
        Next
    End Sub

    ' Mono draws only the lines of a button's caption that fit whole in the button less 4 pixels a side (or in the
    ' font's Height, 13 for its default font, whose line takes 14): a 20-pixel button shows none. Such a caption gets
    ' the whole button.
    Private Shared Sub ShowCaptions(ByVal parent As Control)
        For Each c As Control In parent.Controls
            If TypeOf c Is Button AndAlso Math.Max(c.Height - 8, c.Font.Height) < TextRenderer.MeasureText(c.Text, c.Font, c.Size, TextFormatFlags.WordBreak).Height Then
                c.Padding = New Padding(-4)
                c.Invalidate()
            End If
            ShowCaptions(c)
        Next
    End Sub
End Class
