Partial Class frmSellPKG
    Inherits System.Windows.Forms.Form

    Friend WithEvents ExitButn As System.Windows.Forms.Button
    Public WithEvents List1 As System.Windows.Forms.ListBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RefreshButn As System.Windows.Forms.Button
    Friend WithEvents SeatsLbl2 As System.Windows.Forms.Label
    Friend WithEvents SeatsLbl1 As System.Windows.Forms.Label
    Friend WithEvents SeatsLbl0 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents SectionLbl As System.Windows.Forms.Label
    Friend WithEvents SelectedSeatLbl As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents CompIMG As System.Windows.Forms.PictureBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents GImg As System.Windows.Forms.PictureBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents HouseImg As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents PkgIMG As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents RImg As System.Windows.Forms.PictureBox
    Public WithEvents SoldIMG9 As System.Windows.Forms.PictureBox
    Public WithEvents SoldIMG8 As System.Windows.Forms.PictureBox
    Public WithEvents SoldIMG7 As System.Windows.Forms.PictureBox
    Public WithEvents SoldIMG6 As System.Windows.Forms.PictureBox
    Public WithEvents SoldIMG5 As System.Windows.Forms.PictureBox
    Public WithEvents SoldIMG4 As System.Windows.Forms.PictureBox
    Public WithEvents SoldIMG3 As System.Windows.Forms.PictureBox
    Public WithEvents SoldIMG2 As System.Windows.Forms.PictureBox
    Public WithEvents SoldIMG1 As System.Windows.Forms.PictureBox
    Public WithEvents SeatsLbl As System.Windows.Forms.Label
    Friend WithEvents QuadButn4 As System.Windows.Forms.Button
    Friend WithEvents QuadButn3 As System.Windows.Forms.Button
    Friend WithEvents QuadButn2 As System.Windows.Forms.Button
    Friend WithEvents QuadButn1 As System.Windows.Forms.Button
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents QLbl As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents PerfList As System.Windows.Forms.ComboBox
    Public WithEvents ShowNamesList As System.Windows.Forms.ComboBox
    Friend WithEvents seatList As System.Windows.Forms.ListBox
    Friend WithEvents TheBigList As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents PRLegendIMG9 As System.Windows.Forms.PictureBox
    Public WithEvents PRLegendIMG8 As System.Windows.Forms.PictureBox
    Public WithEvents PRLegendIMG7 As System.Windows.Forms.PictureBox
    Public WithEvents PRLegendIMG6 As System.Windows.Forms.PictureBox
    Public WithEvents PRLegendIMG5 As System.Windows.Forms.PictureBox
    Public WithEvents PRLegendIMG4 As System.Windows.Forms.PictureBox
    Public WithEvents PRLegendIMG3 As System.Windows.Forms.PictureBox
    Public WithEvents PRLegendIMG2 As System.Windows.Forms.PictureBox
    Public WithEvents PRLegendIMG1 As System.Windows.Forms.PictureBox
    Public WithEvents UAImg As System.Windows.Forms.PictureBox
    Public WithEvents AOImg As System.Windows.Forms.PictureBox
    Public WithEvents ADAImg As System.Windows.Forms.PictureBox
    Public WithEvents SelectedImg As System.Windows.Forms.PictureBox
    Public WithEvents FSBkgrn As System.Windows.Forms.Panel
    Public WithEvents ExchangeButn As System.Windows.Forms.Button
    Public WithEvents XchgLbl As System.Windows.Forms.Label
    Public WithEvents CnvrtShape As System.Windows.Forms.Panel
    Public WithEvents CnvertReturnSeatsButn As System.Windows.Forms.Button
    Public WithEvents FindAllSeatsButn As System.Windows.Forms.Button
    Public WithEvents AddNewCUstomerButn As System.Windows.Forms.Button
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Panel3 As System.Windows.Forms.Panel
    Public WithEvents RetAllButn As System.Windows.Forms.Button
    Public WithEvents PRList As System.Windows.Forms.ListBox
    Public WithEvents ShiftLbl As System.Windows.Forms.Label
    Public WithEvents SalesSoFarButn As System.Windows.Forms.Button
    Public WithEvents AmtDueFrame As System.Windows.Forms.Panel
    Public WithEvents paymentButn2 As System.Windows.Forms.Button
    Public WithEvents paymentButn1 As System.Windows.Forms.Button
    Public WithEvents paymentButn0 As System.Windows.Forms.Button
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents AmountDueLbl As System.Windows.Forms.Label
    Public WithEvents LNameText As System.Windows.Forms.TextBox
    Public WithEvents FNameText As System.Windows.Forms.TextBox
    Public WithEvents SubscrChk As System.Windows.Forms.CheckBox
    Public WithEvents HList2 As System.Windows.Forms.ListBox
    Public WithEvents AxViewPro1 As AxVIEWPR32Lib.AxViewPro

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSellPKG))
        Me.ExitButn = New System.Windows.Forms.Button()
        Me.List1 = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RefreshButn = New System.Windows.Forms.Button()
        Me.SeatsLbl2 = New System.Windows.Forms.Label()
        Me.SeatsLbl1 = New System.Windows.Forms.Label()
        Me.SeatsLbl0 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.SectionLbl = New System.Windows.Forms.Label()
        Me.SelectedSeatLbl = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CompIMG = New System.Windows.Forms.PictureBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GImg = New System.Windows.Forms.PictureBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.HouseImg = New System.Windows.Forms.PictureBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PkgIMG = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.RImg = New System.Windows.Forms.PictureBox()
        Me.SoldIMG9 = New System.Windows.Forms.PictureBox()
        Me.SoldIMG8 = New System.Windows.Forms.PictureBox()
        Me.SoldIMG7 = New System.Windows.Forms.PictureBox()
        Me.SoldIMG6 = New System.Windows.Forms.PictureBox()
        Me.SoldIMG5 = New System.Windows.Forms.PictureBox()
        Me.SoldIMG4 = New System.Windows.Forms.PictureBox()
        Me.SoldIMG3 = New System.Windows.Forms.PictureBox()
        Me.SoldIMG2 = New System.Windows.Forms.PictureBox()
        Me.SoldIMG1 = New System.Windows.Forms.PictureBox()
        Me.SeatsLbl = New System.Windows.Forms.Label()
        Me.QuadButn4 = New System.Windows.Forms.Button()
        Me.QuadButn3 = New System.Windows.Forms.Button()
        Me.QuadButn2 = New System.Windows.Forms.Button()
        Me.QuadButn1 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.QLbl = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PerfList = New System.Windows.Forms.ComboBox()
        Me.ShowNamesList = New System.Windows.Forms.ComboBox()
        Me.seatList = New System.Windows.Forms.ListBox()
        Me.TheBigList = New System.Windows.Forms.ListBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.PRLegendIMG9 = New System.Windows.Forms.PictureBox()
        Me.PRLegendIMG8 = New System.Windows.Forms.PictureBox()
        Me.PRLegendIMG7 = New System.Windows.Forms.PictureBox()
        Me.PRLegendIMG6 = New System.Windows.Forms.PictureBox()
        Me.PRLegendIMG5 = New System.Windows.Forms.PictureBox()
        Me.PRLegendIMG4 = New System.Windows.Forms.PictureBox()
        Me.PRLegendIMG3 = New System.Windows.Forms.PictureBox()
        Me.PRLegendIMG2 = New System.Windows.Forms.PictureBox()
        Me.PRLegendIMG1 = New System.Windows.Forms.PictureBox()
        Me.ImgMagnify = New System.Windows.Forms.PictureBox()
        Me.mainPicture = New System.Windows.Forms.PictureBox()
        Me.XCHGSeatsList = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.UAImg = New System.Windows.Forms.PictureBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.AOImg = New System.Windows.Forms.PictureBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ADAImg = New System.Windows.Forms.PictureBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.SelectedImg = New System.Windows.Forms.PictureBox()
        Me.SSFrame1 = New System.Windows.Forms.Panel()
        Me.FSBkgrn = New System.Windows.Forms.Panel()
        Me.ExchangeButn = New System.Windows.Forms.Button()
        Me.XchgLbl = New System.Windows.Forms.Label()
        Me.CnvrtShape = New System.Windows.Forms.Panel()
        Me.CnvertReturnSeatsButn = New System.Windows.Forms.Button()
        Me.NowClearButn = New System.Windows.Forms.Button()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.FindAllSeatsButn = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.AddNewCUstomerButn = New System.Windows.Forms.Button()
        Me.SearchButn = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.RetAllButn = New System.Windows.Forms.Button()
        Me.PRList = New System.Windows.Forms.ListBox()
        Me.ShiftLbl = New System.Windows.Forms.Label()
        Me.SalesSoFarButn = New System.Windows.Forms.Button()
        Me.AmtDueFrame = New System.Windows.Forms.Panel()
        Me.paymentButn2 = New System.Windows.Forms.Button()
        Me.paymentButn1 = New System.Windows.Forms.Button()
        Me.paymentButn0 = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.AmountDueLbl = New System.Windows.Forms.Label()
        Me.LNameText = New System.Windows.Forms.TextBox()
        Me.FNameText = New System.Windows.Forms.TextBox()
        Me.SubscrChk = New System.Windows.Forms.CheckBox()
        Me.HiddenSectionNamesList = New System.Windows.Forms.ListBox()
        Me.HList2 = New System.Windows.Forms.ListBox()
        Me.rebuildOTFButn = New System.Windows.Forms.Button()
        Me.AxViewPro1 = New AxVIEWPR32Lib.AxViewPro()
        Me.GroupBox1.SuspendLayout()
        CType(Me.CompIMG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GImg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HouseImg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PkgIMG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RImg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SoldIMG9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SoldIMG8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SoldIMG7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SoldIMG6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SoldIMG5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SoldIMG4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SoldIMG3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SoldIMG2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SoldIMG1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PRLegendIMG9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PRLegendIMG8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PRLegendIMG7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PRLegendIMG6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PRLegendIMG5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PRLegendIMG4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PRLegendIMG3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PRLegendIMG2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PRLegendIMG1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgMagnify, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mainPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UAImg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AOImg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ADAImg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SelectedImg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSFrame1.SuspendLayout()
        Me.FSBkgrn.SuspendLayout()
        Me.CnvrtShape.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.AmtDueFrame.SuspendLayout()
        CType(Me.AxViewPro1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ExitButn
        '
        Me.ExitButn.BackColor = System.Drawing.SystemColors.Control
        Me.ExitButn.Location = New System.Drawing.Point(931, 658)
        Me.ExitButn.Name = "ExitButn"
        Me.ExitButn.Size = New System.Drawing.Size(71, 31)
        Me.ExitButn.TabIndex = 7
        Me.ExitButn.Text = "EXIT"
        Me.ExitButn.UseVisualStyleBackColor = False
        '
        'List1
        '
        Me.List1.Location = New System.Drawing.Point(859, 595)
        Me.List1.Name = "List1"
        Me.List1.Size = New System.Drawing.Size(138, 17)
        Me.List1.TabIndex = 9
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(2, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(221, 27)
        Me.Label1.TabIndex = startingLeftOffset
        Me.Label1.Text = "SELL PACKAGES"
        '
        'RefreshButn
        '
        Me.RefreshButn.BackColor = System.Drawing.SystemColors.Control
        Me.RefreshButn.Location = New System.Drawing.Point(461, 32)
        Me.RefreshButn.Name = "RefreshButn"
        Me.RefreshButn.Size = New System.Drawing.Size(70, 21)
        Me.RefreshButn.TabIndex = 118
        Me.RefreshButn.Text = "Refresh"
        Me.RefreshButn.UseVisualStyleBackColor = False
        '
        'SeatsLbl2
        '
        Me.SeatsLbl2.BackColor = System.Drawing.Color.Yellow
        Me.SeatsLbl2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SeatsLbl2.Location = New System.Drawing.Point(565, 62)
        Me.SeatsLbl2.Name = "SeatsLbl2"
        Me.SeatsLbl2.Size = New System.Drawing.Size(128, iconWidth)
        Me.SeatsLbl2.TabIndex = 117
        Me.SeatsLbl2.Text = "Seats Selected"
        Me.SeatsLbl2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SeatsLbl1
        '
        Me.SeatsLbl1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SeatsLbl1.Location = New System.Drawing.Point(865, 62)
        Me.SeatsLbl1.Name = "SeatsLbl1"
        Me.SeatsLbl1.Size = New System.Drawing.Size(128, iconWidth)
        Me.SeatsLbl1.TabIndex = 116
        Me.SeatsLbl1.Text = "Seats Remaining"
        Me.SeatsLbl1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SeatsLbl0
        '
        Me.SeatsLbl0.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SeatsLbl0.Location = New System.Drawing.Point(733, 62)
        Me.SeatsLbl0.Name = "SeatsLbl0"
        Me.SeatsLbl0.Size = New System.Drawing.Size(128, iconWidth)
        Me.SeatsLbl0.TabIndex = 115
        Me.SeatsLbl0.Text = "Seats Sold"
        Me.SeatsLbl0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.SectionLbl)
        Me.GroupBox1.Controls.Add(Me.SelectedSeatLbl)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(565, 25)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(432, 38)
        Me.GroupBox1.TabIndex = 114
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Seat Selected"
        '
        'SectionLbl
        '
        Me.SectionLbl.Location = New System.Drawing.Point(155, 17)
        Me.SectionLbl.Name = "SectionLbl"
        Me.SectionLbl.Size = New System.Drawing.Size(269, 17)
        Me.SectionLbl.TabIndex = 1
        Me.SectionLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SelectedSeatLbl
        '
        Me.SelectedSeatLbl.Location = New System.Drawing.Point(7, 17)
        Me.SelectedSeatLbl.Name = "SelectedSeatLbl"
        Me.SelectedSeatLbl.Size = New System.Drawing.Size(140, 17)
        Me.SelectedSeatLbl.TabIndex = 0
        Me.SelectedSeatLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(352, 55)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(96, 16)
        Me.Label8.TabIndex = 113
        Me.Label8.Text = "Complimentary"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CompIMG
        '
        Me.CompIMG.Image = CType(resources.GetObject("CompIMG.Image"), System.Drawing.Image)
        Me.CompIMG.Location = New System.Drawing.Point(342, 58)
        Me.CompIMG.Name = "CompIMG"
        Me.CompIMG.Size = New System.Drawing.Size(11, iconWidth)
        Me.CompIMG.TabIndex = 112
        Me.CompIMG.TabStop = False
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(264, 56)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(78, 16)
        Me.Label7.TabIndex = 111
        Me.Label7.Text = "Golden Age"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GImg
        '
        Me.GImg.Image = CType(resources.GetObject("GImg.Image"), System.Drawing.Image)
        Me.GImg.Location = New System.Drawing.Point(254, 58)
        Me.GImg.Name = "GImg"
        Me.GImg.Size = New System.Drawing.Size(11, iconWidth)
        Me.GImg.TabIndex = 110
        Me.GImg.TabStop = False
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(407, 35)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(46, iconHeight)
        Me.Label6.TabIndex = 109
        Me.Label6.Text = "House"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'HouseImg
        '
        Me.HouseImg.Image = CType(resources.GetObject("HouseImg.Image"), System.Drawing.Image)
        Me.HouseImg.Location = New System.Drawing.Point(397, 36)
        Me.HouseImg.Name = "HouseImg"
        Me.HouseImg.Size = New System.Drawing.Size(11, iconWidth)
        Me.HouseImg.TabIndex = 108
        Me.HouseImg.TabStop = False
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(266, 34)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 17)
        Me.Label5.TabIndex = 107
        Me.Label5.Text = "Package"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PkgIMG
        '
        Me.PkgIMG.Image = CType(resources.GetObject("PkgIMG.Image"), System.Drawing.Image)
        Me.PkgIMG.Location = New System.Drawing.Point(255, 36)
        Me.PkgIMG.Name = "PkgIMG"
        Me.PkgIMG.Size = New System.Drawing.Size(11, iconWidth)
        Me.PkgIMG.TabIndex = 106
        Me.PkgIMG.TabStop = False
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(336, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, iconHeight)
        Me.Label2.TabIndex = 105
        Me.Label2.Text = "Reserved"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RImg
        '
        Me.RImg.Image = CType(resources.GetObject("RImg.Image"), System.Drawing.Image)
        Me.RImg.Location = New System.Drawing.Point(326, 36)
        Me.RImg.Name = "RImg"
        Me.RImg.Size = New System.Drawing.Size(11, iconWidth)
        Me.RImg.TabIndex = 104
        Me.RImg.TabStop = False
        '
        'SoldIMG9
        '
        Me.SoldIMG9.Image = CType(resources.GetObject("SoldIMG9.Image"), System.Drawing.Image)
        Me.SoldIMG9.Location = New System.Drawing.Point(225, 46)
        Me.SoldIMG9.Name = "SoldIMG9"
        Me.SoldIMG9.Size = New System.Drawing.Size(11, iconWidth)
        Me.SoldIMG9.TabIndex = 103
        Me.SoldIMG9.TabStop = False
        '
        'SoldIMG8
        '
        Me.SoldIMG8.Image = CType(resources.GetObject("SoldIMG8.Image"), System.Drawing.Image)
        Me.SoldIMG8.Location = New System.Drawing.Point(209, 46)
        Me.SoldIMG8.Name = "SoldIMG8"
        Me.SoldIMG8.Size = New System.Drawing.Size(11, iconWidth)
        Me.SoldIMG8.TabIndex = 102
        Me.SoldIMG8.TabStop = False
        '
        'SoldIMG7
        '
        Me.SoldIMG7.Image = CType(resources.GetObject("SoldIMG7.Image"), System.Drawing.Image)
        Me.SoldIMG7.Location = New System.Drawing.Point(193, 46)
        Me.SoldIMG7.Name = "SoldIMG7"
        Me.SoldIMG7.Size = New System.Drawing.Size(11, iconWidth)
        Me.SoldIMG7.TabIndex = 101
        Me.SoldIMG7.TabStop = False
        '
        'SoldIMG6
        '
        Me.SoldIMG6.Image = CType(resources.GetObject("SoldIMG6.Image"), System.Drawing.Image)
        Me.SoldIMG6.Location = New System.Drawing.Point(177, 46)
        Me.SoldIMG6.Name = "SoldIMG6"
        Me.SoldIMG6.Size = New System.Drawing.Size(11, iconWidth)
        Me.SoldIMG6.TabIndex = 100
        Me.SoldIMG6.TabStop = False
        '
        'SoldIMG5
        '
        Me.SoldIMG5.Image = CType(resources.GetObject("SoldIMG5.Image"), System.Drawing.Image)
        Me.SoldIMG5.Location = New System.Drawing.Point(161, 46)
        Me.SoldIMG5.Name = "SoldIMG5"
        Me.SoldIMG5.Size = New System.Drawing.Size(11, iconWidth)
        Me.SoldIMG5.TabIndex = 99
        Me.SoldIMG5.TabStop = False
        '
        'SoldIMG4
        '
        Me.SoldIMG4.Image = CType(resources.GetObject("SoldIMG4.Image"), System.Drawing.Image)
        Me.SoldIMG4.Location = New System.Drawing.Point(145, 46)
        Me.SoldIMG4.Name = "SoldIMG4"
        Me.SoldIMG4.Size = New System.Drawing.Size(11, iconWidth)
        Me.SoldIMG4.TabIndex = 98
        Me.SoldIMG4.TabStop = False
        '
        'SoldIMG3
        '
        Me.SoldIMG3.Image = CType(resources.GetObject("SoldIMG3.Image"), System.Drawing.Image)
        Me.SoldIMG3.Location = New System.Drawing.Point(129, 46)
        Me.SoldIMG3.Name = "SoldIMG3"
        Me.SoldIMG3.Size = New System.Drawing.Size(11, iconWidth)
        Me.SoldIMG3.TabIndex = 97
        Me.SoldIMG3.TabStop = False
        '
        'SoldIMG2
        '
        Me.SoldIMG2.Image = CType(resources.GetObject("SoldIMG2.Image"), System.Drawing.Image)
        Me.SoldIMG2.Location = New System.Drawing.Point(113, 46)
        Me.SoldIMG2.Name = "SoldIMG2"
        Me.SoldIMG2.Size = New System.Drawing.Size(11, iconWidth)
        Me.SoldIMG2.TabIndex = 96
        Me.SoldIMG2.TabStop = False
        '
        'SoldIMG1
        '
        Me.SoldIMG1.Image = CType(resources.GetObject("SoldIMG1.Image"), System.Drawing.Image)
        Me.SoldIMG1.Location = New System.Drawing.Point(97, 46)
        Me.SoldIMG1.Name = "SoldIMG1"
        Me.SoldIMG1.Size = New System.Drawing.Size(11, iconWidth)
        Me.SoldIMG1.TabIndex = 95
        Me.SoldIMG1.TabStop = False
        '
        'SeatsLbl
        '
        Me.SeatsLbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SeatsLbl.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SeatsLbl.Location = New System.Drawing.Point(97, 28)
        Me.SeatsLbl.Name = "SeatsLbl"
        Me.SeatsLbl.Size = New System.Drawing.Size(138, 16)
        Me.SeatsLbl.TabIndex = 94
        Me.SeatsLbl.Text = "Price Codes"
        Me.SeatsLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'QuadButn4
        '
        Me.QuadButn4.BackColor = System.Drawing.SystemColors.Control
        Me.QuadButn4.Location = New System.Drawing.Point(62, 56)
        Me.QuadButn4.Name = "QuadButn4"
        Me.QuadButn4.Size = New System.Drawing.Size(iconWidth, 18)
        Me.QuadButn4.TabIndex = 93
        Me.QuadButn4.Tag = "3"
        Me.QuadButn4.Text = "4"
        Me.QuadButn4.UseVisualStyleBackColor = False
        '
        'QuadButn3
        '
        Me.QuadButn3.BackColor = System.Drawing.SystemColors.Control
        Me.QuadButn3.Location = New System.Drawing.Point(45, 56)
        Me.QuadButn3.Name = "QuadButn3"
        Me.QuadButn3.Size = New System.Drawing.Size(iconWidth, 18)
        Me.QuadButn3.TabIndex = 92
        Me.QuadButn3.Tag = "2"
        Me.QuadButn3.Text = "3"
        Me.QuadButn3.UseVisualStyleBackColor = False
        '
        'QuadButn2
        '
        Me.QuadButn2.BackColor = System.Drawing.SystemColors.Control
        Me.QuadButn2.Location = New System.Drawing.Point(27, 56)
        Me.QuadButn2.Name = "QuadButn2"
        Me.QuadButn2.Size = New System.Drawing.Size(iconWidth, 18)
        Me.QuadButn2.TabIndex = 91
        Me.QuadButn2.Tag = "1"
        Me.QuadButn2.Text = "2"
        Me.QuadButn2.UseVisualStyleBackColor = False
        '
        'QuadButn1
        '
        Me.QuadButn1.BackColor = System.Drawing.SystemColors.Control
        Me.QuadButn1.Location = New System.Drawing.Point(startingLeftOffset, 56)
        Me.QuadButn1.Name = "QuadButn1"
        Me.QuadButn1.Size = New System.Drawing.Size(iconWidth, 18)
        Me.QuadButn1.TabIndex = 90
        Me.QuadButn1.Tag = "0"
        Me.QuadButn1.Text = "1"
        Me.QuadButn1.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.Controls.Add(Me.QLbl)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Location = New System.Drawing.Point(7, 32)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(71, 20)
        Me.Panel1.TabIndex = 89
        '
        'QLbl
        '
        Me.QLbl.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.QLbl.ForeColor = System.Drawing.Color.Red
        Me.QLbl.Location = New System.Drawing.Point(48, 2)
        Me.QLbl.Name = "QLbl"
        Me.QLbl.Size = New System.Drawing.Size(iconHeight, 15)
        Me.QLbl.TabIndex = 1
        Me.QLbl.Text = "1"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Yellow
        Me.Label4.Location = New System.Drawing.Point(5, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 15)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Quad"
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label3.Location = New System.Drawing.Point(452, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 20)
        Me.Label3.TabIndex = 88
        Me.Label3.Text = "STAGE"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PerfList
        '
        Me.PerfList.BackColor = System.Drawing.Color.Silver
        Me.PerfList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PerfList.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PerfList.ForeColor = System.Drawing.Color.Blue
        Me.PerfList.Location = New System.Drawing.Point(564, 5)
        Me.PerfList.Name = "PerfList"
        Me.PerfList.Size = New System.Drawing.Size(445, 22)
        Me.PerfList.TabIndex = 87
        '
        'ShowNamesList
        '
        Me.ShowNamesList.BackColor = System.Drawing.Color.Silver
        Me.ShowNamesList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ShowNamesList.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowNamesList.ForeColor = System.Drawing.Color.Blue
        Me.ShowNamesList.Location = New System.Drawing.Point(234, 0)
        Me.ShowNamesList.Name = "ShowNamesList"
        Me.ShowNamesList.Size = New System.Drawing.Size(324, 27)
        Me.ShowNamesList.TabIndex = 85
        '
        'seatList
        '
        Me.seatList.Location = New System.Drawing.Point(863, 539)
        Me.seatList.Name = "seatList"
        Me.seatList.Size = New System.Drawing.Size(138, 17)
        Me.seatList.TabIndex = 119
        Me.seatList.Visible = False
        '
        'TheBigList
        '
        Me.TheBigList.Location = New System.Drawing.Point(880, 563)
        Me.TheBigList.Name = "TheBigList"
        Me.TheBigList.Size = New System.Drawing.Size(123, 30)
        Me.TheBigList.TabIndex = 120
        Me.TheBigList.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.PRLegendIMG9)
        Me.GroupBox2.Controls.Add(Me.PRLegendIMG8)
        Me.GroupBox2.Controls.Add(Me.PRLegendIMG7)
        Me.GroupBox2.Controls.Add(Me.PRLegendIMG6)
        Me.GroupBox2.Controls.Add(Me.PRLegendIMG5)
        Me.GroupBox2.Controls.Add(Me.PRLegendIMG4)
        Me.GroupBox2.Controls.Add(Me.PRLegendIMG3)
        Me.GroupBox2.Controls.Add(Me.PRLegendIMG2)
        Me.GroupBox2.Controls.Add(Me.PRLegendIMG1)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(849, 600)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(147, 31)
        Me.GroupBox2.TabIndex = 121
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Available Seats"
        '
        'PRLegendIMG9
        '
        Me.PRLegendIMG9.Image = CType(resources.GetObject("PRLegendIMG9.Image"), System.Drawing.Image)
        Me.PRLegendIMG9.Location = New System.Drawing.Point(125, 15)
        Me.PRLegendIMG9.Name = "PRLegendIMG9"
        Me.PRLegendIMG9.Size = New System.Drawing.Size(11, iconWidth)
        Me.PRLegendIMG9.TabIndex = 48
        Me.PRLegendIMG9.TabStop = False
        '
        'PRLegendIMG8
        '
        Me.PRLegendIMG8.Image = CType(resources.GetObject("PRLegendIMG8.Image"), System.Drawing.Image)
        Me.PRLegendIMG8.Location = New System.Drawing.Point(111, 15)
        Me.PRLegendIMG8.Name = "PRLegendIMG8"
        Me.PRLegendIMG8.Size = New System.Drawing.Size(11, iconWidth)
        Me.PRLegendIMG8.TabIndex = 47
        Me.PRLegendIMG8.TabStop = False
        '
        'PRLegendIMG7
        '
        Me.PRLegendIMG7.Image = CType(resources.GetObject("PRLegendIMG7.Image"), System.Drawing.Image)
        Me.PRLegendIMG7.Location = New System.Drawing.Point(97, 15)
        Me.PRLegendIMG7.Name = "PRLegendIMG7"
        Me.PRLegendIMG7.Size = New System.Drawing.Size(11, iconWidth)
        Me.PRLegendIMG7.TabIndex = 46
        Me.PRLegendIMG7.TabStop = False
        '
        'PRLegendIMG6
        '
        Me.PRLegendIMG6.Image = CType(resources.GetObject("PRLegendIMG6.Image"), System.Drawing.Image)
        Me.PRLegendIMG6.Location = New System.Drawing.Point(82, 15)
        Me.PRLegendIMG6.Name = "PRLegendIMG6"
        Me.PRLegendIMG6.Size = New System.Drawing.Size(11, iconWidth)
        Me.PRLegendIMG6.TabIndex = 45
        Me.PRLegendIMG6.TabStop = False
        '
        'PRLegendIMG5
        '
        Me.PRLegendIMG5.Image = CType(resources.GetObject("PRLegendIMG5.Image"), System.Drawing.Image)
        Me.PRLegendIMG5.Location = New System.Drawing.Point(68, 15)
        Me.PRLegendIMG5.Name = "PRLegendIMG5"
        Me.PRLegendIMG5.Size = New System.Drawing.Size(11, iconWidth)
        Me.PRLegendIMG5.TabIndex = 44
        Me.PRLegendIMG5.TabStop = False
        '
        'PRLegendIMG4
        '
        Me.PRLegendIMG4.Image = CType(resources.GetObject("PRLegendIMG4.Image"), System.Drawing.Image)
        Me.PRLegendIMG4.Location = New System.Drawing.Point(54, 15)
        Me.PRLegendIMG4.Name = "PRLegendIMG4"
        Me.PRLegendIMG4.Size = New System.Drawing.Size(11, iconWidth)
        Me.PRLegendIMG4.TabIndex = 43
        Me.PRLegendIMG4.TabStop = False
        '
        'PRLegendIMG3
        '
        Me.PRLegendIMG3.Image = CType(resources.GetObject("PRLegendIMG3.Image"), System.Drawing.Image)
        Me.PRLegendIMG3.Location = New System.Drawing.Point(40, 15)
        Me.PRLegendIMG3.Name = "PRLegendIMG3"
        Me.PRLegendIMG3.Size = New System.Drawing.Size(11, iconWidth)
        Me.PRLegendIMG3.TabIndex = 42
        Me.PRLegendIMG3.TabStop = False
        '
        'PRLegendIMG2
        '
        Me.PRLegendIMG2.Image = CType(resources.GetObject("PRLegendIMG2.Image"), System.Drawing.Image)
        Me.PRLegendIMG2.Location = New System.Drawing.Point(26, 15)
        Me.PRLegendIMG2.Name = "PRLegendIMG2"
        Me.PRLegendIMG2.Size = New System.Drawing.Size(11, iconWidth)
        Me.PRLegendIMG2.TabIndex = 41
        Me.PRLegendIMG2.TabStop = False
        '
        'PRLegendIMG1
        '
        Me.PRLegendIMG1.Image = CType(resources.GetObject("PRLegendIMG1.Image"), System.Drawing.Image)
        Me.PRLegendIMG1.Location = New System.Drawing.Point(iconWidth, 15)
        Me.PRLegendIMG1.Name = "PRLegendIMG1"
        Me.PRLegendIMG1.Size = New System.Drawing.Size(11, iconWidth)
        Me.PRLegendIMG1.TabIndex = 40
        Me.PRLegendIMG1.TabStop = False
        '
        'ImgMagnify
        '
        Me.ImgMagnify.BackColor = System.Drawing.Color.Transparent
        Me.ImgMagnify.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ImgMagnify.Location = New System.Drawing.Point(187, 241)
        Me.ImgMagnify.Name = "ImgMagnify"
        Me.ImgMagnify.Size = New System.Drawing.Size(iconHeight, 16)
        Me.ImgMagnify.TabIndex = 123
        Me.ImgMagnify.TabStop = False
        '
        'mainPicture
        '
        Me.mainPicture.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mainPicture.Location = New System.Drawing.Point(iconHeight, 76)
        Me.mainPicture.Name = "mainPicture"
        Me.mainPicture.Size = New System.Drawing.Size(981, 526)
        Me.mainPicture.TabIndex = 122
        Me.mainPicture.TabStop = False
        '
        'XCHGSeatsList
        '
        Me.XCHGSeatsList.BackColor = System.Drawing.Color.Silver
        Me.XCHGSeatsList.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XCHGSeatsList.ForeColor = System.Drawing.Color.Blue
        Me.XCHGSeatsList.Location = New System.Drawing.Point(872, 635)
        Me.XCHGSeatsList.Name = "XCHGSeatsList"
        Me.XCHGSeatsList.Size = New System.Drawing.Size(132, 20)
        Me.XCHGSeatsList.TabIndex = 132
        Me.XCHGSeatsList.Text = "Sold Seats to XCHG"
        Me.XCHGSeatsList.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.XCHGSeatsList.Visible = False
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(808, 667)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(77, 17)
        Me.Label12.TabIndex = 131
        Me.Label12.Text = "Unavailable"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UAImg
        '
        Me.UAImg.Image = CType(resources.GetObject("UAImg.Image"), System.Drawing.Image)
        Me.UAImg.Location = New System.Drawing.Point(792, 667)
        Me.UAImg.Name = "UAImg"
        Me.UAImg.Size = New System.Drawing.Size(11, iconWidth)
        Me.UAImg.TabIndex = 130
        Me.UAImg.TabStop = False
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(856, 651)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(73, 17)
        Me.Label11.TabIndex = 129
        Me.Label11.Text = "Obstructed"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AOImg
        '
        Me.AOImg.Image = CType(resources.GetObject("AOImg.Image"), System.Drawing.Image)
        Me.AOImg.Location = New System.Drawing.Point(840, 651)
        Me.AOImg.Name = "AOImg"
        Me.AOImg.Size = New System.Drawing.Size(11, iconWidth)
        Me.AOImg.TabIndex = 128
        Me.AOImg.TabStop = False
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(806, 651)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(35, 17)
        Me.Label10.TabIndex = 127
        Me.Label10.Text = "ADA"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ADAImg
        '
        Me.ADAImg.Image = CType(resources.GetObject("ADAImg.Image"), System.Drawing.Image)
        Me.ADAImg.Location = New System.Drawing.Point(792, 651)
        Me.ADAImg.Name = "ADAImg"
        Me.ADAImg.Size = New System.Drawing.Size(11, iconWidth)
        Me.ADAImg.TabIndex = 126
        Me.ADAImg.TabStop = False
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(806, 635)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(61, 17)
        Me.Label9.TabIndex = 125
        Me.Label9.Text = "Selected"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SelectedImg
        '
        Me.SelectedImg.Image = CType(resources.GetObject("SelectedImg.Image"), System.Drawing.Image)
        Me.SelectedImg.Location = New System.Drawing.Point(792, 635)
        Me.SelectedImg.Name = "SelectedImg"
        Me.SelectedImg.Size = New System.Drawing.Size(11, iconWidth)
        Me.SelectedImg.TabIndex = 124
        Me.SelectedImg.TabStop = False
        '
        'SSFrame1
        '
        Me.SSFrame1.BackColor = System.Drawing.SystemColors.Control
        Me.SSFrame1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SSFrame1.Controls.Add(Me.FSBkgrn)
        Me.SSFrame1.Controls.Add(Me.XchgLbl)
        Me.SSFrame1.Controls.Add(Me.CnvrtShape)
        Me.SSFrame1.Controls.Add(Me.NowClearButn)
        Me.SSFrame1.Controls.Add(Me.Panel5)
        Me.SSFrame1.Controls.Add(Me.Panel4)
        Me.SSFrame1.Controls.Add(Me.SearchButn)
        Me.SSFrame1.Controls.Add(Me.Label17)
        Me.SSFrame1.Controls.Add(Me.Label16)
        Me.SSFrame1.Controls.Add(Me.Label15)
        Me.SSFrame1.Controls.Add(Me.Panel3)
        Me.SSFrame1.Controls.Add(Me.PRList)
        Me.SSFrame1.Controls.Add(Me.ShiftLbl)
        Me.SSFrame1.Controls.Add(Me.SalesSoFarButn)
        Me.SSFrame1.Controls.Add(Me.AmtDueFrame)
        Me.SSFrame1.Controls.Add(Me.LNameText)
        Me.SSFrame1.Controls.Add(Me.FNameText)
        Me.SSFrame1.Controls.Add(Me.SubscrChk)
        Me.SSFrame1.Location = New System.Drawing.Point(iconHeight, 603)
        Me.SSFrame1.Name = "SSFrame1"
        Me.SSFrame1.Size = New System.Drawing.Size(776, 92)
        Me.SSFrame1.TabIndex = 133
        '
        'FSBkgrn
        '
        Me.FSBkgrn.BackColor = System.Drawing.Color.FromArgb(128, 255, 128)
        Me.FSBkgrn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FSBkgrn.Controls.Add(Me.ExchangeButn)
        Me.FSBkgrn.Location = New System.Drawing.Point(554, 63)
        Me.FSBkgrn.Name = "FSBkgrn"
        Me.FSBkgrn.Size = New System.Drawing.Size(75, 25)
        Me.FSBkgrn.TabIndex = 26
        '
        'ExchangeButn
        '
        Me.ExchangeButn.BackColor = System.Drawing.SystemColors.Control
        Me.ExchangeButn.Location = New System.Drawing.Point(3, 0)
        Me.ExchangeButn.Name = "ExchangeButn"
        Me.ExchangeButn.Size = New System.Drawing.Size(69, 22)
        Me.ExchangeButn.TabIndex = 0
        Me.ExchangeButn.Text = "Exchange"
        Me.ExchangeButn.UseVisualStyleBackColor = False
        Me.ExchangeButn.Visible = False
        '
        'XchgLbl
        '
        Me.XchgLbl.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XchgLbl.ForeColor = System.Drawing.Color.Blue
        Me.XchgLbl.Location = New System.Drawing.Point(407, 67)
        Me.XchgLbl.Name = "XchgLbl"
        Me.XchgLbl.Size = New System.Drawing.Size(144, 19)
        Me.XchgLbl.TabIndex = 25
        Me.XchgLbl.Text = "Select SOLD Seats first, then the seats to exchange to, Then Hit:"
        Me.XchgLbl.Visible = False
        '
        'CnvrtShape
        '
        Me.CnvrtShape.BackColor = System.Drawing.Color.Red
        Me.CnvrtShape.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CnvrtShape.Controls.Add(Me.CnvertReturnSeatsButn)
        Me.CnvrtShape.Location = New System.Drawing.Point(656, 62)
        Me.CnvrtShape.Name = "CnvrtShape"
        Me.CnvrtShape.Size = New System.Drawing.Size(110, 26)
        Me.CnvrtShape.TabIndex = 24
        '
        'CnvertReturnSeatsButn
        '
        Me.CnvertReturnSeatsButn.BackColor = System.Drawing.SystemColors.Control
        Me.CnvertReturnSeatsButn.Location = New System.Drawing.Point(3, 2)
        Me.CnvertReturnSeatsButn.Name = "CnvertReturnSeatsButn"
        Me.CnvertReturnSeatsButn.Size = New System.Drawing.Size(103, 20)
        Me.CnvertReturnSeatsButn.TabIndex = 0
        Me.CnvertReturnSeatsButn.Text = "Make Available"
        Me.CnvertReturnSeatsButn.UseVisualStyleBackColor = False
        '
        'NowClearButn
        '
        Me.NowClearButn.BackColor = System.Drawing.SystemColors.Control
        Me.NowClearButn.Location = New System.Drawing.Point(678, 36)
        Me.NowClearButn.Name = "NowClearButn"
        Me.NowClearButn.Size = New System.Drawing.Size(63, 22)
        Me.NowClearButn.TabIndex = 23
        Me.NowClearButn.Text = "Clear"
        Me.NowClearButn.UseVisualStyleBackColor = False
        Me.NowClearButn.Visible = False
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(255, 128, 0)
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.FindAllSeatsButn)
        Me.Panel5.Location = New System.Drawing.Point(653, 3)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(114, 27)
        Me.Panel5.TabIndex = 22
        '
        'FindAllSeatsButn
        '
        Me.FindAllSeatsButn.BackColor = System.Drawing.SystemColors.Control
        Me.FindAllSeatsButn.Location = New System.Drawing.Point(3, 2)
        Me.FindAllSeatsButn.Name = "FindAllSeatsButn"
        Me.FindAllSeatsButn.Size = New System.Drawing.Size(107, 21)
        Me.FindAllSeatsButn.TabIndex = 2
        Me.FindAllSeatsButn.Text = "Find His/Her Seats"
        Me.FindAllSeatsButn.UseVisualStyleBackColor = False
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Lime
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.AddNewCUstomerButn)
        Me.Panel4.Location = New System.Drawing.Point(575, 33)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(72, 26)
        Me.Panel4.TabIndex = 21
        '
        'AddNewCUstomerButn
        '
        Me.AddNewCUstomerButn.BackColor = System.Drawing.SystemColors.Control
        Me.AddNewCUstomerButn.Location = New System.Drawing.Point(2, 2)
        Me.AddNewCUstomerButn.Name = "AddNewCUstomerButn"
        Me.AddNewCUstomerButn.Size = New System.Drawing.Size(66, 20)
        Me.AddNewCUstomerButn.TabIndex = 1
        Me.AddNewCUstomerButn.Text = "ADD NEW"
        Me.AddNewCUstomerButn.UseVisualStyleBackColor = False
        '
        'SearchButn
        '
        Me.SearchButn.BackColor = System.Drawing.SystemColors.Control
        Me.SearchButn.Location = New System.Drawing.Point(579, 7)
        Me.SearchButn.Name = "SearchButn"
        Me.SearchButn.Size = New System.Drawing.Size(63, 22)
        Me.SearchButn.TabIndex = 20
        Me.SearchButn.Text = "Search"
        Me.SearchButn.UseVisualStyleBackColor = False
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(406, 42)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(36, 15)
        Me.Label17.TabIndex = 19
        Me.Label17.Text = "First"
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(407, 19)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(34, 15)
        Me.Label16.TabIndex = 18
        Me.Label16.Text = "Last"
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(401, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(75, 15)
        Me.Label15.TabIndex = 17
        Me.Label15.Text = "Customer Info"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Red
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.RetAllButn)
        Me.Panel3.Location = New System.Drawing.Point(42, 64)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(110, 23)
        Me.Panel3.TabIndex = 16
        '
        'RetAllButn
        '
        Me.RetAllButn.BackColor = System.Drawing.SystemColors.Control
        Me.RetAllButn.Location = New System.Drawing.Point(2, 1)
        Me.RetAllButn.Name = "RetAllButn"
        Me.RetAllButn.Size = New System.Drawing.Size(103, 20)
        Me.RetAllButn.TabIndex = 0
        Me.RetAllButn.Text = "Return Seats"
        Me.RetAllButn.UseVisualStyleBackColor = False
        '
        'PRList
        '
        Me.PRList.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PRList.ItemHeight = iconHeight
        Me.PRList.Location = New System.Drawing.Point(3, 15)
        Me.PRList.Name = "PRList"
        Me.PRList.Size = New System.Drawing.Size(187, 46)
        Me.PRList.TabIndex = 0
        '
        'ShiftLbl
        '
        Me.ShiftLbl.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShiftLbl.Location = New System.Drawing.Point(2, -1)
        Me.ShiftLbl.Name = "ShiftLbl"
        Me.ShiftLbl.Size = New System.Drawing.Size(98, 15)
        Me.ShiftLbl.TabIndex = iconHeight
        Me.ShiftLbl.Text = "'SHIFT' is enabled"
        '
        'SalesSoFarButn
        '
        Me.SalesSoFarButn.BackColor = System.Drawing.Color.Silver
        Me.SalesSoFarButn.Location = New System.Drawing.Point(230, 69)
        Me.SalesSoFarButn.Name = "SalesSoFarButn"
        Me.SalesSoFarButn.Size = New System.Drawing.Size(135, 20)
        Me.SalesSoFarButn.TabIndex = iconWidth
        Me.SalesSoFarButn.Text = "Show Sales So Far"
        Me.SalesSoFarButn.UseVisualStyleBackColor = False
        Me.SalesSoFarButn.Visible = False
        '
        'AmtDueFrame
        '
        Me.AmtDueFrame.BackColor = System.Drawing.Color.Silver
        Me.AmtDueFrame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AmtDueFrame.Controls.Add(Me.paymentButn2)
        Me.AmtDueFrame.Controls.Add(Me.paymentButn1)
        Me.AmtDueFrame.Controls.Add(Me.paymentButn0)
        Me.AmtDueFrame.Controls.Add(Me.Label14)
        Me.AmtDueFrame.Controls.Add(Me.AmountDueLbl)
        Me.AmtDueFrame.Location = New System.Drawing.Point(199, 1)
        Me.AmtDueFrame.Name = "AmtDueFrame"
        Me.AmtDueFrame.Size = New System.Drawing.Size(195, 67)
        Me.AmtDueFrame.TabIndex = 11
        '
        'paymentButn2
        '
        Me.paymentButn2.Location = New System.Drawing.Point(123, 30)
        Me.paymentButn2.Name = "paymentButn2"
        Me.paymentButn2.Size = New System.Drawing.Size(66, 34)
        Me.paymentButn2.TabIndex = 9
        Me.paymentButn2.Text = "Credit or Combined"
        '
        'paymentButn1
        '
        Me.paymentButn1.Location = New System.Drawing.Point(61, 44)
        Me.paymentButn1.Name = "paymentButn1"
        Me.paymentButn1.Size = New System.Drawing.Size(54, 20)
        Me.paymentButn1.TabIndex = 8
        Me.paymentButn1.Text = "CHECK"
        '
        'paymentButn0
        '
        Me.paymentButn0.Location = New System.Drawing.Point(4, 44)
        Me.paymentButn0.Name = "paymentButn0"
        Me.paymentButn0.Size = New System.Drawing.Size(49, 20)
        Me.paymentButn0.TabIndex = 7
        Me.paymentButn0.Text = "CASH"
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(0, 23)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(121, 15)
        Me.Label14.TabIndex = 6
        Me.Label14.Text = "Complete This Sale..."
        '
        'AmountDueLbl
        '
        Me.AmountDueLbl.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AmountDueLbl.Location = New System.Drawing.Point(4, 1)
        Me.AmountDueLbl.Name = "AmountDueLbl"
        Me.AmountDueLbl.Size = New System.Drawing.Size(178, 18)
        Me.AmountDueLbl.TabIndex = 5
        Me.AmountDueLbl.Text = "Amount Due:"
        '
        'LNameText
        '
        Me.LNameText.Location = New System.Drawing.Point(443, 16)
        Me.LNameText.Name = "LNameText"
        Me.LNameText.Size = New System.Drawing.Size(124, 20)
        Me.LNameText.TabIndex = 4
        '
        'FNameText
        '
        Me.FNameText.Location = New System.Drawing.Point(443, 38)
        Me.FNameText.Name = "FNameText"
        Me.FNameText.Size = New System.Drawing.Size(124, 20)
        Me.FNameText.TabIndex = 5
        '
        'SubscrChk
        '
        Me.SubscrChk.Location = New System.Drawing.Point(495, 2)
        Me.SubscrChk.Name = "SubscrChk"
        Me.SubscrChk.Size = New System.Drawing.Size(77, 17)
        Me.SubscrChk.TabIndex = 6
        Me.SubscrChk.Text = "Subscriber"
        '
        'HiddenSectionNamesList
        '
        Me.HiddenSectionNamesList.Location = New System.Drawing.Point(858, 480)
        Me.HiddenSectionNamesList.Name = "HiddenSectionNamesList"
        Me.HiddenSectionNamesList.Size = New System.Drawing.Size(144, 30)
        Me.HiddenSectionNamesList.TabIndex = 134
        Me.HiddenSectionNamesList.Visible = False
        '
        'HList2
        '
        Me.HList2.Location = New System.Drawing.Point(813, 614)
        Me.HList2.Name = "HList2"
        Me.HList2.Size = New System.Drawing.Size(22, 17)
        Me.HList2.TabIndex = 135
        Me.HList2.Visible = False
        '
        'rebuildOTFButn
        '
        Me.rebuildOTFButn.BackColor = System.Drawing.SystemColors.Control
        Me.rebuildOTFButn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rebuildOTFButn.Location = New System.Drawing.Point(429, 5)
        Me.rebuildOTFButn.Name = "rebuildOTFButn"
        Me.rebuildOTFButn.Size = New System.Drawing.Size(130, 21)
        Me.rebuildOTFButn.TabIndex = 27
        Me.rebuildOTFButn.Text = "Rebuild OTF Package"
        Me.rebuildOTFButn.UseVisualStyleBackColor = False
        Me.rebuildOTFButn.Visible = False
        '
        'AxViewPro1
        '
        Me.AxViewPro1.Enabled = True
        Me.AxViewPro1.Location = New System.Drawing.Point(1011, 678)
        Me.AxViewPro1.Name = "AxViewPro1"
        Me.AxViewPro1.OcxState = CType(resources.GetObject("AxViewPro1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxViewPro1.Size = New System.Drawing.Size(15, 13)
        Me.AxViewPro1.TabIndex = 136
        Me.AxViewPro1.Visible = False
        '
        'frmSellPKG
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1013, 696)
        Me.Controls.Add(Me.AxViewPro1)
        Me.Controls.Add(Me.rebuildOTFButn)
        Me.Controls.Add(Me.HList2)
        Me.Controls.Add(Me.SSFrame1)
        Me.Controls.Add(Me.XCHGSeatsList)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.UAImg)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.AOImg)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.ADAImg)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.SelectedImg)
        Me.Controls.Add(Me.ImgMagnify)
        Me.Controls.Add(Me.mainPicture)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.TheBigList)
        Me.Controls.Add(Me.seatList)
        Me.Controls.Add(Me.RefreshButn)
        Me.Controls.Add(Me.SeatsLbl2)
        Me.Controls.Add(Me.SeatsLbl1)
        Me.Controls.Add(Me.SeatsLbl0)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.CompIMG)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.GImg)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.HouseImg)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.PkgIMG)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.RImg)
        Me.Controls.Add(Me.SoldIMG9)
        Me.Controls.Add(Me.SoldIMG8)
        Me.Controls.Add(Me.SoldIMG7)
        Me.Controls.Add(Me.SoldIMG6)
        Me.Controls.Add(Me.SoldIMG5)
        Me.Controls.Add(Me.SoldIMG4)
        Me.Controls.Add(Me.SoldIMG3)
        Me.Controls.Add(Me.SoldIMG2)
        Me.Controls.Add(Me.SoldIMG1)
        Me.Controls.Add(Me.SeatsLbl)
        Me.Controls.Add(Me.QuadButn4)
        Me.Controls.Add(Me.QuadButn3)
        Me.Controls.Add(Me.QuadButn2)
        Me.Controls.Add(Me.QuadButn1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.PerfList)
        Me.Controls.Add(Me.ShowNamesList)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.List1)
        Me.Controls.Add(Me.ExitButn)
        Me.Controls.Add(Me.HiddenSectionNamesList)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmSellPKG"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmSellPKG"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.CompIMG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GImg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HouseImg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PkgIMG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RImg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SoldIMG9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SoldIMG8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SoldIMG7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SoldIMG6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SoldIMG5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SoldIMG4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SoldIMG3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SoldIMG2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SoldIMG1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.PRLegendIMG9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PRLegendIMG8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PRLegendIMG7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PRLegendIMG6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PRLegendIMG5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PRLegendIMG4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PRLegendIMG3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PRLegendIMG2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PRLegendIMG1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgMagnify, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mainPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UAImg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AOImg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ADAImg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SelectedImg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSFrame1.ResumeLayout(False)
        Me.SSFrame1.PerformLayout()
        Me.FSBkgrn.ResumeLayout(False)
        Me.CnvrtShape.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.AmtDueFrame.ResumeLayout(False)
        CType(Me.AxViewPro1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
