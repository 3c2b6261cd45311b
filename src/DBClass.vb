' The program's databases. The connections and DBErrorString are class-wide: every DBClass object, and the
' reports that call these members bare, share them. Every get*, do* and *Connect first clears DBErrorString;
' when one fails it holds the message, get* return Nothing and do*/*Connect return False. Close* never report.
Public Class DBClass
    Public Shared DBErrorString As String = ""
    Private Shared theCustomerConn, theTransConn, theProjectConn, theGlbConn, theRPTConn As OleDb.OleDbConnection

    Public Shared ReadOnly Property CustomerDBConn() As OleDb.OleDbConnection
        Get
            Return theCustomerConn
        End Get
    End Property

    Public Shared ReadOnly Property TransDBConn() As OleDb.OleDbConnection
        Get
            Return theTransConn
        End Get
    End Property

    Public Shared ReadOnly Property ProjectDBConn() As OleDb.OleDbConnection
        Get
            Return theProjectConn
        End Get
    End Property

    Public Shared ReadOnly Property glbDBConn() As OleDb.OleDbConnection
        Get
            Return theGlbConn
        End Get
    End Property

    Public Shared ReadOnly Property RPTDBConn() As OleDb.OleDbConnection
        Get
            Return theRPTConn
        End Get
    End Property

    ' The symbol Format(x, "currency") writes.
    Public Shared ReadOnly Property GetCurrencySymbol() As String
        Get
            Return System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencySymbol
        End Get
    End Property

    ' Closes conn and opens the file instead (the config's TSSDBasePath before the file name).
    Private Shared Function Connect(ByRef conn As OleDb.OleDbConnection, ByVal fileName As String) As Boolean
        DBErrorString = ""
        Close(conn)
        Try
            conn = New OleDb.OleDbConnection(myAppSettingsCollection.Item("TSSDBasePath").Value & fileName & ";")
            conn.Open()
            Return True
        Catch ex As Exception
            conn = Nothing
            DBErrorString = ex.Message
            Return False
        End Try
    End Function

    Private Shared Sub Close(ByRef conn As OleDb.OleDbConnection)
        Try
            If conn IsNot Nothing Then conn.Close()
        Catch ex As Exception
        End Try
        conn = Nothing
    End Sub

    Public Shared Function CustomerDBConnect() As Boolean
        Return Connect(theCustomerConn, driveMap & "\MT_DBases\Customer.mdb")
    End Function

    Public Shared Function TransDBConnect() As Boolean
        Return Connect(theTransConn, driveMap & "\MT_DBases\Transactions.mdb")
    End Function

    ' fileName is "<project>.mdb"; a path before it is dropped.
    Public Shared Function ProjectDBConnect(ByVal fileName As String) As Boolean
        Return Connect(theProjectConn, driveMap & "\Projects\" & System.IO.Path.GetFileName(fileName.Replace("\", "/")))
    End Function

    ' relPath is below driveMap, e.g. "MT_DBases\ZALVINIADonor.mdb".
    Public Shared Function glbDBConnect(ByVal relPath As String) As Boolean
        Return Connect(theGlbConn, driveMap & "\" & relPath)
    End Function

    ' The report scratch database (a full path), opened as glbDBConn.
    Public Shared Function ArchDBConnect(ByVal fullPath As String) As Boolean
        Return Connect(theGlbConn, fullPath)
    End Function

    Public Shared Function RPTDBConnect(ByVal fullPath As String) As Boolean
        Return Connect(theRPTConn, fullPath)
    End Function

    Public Shared Sub CloseCustomerDB()
        Close(theCustomerConn)
    End Sub

    Public Shared Sub CloseTransDB()
        Close(theTransConn)
    End Sub

    Public Shared Sub CloseProjectDB()
        Close(theProjectConn)
    End Sub

    Public Shared Sub CloseGlbDB()
        Close(theGlbConn)
    End Sub

    Public Shared Sub CloseRPTDB()
        Close(theRPTConn)
    End Sub

    Private Shared Function Fill(ByVal conn As OleDb.OleDbConnection, ByVal sql As String) As DataSet
        DBErrorString = ""
        Try
            Dim ds As New DataSet
            Dim adapter As New OleDb.OleDbDataAdapter(New OleDb.OleDbCommand(sql, conn))
            adapter.Fill(ds)
            Return ds
        Catch ex As Exception
            DBErrorString = ex.Message
            Return Nothing
        End Try
    End Function

    Private Shared Function Execute(ByVal conn As OleDb.OleDbConnection, ByVal sql As String) As Boolean
        DBErrorString = ""
        Try
            Dim cmd As New OleDb.OleDbCommand(sql, conn)
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            DBErrorString = ex.Message
            Return False
        End Try
    End Function

    ' db: theCUSTOMERDB (0) or thePROJECTDB (1); extra is appended to sql.
    Public Shared Function getDatasetSubset(ByVal db As Integer, ByVal sql As String, Optional ByVal extra As String = "") As DataSet
        Return Fill(If(db = theCUSTOMERDB, theCustomerConn, theProjectConn), sql & " " & extra)
    End Function

    ' whereOrOrder carries its own leading space.
    Public Shared Function getDataset(ByVal db As Integer, ByVal table As String, ByVal whereOrOrder As String) As DataSet
        Return getDatasetSubset(db, "SELECT * FROM [" & table & "]" & whereOrOrder)
    End Function

    ' relPath is below driveMap; the file stays open as glbDBConn.
    Public Shared Function getGlbDataset(ByVal relPath As String, ByVal sql As String) As DataSet
        If Not glbDBConnect(relPath) Then Return Nothing
        Return Fill(theGlbConn, sql)
    End Function

    ' relPath is below the exe's folder ("\Reports\Report.mdb"); the file stays open as RPTDBConn.
    Public Shared Function getRPTDataset(ByVal relPath As String, ByVal sql As String) As DataSet
        If Not RPTDBConnect(Application.StartupPath & relPath) Then Return Nothing
        Return Fill(theRPTConn, sql)
    End Function

    Public Shared Function doCustomerExecute(ByVal sql As String) As Boolean
        Return Execute(theCustomerConn, sql)
    End Function

    Public Shared Function doProjectExecute(ByVal sql As String) As Boolean
        Return Execute(theProjectConn, sql)
    End Function

    Public Shared Function doTransaction(ByVal sql As String) As Boolean
        Return Execute(theTransConn, sql)
    End Function

    ' A new number for a printed ticket's barcode: a row of its own in [ScanIDs] of Transactions.mdb. -1 when
    ' none can be had.
    Public Shared Function getScanID(ByVal action As String, ByVal lastName As String, ByVal firstName As String, ByVal seat As String, ByVal showID As Integer, ByVal perfID As Integer) As Integer
        Try
            Dim cmd As New OleDb.OleDbCommand("INSERT INTO [ScanIDs] ([Action], [LastName], [FirstName], [Seat], [ShowID], [PerfID], [TimeStamp]) VALUES (?, ?, ?, ?, ?, ?, ?)", theTransConn)
            cmd.Parameters.AddWithValue("@Action", action)
            cmd.Parameters.AddWithValue("@LastName", lastName)
            cmd.Parameters.AddWithValue("@FirstName", firstName)
            cmd.Parameters.AddWithValue("@Seat", seat)
            cmd.Parameters.AddWithValue("@ShowID", showID)
            cmd.Parameters.AddWithValue("@PerfID", perfID)
            cmd.Parameters.AddWithValue("@TimeStamp", Now)
            cmd.ExecuteNonQuery()
            Dim ds As DataSet = Fill(theTransConn, "SELECT MAX([ScanID]) AS [theMAX] FROM [ScanIDs]")
            Return CInt(ds.Tables(0).Rows(0)("theMAX"))
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ' Checks the name and password against [ZALVINIA_Users]. On a match: level is the row's [userLevel]
    ' (1 ADMIN, 0 USER, other RPT_ONLY) and info() holds the row's screenLeft, screenTop, printReceipt,
    ' printMail, useMatrix and lastProject, in that order, as text ("" for Null).
    Public Shared Function decodePassword(ByVal user As String, ByVal pwd As String, ByRef level As Integer, ByRef info() As String) As Boolean
        DBErrorString = ""
        Try
            Dim cmd As New OleDb.OleDbCommand("SELECT * FROM [ZALVINIA_Users] WHERE [userName]=?", theCustomerConn)
            cmd.Parameters.AddWithValue("@userName", user)
            Dim ds As New DataSet
            Dim adapter As New OleDb.OleDbDataAdapter(cmd)
            adapter.Fill(ds)
            For Each row As DataRow In ds.Tables(0).Rows
                If Not IsDBNull(row("password")) AndAlso row("password") = pwd Then
                    level = row("userLevel")
                    info = New String() {row("screenLeft") & "", row("screenTop") & "", row("printReceipt") & "", row("printMail") & "", row("useMatrix") & "", row("lastProject") & ""}
                    Return True
                End If
            Next
        Catch ex As Exception
            DBErrorString = ex.Message
        End Try
        Return False
    End Function
End Class
