Option Strict Off
Option Explicit On


Imports System.Net.Sockets
Imports System.text
Imports System.text.ASCIIEncoding
Imports System.Net

''' <summary>
''' Charges and reverses card payments through an HTTPS payment gateway and records the decoded
''' outcome in the CreditAuthDetail fields. The caller first sets the amount, card and customer
''' properties, then calls getAuth for a sale or doVoid for a reversal. Each of those reads the
''' gateway host and encrypted credentials from the first row of the [Verisign] table in an Access
''' database, whose location comes from the config file loaded by the constructor. The host text
''' picks the request format, the chosen branch records it in m_whichWay, and parseResponse uses
''' that value to decode the reply. Depending on the path, the methods return the raw gateway reply,
''' a fixed approval string, a RESULT=-1 or RESULT=-2 error text, or an empty string, so callers
''' should read CreditAuthDetail rather than parse the return value.
''' </summary>
Public Class CreditCls
    ''' <summary>
    ''' The amount text is sent verbatim as x_amount or trnAmount, with no formatting or numeric
    ''' check in this class.
    ''' </summary>
    Dim m_Amount As String
    Dim m_CreditCardNumber As String
    ''' <summary>
    ''' Holds the expiry with the slash removed by the theCreditCardExpires setter, e.g. "05/27" is
    ''' stored as "0527". The BEANSTREAM branches split it into its first two characters and the
    ''' rest.
    ''' </summary>
    Dim m_CreditCardExpires As String
    ''' <summary>
    ''' Only the AUTHORIZE branch of doVoid reads this flag: True sends x_type=CREDIT instead of
    ''' VOID.
    ''' </summary>
    Dim m_doCreditOnly As Boolean
    ''' <summary>
    ''' Reference of an earlier transaction, used only by doVoid. The AUTHORIZE void sends it as
    ''' x_trans_id when it is non-empty, and the BEANSTREAM void always appends it as adjId.
    ''' </summary>
    Dim m_PNRef As String
    ''' <summary>
    ''' The BEANSTREAM branches require every customer field declared here and on the next line. A
    ''' missing one aborts with ErrNumber -110 before any request is sent.
    ''' </summary>
    Dim m_city, m_Fname, m_Lname, m_phone, m_email, m_prov As String
    Dim m_Street, m_Zip As String
    ''' <summary>
    ''' Card security code, sent as x_card_code only on AUTHORIZE requests and only when non-empty.
    ''' When getAuth uses track 2 data, the code is not sent at all.
    ''' </summary>
    Dim m_CID As String
    ''' <summary>
    ''' Free-text description. When it is empty, each branch substitutes its own fixed description
    ''' text.
    ''' </summary>
    Dim m_COMMENT As String
    ''' <summary>
    ''' The gateway branch in getAuth or doVoid sets this just before calling parseResponse, which
    ''' switches on it to pick the reply format. It keeps its last value between calls.
    ''' </summary>
    Dim m_whichWay As String
    ''' <summary>
    ''' Filled in the constructor. getAuth and doVoid read its TSSDBasePath entry to start their OLE
    ''' DB connection string.
    ''' </summary>
    Dim myAppSettingsCollection As ConfigFile.AppSettings
    Dim myConfigFile As New ConfigFile
    ''' <summary>
    ''' Application base directory, used by the constructor to locate the config file. Field
    ''' initializers run before the constructor body, so it is already set when OpenConfig is
    ''' called.
    ''' </summary>
    Dim appPath As String = System.AppDomain.CurrentDomain.SetupInformation.ApplicationBase

    ''' <summary>
    ''' Province, sent as ordProvince and required by both BEANSTREAM branches. Although these
    ''' properties start with "set", each also has a getter that returns the stored field.
    ''' </summary>
    Public Property setProv() As String
        Get
            setProv = m_prov
        End Get
        Set(ByVal Value As String)
            m_prov = Value
        End Set
    End Property
    ''' <summary>
    ''' Phone number, sent as ordPhoneNumber; the BEANSTREAM branches fail with -110 when it is
    ''' empty.
    ''' </summary>
    Public Property setPhone() As String
        Get
            setPhone = m_phone
        End Get
        Set(ByVal Value As String)
            m_phone = Value
        End Set
    End Property
    ''' <summary>
    ''' Email address, sent as ordEmailAddress; the BEANSTREAM branches fail with -110 when it is
    ''' empty.
    ''' </summary>
    Public Property setEmail() As String
        Get
            setEmail = m_email
        End Get
        Set(ByVal Value As String)
            m_email = Value
        End Set
    End Property
    ''' <summary>
    ''' City, sent as ordCity; the BEANSTREAM branches fail with -110 when it is empty.
    ''' </summary>
    Public Property setCity() As String
        Get
            setCity = m_city
        End Get
        Set(ByVal Value As String)
            m_city = Value
        End Set
    End Property

    ''' <summary>
    ''' First name. The BEANSTREAM branches join it to the last name with a + and require both names
    ''' to be non-empty.
    ''' </summary>
    Public Property setFName() As String
        Get
            setFName = m_Fname
        End Get
        Set(ByVal Value As String)
            m_Fname = Value
        End Set
    End Property
    Public Property setLName() As String
        Get
            setLName = m_Lname
        End Get
        Set(ByVal Value As String)
            m_Lname = Value
        End Set
    End Property

    ''' <summary>
    ''' An empty comment makes each branch fall back to a fixed description or trnComments text.
    ''' </summary>
    Public Property setCOMMENT() As String
        Get
            setCOMMENT = m_COMMENT
        End Get
        Set(ByVal Value As String)
            m_COMMENT = Value
        End Set
    End Property
    Public Property setCID() As String
        Get
            setCID = m_CID
        End Get
        Set(ByVal Value As String)
            m_CID = Value
        End Set
    End Property
    ''' <summary>
    ''' The street has any &amp; replaced by a space in getAuth and in the BEANSTREAM void, so it
    ''' cannot split the form body. The AUTHORIZE void sends it unchanged.
    ''' </summary>
    Public Property setStreet() As String
        Get
            setStreet = m_Street
        End Get
        Set(ByVal Value As String)
            m_Street = Value
        End Set
    End Property
    ''' <summary>
    ''' The postal code is optional for AUTHORIZE sales but required by both BEANSTREAM branches.
    ''' </summary>
    Public Property setZip() As String
        Get
            setZip = m_Zip
        End Get
        Set(ByVal Value As String)
            m_Zip = Value
        End Set
    End Property
    ''' <summary>
    ''' Set this before calling doVoid so the reversal names the transaction to undo.
    ''' </summary>
    Public Property setPNRef() As String
        Get
            setPNRef = m_PNRef
        End Get
        Set(ByVal Value As String)
            m_PNRef = Value
        End Set
    End Property

    Public Property doCreditOnly() As Boolean
        Get
            doCreditOnly = m_doCreditOnly
        End Get
        Set(ByVal Value As Boolean)
            m_doCreditOnly = Value
        End Set
    End Property

    ''' <summary>
    ''' The amount is passed to the gateway exactly as stored, so the caller must format it as the
    ''' gateway expects.
    ''' </summary>
    Public Property theAmount() As String
        Get
            theAmount = m_Amount
        End Get
        Set(ByVal Value As String)
            m_Amount = Value
        End Set
    End Property

    Public Property theCreditCardNumber() As String
        Get
            theCreditCardNumber = m_CreditCardNumber
        End Get
        Set(ByVal Value As String)
            m_CreditCardNumber = Value
        End Set
    End Property

    Public Property theCreditCardExpires() As String
        Get
            theCreditCardExpires = m_CreditCardExpires
        End Get
        Set(ByVal Value As String)
            ' Keeps the first two characters plus everything after the first slash: "05/27"
            ' becomes "0527" and "05/2027" becomes "052027". Without a slash, IndexOf returns -1,
            ' so the whole value follows its first two characters ("0527" becomes "050527"). A
            ' value shorter than two characters throws ArgumentOutOfRangeException.
            m_CreditCardExpires = Value.Substring(0, 2) & Value.Substring(Value.IndexOf("/") + 1)
        End Set
    End Property

    ''' <summary>
    ''' Reverses a payment. On AUTHORIZE hosts it sends a void or credit; on BEANSTREAM hosts it
    ''' sends a VP request against m_PNRef. It fetches credentials and reports outcomes the same way
    ''' getAuth does.
    ''' </summary>
    Public Function doVoid() As String
        Dim theSQLStatement, theConnectString As String
        Dim aConnection As OleDb.OleDbConnection
        Dim sToSend As String = ""
        Dim theResponse As String = ""
        Dim I As Integer

        ' Despite its name, this holds the .mdb file path, not SQL. TSSDBasePath, driveMap and
        ' this path are concatenated, then closed with a semicolon, to form the connection string.
        theSQLStatement = "\MT_Dbases\Customer.mdb"
        theConnectString = myAppSettingsCollection.Item("TSSDBasePath").Value
        theConnectString = theConnectString & driveMap & theSQLStatement & ";"

        ' If the database cannot be opened, the method sets ErrNumber -1, returns a RESULT=-1 text
        ' and contacts no gateway.
        Try
            aConnection = New OleDb.OleDbConnection(theConnectString)
            aConnection.Open()
        Catch ex As Exception
            CreditAuthDetail.ErrNumber = -1
            CreditAuthDetail.ErrDescr = ex.Message()
            CreditAuthDetail.PNRef = "NO_AUTH"
            CreditAuthDetail.authNumber = "NO_AUTH"
            doVoid = "RESULT=-1 Error:" & ex.Message()
            Exit Function
        End Try

        Dim theDataSet As New DataSet
        Dim aDataAdapter As New System.Data.OleDb.OleDbDataAdapter

        ' Set up the data adapter.
        aDataAdapter.SelectCommand = New System.Data.OleDb.OleDbCommand( _
            "SELECT * FROM [Verisign]", aConnection)
        ' A failed Fill gives ErrNumber -2. The connection is closed here because the normal close
        ' further down is skipped by Exit Function.
        Try
            ' Populate the DataSet using the DataAdapter.
            aDataAdapter.Fill(theDataSet, "theSqlView")
        Catch ex As Exception
            CreditAuthDetail.ErrNumber = -2
            CreditAuthDetail.ErrDescr = ex.Message()
            CreditAuthDetail.PNRef = "NO_AUTH"
            CreditAuthDetail.authNumber = "NO_AUTH"
            doVoid = "RESULT=-2 Error:" & ex.Message()
            aConnection.Close()
            Exit Function
        End Try
        Dim theHost, sCaPort As String
        Dim theCypher As cypher
        Dim theMerchantID, thePassword As String

        ' Only the first row of [Verisign] is read, so the table must hold at least one row.
        ' DBNull columns become empty strings.
        theHost = IIf(theDataSet.Tables(0).Rows(0)("hostName") IsNot DBNull.Value, theDataSet.Tables(0).Rows(0)("hostName"), "")

        sCaPort = IIf(theDataSet.Tables(0).Rows(0)("hostPortNum") IsNot DBNull.Value, theDataSet.Tables(0).Rows(0)("hostPortNum"), "")
        ' PWD, USER and PARTNER are stored encrypted and passed through cypher.DecryptString with
        ' the same key and IV arguments.
        thePassword = IIf(theDataSet.Tables(0).Rows(0)("PWD") IsNot DBNull.Value, theDataSet.Tables(0).Rows(0)("PWD"), "")
        theCypher = New cypher
        thePassword = theCypher.DecryptString(thePassword, "<cypher-key>", "<cypher-iv>")
        Dim theUser As String = IIf(theDataSet.Tables(0).Rows(0)("USER") IsNot DBNull.Value, theDataSet.Tables(0).Rows(0)("USER"), "")
        theUser = IIf(theUser <> "", theCypher.DecryptString(theUser, "<cypher-key>", "<cypher-iv>"), "")

        ' PARTNER is sent as merchant_id on BEANSTREAM requests; the AUTHORIZE branch uses only
        ' USER and PWD.
        theMerchantID = IIf(theDataSet.Tables(0).Rows(0)("PARTNER") IsNot DBNull.Value, theDataSet.Tables(0).Rows(0)("PARTNER"), "")
        theMerchantID = IIf(theMerchantID <> "", theCypher.DecryptString(theMerchantID, "<cypher-key>", "<cypher-iv>"), "")

        ' Close ADO objects.
        theDataSet.Clear() : theDataSet = Nothing
        aDataAdapter.Dispose() : aDataAdapter = Nothing
        ' The connection is closed before any gateway call, so the database is not held open while
        ' the HTTP request waits.
        aConnection.Close()

        ' If all three credentials are DEMO, or all three are empty, no request is sent. The
        ' method returns a fixed approval string and sets ErrNumber 0 with NO_AUTH references.
        If theMerchantID = "DEMO" And theUser = "DEMO" And thePassword = "DEMO" Then
            doVoid = "RESULT=0&AUTHCODE=NO_AUTH&PNREF=NO_AUTH&AVSADDR=Y&AVSZIP=Y"
            CreditAuthDetail.ErrNumber = 0
            CreditAuthDetail.ErrDescr = ""
            CreditAuthDetail.PNRef = "NO_AUTH"
            CreditAuthDetail.authNumber = "NO_AUTH"
        ElseIf theMerchantID = "" And theUser = "" And thePassword = "" Then
            doVoid = "RESULT=0&AUTHCODE=NO_AUTH&PNREF=NO_AUTH&AVSADDR=Y&AVSZIP=Y"
            CreditAuthDetail.ErrNumber = 0
            CreditAuthDetail.ErrDescr = ""
            CreditAuthDetail.PNRef = "NO_AUTH"
            CreditAuthDetail.authNumber = "NO_AUTH"
        Else
            ' V means void and C means credit. Only the AUTHORIZE request below uses this choice.
            Dim transactionType As String = "V"
            If Me.doCreditOnly Then transactionType = "C"

            ' The gateway is chosen by a case-insensitive substring test on the host text.
            ' AUTHORIZE anywhere in it wins over BEANSTREAM, and anything else falls to the final
            ' Else.
            If theHost.ToUpper.IndexOf("AUTHORIZE") <> -1 Then
                Me.m_whichWay = "AUTHORIZE.NET"
                Dim objHTTP As WinHttp.WinHttpRequest

                objHTTP = New WinHttp.WinHttpRequestClass
                If theHost.ToUpper.IndexOf("HTTPS") = -1 Then
                    theHost = "https://" & theHost
                End If
                ' The third argument False makes the request synchronous, so Send blocks until the
                ' reply arrives.
                objHTTP.Open("POST", theHost, False)

                sToSend = "x_login=" & theUser
                sToSend = sToSend & "&x_tran_key=" & thePassword
                ' A credit or void against a settled charge needs the gateway's transaction id. It
                ' is added only when one was supplied.
                If Me.m_PNRef <> "" Then
                    ' ONLY DO THIS IF A REFUND ADD TRANSACTION ID
                    sToSend = sToSend & "&x_trans_id=" & Me.m_PNRef
                End If
                sToSend = sToSend & "&x_method=CC&x_type=" & IIf(transactionType = "C", "CREDIT", "VOID")
                sToSend = sToSend & "&x_amount=" & Me.m_Amount

                ' x_delim_data with x_delim_char=| requests a pipe-delimited reply, which is the
                ' format the AUTHORIZE.NET case of parseResponse splits on.
                sToSend = sToSend & "&x_delim_data=TRUE&x_delim_char=|&x_relay_response=FALSE"
                sToSend = sToSend & "&x_card_num=" & Me.m_CreditCardNumber
                sToSend = sToSend & "&x_exp_date=" & Me.m_CreditCardExpires

                ' A host containing CERTIFICATION marks the request as a test transaction; every
                ' other host sends x_test_request=FALSE.
                If theHost.ToUpper.IndexOf("CERTIFICATION") <> -1 Then
                    sToSend = sToSend & "&x_test_request=TRUE&x_version=3.1"
                Else
                    sToSend = sToSend & "&x_test_request=FALSE&x_version=3.1"
                End If
                If Me.m_CID <> "" Then
                    sToSend = sToSend & "&x_card_code=" & Me.m_CID
                End If
                If Me.m_COMMENT = "" Then
                    sToSend = sToSend & "&x_description=Box Office Theater Ticket Refund"
                Else
                    sToSend = sToSend & "&x_description=" & Me.m_COMMENT
                End If
                sToSend = sToSend & "&x_address=" & Me.m_Street
                sToSend = sToSend & "&x_zip=" & Me.m_Zip

                ' No Try surrounds this Send, so a connection failure leaves doVoid as an
                ' exception instead of setting ErrNumber -110.
                objHTTP.Send(sToSend)
                theResponse = objHTTP.ResponseText
                I += 1
                objHTTP = Nothing
                ' m_whichWay was set to AUTHORIZE.NET above, so parseResponse splits this reply on
                ' |.
                parseResponse(theResponse)

            ElseIf InStr(UCase(theHost), "BEANSTREAM") Then
                ' BACKEND request. trnType VP with adjId names the earlier transaction to reverse
                ' for the given amount; the credentials are sent in the body.
                sToSend = "requestType=BACKEND"
                sToSend = sToSend & "&merchant_id=" & theMerchantID
                sToSend = sToSend & "&username=" & theUser
                sToSend = sToSend & "&password=" & thePassword
                sToSend = sToSend & "&trnType=VP"
                sToSend = sToSend & "&adjId=" & Me.m_PNRef
                sToSend = sToSend & "&trnAmount=" & Me.m_Amount

                m_whichWay = "BEANSTREAM"
                Dim objHTTP As WinHttp.WinHttpRequest
                objHTTP = New WinHttp.WinHttpRequestClass

                If theHost.ToUpper.IndexOf("HTTPS") = -1 Then
                    theHost = "https://" & theHost
                End If
                sToSend = sToSend & "&trnCardNumber=" & Me.m_CreditCardNumber
                ' The expiry is split from the stored value: "0527" gives trnExpMonth 05 and
                ' trnExpYear 27. theCreditCardExpires must have been set before this call.
                sToSend = sToSend & "&trnExpMonth=" & Me.m_CreditCardExpires.Substring(0, 2)
                sToSend = sToSend & "&trnExpYear=" & Me.m_CreditCardExpires.Substring(2)

                If Me.m_COMMENT = "" Then
                    sToSend = sToSend & "&trnComments=Theater Ticket Purchase"
                Else
                    sToSend = sToSend & "&trnComments=" & Me.m_COMMENT
                End If
                ' Customer fields are checked in a fixed order: street, postal code, city, names,
                ' email, phone, province. The first empty one sets ErrNumber -110 with its own
                ' message, returns an empty string and sends nothing.
                If Me.m_Street <> "" Then
                    ' An & in the street becomes a space so it cannot start a new form field in
                    ' the body.
                    sToSend = sToSend & "&ordAddress1=" & Me.m_Street.Replace("&", " ")
                    sToSend = sToSend & "&ordAddress2="
                Else
                    CreditAuthDetail.ErrNumber = -110
                    CreditAuthDetail.ErrDescr = "A Street Name IS REQUIRED."
                    CreditAuthDetail.PNRef = "NO_AUTH"
                    CreditAuthDetail.authNumber = "NO_AUTH"
                    doVoid = ""
                    Exit Function
                End If

                If Me.m_Zip <> "" Then
                    sToSend = sToSend & "&ordPostalcode=" & Me.m_Zip
                Else
                    CreditAuthDetail.ErrNumber = -110
                    CreditAuthDetail.ErrDescr = "A postal code IS REQUIRED."
                    CreditAuthDetail.PNRef = "NO_AUTH"
                    CreditAuthDetail.authNumber = "NO_AUTH"
                    doVoid = ""
                    Exit Function
                End If
                If Me.m_city <> "" Then
                    sToSend = sToSend & "&ordCity=" & Me.m_city
                Else
                    CreditAuthDetail.ErrNumber = -110
                    CreditAuthDetail.ErrDescr = "A city IS REQUIRED."
                    CreditAuthDetail.PNRef = "NO_AUTH"
                    CreditAuthDetail.authNumber = "NO_AUTH"
                    doVoid = ""
                    Exit Function
                End If
                ' The names are joined with + so the gateway decodes them as one space-separated
                ' value.
                If Me.m_Fname <> "" AndAlso Me.m_Lname <> "" Then
                    sToSend = sToSend & "&ordName=" & Me.m_Fname & "+" & Me.m_Lname
                Else
                    CreditAuthDetail.ErrNumber = -110
                    CreditAuthDetail.ErrDescr = "A FIRST and LAST Name IS REQUIRED."
                    CreditAuthDetail.PNRef = "NO_AUTH"
                    CreditAuthDetail.authNumber = "NO_AUTH"
                    doVoid = ""
                    Exit Function
                End If
                If Me.m_email <> "" Then
                    sToSend = sToSend & "&ordEmailAddress=" & Me.m_email
                Else
                    CreditAuthDetail.ErrNumber = -110
                    CreditAuthDetail.ErrDescr = "An email address IS REQUIRED."
                    CreditAuthDetail.PNRef = "NO_AUTH"
                    CreditAuthDetail.authNumber = "NO_AUTH"
                    doVoid = ""
                    Exit Function
                End If
                If Me.m_phone <> "" Then
                    sToSend = sToSend & "&ordPhoneNumber=" & Me.m_phone
                Else
                    CreditAuthDetail.ErrNumber = -110
                    CreditAuthDetail.ErrDescr = "A phone number IS REQUIRED."
                    CreditAuthDetail.PNRef = "NO_AUTH"
                    CreditAuthDetail.authNumber = "NO_AUTH"
                    doVoid = ""
                    Exit Function
                End If
                If Me.m_prov <> "" Then
                    sToSend = sToSend & "&ordProvince=" & Me.m_prov
                Else
                    CreditAuthDetail.ErrNumber = -110
                    CreditAuthDetail.ErrDescr = "A Province IS REQUIRED."
                    CreditAuthDetail.PNRef = "NO_AUTH"
                    CreditAuthDetail.authNumber = "NO_AUTH"
                    doVoid = ""
                    Exit Function
                End If
                ' Every BEANSTREAM request, sale or void, sends this fixed country and order
                ' number.
                sToSend = sToSend & "&ordCountry=CA"
                sToSend = sToSend & "&trnOrderNumber=12345"

                ' Spaces become + as form encoding expects. This runs after all fields are
                ' appended, so it also covers the default comment text.
                sToSend = sToSend.Replace(" ", "+")
                objHTTP.Open("POST", theHost, False)
                ' A failed Send is caught and reported as ErrNumber -110 with an empty return,
                ' before parseResponse runs.
                Try
                    objHTTP.SetRequestHeader("Content-Type", "application/x-www-form-urlencoded")
                    objHTTP.Send(sToSend)
                    theResponse = objHTTP.ResponseText
                Catch ex As Exception
                    CreditAuthDetail.ErrNumber = -110
                    CreditAuthDetail.ErrDescr = "A connection to the Authorization facility failed. (It is likely that your Internet Connection is down.)"
                    CreditAuthDetail.PNRef = "NO_AUTH"
                    CreditAuthDetail.authNumber = "NO_AUTH"
                    doVoid = ""
                    Exit Function
                End Try

                objHTTP = Nothing

                parseResponse(theResponse)

            Else
                ' For an unrecognised host only CreditAuthDetail is set. theResponse keeps its
                ' initial empty value, so doVoid returns an empty string.
                CreditAuthDetail.ErrNumber = -110
                CreditAuthDetail.ErrDescr = ("You are attempting to contact a Credit Card Authorization facility I am not aware of..." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Please have the Administrator review the 'Credit Card Connection' screen.")
                CreditAuthDetail.PNRef = "NO_AUTH"
                CreditAuthDetail.authNumber = "NO_AUTH"

            End If
            ' Returns the raw gateway text; the decoded result is in CreditAuthDetail.
            doVoid = theResponse
        End If
    End Function

    ''' <summary>
    ''' Charges the card in one step: AUTH_CAPTURE on AUTHORIZE hosts, trnType P on BEANSTREAM
    ''' hosts. It uses the same database lookup, DEMO/empty shortcut, error codes and return
    ''' conventions as doVoid.
    ''' </summary>
    Public Function getAuth() As String
        Dim theSQLStatement As String
        Dim theConnectString As String
        Dim aConnection As OleDb.OleDbConnection
        Dim theHost As String
        Dim thePort As String
        Dim theDataSet As DataSet
        Dim aDataAdapter As OleDb.OleDbDataAdapter
        Dim theCypher As cypher
        Dim sToSend As String = ""
        Dim theResponse As String = ""

        theSQLStatement = "\MT_Dbases\Customer.mdb"
        theConnectString = myAppSettingsCollection.Item("TSSDBasePath").Value
        theConnectString = theConnectString & driveMap & theSQLStatement & ";"

        Dim PWD, User As String


        ' A connection failure gives ErrNumber -1 and a RESULT=-1 return; a failed Fill below
        ' gives -2.
        Try
            aConnection = New OleDb.OleDbConnection(theConnectString)
            aConnection.Open()
        Catch ex As Exception
            CreditAuthDetail.ErrNumber = -1
            CreditAuthDetail.ErrDescr = ex.Message()
            CreditAuthDetail.PNRef = "NO_AUTH"
            CreditAuthDetail.authNumber = "NO_AUTH"
            getAuth = "RESULT=-1 Error:" & ex.Message()
            Exit Function
        End Try

        theDataSet = New DataSet
        aDataAdapter = New System.Data.OleDb.OleDbDataAdapter
        ' Set up the data adapter.
        aDataAdapter.SelectCommand = New System.Data.OleDb.OleDbCommand( _
            "SELECT * FROM [Verisign]", aConnection)
        Try
            ' Populate the DataSet using the DataAdapter.
            aDataAdapter.Fill(theDataSet, "theSqlView")
        Catch ex As Exception
            CreditAuthDetail.ErrNumber = -2
            CreditAuthDetail.ErrDescr = ex.Message()
            CreditAuthDetail.PNRef = "NO_AUTH"
            CreditAuthDetail.authNumber = "NO_AUTH"
            getAuth = "RESULT=-2 Error:" & ex.Message()
            aConnection.Close()
            Exit Function
        End Try


        theCypher = New cypher
        theHost = ""
        ' Each column is read only when it is not DBNull, and each credential is decrypted only
        ' inside its own If. A DBNull column leaves its value empty, which the empty-credentials
        ' shortcut below depends on.
        If Not IsDBNull(theDataSet.Tables(0).Rows(0)("hostName")) Then
            theHost = theDataSet.Tables(0).Rows(0)("hostName")
        End If
        thePort = ""
        If Not IsDBNull(theDataSet.Tables(0).Rows(0)("hostPortNum")) Then
            thePort = theDataSet.Tables(0).Rows(0)("hostPortNum")
        End If
        PWD = ""
        If Not IsDBNull(theDataSet.Tables(0).Rows(0)("PWD")) Then
            PWD = theDataSet.Tables(0).Rows(0)("PWD")
            PWD = theCypher.DecryptString(PWD, "<cypher-key>", "<cypher-iv>")
        End If

        User = ""
        If Not IsDBNull(theDataSet.Tables(0).Rows(0)("USER")) Then
            User = theDataSet.Tables(0).Rows(0)("USER")
            User = theCypher.DecryptString(User, "<cypher-key>", "<cypher-iv>")
        End If

        Dim Partner As String = ""
        If Not IsDBNull(theDataSet.Tables(0).Rows(0)("PARTNER")) Then
            Partner = theDataSet.Tables(0).Rows(0)("PARTNER")
            Partner = theCypher.DecryptString(Partner, "<cypher-key>", "<cypher-iv>")
        End If
        ' All data objects are released and the connection closed before the gateway is contacted.
        theDataSet.Clear()
        theDataSet = Nothing
        aDataAdapter.Dispose()
        aDataAdapter = Nothing
        aConnection.Close()
        If Partner = "DEMO" And User = "DEMO" And PWD = "DEMO" Then
            getAuth = "RESULT=0&AUTHCODE=NO_AUTH&PNREF=NO_AUTH&AVSADDR=Y&AVSZIP=Y"
            CreditAuthDetail.ErrNumber = 0
            CreditAuthDetail.ErrDescr = ""
            CreditAuthDetail.PNRef = "NO_AUTH"
            CreditAuthDetail.authNumber = "NO_AUTH"
        ElseIf Partner = "" And User = "" And PWD = "" Then
            getAuth = "RESULT=0&AUTHCODE=NO_AUTH&PNREF=NO_AUTH&AVSADDR=Y&AVSZIP=Y"
            CreditAuthDetail.ErrNumber = 0
            CreditAuthDetail.ErrDescr = ""
            CreditAuthDetail.PNRef = "NO_AUTH"
            CreditAuthDetail.authNumber = "NO_AUTH"
        Else

            ' InStr returns a position, and VB treats any non-zero position as True. So AUTHORIZE
            ' anywhere in the upper-cased host selects this branch.
            If InStr(UCase(theHost), "AUTHORIZE") Then
                sToSend = "x_login=" & User
                sToSend = sToSend & "&x_tran_key=" & PWD
                ' AUTH_CAPTURE authorises and captures in a single request, so no separate capture
                ' call follows.
                sToSend = sToSend & "&x_method=CC&x_type=AUTH_CAPTURE"
                sToSend = sToSend & "&x_amount=" & Me.m_Amount
                sToSend = sToSend & "&x_delim_data=TRUE&x_delim_char=|&x_relay_response=FALSE"
                m_whichWay = "AUTHORIZE.NET"
                Dim objHTTP As WinHttp.WinHttpRequest
                objHTTP = New WinHttp.WinHttpRequestClass

                If theHost.ToUpper.IndexOf("HTTPS") = -1 Then
                    theHost = "https://" & theHost
                End If

                ' When track-2 mode is on and track data is present, the track data replaces the
                ' card number, expiry and security code, and the host name is rewritten.
                ' String.Replace is case-sensitive, so the rewrite happens only if the host text
                ' contains the search name in that exact upper case.
                If useTRACK2 AndAlso TRACK_2 <> "" Then
                    theHost = theHost.Replace("SECURE.AUTHORIZE.NET", "CARDPRESENT.AUTHORIZE.NET")
                    sToSend = sToSend & "&x_track2=" & TRACK_2
                Else
                    sToSend = sToSend & "&x_card_num=" & Me.m_CreditCardNumber
                    sToSend = sToSend & "&x_exp_date=" & Me.m_CreditCardExpires
                    If Me.m_CID <> "" Then
                        sToSend = sToSend & "&x_card_code=" & Me.m_CID
                    End If
                End If

                ' Open must come after the host rewrite so that the rewritten host is the one
                ' contacted.
                objHTTP.Open("POST", theHost, False)

                If InStr(UCase(theHost), "CERTIFICATION") Then
                    sToSend = sToSend & "&x_test_request=TRUE&x_version=3.1"

                Else
                    sToSend = sToSend & "&x_test_request=FALSE&x_version=3.1"

                End If
                If Me.m_COMMENT = "" Then
                    sToSend = sToSend & "&x_description=Theater Ticket Purchase"
                Else
                    sToSend = sToSend & "&x_description=" & Me.m_COMMENT
                End If
                ' Unlike the BEANSTREAM branch, street and zip are optional here and are appended
                ' only when present.
                If Me.m_Street <> "" Then
                    sToSend = sToSend & "&x_address=" & Me.m_Street.Replace("&", " ")
                End If
                If Me.m_Zip <> "" Then
                    sToSend = sToSend & "&x_zip=" & Me.m_Zip
                End If

                ' A network failure is reported as ErrNumber -110, with an empty return and no
                ' call to parseResponse.
                Try
                    objHTTP.Send(sToSend)
                    theResponse = objHTTP.ResponseText
                Catch ex As Exception
                    CreditAuthDetail.ErrNumber = -110
                    CreditAuthDetail.ErrDescr = "A connection to the Authorization facility failed. (It is likely that your Internet Connection is down.)"
                    CreditAuthDetail.PNRef = "NO_AUTH"
                    CreditAuthDetail.authNumber = "NO_AUTH"
                    getAuth = ""
                    Exit Function
                End Try
                objHTTP = Nothing

                parseResponse(theResponse)
                ' A reply with too few | fields leaves ErrNumber -1 and an empty authNumber. This
                ' sets authNumber to NO_AUTH to match the other failure paths.
                If CreditAuthDetail.ErrNumber = -1 Then
                    CreditAuthDetail.authNumber = "NO_AUTH"
                End If
            ElseIf InStr(UCase(theHost), "BEANSTREAM") Then
                sToSend = "requestType=BACKEND"
                sToSend = sToSend & "&merchant_id=" & Partner
                sToSend = sToSend & "&username=" & User
                sToSend = sToSend & "&password=" & PWD
                ' P is the purchase type. This branch also sends trnCardOwner, which the void does
                ' not.
                sToSend = sToSend & "&trnType=P"
                sToSend = sToSend & "&trnAmount=" & Me.m_Amount

                m_whichWay = "BEANSTREAM"
                Dim objHTTP As WinHttp.WinHttpRequest
                objHTTP = New WinHttp.WinHttpRequestClass

                If theHost.ToUpper.IndexOf("HTTPS") = -1 Then
                    theHost = "https://" & theHost
                End If
                sToSend = sToSend & "&trnCardNumber=" & Me.m_CreditCardNumber
                sToSend = sToSend & "&trnExpMonth=" & Me.m_CreditCardExpires.Substring(0, 2)
                sToSend = sToSend & "&trnExpYear=" & Me.m_CreditCardExpires.Substring(2)

                If Me.m_COMMENT = "" Then
                    sToSend = sToSend & "&trnComments=Theater Ticket Purchase"
                Else
                    sToSend = sToSend & "&trnComments=" & Me.m_COMMENT
                End If
                If Me.m_Street <> "" Then
                    sToSend = sToSend & "&ordAddress1=" & Me.m_Street.Replace("&", " ")
                    sToSend = sToSend & "&ordAddress2="
                Else
                    CreditAuthDetail.ErrNumber = -110
                    CreditAuthDetail.ErrDescr = "A Street Name IS REQUIRED."
                    CreditAuthDetail.PNRef = "NO_AUTH"
                    CreditAuthDetail.authNumber = "NO_AUTH"
                    getAuth = ""
                    Exit Function
                End If

                If Me.m_Zip <> "" Then
                    sToSend = sToSend & "&ordPostalCode=" & Me.m_Zip
                Else
                    CreditAuthDetail.ErrNumber = -110
                    CreditAuthDetail.ErrDescr = "A postal code IS REQUIRED."
                    CreditAuthDetail.PNRef = "NO_AUTH"
                    CreditAuthDetail.authNumber = "NO_AUTH"
                    getAuth = ""
                    Exit Function
                End If
                If Me.m_city <> "" Then
                    sToSend = sToSend & "&ordCity=" & Me.m_city
                Else
                    CreditAuthDetail.ErrNumber = -110
                    CreditAuthDetail.ErrDescr = "A city IS REQUIRED."
                    CreditAuthDetail.PNRef = "NO_AUTH"
                    CreditAuthDetail.authNumber = "NO_AUTH"
                    getAuth = ""
                    Exit Function
                End If
                If Me.m_Fname <> "" AndAlso Me.m_Lname <> "" Then
                    sToSend = sToSend & "&ordName=" & Me.m_Fname & "+" & Me.m_Lname
                    ' The cardholder name is assumed to match the order name. Both use the same +
                    ' joined first and last names.
                    sToSend = sToSend & "&trnCardOwner=" & Me.m_Fname & "+" & Me.m_Lname
                Else
                    CreditAuthDetail.ErrNumber = -110
                    CreditAuthDetail.ErrDescr = "A FIRST and LAST Name IS REQUIRED."
                    CreditAuthDetail.PNRef = "NO_AUTH"
                    CreditAuthDetail.authNumber = "NO_AUTH"
                    getAuth = ""
                    Exit Function
                End If
                If Me.m_email <> "" Then
                    sToSend = sToSend & "&ordEmailAddress=" & Me.m_email
                Else
                    CreditAuthDetail.ErrNumber = -110
                    CreditAuthDetail.ErrDescr = "An email address IS REQUIRED."
                    CreditAuthDetail.PNRef = "NO_AUTH"
                    CreditAuthDetail.authNumber = "NO_AUTH"
                    getAuth = ""
                    Exit Function
                End If
                If Me.m_phone <> "" Then
                    sToSend = sToSend & "&ordPhoneNumber=" & Me.m_phone
                Else
                    CreditAuthDetail.ErrNumber = -110
                    CreditAuthDetail.ErrDescr = "A phone number IS REQUIRED."
                    CreditAuthDetail.PNRef = "NO_AUTH"
                    CreditAuthDetail.authNumber = "NO_AUTH"
                    getAuth = ""
                    Exit Function
                End If
                If Me.m_prov <> "" Then
                    sToSend = sToSend & "&ordProvince=" & Me.m_prov
                Else
                    CreditAuthDetail.ErrNumber = -110
                    CreditAuthDetail.ErrDescr = "A Province IS REQUIRED."
                    CreditAuthDetail.PNRef = "NO_AUTH"
                    CreditAuthDetail.authNumber = "NO_AUTH"
                    getAuth = ""
                    Exit Function
                End If
                sToSend = sToSend & "&ordCountry=CA"
                sToSend = sToSend & "&trnOrderNumber=12345"

                sToSend = sToSend.Replace(" ", "+")
                ' Here Open is inside the Try as well, so an unreachable or malformed host is also
                ' reported as -110.
                Try
                    objHTTP.Open("POST", theHost, False)
                    objHTTP.SetRequestHeader("Content-Type", "application/x-www-form-urlencoded")
                    objHTTP.Send(sToSend)
                    theResponse = objHTTP.ResponseText
                Catch ex As Exception
                    CreditAuthDetail.ErrNumber = -110
                    CreditAuthDetail.ErrDescr = "A connection to the Authorization facility failed. (It may be that your Internet Connection has gone down.)"
                    CreditAuthDetail.PNRef = "NO_AUTH"
                    CreditAuthDetail.authNumber = "NO_AUTH"
                    getAuth = ""
                    Exit Function
                End Try

                objHTTP = Nothing

                ' m_whichWay is BEANSTREAM at this point, so the reply is read as &-separated
                ' name=value pairs.
                parseResponse(theResponse)


            Else
                CreditAuthDetail.ErrNumber = -110
                CreditAuthDetail.ErrDescr = ("You are attempting to contact a Credit Card Authorization facility I am not aware of..." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Please have the Administrator review the 'Credit Card Connection' screen.")
                CreditAuthDetail.PNRef = "NO_AUTH"
                CreditAuthDetail.authNumber = "NO_AUTH"

            End If
            ' Returns the raw gateway reply, or an empty string for an unrecognised host.
            getAuth = theResponse
        End If
    End Function

    ''' <summary>
    ''' Decodes a gateway reply into CreditAuthDetail.ErrNumber, ErrDescr, authNumber and PNRef;
    ''' ErrNumber 0 means approved. All four fields are cleared first, so nothing from an earlier
    ''' call survives.
    ''' </summary>
    Private Sub parseResponse(ByVal theString As String)
        CreditAuthDetail.authNumber = ""
        CreditAuthDetail.PNRef = ""
        CreditAuthDetail.ErrDescr = ""
        CreditAuthDetail.ErrNumber = 0
        Dim I As Integer
        Dim theArray() As String
        Dim theElement As String
        ' A m_whichWay value that matches no case leaves the cleared values in place.
        Select Case m_whichWay
            Case "VERISIGN"
                ' Each &-separated element is searched case-insensitively for its key, and the
                ' value is the text after the key. Example:
                ' RESULT=0&PNREF=V1&RESPMSG=Approved&AUTHCODE=A1 gives ErrNumber 0, PNRef V1,
                ' ErrDescr Approved, authNumber A1.
                theArray = theString.Split("&")
                For I = 0 To theArray.GetUpperBound(0)
                    If theArray(I).ToUpper.IndexOf("RESULT=") <> -1 Then
                        ' Val reads the leading number, so RESULT=12 gives 12 and RESULT=-1 gives
                        ' -1, while non-numeric text gives 0.
                        CreditAuthDetail.ErrNumber = Val(theArray(I).Substring(theArray(I).ToUpper.IndexOf("RESULT=") + 7))
                    End If
                    If theArray(I).ToUpper.IndexOf("RESPMSG=") <> -1 Then
                        CreditAuthDetail.ErrDescr = theArray(I).Substring(theArray(I).ToUpper.IndexOf("RESPMSG=") + 8)
                    End If
                    If theArray(I).ToUpper.IndexOf("AUTHCODE=") <> -1 Then
                        CreditAuthDetail.authNumber = theArray(I).Substring(theArray(I).ToUpper.IndexOf("AUTHCODE=") + 9)
                    End If
                    If theArray(I).ToUpper.IndexOf("PNREF=") <> -1 Then
                        CreditAuthDetail.PNRef = theArray(I).Substring(theArray(I).ToUpper.IndexOf("PNREF=") + 6)
                    End If
                Next I
            Case "AUTHORIZE.NET"
                theArray = theString.Split("|")
                ' Fewer than seven fields (upper bound below 6) cannot supply the transaction id
                ' at index 6. In that case the whole reply becomes the error text and ErrNumber is
                ' -1.
                If theArray.GetUpperBound(0) < 6 Then
                    CreditAuthDetail.ErrNumber = -1
                    CreditAuthDetail.authNumber = ""
                    CreditAuthDetail.PNRef = ""
                    CreditAuthDetail.ErrDescr = theString
                    Exit Sub
                End If
                ' Field 0 is the response code, converted implicitly under Option Strict Off. 1
                ' becomes 0, 2 becomes -123, 3 is refined from field 2, and any other value is
                ' kept as it is.
                CreditAuthDetail.ErrNumber = theArray(0)
                If CreditAuthDetail.ErrNumber = 1 Then
                    ' APPROVED
                    CreditAuthDetail.ErrNumber = 0
                End If
                If CreditAuthDetail.ErrNumber = 2 Then
                    ' DECLINED
                    CreditAuthDetail.ErrNumber = -123
                End If
                If CreditAuthDetail.ErrNumber = 3 Then
                    ' ERROR ON SERVER
                    ' HAVE TO FIND THE CAUSE FROM 3 position
                    CreditAuthDetail.ErrNumber = Val(theArray(2))
                    ' Reason codes 3, 4 and 6 map to 23, 8 maps to 24, and anything else to -110.
                    ' For example, a reply starting 3|1|8| yields ErrNumber 24.
                    If CreditAuthDetail.ErrNumber = 3 Or CreditAuthDetail.ErrNumber = 4 Then
                        '  NOT PROCESSED, AUTHORIZE LATER, CAPUTURE LATER
                        CreditAuthDetail.ErrNumber = 23
                    ElseIf CreditAuthDetail.ErrNumber = 6 Then
                        ' BAD CARD NUMBER
                        CreditAuthDetail.ErrNumber = 23
                    ElseIf CreditAuthDetail.ErrNumber = 8 Then
                        ' EXPIRATION DATE BAD
                        CreditAuthDetail.ErrNumber = 24
                    Else
                        CreditAuthDetail.ErrNumber = -110
                    End If

                End If
                ' Field 3 is the reason text, field 4 the approval code and field 6 the
                ' transaction id. Example: 1|1|1|Approved|A1B2|Y|2149 gives ErrNumber 0, ErrDescr
                ' Approved, authNumber A1B2, PNRef 2149.
                CreditAuthDetail.ErrDescr = theArray(3)
                CreditAuthDetail.authNumber = theArray(4)
                CreditAuthDetail.PNRef = theArray(6)
            Case "BEANSTREAM"

                ' The reply is a set of &-separated name=value pairs. For example,
                ' trnApproved=1&trnId=1001&messageText=Approved&authCode=T1 gives ErrNumber 0,
                ' PNRef 1001, ErrDescr Approved, authNumber T1.
                theArray = theString.Split("&")

                For I = 0 To theArray.GetUpperBound(0)
                    If theArray(I).IndexOf("trnApproved") <> -1 Then
                        Exit For
                    End If
                Next I
                CreditAuthDetail.ErrNumber = -1

                If I <= theArray.GetUpperBound(0) Then
                    theElement = theArray(I)
                    ' Under Option Strict Off the value text is compared numerically with 1. So
                    ' trnApproved=1 gives 0, trnApproved=0 gives -1, and a missing key also leaves
                    ' -1.
                    CreditAuthDetail.ErrNumber = IIf(theElement.Substring(theElement.IndexOf("=") + 1) = 1, 0, -1)
                End If

                For I = 0 To theArray.GetUpperBound(0)
                    If theArray(I).IndexOf("messageText") <> -1 Then
                        Exit For
                    End If
                Next I
                CreditAuthDetail.ErrDescr = ""
                If I <= theArray.GetUpperBound(0) Then
                    theElement = theArray(I)
                    CreditAuthDetail.ErrDescr = theElement.Substring(theElement.IndexOf("=") + 1)
                    ' Each + in the message becomes a space; other encoded characters are left as
                    ' received.
                    CreditAuthDetail.ErrDescr = CreditAuthDetail.ErrDescr.Replace("+", " ")
                End If

                For I = 0 To theArray.GetUpperBound(0)
                    If theArray(I).IndexOf("authCode") <> -1 Then
                        Exit For
                    End If
                Next I
                ' A missing authCode or trnId falls back to NO_AUTH, whereas the VERISIGN case
                ' leaves missing values empty.
                CreditAuthDetail.authNumber = "NO_AUTH"
                If I <= theArray.GetUpperBound(0) Then
                    theElement = theArray(I)
                    CreditAuthDetail.authNumber = theElement.Substring(theElement.IndexOf("=") + 1)
                End If

                For I = 0 To theArray.GetUpperBound(0)
                    If theArray(I).IndexOf("trnId") <> -1 Then
                        Exit For
                    End If
                Next I
                CreditAuthDetail.PNRef = "NO_AUTH"
                If I <= theArray.GetUpperBound(0) Then
                    theElement = theArray(I)
                    CreditAuthDetail.PNRef = theElement.Substring(theElement.IndexOf("=") + 1)
                End If


        End Select
    End Sub

    ''' <summary>
    ''' Loads the config file from the application base directory and keeps its appSettings
    ''' collection. getAuth and doVoid read TSSDBasePath from that collection, so both rely on this
    ''' load having worked.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'GET ALL THE PARMS FOR MTGlobals
        myConfigFile.OpenConfig(appPath & "ZALVINIA.config")

        myAppSettingsCollection = myConfigFile.appSettingsCollection

    End Sub

End Class
