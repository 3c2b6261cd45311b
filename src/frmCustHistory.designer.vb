Partial Class frmCustHistory
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCustHistory))
        Me.CustFrame = New System.Windows.Forms.Panel
        Me.EraseButn = New System.Windows.Forms.Button
        Me.Infotext9 = New System.Windows.Forms.TextBox
        Me.ExpText = New System.Windows.Forms.TextBox
        Me.CardNumText = New System.Windows.Forms.TextBox
        Me.Infotext6 = New System.Windows.Forms.TextBox
        Me.Infotext5 = New System.Windows.Forms.TextBox
        Me.Infotext4 = New System.Windows.Forms.TextBox
        Me.Infotext3 = New System.Windows.Forms.TextBox
        Me.Infotext2 = New System.Windows.Forms.TextBox
        Me.Infotext1 = New System.Windows.Forms.TextBox
        Me.Infotext0 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label11 = New System.Windows.Forms.Label
        Me.SortByOpt0 = New System.Windows.Forms.RadioButton
        Me.SortByOpt1 = New System.Windows.Forms.RadioButton
        Me.SortByOpt2 = New System.Windows.Forms.RadioButton
        Me.SortByOpt3 = New System.Windows.Forms.RadioButton
        Me.SortByOpt4 = New System.Windows.Forms.RadioButton
        Me.SortByOpt5 = New System.Windows.Forms.RadioButton
        Me.Label12 = New System.Windows.Forms.Label
        Me.EXITButn = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Button1 = New System.Windows.Forms.Button
        Me.ReprintButn = New System.Windows.Forms.Button
        Me.PrintAllButn = New System.Windows.Forms.Button
        Me.ReprintGiftCard = New System.Windows.Forms.Button
        Me.ReFrame = New System.Windows.Forms.GroupBox
        Me.txtCheckNumber = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.GOButn = New System.Windows.Forms.Button
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.RefLbl = New System.Windows.Forms.Label
        Me.RefText = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.GCNumber = New System.Windows.Forms.TextBox
        Me.GCAmount = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.HCardNumText = New System.Windows.Forms.TextBox
        Me.HList = New System.Windows.Forms.ListBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.rbRCPT0 = New System.Windows.Forms.RadioButton
        Me.rbRCPT1 = New System.Windows.Forms.RadioButton
        Me.rbRCPT2 = New System.Windows.Forms.RadioButton
        Me.List1 = New System.Windows.Forms.ListBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.completeHistChk = New System.Windows.Forms.CheckBox
        Me.RBSelect1 = New System.Windows.Forms.RadioButton
        Me.RBSelect = New System.Windows.Forms.RadioButton
        Me.AxViewPro1 = New AxVIEWPR32Lib.AxViewPro
        Me.CustFrame.SuspendLayout()
        Me.ReFrame.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.AxViewPro1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CustFrame
        '
        Me.CustFrame.BackColor = System.Drawing.Color.Gray
        Me.CustFrame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CustFrame.Controls.Add(Me.EraseButn)
        Me.CustFrame.Controls.Add(Me.Infotext9)
        Me.CustFrame.Controls.Add(Me.ExpText)
        Me.CustFrame.Controls.Add(Me.CardNumText)
        Me.CustFrame.Controls.Add(Me.Infotext6)
        Me.CustFrame.Controls.Add(Me.Infotext5)
        Me.CustFrame.Controls.Add(Me.Infotext4)
        Me.CustFrame.Controls.Add(Me.Infotext3)
        Me.CustFrame.Controls.Add(Me.Infotext2)
        Me.CustFrame.Controls.Add(Me.Infotext1)
        Me.CustFrame.Controls.Add(Me.Infotext0)
        Me.CustFrame.Controls.Add(Me.Label10)
        Me.CustFrame.Controls.Add(Me.Label9)
        Me.CustFrame.Controls.Add(Me.Label8)
        Me.CustFrame.Controls.Add(Me.Label7)
        Me.CustFrame.Controls.Add(Me.Label6)
        Me.CustFrame.Controls.Add(Me.Label5)
        Me.CustFrame.Controls.Add(Me.Label4)
        Me.CustFrame.Controls.Add(Me.Label3)
        Me.CustFrame.Controls.Add(Me.Label2)
        Me.CustFrame.Controls.Add(Me.Label1)
        Me.CustFrame.Location = New System.Drawing.Point(76, 9)
        Me.CustFrame.Name = "CustFrame"
        Me.CustFrame.Size = New System.Drawing.Size(839, 122)
        Me.CustFrame.TabIndex = 0
        '
        'EraseButn
        '
        Me.EraseButn.BackColor = System.Drawing.SystemColors.Control
        Me.EraseButn.Location = New System.Drawing.Point(785, 24)
        Me.EraseButn.Name = "EraseButn"
        Me.EraseButn.Size = New System.Drawing.Size(51, 20)
        Me.EraseButn.TabIndex = 20
        Me.EraseButn.Text = "Erase #"
        Me.EraseButn.UseVisualStyleBackColor = False
        '
        'Infotext9
        '
        Me.Infotext9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Infotext9.Location = New System.Drawing.Point(657, 88)
        Me.Infotext9.Name = "Infotext9"
        Me.Infotext9.Size = New System.Drawing.Size(170, 20)
        Me.Infotext9.TabIndex = 19
        '
        'ExpText
        '
        Me.ExpText.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExpText.Location = New System.Drawing.Point(658, 49)
        Me.ExpText.Name = "ExpText"
        Me.ExpText.Size = New System.Drawing.Size(49, 20)
        Me.ExpText.TabIndex = 18
        '
        'CardNumText
        '
        Me.CardNumText.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CardNumText.Location = New System.Drawing.Point(657, 24)
        Me.CardNumText.Name = "CardNumText"
        Me.CardNumText.Size = New System.Drawing.Size(125, 20)
        Me.CardNumText.TabIndex = 17
        '
        'Infotext6
        '
        Me.Infotext6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Infotext6.Location = New System.Drawing.Point(318, 95)
        Me.Infotext6.Name = "Infotext6"
        Me.Infotext6.Size = New System.Drawing.Size(93, 20)
        Me.Infotext6.TabIndex = 16
        '
        'Infotext5
        '
        Me.Infotext5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Infotext5.Location = New System.Drawing.Point(318, 73)
        Me.Infotext5.MaxLength = 2
        Me.Infotext5.Name = "Infotext5"
        Me.Infotext5.Size = New System.Drawing.Size(24, 20)
        Me.Infotext5.TabIndex = 15
        '
        'Infotext4
        '
        Me.Infotext4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Infotext4.Location = New System.Drawing.Point(318, 51)
        Me.Infotext4.Name = "Infotext4"
        Me.Infotext4.Size = New System.Drawing.Size(129, 20)
        Me.Infotext4.TabIndex = 14
        '
        'Infotext3
        '
        Me.Infotext3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Infotext3.Location = New System.Drawing.Point(318, 28)
        Me.Infotext3.Name = "Infotext3"
        Me.Infotext3.Size = New System.Drawing.Size(189, 20)
        Me.Infotext3.TabIndex = 13
        '
        'Infotext2
        '
        Me.Infotext2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Infotext2.Location = New System.Drawing.Point(318, 6)
        Me.Infotext2.Name = "Infotext2"
        Me.Infotext2.Size = New System.Drawing.Size(189, 20)
        Me.Infotext2.TabIndex = 12
        '
        'Infotext1
        '
        Me.Infotext1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Infotext1.Location = New System.Drawing.Point(85, 74)
        Me.Infotext1.Name = "Infotext1"
        Me.Infotext1.Size = New System.Drawing.Size(149, 20)
        Me.Infotext1.TabIndex = 11
        '
        'Infotext0
        '
        Me.Infotext0.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Infotext0.Location = New System.Drawing.Point(86, 40)
        Me.Infotext0.Name = "Infotext0"
        Me.Infotext0.Size = New System.Drawing.Size(149, 20)
        Me.Infotext0.TabIndex = 10
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(542, 87)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(109, 23)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Email"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(542, 51)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(109, 23)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Expires"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(542, 22)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(109, 23)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Card Number"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(240, 92)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 23)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Zip"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(243, 73)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 23)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "State"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(264, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(47, 23)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "City"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(221, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(91, 23)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Address"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(18, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 23)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "FIRST"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(14, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 23)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "LAST"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(10, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(140, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "This Customer"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Yellow
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Location = New System.Drawing.Point(77, 137)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(840, 3)
        Me.Panel2.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(18, 153)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(54, 15)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Sort By..."
        '
        'SortByOpt0
        '
        Me.SortByOpt0.Location = New System.Drawing.Point(38, 171)
        Me.SortByOpt0.Name = "SortByOpt0"
        Me.SortByOpt0.Size = New System.Drawing.Size(15, 16)
        Me.SortByOpt0.TabIndex = 3
        Me.SortByOpt0.Text = "RadioButton1"
        '
        'SortByOpt1
        '
        Me.SortByOpt1.Location = New System.Drawing.Point(118, 171)
        Me.SortByOpt1.Name = "SortByOpt1"
        Me.SortByOpt1.Size = New System.Drawing.Size(15, 16)
        Me.SortByOpt1.TabIndex = 4
        Me.SortByOpt1.Text = "RadioButton2"
        '
        'SortByOpt2
        '
        Me.SortByOpt2.Location = New System.Drawing.Point(320, 171)
        Me.SortByOpt2.Name = "SortByOpt2"
        Me.SortByOpt2.Size = New System.Drawing.Size(15, 16)
        Me.SortByOpt2.TabIndex = 5
        Me.SortByOpt2.Text = "RadioButton3"
        '
        'SortByOpt3
        '
        Me.SortByOpt3.Location = New System.Drawing.Point(524, 171)
        Me.SortByOpt3.Name = "SortByOpt3"
        Me.SortByOpt3.Size = New System.Drawing.Size(15, 16)
        Me.SortByOpt3.TabIndex = 6
        Me.SortByOpt3.Text = "RadioButton4"
        '
        'SortByOpt4
        '
        Me.SortByOpt4.Location = New System.Drawing.Point(735, 171)
        Me.SortByOpt4.Name = "SortByOpt4"
        Me.SortByOpt4.Size = New System.Drawing.Size(15, 16)
        Me.SortByOpt4.TabIndex = 7
        Me.SortByOpt4.Text = "RadioButton5"
        '
        'SortByOpt5
        '
        Me.SortByOpt5.Location = New System.Drawing.Point(851, 171)
        Me.SortByOpt5.Name = "SortByOpt5"
        Me.SortByOpt5.Size = New System.Drawing.Size(15, 16)
        Me.SortByOpt5.TabIndex = 8
        Me.SortByOpt5.Text = "RadioButton6"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Black
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(29, 190)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(922, 18)
        Me.Label12.TabIndex = 9
        Me.Label12.Text = "Date            Status               Section                Seat                                            Show                                         Performance             Amount (C|CH|CC)"
        '
        'EXITButn
        '
        Me.EXITButn.Location = New System.Drawing.Point(859, 587)
        Me.EXITButn.Name = "EXITButn"
        Me.EXITButn.Size = New System.Drawing.Size(60, 30)
        Me.EXITButn.TabIndex = 11
        Me.EXITButn.Text = "EXIT"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Black
        Me.Panel3.Location = New System.Drawing.Point(35, 210)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(919, 342)
        Me.Panel3.TabIndex = 12
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(754, 555)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(149, 22)
        Me.Button1.TabIndex = 14
        Me.Button1.Text = "Print Transaction History"
        '
        'ReprintButn
        '
        Me.ReprintButn.Location = New System.Drawing.Point(36, 559)
        Me.ReprintButn.Name = "ReprintButn"
        Me.ReprintButn.Size = New System.Drawing.Size(148, 22)
        Me.ReprintButn.TabIndex = 15
        Me.ReprintButn.Text = "Reprint Selected Tickets"
        '
        'PrintAllButn
        '
        Me.PrintAllButn.Location = New System.Drawing.Point(586, 556)
        Me.PrintAllButn.Name = "PrintAllButn"
        Me.PrintAllButn.Size = New System.Drawing.Size(148, 22)
        Me.PrintAllButn.TabIndex = 16
        Me.PrintAllButn.Text = "Reprint All Tickets"
        '
        'ReprintGiftCard
        '
        Me.ReprintGiftCard.Location = New System.Drawing.Point(342, 559)
        Me.ReprintGiftCard.Name = "ReprintGiftCard"
        Me.ReprintGiftCard.Size = New System.Drawing.Size(148, 22)
        Me.ReprintGiftCard.TabIndex = 17
        Me.ReprintGiftCard.Text = "Reprint Gift Card Receipt"
        '
        'ReFrame
        '
        Me.ReFrame.Controls.Add(Me.txtCheckNumber)
        Me.ReFrame.Controls.Add(Me.Label17)
        Me.ReFrame.Controls.Add(Me.RadioButton3)
        Me.ReFrame.Controls.Add(Me.RadioButton2)
        Me.ReFrame.Controls.Add(Me.RadioButton1)
        Me.ReFrame.Controls.Add(Me.GOButn)
        Me.ReFrame.Controls.Add(Me.Panel5)
        Me.ReFrame.Controls.Add(Me.RefLbl)
        Me.ReFrame.Controls.Add(Me.RefText)
        Me.ReFrame.Controls.Add(Me.Label16)
        Me.ReFrame.Controls.Add(Me.Label15)
        Me.ReFrame.Controls.Add(Me.Panel4)
        Me.ReFrame.Controls.Add(Me.GCNumber)
        Me.ReFrame.Controls.Add(Me.GCAmount)
        Me.ReFrame.Controls.Add(Me.Label14)
        Me.ReFrame.Controls.Add(Me.Label13)
        Me.ReFrame.Location = New System.Drawing.Point(30, 555)
        Me.ReFrame.Name = "ReFrame"
        Me.ReFrame.Size = New System.Drawing.Size(718, 67)
        Me.ReFrame.TabIndex = 19
        Me.ReFrame.TabStop = False
        Me.ReFrame.Text = "Select seats to be refunded, if any, then select other refund actions below..."
        '
        'txtCheckNumber
        '
        Me.txtCheckNumber.Location = New System.Drawing.Point(567, 41)
        Me.txtCheckNumber.Name = "txtCheckNumber"
        Me.txtCheckNumber.Size = New System.Drawing.Size(101, 20)
        Me.txtCheckNumber.TabIndex = 17
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(491, 25)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(68, 14)
        Me.Label17.TabIndex = 16
        Me.Label17.Text = "Refund As..."
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(563, 23)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(50, 18)
        Me.RadioButton3.TabIndex = 15
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "Cash"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(498, 44)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(70, 18)
        Me.RadioButton2.TabIndex = 14
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Check   #"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(616, 23)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(53, 18)
        Me.RadioButton1.TabIndex = 13
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Credit"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'GOButn
        '
        Me.GOButn.Location = New System.Drawing.Point(670, 32)
        Me.GOButn.Name = "GOButn"
        Me.GOButn.Size = New System.Drawing.Size(45, 30)
        Me.GOButn.TabIndex = 12
        Me.GOButn.Text = "GO"
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Location = New System.Drawing.Point(471, 12)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(3, 48)
        Me.Panel5.TabIndex = 9
        '
        'RefLbl
        '
        Me.RefLbl.BackColor = System.Drawing.Color.Black
        Me.RefLbl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RefLbl.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RefLbl.ForeColor = System.Drawing.Color.Yellow
        Me.RefLbl.Location = New System.Drawing.Point(494, 6)
        Me.RefLbl.Name = "RefLbl"
        Me.RefLbl.Size = New System.Drawing.Size(207, 18)
        Me.RefLbl.TabIndex = 8
        Me.RefLbl.Text = "TOTAL REFUND: $00.00"
        Me.RefLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RefText
        '
        Me.RefText.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RefText.Location = New System.Drawing.Point(398, 28)
        Me.RefText.Name = "RefText"
        Me.RefText.Size = New System.Drawing.Size(56, 22)
        Me.RefText.TabIndex = 7
        Me.RefText.Text = "0"
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(223, 33)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(150, 19)
        Me.Label16.TabIndex = 6
        Me.Label16.Text = "(Including Service Charges!)"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(213, 17)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(182, 19)
        Me.Label15.TabIndex = 5
        Me.Label15.Text = "Add any additional amount here"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Location = New System.Drawing.Point(201, 15)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(3, 48)
        Me.Panel4.TabIndex = 4
        '
        'GCNumber
        '
        Me.GCNumber.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GCNumber.Location = New System.Drawing.Point(107, 43)
        Me.GCNumber.Name = "GCNumber"
        Me.GCNumber.Size = New System.Drawing.Size(83, 22)
        Me.GCNumber.TabIndex = 3
        '
        'GCAmount
        '
        Me.GCAmount.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GCAmount.Location = New System.Drawing.Point(135, 17)
        Me.GCAmount.Name = "GCAmount"
        Me.GCAmount.Size = New System.Drawing.Size(56, 22)
        Me.GCAmount.TabIndex = 2
        Me.GCAmount.Text = "0"
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Maroon
        Me.Label14.Location = New System.Drawing.Point(17, 45)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(86, 19)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "To Gift Card #"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Maroon
        Me.Label13.Location = New System.Drawing.Point(8, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(121, 19)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Apply This Amount $"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HCardNumText
        '
        Me.HCardNumText.Location = New System.Drawing.Point(754, 148)
        Me.HCardNumText.Name = "HCardNumText"
        Me.HCardNumText.Size = New System.Drawing.Size(134, 20)
        Me.HCardNumText.TabIndex = 20
        Me.HCardNumText.Text = "TextBox1"
        Me.HCardNumText.Visible = False
        '
        'HList
        '
        Me.HList.ItemHeight = 14
        Me.HList.Location = New System.Drawing.Point(201, 152)
        Me.HList.Name = "HList"
        Me.HList.Size = New System.Drawing.Size(55, 18)
        Me.HList.TabIndex = 21
        Me.HList.Visible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(342, 584)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(148, 22)
        Me.Button2.TabIndex = 23
        Me.Button2.Text = "Reprint Merch Receipt"
        '
        'rbRCPT0
        '
        Me.rbRCPT0.AutoSize = True
        Me.rbRCPT0.Location = New System.Drawing.Point(158, 584)
        Me.rbRCPT0.Name = "rbRCPT0"
        Me.rbRCPT0.Size = New System.Drawing.Size(117, 18)
        Me.rbRCPT0.TabIndex = 24
        Me.rbRCPT0.Text = "Print JUST RECEIPT"
        Me.rbRCPT0.UseVisualStyleBackColor = True
        '
        'rbRCPT1
        '
        Me.rbRCPT1.AutoSize = True
        Me.rbRCPT1.Checked = True
        Me.rbRCPT1.Location = New System.Drawing.Point(36, 584)
        Me.rbRCPT1.Name = "rbRCPT1"
        Me.rbRCPT1.Size = New System.Drawing.Size(107, 18)
        Me.rbRCPT1.TabIndex = 25
        Me.rbRCPT1.TabStop = True
        Me.rbRCPT1.Text = "Print NO RECEIPT"
        Me.rbRCPT1.UseVisualStyleBackColor = True
        '
        'rbRCPT2
        '
        Me.rbRCPT2.AutoSize = True
        Me.rbRCPT2.Location = New System.Drawing.Point(36, 599)
        Me.rbRCPT2.Name = "rbRCPT2"
        Me.rbRCPT2.Size = New System.Drawing.Size(AmountOffset, 18)
        Me.rbRCPT2.TabIndex = 26
        Me.rbRCPT2.Text = "Print TICKETS and  RECEIPT"
        Me.rbRCPT2.UseVisualStyleBackColor = True
        '
        'List1
        '
        Me.List1.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List1.FormattingEnabled = True
        Me.List1.ItemHeight = 16
        Me.List1.Location = New System.Drawing.Point(26, 210)
        Me.List1.Name = "List1"
        Me.List1.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.List1.Size = New System.Drawing.Size(925, 340)
        Me.List1.TabIndex = 27
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.completeHistChk)
        Me.Panel1.Controls.Add(Me.RBSelect1)
        Me.Panel1.Controls.Add(Me.RBSelect)
        Me.Panel1.Location = New System.Drawing.Point(272, 145)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(450, 26)
        Me.Panel1.TabIndex = 30
        '
        'completeHistChk
        '
        Me.completeHistChk.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.completeHistChk.ForeColor = System.Drawing.Color.Blue
        Me.completeHistChk.Location = New System.Drawing.Point(283, 5)
        Me.completeHistChk.Name = "completeHistChk"
        Me.completeHistChk.Size = New System.Drawing.Size(162, 17)
        Me.completeHistChk.TabIndex = 32
        Me.completeHistChk.Text = "Show Complete History"
        Me.completeHistChk.UseVisualStyleBackColor = True
        '
        'RBSelect1
        '
        Me.RBSelect1.AutoSize = True
        Me.RBSelect1.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.RBSelect1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBSelect1.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.RBSelect1.Location = New System.Drawing.Point(139, 4)
        Me.RBSelect1.Name = "RBSelect1"
        Me.RBSelect1.Size = New System.Drawing.Size(113, 18)
        Me.RBSelect1.TabIndex = 31
        Me.RBSelect1.Text = "Extended Select"
        Me.RBSelect1.UseVisualStyleBackColor = False
        '
        'RBSelect
        '
        Me.RBSelect.AutoSize = True
        Me.RBSelect.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.RBSelect.Checked = True
        Me.RBSelect.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBSelect.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.RBSelect.Location = New System.Drawing.Point(10, 4)
        Me.RBSelect.Name = "RBSelect"
        Me.RBSelect.Size = New System.Drawing.Size(100, 18)
        Me.RBSelect.TabIndex = 30
        Me.RBSelect.TabStop = True
        Me.RBSelect.Text = "Simple Select"
        Me.RBSelect.UseVisualStyleBackColor = False
        '
        'AxViewPro1
        '
        Me.AxViewPro1.Enabled = True
        Me.AxViewPro1.Location = New System.Drawing.Point(960, 93)
        Me.AxViewPro1.Name = "AxViewPro1"
        Me.AxViewPro1.OcxState = CType(resources.GetObject("AxViewPro1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxViewPro1.Size = New System.Drawing.Size(31, 24)
        Me.AxViewPro1.TabIndex = 31
        Me.AxViewPro1.Visible = False
        '
        'frmCustHistory
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(984, 623)
        Me.ControlBox = False
        Me.Controls.Add(Me.AxViewPro1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.List1)
        Me.Controls.Add(Me.ReFrame)
        Me.Controls.Add(Me.rbRCPT2)
        Me.Controls.Add(Me.rbRCPT1)
        Me.Controls.Add(Me.rbRCPT0)
        Me.Controls.Add(Me.HList)
        Me.Controls.Add(Me.HCardNumText)
        Me.Controls.Add(Me.SortByOpt0)
        Me.Controls.Add(Me.ReprintGiftCard)
        Me.Controls.Add(Me.PrintAllButn)
        Me.Controls.Add(Me.ReprintButn)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.EXITButn)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.SortByOpt5)
        Me.Controls.Add(Me.SortByOpt4)
        Me.Controls.Add(Me.SortByOpt3)
        Me.Controls.Add(Me.SortByOpt2)
        Me.Controls.Add(Me.SortByOpt1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.CustFrame)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Button2)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCustHistory"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Customer Sales History"
        Me.CustFrame.ResumeLayout(False)
        Me.CustFrame.PerformLayout()
        Me.ReFrame.ResumeLayout(False)
        Me.ReFrame.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.AxViewPro1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class
