Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class myControls

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("LorleLin.myControls", GetType(myControls).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property Accept_Payment() As String
            Get
                Return ResourceManager.GetString("Accept_Payment", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ADD() As String
            Get
                Return ResourceManager.GetString("ADD", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Add_New_Customer() As String
            Get
                Return ResourceManager.GetString("Add_New_Customer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Add_To_Package() As String
            Get
                Return ResourceManager.GetString("Add_To_Package", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Apply() As String
            Get
                Return ResourceManager.GetString("Apply", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Assign_ALL_SEATS_Selected_Category() As String
            Get
                Return ResourceManager.GetString("Assign_ALL_SEATS_Selected_Category", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Assign_Selected_Category() As String
            Get
                Return ResourceManager.GetString("Assign_Selected_Category", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Buyers_Name() As String
            Get
                Return ResourceManager.GetString("Buyers_Name", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cancel() As String
            Get
                Return ResourceManager.GetString("cancel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Cash() As String
            Get
                Return ResourceManager.GetString("Cash", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Check() As String
            Get
                Return ResourceManager.GetString("Check", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property check_address_duplication() As String
            Get
                Return ResourceManager.GetString("check_address_duplication", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Clear() As String
            Get
                Return ResourceManager.GetString("Clear", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Clear_All_Additions() As String
            Get
                Return ResourceManager.GetString("Clear_All_Additions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Continue_On_to_Select_Seats() As String
            Get
                Return ResourceManager.GetString("Continue_On_to_Select_Seats", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Create_Labels() As String
            Get
                Return ResourceManager.GetString("Create_Labels", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Create_New_Gift_Card() As String
            Get
                Return ResourceManager.GetString("Create_New_Gift_Card", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Create_Report() As String
            Get
                Return ResourceManager.GetString("Create_Report", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Credit_or_Combined() As String
            Get
                Return ResourceManager.GetString("Credit_or_Combined", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DESELECT_ALL() As String
            Get
                Return ResourceManager.GetString("DESELECT_ALL", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DONE() As String
            Get
                Return ResourceManager.GetString("DONE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Exchange() As String
            Get
                Return ResourceManager.GetString("Exchange", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EXIT1() As String
            Get
                Return ResourceManager.GetString("EXIT1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Find_Current_Amount_on_Card() As String
            Get
                Return ResourceManager.GetString("Find_Current_Amount_on_Card", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Find_HisHer_Seats() As String
            Get
                Return ResourceManager.GetString("Find_HisHer_Seats", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GO() As String
            Get
                Return ResourceManager.GetString("GO", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Make_Available() As String
            Get
                Return ResourceManager.GetString("Make_Available", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Make_Labels() As String
            Get
                Return ResourceManager.GetString("Make_Labels", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ok() As String
            Get
                Return ResourceManager.GetString("ok", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PRINT() As String
            Get
                Return ResourceManager.GetString("PRINT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Print_All_Pages() As String
            Get
                Return ResourceManager.GetString("Print_All_Pages", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Print_ALL_Seats() As String
            Get
                Return ResourceManager.GetString("Print_ALL_Seats", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Print_Fast_Sales() As String
            Get
                Return ResourceManager.GetString("Print_Fast_Sales", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Print_Internet_Sales() As String
            Get
                Return ResourceManager.GetString("Print_Internet_Sales", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Print_Report() As String
            Get
                Return ResourceManager.GetString("Print_Report", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Print_Sales() As String
            Get
                Return ResourceManager.GetString("Print_Sales", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Print_Selected_Seats() As String
            Get
                Return ResourceManager.GetString("Print_Selected_Seats", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Print_This_Page() As String
            Get
                Return ResourceManager.GetString("Print_This_Page", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Print_Transaction_History() As String
            Get
                Return ResourceManager.GetString("Print_Transaction_History", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Print_UNSOLD_Seats() As String
            Get
                Return ResourceManager.GetString("Print_UNSOLD_Seats", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Refresh() As String
            Get
                Return ResourceManager.GetString("Refresh", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Refresh_List() As String
            Get
                Return ResourceManager.GetString("Refresh_List", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Remove_Selected_Show() As String
            Get
                Return ResourceManager.GetString("Remove_Selected_Show", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Reprint_All_Sold_in_Timeframe() As String
            Get
                Return ResourceManager.GetString("Reprint_All_Sold_in_Timeframe", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Return_Seats() As String
            Get
                Return ResourceManager.GetString("Return_Seats", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Run_Report() As String
            Get
                Return ResourceManager.GetString("Run_Report", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Sales_History() As String
            Get
                Return ResourceManager.GetString("Sales_History", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Search() As String
            Get
                Return ResourceManager.GetString("Search", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Show_Sales_So_Far() As String
            Get
                Return ResourceManager.GetString("Show_Sales_So_Far", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Skip() As String
            Get
                Return ResourceManager.GetString("Skip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Unselect_All() As String
            Get
                Return ResourceManager.GetString("Unselect_All", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Update_Info() As String
            Get
                Return ResourceManager.GetString("Update_Info", resourceCulture)
            End Get
        End Property
    End Class

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class myLabels

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("LorleLin.myLabels", GetType(myLabels).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property Add_a_new_Mailing_List_or_Customer_entry() As String
            Get
                Return ResourceManager.GetString("Add_a_new_Mailing_List_or_Customer_entry", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Add_any_additional_amount_here() As String
            Get
                Return ResourceManager.GetString("Add_any_additional_amount_here", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Add_Salutation() As String
            Get
                Return ResourceManager.GetString("Add_Salutation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Add_to_Customer_Memo() As String
            Get
                Return ResourceManager.GetString("Add_to_Customer_Memo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Administrator_Name() As String
            Get
                Return ResourceManager.GetString("Administrator_Name", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Administrator_Password() As String
            Get
                Return ResourceManager.GetString("Administrator_Password", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Admins_Password() As String
            Get
                Return ResourceManager.GetString("Admins_Password", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property All_Current_Matches() As String
            Get
                Return ResourceManager.GetString("All_Current_Matches", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Amount_Due() As String
            Get
                Return ResourceManager.GetString("Amount_Due", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Apply_This_Amount() As String
            Get
                Return ResourceManager.GetString("Apply_This_Amount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Apply_to_Credit() As String
            Get
                Return ResourceManager.GetString("Apply_to_Credit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Assign_a_Complimentary() As String
            Get
                Return ResourceManager.GetString("Assign_a_Complimentary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Billing() As String
            Get
                Return ResourceManager.GetString("Billing", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Both() As String
            Get
                Return ResourceManager.GetString("Both", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Card_Number() As String
            Get
                Return ResourceManager.GetString("Card_Number", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Card_Security_Code() As String
            Get
                Return ResourceManager.GetString("Card_Security_Code", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Card_Swipe() As String
            Get
                Return ResourceManager.GetString("Card_Swipe", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Cash() As String
            Get
                Return ResourceManager.GetString("Cash", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Check() As String
            Get
                Return ResourceManager.GetString("Check", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Check_Desired_Seats() As String
            Get
                Return ResourceManager.GetString("Check_Desired_Seats", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property check1() As String
            Get
                Return ResourceManager.GetString("check1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Click_OK_to_update_customer() As String
            Get
                Return ResourceManager.GetString("Click_OK_to_update_customer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Comma_Delimited_File_Output() As String
            Get
                Return ResourceManager.GetString("Comma_Delimited_File_Output", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Complete_This_Sale() As String
            Get
                Return ResourceManager.GetString("Complete_This_Sale", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Complete_This_Sale_1() As String
            Get
                Return ResourceManager.GetString("Complete_This_Sale_1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Credit() As String
            Get
                Return ResourceManager.GetString("Credit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Current_Password() As String
            Get
                Return ResourceManager.GetString("Current_Password", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Current_Sale() As String
            Get
                Return ResourceManager.GetString("Current_Sale", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Customer_lives_at1() As String
            Get
                Return ResourceManager.GetString("Customer_lives_at1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Customer_lives_at2() As String
            Get
                Return ResourceManager.GetString("Customer_lives_at2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Customers_may_have_been() As String
            Get
                Return ResourceManager.GetString("Customers_may_have_been", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Discount_Coupon_Code() As String
            Get
                Return ResourceManager.GetString("Discount_Coupon_Code", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DO_NOT_MAIL() As String
            Get
                Return ResourceManager.GetString("DO_NOT_MAIL", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property email() As String
            Get
                Return ResourceManager.GetString("email", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Enter_The_Amounts() As String
            Get
                Return ResourceManager.GetString("Enter_The_Amounts", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EXCEL_Spreadsheet() As String
            Get
                Return ResourceManager.GetString("EXCEL_Spreadsheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Excluding_Internet_Sales() As String
            Get
                Return ResourceManager.GetString("Excluding_Internet_Sales", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Expires() As String
            Get
                Return ResourceManager.GetString("Expires", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Extended_Select() As String
            Get
                Return ResourceManager.GetString("Extended_Select", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Fast_sale_Requires() As String
            Get
                Return ResourceManager.GetString("Fast_sale_Requires", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Find_A() As String
            Get
                Return ResourceManager.GetString("Find_A", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property first() As String
            Get
                Return ResourceManager.GetString("first", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Fixed_Amount() As String
            Get
                Return ResourceManager.GetString("Fixed_Amount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property frm_ADD_NEW_CUSTOMER() As String
            Get
                Return ResourceManager.GetString("frm_ADD_NEW_CUSTOMER", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property frm_Assign_a_Complimentary() As String
            Get
                Return ResourceManager.GetString("frm_Assign_a_Complimentary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property frm_Change_my_Password() As String
            Get
                Return ResourceManager.GetString("frm_Change_my_Password", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property frm_Customer_Address_Change() As String
            Get
                Return ResourceManager.GetString("frm_Customer_Address_Change", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property frm_Customer_Information() As String
            Get
                Return ResourceManager.GetString("frm_Customer_Information", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property frm_Customer_Sales_History() As String
            Get
                Return ResourceManager.GetString("frm_Customer_Sales_History", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property frm_FAST_SALE_Requires() As String
            Get
                Return ResourceManager.GetString("frm_FAST_SALE_Requires", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property frm_login() As String
            Get
                Return ResourceManager.GetString("frm_login", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property frm_On_the_fly() As String
            Get
                Return ResourceManager.GetString("frm_On_the_fly", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property frm_Payment() As String
            Get
                Return ResourceManager.GetString("frm_Payment", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property frm_SELECT_A_PROJECT() As String
            Get
                Return ResourceManager.GetString("frm_SELECT_A_PROJECT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property From() As String
            Get
                Return ResourceManager.GetString("From", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Groups() As String
            Get
                Return ResourceManager.GetString("Groups", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property History() As String
            Get
                Return ResourceManager.GetString("History", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property House_Number() As String
            Get
                Return ResourceManager.GetString("House_Number", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property House_Number_Examples() As String
            Get
                Return ResourceManager.GetString("House_Number_Examples", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property identity() As String
            Get
                Return ResourceManager.GetString("identity", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property If_multiple_shows_are_selected() As String
            Get
                Return ResourceManager.GetString("If_multiple_shows_are_selected", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property If_no_shows_are_selected() As String
            Get
                Return ResourceManager.GetString("If_no_shows_are_selected", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property If_no_Zipcodes_are_selected() As String
            Get
                Return ResourceManager.GetString("If_no_Zipcodes_are_selected", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Individual_Detail() As String
            Get
                Return ResourceManager.GetString("Individual_Detail", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property last() As String
            Get
                Return ResourceManager.GetString("last", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Last_Name_Order() As String
            Get
                Return ResourceManager.GetString("Last_Name_Order", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LastMonth() As String
            Get
                Return ResourceManager.GetString("LastMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LastWeek() As String
            Get
                Return ResourceManager.GetString("LastWeek", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property List_Reserved_House_and_Comp_Seats_Only() As String
            Get
                Return ResourceManager.GetString("List_Reserved_House_and_Comp_Seats_Only", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Mailing() As String
            Get
                Return ResourceManager.GetString("Mailing", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Make_Mailing() As String
            Get
                Return ResourceManager.GetString("Make_Mailing", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MANUAL() As String
            Get
                Return ResourceManager.GetString("MANUAL", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property memo() As String
            Get
                Return ResourceManager.GetString("memo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property name() As String
            Get
                Return ResourceManager.GetString("name", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property New_Customers() As String
            Get
                Return ResourceManager.GetString("New_Customers", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property New_Password() As String
            Get
                Return ResourceManager.GetString("New_Password", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property New_Password_Again() As String
            Get
                Return ResourceManager.GetString("New_Password_Again", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NOTE_Labels_made() As String
            Get
                Return ResourceManager.GetString("NOTE_Labels_made", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ONLY_Tickets_unprinted() As String
            Get
                Return ResourceManager.GetString("ONLY_Tickets_unprinted", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Or_Press() As String
            Get
                Return ResourceManager.GetString("Or_Press", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Order_By_Zip() As String
            Get
                Return ResourceManager.GetString("Order_By_Zip", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Other() As String
            Get
                Return ResourceManager.GetString("Other", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Other_Daytime() As String
            Get
                Return ResourceManager.GetString("Other_Daytime", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property password() As String
            Get
                Return ResourceManager.GetString("password", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Percent() As String
            Get
                Return ResourceManager.GetString("Percent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Phone() As String
            Get
                Return ResourceManager.GetString("Phone", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Print_as_ALL_CAPs() As String
            Get
                Return ResourceManager.GetString("Print_as_ALL_CAPs", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Printed_Output() As String
            Get
                Return ResourceManager.GetString("Printed_Output", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Receipts() As String
            Get
                Return ResourceManager.GetString("Receipts", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Refund_As() As String
            Get
                Return ResourceManager.GetString("Refund_As", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Report_Parameters() As String
            Get
                Return ResourceManager.GetString("Report_Parameters", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Report_Type() As String
            Get
                Return ResourceManager.GetString("Report_Type", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Select_seats_to_be_refunded() As String
            Get
                Return ResourceManager.GetString("Select_seats_to_be_refunded", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Select_the_Shows_For() As String
            Get
                Return ResourceManager.GetString("Select_the_Shows_For", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Select_the_Shows_Performances() As String
            Get
                Return ResourceManager.GetString("Select_the_Shows_Performances", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Select_Which_Groups() As String
            Get
                Return ResourceManager.GetString("Select_Which_Groups", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Select_Which_Zipcodes() As String
            Get
                Return ResourceManager.GetString("Select_Which_Zipcodes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Show_Attendance() As String
            Get
                Return ResourceManager.GetString("Show_Attendance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Show_Complete_History() As String
            Get
                Return ResourceManager.GetString("Show_Complete_History", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Simple_Select() As String
            Get
                Return ResourceManager.GetString("Simple_Select", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Tab_Delimited_File_Output() As String
            Get
                Return ResourceManager.GetString("Tab_Delimited_File_Output", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property This_action_allows_the_logged_on_user() As String
            Get
                Return ResourceManager.GetString("This_action_allows_the_logged_on_user", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property This_action_requires() As String
            Get
                Return ResourceManager.GetString("This_action_requires", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property This_Customer() As String
            Get
                Return ResourceManager.GetString("This_Customer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property This_OTF_Package_list() As String
            Get
                Return ResourceManager.GetString("This_OTF_Package_list", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property This_will_extract_Customers() As String
            Get
                Return ResourceManager.GetString("This_will_extract_Customers", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ThisMonth() As String
            Get
                Return ResourceManager.GetString("ThisMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ThisWeek() As String
            Get
                Return ResourceManager.GetString("ThisWeek", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Tickets() As String
            Get
                Return ResourceManager.GetString("Tickets", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Timeframe_For_Report() As String
            Get
                Return ResourceManager.GetString("Timeframe_For_Report", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property To1() As String
            Get
                Return ResourceManager.GetString("To1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Today() As String
            Get
                Return ResourceManager.GetString("Today", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TOTAL() As String
            Get
                Return ResourceManager.GetString("TOTAL", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Transaction_Order() As String
            Get
                Return ResourceManager.GetString("Transaction_Order", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Using1() As String
            Get
                Return ResourceManager.GetString("Using1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Without_a_Sale() As String
            Get
                Return ResourceManager.GetString("Without_a_Sale", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Yesterday() As String
            Get
                Return ResourceManager.GetString("Yesterday", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Zip_Code() As String
            Get
                Return ResourceManager.GetString("Zip_Code", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property zipCodes_1() As String
            Get
                Return ResourceManager.GetString("zipCodes_1", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
