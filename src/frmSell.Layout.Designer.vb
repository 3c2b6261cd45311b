Partial Class frmSell
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.   
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSell))
        Me.ExitButn = New System.Windows.Forms.Button()
        Me.TheBigList = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ShowNamesList = New System.Windows.Forms.ComboBox()
        Me.ShowAllChk = New System.Windows.Forms.CheckBox()
        Me.PerfList = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.QuadButn4 = New System.Windows.Forms.Button()
        Me.QuadButn3 = New System.Windows.Forms.Button()
        Me.QuadButn2 = New System.Windows.Forms.Button()
        Me.QuadButn1 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.QLbl = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.mainPicture = New System.Windows.Forms.PictureBox()
        Me.SeatsLbl = New System.Windows.Forms.Label()
        Me.SoldIMG1 = New System.Windows.Forms.PictureBox()
        Me.SoldIMG2 = New System.Windows.Forms.PictureBox()
        Me.SoldIMG4 = New System.Windows.Forms.PictureBox()
        Me.SoldIMG3 = New System.Windows.Forms.PictureBox()
        Me.SoldIMG8 = New System.Windows.Forms.PictureBox()
        Me.SoldIMG7 = New System.Windows.Forms.PictureBox()
        Me.SoldIMG6 = New System.Windows.Forms.PictureBox()
        Me.SoldIMG5 = New System.Windows.Forms.PictureBox()
        Me.SoldIMG9 = New System.Windows.Forms.PictureBox()
        Me.RImg = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PkgIMG = New System.Windows.Forms.PictureBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.HouseImg = New System.Windows.Forms.PictureBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GImg = New System.Windows.Forms.PictureBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CompIMG = New System.Windows.Forms.PictureBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.SectionLbl = New System.Windows.Forms.Label()
        Me.SelectedSeatLbl = New System.Windows.Forms.Label()
        Me.SeatsLbl0 = New System.Windows.Forms.Label()
        Me.SeatsLbl1 = New System.Windows.Forms.Label()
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
        Me.Label9 = New System.Windows.Forms.Label()
        Me.SelectedImg = New System.Windows.Forms.PictureBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ADAImg = New System.Windows.Forms.PictureBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.AOImg = New System.Windows.Forms.PictureBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.UAImg = New System.Windows.Forms.PictureBox()
        Me.TabControl3 = New System.Windows.Forms.TabControl()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.UnSelectAllButn = New System.Windows.Forms.Button()
        Me.PrintUnsoldButn = New System.Windows.Forms.Button()
        Me.PrintAllButn = New System.Windows.Forms.Button()
        Me.PrintSelectedButn = New System.Windows.Forms.Button()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.OrderOpt0 = New System.Windows.Forms.RadioButton()
        Me.OrderOpt1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.EText = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.SText = New System.Windows.Forms.TextBox()
        Me.TFOption1 = New System.Windows.Forms.RadioButton()
        Me.TFOption0 = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TickOrEnv2 = New System.Windows.Forms.RadioButton()
        Me.TickOrEnv1 = New System.Windows.Forms.RadioButton()
        Me.TickOrEnv0 = New System.Windows.Forms.RadioButton()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ONLYUnprintedChk = New System.Windows.Forms.CheckBox()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.regSalesChkBox = New System.Windows.Forms.CheckBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.IncludeInternetChk = New System.Windows.Forms.CheckBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.SeatList = New System.Windows.Forms.ListBox()
        Me.SeatsLbl2 = New System.Windows.Forms.Label()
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
        Me.PrtScrnButn = New System.Windows.Forms.Button()
        Me.RefreshButn = New System.Windows.Forms.Button()
        Me.ImgMagnify = New System.Windows.Forms.PictureBox()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.List1 = New System.Windows.Forms.ListBox()
        Me.XCHGSeatsList = New System.Windows.Forms.TextBox()
        Me.AxViewPro1 = New AxVIEWPR32Lib.AxViewPro()
        Me.Panel1.SuspendLayout()
        CType(Me.mainPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SoldIMG1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SoldIMG2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SoldIMG4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SoldIMG3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SoldIMG8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SoldIMG7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SoldIMG6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SoldIMG5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SoldIMG9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RImg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PkgIMG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HouseImg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GImg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CompIMG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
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
        CType(Me.SelectedImg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ADAImg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AOImg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UAImg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SSFrame1.SuspendLayout()
        Me.FSBkgrn.SuspendLayout()
        Me.CnvrtShape.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.AmtDueFrame.SuspendLayout()
        CType(Me.ImgMagnify, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxViewPro1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ExitButn
        '
        Me.ExitButn.BackColor = System.Drawing.SystemColors.Control
        Me.ExitButn.Location = New System.Drawing.Point(929, 657)
        Me.ExitButn.Name = "ExitButn"
        Me.ExitButn.Size = New System.Drawing.Size(77, 31)
        Me.ExitButn.TabIndex = 0
        Me.ExitButn.TabStop = False
        Me.ExitButn.Text = "EXIT"
        Me.ExitButn.UseVisualStyleBackColor = False
        '
        'TheBigList
        '
        Me.TheBigList.Location = New System.Drawing.Point(882, 476)
        Me.TheBigList.Name = "TheBigList"
        Me.TheBigList.Size = New System.Drawing.Size(123, 30)
        Me.TheBigList.TabIndex = 5
        Me.TheBigList.Visible = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(0, -1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(221, 27)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "SELL TICKETS"
        '
        'ShowNamesList
        '
        Me.ShowNamesList.BackColor = System.Drawing.Color.Silver
        Me.ShowNamesList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ShowNamesList.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowNamesList.ForeColor = System.Drawing.Color.Blue
        Me.ShowNamesList.Location = New System.Drawing.Point(268, 0)
        Me.ShowNamesList.Name = "ShowNamesList"
        Me.ShowNamesList.Size = New System.Drawing.Size(377, 27)
        Me.ShowNamesList.TabIndex = 7
        '
        'ShowAllChk
        '
        Me.ShowAllChk.Location = New System.Drawing.Point(652, -3)
        Me.ShowAllChk.Name = "ShowAllChk"
        Me.ShowAllChk.Size = New System.Drawing.Size(64, 32)
        Me.ShowAllChk.TabIndex = 8
        Me.ShowAllChk.Text = "Show All"
        '
        'PerfList
        '
        Me.PerfList.BackColor = System.Drawing.Color.Silver
        Me.PerfList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PerfList.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PerfList.ForeColor = System.Drawing.Color.Blue
        Me.PerfList.Location = New System.Drawing.Point(711, 0)
        Me.PerfList.Name = "PerfList"
        Me.PerfList.Size = New System.Drawing.Size(296, 27)
        Me.PerfList.TabIndex = 9
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label3.Location = New System.Drawing.Point(450, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 20)
        Me.Label3.TabIndex = startingLeftOffset
        Me.Label3.Text = "STAGE"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'QuadButn4
        '
        Me.QuadButn4.BackColor = System.Drawing.SystemColors.Control
        Me.QuadButn4.Location = New System.Drawing.Point(60, 56)
        Me.QuadButn4.Name = "QuadButn4"
        Me.QuadButn4.Size = New System.Drawing.Size(iconWidth, 18)
        Me.QuadButn4.TabIndex = 26
        Me.QuadButn4.Tag = "3"
        Me.QuadButn4.Text = "4"
        Me.QuadButn4.UseVisualStyleBackColor = False
        '
        'QuadButn3
        '
        Me.QuadButn3.BackColor = System.Drawing.SystemColors.Control
        Me.QuadButn3.Location = New System.Drawing.Point(43, 56)
        Me.QuadButn3.Name = "QuadButn3"
        Me.QuadButn3.Size = New System.Drawing.Size(iconWidth, 18)
        Me.QuadButn3.TabIndex = 25
        Me.QuadButn3.Tag = "2"
        Me.QuadButn3.Text = "3"
        Me.QuadButn3.UseVisualStyleBackColor = False
        '
        'QuadButn2
        '
        Me.QuadButn2.BackColor = System.Drawing.SystemColors.Control
        Me.QuadButn2.Location = New System.Drawing.Point(25, 56)
        Me.QuadButn2.Name = "QuadButn2"
        Me.QuadButn2.Size = New System.Drawing.Size(iconWidth, 18)
        Me.QuadButn2.TabIndex = 24
        Me.QuadButn2.Tag = "1"
        Me.QuadButn2.Text = "2"
        Me.QuadButn2.UseVisualStyleBackColor = False
        '
        'QuadButn1
        '
        Me.QuadButn1.BackColor = System.Drawing.SystemColors.Control
        Me.QuadButn1.Location = New System.Drawing.Point(8, 56)
        Me.QuadButn1.Name = "QuadButn1"
        Me.QuadButn1.Size = New System.Drawing.Size(iconWidth, 18)
        Me.QuadButn1.TabIndex = 23
        Me.QuadButn1.Tag = "0"
        Me.QuadButn1.Text = "1"
        Me.QuadButn1.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.Controls.Add(Me.QLbl)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Location = New System.Drawing.Point(5, 32)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(71, 20)
        Me.Panel1.TabIndex = 22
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
        Me.Label4.Size = New System.Drawing.Size(42, 15)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Quad"
        '
        'mainPicture
        '
        Me.mainPicture.BackColor = System.Drawing.Color.White
        Me.mainPicture.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mainPicture.Location = New System.Drawing.Point(iconHeight, 76)
        Me.mainPicture.Name = "mainPicture"
        Me.mainPicture.Size = New System.Drawing.Size(981, 526)
        Me.mainPicture.TabIndex = 33
        Me.mainPicture.TabStop = False
        '
        'SeatsLbl
        '
        Me.SeatsLbl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SeatsLbl.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SeatsLbl.Location = New System.Drawing.Point(95, 29)
        Me.SeatsLbl.Name = "SeatsLbl"
        Me.SeatsLbl.Size = New System.Drawing.Size(138, 16)
        Me.SeatsLbl.TabIndex = 38
        Me.SeatsLbl.Text = "Price Codes"
        Me.SeatsLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SoldIMG1
        '
        Me.SoldIMG1.Image = CType(resources.GetObject("SoldIMG1.Image"), System.Drawing.Image)
        Me.SoldIMG1.Location = New System.Drawing.Point(95, 46)
        Me.SoldIMG1.Name = "SoldIMG1"
        Me.SoldIMG1.Size = New System.Drawing.Size(11, iconWidth)
        Me.SoldIMG1.TabIndex = 39
        Me.SoldIMG1.TabStop = False
        '
        'SoldIMG2
        '
        Me.SoldIMG2.Image = CType(resources.GetObject("SoldIMG2.Image"), System.Drawing.Image)
        Me.SoldIMG2.Location = New System.Drawing.Point(111, 46)
        Me.SoldIMG2.Name = "SoldIMG2"
        Me.SoldIMG2.Size = New System.Drawing.Size(11, iconWidth)
        Me.SoldIMG2.TabIndex = 40
        Me.SoldIMG2.TabStop = False
        '
        'SoldIMG4
        '
        Me.SoldIMG4.Image = CType(resources.GetObject("SoldIMG4.Image"), System.Drawing.Image)
        Me.SoldIMG4.Location = New System.Drawing.Point(143, 46)
        Me.SoldIMG4.Name = "SoldIMG4"
        Me.SoldIMG4.Size = New System.Drawing.Size(11, iconWidth)
        Me.SoldIMG4.TabIndex = 42
        Me.SoldIMG4.TabStop = False
        '
        'SoldIMG3
        '
        Me.SoldIMG3.Image = CType(resources.GetObject("SoldIMG3.Image"), System.Drawing.Image)
        Me.SoldIMG3.Location = New System.Drawing.Point(127, 46)
        Me.SoldIMG3.Name = "SoldIMG3"
        Me.SoldIMG3.Size = New System.Drawing.Size(11, iconWidth)
        Me.SoldIMG3.TabIndex = 41
        Me.SoldIMG3.TabStop = False
        '
        'SoldIMG8
        '
        Me.SoldIMG8.Image = CType(resources.GetObject("SoldIMG8.Image"), System.Drawing.Image)
        Me.SoldIMG8.Location = New System.Drawing.Point(207, 46)
        Me.SoldIMG8.Name = "SoldIMG8"
        Me.SoldIMG8.Size = New System.Drawing.Size(11, iconWidth)
        Me.SoldIMG8.TabIndex = 46
        Me.SoldIMG8.TabStop = False
        '
        'SoldIMG7
        '
        Me.SoldIMG7.Image = CType(resources.GetObject("SoldIMG7.Image"), System.Drawing.Image)
        Me.SoldIMG7.Location = New System.Drawing.Point(191, 46)
        Me.SoldIMG7.Name = "SoldIMG7"
        Me.SoldIMG7.Size = New System.Drawing.Size(11, iconWidth)
        Me.SoldIMG7.TabIndex = 45
        Me.SoldIMG7.TabStop = False
        '
        'SoldIMG6
        '
        Me.SoldIMG6.Image = CType(resources.GetObject("SoldIMG6.Image"), System.Drawing.Image)
        Me.SoldIMG6.Location = New System.Drawing.Point(175, 46)
        Me.SoldIMG6.Name = "SoldIMG6"
        Me.SoldIMG6.Size = New System.Drawing.Size(11, iconWidth)
        Me.SoldIMG6.TabIndex = 44
        Me.SoldIMG6.TabStop = False
        '
        'SoldIMG5
        '
        Me.SoldIMG5.Image = CType(resources.GetObject("SoldIMG5.Image"), System.Drawing.Image)
        Me.SoldIMG5.Location = New System.Drawing.Point(159, 46)
        Me.SoldIMG5.Name = "SoldIMG5"
        Me.SoldIMG5.Size = New System.Drawing.Size(11, iconWidth)
        Me.SoldIMG5.TabIndex = 43
        Me.SoldIMG5.TabStop = False
        '
        'SoldIMG9
        '
        Me.SoldIMG9.Image = CType(resources.GetObject("SoldIMG9.Image"), System.Drawing.Image)
        Me.SoldIMG9.Location = New System.Drawing.Point(223, 46)
        Me.SoldIMG9.Name = "SoldIMG9"
        Me.SoldIMG9.Size = New System.Drawing.Size(11, iconWidth)
        Me.SoldIMG9.TabIndex = 47
        Me.SoldIMG9.TabStop = False
        '
        'RImg
        '
        Me.RImg.Image = CType(resources.GetObject("RImg.Image"), System.Drawing.Image)
        Me.RImg.Location = New System.Drawing.Point(324, 36)
        Me.RImg.Name = "RImg"
        Me.RImg.Size = New System.Drawing.Size(11, iconWidth)
        Me.RImg.TabIndex = 48
        Me.RImg.TabStop = False
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(334, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, iconHeight)
        Me.Label2.TabIndex = 49
        Me.Label2.Text = "Reserved"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(265, 34)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(59, 17)
        Me.Label5.TabIndex = 51
        Me.Label5.Text = "Package"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PkgIMG
        '
        Me.PkgIMG.Image = CType(resources.GetObject("PkgIMG.Image"), System.Drawing.Image)
        Me.PkgIMG.Location = New System.Drawing.Point(253, 36)
        Me.PkgIMG.Name = "PkgIMG"
        Me.PkgIMG.Size = New System.Drawing.Size(11, iconWidth)
        Me.PkgIMG.TabIndex = 50
        Me.PkgIMG.TabStop = False
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(405, 35)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(46, iconHeight)
        Me.Label6.TabIndex = 53
        Me.Label6.Text = "House"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'HouseImg
        '
        Me.HouseImg.Image = CType(resources.GetObject("HouseImg.Image"), System.Drawing.Image)
        Me.HouseImg.Location = New System.Drawing.Point(395, 36)
        Me.HouseImg.Name = "HouseImg"
        Me.HouseImg.Size = New System.Drawing.Size(11, iconWidth)
        Me.HouseImg.TabIndex = 52
        Me.HouseImg.TabStop = False
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(262, 56)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(78, 16)
        Me.Label7.TabIndex = 55
        Me.Label7.Text = "Golden Age"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GImg
        '
        Me.GImg.Image = CType(resources.GetObject("GImg.Image"), System.Drawing.Image)
        Me.GImg.Location = New System.Drawing.Point(252, 58)
        Me.GImg.Name = "GImg"
        Me.GImg.Size = New System.Drawing.Size(11, iconWidth)
        Me.GImg.TabIndex = 54
        Me.GImg.TabStop = False
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(350, 56)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(96, 16)
        Me.Label8.TabIndex = 57
        Me.Label8.Text = "Complimentary"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CompIMG
        '
        Me.CompIMG.Image = CType(resources.GetObject("CompIMG.Image"), System.Drawing.Image)
        Me.CompIMG.Location = New System.Drawing.Point(340, 58)
        Me.CompIMG.Name = "CompIMG"
        Me.CompIMG.Size = New System.Drawing.Size(11, iconWidth)
        Me.CompIMG.TabIndex = 56
        Me.CompIMG.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.SectionLbl)
        Me.GroupBox1.Controls.Add(Me.SelectedSeatLbl)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(563, 25)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(432, 38)
        Me.GroupBox1.TabIndex = 58
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Seat Selected"
        '
        'SectionLbl
        '
        Me.SectionLbl.Location = New System.Drawing.Point(155, 18)
        Me.SectionLbl.Name = "SectionLbl"
        Me.SectionLbl.Size = New System.Drawing.Size(269, 17)
        Me.SectionLbl.TabIndex = 1
        Me.SectionLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SelectedSeatLbl
        '
        Me.SelectedSeatLbl.Location = New System.Drawing.Point(7, 18)
        Me.SelectedSeatLbl.Name = "SelectedSeatLbl"
        Me.SelectedSeatLbl.Size = New System.Drawing.Size(140, 17)
        Me.SelectedSeatLbl.TabIndex = 0
        Me.SelectedSeatLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SeatsLbl0
        '
        Me.SeatsLbl0.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SeatsLbl0.Location = New System.Drawing.Point(731, 62)
        Me.SeatsLbl0.Name = "SeatsLbl0"
        Me.SeatsLbl0.Size = New System.Drawing.Size(128, iconWidth)
        Me.SeatsLbl0.TabIndex = 59
        Me.SeatsLbl0.Text = "Seats Sold"
        Me.SeatsLbl0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SeatsLbl1
        '
        Me.SeatsLbl1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SeatsLbl1.Location = New System.Drawing.Point(863, 62)
        Me.SeatsLbl1.Name = "SeatsLbl1"
        Me.SeatsLbl1.Size = New System.Drawing.Size(128, iconWidth)
        Me.SeatsLbl1.TabIndex = 60
        Me.SeatsLbl1.Text = "Seats Remaining"
        Me.SeatsLbl1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.GroupBox2.Location = New System.Drawing.Point(846, 603)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(147, 31)
        Me.GroupBox2.TabIndex = 61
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
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(807, 639)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 17)
        Me.Label9.TabIndex = 63
        Me.Label9.Text = "Selected"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SelectedImg
        '
        Me.SelectedImg.Image = CType(resources.GetObject("SelectedImg.Image"), System.Drawing.Image)
        Me.SelectedImg.Location = New System.Drawing.Point(793, 641)
        Me.SelectedImg.Name = "SelectedImg"
        Me.SelectedImg.Size = New System.Drawing.Size(11, iconWidth)
        Me.SelectedImg.TabIndex = 62
        Me.SelectedImg.TabStop = False
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(807, 656)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(35, 17)
        Me.Label10.TabIndex = 65
        Me.Label10.Text = "ADA"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ADAImg
        '
        Me.ADAImg.Image = CType(resources.GetObject("ADAImg.Image"), System.Drawing.Image)
        Me.ADAImg.Location = New System.Drawing.Point(793, 658)
        Me.ADAImg.Name = "ADAImg"
        Me.ADAImg.Size = New System.Drawing.Size(11, iconWidth)
        Me.ADAImg.TabIndex = 64
        Me.ADAImg.TabStop = False
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(852, 656)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(78, 17)
        Me.Label11.TabIndex = 67
        Me.Label11.Text = "Obstructed"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AOImg
        '
        Me.AOImg.Image = CType(resources.GetObject("AOImg.Image"), System.Drawing.Image)
        Me.AOImg.Location = New System.Drawing.Point(841, 658)
        Me.AOImg.Name = "AOImg"
        Me.AOImg.Size = New System.Drawing.Size(11, iconWidth)
        Me.AOImg.TabIndex = 66
        Me.AOImg.TabStop = False
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(807, 673)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(77, 17)
        Me.Label12.TabIndex = 69
        Me.Label12.Text = "Unavailable"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UAImg
        '
        Me.UAImg.Image = CType(resources.GetObject("UAImg.Image"), System.Drawing.Image)
        Me.UAImg.Location = New System.Drawing.Point(793, 675)
        Me.UAImg.Name = "UAImg"
        Me.UAImg.Size = New System.Drawing.Size(11, iconWidth)
        Me.UAImg.TabIndex = 68
        Me.UAImg.TabStop = False
        '
        'TabControl3
        '
        Me.TabControl3.Controls.Add(Me.TabPage4)
        Me.TabControl3.Controls.Add(Me.TabPage5)
        Me.TabControl3.Location = New System.Drawing.Point(13, 604)
        Me.TabControl3.Name = "TabControl3"
        Me.TabControl3.SelectedIndex = 0
        Me.TabControl3.Size = New System.Drawing.Size(772, 92)
        Me.TabControl3.TabIndex = 77
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.ProgressBar1)
        Me.TabPage4.Controls.Add(Me.Panel8)
        Me.TabPage4.Controls.Add(Me.PrintUnsoldButn)
        Me.TabPage4.Controls.Add(Me.PrintAllButn)
        Me.TabPage4.Controls.Add(Me.PrintSelectedButn)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(764, 66)
        Me.TabPage4.TabIndex = 0
        Me.TabPage4.Text = "Print From Seating Chart"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(74, 40)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(456, 17)
        Me.ProgressBar1.TabIndex = 77
        Me.ProgressBar1.Visible = False
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.Red
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.UnSelectAllButn)
        Me.Panel8.Location = New System.Drawing.Point(612, 20)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(110, 27)
        Me.Panel8.TabIndex = 76
        '
        'UnSelectAllButn
        '
        Me.UnSelectAllButn.BackColor = System.Drawing.SystemColors.Control
        Me.UnSelectAllButn.Location = New System.Drawing.Point(2, 3)
        Me.UnSelectAllButn.Name = "UnSelectAllButn"
        Me.UnSelectAllButn.Size = New System.Drawing.Size(103, 20)
        Me.UnSelectAllButn.TabIndex = 0
        Me.UnSelectAllButn.Text = "Unselect All"
        Me.UnSelectAllButn.UseVisualStyleBackColor = False
        '
        'PrintUnsoldButn
        '
        Me.PrintUnsoldButn.BackColor = System.Drawing.SystemColors.Control
        Me.PrintUnsoldButn.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrintUnsoldButn.Location = New System.Drawing.Point(382, 8)
        Me.PrintUnsoldButn.Name = "PrintUnsoldButn"
        Me.PrintUnsoldButn.Size = New System.Drawing.Size(145, 22)
        Me.PrintUnsoldButn.TabIndex = 75
        Me.PrintUnsoldButn.Text = "Print UNSOLD Seats"
        Me.PrintUnsoldButn.UseVisualStyleBackColor = False
        '
        'PrintAllButn
        '
        Me.PrintAllButn.BackColor = System.Drawing.SystemColors.Control
        Me.PrintAllButn.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrintAllButn.Location = New System.Drawing.Point(231, 8)
        Me.PrintAllButn.Name = "PrintAllButn"
        Me.PrintAllButn.Size = New System.Drawing.Size(145, 22)
        Me.PrintAllButn.TabIndex = 74
        Me.PrintAllButn.Text = "Print ALL Seats"
        Me.PrintAllButn.UseVisualStyleBackColor = False
        '
        'PrintSelectedButn
        '
        Me.PrintSelectedButn.BackColor = System.Drawing.SystemColors.Control
        Me.PrintSelectedButn.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrintSelectedButn.Location = New System.Drawing.Point(77, 8)
        Me.PrintSelectedButn.Name = "PrintSelectedButn"
        Me.PrintSelectedButn.Size = New System.Drawing.Size(145, 22)
        Me.PrintSelectedButn.TabIndex = 73
        Me.PrintSelectedButn.Text = "Print Selected Seats"
        Me.PrintSelectedButn.UseVisualStyleBackColor = False
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.GroupBox5)
        Me.TabPage5.Controls.Add(Me.GroupBox4)
        Me.TabPage5.Controls.Add(Me.GroupBox3)
        Me.TabPage5.Controls.Add(Me.TabControl1)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(764, 66)
        Me.TabPage5.TabIndex = 1
        Me.TabPage5.Text = "Print Other..."
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.OrderOpt0)
        Me.GroupBox5.Controls.Add(Me.OrderOpt1)
        Me.GroupBox5.Location = New System.Drawing.Point(625, 0)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(125, 61)
        Me.GroupBox5.TabIndex = 80
        Me.GroupBox5.TabStop = False
        '
        'OrderOpt0
        '
        Me.OrderOpt0.Location = New System.Drawing.Point(4, 35)
        Me.OrderOpt0.Name = "OrderOpt0"
        Me.OrderOpt0.Size = New System.Drawing.Size(115, 16)
        Me.OrderOpt0.TabIndex = 3
        Me.OrderOpt0.Text = "Transaction Order"
        '
        'OrderOpt1
        '
        Me.OrderOpt1.Checked = True
        Me.OrderOpt1.Location = New System.Drawing.Point(4, iconHeight)
        Me.OrderOpt1.Name = "OrderOpt1"
        Me.OrderOpt1.Size = New System.Drawing.Size(115, 16)
        Me.OrderOpt1.TabIndex = 2
        Me.OrderOpt1.TabStop = True
        Me.OrderOpt1.Text = "Last Name Order"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.EText)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.SText)
        Me.GroupBox4.Controls.Add(Me.TFOption1)
        Me.GroupBox4.Controls.Add(Me.TFOption0)
        Me.GroupBox4.Location = New System.Drawing.Point(352, 0)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(224, 61)
        Me.GroupBox4.TabIndex = 79
        Me.GroupBox4.TabStop = False
        '
        'EText
        '
        Me.EText.Location = New System.Drawing.Point(151, 31)
        Me.EText.Name = "EText"
        Me.EText.Size = New System.Drawing.Size(66, 20)
        Me.EText.TabIndex = 5
        Me.EText.Text = "MM/DD/YY"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(124, 34)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(20, 16)
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "To"
        '
        'SText
        '
        Me.SText.Location = New System.Drawing.Point(55, 31)
        Me.SText.Name = "SText"
        Me.SText.Size = New System.Drawing.Size(66, 20)
        Me.SText.TabIndex = 3
        Me.SText.Text = "MM/DD/YY"
        '
        'TFOption1
        '
        Me.TFOption1.Location = New System.Drawing.Point(6, 30)
        Me.TFOption1.Name = "TFOption1"
        Me.TFOption1.Size = New System.Drawing.Size(50, 20)
        Me.TFOption1.TabIndex = 2
        Me.TFOption1.Text = "From"
        '
        'TFOption0
        '
        Me.TFOption0.Checked = True
        Me.TFOption0.Location = New System.Drawing.Point(6, startingLeftOffset)
        Me.TFOption0.Name = "TFOption0"
        Me.TFOption0.Size = New System.Drawing.Size(77, 16)
        Me.TFOption0.TabIndex = 1
        Me.TFOption0.TabStop = True
        Me.TFOption0.Text = "Yesterday"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TickOrEnv2)
        Me.GroupBox3.Controls.Add(Me.TickOrEnv1)
        Me.GroupBox3.Controls.Add(Me.TickOrEnv0)
        Me.GroupBox3.Location = New System.Drawing.Point(261, -1)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(87, 61)
        Me.GroupBox3.TabIndex = 78
        Me.GroupBox3.TabStop = False
        '
        'TickOrEnv2
        '
        Me.TickOrEnv2.Location = New System.Drawing.Point(4, 44)
        Me.TickOrEnv2.Name = "TickOrEnv2"
        Me.TickOrEnv2.Size = New System.Drawing.Size(75, 17)
        Me.TickOrEnv2.TabIndex = 2
        Me.TickOrEnv2.Text = "Both"
        '
        'TickOrEnv1
        '
        Me.TickOrEnv1.Location = New System.Drawing.Point(4, 27)
        Me.TickOrEnv1.Name = "TickOrEnv1"
        Me.TickOrEnv1.Size = New System.Drawing.Size(75, 17)
        Me.TickOrEnv1.TabIndex = 1
        Me.TickOrEnv1.Text = "Receipts"
        '
        'TickOrEnv0
        '
        Me.TickOrEnv0.Checked = True
        Me.TickOrEnv0.Location = New System.Drawing.Point(4, 11)
        Me.TickOrEnv0.Name = "TickOrEnv0"
        Me.TickOrEnv0.Size = New System.Drawing.Size(64, 16)
        Me.TickOrEnv0.TabIndex = 0
        Me.TickOrEnv0.TabStop = True
        Me.TickOrEnv0.Text = "Tickets"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(3, 2)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(256, 63)
        Me.TabControl1.TabIndex = 77
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage1.Controls.Add(Me.Button1)
        Me.TabPage1.Controls.Add(Me.ONLYUnprintedChk)
        Me.TabPage1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(248, 37)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Internet Sales"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(24, 2)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(199, 22)
        Me.Button1.TabIndex = 71
        Me.Button1.Text = "Print Internet Sales"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'ONLYUnprintedChk
        '
        Me.ONLYUnprintedChk.ForeColor = System.Drawing.Color.Yellow
        Me.ONLYUnprintedChk.Location = New System.Drawing.Point(1, 19)
        Me.ONLYUnprintedChk.Name = "ONLYUnprintedChk"
        Me.ONLYUnprintedChk.Size = New System.Drawing.Size(247, 22)
        Me.ONLYUnprintedChk.TabIndex = 0
        Me.ONLYUnprintedChk.Text = "ONLY tickets still unprinted in the timeframe"
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.Button4)
        Me.TabPage6.Controls.Add(Me.regSalesChkBox)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(248, 37)
        Me.TabPage6.TabIndex = 3
        Me.TabPage6.Text = "Reg Sales"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.SystemColors.Control
        Me.Button4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Location = New System.Drawing.Point(19, 1)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(203, 22)
        Me.Button4.TabIndex = 73
        Me.Button4.Text = "Print Sales"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'regSalesChkBox
        '
        Me.regSalesChkBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.regSalesChkBox.ForeColor = System.Drawing.Color.Yellow
        Me.regSalesChkBox.Location = New System.Drawing.Point(1, 19)
        Me.regSalesChkBox.Name = "regSalesChkBox"
        Me.regSalesChkBox.Size = New System.Drawing.Size(247, 22)
        Me.regSalesChkBox.TabIndex = 72
        Me.regSalesChkBox.Text = "ONLY tickets still unprinted in the timeframe"
        Me.regSalesChkBox.UseVisualStyleBackColor = False
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage2.Controls.Add(Me.IncludeInternetChk)
        Me.TabPage2.Controls.Add(Me.Button2)
        Me.TabPage2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(248, 37)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Reprint Sold Seats"
        Me.TabPage2.UseVisualStyleBackColor = True
        Me.TabPage2.Visible = False
        '
        'IncludeInternetChk
        '
        Me.IncludeInternetChk.ForeColor = System.Drawing.Color.Yellow
        Me.IncludeInternetChk.Location = New System.Drawing.Point(2, 23)
        Me.IncludeInternetChk.Name = "IncludeInternetChk"
        Me.IncludeInternetChk.Size = New System.Drawing.Size(152, 17)
        Me.IncludeInternetChk.TabIndex = 73
        Me.IncludeInternetChk.Text = "Excluding Internet Sales?"
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.SystemColors.Control
        Me.Button2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(3, 1)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(242, 23)
        Me.Button2.TabIndex = 72
        Me.Button2.Text = "Reprint All Sold in Timeframe"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TabPage3.Controls.Add(Me.Button3)
        Me.TabPage3.Controls.Add(Me.CheckBox1)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(248, 37)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Fast Sale"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.SystemColors.Control
        Me.Button3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(19, 1)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(220, 22)
        Me.Button3.TabIndex = 72
        Me.Button3.Text = "Print Fast Sales"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'CheckBox1
        '
        Me.CheckBox1.ForeColor = System.Drawing.Color.Yellow
        Me.CheckBox1.Location = New System.Drawing.Point(3, 20)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(247, 22)
        Me.CheckBox1.TabIndex = 1
        Me.CheckBox1.Text = "ONLY tickets still unprinted in the timeframe"
        '
        'SeatList
        '
        Me.SeatList.Location = New System.Drawing.Point(883, 512)
        Me.SeatList.Name = "SeatList"
        Me.SeatList.Size = New System.Drawing.Size(123, 30)
        Me.SeatList.TabIndex = 78
        Me.SeatList.Visible = False
        '
        'SeatsLbl2
        '
        Me.SeatsLbl2.BackColor = System.Drawing.Color.Yellow
        Me.SeatsLbl2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SeatsLbl2.Location = New System.Drawing.Point(563, 62)
        Me.SeatsLbl2.Name = "SeatsLbl2"
        Me.SeatsLbl2.Size = New System.Drawing.Size(128, iconWidth)
        Me.SeatsLbl2.TabIndex = 79
        Me.SeatsLbl2.Text = "Seats Selected"
        Me.SeatsLbl2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.SSFrame1.Location = New System.Drawing.Point(13, 604)
        Me.SSFrame1.Name = "SSFrame1"
        Me.SSFrame1.Size = New System.Drawing.Size(776, 92)
        Me.SSFrame1.TabIndex = 81
        '
        'FSBkgrn
        '
        Me.FSBkgrn.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.FSBkgrn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FSBkgrn.Controls.Add(Me.ExchangeButn)
        Me.FSBkgrn.Location = New System.Drawing.Point(555, 64)
        Me.FSBkgrn.Name = "FSBkgrn"
        Me.FSBkgrn.Size = New System.Drawing.Size(75, 23)
        Me.FSBkgrn.TabIndex = 26
        '
        'ExchangeButn
        '
        Me.ExchangeButn.BackColor = System.Drawing.SystemColors.Control
        Me.ExchangeButn.Location = New System.Drawing.Point(0, 0)
        Me.ExchangeButn.Name = "ExchangeButn"
        Me.ExchangeButn.Size = New System.Drawing.Size(72, 21)
        Me.ExchangeButn.TabIndex = 0
        Me.ExchangeButn.Text = "Exchange"
        Me.ExchangeButn.UseVisualStyleBackColor = False
        Me.ExchangeButn.Visible = False
        '
        'XchgLbl
        '
        Me.XchgLbl.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XchgLbl.ForeColor = System.Drawing.Color.Blue
        Me.XchgLbl.Location = New System.Drawing.Point(411, 63)
        Me.XchgLbl.Name = "XchgLbl"
        Me.XchgLbl.Size = New System.Drawing.Size(144, 24)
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
        Me.CnvrtShape.Size = New System.Drawing.Size(110, 24)
        Me.CnvrtShape.TabIndex = 24
        '
        'CnvertReturnSeatsButn
        '
        Me.CnvertReturnSeatsButn.BackColor = System.Drawing.SystemColors.Control
        Me.CnvertReturnSeatsButn.Location = New System.Drawing.Point(0, 0)
        Me.CnvertReturnSeatsButn.Name = "CnvertReturnSeatsButn"
        Me.CnvertReturnSeatsButn.Size = New System.Drawing.Size(107, 21)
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
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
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
        Me.FindAllSeatsButn.Location = New System.Drawing.Point(0, 0)
        Me.FindAllSeatsButn.Name = "FindAllSeatsButn"
        Me.FindAllSeatsButn.Size = New System.Drawing.Size(112, 24)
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
        Me.Label17.Location = New System.Drawing.Point(395, 42)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(45, 17)
        Me.Label17.TabIndex = 19
        Me.Label17.Text = "First"
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(395, 19)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(46, 21)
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
        Me.Panel3.Location = New System.Drawing.Point(42, 63)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(110, 23)
        Me.Panel3.TabIndex = 16
        '
        'RetAllButn
        '
        Me.RetAllButn.BackColor = System.Drawing.SystemColors.Control
        Me.RetAllButn.Location = New System.Drawing.Point(2, 0)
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
        Me.Label14.Size = New System.Drawing.Size(123, 15)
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
        Me.HiddenSectionNamesList.Location = New System.Drawing.Point(858, 382)
        Me.HiddenSectionNamesList.Name = "HiddenSectionNamesList"
        Me.HiddenSectionNamesList.Size = New System.Drawing.Size(144, 30)
        Me.HiddenSectionNamesList.TabIndex = 82
        Me.HiddenSectionNamesList.Visible = False
        '
        'PrtScrnButn
        '
        Me.PrtScrnButn.Image = CType(resources.GetObject("PrtScrnButn.Image"), System.Drawing.Image)
        Me.PrtScrnButn.Location = New System.Drawing.Point(226, 0)
        Me.PrtScrnButn.Name = "PrtScrnButn"
        Me.PrtScrnButn.Size = New System.Drawing.Size(39, 30)
        Me.PrtScrnButn.TabIndex = 83
        '
        'RefreshButn
        '
        Me.RefreshButn.BackColor = System.Drawing.SystemColors.Control
        Me.RefreshButn.Location = New System.Drawing.Point(459, 32)
        Me.RefreshButn.Name = "RefreshButn"
        Me.RefreshButn.Size = New System.Drawing.Size(70, 20)
        Me.RefreshButn.TabIndex = 84
        Me.RefreshButn.Text = "Refresh"
        Me.RefreshButn.UseVisualStyleBackColor = False
        '
        'ImgMagnify
        '
        Me.ImgMagnify.BackColor = System.Drawing.Color.Transparent
        Me.ImgMagnify.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ImgMagnify.Location = New System.Drawing.Point(185, 222)
        Me.ImgMagnify.Name = "ImgMagnify"
        Me.ImgMagnify.Size = New System.Drawing.Size(iconHeight, 16)
        Me.ImgMagnify.TabIndex = 85
        Me.ImgMagnify.TabStop = False
        '
        'List1
        '
        Me.List1.Location = New System.Drawing.Point(810, 616)
        Me.List1.Name = "List1"
        Me.List1.Size = New System.Drawing.Size(18, 17)
        Me.List1.TabIndex = 87
        Me.List1.Visible = False
        '
        'XCHGSeatsList
        '
        Me.XCHGSeatsList.BackColor = System.Drawing.Color.Silver
        Me.XCHGSeatsList.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XCHGSeatsList.ForeColor = System.Drawing.Color.Blue
        Me.XCHGSeatsList.Location = New System.Drawing.Point(874, 636)
        Me.XCHGSeatsList.Name = "XCHGSeatsList"
        Me.XCHGSeatsList.Size = New System.Drawing.Size(132, 20)
        Me.XCHGSeatsList.TabIndex = 88
        Me.XCHGSeatsList.Text = "Sold Seats to XCHG"
        Me.XCHGSeatsList.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'AxViewPro1
        '
        Me.AxViewPro1.Enabled = True
        Me.AxViewPro1.Location = New System.Drawing.Point(1001, 565)
        Me.AxViewPro1.Name = "AxViewPro1"
        Me.AxViewPro1.OcxState = CType(resources.GetObject("AxViewPro1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxViewPro1.Size = New System.Drawing.Size(16, 25)
        Me.AxViewPro1.TabIndex = 89
        Me.AxViewPro1.Visible = False
        '
        'frmSell
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1013, 696)
        Me.Controls.Add(Me.AxViewPro1)
        Me.Controls.Add(Me.XCHGSeatsList)
        Me.Controls.Add(Me.List1)
        Me.Controls.Add(Me.ImgMagnify)
        Me.Controls.Add(Me.RefreshButn)
        Me.Controls.Add(Me.PrtScrnButn)
        Me.Controls.Add(Me.SSFrame1)
        Me.Controls.Add(Me.SeatsLbl2)
        Me.Controls.Add(Me.TabControl3)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.UAImg)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.AOImg)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.ADAImg)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.SelectedImg)
        Me.Controls.Add(Me.GroupBox2)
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
        Me.Controls.Add(Me.mainPicture)
        Me.Controls.Add(Me.QuadButn4)
        Me.Controls.Add(Me.QuadButn3)
        Me.Controls.Add(Me.QuadButn2)
        Me.Controls.Add(Me.QuadButn1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.PerfList)
        Me.Controls.Add(Me.ShowAllChk)
        Me.Controls.Add(Me.ShowNamesList)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TheBigList)
        Me.Controls.Add(Me.ExitButn)
        Me.Controls.Add(Me.SeatList)
        Me.Controls.Add(Me.HiddenSectionNamesList)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmSell"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmSell"
        Me.Panel1.ResumeLayout(False)
        CType(Me.mainPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SoldIMG1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SoldIMG2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SoldIMG4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SoldIMG3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SoldIMG8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SoldIMG7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SoldIMG6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SoldIMG5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SoldIMG9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RImg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PkgIMG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HouseImg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GImg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CompIMG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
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
        CType(Me.SelectedImg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ADAImg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AOImg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UAImg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.SSFrame1.ResumeLayout(False)
        Me.SSFrame1.PerformLayout()
        Me.FSBkgrn.ResumeLayout(False)
        Me.CnvrtShape.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.AmtDueFrame.ResumeLayout(False)
        CType(Me.ImgMagnify, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxViewPro1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
