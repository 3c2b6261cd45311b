<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRefundFastSale
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents HList As System.Windows.Forms.ListBox
    Friend WithEvents HCardNumText As System.Windows.Forms.TextBox
    Friend WithEvents SortByOpt0 As System.Windows.Forms.RadioButton
    Friend WithEvents EXITButn As System.Windows.Forms.Button
    Friend WithEvents List1 As System.Windows.Forms.ListBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents SortByOpt5 As System.Windows.Forms.RadioButton
    Friend WithEvents SortByOpt4 As System.Windows.Forms.RadioButton
    Friend WithEvents SortByOpt3 As System.Windows.Forms.RadioButton
    Friend WithEvents SortByOpt2 As System.Windows.Forms.RadioButton
    Friend WithEvents SortByOpt1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Begintext As System.Windows.Forms.TextBox
    Friend WithEvents Endtext As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CardNumberText3 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ExpMonthText As System.Windows.Forms.TextBox
    Friend WithEvents ExpYearText As System.Windows.Forms.TextBox
    Friend WithEvents SwipeChk As System.Windows.Forms.CheckBox
    Friend WithEvents CardNumberText2 As System.Windows.Forms.TextBox
    Friend WithEvents CardNumberText1 As System.Windows.Forms.TextBox
    Friend WithEvents CardNumberText0 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents RefLbl As System.Windows.Forms.Label
    Friend WithEvents GoButn As System.Windows.Forms.Button
    Friend WithEvents RefText As System.Windows.Forms.TextBox
    Friend WithEvents RefreshButn As System.Windows.Forms.Button
    Friend WithEvents VoidCardChk As System.Windows.Forms.CheckBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmRefundFastSale))
        Me.HList = New System.Windows.Forms.ListBox
        Me.HCardNumText = New System.Windows.Forms.TextBox
        Me.SortByOpt0 = New System.Windows.Forms.RadioButton
        Me.EXITButn = New System.Windows.Forms.Button
        Me.List1 = New System.Windows.Forms.ListBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.SortByOpt5 = New System.Windows.Forms.RadioButton
        Me.SortByOpt4 = New System.Windows.Forms.RadioButton
        Me.SortByOpt3 = New System.Windows.Forms.RadioButton
        Me.SortByOpt2 = New System.Windows.Forms.RadioButton
        Me.SortByOpt1 = New System.Windows.Forms.RadioButton
        Me.Label11 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RefreshButn = New System.Windows.Forms.Button
        Me.Endtext = New System.Windows.Forms.TextBox
        Me.Begintext = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.RadioButton7 = New System.Windows.Forms.RadioButton
        Me.RadioButton6 = New System.Windows.Forms.RadioButton
        Me.RadioButton5 = New System.Windows.Forms.RadioButton
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.RefText = New System.Windows.Forms.TextBox
        Me.GoButn = New System.Windows.Forms.Button
        Me.RefLbl = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.VoidCardChk = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.CardNumberText3 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.ExpMonthText = New System.Windows.Forms.TextBox
        Me.ExpYearText = New System.Windows.Forms.TextBox
        Me.SwipeChk = New System.Windows.Forms.CheckBox
        Me.CardNumberText2 = New System.Windows.Forms.TextBox
        Me.CardNumberText1 = New System.Windows.Forms.TextBox
        Me.CardNumberText0 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'HList
        '
        Me.HList.Location = New System.Drawing.Point(200, 120)
        Me.HList.Name = "HList"
        Me.HList.Size = New System.Drawing.Size(55, 17)
        Me.HList.TabIndex = 36
        Me.HList.Visible = False
        '
        'HCardNumText
        '
        Me.HCardNumText.Location = New System.Drawing.Point(753, 120)
        Me.HCardNumText.Name = "HCardNumText"
        Me.HCardNumText.Size = New System.Drawing.Size(134, 20)
        Me.HCardNumText.TabIndex = 35
        Me.HCardNumText.Text = "TextBox1"
        Me.HCardNumText.Visible = False
        '
        'SortByOpt0
        '
        Me.SortByOpt0.Checked = True
        Me.SortByOpt0.Location = New System.Drawing.Point(35, 136)
        Me.SortByOpt0.Name = "SortByOpt0"
        Me.SortByOpt0.Size = New System.Drawing.Size(15, 16)
        Me.SortByOpt0.TabIndex = 24
        Me.SortByOpt0.TabStop = True
        Me.SortByOpt0.Text = "RadioButton1"
        '
        'EXITButn
        '
        Me.EXITButn.Location = New System.Drawing.Point(862, 579)
        Me.EXITButn.Name = "EXITButn"
        Me.EXITButn.Size = New System.Drawing.Size(60, 30)
        Me.EXITButn.TabIndex = 32
        Me.EXITButn.Text = "EXIT"
        '
        'List1
        '
        Me.List1.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List1.ItemHeight = 16
        Me.List1.Location = New System.Drawing.Point(26, 176)
        Me.List1.Name = "List1"
        Me.List1.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.List1.Size = New System.Drawing.Size(871, 340)
        Me.List1.TabIndex = 31
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Black
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(26, 160)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(870, 17)
        Me.Label12.TabIndex = 30
        Me.Label12.Text = "Date            Status               Section                Seat                                     Show                                         Performance             Amount (C|CH|CC)"
        '
        'SortByOpt5
        '
        Me.SortByOpt5.Location = New System.Drawing.Point(815, 136)
        Me.SortByOpt5.Name = "SortByOpt5"
        Me.SortByOpt5.Size = New System.Drawing.Size(15, 16)
        Me.SortByOpt5.TabIndex = 29
        Me.SortByOpt5.Text = "RadioButton6"
        '
        'SortByOpt4
        '
        Me.SortByOpt4.Location = New System.Drawing.Point(679, 136)
        Me.SortByOpt4.Name = "SortByOpt4"
        Me.SortByOpt4.Size = New System.Drawing.Size(15, 16)
        Me.SortByOpt4.TabIndex = 28
        Me.SortByOpt4.Text = "RadioButton5"
        '
        'SortByOpt3
        '
        Me.SortByOpt3.Location = New System.Drawing.Point(479, 136)
        Me.SortByOpt3.Name = "SortByOpt3"
        Me.SortByOpt3.Size = New System.Drawing.Size(15, 16)
        Me.SortByOpt3.TabIndex = 27
        Me.SortByOpt3.Text = "RadioButton4"
        '
        'SortByOpt2
        '
        Me.SortByOpt2.Location = New System.Drawing.Point(311, 136)
        Me.SortByOpt2.Name = "SortByOpt2"
        Me.SortByOpt2.Size = New System.Drawing.Size(15, 16)
        Me.SortByOpt2.TabIndex = 26
        Me.SortByOpt2.Text = "RadioButton3"
        '
        'SortByOpt1
        '
        Me.SortByOpt1.Location = New System.Drawing.Point(110, 136)
        Me.SortByOpt1.Name = "SortByOpt1"
        Me.SortByOpt1.Size = New System.Drawing.Size(15, 16)
        Me.SortByOpt1.TabIndex = 25
        Me.SortByOpt1.Text = "RadioButton2"
        '
        'Label11
        '
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(17, 120)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(54, 15)
        Me.Label11.TabIndex = 23
        Me.Label11.Text = "Sort By..."
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Yellow
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Location = New System.Drawing.Point(46, 104)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(840, 3)
        Me.Panel2.TabIndex = 22
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Black
        Me.Panel3.Location = New System.Drawing.Point(34, 176)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(867, 342)
        Me.Panel3.TabIndex = 33
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Black
        Me.GroupBox1.Controls.Add(Me.RefreshButn)
        Me.GroupBox1.Controls.Add(Me.Endtext)
        Me.GroupBox1.Controls.Add(Me.Begintext)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.RadioButton7)
        Me.GroupBox1.Controls.Add(Me.RadioButton6)
        Me.GroupBox1.Controls.Add(Me.RadioButton5)
        Me.GroupBox1.Controls.Add(Me.RadioButton4)
        Me.GroupBox1.Controls.Add(Me.RadioButton3)
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(10, 9)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(910, 90)
        Me.GroupBox1.TabIndex = 37
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Timeframe for Fast Sale Search"
        '
        'RefreshButn
        '
        Me.RefreshButn.BackColor = System.Drawing.SystemColors.Control
        Me.RefreshButn.ForeColor = System.Drawing.Color.Black
        Me.RefreshButn.Location = New System.Drawing.Point(24, 63)
        Me.RefreshButn.Name = "RefreshButn"
        Me.RefreshButn.Size = New System.Drawing.Size(137, 22)
        Me.RefreshButn.TabIndex = 33
        Me.RefreshButn.Text = "Refresh List"
        '
        'Endtext
        '
        Me.Endtext.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Endtext.Location = New System.Drawing.Point(815, 39)
        Me.Endtext.MaxLength = 8
        Me.Endtext.Name = "Endtext"
        Me.Endtext.Size = New System.Drawing.Size(62, 22)
        Me.Endtext.TabIndex = 12
        Me.Endtext.Text = ""
        '
        'Begintext
        '
        Me.Begintext.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Begintext.Location = New System.Drawing.Point(722, 41)
        Me.Begintext.MaxLength = 8
        Me.Begintext.Name = "Begintext"
        Me.Begintext.Size = New System.Drawing.Size(62, 22)
        Me.Begintext.TabIndex = 11
        Me.Begintext.Text = ""
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(813, 63)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(73, 19)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "MM/DD/YY"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(720, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(73, 19)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "MM/DD/YY"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(810, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 19)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Ending"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(720, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 19)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Beginning"
        '
        'RadioButton7
        '
        Me.RadioButton7.Location = New System.Drawing.Point(628, 21)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(81, 21)
        Me.RadioButton7.TabIndex = 6
        Me.RadioButton7.Text = "Other..."
        '
        'RadioButton6
        '
        Me.RadioButton6.Location = New System.Drawing.Point(488, 36)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(93, 21)
        Me.RadioButton6.TabIndex = 5
        Me.RadioButton6.Text = "Last Month"
        '
        'RadioButton5
        '
        Me.RadioButton5.Location = New System.Drawing.Point(384, 36)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(93, 21)
        Me.RadioButton5.TabIndex = 4
        Me.RadioButton5.Text = "This Month"
        '
        'RadioButton4
        '
        Me.RadioButton4.Location = New System.Drawing.Point(288, 36)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(93, 21)
        Me.RadioButton4.TabIndex = 3
        Me.RadioButton4.Text = "Last Week"
        '
        'RadioButton3
        '
        Me.RadioButton3.Location = New System.Drawing.Point(192, 36)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(93, 21)
        Me.RadioButton3.TabIndex = 2
        Me.RadioButton3.Text = "This Week"
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(96, 36)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(93, 21)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = "Yesterday"
        '
        'RadioButton1
        '
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(26, 36)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(79, 21)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Today"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Black
        Me.GroupBox2.Controls.Add(Me.RefText)
        Me.GroupBox2.Controls.Add(Me.GoButn)
        Me.GroupBox2.Controls.Add(Me.RefLbl)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Panel1)
        Me.GroupBox2.Controls.Add(Me.VoidCardChk)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.CardNumberText3)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.ExpMonthText)
        Me.GroupBox2.Controls.Add(Me.ExpYearText)
        Me.GroupBox2.Controls.Add(Me.SwipeChk)
        Me.GroupBox2.Controls.Add(Me.CardNumberText2)
        Me.GroupBox2.Controls.Add(Me.CardNumberText1)
        Me.GroupBox2.Controls.Add(Me.CardNumberText0)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.White
        Me.GroupBox2.Location = New System.Drawing.Point(73, 522)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(740, 92)
        Me.GroupBox2.TabIndex = 38
        Me.GroupBox2.TabStop = False
        '
        'RefText
        '
        Me.RefText.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RefText.Location = New System.Drawing.Point(628, 15)
        Me.RefText.MaxLength = 20
        Me.RefText.Name = "RefText"
        Me.RefText.Size = New System.Drawing.Size(60, 22)
        Me.RefText.TabIndex = 48
        Me.RefText.Text = "0"
        '
        'GoButn
        '
        Me.GoButn.BackColor = System.Drawing.SystemColors.Control
        Me.GoButn.ForeColor = System.Drawing.Color.Black
        Me.GoButn.Location = New System.Drawing.Point(669, 53)
        Me.GoButn.Name = "GoButn"
        Me.GoButn.Size = New System.Drawing.Size(60, 30)
        Me.GoButn.TabIndex = 47
        Me.GoButn.Text = "GO"
        '
        'RefLbl
        '
        Me.RefLbl.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RefLbl.ForeColor = System.Drawing.Color.White
        Me.RefLbl.Location = New System.Drawing.Point(429, 59)
        Me.RefLbl.Name = "RefLbl"
        Me.RefLbl.Size = New System.Drawing.Size(209, 18)
        Me.RefLbl.TabIndex = 46
        Me.RefLbl.Text = "Total Refund: $"
        Me.RefLbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(418, 17)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(209, 18)
        Me.Label8.TabIndex = 45
        Me.Label8.Text = "Add any additional amount here: $"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Location = New System.Drawing.Point(408, 19)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(3, 68)
        Me.Panel1.TabIndex = 44
        '
        'VoidCardChk
        '
        Me.VoidCardChk.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VoidCardChk.ForeColor = System.Drawing.Color.White
        Me.VoidCardChk.Location = New System.Drawing.Point(139, 63)
        Me.VoidCardChk.Name = "VoidCardChk"
        Me.VoidCardChk.Size = New System.Drawing.Size(263, 22)
        Me.VoidCardChk.TabIndex = 43
        Me.VoidCardChk.Text = "Apply a 'Credit' to Credit Card Account?"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(9, 13)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(318, 18)
        Me.Label5.TabIndex = 42
        Me.Label5.Text = "Select seats to be refunded or apply credit to  card...."
        '
        'CardNumberText3
        '
        Me.CardNumberText3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CardNumberText3.Location = New System.Drawing.Point(147, 34)
        Me.CardNumberText3.MaxLength = 4
        Me.CardNumberText3.Name = "CardNumberText3"
        Me.CardNumberText3.Size = New System.Drawing.Size(36, 22)
        Me.CardNumberText3.TabIndex = 36
        Me.CardNumberText3.Text = ""
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(204, 39)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 18)
        Me.Label6.TabIndex = 39
        Me.Label6.Text = "Exp Date"
        '
        'ExpMonthText
        '
        Me.ExpMonthText.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExpMonthText.Location = New System.Drawing.Point(272, 35)
        Me.ExpMonthText.MaxLength = 2
        Me.ExpMonthText.Name = "ExpMonthText"
        Me.ExpMonthText.Size = New System.Drawing.Size(21, 22)
        Me.ExpMonthText.TabIndex = 37
        Me.ExpMonthText.Text = ""
        '
        'ExpYearText
        '
        Me.ExpYearText.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExpYearText.Location = New System.Drawing.Point(312, 35)
        Me.ExpYearText.MaxLength = 2
        Me.ExpYearText.Name = "ExpYearText"
        Me.ExpYearText.Size = New System.Drawing.Size(21, 22)
        Me.ExpYearText.TabIndex = 38
        Me.ExpYearText.Text = ""
        '
        'SwipeChk
        '
        Me.SwipeChk.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SwipeChk.ForeColor = System.Drawing.Color.Blue
        Me.SwipeChk.Location = New System.Drawing.Point(13, 64)
        Me.SwipeChk.Name = "SwipeChk"
        Me.SwipeChk.Size = New System.Drawing.Size(112, 18)
        Me.SwipeChk.TabIndex = 41
        Me.SwipeChk.Text = "CARD SWIPE"
        '
        'CardNumberText2
        '
        Me.CardNumberText2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CardNumberText2.Location = New System.Drawing.Point(101, 34)
        Me.CardNumberText2.MaxLength = 4
        Me.CardNumberText2.Name = "CardNumberText2"
        Me.CardNumberText2.Size = New System.Drawing.Size(36, 22)
        Me.CardNumberText2.TabIndex = 35
        Me.CardNumberText2.Text = ""
        '
        'CardNumberText1
        '
        Me.CardNumberText1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CardNumberText1.Location = New System.Drawing.Point(56, 34)
        Me.CardNumberText1.MaxLength = 4
        Me.CardNumberText1.Name = "CardNumberText1"
        Me.CardNumberText1.Size = New System.Drawing.Size(36, 22)
        Me.CardNumberText1.TabIndex = 34
        Me.CardNumberText1.Text = ""
        '
        'CardNumberText0
        '
        Me.CardNumberText0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CardNumberText0.Location = New System.Drawing.Point(12, 34)
        Me.CardNumberText0.MaxLength = 4
        Me.CardNumberText0.Name = "CardNumberText0"
        Me.CardNumberText0.Size = New System.Drawing.Size(36, 22)
        Me.CardNumberText0.TabIndex = 33
        Me.CardNumberText0.Text = ""
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(296, 37)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(11, 15)
        Me.Label7.TabIndex = 40
        Me.Label7.Text = "/"
        '
        'frmRefundFastSale
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(935, 618)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.HList)
        Me.Controls.Add(Me.HCardNumText)
        Me.Controls.Add(Me.SortByOpt0)
        Me.Controls.Add(Me.EXITButn)
        Me.Controls.Add(Me.List1)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.SortByOpt5)
        Me.Controls.Add(Me.SortByOpt4)
        Me.Controls.Add(Me.SortByOpt3)
        Me.Controls.Add(Me.SortByOpt2)
        Me.Controls.Add(Me.SortByOpt1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRefundFastSale"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Fast Sale Refund"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
