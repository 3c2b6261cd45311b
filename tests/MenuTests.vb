'Every item of the main menu, after login and opening the demo project, opens its form or does its job.
Public Class MenuTests
    Inherits GuardedTests

    'Clicks the item; the dialog T it opens is left with `leave`, as a user would, from the dialog's own message loop.
    Private Sub Opens(Of T As Form)(ByVal item As MenuItem, ByVal leave As Action(Of T))
        ' The flag is set only inside the OnForm callback, so the assertion fails, labelled with
        ' the item's text, when the click never showed a form of type T.
        Dim opened As Boolean = False
        OnForm(Of T)(Sub(f)
                         opened = True
                         ' The act goes to Later with the form instead of running inside the
                         ' callback, so the click that closes the dialog happens after the
                         ' callback has returned.
                         Later(f, Sub() leave(f))
                     End Sub)
        item.PerformClick()
        Pump()
        Assert.True(opened, item.Text)
    End Sub

    'Clicks the item; the window T it opens inside the main window is left with `leave`.
    Private Sub OpensInside(Of T As Form)(ByVal main As frmMain, ByVal item As MenuItem, ByVal leave As Action(Of T))
        item.PerformClick()
        Pump()
        ' Single fails when the click opened no T child or more than one, so each call also checks
        ' that exactly one such window is open.
        leave(main.MdiChildren.OfType(Of T)().Single())
        Pump()
        ' Every window must be gone after `leave`, so the next OpensInside starts from an empty
        ' main window.
        Assert.Empty(main.MdiChildren)
    End Sub

    <Fact>
    Public Sub EveryMenuItemOpensItsFormAndClosesIt()
        Dim main As frmMain = OpenProject()
        For Each item As MenuItem In {main.MenuItem14, main.MenuItem17, main.MenuItem22, main.MenuItem31}
            OpensInside(Of frmSell)(main, item, Sub(f) f.ExitButn.PerformClick())
            ' Checked after each sale window closes: none of the four entries may be left
            ' disabled. `And` evaluates all four.
            Assert.True(main.MenuItem14.Enabled And main.MenuItem17.Enabled And main.MenuItem22.Enabled And main.MenuItem31.Enabled, item.Text)
        Next
        For Each item As MenuItem In {main.MenuItem15, main.MenuItem18, main.MenuItem23}
            OpensInside(Of frmSellPKG)(main, item, Sub(f) f.ExitButn.PerformClick())
        Next
        ' frmOTFPKG is a dialog rather than an MDI child, so the next assertion only checks that
        ' it left no child window behind.
        Opens(Of frmOTFPKG)(main.MenuItem10, Sub(f) f.cancelButn.PerformClick())
        Assert.Empty(main.MdiChildren)
        OpensInside(Of frmReport)(main, main.MenuItem32, Sub(f) f.ExitButn.PerformClick())
        OpensInside(Of frmCustReport)(main, main.MenuItem44, Sub(f) f.ExitButn.PerformClick())

        Opens(Of frmMerchandise)(main.MenuItem25, Sub(f) f.Button1.PerformClick())
        Opens(Of frmCustomerInfo)(main.MenuItem27, Sub(f) f.ExitButn.PerformClick())
        ' MenuItem28 asks for a card number, so the number is supplied before the click. Its
        ' balance message is the second entry checked at the end.
        Type("Gift Card Number", "1001")
        main.MenuItem28.PerformClick()
        Pump()
        Opens(Of frmRefundGiftCard)(main.MenuItem30, Sub(f) f.EXITButn.PerformClick())
        Opens(Of frmCustomerInfo)(main.MenuItem34, Sub(f) f.ExitButn.PerformClick())
        Opens(Of frmRefundFastSale)(main.MenuItem35, Sub(f) f.EXITButn.PerformClick())
        Opens(Of frmAddCustomer)(main.MenuItem37, Sub(f) f.Button2.PerformClick())
        Opens(Of frmLabels)(main.MenuItem38, Sub(f) f.ExitButn.PerformClick())
        Opens(Of frmCustomerInfo)(main.MenuItem40, Sub(f) f.ExitButn.PerformClick())
        Opens(Of frmAddChange)(main.MenuItem41, Sub(f) f.OKButn.PerformClick())
        Opens(Of frmAddCustomer)(main.MenuItem42, Sub(f) f.Button2.PerformClick())

        Opens(Of FrmSplash)(main.MenuItem45, Sub(f) f.JustLeave())
        main.MenuItem48.PerformClick()
        ' Only checks that the viewer was asked for this path, built from Application.StartupPath.
        Assert.True(ViewerShowed(Application.StartupPath & "/Documents/ZALVINIA_Client.pdf"))
        ' The dialog is matched by its type name, so the handler is registered before the click
        ' that raises it.
        WhenShown(Function(f) f.GetType().Name = "DialogForm", Sub(f) Press(f, "Cancel"))
        main.MenuItem52.PerformClick()
        Opens(Of frmMyPassword)(main.MenuItem20, Sub(f) f.CancelButn.PerformClick())
        Assert.Equal("", main.aMnuGCode.Text)
        main.aMnuGCode.PerformClick()
        ' Each of these is a toggle: one click must flip Checked, whatever state it started in.
        For Each item As MenuItem In {main.MenuItem6, main.MenuItem7, main.MenuItem8}
            Dim was As Boolean = item.Checked
            item.PerformClick()
            Assert.NotEqual(was, item.Checked)
        Next
        ' Shown keeps messages in order. The exact array means that only these three boxes
        ' appeared during the whole walk, and in this order.
        Assert.Equal({"Are You Sure?: You are about to leave the current project... All windows will be automatically closed...OK?",
                      "Gift Card Amount: This card (1001) has: $25.00 remaining.",
                      "Customer Address Change: Will the BILLING and MAILING addresses be the same?"}, Shown.ToArray())
    End Sub
End Class
