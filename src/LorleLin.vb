Module LorleLin
    Public glbDonorAmt As Decimal
    Public glbDonorCampID As Integer
    Public CanDoDonor As Boolean = False
    Public TSSFREE As Integer

    Public useLanguage As String = ""
    Public STATEStr As String
    Public ZIPPOSTALStr As String
    Public useTRACK2 As Boolean = False
    Public glbAutoFillCreditCard As Boolean = True
    Public glbRptLogo As String
    Public glbCustComment As String

    'this is to set the value from the config file
    Public isOTFPKG As Boolean
    Public OTFListMAX As Integer
    Public OTFList(25) As String
    Public DONOTSET_PAPERSIZE As Boolean
    Public showCreditCard As Boolean
    Public useROW_SEAT_Words As Boolean
    Public usePO_Words As Boolean

    ''' <summary>
    ''' Indices 0 to 55, so 56 slots each; numbers and amounts share the same index.
    ''' </summary>
    Public GCardNumbers(55) As String
    Public GCardAmounts(55) As Decimal
    Public GCardAmount As Decimal

    Public XL As Object

    Public XLsheet As Excel.Worksheet
    'THIS IS THE ADDITIONAL CHARGE ID TO BE USED (FROM GLOBAL VARIABLES)
    Public glbAddChg As Integer
    Public glbCheckNumber As String
    Public glbARCDate As Date

    Public CompleteTheSale As Boolean
    Public AmountTendered As String

    Public origAmount As Decimal
    Public discCoupon As String
    Public DiscountValue As String
    Public discData(255) As String

    'PROCESS VARIABLES
    Public doingCancel As Integer
    Public doingXCHG As Integer
    Public doingRePrint As Integer
    Public doingConvert As Integer
    Public doingRefund As Integer
    '*****************************************************************
    '*CC VARIABLES                                                   *
    '*****************************************************************
    Public CardSwipeFEEWaive As Integer

    Public Structure creditCardData
        Public authNumber As String
        Public PNRef As String
        Public ErrNumber As Integer
        Public ErrDescr As String
    End Structure
    Public CreditAuthDetail As creditCardData

    Public CustIDText As Integer
    '*****************************************************************
    '*                                                               *
    '*****************************************************************
    Public Structure ctlImage_Type
        Public Tag As String
        Public Left As Integer    'the original left position of object
        Public Top As Integer    'the original top position of object
        Public CustomerID As Long    'reference for reconnecting a db
        Public KnownAs As String
        Public SectionID As Integer
        Public PrModel As Integer
        Public PriceQuote As String
        Public RC As String
    End Structure
    ''' <summary>
    ''' Indices 0 to 10800, so 10801 entries.
    ''' </summary>
    Public ctlImage(10800) As ctlImage_Type
    Public ctlImageCount As Integer
    Public glbCustomerID As Long

    '*****************************************************************
    '*GIFTCARD's global variables and constants                      *
    '*****************************************************************
    '*transaction reference for ptCard.dbo.TicketPurcahseDetail.TransactionID
    Public Const OriginalGiftCardPurchase As Integer = 0
    Public Const GiftCardDeduction As Integer = 1
    Public Const GiftCardAddition As Integer = 2
    Public Const GiftCardReDeemed As Integer = 3
    Public Const GiftCardReDuction As Integer = 4

    'GIFTCARE TRANSACTION CODES
    Public Const SOLD_GC As String = "50"
    Public Const REDEEM_GC As String = "55"
    Public Const REDUCED_GC As String = "56"
    Public Const COMP_GC As String = "57"
    Public Const ADD_GC As String = "58"
    Public Const CANCEL_GC As String = "59"

    Public GCComp As Int32
    Public GCardCount As Integer

    'PROGRAM_VARIABLES_FOR_PROJECT
    Public comingFrom As String    'form comming from
    Public fromMainMenu As Boolean

    'SYSTEM_ADMIN_VARIABLES
    Public gAdminPword As String
    'searchLastName - FOR PRINT TICKET
    Public searchLastName As String
    'searchFirstName - FOR PRINT TICKET and RePrint ticket vs Exchange ticket
    Public searchFirstName As String

    Public MediaIndex As Integer

    Public ShiftIsDown As Boolean
    Public waitForMe As Boolean

    Public glbCardType As String
    Public glbHouseNumber As String
    Public glbZipCode As String
    Public glbCID As String

    '*****************************************************************
    '*CC VARIABLES                                                   *
    '*****************************************************************
    Public ServiceChargeValue As String

    'SET CREDIT CARD EXPIRE DATE TO YYMM FOR CREDIT CARD TRANSACTION
    Public creditCardNumber As String
    Public CreditCardExpires As String

    Public TRACK_2 As String


    'THIS GLOBAL VARIABLE IS USED TO KEEP THE SERVICE CHARGE NAMES FOR RETRIEVING THE $ VALUE OF EACH
    Public glbAlwaysFee As Decimal
    Public glbAlwaysFeeType As String
    Public glbMailingFee As Decimal


    Public IM_LRPAC As Boolean
    ' One client's variant (Golden Age pass, gold cards...); nothing sets it, so the plain path runs.
    Public IM_PELRADOR As Boolean = False

    Public ignoreThis As Boolean
    'this is for SelfHelp
    Public MAXHelpFileID As Integer
    Public glbEnvTicketID As Integer
    Public doGiftCard As Integer
    Public glbLoginName As String
    Public Const USER_LEVEL = 0
    Public Const ADMIN_LEVEL = 1
    Public LoginLevel As Integer

    Public thisProject As String

    Public Const mnuProjectsStart = 8
    Public Const mnuSelfHelpStart = 3
    Public MAXMainMenuItems As Integer

    Public MFLOffset As Double
    Public MFTOffset As Double
    Public MFOrientation As String

    'THIS IS THE MASS MAPPED DRIVE
    '\\SERVER_NAME_HERE\ptCard
    Public driveMap As String

    Public myConfigFile As New ConfigFile
    'GLOBAL IMAGE GET
    Public theDBClass As New DBClass
    '
    Public myAppSettingsCollection As ConfigFile.AppSettings

    Private AppPath As String

    'SEAT STATUS VALUES
    Public Const AVAIL As String = "0"
    Public Const AISLE As String = "1"
    Public Const REMOVE As String = "2"
    Public Const ADA As String = "3"
    Public Const TEMP_HOLD As String = "4"
    Public Const SOLD As String = "9"
    Public Const COMP_SEAT As Integer = 5
    Public Const HOUSE_SEAT As Integer = 6
    Public Const RESERVED_SEAT As Integer = 7
    Public Const OBS As String = "8"
    Public Const SOLD_DB As Integer = 9
    Public Const TEMPORARY_HOLD As Integer = -9
    Public Const COMP_SEAT_DB As Integer = -99
    Public Const HOUSE_SEAT_DB As Integer = -98
    Public Const RESERVED_SEAT_DB As Integer = -97
    Public Const GOLD_SEAT_DB As Integer = -96
    ''' <summary>
    ''' Financials.PurchCategory values the Show &amp; Performance Sales Activity report selects by.
    ''' </summary>
    Public Enum PURCHCAT
        WEBSALE = SOLD_DB
        COMPSELL = COMP_SEAT_DB
        HOUSESELL = HOUSE_SEAT_DB
        RESERVE = RESERVED_SEAT_DB
    End Enum
    Public Const MAXROW As Integer = 36
    Public Const MAXCOL As Integer = 75
    Public Const theCUSTOMERDB As Integer = 0
    Public Const thePROJECTDB As Integer = 1

    'These are just used to identify objects on the ticket for which special processing needs to be performed in Get...() and Save...Obj().
    'Some object types need special processing.
    'We need to generate barcodes and insert the # sold tickets on the press results confirm form.
    Public Const objTypeShowName As Integer = 1
    Public Const objTypePerformanceDate As Integer = 2
    Public Const objTypeSeat As Integer = 3
    Public Const objTypePerformanceTime As Integer = 4
    Public Const objTypeTheaterSection As Integer = 5
    Public Const objTypeTicketAmount As Integer = 6
    Public Const objTypeCustName As Integer = 7
    Public Const objTypeCustAddr1 As Integer = 8
    Public Const objTypeCustAddr2 As Integer = 9
    Public Const objTypeCustCityState As Integer = 10
    Public Const objTypeCustZip As Integer = 11
    Public Const objTypeTextBox As Integer = 12
    Public Const objTypeAisleIndicator As Integer = 13
    Public Const objTypeCardNumber As Integer = 14
    Public Const objTypeThisIsYourReceipt As Integer = 15
    Public Const objTypePrModelDesc As Integer = 16
    Public Const objTypePerfDateShort As Integer = 17
    Public Const objTypeSFT1 As Integer = 18
    Public Const objTypeSFT2 As Integer = 19
    Public Const objTypeSFT3 As Integer = 20
    Public Const objTypeSFT4 As Integer = 21
    Public Const objTypeLastNameOnly As Integer = 22
    Public Const objTypeServiceCharge As Integer = 23
    Public Const objTypeImage As Integer = 24
    Public Const objTypePrCatDesc As Integer = 25
    Public Const objTypeBarCode As Integer = 26
    Public Const objTypePKGTextBox As Integer = 27
    Public Const objTypePKGAllocAmt As Integer = 28

    'ARRAY to hold menu's for the HELP Screen also
    Public selfHelpArray(9, 2) As String

    Public canSellFastSale As Boolean = True

    ' Is the Host Rushcard card active?
    Public canSellHRC As Boolean = True

    ' Can we sell Golden Age passes as well
    Public AllowGoldenAgePass As Boolean

    Public Function doImageGet(ByRef theBox As PictureBox, ByVal ttID As Integer) As Boolean
        Dim myImage As Byte()
        Dim TRet As Boolean = False
        Dim rsImage As New DataSet
        rsImage = theDBClass.getGlbDataset("MT_DBases\Tickets.mdb", "SELECT objImage, objLocationX, objLocationY, objSizeWidth, objSizeHeight FROM [Tickets] WHERE [objTypeID] = " & objTypeImage & " and [TicketTemplateID]=" & ttID)
        If Not rsImage Is Nothing Then
            If rsImage.Tables(0).Rows.Count <> 0 Then
                Dim objDataAsObject As Object = rsImage.Tables(0).Rows(0)(0)
                ' objImage must hold binary data; a DBNull there makes DirectCast throw. Only the
                ' first matching row is used.
                myImage = DirectCast(objDataAsObject, Byte())
                If Not myImage Is Nothing Then
                    Dim ret As New System.IO.MemoryStream
                    ret.Write(myImage, 0, myImage.Length)
                    'Read the content of Stream to the buffer
                    ret.Position = 0
                    ' The stream is left open because GDI+ needs it for the life of an Image made
                    ' from a stream.
                    theBox.Image = Image.FromStream(ret)
                    theBox.Width = CInt(rsImage.Tables(0).Rows(0)("objSizeWidth"))
                    theBox.Height = CInt(rsImage.Tables(0).Rows(0)("objSizeHeight"))
                    theBox.Left = CInt(rsImage.Tables(0).Rows(0)("objLocationX"))
                    theBox.Top = CInt(rsImage.Tables(0).Rows(0)("objLocationY"))
                    ' A relative path, so the file lands in the process's current directory.
                    theBox.Image.Save("ticketLOGO")
                    TRet = True
                End If
            End If
        End If
        Return TRet
    End Function

    Public Function InThisQuad(ByVal thisQuad As Integer, ByVal theIndex As Integer) As Boolean
        Dim tq As Integer
        Dim ret As Boolean = False

        ' Characters 1 to 3 of RC are read as a number and split into bands of 36: 0-36 is quad 0,
        ' 37-72 quad 1, 73-108 quad 2, 109 and up quad 3. Example: "R045" gives 45, quad 1. RC
        ' needs at least 4 characters or Substring throws; non-numeric text gives 0, quad 0.
        If Val(ctlImage(theIndex).RC.Substring(1, 3)) >= 109 Then
            tq = 3
        ElseIf Val(ctlImage(theIndex).RC.Substring(1, 3)) >= 73 Then
            tq = 2
        ElseIf Val(ctlImage(theIndex).RC.Substring(1, 3)) >= 37 Then
            tq = 1
        Else
            tq = 0
        End If

        If tq = thisQuad Then ret = True
        Return ret
    End Function

    Public Function UpdateConfig(ByVal Key As String, ByVal Value As String) As Boolean
        UpdateConfig = True
        Try
            ' Fails, returning False, if Init has not set myAppSettingsCollection or the update or
            ' save throws.
            myAppSettingsCollection.Update(Key, Value)
            myAppSettingsCollection.Save()
        Catch ex As Exception
            UpdateConfig = False
        End Try
    End Function

    Public Function Init() As Boolean
        ' Initialize the app.

        Dim thisError As String
        ' Reset first so a missing or non-numeric setting leaves 0.
        CardSwipeFEEWaive = 0

        'BE CAREFUL ## ##########
        'IM_LRPAC will force the ZipCode to 5 characters (long zips will be only 5 digits)
        '## ##########
        IM_LRPAC = False

        'Init_Init Function.  This can get called multiple times during the course of the app's existence.
        Try
            AppPath = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
            'config file
            myConfigFile.OpenConfig(AppPath & "ZALVINIA.config")
            myAppSettingsCollection = myConfigFile.appSettingsCollection
        Catch ex As Exception
            MsgBox("There was an error opening the CONFIG file: " & ex.Message, MsgBoxStyle.Exclamation, "Sorry")
            Return False
        End Try

        useLanguage = ""
        Try
            useLanguage = myAppSettingsCollection.Item("language").Value
        Catch ex As Exception
            MsgBox("There was an error reading the LANGUAGE: " & ex.Message)
            MsgBox("LANGUAGE DEFAULTED TO: ENGLISH")
        End Try
        ' Only GERMAN maps to a culture; ENGLISH, anything else, or a missing value all give ""
        ' (default culture).
        Select Case useLanguage.ToUpper
            Case "ENGLISH"
                useLanguage = ""
            Case "GERMAN"
                useLanguage = "de-DE"
            Case Else
                useLanguage = ""
        End Select

        Try
            CardSwipeFEEWaive = CInt(myAppSettingsCollection.Item("CardSwipeFEEWaive").Value)
        Catch ex As Exception

        End Try

        'VARS TO USE FOR STATE AND ZIPCODE or PROVENCE AND POSTAL CODES
        STATEStr = "State"
        ZIPPOSTALStr = "Zip"
        Try
            ' Any value not starting with T switches to Prov/Postal; a missing or empty value
            ' leaves State/Zip.
            If myAppSettingsCollection.Item("useSTATE").Value.Substring(0, 1).ToUpper <> "T" Then
                STATEStr = "Prov"
                ZIPPOSTALStr = "Postal"
            End If
        Catch ex As Exception

        End Try

        'USE EXACTLY 5 NUMBER FOR ZIP-CODE
        Try
            'IM_LRPAC is used to make the zipcodes 5 charactors long
            If myAppSettingsCollection.Item("IMLRPAC").Value.ToString.ToUpper.Substring(0, 1) = "T" Then
                IM_LRPAC = True
            End If
        Catch ex As Exception

        End Try

        'this is the start date to be used for historical ARC reports (if used)
        glbARCDate = #01/01/2007#

        Try
            ' The string converts to Date implicitly using the current culture; on failure the
            ' default above stays.
            glbARCDate = myAppSettingsCollection.Item("reportARCDate").Value
        Catch ex As Exception
            '**** IF AN ERROR HAPPENED THEN THE VALUE IS DEFAULTED TO #01/01/2007# 
        End Try

        'This is the mass mapper drive.
        'Be sure to set mass mapper to (drive:) \\server\transdirectory\ptCard
        driveMap = myAppSettingsCollection.Item("driveMap").Value
        ' Callers append paths starting with "\", so a trailing backslash is removed. driveMap is
        ' read outside any Try: a missing or empty setting throws out of Init.
        If driveMap.Substring(driveMap.Length - 1) = "\" Then
            driveMap = driveMap.Substring(0, driveMap.Length - 1)
        End If
        'MARGIN FROM LEFT
        MFLOffset = 0.0
        Try
            ' The setting is in inches; 1440 twips per inch, so 0.25 becomes 360.
            MFLOffset = CDbl(myAppSettingsCollection.Item("offsetFromLeft").Value) * 1440
        Catch ex As Exception

        End Try
        'MARGIN FROM TOP
        MFTOffset = 0.0
        Try
            MFTOffset = CDbl(myAppSettingsCollection.Item("offsetFromTop").Value) * 1440
        Catch ex As Exception

        End Try
        'MARGIN ORIENTATION
        MFOrientation = "LANDSCAPE"
        Try
            MFOrientation = myAppSettingsCollection.Item("Orientation").Value
        Catch ex As Exception

        End Try
        'THIS IS A SETTING TO USE ROW_WORD OR JUST THE CHARACTOR (since users like to change the rows??)
        useROW_SEAT_Words = False
        Try
            useROW_SEAT_Words = CBool(myAppSettingsCollection.Item("useROW_SEAT_Words").Value)
        Catch ex As Exception

        End Try

        'This is the PO_NUMBER adding all trans. with this PO number
        usePO_Words = False
        Try
            usePO_Words = CBool(myAppSettingsCollection.Item("usePO_Words").Value)
        Catch ex As Exception

        End Try

        'Able to sell single seat via CreditCardTEST page
        showCreditCard = True
        Try
            showCreditCard = CBool(myAppSettingsCollection.Item("showCreditCard").Value)
        Catch ex As Exception

        End Try

        'Able to set the paper size to be used set in Windows (printer setup)
        DONOTSET_PAPERSIZE = False
        Try
            If myAppSettingsCollection.Item("DONOTSET_PAPERSIZE").Value.ToUpper.Substring(0, 1) = "T" Then
                DONOTSET_PAPERSIZE = True
            End If
        Catch ex As Exception

        End Try
        glbRptLogo = "NONE"
        Try
            'This should be a full path setting pointing to the root path of MT_DBases in the \\server\ptCard directory. 
            glbRptLogo = myAppSettingsCollection.Item("reportLogoImage").Value

            ' "NONE" marks no logo for both a missing and an empty setting. The path keeps its case,
            ' which a case-sensitive file system needs.
            If glbRptLogo = "" Then glbRptLogo = "NONE"
        Catch ex As Exception

        End Try
        glbAutoFillCreditCard = True
        Try
            glbAutoFillCreditCard = CBool(myAppSettingsCollection.Item("autoFillCreditCard").Value)
        Catch ex As Exception
            '**** IF AN ERROR HAPPENED THEN THE VALUE IS DEFAULTED TO #TRUE# 
        End Try


        'Determine whether swipe is enabled
        useTRACK2 = False
        Try
            ' Only text that converts to Boolean is accepted; anything else throws and leaves
            ' False.
            useTRACK2 = myAppSettingsCollection.Item("useTRACK2").Value
        Catch ex As Exception

        End Try

        '*****************************************************************
        '*This is to determine weather to connect DONOR DATABASE or not  *
        '*****************************************************************
        CanDoDonor = False
        thisError = driveMap & "\MT_DBases\ZALVINIADonor.mdb"
        ' The donor features depend only on this file existing under driveMap.
        If System.IO.File.Exists(thisError) Then CanDoDonor = True

        'Open the Customer database
        If Not theDBClass.CustomerDBConnect Then
            MsgBox("There was an error connecting to the Customer Database: " & theDBClass.DBErrorString, MsgBoxStyle.Exclamation, "Sorry")
            Return False
        End If

        'Open the transaction database

        If Not theDBClass.TransDBConnect Then
            MsgBox("There was an error connecting to the Transaction Database: " & theDBClass.DBErrorString, MsgBoxStyle.Exclamation, "Sorry")
            Return False
        End If
        Return True


    End Function

    Public Sub getSelfHelp()
        Dim k As Integer

        MAXHelpFileID = 0

        ' Rows 0 to 8 only; row 9 and column 2 of selfHelpArray are not touched here.
        For k = 0 To 8
            selfHelpArray(k, 0) = ""
            selfHelpArray(k, 1) = ""
        Next

        For k = 0 To 8
            Try
                ' Keys are 1-based, Help_Description_1 to Help_Description_9. A missing key skips
                ' the rest of that entry, so a description may be set while its file stays "".
                selfHelpArray(k, 0) = myAppSettingsCollection.Item("Help_Description_" & k + 1).Value
                selfHelpArray(k, 1) = myAppSettingsCollection.Item("Help_File_" & k + 1).Value
                ' Set before the file check, so an entry blanked below still counts toward
                ' MAXHelpFileID.
                If selfHelpArray(k, 1) <> "" Then MAXHelpFileID = k + 1
                If selfHelpArray(k, 1) <> "" Then
                    'look for file along path
                    If Not System.IO.File.Exists(selfHelpArray(k, 1)) Then
                        MsgBox("It appears the Self-Help file: " & vbCrLf & vbCrLf & selfHelpArray(k, 1) & vbCrLf & vbCrLf & "is missing..." & vbCrLf & "Please check your ZALVINIA.config file.", MsgBoxStyle.Information, "Sorry")
                        selfHelpArray(k, 1) = ""
                        selfHelpArray(k, 0) = ""
                    End If
                End If
            Catch ex As Exception

            End Try

        Next
    End Sub
    '###########################################
    'determine which processes can actually occur
    Public Sub validOperations()
        Dim thePswdStr As String
        Dim theExpires As String
        Dim theRenewalKeyStr As String
        Dim myCypher As New cypher
        Dim renDT As Date
        Dim theNow As Date
        Dim rsGet As New DataSet
        Dim newKey As String

        'THIS WILL OPEN ZALVINIA_FREE if 'rk' on renewal key is PLUS_ then ZALVINIA_FREE is limited by ticket count
        'if 'rk' is true the ZALVINIA will run as ZALVINIA_PRO, if false, ZALVINIA_FREE
        'do not change this field in the database...even with the password
        TSSFREE = 0
        'open THE_KEY table

        rsGet = New DataSet
        rsGet = theDBClass.getDataset(theCUSTOMERDB, "TheKey", "")
        If theDBClass.DBErrorString <> "" Then
            MsgBox("There was an error retrieving the THE_KEY: " & theDBClass.DBErrorString, MsgBoxStyle.Information, "Sorry")
            Exit Sub
        End If
        If Not rsGet Is Nothing AndAlso rsGet.Tables(0).Rows.Count <> 0 Then
            'got something from the dataset
            If Not rsGet.Tables(0).Rows(0)("AccessCode") Is DBNull.Value Then
                thePswdStr = myCypher.DecryptString(rsGet.Tables(0).Rows(0)("AccessCode"), "YOUR_CRYPT_KEY", "YOUR_CRYPT_IV")
            Else
                thePswdStr = ""
            End If

            If Not rsGet.Tables(0).Rows(0)("RenewalKey") Is DBNull.Value Then
                theRenewalKeyStr = myCypher.DecryptString(rsGet.Tables(0).Rows(0)("RenewalKey"), "YOUR_CRYPT_KEY", "YOUR_CRYPT_IV")
            Else
                theRenewalKeyStr = ""
            End If
            ' Checked before the FREE test, so this key enables everything whatever the access
            ' code holds.
            If theRenewalKeyStr = "YOUR_ALWAYS_VALID_KEY" Then
                TSSFREE = -1    'PRO all functions are enabled
                Exit Sub
            End If

            ' Both values must be exactly "FREE"; TSSFREE stays 0 and no key is written.
            If thePswdStr = "FREE" And theRenewalKeyStr = "FREE" Then
                'client do not receive support
                'access code is FREE and renswal key is FREE
                Exit Sub
            End If

            'check to see if rk=PLUS_
            If theRenewalKeyStr.IndexOf("PLUS_") <> -1 Then TSSFREE = 1

            ' The key must be "<name>=<date>"; without an "=" the stored key is replaced by a
            ' grace key and TSSFREE stays at its current value.
            Dim idx As Integer = theRenewalKeyStr.IndexOf("=")
            If idx = -1 Then
                MsgBox("Your renewal key appears to be corrupted!" & vbCrLf & vbCrLf & "A 2-week grace period key will be created." & vbCrLf & vbCrLf & "Please contact Fabrikam Ticketing for a new key.", MsgBoxStyle.Critical, "Warning!")
                ' Day number plus 15 is passed to DateSerial, which rolls past the month end, e.g.
                ' day 20 of a 30-day month becomes day 5 of the next month. The written text
                ' "TempKey=<month name> <day>,<year>" is the form parsed back by IsDate/CDate and
                ' the "TempKey" prefix test.
                newKey = "TempKey=" & Format(DateSerial(CInt(Format(Now, "yy")), CInt(Format(Now, "MM")), CInt(Format(Now, "dd") + 15)), "MMMM dd,yyyy")
                ' Quotes in the cipher text are doubled so it stays inside the SQL string literal.
                ' The UPDATE has no WHERE, so every row of TheKey is set, while reading uses only
                ' row 0.
                theDBClass.doCustomerExecute("UPDATE [TheKey] SET [RenewalKey]='" & myCypher.EncryptString(newKey, "YOUR_CRYPT_KEY", "YOUR_CRYPT_IV").Replace("'", "''") & "'")
                Exit Sub
            End If

            'if TSSFREE is ON, then turn OFF LoginLevel to SuperVisor/AddTicket level
            'make the change to 5 from 4 for plus sign
            If TSSFREE = 1 Then idx += 5

            theExpires = theRenewalKeyStr.Substring(idx + 1)

            If Not IsDate(theExpires) Then
                MsgBox("Your renewal key appears to be corrupted!" & vbCrLf & vbCrLf & "A 2-week grace period key will be created." & vbCrLf & vbCrLf & "Please contact Fabrikam Ticketing for a new key.", MsgBoxStyle.Critical, "Warning!")
                newKey = "TempKey=" & Format(DateSerial(CInt(Format(Now, "yy")), CInt(Format(Now, "MM")), CInt(Format(Now, "dd") + 15)), "MMMM dd,yyyy")
                theDBClass.doCustomerExecute("UPDATE [TheKey] SET [RenewalKey]='" & myCypher.EncryptString(newKey, "YOUR_CRYPT_KEY", "YOUR_CRYPT_IV").Replace("'", "''") & "'")
                Exit Sub
            End If

            renDT = CDate(theExpires)
            theNow = Now()

            ' idx may have been pushed 5 past the "=" for a PLUS_ key, so the prefix here is then
            ' longer than "TempKey" and never matches it; only plain keys reach the grace-period
            ' branch.
            If theRenewalKeyStr.Substring(0, idx) = "TempKey" Then
                'THIS IS THE FIRST TIME THE CLIENT IS STARTING to use ticket-Source

                If theNow > renDT Then
                    MsgBox("Your renewal grace period has expired. Please contact Fabrikam Ticketing to continue 'ZALVINIA-PRO' operation.", MsgBoxStyle.Critical, "Sorry")
                    TSSFREE = 0
                    Exit Sub
                Else
                    MsgBox("You are operating under a grace period (temporary) key. Please contact Fabrikam Ticketing for a renewal key.", MsgBoxStyle.Critical, "Warning!")
                End If
            Else
                ' Recomputed because idx may have been shifted by 5 above; the access-code
                ' comparison needs the name part before the "=" only.
                idx = theRenewalKeyStr.IndexOf("=")
                'test the key to the AccessCode
                If thePswdStr <> theRenewalKeyStr.Substring(0, idx) Then
                    MsgBox("Your 'access code' is either missing or has been tampered with, a grace period key will be created." & vbCrLf & vbCrLf & "Please contact Fabrikam Ticketing for an 'access code' and renewal key.", MsgBoxStyle.Critical, "Warning!")
                    newKey = "TempKey=" & Format(DateSerial(CInt(Format(Now, "yy")), CInt(Format(Now, "MM")), CInt(Format(Now, "dd") + 15)), "MMMM dd,yyyy")
                    theDBClass.doCustomerExecute("UPDATE [TheKey] SET [RenewalKey]='" & myCypher.EncryptString(newKey, "YOUR_CRYPT_KEY", "YOUR_CRYPT_IV").Replace("'", "''") & "'")
                End If

                If theNow > renDT Then
                    MsgBox("Your renewal key has expired. A 2-week grace period key will be created. Please contact Fabrikam Ticketing for a renewal key.", MsgBoxStyle.Critical, "Warning!")
                    newKey = "TempKey=" & Format(DateSerial(CInt(Format(Now, "yy")), CInt(Format(Now, "MM")), CInt(Format(Now, "dd") + 15)), "MMMM dd,yyyy")
                    theDBClass.doCustomerExecute("UPDATE [TheKey] SET [RenewalKey]='" & myCypher.EncryptString(newKey, "YOUR_CRYPT_KEY", "YOUR_CRYPT_IV").Replace("'", "''") & "'")
                Else
                    TSSFREE = -1    'PRO all functions are enabled
                    Exit Sub
                End If
            End If

        Else
            'no key found
            '**ZALVINIA-Pro will expire in 30 days
            newKey = Format(DateSerial(CInt(Format(Now, "yy")), CInt(Format(Now, "MM")), CInt(Format(Now, "dd") + 30)), "MMMM dd,yyyy")
            MsgBox("There was no renewal key found, a temporary key will be created and will expire on: " & newKey & vbCrLf & vbCrLf & "Please contact Fabrikam Ticketing for a renewal key.", MsgBoxStyle.Critical, "Renewal Key Not Found!")
            newKey = "TempKey=" & newKey
            theDBClass.doCustomerExecute("UPDATE [TheKey] SET [RenewalKey]='" & myCypher.EncryptString(newKey, "YOUR_CRYPT_KEY", "YOUR_CRYPT_IV").Replace("'", "''") & "'")

            'Time expires on 30 days
            TSSFREE = 0
        End If
    End Sub

    Public Function OpenExcelTemplate() As Integer
        Try
            ' Reuses a running Excel instance if there is one; the exception when none is running
            ' is ignored and a new instance is made.
            XL = GetObject(, "Excel.Application")
        Catch ex As Exception

        End Try
        If XL Is Nothing Then XL = New Excel.Application
        XL.Application.Visible = False
        ' True stored in an Integer gives -1.
        OpenExcelTemplate = True
    End Function

    Public Function CloseExcelTemplate() As Integer
        ' Released child first: sheet, then workbook, then the application.
        NAR(XLsheet)
        NAR(XL.ActiveWorkbook)
        NAR(XL)
        XLsheet = Nothing
        XL = Nothing
    End Function

    Public Sub ExcelData(ByVal theCell As String, ByVal theData As String)
        XLsheet.Range(theCell).Value = theData
    End Sub
    Public Sub ExcelDataRange(ByVal theCellStart As String, ByVal theCellEnd As String, ByVal theData(,) As String)
        Try
            ' theData's dimensions must match the range; any failure is swallowed here, unlike
            ' ExcelData.
            XLsheet.Range(theCellStart, theCellEnd).Value = theData
        Catch ex As Exception

        End Try
    End Sub

    Private Sub NAR(ByVal o As Object)
        ' A Nothing argument (e.g. no active workbook) makes ReleaseComObject throw, which is
        ' swallowed here.
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(o)
        Catch ex As Exception
        Finally
            ' This clears only the local copy; callers must set their own variable to Nothing.
            o = Nothing
        End Try
    End Sub

    Public Sub StartDoc(ByVal DocName As String)
        ' Checked first so a missing file shows a message instead of Process.Start throwing.
        If Not System.IO.File.Exists(DocName) Then
            MsgBox("The file (" & DocName & ") could not be found", MsgBoxStyle.Exclamation, "Sorry")
            Exit Sub
        End If
        Dim RunWin As New Process

        RunWin.StartInfo.UseShellExecute = True
        ' Mono's shell execute of a document stops at "Access denied" before it tries the desktop's
        ' opener, so the opener is started itself, given the path with the file system's separators.
        Process.Start("xdg-open", """" & DocName.Replace("\", "/") & """")
    End Sub
    Public Function JetDate(ByVal d As Date) As String
        Return d.ToString("MM/dd/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)
    End Function
End Module
