'The data layer as the program calls it: the licence check and DBClass.
Public Class DataTests
    ''' <summary>
    ''' Setting TSSFREE to -1 before each check means the assertion of 0 passes only if
    ''' validOperations writes it. A fresh data folder holds no key, so the first run reports it
    ''' missing.
    ''' </summary>
    <Fact>
    Public Sub NoKeyOrAPlainTextKeyLeavesTheProgramFree()
        FreshData()
        TSSFREE = -1
        validOperations()
        Assert.Equal(0, TSSFREE)
        Assert.Contains(Shown, Function(m) m.StartsWith("Renewal Key Not Found!: There was no renewal key found"))
        ' Each readable key must be rejected as corrupted rather than accepted, so the program
        ' still runs with TSSFREE at 0.
        For Each key As String In {"X=December 31, 2099", "YOUR_ALWAYS_VALID_KEY"}
            ' Emptying TheKey first leaves exactly one row, so each key is judged alone.
            Assert.True(theDBClass.doCustomerExecute("DELETE * FROM [TheKey]"))
            Assert.True(theDBClass.doCustomerExecute("INSERT INTO [TheKey] VALUES ('X', '" & key & "')"))
            ' Clearing Shown makes sure the warning found was shown by this pass.
            Shown.Clear()
            TSSFREE = -1
            validOperations()
            Assert.Equal(0, TSSFREE)
            Assert.Contains(Shown, Function(m) m.StartsWith("Warning!: Your renewal key appears to be corrupted!"))
        Next
    End Sub

    <Fact>
    Public Sub AFailedCallReportsItsErrorAndTheNextCallClearsIt()
        FreshData()
        Assert.Null(theDBClass.getDatasetSubset(1, "SELECT * FROM [NoSuchTable]"))
        Assert.NotEqual("", theDBClass.DBErrorString)
        Assert.False(theDBClass.doCustomerExecute("UPDATE [NoSuchTable] SET [x]=1"))
        Assert.NotEqual("", theDBClass.DBErrorString)
        ' A successful call resets DBErrorString to "", so the error text only ever describes the
        ' latest call.
        Assert.NotNull(theDBClass.getDatasetSubset(0, "SELECT * FROM [ZALVINIA_Users]"))
        Assert.Equal("", theDBClass.DBErrorString)
        ' Closing twice must not throw, and getScanID still works afterwards. In fresh data, scan
        ' IDs count up from 1: the first ADD gives 1 and the next gives 2.
        theDBClass.CloseGlbDB()
        theDBClass.CloseGlbDB()
        Assert.Equal(1, theDBClass.getScanID("ADD", "", "", "A1", 1, 1))
        Assert.Equal(2, theDBClass.getScanID("ADD", "", "", "A2", 1, 1))
    End Sub
End Class
