Partial Public Class frmLabels
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLabels))
        Me.ExitButn = New System.Windows.Forms.Button
        Me.HScroll1 = New System.Windows.Forms.HScrollBar
        Me.PrintButn = New System.Windows.Forms.Button
        Me.PrintAllButn = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.ProjList = New System.Windows.Forms.ListBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Button4 = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.showList = New System.Windows.Forms.ListBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Button3 = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ZipList = New System.Windows.Forms.ListBox
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.GOption72 = New System.Windows.Forms.RadioButton
        Me.GOption71 = New System.Windows.Forms.RadioButton
        Me.GOption70 = New System.Windows.Forms.RadioButton
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.GOption62 = New System.Windows.Forms.RadioButton
        Me.GOption61 = New System.Windows.Forms.RadioButton
        Me.GOption60 = New System.Windows.Forms.RadioButton
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.GOption52 = New System.Windows.Forms.RadioButton
        Me.GOption51 = New System.Windows.Forms.RadioButton
        Me.GOption50 = New System.Windows.Forms.RadioButton
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.GOption42 = New System.Windows.Forms.RadioButton
        Me.GOption41 = New System.Windows.Forms.RadioButton
        Me.GOption40 = New System.Windows.Forms.RadioButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GOption32 = New System.Windows.Forms.RadioButton
        Me.GOption31 = New System.Windows.Forms.RadioButton
        Me.GOption30 = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GOption22 = New System.Windows.Forms.RadioButton
        Me.GOption21 = New System.Windows.Forms.RadioButton
        Me.GOption20 = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GOption12 = New System.Windows.Forms.RadioButton
        Me.GOption11 = New System.Windows.Forms.RadioButton
        Me.GOption10 = New System.Windows.Forms.RadioButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.cbWithOutSale = New System.Windows.Forms.CheckBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.btnNewCustLabels = New System.Windows.Forms.Button
        Me.ETime = New System.Windows.Forms.TextBox
        Me.STime = New System.Windows.Forms.TextBox
        Me.Endtext = New System.Windows.Forms.TextBox
        Me.Begintext = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.TFOption6 = New System.Windows.Forms.RadioButton
        Me.YTDCheck = New System.Windows.Forms.CheckBox
        Me.TFOption5 = New System.Windows.Forms.RadioButton
        Me.TFOption4 = New System.Windows.Forms.RadioButton
        Me.TFOption3 = New System.Windows.Forms.RadioButton
        Me.TFOption2 = New System.Windows.Forms.RadioButton
        Me.TFOption1 = New System.Windows.Forms.RadioButton
        Me.TFOption0 = New System.Windows.Forms.RadioButton
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.chkBoxALLCAPS = New System.Windows.Forms.CheckBox
        Me.useSALChk = New System.Windows.Forms.CheckBox
        Me.Option13 = New System.Windows.Forms.RadioButton
        Me.Option12 = New System.Windows.Forms.RadioButton
        Me.Option11 = New System.Windows.Forms.RadioButton
        Me.Option10 = New System.Windows.Forms.RadioButton
        Me.ByZipCheck = New System.Windows.Forms.CheckBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.pgLbl = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Button1 = New System.Windows.Forms.Button
        Me.ViewPro1 = New AxVIEWPR32Lib.AxViewPro
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.ViewPro1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        Me.SuspendLayout()
        '
        'ExitButn
        '
        Me.ExitButn.BackColor = System.Drawing.SystemColors.Control
        Me.ExitButn.Location = New System.Drawing.Point(686, 582)
        Me.ExitButn.Name = "ExitButn"
        Me.ExitButn.Size = New System.Drawing.Size(72, 36)
        Me.ExitButn.TabIndex = 0
        Me.ExitButn.Text = "EXIT"
        Me.ExitButn.UseVisualStyleBackColor = False
        '
        'HScroll1
        '
        Me.HScroll1.LargeChange = 1
        Me.HScroll1.Location = New System.Drawing.Point(163, 566)
        Me.HScroll1.Name = "HScroll1"
        Me.HScroll1.Size = New System.Drawing.Size(472, 19)
        Me.HScroll1.TabIndex = 10
        Me.HScroll1.Visible = False
        '
        'PrintButn
        '
        Me.PrintButn.BackColor = System.Drawing.SystemColors.Control
        Me.PrintButn.Location = New System.Drawing.Point(18, 594)
        Me.PrintButn.Name = "PrintButn"
        Me.PrintButn.Size = New System.Drawing.Size(121, 25)
        Me.PrintButn.TabIndex = 9
        Me.PrintButn.Text = "PRINT THIS PAGE"
        Me.PrintButn.UseVisualStyleBackColor = False
        '
        'PrintAllButn
        '
        Me.PrintAllButn.BackColor = System.Drawing.SystemColors.Control
        Me.PrintAllButn.Location = New System.Drawing.Point(145, 593)
        Me.PrintAllButn.Name = "PrintAllButn"
        Me.PrintAllButn.Size = New System.Drawing.Size(121, 25)
        Me.PrintAllButn.TabIndex = 11
        Me.PrintAllButn.Text = "PRINT ALL PAGES"
        Me.PrintAllButn.UseVisualStyleBackColor = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(30, 11)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(595, 205)
        Me.TabControl1.TabIndex = 13
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.Blue
        Me.TabPage1.Controls.Add(Me.ProjList)
        Me.TabPage1.Controls.Add(Me.Panel3)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.showList)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(587, 178)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Show Attendance"
        '
        'ProjList
        '
        Me.ProjList.ItemHeight = 14
        Me.ProjList.Location = New System.Drawing.Point(485, 128)
        Me.ProjList.Name = "ProjList"
        Me.ProjList.Size = New System.Drawing.Size(76, 18)
        Me.ProjList.TabIndex = 18
        Me.ProjList.Visible = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Maroon
        Me.Panel3.Controls.Add(Me.Button4)
        Me.Panel3.Location = New System.Drawing.Point(477, 57)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(107, 52)
        Me.Panel3.TabIndex = 17
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.SystemColors.Control
        Me.Button4.Location = New System.Drawing.Point(3, 3)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(101, 45)
        Me.Button4.TabIndex = 14
        Me.Button4.Text = "De-Select ALL"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Yellow
        Me.Label7.Location = New System.Drawing.Point(200, 21)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(122, 15)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "{Project} - Show Name"
        '
        'showList
        '
        Me.showList.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.showList.ItemHeight = 14
        Me.showList.Location = New System.Drawing.Point(53, 36)
        Me.showList.Name = "showList"
        Me.showList.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.showList.Size = New System.Drawing.Size(418, 88)
        Me.showList.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(1, 151)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(475, 15)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "If multiple shows are selected, the output includes persons attending *any* of th" & _
            "e selections ..."
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(2, 134)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(392, 15)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "If no shows are selected, the output will not be limited by attendance at all..."
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(3, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(472, 15)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Select the Shows For Whose Attendees You Want Included in the Output"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.Blue
        Me.TabPage2.Controls.Add(Me.CheckBox1)
        Me.TabPage2.Controls.Add(Me.Panel2)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.ZipList)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(587, 178)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Zip Codes"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Maroon
        Me.Panel2.Controls.Add(Me.Button3)
        Me.Panel2.Location = New System.Drawing.Point(458, 52)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(113, 52)
        Me.Panel2.TabIndex = 16
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.SystemColors.Control
        Me.Button3.Location = New System.Drawing.Point(0, 0)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(110, 49)
        Me.Button3.TabIndex = 14
        Me.Button3.Text = "De-Select ALL"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(13, 105)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(231, 34)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "If no Zipcodes are selected, the output will not be limited by zipcode at all..."
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(12, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(231, 34)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Select Which Zipcodes to EXCLUSIVELY Include in the Output"
        '
        'ZipList
        '
        Me.ZipList.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZipList.ItemHeight = 14
        Me.ZipList.Location = New System.Drawing.Point(262, 22)
        Me.ZipList.Name = "ZipList"
        Me.ZipList.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ZipList.Size = New System.Drawing.Size(156, 116)
        Me.ZipList.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.Blue
        Me.TabPage3.Controls.Add(Me.GroupBox7)
        Me.TabPage3.Controls.Add(Me.GroupBox6)
        Me.TabPage3.Controls.Add(Me.GroupBox5)
        Me.TabPage3.Controls.Add(Me.GroupBox4)
        Me.TabPage3.Controls.Add(Me.GroupBox3)
        Me.TabPage3.Controls.Add(Me.GroupBox2)
        Me.TabPage3.Controls.Add(Me.GroupBox1)
        Me.TabPage3.Controls.Add(Me.Label3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(587, 179)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Groups"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.GOption72)
        Me.GroupBox7.Controls.Add(Me.GOption71)
        Me.GroupBox7.Controls.Add(Me.GOption70)
        Me.GroupBox7.Location = New System.Drawing.Point(7, 151)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(572, 25)
        Me.GroupBox7.TabIndex = 9
        Me.GroupBox7.TabStop = False
        '
        'GOption72
        '
        Me.GOption72.Checked = True
        Me.GOption72.ForeColor = System.Drawing.Color.White
        Me.GOption72.Location = New System.Drawing.Point(522, 8)
        Me.GOption72.Name = "GOption72"
        Me.GOption72.Size = New System.Drawing.Size(47, 15)
        Me.GOption72.TabIndex = 2
        Me.GOption72.TabStop = True
        Me.GOption72.Text = "Both"
        '
        'GOption71
        '
        Me.GOption71.ForeColor = System.Drawing.Color.White
        Me.GOption71.Location = New System.Drawing.Point(237, 8)
        Me.GOption71.Name = "GOption71"
        Me.GOption71.Size = New System.Drawing.Size(265, 16)
        Me.GOption71.TabIndex = 1
        Me.GOption71.Text = "Non-Subscribers"
        '
        'GOption70
        '
        Me.GOption70.ForeColor = System.Drawing.Color.White
        Me.GOption70.Location = New System.Drawing.Point(8, 7)
        Me.GOption70.Name = "GOption70"
        Me.GOption70.Size = New System.Drawing.Size(210, 17)
        Me.GOption70.TabIndex = 0
        Me.GOption70.Text = "Subscribers"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.GOption62)
        Me.GroupBox6.Controls.Add(Me.GOption61)
        Me.GroupBox6.Controls.Add(Me.GOption60)
        Me.GroupBox6.Location = New System.Drawing.Point(7, 129)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(572, 26)
        Me.GroupBox6.TabIndex = 8
        Me.GroupBox6.TabStop = False
        '
        'GOption62
        '
        Me.GOption62.Checked = True
        Me.GOption62.ForeColor = System.Drawing.Color.White
        Me.GOption62.Location = New System.Drawing.Point(522, 8)
        Me.GOption62.Name = "GOption62"
        Me.GOption62.Size = New System.Drawing.Size(47, 15)
        Me.GOption62.TabIndex = 2
        Me.GOption62.TabStop = True
        Me.GOption62.Text = "Both"
        '
        'GOption61
        '
        Me.GOption61.ForeColor = System.Drawing.Color.White
        Me.GOption61.Location = New System.Drawing.Point(237, 8)
        Me.GOption61.Name = "GOption61"
        Me.GOption61.Size = New System.Drawing.Size(265, 16)
        Me.GOption61.TabIndex = 1
        Me.GOption61.Text = "Non-Subscribers"
        '
        'GOption60
        '
        Me.GOption60.ForeColor = System.Drawing.Color.White
        Me.GOption60.Location = New System.Drawing.Point(8, 8)
        Me.GOption60.Name = "GOption60"
        Me.GOption60.Size = New System.Drawing.Size(210, 16)
        Me.GOption60.TabIndex = 0
        Me.GOption60.Text = "Subscribers"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.GOption52)
        Me.GroupBox5.Controls.Add(Me.GOption51)
        Me.GroupBox5.Controls.Add(Me.GOption50)
        Me.GroupBox5.Location = New System.Drawing.Point(7, 107)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(572, 26)
        Me.GroupBox5.TabIndex = 7
        Me.GroupBox5.TabStop = False
        '
        'GOption52
        '
        Me.GOption52.Checked = True
        Me.GOption52.ForeColor = System.Drawing.Color.White
        Me.GOption52.Location = New System.Drawing.Point(522, 8)
        Me.GOption52.Name = "GOption52"
        Me.GOption52.Size = New System.Drawing.Size(47, 15)
        Me.GOption52.TabIndex = 2
        Me.GOption52.TabStop = True
        Me.GOption52.Text = "Both"
        '
        'GOption51
        '
        Me.GOption51.ForeColor = System.Drawing.Color.White
        Me.GOption51.Location = New System.Drawing.Point(237, 8)
        Me.GOption51.Name = "GOption51"
        Me.GOption51.Size = New System.Drawing.Size(265, 16)
        Me.GOption51.TabIndex = 1
        Me.GOption51.Text = "Non-Subscribers"
        '
        'GOption50
        '
        Me.GOption50.ForeColor = System.Drawing.Color.White
        Me.GOption50.Location = New System.Drawing.Point(8, 8)
        Me.GOption50.Name = "GOption50"
        Me.GOption50.Size = New System.Drawing.Size(210, 16)
        Me.GOption50.TabIndex = 0
        Me.GOption50.Text = "Subscribers"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.GOption42)
        Me.GroupBox4.Controls.Add(Me.GOption41)
        Me.GroupBox4.Controls.Add(Me.GOption40)
        Me.GroupBox4.Location = New System.Drawing.Point(7, 84)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(572, 26)
        Me.GroupBox4.TabIndex = 6
        Me.GroupBox4.TabStop = False
        '
        'GOption42
        '
        Me.GOption42.Checked = True
        Me.GOption42.ForeColor = System.Drawing.Color.White
        Me.GOption42.Location = New System.Drawing.Point(522, 9)
        Me.GOption42.Name = "GOption42"
        Me.GOption42.Size = New System.Drawing.Size(47, 15)
        Me.GOption42.TabIndex = 2
        Me.GOption42.TabStop = True
        Me.GOption42.Text = "Both"
        '
        'GOption41
        '
        Me.GOption41.ForeColor = System.Drawing.Color.White
        Me.GOption41.Location = New System.Drawing.Point(237, 8)
        Me.GOption41.Name = "GOption41"
        Me.GOption41.Size = New System.Drawing.Size(265, 16)
        Me.GOption41.TabIndex = 1
        Me.GOption41.Text = "Non-Subscribers"
        '
        'GOption40
        '
        Me.GOption40.ForeColor = System.Drawing.Color.White
        Me.GOption40.Location = New System.Drawing.Point(8, 8)
        Me.GOption40.Name = "GOption40"
        Me.GOption40.Size = New System.Drawing.Size(210, 16)
        Me.GOption40.TabIndex = 0
        Me.GOption40.Text = "Subscribers"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.GOption32)
        Me.GroupBox3.Controls.Add(Me.GOption31)
        Me.GroupBox3.Controls.Add(Me.GOption30)
        Me.GroupBox3.Location = New System.Drawing.Point(7, 62)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(572, 26)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        '
        'GOption32
        '
        Me.GOption32.Checked = True
        Me.GOption32.ForeColor = System.Drawing.Color.White
        Me.GOption32.Location = New System.Drawing.Point(522, 8)
        Me.GOption32.Name = "GOption32"
        Me.GOption32.Size = New System.Drawing.Size(47, 15)
        Me.GOption32.TabIndex = 2
        Me.GOption32.TabStop = True
        Me.GOption32.Text = "Both"
        '
        'GOption31
        '
        Me.GOption31.ForeColor = System.Drawing.Color.White
        Me.GOption31.Location = New System.Drawing.Point(237, 8)
        Me.GOption31.Name = "GOption31"
        Me.GOption31.Size = New System.Drawing.Size(265, 16)
        Me.GOption31.TabIndex = 1
        Me.GOption31.Text = "Non-Subscribers"
        '
        'GOption30
        '
        Me.GOption30.ForeColor = System.Drawing.Color.White
        Me.GOption30.Location = New System.Drawing.Point(8, 8)
        Me.GOption30.Name = "GOption30"
        Me.GOption30.Size = New System.Drawing.Size(210, 16)
        Me.GOption30.TabIndex = 0
        Me.GOption30.Text = "Subscribers"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GOption22)
        Me.GroupBox2.Controls.Add(Me.GOption21)
        Me.GroupBox2.Controls.Add(Me.GOption20)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 39)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(572, 26)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        '
        'GOption22
        '
        Me.GOption22.Checked = True
        Me.GOption22.ForeColor = System.Drawing.Color.White
        Me.GOption22.Location = New System.Drawing.Point(522, 9)
        Me.GOption22.Name = "GOption22"
        Me.GOption22.Size = New System.Drawing.Size(47, 15)
        Me.GOption22.TabIndex = 2
        Me.GOption22.TabStop = True
        Me.GOption22.Text = "Both"
        '
        'GOption21
        '
        Me.GOption21.ForeColor = System.Drawing.Color.White
        Me.GOption21.Location = New System.Drawing.Point(237, 8)
        Me.GOption21.Name = "GOption21"
        Me.GOption21.Size = New System.Drawing.Size(265, 16)
        Me.GOption21.TabIndex = 1
        Me.GOption21.Text = "Non-Subscribers"
        '
        'GOption20
        '
        Me.GOption20.ForeColor = System.Drawing.Color.White
        Me.GOption20.Location = New System.Drawing.Point(8, 8)
        Me.GOption20.Name = "GOption20"
        Me.GOption20.Size = New System.Drawing.Size(210, 16)
        Me.GOption20.TabIndex = 0
        Me.GOption20.Text = "Subscribers"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GOption12)
        Me.GroupBox1.Controls.Add(Me.GOption11)
        Me.GroupBox1.Controls.Add(Me.GOption10)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 18)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(572, 23)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        '
        'GOption12
        '
        Me.GOption12.Checked = True
        Me.GOption12.ForeColor = System.Drawing.Color.White
        Me.GOption12.Location = New System.Drawing.Point(521, 8)
        Me.GOption12.Name = "GOption12"
        Me.GOption12.Size = New System.Drawing.Size(47, 15)
        Me.GOption12.TabIndex = 2
        Me.GOption12.TabStop = True
        Me.GOption12.Text = "Both"
        '
        'GOption11
        '
        Me.GOption11.ForeColor = System.Drawing.Color.White
        Me.GOption11.Location = New System.Drawing.Point(236, 8)
        Me.GOption11.Name = "GOption11"
        Me.GOption11.Size = New System.Drawing.Size(108, 15)
        Me.GOption11.TabIndex = 1
        Me.GOption11.Text = "Non-Subscribers"
        '
        'GOption10
        '
        Me.GOption10.ForeColor = System.Drawing.Color.White
        Me.GOption10.Location = New System.Drawing.Point(7, 8)
        Me.GOption10.Name = "GOption10"
        Me.GOption10.Size = New System.Drawing.Size(98, 15)
        Me.GOption10.TabIndex = 0
        Me.GOption10.Text = "Subscribers"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(4, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(536, 20)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Select Which Groups Should be Included in the Output"
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.Color.CornflowerBlue
        Me.TabPage5.Controls.Add(Me.cbWithOutSale)
        Me.TabPage5.Controls.Add(Me.Label16)
        Me.TabPage5.Controls.Add(Me.Label14)
        Me.TabPage5.Controls.Add(Me.Label15)
        Me.TabPage5.Controls.Add(Me.btnNewCustLabels)
        Me.TabPage5.Controls.Add(Me.ETime)
        Me.TabPage5.Controls.Add(Me.STime)
        Me.TabPage5.Controls.Add(Me.Endtext)
        Me.TabPage5.Controls.Add(Me.Begintext)
        Me.TabPage5.Controls.Add(Me.Label10)
        Me.TabPage5.Controls.Add(Me.Label11)
        Me.TabPage5.Controls.Add(Me.Label12)
        Me.TabPage5.Controls.Add(Me.Label13)
        Me.TabPage5.Controls.Add(Me.TFOption6)
        Me.TabPage5.Controls.Add(Me.YTDCheck)
        Me.TabPage5.Controls.Add(Me.TFOption5)
        Me.TabPage5.Controls.Add(Me.TFOption4)
        Me.TabPage5.Controls.Add(Me.TFOption3)
        Me.TabPage5.Controls.Add(Me.TFOption2)
        Me.TabPage5.Controls.Add(Me.TFOption1)
        Me.TabPage5.Controls.Add(Me.TFOption0)
        Me.TabPage5.Controls.Add(Me.Label9)
        Me.TabPage5.Controls.Add(Me.Label8)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(587, 179)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "New Customers"
        '
        'cbWithOutSale
        '
        Me.cbWithOutSale.ForeColor = System.Drawing.Color.Black
        Me.cbWithOutSale.Location = New System.Drawing.Point(404, 150)
        Me.cbWithOutSale.Name = "cbWithOutSale"
        Me.cbWithOutSale.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.cbWithOutSale.Size = New System.Drawing.Size(113, 18)
        Me.cbWithOutSale.TabIndex = 30
        Me.cbWithOutSale.Text = "Without A Sale..."
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(1, 145)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(374, 31)
        Me.Label16.TabIndex = 29
        Me.Label16.Text = "NOTE: Labels made here are NOT effected by selections on the Attendance, Zip Code" & _
            "s, or Groups tabs"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(445, 119)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(55, 19)
        Me.Label14.TabIndex = 28
        Me.Label14.Text = "HH:MM"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(373, 119)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(66, 19)
        Me.Label15.TabIndex = 27
        Me.Label15.Text = "MM/DD/YY"
        '
        'btnNewCustLabels
        '
        Me.btnNewCustLabels.BackColor = System.Drawing.SystemColors.Control
        Me.btnNewCustLabels.Location = New System.Drawing.Point(522, 130)
        Me.btnNewCustLabels.Name = "btnNewCustLabels"
        Me.btnNewCustLabels.Size = New System.Drawing.Size(62, 38)
        Me.btnNewCustLabels.TabIndex = 26
        Me.btnNewCustLabels.Text = "Make Labels"
        Me.btnNewCustLabels.UseVisualStyleBackColor = False
        '
        'ETime
        '
        Me.ETime.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ETime.Location = New System.Drawing.Point(443, 97)
        Me.ETime.MaxLength = 5
        Me.ETime.Name = "ETime"
        Me.ETime.Size = New System.Drawing.Size(42, 22)
        Me.ETime.TabIndex = 20
        '
        'STime
        '
        Me.STime.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STime.Location = New System.Drawing.Point(289, 96)
        Me.STime.MaxLength = 5
        Me.STime.Name = "STime"
        Me.STime.Size = New System.Drawing.Size(42, 22)
        Me.STime.TabIndex = 18
        '
        'Endtext
        '
        Me.Endtext.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Endtext.Location = New System.Drawing.Point(371, 97)
        Me.Endtext.MaxLength = 8
        Me.Endtext.Name = "Endtext"
        Me.Endtext.Size = New System.Drawing.Size(62, 22)
        Me.Endtext.TabIndex = 19
        '
        'Begintext
        '
        Me.Begintext.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Begintext.Location = New System.Drawing.Point(216, 96)
        Me.Begintext.MaxLength = 8
        Me.Begintext.Name = "Begintext"
        Me.Begintext.Size = New System.Drawing.Size(62, 22)
        Me.Begintext.TabIndex = 17
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(290, 119)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(55, 19)
        Me.Label10.TabIndex = 25
        Me.Label10.Text = "HH:MM"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(218, 119)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(66, 19)
        Me.Label11.TabIndex = 24
        Me.Label11.Text = "MM/DD/YY"
        '
        'Label12
        '
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(343, 98)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(26, 19)
        Me.Label12.TabIndex = 23
        Me.Label12.Text = "To"
        '
        'Label13
        '
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(170, 97)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(40, 19)
        Me.Label13.TabIndex = 22
        Me.Label13.Text = "From"
        '
        'TFOption6
        '
        Me.TFOption6.ForeColor = System.Drawing.Color.Black
        Me.TFOption6.Location = New System.Drawing.Point(100, 95)
        Me.TFOption6.Name = "TFOption6"
        Me.TFOption6.Size = New System.Drawing.Size(68, 21)
        Me.TFOption6.TabIndex = 21
        Me.TFOption6.Text = "Other..."
        '
        'YTDCheck
        '
        Me.YTDCheck.ForeColor = System.Drawing.Color.Black
        Me.YTDCheck.Location = New System.Drawing.Point(7, 65)
        Me.YTDCheck.Name = "YTDCheck"
        Me.YTDCheck.Size = New System.Drawing.Size(48, 18)
        Me.YTDCheck.TabIndex = 16
        Me.YTDCheck.Text = "YTD"
        '
        'TFOption5
        '
        Me.TFOption5.ForeColor = System.Drawing.Color.Black
        Me.TFOption5.Location = New System.Drawing.Point(508, 63)
        Me.TFOption5.Name = "TFOption5"
        Me.TFOption5.Size = New System.Drawing.Size(78, 21)
        Me.TFOption5.TabIndex = 15
        Me.TFOption5.Text = "Last Month"
        '
        'TFOption4
        '
        Me.TFOption4.ForeColor = System.Drawing.Color.Black
        Me.TFOption4.Location = New System.Drawing.Point(404, 63)
        Me.TFOption4.Name = "TFOption4"
        Me.TFOption4.Size = New System.Drawing.Size(93, 21)
        Me.TFOption4.TabIndex = 14
        Me.TFOption4.Text = "This Month"
        '
        'TFOption3
        '
        Me.TFOption3.ForeColor = System.Drawing.Color.Black
        Me.TFOption3.Location = New System.Drawing.Point(309, 63)
        Me.TFOption3.Name = "TFOption3"
        Me.TFOption3.Size = New System.Drawing.Size(93, 21)
        Me.TFOption3.TabIndex = 8
        Me.TFOption3.Text = "Last Week"
        '
        'TFOption2
        '
        Me.TFOption2.ForeColor = System.Drawing.Color.Black
        Me.TFOption2.Location = New System.Drawing.Point(213, 63)
        Me.TFOption2.Name = "TFOption2"
        Me.TFOption2.Size = New System.Drawing.Size(93, 21)
        Me.TFOption2.TabIndex = 7
        Me.TFOption2.Text = "This Week"
        '
        'TFOption1
        '
        Me.TFOption1.ForeColor = System.Drawing.Color.Black
        Me.TFOption1.Location = New System.Drawing.Point(133, 63)
        Me.TFOption1.Name = "TFOption1"
        Me.TFOption1.Size = New System.Drawing.Size(93, 21)
        Me.TFOption1.TabIndex = 6
        Me.TFOption1.Text = "Yesterday"
        '
        'TFOption0
        '
        Me.TFOption0.Checked = True
        Me.TFOption0.ForeColor = System.Drawing.Color.Black
        Me.TFOption0.Location = New System.Drawing.Point(61, 63)
        Me.TFOption0.Name = "TFOption0"
        Me.TFOption0.Size = New System.Drawing.Size(79, 21)
        Me.TFOption0.TabIndex = 5
        Me.TFOption0.TabStop = True
        Me.TFOption0.Text = "Today"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(3, 28)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(563, 20)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Customers may have been added Manually, through Internet Sales, or through the In" & _
            "ternet Mailing List facility"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(3, 5)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(506, 19)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "This will extract Customers that have been added within the selected timeframe..." & _
            ""
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.Blue
        Me.TabPage4.Controls.Add(Me.chkBoxALLCAPS)
        Me.TabPage4.Controls.Add(Me.useSALChk)
        Me.TabPage4.Controls.Add(Me.Option13)
        Me.TabPage4.Controls.Add(Me.Option12)
        Me.TabPage4.Controls.Add(Me.Option11)
        Me.TabPage4.Controls.Add(Me.Option10)
        Me.TabPage4.Controls.Add(Me.ByZipCheck)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(587, 179)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Printed Output Format"
        '
        'chkBoxALLCAPS
        '
        Me.chkBoxALLCAPS.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBoxALLCAPS.ForeColor = System.Drawing.Color.Yellow
        Me.chkBoxALLCAPS.Location = New System.Drawing.Point(13, 6)
        Me.chkBoxALLCAPS.Name = "chkBoxALLCAPS"
        Me.chkBoxALLCAPS.Size = New System.Drawing.Size(127, 18)
        Me.chkBoxALLCAPS.TabIndex = 6
        Me.chkBoxALLCAPS.Text = "Print as ALL CAPs"
        '
        'useSALChk
        '
        Me.useSALChk.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.useSALChk.ForeColor = System.Drawing.Color.Yellow
        Me.useSALChk.Location = New System.Drawing.Point(401, 151)
        Me.useSALChk.Name = "useSALChk"
        Me.useSALChk.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.useSALChk.Size = New System.Drawing.Size(175, 18)
        Me.useSALChk.TabIndex = 5
        Me.useSALChk.Text = "Add SALUTATION to Report"
        Me.useSALChk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Option13
        '
        Me.Option13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Option13.ForeColor = System.Drawing.Color.Yellow
        Me.Option13.Location = New System.Drawing.Point(173, 114)
        Me.Option13.Name = "Option13"
        Me.Option13.Size = New System.Drawing.Size(168, 18)
        Me.Option13.TabIndex = 4
        Me.Option13.Text = "EXCEL(tm) Spreadsheet"
        '
        'Option12
        '
        Me.Option12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Option12.ForeColor = System.Drawing.Color.Yellow
        Me.Option12.Location = New System.Drawing.Point(173, 85)
        Me.Option12.Name = "Option12"
        Me.Option12.Size = New System.Drawing.Size(188, 18)
        Me.Option12.TabIndex = 3
        Me.Option12.Text = "Comma Delimited File Output"
        '
        'Option11
        '
        Me.Option11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Option11.ForeColor = System.Drawing.Color.Yellow
        Me.Option11.Location = New System.Drawing.Point(173, 59)
        Me.Option11.Name = "Option11"
        Me.Option11.Size = New System.Drawing.Size(160, 18)
        Me.Option11.TabIndex = 2
        Me.Option11.Text = "Tab Delimited File Output"
        '
        'Option10
        '
        Me.Option10.Checked = True
        Me.Option10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Option10.ForeColor = System.Drawing.Color.Yellow
        Me.Option10.Location = New System.Drawing.Point(173, 32)
        Me.Option10.Name = "Option10"
        Me.Option10.Size = New System.Drawing.Size(134, 18)
        Me.Option10.TabIndex = 1
        Me.Option10.TabStop = True
        Me.Option10.Text = "Avery 5160: 3 x 10"
        '
        'ByZipCheck
        '
        Me.ByZipCheck.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ByZipCheck.ForeColor = System.Drawing.Color.Yellow
        Me.ByZipCheck.Location = New System.Drawing.Point(449, 6)
        Me.ByZipCheck.Name = "ByZipCheck"
        Me.ByZipCheck.Size = New System.Drawing.Size(127, 18)
        Me.ByZipCheck.TabIndex = 0
        Me.ByZipCheck.Text = "Order By Zip Code"
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.SystemColors.Control
        Me.Button2.Location = New System.Drawing.Point(3, 4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 45)
        Me.Button2.TabIndex = 14
        Me.Button2.Text = "Create Labels"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Lime
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Location = New System.Drawing.Point(663, 23)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(81, 52)
        Me.Panel1.TabIndex = 15
        '
        'pgLbl
        '
        Me.pgLbl.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pgLbl.ForeColor = System.Drawing.Color.White
        Me.pgLbl.Location = New System.Drawing.Point(334, 589)
        Me.pgLbl.Name = "pgLbl"
        Me.pgLbl.Size = New System.Drawing.Size(224, 18)
        Me.pgLbl.TabIndex = 16
        Me.pgLbl.Text = "Page "
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Lime
        Me.Panel4.Controls.Add(Me.Button1)
        Me.Panel4.Location = New System.Drawing.Point(663, 85)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(81, 52)
        Me.Panel4.TabIndex = 17
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Location = New System.Drawing.Point(3, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 45)
        Me.Button1.TabIndex = 14
        Me.Button1.Text = "Create Report"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'ViewPro1
        '
        Me.ViewPro1.Enabled = True
        Me.ViewPro1.Location = New System.Drawing.Point(30, 222)
        Me.ViewPro1.Name = "ViewPro1"
        Me.ViewPro1.OcxState = CType(resources.GetObject("ViewPro1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ViewPro1.Size = New System.Drawing.Size(711, 329)
        Me.ViewPro1.TabIndex = 0
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.RadioButton2)
        Me.GroupBox8.Controls.Add(Me.RadioButton1)
        Me.GroupBox8.ForeColor = System.Drawing.Color.White
        Me.GroupBox8.Location = New System.Drawing.Point(635, 141)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(108, 63)
        Me.GroupBox8.TabIndex = 18
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Use..."
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(8, 34)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(63, 18)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = "BILLING"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(8, 16)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(66, 18)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "MAILING"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.ForeColor = System.Drawing.Color.White
        Me.CheckBox1.Location = New System.Drawing.Point(443, 151)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(141, 24)
        Me.CheckBox1.TabIndex = 17
        Me.CheckBox1.Text = "Summary Report"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'frmLabels
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(767, 632)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.ViewPro1)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.pgLbl)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.PrintAllButn)
        Me.Controls.Add(Me.HScroll1)
        Me.Controls.Add(Me.PrintButn)
        Me.Controls.Add(Me.ExitButn)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLabels"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ZALVINIA Labels..."
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        CType(Me.ViewPro1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
