<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMerchandise
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMerchandise))
        Me.CustomerText0 = New System.Windows.Forms.TextBox()
        Me.CustomerText1 = New System.Windows.Forms.TextBox()
        Me.CustomerText2 = New System.Windows.Forms.TextBox()
        Me.CustomerText3 = New System.Windows.Forms.TextBox()
        Me.CustomerText4 = New System.Windows.Forms.TextBox()
        Me.CustomerText5 = New System.Windows.Forms.TextBox()
        Me.CustomerText6 = New System.Windows.Forms.TextBox()
        Me.CustomerText7 = New System.Windows.Forms.TextBox()
        Me.InfoText0 = New System.Windows.Forms.TextBox()
        Me.InfoText1 = New System.Windows.Forms.TextBox()
        Me.InfoText2 = New System.Windows.Forms.TextBox()
        Me.InfoText3 = New System.Windows.Forms.TextBox()
        Me.AcceptButn = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SwipeChk = New System.Windows.Forms.CheckBox()
        Me.ExpYearText = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ExpMonthText = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CardNumberText3 = New System.Windows.Forms.TextBox()
        Me.CardNumberText2 = New System.Windows.Forms.TextBox()
        Me.CardNumberText1 = New System.Windows.Forms.TextBox()
        Me.CardNumberText0 = New System.Windows.Forms.TextBox()
        Me.CreditTypes = New System.Windows.Forms.ComboBox()
        Me.ClrButn = New System.Windows.Forms.Button()
        Me.CIDLbl = New System.Windows.Forms.Label()
        Me.CIDText = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GCFrame1 = New System.Windows.Forms.Panel()
        Me.btnCustSearch = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btnFindCust = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.MerchLbl = New System.Windows.Forms.Label()
        Me.ChargeDesc = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.GCFrame2 = New System.Windows.Forms.Panel()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.MailFeeCheck = New System.Windows.Forms.CheckBox()
        Me.CompCardChk = New System.Windows.Forms.CheckBox()
        Me.NewAmountText = New System.Windows.Forms.TextBox()
        Me.CardNumbertxt = New System.Windows.Forms.TextBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.GCLbl = New System.Windows.Forms.Label()
        Me.CashAmttext = New System.Windows.Forms.TextBox()
        Me.CheckAmtText = New System.Windows.Forms.TextBox()
        Me.CCAmtText = New System.Windows.Forms.TextBox()
        Me.GCAmtText = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.GCLbl2 = New System.Windows.Forms.Label()
        Me.ChkText = New System.Windows.Forms.TextBox()
        Me.GCCardNumText = New System.Windows.Forms.TextBox()
        Me.CreditAmttext = New System.Windows.Forms.TextBox()
        Me.AxViewPro1 = New AxVIEWPR32Lib.AxViewPro()
        Me.Panel1.SuspendLayout()
        Me.GCFrame1.SuspendLayout()
        Me.GCFrame2.SuspendLayout()
        CType(Me.AxViewPro1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CustomerText0
        '
        Me.CustomerText0.BackColor = System.Drawing.Color.Silver
        Me.CustomerText0.Enabled = False
        Me.CustomerText0.Location = New System.Drawing.Point(118, 5)
        Me.CustomerText0.Name = "CustomerText0"
        Me.CustomerText0.Size = New System.Drawing.Size(237, 20)
        Me.CustomerText0.TabIndex = 0
        '
        'CustomerText1
        '
        Me.CustomerText1.BackColor = System.Drawing.Color.Silver
        Me.CustomerText1.Enabled = False
        Me.CustomerText1.Location = New System.Drawing.Point(118, 25)
        Me.CustomerText1.Name = "CustomerText1"
        Me.CustomerText1.Size = New System.Drawing.Size(237, 20)
        Me.CustomerText1.TabIndex = 1
        '
        'CustomerText2
        '
        Me.CustomerText2.BackColor = System.Drawing.Color.Silver
        Me.CustomerText2.Enabled = False
        Me.CustomerText2.Location = New System.Drawing.Point(118, 46)
        Me.CustomerText2.Name = "CustomerText2"
        Me.CustomerText2.Size = New System.Drawing.Size(237, 20)
        Me.CustomerText2.TabIndex = 2
        '
        'CustomerText3
        '
        Me.CustomerText3.BackColor = System.Drawing.Color.Silver
        Me.CustomerText3.Enabled = False
        Me.CustomerText3.Location = New System.Drawing.Point(118, 67)
        Me.CustomerText3.Name = "CustomerText3"
        Me.CustomerText3.Size = New System.Drawing.Size(237, 20)
        Me.CustomerText3.TabIndex = 3
        '
        'CustomerText4
        '
        Me.CustomerText4.BackColor = System.Drawing.Color.Silver
        Me.CustomerText4.Enabled = False
        Me.CustomerText4.Location = New System.Drawing.Point(118, 87)
        Me.CustomerText4.MaxLength = 2
        Me.CustomerText4.Name = "CustomerText4"
        Me.CustomerText4.Size = New System.Drawing.Size(37, 20)
        Me.CustomerText4.TabIndex = 4
        '
        'CustomerText5
        '
        Me.CustomerText5.BackColor = System.Drawing.Color.Silver
        Me.CustomerText5.Enabled = False
        Me.CustomerText5.Location = New System.Drawing.Point(118, 107)
        Me.CustomerText5.Name = "CustomerText5"
        Me.CustomerText5.Size = New System.Drawing.Size(119, 20)
        Me.CustomerText5.TabIndex = 5
        '
        'CustomerText6
        '
        Me.CustomerText6.BackColor = System.Drawing.Color.Silver
        Me.CustomerText6.Enabled = False
        Me.CustomerText6.Location = New System.Drawing.Point(118, 127)
        Me.CustomerText6.Name = "CustomerText6"
        Me.CustomerText6.Size = New System.Drawing.Size(237, 20)
        Me.CustomerText6.TabIndex = 6
        '
        'CustomerText7
        '
        Me.CustomerText7.BackColor = System.Drawing.Color.Silver
        Me.CustomerText7.Enabled = False
        Me.CustomerText7.Location = New System.Drawing.Point(118, 148)
        Me.CustomerText7.Name = "CustomerText7"
        Me.CustomerText7.Size = New System.Drawing.Size(237, 20)
        Me.CustomerText7.TabIndex = 7
        '
        'InfoText0
        '
        Me.InfoText0.Enabled = False
        Me.InfoText0.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText0.Location = New System.Drawing.Point(399, 20)
        Me.InfoText0.Name = "InfoText0"
        Me.InfoText0.Size = New System.Drawing.Size(221, 20)
        Me.InfoText0.TabIndex = 8
        '
        'InfoText1
        '
        Me.InfoText1.Enabled = False
        Me.InfoText1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText1.Location = New System.Drawing.Point(399, 49)
        Me.InfoText1.Name = "InfoText1"
        Me.InfoText1.Size = New System.Drawing.Size(222, 20)
        Me.InfoText1.TabIndex = 9
        '
        'InfoText2
        '
        Me.InfoText2.Enabled = False
        Me.InfoText2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText2.Location = New System.Drawing.Point(399, 79)
        Me.InfoText2.Name = "InfoText2"
        Me.InfoText2.Size = New System.Drawing.Size(223, 20)
        Me.InfoText2.TabIndex = 10
        '
        'InfoText3
        '
        Me.InfoText3.Enabled = False
        Me.InfoText3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText3.Location = New System.Drawing.Point(399, 109)
        Me.InfoText3.Name = "InfoText3"
        Me.InfoText3.Size = New System.Drawing.Size(106, 20)
        Me.InfoText3.TabIndex = 11
        '
        'AcceptButn
        '
        Me.AcceptButn.Location = New System.Drawing.Point(416, 432)
        Me.AcceptButn.Name = "AcceptButn"
        Me.AcceptButn.Size = New System.Drawing.Size(124, 43)
        Me.AcceptButn.TabIndex = 12
        Me.AcceptButn.Text = "Accept Payment"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(103, 432)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(74, 43)
        Me.Button1.TabIndex = 13
        Me.Button1.Text = "CANCEL"
        '
        'SwipeChk
        '
        Me.SwipeChk.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SwipeChk.ForeColor = System.Drawing.Color.Blue
        Me.SwipeChk.Location = New System.Drawing.Point(20, 96)
        Me.SwipeChk.Name = "SwipeChk"
        Me.SwipeChk.Size = New System.Drawing.Size(112, 18)
        Me.SwipeChk.TabIndex = 27
        Me.SwipeChk.Text = "CARD SWIPE"
        '
        'ExpYearText
        '
        Me.ExpYearText.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExpYearText.Location = New System.Drawing.Point(70, 149)
        Me.ExpYearText.MaxLength = 2
        Me.ExpYearText.Name = "ExpYearText"
        Me.ExpYearText.Size = New System.Drawing.Size(21, 22)
        Me.ExpYearText.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(54, 151)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(11, 15)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "/"
        '
        'ExpMonthText
        '
        Me.ExpMonthText.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExpMonthText.Location = New System.Drawing.Point(30, 149)
        Me.ExpMonthText.MaxLength = 2
        Me.ExpMonthText.Name = "ExpMonthText"
        Me.ExpMonthText.Size = New System.Drawing.Size(21, 22)
        Me.ExpMonthText.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(16, 122)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(105, 18)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "Expiration Date"
        '
        'CardNumberText3
        '
        Me.CardNumberText3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CardNumberText3.Location = New System.Drawing.Point(154, 66)
        Me.CardNumberText3.MaxLength = 4
        Me.CardNumberText3.Name = "CardNumberText3"
        Me.CardNumberText3.Size = New System.Drawing.Size(36, 22)
        Me.CardNumberText3.TabIndex = 4
        '
        'CardNumberText2
        '
        Me.CardNumberText2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CardNumberText2.Location = New System.Drawing.Point(108, 66)
        Me.CardNumberText2.MaxLength = 4
        Me.CardNumberText2.Name = "CardNumberText2"
        Me.CardNumberText2.Size = New System.Drawing.Size(36, 22)
        Me.CardNumberText2.TabIndex = 3
        '
        'CardNumberText1
        '
        Me.CardNumberText1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CardNumberText1.Location = New System.Drawing.Point(63, 66)
        Me.CardNumberText1.MaxLength = 4
        Me.CardNumberText1.Name = "CardNumberText1"
        Me.CardNumberText1.Size = New System.Drawing.Size(36, 22)
        Me.CardNumberText1.TabIndex = 2
        '
        'CardNumberText0
        '
        Me.CardNumberText0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CardNumberText0.Location = New System.Drawing.Point(19, 66)
        Me.CardNumberText0.MaxLength = 4
        Me.CardNumberText0.Name = "CardNumberText0"
        Me.CardNumberText0.Size = New System.Drawing.Size(36, 22)
        Me.CardNumberText0.TabIndex = 1
        '
        'CreditTypes
        '
        Me.CreditTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CreditTypes.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CreditTypes.Location = New System.Drawing.Point(17, 15)
        Me.CreditTypes.Name = "CreditTypes"
        Me.CreditTypes.Size = New System.Drawing.Size(239, 24)
        Me.CreditTypes.TabIndex = 0
        '
        'ClrButn
        '
        Me.ClrButn.Location = New System.Drawing.Point(202, 62)
        Me.ClrButn.Name = "ClrButn"
        Me.ClrButn.Size = New System.Drawing.Size(67, 25)
        Me.ClrButn.TabIndex = 29
        Me.ClrButn.Text = "Clear"
        '
        'CIDLbl
        '
        Me.CIDLbl.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CIDLbl.ForeColor = System.Drawing.Color.Black
        Me.CIDLbl.Location = New System.Drawing.Point(132, 129)
        Me.CIDLbl.Name = "CIDLbl"
        Me.CIDLbl.Size = New System.Drawing.Size(107, 15)
        Me.CIDLbl.TabIndex = 30
        Me.CIDLbl.Text = "Card Security Code"
        Me.CIDLbl.Visible = False
        '
        'CIDText
        '
        Me.CIDText.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CIDText.Location = New System.Drawing.Point(158, 150)
        Me.CIDText.MaxLength = 4
        Me.CIDText.Name = "CIDText"
        Me.CIDText.Size = New System.Drawing.Size(41, 22)
        Me.CIDText.TabIndex = 7
        Me.CIDText.Visible = False
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(16, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 18)
        Me.Label2.TabIndex = 32
        Me.Label2.Text = "Card Number"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.GCFrame1)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.CardNumberText3)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.ExpMonthText)
        Me.Panel1.Controls.Add(Me.CIDLbl)
        Me.Panel1.Controls.Add(Me.ExpYearText)
        Me.Panel1.Controls.Add(Me.SwipeChk)
        Me.Panel1.Controls.Add(Me.CardNumberText2)
        Me.Panel1.Controls.Add(Me.CreditTypes)
        Me.Panel1.Controls.Add(Me.CardNumberText1)
        Me.Panel1.Controls.Add(Me.CardNumberText0)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.CIDText)
        Me.Panel1.Controls.Add(Me.ClrButn)
        Me.Panel1.Controls.Add(Me.InfoText3)
        Me.Panel1.Controls.Add(Me.InfoText1)
        Me.Panel1.Controls.Add(Me.InfoText0)
        Me.Panel1.Controls.Add(Me.InfoText2)
        Me.Panel1.Controls.Add(Me.btnFindCust)
        Me.Panel1.Location = New System.Drawing.Point(8, 7)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(657, 193)
        Me.Panel1.TabIndex = 33
        '
        'GCFrame1
        '
        Me.GCFrame1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GCFrame1.Controls.Add(Me.btnCustSearch)
        Me.GCFrame1.Controls.Add(Me.Label12)
        Me.GCFrame1.Controls.Add(Me.Label11)
        Me.GCFrame1.Controls.Add(Me.Label10)
        Me.GCFrame1.Controls.Add(Me.Label9)
        Me.GCFrame1.Controls.Add(Me.Label8)
        Me.GCFrame1.Controls.Add(Me.Label7)
        Me.GCFrame1.Controls.Add(Me.Label4)
        Me.GCFrame1.Controls.Add(Me.Label3)
        Me.GCFrame1.Controls.Add(Me.CustomerText3)
        Me.GCFrame1.Controls.Add(Me.CustomerText5)
        Me.GCFrame1.Controls.Add(Me.CustomerText0)
        Me.GCFrame1.Controls.Add(Me.CustomerText6)
        Me.GCFrame1.Controls.Add(Me.CustomerText1)
        Me.GCFrame1.Controls.Add(Me.CustomerText2)
        Me.GCFrame1.Controls.Add(Me.CustomerText7)
        Me.GCFrame1.Controls.Add(Me.CustomerText4)
        Me.GCFrame1.Location = New System.Drawing.Point(293, 4)
        Me.GCFrame1.Name = "GCFrame1"
        Me.GCFrame1.Size = New System.Drawing.Size(360, 171)
        Me.GCFrame1.TabIndex = 33
        Me.GCFrame1.Visible = False
        '
        'btnCustSearch
        '
        Me.btnCustSearch.Location = New System.Drawing.Point(3, 5)
        Me.btnCustSearch.Name = "btnCustSearch"
        Me.btnCustSearch.Size = New System.Drawing.Size(109, 22)
        Me.btnCustSearch.TabIndex = 32
        Me.btnCustSearch.Text = "Buyer's Name"
        Me.btnCustSearch.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(7, 149)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(98, 18)
        Me.Label12.TabIndex = 31
        Me.Label12.Text = "Telephone"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(7, 128)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(98, 18)
        Me.Label11.TabIndex = 30
        Me.Label11.Text = "Email Address"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(7, 109)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(98, 18)
        Me.Label10.TabIndex = 29
        Me.Label10.Text = "Zip Code"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(7, 88)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(98, 18)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "State"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(7, 68)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(98, 18)
        Me.Label8.TabIndex = 27
        Me.Label8.Text = "City"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(7, 47)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(98, 18)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "Address"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(7, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(98, 18)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "Address"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(7, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(98, 18)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Buyer's Name"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(288, 111)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(98, 18)
        Me.Label16.TabIndex = 37
        Me.Label16.Text = "Zip Code"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(288, 79)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(98, 18)
        Me.Label15.TabIndex = 36
        Me.Label15.Text = "Address"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(288, 47)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(98, 18)
        Me.Label14.TabIndex = 35
        Me.Label14.Text = "First Name"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(288, 18)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(98, 18)
        Me.Label13.TabIndex = 34
        Me.Label13.Text = "Last Name"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnFindCust
        '
        Me.btnFindCust.Location = New System.Drawing.Point(626, 19)
        Me.btnFindCust.Name = "btnFindCust"
        Me.btnFindCust.Size = New System.Drawing.Size(25, 20)
        Me.btnFindCust.TabIndex = 38
        Me.btnFindCust.Text = "..."
        Me.btnFindCust.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Maroon
        Me.Panel2.Location = New System.Drawing.Point(18, 257)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(264, 3)
        Me.Panel2.TabIndex = 34
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Maroon
        Me.Panel3.Location = New System.Drawing.Point(14, 395)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(264, 3)
        Me.Panel3.TabIndex = 35
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(21, 282)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(193, 18)
        Me.Label17.TabIndex = 36
        Me.Label17.Text = "Enter The Item's Description"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MerchLbl
        '
        Me.MerchLbl.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MerchLbl.ForeColor = System.Drawing.Color.Black
        Me.MerchLbl.Location = New System.Drawing.Point(319, 226)
        Me.MerchLbl.Name = "MerchLbl"
        Me.MerchLbl.Size = New System.Drawing.Size(335, 18)
        Me.MerchLbl.TabIndex = 37
        Me.MerchLbl.Text = "Enter The Amounts Tendered and The Amount Due"
        Me.MerchLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ChargeDesc
        '
        Me.ChargeDesc.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChargeDesc.Location = New System.Drawing.Point(34, 309)
        Me.ChargeDesc.MaxLength = 250
        Me.ChargeDesc.Name = "ChargeDesc"
        Me.ChargeDesc.Size = New System.Drawing.Size(238, 22)
        Me.ChargeDesc.TabIndex = 8
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(35, 343)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(124, 18)
        Me.Label19.TabIndex = 39
        Me.Label19.Text = "(E.G. ""T-Shirt"" or ""CD"")"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GCFrame2
        '
        Me.GCFrame2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GCFrame2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GCFrame2.Controls.Add(Me.Label29)
        Me.GCFrame2.Controls.Add(Me.Label28)
        Me.GCFrame2.Controls.Add(Me.Label27)
        Me.GCFrame2.Controls.Add(Me.MailFeeCheck)
        Me.GCFrame2.Controls.Add(Me.CompCardChk)
        Me.GCFrame2.Controls.Add(Me.NewAmountText)
        Me.GCFrame2.Controls.Add(Me.CardNumbertxt)
        Me.GCFrame2.Location = New System.Drawing.Point(5, 216)
        Me.GCFrame2.Name = "GCFrame2"
        Me.GCFrame2.Size = New System.Drawing.Size(293, 206)
        Me.GCFrame2.TabIndex = 40
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label29.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label29.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Blue
        Me.Label29.Location = New System.Drawing.Point(11, 13)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(268, 18)
        Me.Label29.TabIndex = 27
        Me.Label29.Text = "CREATE A New GIFT CARD"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Black
        Me.Label28.Location = New System.Drawing.Point(7, 86)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(125, 18)
        Me.Label28.TabIndex = 26
        Me.Label28.Text = "GIFT CARD Amount $"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label27
        '
        Me.Label27.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.Location = New System.Drawing.Point(14, 44)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(117, 18)
        Me.Label27.TabIndex = 25
        Me.Label27.Text = "GIFT CARD Number"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MailFeeCheck
        '
        Me.MailFeeCheck.Checked = True
        Me.MailFeeCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MailFeeCheck.Location = New System.Drawing.Point(32, 169)
        Me.MailFeeCheck.Name = "MailFeeCheck"
        Me.MailFeeCheck.Size = New System.Drawing.Size(119, 22)
        Me.MailFeeCheck.TabIndex = 12
        Me.MailFeeCheck.Text = "Waive Mailing Fee"
        '
        'CompCardChk
        '
        Me.CompCardChk.Location = New System.Drawing.Point(33, 138)
        Me.CompCardChk.Name = "CompCardChk"
        Me.CompCardChk.Size = New System.Drawing.Size(223, 22)
        Me.CompCardChk.TabIndex = 11
        Me.CompCardChk.Text = "Make This Card Complimentary"
        '
        'NewAmountText
        '
        Me.NewAmountText.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NewAmountText.Location = New System.Drawing.Point(138, 85)
        Me.NewAmountText.MaxLength = 0
        Me.NewAmountText.Name = "NewAmountText"
        Me.NewAmountText.Size = New System.Drawing.Size(69, 22)
        Me.NewAmountText.TabIndex = 10
        Me.NewAmountText.Text = "0"
        Me.NewAmountText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CardNumbertxt
        '
        Me.CardNumbertxt.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CardNumbertxt.Location = New System.Drawing.Point(138, 43)
        Me.CardNumbertxt.MaxLength = 0
        Me.CardNumbertxt.Name = "CardNumbertxt"
        Me.CardNumbertxt.Size = New System.Drawing.Size(123, 22)
        Me.CardNumbertxt.TabIndex = 9
        Me.CardNumbertxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Maroon
        Me.Panel4.Location = New System.Drawing.Point(356, 216)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(264, 3)
        Me.Panel4.TabIndex = 41
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Maroon
        Me.Panel5.Location = New System.Drawing.Point(357, 417)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(264, 3)
        Me.Panel5.TabIndex = 42
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(330, 391)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(145, 18)
        Me.Label20.TabIndex = 43
        Me.Label20.Text = "Amount Due $"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(376, 260)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(38, 15)
        Me.Label21.TabIndex = 44
        Me.Label21.Text = "CASH"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(368, 290)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(47, 15)
        Me.Label22.TabIndex = 45
        Me.Label22.Text = "CHECK"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(336, 319)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(82, 15)
        Me.Label23.TabIndex = 46
        Me.Label23.Text = "CREDIT CARD"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GCLbl
        '
        Me.GCLbl.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GCLbl.ForeColor = System.Drawing.Color.Black
        Me.GCLbl.Location = New System.Drawing.Point(344, 348)
        Me.GCLbl.Name = "GCLbl"
        Me.GCLbl.Size = New System.Drawing.Size(74, 15)
        Me.GCLbl.TabIndex = 47
        Me.GCLbl.Text = "GIFT CARD"
        Me.GCLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CashAmttext
        '
        Me.CashAmttext.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CashAmttext.Location = New System.Drawing.Point(432, 257)
        Me.CashAmttext.MaxLength = 0
        Me.CashAmttext.Name = "CashAmttext"
        Me.CashAmttext.Size = New System.Drawing.Size(69, 22)
        Me.CashAmttext.TabIndex = 13
        Me.CashAmttext.Text = "0"
        Me.CashAmttext.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckAmtText
        '
        Me.CheckAmtText.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckAmtText.Location = New System.Drawing.Point(432, 287)
        Me.CheckAmtText.MaxLength = 0
        Me.CheckAmtText.Name = "CheckAmtText"
        Me.CheckAmtText.Size = New System.Drawing.Size(69, 22)
        Me.CheckAmtText.TabIndex = 14
        Me.CheckAmtText.Text = "0"
        Me.CheckAmtText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CCAmtText
        '
        Me.CCAmtText.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CCAmtText.Location = New System.Drawing.Point(432, 316)
        Me.CCAmtText.MaxLength = 0
        Me.CCAmtText.Name = "CCAmtText"
        Me.CCAmtText.Size = New System.Drawing.Size(69, 22)
        Me.CCAmtText.TabIndex = 16
        Me.CCAmtText.Text = "0"
        Me.CCAmtText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GCAmtText
        '
        Me.GCAmtText.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GCAmtText.Location = New System.Drawing.Point(432, 345)
        Me.GCAmtText.MaxLength = 0
        Me.GCAmtText.Name = "GCAmtText"
        Me.GCAmtText.Size = New System.Drawing.Size(69, 22)
        Me.GCAmtText.TabIndex = 17
        Me.GCAmtText.Text = "0"
        Me.GCAmtText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label25
        '
        Me.Label25.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Black
        Me.Label25.Location = New System.Drawing.Point(512, 290)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(65, 18)
        Me.Label25.TabIndex = 52
        Me.Label25.Text = "CHECK#"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GCLbl2
        '
        Me.GCLbl2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GCLbl2.ForeColor = System.Drawing.Color.Black
        Me.GCLbl2.Location = New System.Drawing.Point(504, 348)
        Me.GCLbl2.Name = "GCLbl2"
        Me.GCLbl2.Size = New System.Drawing.Size(50, 15)
        Me.GCLbl2.TabIndex = 53
        Me.GCLbl2.Text = "CARD#"
        Me.GCLbl2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ChkText
        '
        Me.ChkText.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkText.Location = New System.Drawing.Point(573, 287)
        Me.ChkText.MaxLength = 0
        Me.ChkText.Name = "ChkText"
        Me.ChkText.Size = New System.Drawing.Size(89, 22)
        Me.ChkText.TabIndex = 15
        Me.ChkText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GCCardNumText
        '
        Me.GCCardNumText.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GCCardNumText.Location = New System.Drawing.Point(573, 344)
        Me.GCCardNumText.MaxLength = 0
        Me.GCCardNumText.Name = "GCCardNumText"
        Me.GCCardNumText.Size = New System.Drawing.Size(89, 22)
        Me.GCCardNumText.TabIndex = 18
        Me.GCCardNumText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CreditAmttext
        '
        Me.CreditAmttext.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CreditAmttext.Location = New System.Drawing.Point(486, 390)
        Me.CreditAmttext.MaxLength = 0
        Me.CreditAmttext.Name = "CreditAmttext"
        Me.CreditAmttext.Size = New System.Drawing.Size(69, 22)
        Me.CreditAmttext.TabIndex = 19
        Me.CreditAmttext.Text = "0"
        Me.CreditAmttext.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'AxViewPro1
        '
        Me.AxViewPro1.Enabled = True
        Me.AxViewPro1.Location = New System.Drawing.Point(646, 438)
        Me.AxViewPro1.Name = "AxViewPro1"
        Me.AxViewPro1.OcxState = CType(resources.GetObject("AxViewPro1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxViewPro1.Size = New System.Drawing.Size(27, 20)
        Me.AxViewPro1.TabIndex = 54
        Me.AxViewPro1.Visible = False
        '
        'frmMerchandise
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(669, 486)
        Me.ControlBox = False
        Me.Controls.Add(Me.AxViewPro1)
        Me.Controls.Add(Me.GCFrame2)
        Me.Controls.Add(Me.CreditAmttext)
        Me.Controls.Add(Me.GCCardNumText)
        Me.Controls.Add(Me.ChkText)
        Me.Controls.Add(Me.GCAmtText)
        Me.Controls.Add(Me.CCAmtText)
        Me.Controls.Add(Me.CheckAmtText)
        Me.Controls.Add(Me.CashAmttext)
        Me.Controls.Add(Me.ChargeDesc)
        Me.Controls.Add(Me.GCLbl2)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.GCLbl)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.MerchLbl)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.AcceptButn)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMerchandise"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Merchandise and Gift Cards"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GCFrame1.ResumeLayout(False)
        Me.GCFrame1.PerformLayout()
        Me.GCFrame2.ResumeLayout(False)
        Me.GCFrame2.PerformLayout()
        CType(Me.AxViewPro1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents CustomerText0 As System.Windows.Forms.TextBox
    Public WithEvents CustomerText1 As System.Windows.Forms.TextBox
    Public WithEvents CustomerText2 As System.Windows.Forms.TextBox
    Public WithEvents CustomerText3 As System.Windows.Forms.TextBox
    Public WithEvents CustomerText4 As System.Windows.Forms.TextBox
    Public WithEvents CustomerText5 As System.Windows.Forms.TextBox
    Public WithEvents CustomerText6 As System.Windows.Forms.TextBox
    Public WithEvents CustomerText7 As System.Windows.Forms.TextBox
    Public WithEvents InfoText0 As System.Windows.Forms.TextBox
    Public WithEvents InfoText1 As System.Windows.Forms.TextBox
    Public WithEvents InfoText2 As System.Windows.Forms.TextBox
    Public WithEvents InfoText3 As System.Windows.Forms.TextBox
    Friend WithEvents AcceptButn As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents SwipeChk As System.Windows.Forms.CheckBox
    Friend WithEvents ExpYearText As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ExpMonthText As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CardNumberText3 As System.Windows.Forms.TextBox
    Friend WithEvents CardNumberText2 As System.Windows.Forms.TextBox
    Friend WithEvents CardNumberText1 As System.Windows.Forms.TextBox
    Friend WithEvents CardNumberText0 As System.Windows.Forms.TextBox
    Friend WithEvents CreditTypes As System.Windows.Forms.ComboBox
    Friend WithEvents ClrButn As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GCFrame1 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ChargeDesc As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents GCFrame2 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents CashAmttext As System.Windows.Forms.TextBox
    Friend WithEvents CheckAmtText As System.Windows.Forms.TextBox
    Friend WithEvents CCAmtText As System.Windows.Forms.TextBox
    Friend WithEvents GCAmtText As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents ChkText As System.Windows.Forms.TextBox
    Friend WithEvents GCCardNumText As System.Windows.Forms.TextBox
    Friend WithEvents CreditAmttext As System.Windows.Forms.TextBox
    Friend WithEvents CardNumbertxt As System.Windows.Forms.TextBox
    Friend WithEvents NewAmountText As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents CIDText As System.Windows.Forms.TextBox
    Friend WithEvents CompCardChk As System.Windows.Forms.CheckBox
    Friend WithEvents MailFeeCheck As System.Windows.Forms.CheckBox
    Friend WithEvents CIDLbl As System.Windows.Forms.Label
    Friend WithEvents MerchLbl As System.Windows.Forms.Label
    Friend WithEvents GCLbl2 As System.Windows.Forms.Label
    Friend WithEvents btnCustSearch As System.Windows.Forms.Button
    Friend WithEvents btnFindCust As System.Windows.Forms.Button
    Friend WithEvents AxViewPro1 As AxVIEWPR32Lib.AxViewPro
    Friend WithEvents GCLbl As System.Windows.Forms.Label
End Class
