<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomerInfo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCustomerInfo))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.SearchText = New System.Windows.Forms.TextBox
        Me.SearchList = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.List1 = New System.Windows.Forms.ListBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.DelButn = New System.Windows.Forms.Button
        Me.MemoText = New System.Windows.Forms.TextBox
        Me.ExitButn = New System.Windows.Forms.Button
        Me.HistoryButn = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.CompChk = New System.Windows.Forms.CheckBox
        Me.InfoText0 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.InfoText1 = New System.Windows.Forms.TextBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.btnMakeLabel = New System.Windows.Forms.Button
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
        Me.InfoText12 = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.InfoText13 = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.InfoText14 = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.HCardNum = New System.Windows.Forms.TextBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.AddNewButn2 = New System.Windows.Forms.Button
        Me.UpdateButn = New System.Windows.Forms.Button
        Me.GCFrame = New System.Windows.Forms.GroupBox
        Me.AddNewCustButn = New System.Windows.Forms.Button
        Me.Label19 = New System.Windows.Forms.Label
        Me.doGiftCardButn = New System.Windows.Forms.Button
        Me.Label18 = New System.Windows.Forms.Label
        Me.SellLbl = New System.Windows.Forms.Label
        Me.OKButn = New System.Windows.Forms.Button
        Me.txtID = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.TabControl2 = New System.Windows.Forms.TabControl
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.GoldCardChk = New System.Windows.Forms.CheckBox
        Me.GrpChk6 = New System.Windows.Forms.CheckBox
        Me.GrpChk5 = New System.Windows.Forms.CheckBox
        Me.GrpChk4 = New System.Windows.Forms.CheckBox
        Me.GrpChk3 = New System.Windows.Forms.CheckBox
        Me.GrpChk2 = New System.Windows.Forms.CheckBox
        Me.GrpChk1 = New System.Windows.Forms.CheckBox
        Me.SubscrChk = New System.Windows.Forms.CheckBox
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.HistList = New System.Windows.Forms.ListBox
        Me.AxViewPro1 = New AxVIEWPR32Lib.AxViewPro
        Me.infoText00 = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.GCFrame.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        CType(Me.AxViewPro1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.SearchText)
        Me.Panel1.Controls.Add(Me.SearchList)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(5, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(532, 34)
        Me.Panel1.TabIndex = 0
        '
        'SearchText
        '
        Me.SearchText.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SearchText.Location = New System.Drawing.Point(305, 3)
        Me.SearchText.Name = "SearchText"
        Me.SearchText.Size = New System.Drawing.Size(216, 22)
        Me.SearchText.TabIndex = 0
        '
        'SearchList
        '
        Me.SearchList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SearchList.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SearchList.Location = New System.Drawing.Point(85, 3)
        Me.SearchList.Name = "SearchList"
        Me.SearchList.Size = New System.Drawing.Size(148, 24)
        Me.SearchList.TabIndex = 3
        Me.SearchList.TabStop = False
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(243, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 26)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Using..."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(3, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 21)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Find A ..."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.List1)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 58)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(251, 366)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "All Current Matches"
        '
        'List1
        '
        Me.List1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List1.ItemHeight = 16
        Me.List1.Location = New System.Drawing.Point(8, 20)
        Me.List1.Name = "List1"
        Me.List1.Size = New System.Drawing.Size(235, 340)
        Me.List1.TabIndex = 0
        Me.List1.TabStop = False
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(322, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(140, 15)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Individual Detail"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Red
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.DelButn)
        Me.Panel2.Location = New System.Drawing.Point(13, 427)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(239, 31)
        Me.Panel2.TabIndex = 4
        '
        'DelButn
        '
        Me.DelButn.BackColor = System.Drawing.SystemColors.Control
        Me.DelButn.Location = New System.Drawing.Point(3, 3)
        Me.DelButn.Name = "DelButn"
        Me.DelButn.Size = New System.Drawing.Size(230, 23)
        Me.DelButn.TabIndex = 0
        Me.DelButn.TabStop = False
        Me.DelButn.Text = "Delete the Selected Customer Above"
        Me.DelButn.UseVisualStyleBackColor = False
        '
        'MemoText
        '
        Me.MemoText.AcceptsReturn = True
        Me.MemoText.Location = New System.Drawing.Point(8, 506)
        Me.MemoText.Multiline = True
        Me.MemoText.Name = "MemoText"
        Me.MemoText.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.MemoText.Size = New System.Drawing.Size(521, 83)
        Me.MemoText.TabIndex = 17
        Me.MemoText.WordWrap = False
        '
        'ExitButn
        '
        Me.ExitButn.Location = New System.Drawing.Point(4, 702)
        Me.ExitButn.Name = "ExitButn"
        Me.ExitButn.Size = New System.Drawing.Size(72, 27)
        Me.ExitButn.TabIndex = 7
        Me.ExitButn.TabStop = False
        Me.ExitButn.Text = "CANCEL"
        '
        'HistoryButn
        '
        Me.HistoryButn.BackColor = System.Drawing.SystemColors.Control
        Me.HistoryButn.Location = New System.Drawing.Point(3, 2)
        Me.HistoryButn.Name = "HistoryButn"
        Me.HistoryButn.Size = New System.Drawing.Size(99, 28)
        Me.HistoryButn.TabIndex = 8
        Me.HistoryButn.TabStop = False
        Me.HistoryButn.Text = "Sales History"
        Me.HistoryButn.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Blue
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.HistoryButn)
        Me.Panel3.Controls.Add(Me.CompChk)
        Me.Panel3.Location = New System.Drawing.Point(21, 8)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(253, 61)
        Me.Panel3.TabIndex = 9
        '
        'CompChk
        '
        Me.CompChk.Enabled = False
        Me.CompChk.ForeColor = System.Drawing.Color.White
        Me.CompChk.Location = New System.Drawing.Point(7, 36)
        Me.CompChk.Name = "CompChk"
        Me.CompChk.Size = New System.Drawing.Size(245, 19)
        Me.CompChk.TabIndex = 33
        Me.CompChk.Text = "List Reserved, House and Comp Seats Only"
        '
        'InfoText0
        '
        Me.InfoText0.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText0.Location = New System.Drawing.Point(329, 79)
        Me.InfoText0.Name = "InfoText0"
        Me.InfoText0.Size = New System.Drawing.Size(160, 20)
        Me.InfoText0.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(11, 485)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 15)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "MEMO"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(287, 82)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 15)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "LAST"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(288, 104)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 15)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "FIRST"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'InfoText1
        '
        Me.InfoText1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText1.Location = New System.Drawing.Point(329, 101)
        Me.InfoText1.Name = "InfoText1"
        Me.InfoText1.Size = New System.Drawing.Size(160, 20)
        Me.InfoText1.TabIndex = 3
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(283, 139)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(244, 144)
        Me.TabControl1.TabIndex = 15
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.btnMakeLabel)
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
        Me.TabPage1.Size = New System.Drawing.Size(236, 118)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Billing"
        '
        'btnMakeLabel
        '
        Me.btnMakeLabel.Image = My.Resources.Resources.stamp
        Me.btnMakeLabel.Location = New System.Drawing.Point(196, 71)
        Me.btnMakeLabel.Name = "btnMakeLabel"
        Me.btnMakeLabel.Size = New System.Drawing.Size(37, 43)
        Me.btnMakeLabel.TabIndex = 18
        Me.btnMakeLabel.UseVisualStyleBackColor = True
        '
        'Chk1
        '
        Me.Chk1.Checked = True
        Me.Chk1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Chk1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chk1.Location = New System.Drawing.Point(4, 98)
        Me.Chk1.Name = "Chk1"
        Me.Chk1.Size = New System.Drawing.Size(186, 18)
        Me.Chk1.TabIndex = 17
        Me.Chk1.Text = "Make MAILING same as Billing"
        '
        'InfoText6
        '
        Me.InfoText6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText6.Location = New System.Drawing.Point(124, 72)
        Me.InfoText6.Name = "InfoText6"
        Me.InfoText6.Size = New System.Drawing.Size(69, 20)
        Me.InfoText6.TabIndex = 8
        '
        'InfoText5
        '
        Me.InfoText5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText5.Location = New System.Drawing.Point(59, 71)
        Me.InfoText5.MaxLength = 2
        Me.InfoText5.Name = "InfoText5"
        Me.InfoText5.Size = New System.Drawing.Size(28, 20)
        Me.InfoText5.TabIndex = 7
        '
        'InfoText4
        '
        Me.InfoText4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText4.Location = New System.Drawing.Point(59, 50)
        Me.InfoText4.Name = "InfoText4"
        Me.InfoText4.Size = New System.Drawing.Size(134, 20)
        Me.InfoText4.TabIndex = 6
        '
        'InfoText3
        '
        Me.InfoText3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText3.Location = New System.Drawing.Point(59, 29)
        Me.InfoText3.Name = "InfoText3"
        Me.InfoText3.Size = New System.Drawing.Size(160, 20)
        Me.InfoText3.TabIndex = 5
        '
        'InfoText2
        '
        Me.InfoText2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText2.Location = New System.Drawing.Point(59, 8)
        Me.InfoText2.Name = "InfoText2"
        Me.InfoText2.Size = New System.Drawing.Size(160, 20)
        Me.InfoText2.TabIndex = 4
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(88, 74)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(37, 15)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Zip"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(6, 74)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(46, 15)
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
        Me.Label7.Size = New System.Drawing.Size(47, 15)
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
        Me.TabPage2.Size = New System.Drawing.Size(236, 118)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Mailing"
        '
        'DNMCheck
        '
        Me.DNMCheck.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DNMCheck.Location = New System.Drawing.Point(6, 97)
        Me.DNMCheck.Name = "DNMCheck"
        Me.DNMCheck.Size = New System.Drawing.Size(111, 18)
        Me.DNMCheck.TabIndex = 26
        Me.DNMCheck.TabStop = False
        Me.DNMCheck.Text = "DO NOT MAIL"
        '
        'InfoText11
        '
        Me.InfoText11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText11.Location = New System.Drawing.Point(124, 72)
        Me.InfoText11.Name = "InfoText11"
        Me.InfoText11.Size = New System.Drawing.Size(69, 20)
        Me.InfoText11.TabIndex = 13
        '
        'InfoText10
        '
        Me.InfoText10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText10.Location = New System.Drawing.Point(59, 71)
        Me.InfoText10.MaxLength = 2
        Me.InfoText10.Name = "InfoText10"
        Me.InfoText10.Size = New System.Drawing.Size(28, 20)
        Me.InfoText10.TabIndex = 12
        '
        'InfoText9
        '
        Me.InfoText9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText9.Location = New System.Drawing.Point(59, 50)
        Me.InfoText9.Name = "InfoText9"
        Me.InfoText9.Size = New System.Drawing.Size(134, 20)
        Me.InfoText9.TabIndex = 11
        '
        'InfoText8
        '
        Me.InfoText8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText8.Location = New System.Drawing.Point(59, 29)
        Me.InfoText8.Name = "InfoText8"
        Me.InfoText8.Size = New System.Drawing.Size(160, 20)
        Me.InfoText8.TabIndex = 10
        '
        'InfoText7
        '
        Me.InfoText7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText7.Location = New System.Drawing.Point(59, 8)
        Me.InfoText7.Name = "InfoText7"
        Me.InfoText7.Size = New System.Drawing.Size(160, 20)
        Me.InfoText7.TabIndex = 9
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(87, 74)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(36, 15)
        Me.Label11.TabIndex = 25
        Me.Label11.Text = "Zip"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(4, 75)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(49, 15)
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
        Me.Label14.Size = New System.Drawing.Size(47, 15)
        Me.Label14.TabIndex = 22
        Me.Label14.Text = "Address"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'InfoText12
        '
        Me.InfoText12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText12.Location = New System.Drawing.Point(329, 284)
        Me.InfoText12.Name = "InfoText12"
        Me.InfoText12.Size = New System.Drawing.Size(160, 20)
        Me.InfoText12.TabIndex = 14
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(288, 287)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(39, 15)
        Me.Label15.TabIndex = 16
        Me.Label15.Text = "Email"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'InfoText13
        '
        Me.InfoText13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText13.Location = New System.Drawing.Point(382, 307)
        Me.InfoText13.Name = "InfoText13"
        Me.InfoText13.Size = New System.Drawing.Size(107, 20)
        Me.InfoText13.TabIndex = 15
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(334, 310)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(39, 15)
        Me.Label16.TabIndex = 18
        Me.Label16.Text = "Phone"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'InfoText14
        '
        Me.InfoText14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText14.Location = New System.Drawing.Point(382, 330)
        Me.InfoText14.Name = "InfoText14"
        Me.InfoText14.Size = New System.Drawing.Size(107, 20)
        Me.InfoText14.TabIndex = 16
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(287, 333)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(86, 21)
        Me.Label17.TabIndex = 20
        Me.Label17.Text = "Other Daytime Phone"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HCardNum
        '
        Me.HCardNum.Location = New System.Drawing.Point(9, 462)
        Me.HCardNum.Name = "HCardNum"
        Me.HCardNum.Size = New System.Drawing.Size(99, 20)
        Me.HCardNum.TabIndex = 32
        Me.HCardNum.Text = "TextBox1"
        Me.HCardNum.Visible = False
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Gray
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.AddNewButn2)
        Me.Panel5.Controls.Add(Me.Panel3)
        Me.Panel5.Location = New System.Drawing.Point(61, 620)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(401, 77)
        Me.Panel5.TabIndex = 34
        '
        'AddNewButn2
        '
        Me.AddNewButn2.BackColor = System.Drawing.SystemColors.Control
        Me.AddNewButn2.Location = New System.Drawing.Point(282, 9)
        Me.AddNewButn2.Name = "AddNewButn2"
        Me.AddNewButn2.Size = New System.Drawing.Size(115, 23)
        Me.AddNewButn2.TabIndex = 0
        Me.AddNewButn2.Text = "Add New Customer"
        Me.AddNewButn2.UseVisualStyleBackColor = False
        '
        'UpdateButn
        '
        Me.UpdateButn.BackColor = System.Drawing.SystemColors.Control
        Me.UpdateButn.Location = New System.Drawing.Point(412, 594)
        Me.UpdateButn.Name = "UpdateButn"
        Me.UpdateButn.Size = New System.Drawing.Size(115, 23)
        Me.UpdateButn.TabIndex = 1
        Me.UpdateButn.Text = "Update Info"
        Me.UpdateButn.UseVisualStyleBackColor = False
        '
        'GCFrame
        '
        Me.GCFrame.BackColor = System.Drawing.Color.Gray
        Me.GCFrame.Controls.Add(Me.AddNewCustButn)
        Me.GCFrame.Controls.Add(Me.Label19)
        Me.GCFrame.Controls.Add(Me.doGiftCardButn)
        Me.GCFrame.Controls.Add(Me.Label18)
        Me.GCFrame.ForeColor = System.Drawing.Color.Aqua
        Me.GCFrame.Location = New System.Drawing.Point(55, 620)
        Me.GCFrame.Name = "GCFrame"
        Me.GCFrame.Size = New System.Drawing.Size(406, 76)
        Me.GCFrame.TabIndex = 35
        Me.GCFrame.TabStop = False
        Me.GCFrame.Text = "Gift Card Information"
        '
        'AddNewCustButn
        '
        Me.AddNewCustButn.BackColor = System.Drawing.SystemColors.Control
        Me.AddNewCustButn.ForeColor = System.Drawing.Color.Black
        Me.AddNewCustButn.Location = New System.Drawing.Point(249, 47)
        Me.AddNewCustButn.Name = "AddNewCustButn"
        Me.AddNewCustButn.Size = New System.Drawing.Size(138, 23)
        Me.AddNewCustButn.TabIndex = 3
        Me.AddNewCustButn.Text = "Add New Customer"
        Me.AddNewCustButn.UseVisualStyleBackColor = False
        '
        'Label19
        '
        Me.Label19.ForeColor = System.Drawing.Color.White
        Me.Label19.Location = New System.Drawing.Point(235, 30)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(163, 13)
        Me.Label19.TabIndex = 2
        Me.Label19.Text = "Else click ""Add New Customer"""
        '
        'doGiftCardButn
        '
        Me.doGiftCardButn.BackColor = System.Drawing.SystemColors.Control
        Me.doGiftCardButn.ForeColor = System.Drawing.Color.Black
        Me.doGiftCardButn.Location = New System.Drawing.Point(14, 47)
        Me.doGiftCardButn.Name = "doGiftCardButn"
        Me.doGiftCardButn.Size = New System.Drawing.Size(138, 23)
        Me.doGiftCardButn.TabIndex = 1
        Me.doGiftCardButn.Text = "Create New Gift Card"
        Me.doGiftCardButn.UseVisualStyleBackColor = False
        '
        'Label18
        '
        Me.Label18.ForeColor = System.Drawing.Color.White
        Me.Label18.Location = New System.Drawing.Point(8, 15)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(388, 25)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "If this customer was found to be already registered in the database then click th" & _
            "e ""Create New Gift Card"" button."
        '
        'SellLbl
        '
        Me.SellLbl.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SellLbl.Location = New System.Drawing.Point(78, 698)
        Me.SellLbl.Name = "SellLbl"
        Me.SellLbl.Size = New System.Drawing.Size(370, 33)
        Me.SellLbl.TabIndex = 36
        Me.SellLbl.Text = "Click OK to update customer information on the selling screen with the selected c" & _
            "ustomer's data, CANCEL otherwise."
        Me.SellLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'OKButn
        '
        Me.OKButn.Location = New System.Drawing.Point(464, 703)
        Me.OKButn.Name = "OKButn"
        Me.OKButn.Size = New System.Drawing.Size(72, 27)
        Me.OKButn.TabIndex = 37
        Me.OKButn.TabStop = False
        Me.OKButn.Text = "OK"
        '
        'txtID
        '
        Me.txtID.Enabled = False
        Me.txtID.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtID.Location = New System.Drawing.Point(394, 123)
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(95, 20)
        Me.txtID.TabIndex = 45
        '
        'Label20
        '
        Me.Label20.Enabled = False
        Me.Label20.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(349, 126)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(39, 15)
        Me.Label20.TabIndex = 46
        Me.Label20.Text = "ID"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage3)
        Me.TabControl2.Controls.Add(Me.TabPage4)
        Me.TabControl2.Location = New System.Drawing.Point(264, 357)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(263, 147)
        Me.TabControl2.TabIndex = 47
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GoldCardChk)
        Me.TabPage3.Controls.Add(Me.GrpChk6)
        Me.TabPage3.Controls.Add(Me.GrpChk5)
        Me.TabPage3.Controls.Add(Me.GrpChk4)
        Me.TabPage3.Controls.Add(Me.GrpChk3)
        Me.TabPage3.Controls.Add(Me.GrpChk2)
        Me.TabPage3.Controls.Add(Me.GrpChk1)
        Me.TabPage3.Controls.Add(Me.SubscrChk)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(255, 121)
        Me.TabPage3.TabIndex = 0
        Me.TabPage3.Text = "Groups"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GoldCardChk
        '
        Me.GoldCardChk.AutoSize = True
        Me.GoldCardChk.Location = New System.Drawing.Point(158, 6)
        Me.GoldCardChk.Name = "GoldCardChk"
        Me.GoldCardChk.Size = New System.Drawing.Size(82, 17)
        Me.GoldCardChk.TabIndex = 15
        Me.GoldCardChk.Text = "Golden Age"
        Me.GoldCardChk.UseVisualStyleBackColor = True
        '
        'GrpChk6
        '
        Me.GrpChk6.Location = New System.Drawing.Point(14, 97)
        Me.GrpChk6.Name = "GrpChk6"
        Me.GrpChk6.Size = New System.Drawing.Size(215, 15)
        Me.GrpChk6.TabIndex = 14
        Me.GrpChk6.TabStop = False
        Me.GrpChk6.Text = "GroupText"
        '
        'GrpChk5
        '
        Me.GrpChk5.Location = New System.Drawing.Point(14, 81)
        Me.GrpChk5.Name = "GrpChk5"
        Me.GrpChk5.Size = New System.Drawing.Size(215, 15)
        Me.GrpChk5.TabIndex = 13
        Me.GrpChk5.TabStop = False
        Me.GrpChk5.Text = "GroupText"
        '
        'GrpChk4
        '
        Me.GrpChk4.Location = New System.Drawing.Point(14, 67)
        Me.GrpChk4.Name = "GrpChk4"
        Me.GrpChk4.Size = New System.Drawing.Size(215, 15)
        Me.GrpChk4.TabIndex = 12
        Me.GrpChk4.TabStop = False
        Me.GrpChk4.Text = "GroupText"
        '
        'GrpChk3
        '
        Me.GrpChk3.Location = New System.Drawing.Point(14, 52)
        Me.GrpChk3.Name = "GrpChk3"
        Me.GrpChk3.Size = New System.Drawing.Size(215, 15)
        Me.GrpChk3.TabIndex = 11
        Me.GrpChk3.TabStop = False
        Me.GrpChk3.Text = "GroupText"
        '
        'GrpChk2
        '
        Me.GrpChk2.Location = New System.Drawing.Point(14, 38)
        Me.GrpChk2.Name = "GrpChk2"
        Me.GrpChk2.Size = New System.Drawing.Size(215, 15)
        Me.GrpChk2.TabIndex = 10
        Me.GrpChk2.TabStop = False
        Me.GrpChk2.Text = "GroupText"
        '
        'GrpChk1
        '
        Me.GrpChk1.Location = New System.Drawing.Point(14, 23)
        Me.GrpChk1.Name = "GrpChk1"
        Me.GrpChk1.Size = New System.Drawing.Size(215, 15)
        Me.GrpChk1.TabIndex = 9
        Me.GrpChk1.TabStop = False
        Me.GrpChk1.Text = "GroupText"
        '
        'SubscrChk
        '
        Me.SubscrChk.Location = New System.Drawing.Point(14, 6)
        Me.SubscrChk.Name = "SubscrChk"
        Me.SubscrChk.Size = New System.Drawing.Size(78, 15)
        Me.SubscrChk.TabIndex = 8
        Me.SubscrChk.TabStop = False
        Me.SubscrChk.Text = "Subscriber"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.HistList)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(255, 121)
        Me.TabPage4.TabIndex = 1
        Me.TabPage4.Text = "Brief History"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'HistList
        '
        Me.HistList.FormattingEnabled = True
        Me.HistList.Location = New System.Drawing.Point(5, 6)
        Me.HistList.Name = "HistList"
        Me.HistList.Size = New System.Drawing.Size(249, 108)
        Me.HistList.TabIndex = 0
        '
        'AxViewPro1
        '
        Me.AxViewPro1.Enabled = True
        Me.AxViewPro1.Location = New System.Drawing.Point(511, 95)
        Me.AxViewPro1.Name = "AxViewPro1"
        Me.AxViewPro1.OcxState = CType(resources.GetObject("AxViewPro1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxViewPro1.Size = New System.Drawing.Size(15, 23)
        Me.AxViewPro1.TabIndex = 48
        Me.AxViewPro1.Visible = False
        '
        'infoText00
        '
        Me.infoText00.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.infoText00.Location = New System.Drawing.Point(329, 58)
        Me.infoText00.Name = "infoText00"
        Me.infoText00.Size = New System.Drawing.Size(70, 20)
        Me.infoText00.TabIndex = 1
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(287, 61)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(39, 15)
        Me.Label21.TabIndex = 50
        Me.Label21.Text = "Sal"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmCustomerInfo
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Ivory
        Me.ClientSize = New System.Drawing.Size(541, 743)
        Me.Controls.Add(Me.infoText00)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.UpdateButn)
        Me.Controls.Add(Me.AxViewPro1)
        Me.Controls.Add(Me.TabControl2)
        Me.Controls.Add(Me.txtID)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.GCFrame)
        Me.Controls.Add(Me.OKButn)
        Me.Controls.Add(Me.SellLbl)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.HCardNum)
        Me.Controls.Add(Me.InfoText14)
        Me.Controls.Add(Me.InfoText13)
        Me.Controls.Add(Me.InfoText12)
        Me.Controls.Add(Me.InfoText1)
        Me.Controls.Add(Me.InfoText0)
        Me.Controls.Add(Me.MemoText)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ExitButn)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCustomerInfo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Customer Information"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.GCFrame.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        CType(Me.AxViewPro1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnMakeLabel As System.Windows.Forms.Button
    Friend WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SearchList As System.Windows.Forms.ComboBox
    Friend WithEvents SearchText As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents List1 As System.Windows.Forms.ListBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents DelButn As System.Windows.Forms.Button
    Friend WithEvents MemoText As System.Windows.Forms.TextBox
    Friend WithEvents ExitButn As System.Windows.Forms.Button
    Friend WithEvents HistoryButn As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents InfoText0 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents InfoText1 As System.Windows.Forms.TextBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents InfoText2 As System.Windows.Forms.TextBox
    Friend WithEvents InfoText3 As System.Windows.Forms.TextBox
    Friend WithEvents InfoText4 As System.Windows.Forms.TextBox
    Friend WithEvents InfoText5 As System.Windows.Forms.TextBox
    Friend WithEvents InfoText6 As System.Windows.Forms.TextBox
    Friend WithEvents InfoText11 As System.Windows.Forms.TextBox
    Friend WithEvents InfoText10 As System.Windows.Forms.TextBox
    Friend WithEvents InfoText9 As System.Windows.Forms.TextBox
    Friend WithEvents InfoText8 As System.Windows.Forms.TextBox
    Friend WithEvents InfoText7 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents InfoText12 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents InfoText13 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents InfoText14 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents HCardNum As System.Windows.Forms.TextBox
    Friend WithEvents CompChk As System.Windows.Forms.CheckBox
    Friend WithEvents Chk1 As System.Windows.Forms.CheckBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents AddNewButn2 As System.Windows.Forms.Button
    Friend WithEvents UpdateButn As System.Windows.Forms.Button
    Friend WithEvents GCFrame As System.Windows.Forms.GroupBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents doGiftCardButn As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents AddNewCustButn As System.Windows.Forms.Button
    Friend WithEvents SellLbl As System.Windows.Forms.Label
    Friend WithEvents OKButn As System.Windows.Forms.Button
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GoldCardChk As System.Windows.Forms.CheckBox
    Friend WithEvents GrpChk6 As System.Windows.Forms.CheckBox
    Friend WithEvents GrpChk5 As System.Windows.Forms.CheckBox
    Friend WithEvents GrpChk4 As System.Windows.Forms.CheckBox
    Friend WithEvents GrpChk3 As System.Windows.Forms.CheckBox
    Friend WithEvents GrpChk2 As System.Windows.Forms.CheckBox
    Friend WithEvents GrpChk1 As System.Windows.Forms.CheckBox
    Friend WithEvents SubscrChk As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents HistList As System.Windows.Forms.ListBox
    Friend WithEvents AxViewPro1 As AxVIEWPR32Lib.AxViewPro
    Friend WithEvents infoText00 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents DNMCheck As System.Windows.Forms.CheckBox
End Class
