Public Class SessionSmoke
    <Fact>
    Public Sub OpensTheDemoProject()
        Dim main As frmMain = OpenProject()
        Assert.Equal("LogOut!", main.MenuItem2.Text)
        Assert.Equal("Spring", thisProject)
        Assert.True(main.MenuItem14.Enabled)
    End Sub
End Class
