Option Strict On
Option Explicit On


Namespace My.Resources
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0")>  _
    Friend Class myMessages
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New
        End Sub
        
        '<summary>
        '  Returns the cached ResourceManager instance used by this class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("LorleLin.myMessages", GetType(myMessages).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '<summary>
        '  Overrides the current thread's CurrentUICulture property for all
        '  resource lookups using this strongly typed resource class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property AmountDue() As String
            Get
                Return ResourceManager.GetString("AmountDue", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BillMail2() As String
            Get
                Return ResourceManager.GetString("BillMail2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BillMail3() As String
            Get
                Return ResourceManager.GetString("BillMail3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property billmail4() As String
            Get
                Return ResourceManager.GetString("billmail4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BillMailSame() As String
            Get
                Return ResourceManager.GetString("BillMailSame", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BMErr1() As String
            Get
                Return ResourceManager.GetString("BMErr1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BMErr10() As String
            Get
                Return ResourceManager.GetString("BMErr10", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BMErr11() As String
            Get
                Return ResourceManager.GetString("BMErr11", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BMErr2() As String
            Get
                Return ResourceManager.GetString("BMErr2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BMErr3() As String
            Get
                Return ResourceManager.GetString("BMErr3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BMErr4() As String
            Get
                Return ResourceManager.GetString("BMErr4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BMErr5() As String
            Get
                Return ResourceManager.GetString("BMErr5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BMErr6() As String
            Get
                Return ResourceManager.GetString("BMErr6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BMErr7() As String
            Get
                Return ResourceManager.GetString("BMErr7", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BMErr8() As String
            Get
                Return ResourceManager.GetString("BMErr8", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BMErr9() As String
            Get
                Return ResourceManager.GetString("BMErr9", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BMStr1() As String
            Get
                Return ResourceManager.GetString("BMStr1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BMStr2() As String
            Get
                Return ResourceManager.GetString("BMStr2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CCWarn() As String
            Get
                Return ResourceManager.GetString("CCWarn", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CCWarn1() As String
            Get
                Return ResourceManager.GetString("CCWarn1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property config_err() As String
            Get
                Return ResourceManager.GetString("config_err", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Cont1() As String
            Get
                Return ResourceManager.GetString("Cont1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Cont2() As String
            Get
                Return ResourceManager.GetString("Cont2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Cont3() As String
            Get
                Return ResourceManager.GetString("Cont3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CustDB_Err() As String
            Get
                Return ResourceManager.GetString("CustDB_Err", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CustRpt1() As String
            Get
                Return ResourceManager.GetString("CustRpt1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CustRpt10() As String
            Get
                Return ResourceManager.GetString("CustRpt10", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CustRpt2() As String
            Get
                Return ResourceManager.GetString("CustRpt2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CustRpt3() As String
            Get
                Return ResourceManager.GetString("CustRpt3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CustRpt4() As String
            Get
                Return ResourceManager.GetString("CustRpt4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Custrpt5() As String
            Get
                Return ResourceManager.GetString("Custrpt5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CustRpt6() As String
            Get
                Return ResourceManager.GetString("CustRpt6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CustRpt7() As String
            Get
                Return ResourceManager.GetString("CustRpt7", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CustRpt8() As String
            Get
                Return ResourceManager.GetString("CustRpt8", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CustRpt9() As String
            Get
                Return ResourceManager.GetString("CustRpt9", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DBErr1() As String
            Get
                Return ResourceManager.GetString("DBErr1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrStr1() As String
            Get
                Return ResourceManager.GetString("ErrStr1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrStr10() As String
            Get
                Return ResourceManager.GetString("ErrStr10", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrStr11() As String
            Get
                Return ResourceManager.GetString("ErrStr11", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrStr12() As String
            Get
                Return ResourceManager.GetString("ErrStr12", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrStr13() As String
            Get
                Return ResourceManager.GetString("ErrStr13", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrStr14() As String
            Get
                Return ResourceManager.GetString("ErrStr14", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrStr15() As String
            Get
                Return ResourceManager.GetString("ErrStr15", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrStr16() As String
            Get
                Return ResourceManager.GetString("ErrStr16", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrStr17() As String
            Get
                Return ResourceManager.GetString("ErrStr17", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrStr18() As String
            Get
                Return ResourceManager.GetString("ErrStr18", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrStr2() As String
            Get
                Return ResourceManager.GetString("ErrStr2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrStr3() As String
            Get
                Return ResourceManager.GetString("ErrStr3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrStr4() As String
            Get
                Return ResourceManager.GetString("ErrStr4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrStr5() As String
            Get
                Return ResourceManager.GetString("ErrStr5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrStr6() As String
            Get
                Return ResourceManager.GetString("ErrStr6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrStr7() As String
            Get
                Return ResourceManager.GetString("ErrStr7", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrStr8() As String
            Get
                Return ResourceManager.GetString("ErrStr8", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrStr9() As String
            Get
                Return ResourceManager.GetString("ErrStr9", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERRSTRING1() As String
            Get
                Return ResourceManager.GetString("ERRSTRING1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property goodbye() As String
            Get
                Return ResourceManager.GetString("goodbye", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property goodbye2() As String
            Get
                Return ResourceManager.GetString("goodbye2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HNum1() As String
            Get
                Return ResourceManager.GetString("HNum1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HNum2() As String
            Get
                Return ResourceManager.GetString("HNum2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Key_Err() As String
            Get
                Return ResourceManager.GetString("Key_Err", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Lbls1() As String
            Get
                Return ResourceManager.GetString("Lbls1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Lbls2() As String
            Get
                Return ResourceManager.GetString("Lbls2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Lbls3() As String
            Get
                Return ResourceManager.GetString("Lbls3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Lbls4() As String
            Get
                Return ResourceManager.GetString("Lbls4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Lbls5() As String
            Get
                Return ResourceManager.GetString("Lbls5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LblsErr1() As String
            Get
                Return ResourceManager.GetString("LblsErr1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LblsErr2() As String
            Get
                Return ResourceManager.GetString("LblsErr2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LblsErr3() As String
            Get
                Return ResourceManager.GetString("LblsErr3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LblsErr4() As String
            Get
                Return ResourceManager.GetString("LblsErr4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LblsErr5() As String
            Get
                Return ResourceManager.GetString("LblsErr5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LblsErr6() As String
            Get
                Return ResourceManager.GetString("LblsErr6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LblsErr7() As String
            Get
                Return ResourceManager.GetString("LblsErr7", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Mark1() As String
            Get
                Return ResourceManager.GetString("Mark1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Mark2() As String
            Get
                Return ResourceManager.GetString("Mark2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Mark3() As String
            Get
                Return ResourceManager.GetString("Mark3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Mark4() As String
            Get
                Return ResourceManager.GetString("Mark4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Merch1() As String
            Get
                Return ResourceManager.GetString("Merch1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Merch10() As String
            Get
                Return ResourceManager.GetString("Merch10", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Merch11() As String
            Get
                Return ResourceManager.GetString("Merch11", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Merch12() As String
            Get
                Return ResourceManager.GetString("Merch12", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Merch2() As String
            Get
                Return ResourceManager.GetString("Merch2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Merch3() As String
            Get
                Return ResourceManager.GetString("Merch3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Merch4() As String
            Get
                Return ResourceManager.GetString("Merch4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Merch5() As String
            Get
                Return ResourceManager.GetString("Merch5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Merch6() As String
            Get
                Return ResourceManager.GetString("Merch6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Merch7() As String
            Get
                Return ResourceManager.GetString("Merch7", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Merch8() As String
            Get
                Return ResourceManager.GetString("Merch8", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Merch9() As String
            Get
                Return ResourceManager.GetString("Merch9", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NetDOWN() As String
            Get
                Return ResourceManager.GetString("NetDOWN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property noFind1() As String
            Get
                Return ResourceManager.GetString("noFind1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OTF1() As String
            Get
                Return ResourceManager.GetString("OTF1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OTF2() As String
            Get
                Return ResourceManager.GetString("OTF2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OTF3() As String
            Get
                Return ResourceManager.GetString("OTF3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property p1() As String
            Get
                Return ResourceManager.GetString("p1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property p2() As String
            Get
                Return ResourceManager.GetString("p2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property p3() As String
            Get
                Return ResourceManager.GetString("p3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property p4() As String
            Get
                Return ResourceManager.GetString("p4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property p5() As String
            Get
                Return ResourceManager.GetString("p5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property p6() As String
            Get
                Return ResourceManager.GetString("p6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property p7() As String
            Get
                Return ResourceManager.GetString("p7", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PassErr() As String
            Get
                Return ResourceManager.GetString("PassErr", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property pay1() As String
            Get
                Return ResourceManager.GetString("pay1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Pay10() As String
            Get
                Return ResourceManager.GetString("Pay10", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property pay11() As String
            Get
                Return ResourceManager.GetString("pay11", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Pay12() As String
            Get
                Return ResourceManager.GetString("Pay12", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property pay13() As String
            Get
                Return ResourceManager.GetString("pay13", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property pay14() As String
            Get
                Return ResourceManager.GetString("pay14", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Pay15() As String
            Get
                Return ResourceManager.GetString("Pay15", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Pay16() As String
            Get
                Return ResourceManager.GetString("Pay16", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Pay17() As String
            Get
                Return ResourceManager.GetString("Pay17", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Pay18() As String
            Get
                Return ResourceManager.GetString("Pay18", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Pay19() As String
            Get
                Return ResourceManager.GetString("Pay19", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property pay2() As String
            Get
                Return ResourceManager.GetString("pay2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property pay20() As String
            Get
                Return ResourceManager.GetString("pay20", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Pay21() As String
            Get
                Return ResourceManager.GetString("Pay21", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Pay22() As String
            Get
                Return ResourceManager.GetString("Pay22", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Pay23() As String
            Get
                Return ResourceManager.GetString("Pay23", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property pay3() As String
            Get
                Return ResourceManager.GetString("pay3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property pay4() As String
            Get
                Return ResourceManager.GetString("pay4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property pay5() As String
            Get
                Return ResourceManager.GetString("pay5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Pay6() As String
            Get
                Return ResourceManager.GetString("Pay6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Pay7() As String
            Get
                Return ResourceManager.GetString("Pay7", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Pay8() As String
            Get
                Return ResourceManager.GetString("Pay8", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property pay9() As String
            Get
                Return ResourceManager.GetString("pay9", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Ref1() As String
            Get
                Return ResourceManager.GetString("Ref1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Ref2() As String
            Get
                Return ResourceManager.GetString("Ref2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Ref3() As String
            Get
                Return ResourceManager.GetString("Ref3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Ref4() As String
            Get
                Return ResourceManager.GetString("Ref4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Ref5() As String
            Get
                Return ResourceManager.GetString("Ref5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Ref6() As String
            Get
                Return ResourceManager.GetString("Ref6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Ref7() As String
            Get
                Return ResourceManager.GetString("Ref7", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Ref8() As String
            Get
                Return ResourceManager.GetString("Ref8", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RenewErr1() As String
            Get
                Return ResourceManager.GetString("RenewErr1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RenewErr2() As String
            Get
                Return ResourceManager.GetString("RenewErr2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RenewErr3() As String
            Get
                Return ResourceManager.GetString("RenewErr3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RenewErr4() As String
            Get
                Return ResourceManager.GetString("RenewErr4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RenewErr5() As String
            Get
                Return ResourceManager.GetString("RenewErr5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RenewErr6() As String
            Get
                Return ResourceManager.GetString("RenewErr6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RenewErr7() As String
            Get
                Return ResourceManager.GetString("RenewErr7", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RenewErr8() As String
            Get
                Return ResourceManager.GetString("RenewErr8", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RenewErr9() As String
            Get
                Return ResourceManager.GetString("RenewErr9", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Reprint1() As String
            Get
                Return ResourceManager.GetString("Reprint1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Reprint2() As String
            Get
                Return ResourceManager.GetString("Reprint2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RePrint3() As String
            Get
                Return ResourceManager.GetString("RePrint3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RePrint4() As String
            Get
                Return ResourceManager.GetString("RePrint4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rLbl1() As String
            Get
                Return ResourceManager.GetString("rLbl1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl10() As String
            Get
                Return ResourceManager.GetString("rlbl10", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl11() As String
            Get
                Return ResourceManager.GetString("rlbl11", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl12() As String
            Get
                Return ResourceManager.GetString("rlbl12", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl13() As String
            Get
                Return ResourceManager.GetString("rlbl13", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl14() As String
            Get
                Return ResourceManager.GetString("rlbl14", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl15() As String
            Get
                Return ResourceManager.GetString("rlbl15", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl16() As String
            Get
                Return ResourceManager.GetString("rlbl16", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl17() As String
            Get
                Return ResourceManager.GetString("rlbl17", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl18() As String
            Get
                Return ResourceManager.GetString("rlbl18", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl19() As String
            Get
                Return ResourceManager.GetString("rlbl19", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl2() As String
            Get
                Return ResourceManager.GetString("rlbl2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Rlbl20() As String
            Get
                Return ResourceManager.GetString("Rlbl20", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl21() As String
            Get
                Return ResourceManager.GetString("rlbl21", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl22() As String
            Get
                Return ResourceManager.GetString("rlbl22", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl23() As String
            Get
                Return ResourceManager.GetString("rlbl23", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl24() As String
            Get
                Return ResourceManager.GetString("rlbl24", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl25() As String
            Get
                Return ResourceManager.GetString("rlbl25", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl26() As String
            Get
                Return ResourceManager.GetString("rlbl26", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl27() As String
            Get
                Return ResourceManager.GetString("rlbl27", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl28() As String
            Get
                Return ResourceManager.GetString("rlbl28", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl29() As String
            Get
                Return ResourceManager.GetString("rlbl29", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rLbl3() As String
            Get
                Return ResourceManager.GetString("rLbl3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl30() As String
            Get
                Return ResourceManager.GetString("rlbl30", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl31() As String
            Get
                Return ResourceManager.GetString("rlbl31", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl32() As String
            Get
                Return ResourceManager.GetString("rlbl32", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl33() As String
            Get
                Return ResourceManager.GetString("rlbl33", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl34() As String
            Get
                Return ResourceManager.GetString("rlbl34", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl35() As String
            Get
                Return ResourceManager.GetString("rlbl35", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl36() As String
            Get
                Return ResourceManager.GetString("rlbl36", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl37() As String
            Get
                Return ResourceManager.GetString("rlbl37", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl38() As String
            Get
                Return ResourceManager.GetString("rlbl38", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl39() As String
            Get
                Return ResourceManager.GetString("rlbl39", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rLbl4() As String
            Get
                Return ResourceManager.GetString("rLbl4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl5() As String
            Get
                Return ResourceManager.GetString("rlbl5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl6() As String
            Get
                Return ResourceManager.GetString("rlbl6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl7() As String
            Get
                Return ResourceManager.GetString("rlbl7", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl8() As String
            Get
                Return ResourceManager.GetString("rlbl8", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rlbl9() As String
            Get
                Return ResourceManager.GetString("rlbl9", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt1() As String
            Get
                Return ResourceManager.GetString("rpt1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt10() As String
            Get
                Return ResourceManager.GetString("rpt10", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt11() As String
            Get
                Return ResourceManager.GetString("rpt11", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt12() As String
            Get
                Return ResourceManager.GetString("rpt12", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt13() As String
            Get
                Return ResourceManager.GetString("rpt13", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt14() As String
            Get
                Return ResourceManager.GetString("rpt14", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt15() As String
            Get
                Return ResourceManager.GetString("rpt15", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt16() As String
            Get
                Return ResourceManager.GetString("rpt16", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt17() As String
            Get
                Return ResourceManager.GetString("rpt17", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt18() As String
            Get
                Return ResourceManager.GetString("rpt18", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt19() As String
            Get
                Return ResourceManager.GetString("rpt19", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt2() As String
            Get
                Return ResourceManager.GetString("rpt2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt20() As String
            Get
                Return ResourceManager.GetString("rpt20", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt21() As String
            Get
                Return ResourceManager.GetString("rpt21", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt22() As String
            Get
                Return ResourceManager.GetString("rpt22", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt23() As String
            Get
                Return ResourceManager.GetString("rpt23", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt24() As String
            Get
                Return ResourceManager.GetString("rpt24", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt25() As String
            Get
                Return ResourceManager.GetString("rpt25", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt26() As String
            Get
                Return ResourceManager.GetString("rpt26", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt27() As String
            Get
                Return ResourceManager.GetString("rpt27", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt28() As String
            Get
                Return ResourceManager.GetString("rpt28", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt29() As String
            Get
                Return ResourceManager.GetString("rpt29", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt3() As String
            Get
                Return ResourceManager.GetString("rpt3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt30() As String
            Get
                Return ResourceManager.GetString("rpt30", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt31() As String
            Get
                Return ResourceManager.GetString("rpt31", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt32() As String
            Get
                Return ResourceManager.GetString("rpt32", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt33() As String
            Get
                Return ResourceManager.GetString("rpt33", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt34() As String
            Get
                Return ResourceManager.GetString("rpt34", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt35() As String
            Get
                Return ResourceManager.GetString("rpt35", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt36() As String
            Get
                Return ResourceManager.GetString("rpt36", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt37() As String
            Get
                Return ResourceManager.GetString("rpt37", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt38() As String
            Get
                Return ResourceManager.GetString("rpt38", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt39() As String
            Get
                Return ResourceManager.GetString("rpt39", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt4() As String
            Get
                Return ResourceManager.GetString("rpt4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt40() As String
            Get
                Return ResourceManager.GetString("rpt40", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt41() As String
            Get
                Return ResourceManager.GetString("rpt41", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt42() As String
            Get
                Return ResourceManager.GetString("rpt42", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt43() As String
            Get
                Return ResourceManager.GetString("rpt43", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt44() As String
            Get
                Return ResourceManager.GetString("rpt44", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt45() As String
            Get
                Return ResourceManager.GetString("rpt45", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt46() As String
            Get
                Return ResourceManager.GetString("rpt46", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt5() As String
            Get
                Return ResourceManager.GetString("rpt5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt6() As String
            Get
                Return ResourceManager.GetString("rpt6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt7() As String
            Get
                Return ResourceManager.GetString("rpt7", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt8() As String
            Get
                Return ResourceManager.GetString("rpt8", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property rpt9() As String
            Get
                Return ResourceManager.GetString("rpt9", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RUSure1() As String
            Get
                Return ResourceManager.GetString("RUSure1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RUSure2() As String
            Get
                Return ResourceManager.GetString("RUSure2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s1() As String
            Get
                Return ResourceManager.GetString("s1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s10() As String
            Get
                Return ResourceManager.GetString("s10", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s100() As String
            Get
                Return ResourceManager.GetString("s100", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s101() As String
            Get
                Return ResourceManager.GetString("s101", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s102() As String
            Get
                Return ResourceManager.GetString("s102", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s103() As String
            Get
                Return ResourceManager.GetString("s103", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s104() As String
            Get
                Return ResourceManager.GetString("s104", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s11() As String
            Get
                Return ResourceManager.GetString("s11", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s12() As String
            Get
                Return ResourceManager.GetString("s12", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s13() As String
            Get
                Return ResourceManager.GetString("s13", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s14() As String
            Get
                Return ResourceManager.GetString("s14", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s15() As String
            Get
                Return ResourceManager.GetString("s15", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s16() As String
            Get
                Return ResourceManager.GetString("s16", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s17() As String
            Get
                Return ResourceManager.GetString("s17", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s18() As String
            Get
                Return ResourceManager.GetString("s18", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s19() As String
            Get
                Return ResourceManager.GetString("s19", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s2() As String
            Get
                Return ResourceManager.GetString("s2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s20() As String
            Get
                Return ResourceManager.GetString("s20", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s21() As String
            Get
                Return ResourceManager.GetString("s21", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s22() As String
            Get
                Return ResourceManager.GetString("s22", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s23() As String
            Get
                Return ResourceManager.GetString("s23", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s24() As String
            Get
                Return ResourceManager.GetString("s24", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s25() As String
            Get
                Return ResourceManager.GetString("s25", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s26() As String
            Get
                Return ResourceManager.GetString("s26", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s27() As String
            Get
                Return ResourceManager.GetString("s27", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s28() As String
            Get
                Return ResourceManager.GetString("s28", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s29() As String
            Get
                Return ResourceManager.GetString("s29", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s3() As String
            Get
                Return ResourceManager.GetString("s3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s30() As String
            Get
                Return ResourceManager.GetString("s30", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s31() As String
            Get
                Return ResourceManager.GetString("s31", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s32() As String
            Get
                Return ResourceManager.GetString("s32", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s33() As String
            Get
                Return ResourceManager.GetString("s33", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s34() As String
            Get
                Return ResourceManager.GetString("s34", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s35() As String
            Get
                Return ResourceManager.GetString("s35", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s36() As String
            Get
                Return ResourceManager.GetString("s36", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s37() As String
            Get
                Return ResourceManager.GetString("s37", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s38() As String
            Get
                Return ResourceManager.GetString("s38", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s39() As String
            Get
                Return ResourceManager.GetString("s39", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s4() As String
            Get
                Return ResourceManager.GetString("s4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s40() As String
            Get
                Return ResourceManager.GetString("s40", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s41() As String
            Get
                Return ResourceManager.GetString("s41", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s42() As String
            Get
                Return ResourceManager.GetString("s42", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s43() As String
            Get
                Return ResourceManager.GetString("s43", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s44() As String
            Get
                Return ResourceManager.GetString("s44", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s45() As String
            Get
                Return ResourceManager.GetString("s45", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s46() As String
            Get
                Return ResourceManager.GetString("s46", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s47() As String
            Get
                Return ResourceManager.GetString("s47", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s48() As String
            Get
                Return ResourceManager.GetString("s48", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s49() As String
            Get
                Return ResourceManager.GetString("s49", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s5() As String
            Get
                Return ResourceManager.GetString("s5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s50() As String
            Get
                Return ResourceManager.GetString("s50", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s51() As String
            Get
                Return ResourceManager.GetString("s51", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s52() As String
            Get
                Return ResourceManager.GetString("s52", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s53() As String
            Get
                Return ResourceManager.GetString("s53", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s54() As String
            Get
                Return ResourceManager.GetString("s54", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s55() As String
            Get
                Return ResourceManager.GetString("s55", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s56() As String
            Get
                Return ResourceManager.GetString("s56", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s57() As String
            Get
                Return ResourceManager.GetString("s57", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s58() As String
            Get
                Return ResourceManager.GetString("s58", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s59() As String
            Get
                Return ResourceManager.GetString("s59", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s6() As String
            Get
                Return ResourceManager.GetString("s6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s60() As String
            Get
                Return ResourceManager.GetString("s60", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s61() As String
            Get
                Return ResourceManager.GetString("s61", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s62() As String
            Get
                Return ResourceManager.GetString("s62", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s63() As String
            Get
                Return ResourceManager.GetString("s63", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s64() As String
            Get
                Return ResourceManager.GetString("s64", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s65() As String
            Get
                Return ResourceManager.GetString("s65", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s66() As String
            Get
                Return ResourceManager.GetString("s66", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s67() As String
            Get
                Return ResourceManager.GetString("s67", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s68() As String
            Get
                Return ResourceManager.GetString("s68", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s69() As String
            Get
                Return ResourceManager.GetString("s69", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s7() As String
            Get
                Return ResourceManager.GetString("s7", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s70() As String
            Get
                Return ResourceManager.GetString("s70", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s71() As String
            Get
                Return ResourceManager.GetString("s71", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s72() As String
            Get
                Return ResourceManager.GetString("s72", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s73() As String
            Get
                Return ResourceManager.GetString("s73", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s74() As String
            Get
                Return ResourceManager.GetString("s74", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s75() As String
            Get
                Return ResourceManager.GetString("s75", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s76() As String
            Get
                Return ResourceManager.GetString("s76", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s77() As String
            Get
                Return ResourceManager.GetString("s77", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s78() As String
            Get
                Return ResourceManager.GetString("s78", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s79() As String
            Get
                Return ResourceManager.GetString("s79", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s8() As String
            Get
                Return ResourceManager.GetString("s8", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s80() As String
            Get
                Return ResourceManager.GetString("s80", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s81() As String
            Get
                Return ResourceManager.GetString("s81", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s82() As String
            Get
                Return ResourceManager.GetString("s82", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s83() As String
            Get
                Return ResourceManager.GetString("s83", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s84() As String
            Get
                Return ResourceManager.GetString("s84", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s85() As String
            Get
                Return ResourceManager.GetString("s85", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s86() As String
            Get
                Return ResourceManager.GetString("s86", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s87() As String
            Get
                Return ResourceManager.GetString("s87", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s88() As String
            Get
                Return ResourceManager.GetString("s88", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s89() As String
            Get
                Return ResourceManager.GetString("s89", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s9() As String
            Get
                Return ResourceManager.GetString("s9", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property s90() As String
            Get
                Return ResourceManager.GetString("s90", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SHelp1() As String
            Get
                Return ResourceManager.GetString("SHelp1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SHelp2() As String
            Get
                Return ResourceManager.GetString("SHelp2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Sorry() As String
            Get
                Return ResourceManager.GetString("Sorry", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TransDB_Err() As String
            Get
                Return ResourceManager.GetString("TransDB_Err", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
