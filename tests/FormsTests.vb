'The program's windows open whole under Mono: every control inside its window, and short buttons with their captions.
Public Class FormsTests
    Inherits FormDriver

    'As each dialog opens (the message loop gone idle), every visible control on it lies inside its client area, and
    'the report window inside the main window.
    <Fact>
    Public Sub DialogsOpenWithEveryControlInsideTheWindow()
        Dim main As frmMain = OpenProject()
        Dim outside As New List(Of String)
        Dim check = Sub(f As Control)
                        Pump()
                        outside.AddRange(f.Controls.Cast(Of Control)().Where(Function(c) c.Visible AndAlso Not f.ClientRectangle.Contains(c.Bounds)).Select(Function(c) f.Name & "." & c.Name))
                    End Sub
        Drive(Of frmAddCustomer)(Sub(f)
                                     check(f)
                                     f.Button2.PerformClick()
                                 End Sub)
        main.MenuItem37.PerformClick()
        Drive(Of frmAddChange)(Sub(f)
                                   check(f)
                                   f.OKButn.PerformClick()
                               End Sub)
        main.MenuItem41.PerformClick()
        Drive(Of frmRefundFastSale)(Sub(f)
                                        check(f)
                                        f.EXITButn.PerformClick()
                                    End Sub)
        main.MenuItem35.PerformClick()
        Drive(Of frmCustomerInfo)(Sub(f)
                                      f.SearchText.Text = "SM"
                                      f.HistoryButn.PerformClick()
                                      f.Dispose()
                                  End Sub)
        Drive(Of frmCustHistory)(Sub(f)
                                     check(f)
                                     f.Dispose()
                                 End Sub)
        main.MenuItem40.PerformClick()
        main.MenuItem32.PerformClick()
        Dim report As Form = main.MdiChildren.Single()
        check(report)
        check(report.Parent)
        CType(report, frmReport).ExitButn.PerformClick()
        Assert.Empty(outside)
    End Sub

    'The 20-pixel buttons of the sales window (CASH, CHECK, the quadrant buttons) draw their captions.
    <Fact>
    Public Sub ShortButtonsDrawTheirCaptions()
        Dim main As frmMain = OpenProject()
        main.MenuItem14.PerformClick()
        Pump()
        Dim sell As frmSell = main.MdiChildren.OfType(Of frmSell)().Single()
        For Each b As Button In {sell.paymentButn0, sell.paymentButn1, sell.QuadButn1}
            Dim shot As New Drawing.Bitmap(b.Width, b.Height)
            b.DrawToBitmap(shot, New Drawing.Rectangle(0, 0, b.Width, b.Height))
            Dim inked As Integer = 0
            For x As Integer = 3 To b.Width - 4
                For y As Integer = 3 To b.Height - 4
                    If shot.GetPixel(x, y).GetBrightness() < 0.5 Then inked += 1
                Next
            Next
            Assert.True(inked > 5, b.Name & " draws no caption")
        Next
        sell.ExitButn.PerformClick()
        Pump()
    End Sub
End Class
