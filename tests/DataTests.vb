'The data layer as the program calls it: Init, the licence check, DBClass and the Jet behaviour of the SQL it sends.
Public Class DataTests
    <Fact>
    Public Sub StartUpReadsTheConfigConnectsAndStaysInFreeMode()
        Dim dataDir As String = FreshData()
        Assert.Equal(dataDir, driveMap)
        Assert.NotNull(theDBClass.CustomerDBConn)
        Assert.NotNull(theDBClass.TransDBConn)
        TSSFREE = -1
        validOperations()
        Assert.Equal(0, TSSFREE)
        Assert.Empty(Shown)
    End Sub

    <Fact>
    Public Sub DateTextsAreStoredAndComparedAsDates()
        FreshData()
        Dim stamp As String = Format(DateAdd(DateInterval.Day, -400, Now), "MM/dd/yy hh:mm:ss tt")
        Assert.True(theDBClass.doTransaction("INSERT INTO [Transactions] ([Timestamp],[TransType],[LoginLevel],[LoginName]) VALUES ('" & stamp & "','LogIn','ADMIN','admin')"))
        Dim day As Date = CDate(stamp).Date
        Dim ds As DataSet = theDBClass.getGlbDataset("MT_DBases\Transactions.mdb", "SELECT * FROM [Transactions] WHERE [Timestamp] >= #" & Format(day, "MM/dd/yyyy") & "# AND [Timestamp] < #" & Format(day.AddDays(1), "MM/dd/yyyy") & "#")
        Assert.Equal("", theDBClass.DBErrorString)
        Assert.Equal(1, ds.Tables(0).Rows.Count)
        Assert.Equal(CDate(stamp), ds.Tables(0).Rows(0)("Timestamp"))
    End Sub

    <Fact>
    Public Sub YesNoTextCaseAndPositionalParametersBehaveAsJet()
        FreshData()
        Dim ds As DataSet = theDBClass.getDatasetSubset(0, "SELECT * FROM [theCustomers] WHERE [GoldCard]=False")
        Assert.Equal(2, ds.Tables(0).Rows.Count)
        Assert.IsType(Of Boolean)(ds.Tables(0).Rows(0)("GoldCard"))
        Assert.Equal(1, theDBClass.getDatasetSubset(0, "SELECT * FROM [ZALVINIA_Users] WHERE [userName]='ADMIN'").Tables(0).Rows.Count)

        'the program's own OleDb classes (System.Data has others of the same names)
        Dim cmd As Object = Activator.CreateInstance(GetType(DBClass).Assembly.GetType("System.Data.OleDb.OleDbCommand"), "INSERT INTO [Transactions] ([TransType],[LoginName]) VALUES (?, ?)", theDBClass.TransDBConn)
        cmd.Parameters.AddWithValue("@zzz", "Test")
        cmd.Parameters.AddWithValue("@aaa", "second")
        cmd.ExecuteNonQuery()
        ds = theDBClass.getGlbDataset("MT_DBases\Transactions.mdb", "SELECT * FROM [Transactions] WHERE [TransType]='test'")
        Assert.Equal("second", ds.Tables(0).Rows(0)("LoginName"))

        Assert.True(theDBClass.doTransaction("DELETE * FROM [Transactions] WHERE [TransType]='Test'"))
        Assert.Equal(0, theDBClass.getGlbDataset("MT_DBases\Transactions.mdb", "SELECT * FROM [Transactions] WHERE [TransType]='Test'").Tables(0).Rows.Count)
    End Sub

    <Fact>
    Public Sub AFailedCallReportsItsErrorAndTheNextCallClearsIt()
        FreshData()
        Assert.Null(theDBClass.getDatasetSubset(1, "SELECT * FROM [NoSuchTable]"))
        Assert.NotEqual("", theDBClass.DBErrorString)
        Assert.False(theDBClass.doCustomerExecute("UPDATE [NoSuchTable] SET [x]=1"))
        Assert.NotEqual("", theDBClass.DBErrorString)
        Assert.NotNull(theDBClass.getDatasetSubset(0, "SELECT * FROM [ZALVINIA_Users]"))
        Assert.Equal("", theDBClass.DBErrorString)
        theDBClass.CloseGlbDB()
        theDBClass.CloseGlbDB()
        Assert.Equal(1, theDBClass.getScanID("ADD", "", "", "A1", 1, 1))
        Assert.Equal(2, theDBClass.getScanID("ADD", "", "", "A2", 1, 1))
    End Sub

    <Fact>
    Public Sub PasswordsAreCheckedAgainstTheUsers()
        FreshData()
        Dim level As Integer = -5
        Dim info() As String = Nothing
        Assert.True(theDBClass.decodePassword("admin", "admin", level, info))
        Assert.Equal(1, level)
        Assert.Equal("YES", info(2))
        Assert.False(theDBClass.decodePassword("admin", "wrong", level, info))
        Assert.False(theDBClass.decodePassword("nobody", "admin", level, info))
    End Sub
End Class
