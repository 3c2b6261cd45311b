<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddCustomer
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

    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents GoldCardChk As System.Windows.Forms.CheckBox
    Friend WithEvents GrpChk6 As System.Windows.Forms.CheckBox
    Friend WithEvents GrpChk5 As System.Windows.Forms.CheckBox
    Friend WithEvents GrpChk4 As System.Windows.Forms.CheckBox
    Friend WithEvents GrpChk3 As System.Windows.Forms.CheckBox
    Friend WithEvents GrpChk2 As System.Windows.Forms.CheckBox
    Friend WithEvents GrpChk1 As System.Windows.Forms.CheckBox
    Friend WithEvents SubscrChk As System.Windows.Forms.CheckBox
    Friend WithEvents InfoText14 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents InfoText13 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents InfoText12 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Chk1 As System.Windows.Forms.CheckBox
    Friend WithEvents InfoText6 As System.Windows.Forms.TextBox
    Friend WithEvents InfoText5 As System.Windows.Forms.TextBox
    Friend WithEvents InfoText4 As System.Windows.Forms.TextBox
    Friend WithEvents InfoText3 As System.Windows.Forms.TextBox
    Friend WithEvents InfoText2 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents InfoText11 As System.Windows.Forms.TextBox
    Friend WithEvents InfoText10 As System.Windows.Forms.TextBox
    Friend WithEvents InfoText9 As System.Windows.Forms.TextBox
    Friend WithEvents InfoText8 As System.Windows.Forms.TextBox
    Friend WithEvents InfoText7 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents InfoText1 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents InfoText0 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents MemoText As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents AxViewPro1 As AxVIEWPR32Lib.AxViewPro
    Friend WithEvents DNMCheck As System.Windows.Forms.CheckBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddCustomer))
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.GoldCardChk = New System.Windows.Forms.CheckBox
        Me.GrpChk6 = New System.Windows.Forms.CheckBox
        Me.GrpChk5 = New System.Windows.Forms.CheckBox
        Me.GrpChk4 = New System.Windows.Forms.CheckBox
        Me.GrpChk3 = New System.Windows.Forms.CheckBox
        Me.GrpChk2 = New System.Windows.Forms.CheckBox
        Me.GrpChk1 = New System.Windows.Forms.CheckBox
        Me.SubscrChk = New System.Windows.Forms.CheckBox
        Me.InfoText14 = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.InfoText13 = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.InfoText12 = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Chk1 = New System.Windows.Forms.CheckBox
        Me.InfoText6 = New System.Windows.Forms.TextBox
        Me.InfoText5 = New System.Windows.Forms.TextBox
        Me.InfoText4 = New System.Windows.Forms.TextBox
        Me.InfoText3 = New System.Windows.Forms.TextBox
        Me.InfoText2 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.DNMCheck = New System.Windows.Forms.CheckBox
        Me.InfoText11 = New System.Windows.Forms.TextBox
        Me.InfoText10 = New System.Windows.Forms.TextBox
        Me.InfoText9 = New System.Windows.Forms.TextBox
        Me.InfoText8 = New System.Windows.Forms.TextBox
        Me.InfoText7 = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.InfoText1 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.InfoText0 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.MemoText = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.AxViewPro1 = New AxVIEWPR32Lib.AxViewPro
        Me.Panel4.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.AxViewPro1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.GoldCardChk)
        Me.Panel4.Controls.Add(Me.GrpChk6)
        Me.Panel4.Controls.Add(Me.GrpChk5)
        Me.Panel4.Controls.Add(Me.GrpChk4)
        Me.Panel4.Controls.Add(Me.GrpChk3)
        Me.Panel4.Controls.Add(Me.GrpChk2)
        Me.Panel4.Controls.Add(Me.GrpChk1)
        Me.Panel4.Controls.Add(Me.SubscrChk)
        Me.Panel4.Location = New System.Drawing.Point(56, 345)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(229, 112)
        Me.Panel4.TabIndex = 45
        '
        'GoldCardChk
        '
        Me.GoldCardChk.AutoSize = True
        Me.GoldCardChk.Location = New System.Drawing.Point(141, 3)
        Me.GoldCardChk.Name = "GoldCardChk"
        Me.GoldCardChk.Size = New System.Drawing.Size(82, 17)
        Me.GoldCardChk.TabIndex = 7
        Me.GoldCardChk.TabStop = False
        Me.GoldCardChk.Text = "Golden Age"
        Me.GoldCardChk.UseVisualStyleBackColor = True
        '
        'GrpChk6
        '
        Me.GrpChk6.Location = New System.Drawing.Point(9, 94)
        Me.GrpChk6.Name = "GrpChk6"
        Me.GrpChk6.Size = New System.Drawing.Size(215, 15)
        Me.GrpChk6.TabIndex = 6
        Me.GrpChk6.TabStop = False
        Me.GrpChk6.Text = "GroupText"
        '
        'GrpChk5
        '
        Me.GrpChk5.Location = New System.Drawing.Point(9, 78)
        Me.GrpChk5.Name = "GrpChk5"
        Me.GrpChk5.Size = New System.Drawing.Size(215, 15)
        Me.GrpChk5.TabIndex = 5
        Me.GrpChk5.TabStop = False
        Me.GrpChk5.Text = "GroupText"
        '
        'GrpChk4
        '
        Me.GrpChk4.Location = New System.Drawing.Point(9, 64)
        Me.GrpChk4.Name = "GrpChk4"
        Me.GrpChk4.Size = New System.Drawing.Size(215, 15)
        Me.GrpChk4.TabIndex = 4
        Me.GrpChk4.TabStop = False
        Me.GrpChk4.Text = "GroupText"
        '
        'GrpChk3
        '
        Me.GrpChk3.Location = New System.Drawing.Point(9, 49)
        Me.GrpChk3.Name = "GrpChk3"
        Me.GrpChk3.Size = New System.Drawing.Size(215, 15)
        Me.GrpChk3.TabIndex = 3
        Me.GrpChk3.TabStop = False
        Me.GrpChk3.Text = "GroupText"
        '
        'GrpChk2
        '
        Me.GrpChk2.Location = New System.Drawing.Point(9, 35)
        Me.GrpChk2.Name = "GrpChk2"
        Me.GrpChk2.Size = New System.Drawing.Size(215, 15)
        Me.GrpChk2.TabIndex = 2
        Me.GrpChk2.TabStop = False
        Me.GrpChk2.Text = "GroupText"
        '
        'GrpChk1
        '
        Me.GrpChk1.Location = New System.Drawing.Point(9, 20)
        Me.GrpChk1.Name = "GrpChk1"
        Me.GrpChk1.Size = New System.Drawing.Size(215, 15)
        Me.GrpChk1.TabIndex = 1
        Me.GrpChk1.TabStop = False
        Me.GrpChk1.Text = "GroupText"
        '
        'SubscrChk
        '
        Me.SubscrChk.Location = New System.Drawing.Point(9, 3)
        Me.SubscrChk.Name = "SubscrChk"
        Me.SubscrChk.Size = New System.Drawing.Size(78, 15)
        Me.SubscrChk.TabIndex = 0
        Me.SubscrChk.TabStop = False
        Me.SubscrChk.Text = "Subscriber"
        '
        'InfoText14
        '
        Me.InfoText14.AcceptsTab = True
        Me.InfoText14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText14.Location = New System.Drawing.Point(152, 316)
        Me.InfoText14.Name = "InfoText14"
        Me.InfoText14.Size = New System.Drawing.Size(107, 20)
        Me.InfoText14.TabIndex = 9
        Me.InfoText14.TabStop = False
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(56, 319)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(86, 21)
        Me.Label17.TabIndex = 44
        Me.Label17.Text = "Other Daytime Phone"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'InfoText13
        '
        Me.InfoText13.AcceptsTab = True
        Me.InfoText13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText13.Location = New System.Drawing.Point(152, 286)
        Me.InfoText13.Name = "InfoText13"
        Me.InfoText13.Size = New System.Drawing.Size(107, 20)
        Me.InfoText13.TabIndex = 8
        Me.InfoText13.TabStop = False
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(104, 289)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(39, 15)
        Me.Label16.TabIndex = 43
        Me.Label16.Text = "Phone"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'InfoText12
        '
        Me.InfoText12.AcceptsTab = True
        Me.InfoText12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText12.Location = New System.Drawing.Point(96, 258)
        Me.InfoText12.Name = "InfoText12"
        Me.InfoText12.Size = New System.Drawing.Size(160, 20)
        Me.InfoText12.TabIndex = 7
        Me.InfoText12.TabStop = False
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(56, 261)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(39, 15)
        Me.Label15.TabIndex = 42
        Me.Label15.Text = "Email"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(56, 106)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(231, 144)
        Me.TabControl1.TabIndex = 41
        Me.TabControl1.TabStop = False
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Chk1)
        Me.TabPage1.Controls.Add(Me.InfoText6)
        Me.TabPage1.Controls.Add(Me.InfoText5)
        Me.TabPage1.Controls.Add(Me.InfoText4)
        Me.TabPage1.Controls.Add(Me.InfoText3)
        Me.TabPage1.Controls.Add(Me.InfoText2)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(223, 118)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Billing"
        '
        'Chk1
        '
        Me.Chk1.Checked = True
        Me.Chk1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Chk1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chk1.Location = New System.Drawing.Point(11, 98)
        Me.Chk1.Name = "Chk1"
        Me.Chk1.Size = New System.Drawing.Size(188, 20)
        Me.Chk1.TabIndex = 17
        Me.Chk1.TabStop = False
        Me.Chk1.Text = "Make MAILING same as Billing"
        '
        'InfoText6
        '
        Me.InfoText6.AcceptsTab = True
        Me.InfoText6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText6.Location = New System.Drawing.Point(148, 72)
        Me.InfoText6.Name = "InfoText6"
        Me.InfoText6.Size = New System.Drawing.Size(69, 20)
        Me.InfoText6.TabIndex = 6
        Me.InfoText6.TabStop = False
        '
        'InfoText5
        '
        Me.InfoText5.AcceptsTab = True
        Me.InfoText5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText5.Location = New System.Drawing.Point(59, 71)
        Me.InfoText5.MaxLength = 2
        Me.InfoText5.Name = "InfoText5"
        Me.InfoText5.Size = New System.Drawing.Size(28, 20)
        Me.InfoText5.TabIndex = 5
        Me.InfoText5.TabStop = False
        '
        'InfoText4
        '
        Me.InfoText4.AcceptsTab = True
        Me.InfoText4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText4.Location = New System.Drawing.Point(59, 50)
        Me.InfoText4.Name = "InfoText4"
        Me.InfoText4.Size = New System.Drawing.Size(134, 20)
        Me.InfoText4.TabIndex = 4
        Me.InfoText4.TabStop = False
        '
        'InfoText3
        '
        Me.InfoText3.AcceptsTab = True
        Me.InfoText3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText3.Location = New System.Drawing.Point(59, 29)
        Me.InfoText3.Name = "InfoText3"
        Me.InfoText3.Size = New System.Drawing.Size(160, 20)
        Me.InfoText3.TabIndex = 3
        Me.InfoText3.TabStop = False
        '
        'InfoText2
        '
        Me.InfoText2.AcceptsTab = True
        Me.InfoText2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText2.Location = New System.Drawing.Point(59, 8)
        Me.InfoText2.Name = "InfoText2"
        Me.InfoText2.Size = New System.Drawing.Size(160, 20)
        Me.InfoText2.TabIndex = 2
        Me.InfoText2.TabStop = False
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(91, 74)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(51, 17)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Zip"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(3, 73)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(51, 17)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "State"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(8, 52)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(47, 15)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "City"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(7, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(50, 15)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Address"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.DNMCheck)
        Me.TabPage2.Controls.Add(Me.InfoText11)
        Me.TabPage2.Controls.Add(Me.InfoText10)
        Me.TabPage2.Controls.Add(Me.InfoText9)
        Me.TabPage2.Controls.Add(Me.InfoText8)
        Me.TabPage2.Controls.Add(Me.InfoText7)
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.Label13)
        Me.TabPage2.Controls.Add(Me.Label14)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(223, 118)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Mailing"
        Me.TabPage2.Visible = False
        '
        'DNMCheck
        '
        Me.DNMCheck.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DNMCheck.Location = New System.Drawing.Point(6, 97)
        Me.DNMCheck.Name = "DNMCheck"
        Me.DNMCheck.Size = New System.Drawing.Size(111, 18)
        Me.DNMCheck.TabIndex = 27
        Me.DNMCheck.TabStop = False
        Me.DNMCheck.Text = "DO NOT MAIL"
        '
        'InfoText11
        '
        Me.InfoText11.AcceptsTab = True
        Me.InfoText11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText11.Location = New System.Drawing.Point(149, 72)
        Me.InfoText11.Name = "InfoText11"
        Me.InfoText11.Size = New System.Drawing.Size(69, 20)
        Me.InfoText11.TabIndex = 14
        '
        'InfoText10
        '
        Me.InfoText10.AcceptsTab = True
        Me.InfoText10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText10.Location = New System.Drawing.Point(59, 71)
        Me.InfoText10.MaxLength = 2
        Me.InfoText10.Name = "InfoText10"
        Me.InfoText10.Size = New System.Drawing.Size(28, 20)
        Me.InfoText10.TabIndex = 13
        '
        'InfoText9
        '
        Me.InfoText9.AcceptsTab = True
        Me.InfoText9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText9.Location = New System.Drawing.Point(59, 50)
        Me.InfoText9.Name = "InfoText9"
        Me.InfoText9.Size = New System.Drawing.Size(134, 20)
        Me.InfoText9.TabIndex = 12
        '
        'InfoText8
        '
        Me.InfoText8.AcceptsTab = True
        Me.InfoText8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText8.Location = New System.Drawing.Point(59, 29)
        Me.InfoText8.Name = "InfoText8"
        Me.InfoText8.Size = New System.Drawing.Size(160, 20)
        Me.InfoText8.TabIndex = 11
        '
        'InfoText7
        '
        Me.InfoText7.AcceptsTab = True
        Me.InfoText7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText7.Location = New System.Drawing.Point(59, 8)
        Me.InfoText7.Name = "InfoText7"
        Me.InfoText7.Size = New System.Drawing.Size(160, 20)
        Me.InfoText7.TabIndex = 10
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(91, 74)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(52, 17)
        Me.Label11.TabIndex = 25
        Me.Label11.Text = "Zip"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(7, 74)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(46, 15)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "State"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(8, 52)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(47, 15)
        Me.Label13.TabIndex = 23
        Me.Label13.Text = "City"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(7, 10)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(51, 15)
        Me.Label14.TabIndex = 22
        Me.Label14.Text = "Address"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'InfoText1
        '
        Me.InfoText1.AcceptsTab = True
        Me.InfoText1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText1.Location = New System.Drawing.Point(96, 72)
        Me.InfoText1.Name = "InfoText1"
        Me.InfoText1.Size = New System.Drawing.Size(160, 20)
        Me.InfoText1.TabIndex = 1
        Me.InfoText1.TabStop = False
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(56, 75)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 15)
        Me.Label6.TabIndex = 38
        Me.Label6.Text = "FIRST"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(56, 45)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 15)
        Me.Label5.TabIndex = 36
        Me.Label5.Text = "LAST"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'InfoText0
        '
        Me.InfoText0.AcceptsTab = True
        Me.InfoText0.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText0.Location = New System.Drawing.Point(96, 42)
        Me.InfoText0.Name = "InfoText0"
        Me.InfoText0.Size = New System.Drawing.Size(160, 20)
        Me.InfoText0.TabIndex = 0
        Me.InfoText0.TabStop = False
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(59, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(298, 15)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "Add a new Mailing List (or Customer) entry"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'MemoText
        '
        Me.MemoText.AcceptsReturn = True
        Me.MemoText.Location = New System.Drawing.Point(24, 482)
        Me.MemoText.Multiline = True
        Me.MemoText.Name = "MemoText"
        Me.MemoText.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.MemoText.Size = New System.Drawing.Size(380, 123)
        Me.MemoText.TabIndex = 47
        Me.MemoText.TabStop = False
        Me.MemoText.WordWrap = False
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(26, 465)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 15)
        Me.Label4.TabIndex = 48
        Me.Label4.Text = "MEMO"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(322, 138)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(93, 47)
        Me.Button1.TabIndex = 49
        Me.Button1.TabStop = False
        Me.Button1.Text = "Check Address Duplication"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(11, 630)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(79, 28)
        Me.Button2.TabIndex = 50
        Me.Button2.TabStop = False
        Me.Button2.Text = "CANCEL"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(327, 630)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(79, 28)
        Me.Button3.TabIndex = 51
        Me.Button3.TabStop = False
        Me.Button3.Text = "ADD"
        '
        'AxViewPro1
        '
        Me.AxViewPro1.Enabled = True
        Me.AxViewPro1.Location = New System.Drawing.Point(351, 310)
        Me.AxViewPro1.Name = "AxViewPro1"
        Me.AxViewPro1.OcxState = CType(resources.GetObject("AxViewPro1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxViewPro1.Size = New System.Drawing.Size(15, 9)
        Me.AxViewPro1.TabIndex = 52
        Me.AxViewPro1.Visible = False
        '
        'frmAddCustomer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(427, 669)
        Me.ControlBox = False
        Me.Controls.Add(Me.AxViewPro1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.MemoText)
        Me.Controls.Add(Me.InfoText14)
        Me.Controls.Add(Me.InfoText13)
        Me.Controls.Add(Me.InfoText12)
        Me.Controls.Add(Me.InfoText1)
        Me.Controls.Add(Me.InfoText0)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAddCustomer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Add New Customer"
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.AxViewPro1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
