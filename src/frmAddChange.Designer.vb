<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddChange
    Inherits System.Windows.Forms.Form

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddChange))
        Me.InfoText15 = New System.Windows.Forms.TextBox
        Me.InfoText14 = New System.Windows.Forms.TextBox
        Me.InfoText8 = New System.Windows.Forms.TextBox
        Me.InfoText1 = New System.Windows.Forms.TextBox
        Me.InfoText0 = New System.Windows.Forms.TextBox
        Me.MemoText = New System.Windows.Forms.TextBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.GrpChk6 = New System.Windows.Forms.CheckBox
        Me.GrpChk5 = New System.Windows.Forms.CheckBox
        Me.GrpChk4 = New System.Windows.Forms.CheckBox
        Me.GrpChk3 = New System.Windows.Forms.CheckBox
        Me.GrpChk2 = New System.Windows.Forms.CheckBox
        Me.GrpChk1 = New System.Windows.Forms.CheckBox
        Me.SubscrChk = New System.Windows.Forms.CheckBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.List1 = New System.Windows.Forms.ListBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.SearchText = New System.Windows.Forms.TextBox
        Me.SearchList = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.OKButn = New System.Windows.Forms.Button
        Me.InfoText6 = New System.Windows.Forms.TextBox
        Me.InfoText5 = New System.Windows.Forms.TextBox
        Me.InfoText4 = New System.Windows.Forms.TextBox
        Me.InfoText3 = New System.Windows.Forms.TextBox
        Me.InfoText2 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.MFrame = New System.Windows.Forms.Panel
        Me.InfoText13 = New System.Windows.Forms.TextBox
        Me.InfoText12 = New System.Windows.Forms.TextBox
        Me.InfoText11 = New System.Windows.Forms.TextBox
        Me.InfoText10 = New System.Windows.Forms.TextBox
        Me.InfoText9 = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.botLbl = New System.Windows.Forms.Label
        Me.topLBL = New System.Windows.Forms.Label
        Me.UpdateButn = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.AxViewPro1 = New AxVIEWPR32Lib.AxViewPro
        Me.Panel4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.MFrame.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.AxViewPro1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'InfoText15
        '
        Me.InfoText15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText15.Location = New System.Drawing.Point(380, 343)
        Me.InfoText15.Name = "InfoText15"
        Me.InfoText15.Size = New System.Drawing.Size(107, 20)
        Me.InfoText15.TabIndex = 31
        '
        'InfoText14
        '
        Me.InfoText14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText14.Location = New System.Drawing.Point(380, 311)
        Me.InfoText14.Name = "InfoText14"
        Me.InfoText14.Size = New System.Drawing.Size(107, 20)
        Me.InfoText14.TabIndex = 30
        '
        'InfoText8
        '
        Me.InfoText8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText8.Location = New System.Drawing.Point(299, 279)
        Me.InfoText8.Name = "InfoText8"
        Me.InfoText8.Size = New System.Drawing.Size(188, 20)
        Me.InfoText8.TabIndex = 29
        '
        'InfoText1
        '
        Me.InfoText1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText1.Location = New System.Drawing.Point(327, 117)
        Me.InfoText1.Name = "InfoText1"
        Me.InfoText1.Size = New System.Drawing.Size(160, 20)
        Me.InfoText1.TabIndex = 26
        '
        'InfoText0
        '
        Me.InfoText0.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText0.Location = New System.Drawing.Point(327, 85)
        Me.InfoText0.Name = "InfoText0"
        Me.InfoText0.Size = New System.Drawing.Size(160, 20)
        Me.InfoText0.TabIndex = 24
        '
        'MemoText
        '
        Me.MemoText.AcceptsReturn = True
        Me.MemoText.Location = New System.Drawing.Point(7, 509)
        Me.MemoText.Multiline = True
        Me.MemoText.Name = "MemoText"
        Me.MemoText.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.MemoText.Size = New System.Drawing.Size(521, 83)
        Me.MemoText.TabIndex = 32
        Me.MemoText.WordWrap = False
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.GrpChk6)
        Me.Panel4.Controls.Add(Me.GrpChk5)
        Me.Panel4.Controls.Add(Me.GrpChk4)
        Me.Panel4.Controls.Add(Me.GrpChk3)
        Me.Panel4.Controls.Add(Me.GrpChk2)
        Me.Panel4.Controls.Add(Me.GrpChk1)
        Me.Panel4.Controls.Add(Me.SubscrChk)
        Me.Panel4.Location = New System.Drawing.Point(284, 389)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(229, 112)
        Me.Panel4.TabIndex = 36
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
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(285, 343)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(86, 21)
        Me.Label17.TabIndex = 35
        Me.Label17.Text = "Other Daytime Phone"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(332, 311)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(39, 15)
        Me.Label16.TabIndex = 34
        Me.Label16.Text = "Phone"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(258, 282)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(39, 15)
        Me.Label15.TabIndex = 33
        Me.Label15.Text = "Email"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(286, 117)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 15)
        Me.Label6.TabIndex = 28
        Me.Label6.Text = "FIRST"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(285, 93)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 15)
        Me.Label5.TabIndex = 27
        Me.Label5.Text = "LAST"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.List1)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 61)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(251, 366)
        Me.GroupBox1.TabIndex = 25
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
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.SearchText)
        Me.Panel1.Controls.Add(Me.SearchList)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(3, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(881, 48)
        Me.Panel1.TabIndex = 23
        '
        'SearchText
        '
        Me.SearchText.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SearchText.Location = New System.Drawing.Point(305, 20)
        Me.SearchText.Name = "SearchText"
        Me.SearchText.Size = New System.Drawing.Size(216, 22)
        Me.SearchText.TabIndex = 0
        '
        'SearchList
        '
        Me.SearchList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SearchList.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SearchList.Location = New System.Drawing.Point(10, 19)
        Me.SearchList.Name = "SearchList"
        Me.SearchList.Size = New System.Drawing.Size(195, 24)
        Me.SearchList.TabIndex = 3
        Me.SearchList.TabStop = False
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(301, -1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(117, 18)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Using..."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(5, -1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(118, 17)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Find A ..."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(10, 491)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 15)
        Me.Label4.TabIndex = 37
        Me.Label4.Text = "MEMO"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Black
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Location = New System.Drawing.Point(547, 64)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(3, 533)
        Me.Panel2.TabIndex = 38
        '
        'OKButn
        '
        Me.OKButn.Location = New System.Drawing.Point(808, 608)
        Me.OKButn.Name = "OKButn"
        Me.OKButn.Size = New System.Drawing.Size(72, 27)
        Me.OKButn.TabIndex = 40
        Me.OKButn.TabStop = False
        Me.OKButn.Text = "OK"
        '
        'InfoText6
        '
        Me.InfoText6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText6.Location = New System.Drawing.Point(726, 198)
        Me.InfoText6.Name = "InfoText6"
        Me.InfoText6.Size = New System.Drawing.Size(69, 20)
        Me.InfoText6.TabIndex = 45
        '
        'InfoText5
        '
        Me.InfoText5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText5.Location = New System.Drawing.Point(661, 197)
        Me.InfoText5.MaxLength = 2
        Me.InfoText5.Name = "InfoText5"
        Me.InfoText5.Size = New System.Drawing.Size(28, 20)
        Me.InfoText5.TabIndex = 44
        '
        'InfoText4
        '
        Me.InfoText4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText4.Location = New System.Drawing.Point(661, 176)
        Me.InfoText4.Name = "InfoText4"
        Me.InfoText4.Size = New System.Drawing.Size(134, 20)
        Me.InfoText4.TabIndex = 43
        '
        'InfoText3
        '
        Me.InfoText3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText3.Location = New System.Drawing.Point(661, 155)
        Me.InfoText3.Name = "InfoText3"
        Me.InfoText3.Size = New System.Drawing.Size(160, 20)
        Me.InfoText3.TabIndex = 42
        '
        'InfoText2
        '
        Me.InfoText2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText2.Location = New System.Drawing.Point(661, 134)
        Me.InfoText2.Name = "InfoText2"
        Me.InfoText2.Size = New System.Drawing.Size(160, 20)
        Me.InfoText2.TabIndex = 41
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(693, 200)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(26, 15)
        Me.Label10.TabIndex = 49
        Me.Label10.Text = "Zip"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(630, 198)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(26, 15)
        Me.Label9.TabIndex = 48
        Me.Label9.Text = "ST"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(610, 178)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(47, 15)
        Me.Label8.TabIndex = 47
        Me.Label8.Text = "City"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(592, 136)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(64, 18)
        Me.Label7.TabIndex = 46
        Me.Label7.Text = "Address"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MFrame
        '
        Me.MFrame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MFrame.Controls.Add(Me.InfoText13)
        Me.MFrame.Controls.Add(Me.InfoText12)
        Me.MFrame.Controls.Add(Me.InfoText11)
        Me.MFrame.Controls.Add(Me.InfoText10)
        Me.MFrame.Controls.Add(Me.InfoText9)
        Me.MFrame.Controls.Add(Me.Label11)
        Me.MFrame.Controls.Add(Me.Label12)
        Me.MFrame.Controls.Add(Me.Label13)
        Me.MFrame.Controls.Add(Me.Label14)
        Me.MFrame.Controls.Add(Me.botLbl)
        Me.MFrame.Location = New System.Drawing.Point(567, 297)
        Me.MFrame.Name = "MFrame"
        Me.MFrame.Size = New System.Drawing.Size(301, 253)
        Me.MFrame.TabIndex = 50
        Me.MFrame.Visible = False
        '
        'InfoText13
        '
        Me.InfoText13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText13.Location = New System.Drawing.Point(160, 147)
        Me.InfoText13.Name = "InfoText13"
        Me.InfoText13.Size = New System.Drawing.Size(69, 20)
        Me.InfoText13.TabIndex = 57
        '
        'InfoText12
        '
        Me.InfoText12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText12.Location = New System.Drawing.Point(95, 146)
        Me.InfoText12.MaxLength = 2
        Me.InfoText12.Name = "InfoText12"
        Me.InfoText12.Size = New System.Drawing.Size(28, 20)
        Me.InfoText12.TabIndex = 56
        '
        'InfoText11
        '
        Me.InfoText11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText11.Location = New System.Drawing.Point(95, 125)
        Me.InfoText11.Name = "InfoText11"
        Me.InfoText11.Size = New System.Drawing.Size(134, 20)
        Me.InfoText11.TabIndex = 55
        '
        'InfoText10
        '
        Me.InfoText10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText10.Location = New System.Drawing.Point(95, 104)
        Me.InfoText10.Name = "InfoText10"
        Me.InfoText10.Size = New System.Drawing.Size(160, 20)
        Me.InfoText10.TabIndex = 54
        '
        'InfoText9
        '
        Me.InfoText9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoText9.Location = New System.Drawing.Point(95, 83)
        Me.InfoText9.Name = "InfoText9"
        Me.InfoText9.Size = New System.Drawing.Size(160, 20)
        Me.InfoText9.TabIndex = 53
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(127, 149)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(26, 15)
        Me.Label11.TabIndex = 61
        Me.Label11.Text = "Zip"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(64, 147)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(26, 15)
        Me.Label12.TabIndex = 60
        Me.Label12.Text = "ST"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(44, 127)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(47, 15)
        Me.Label13.TabIndex = 59
        Me.Label13.Text = "City"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(43, 85)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(47, 15)
        Me.Label14.TabIndex = 58
        Me.Label14.Text = "Address"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'botLbl
        '
        Me.botLbl.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.botLbl.Location = New System.Drawing.Point(3, 20)
        Me.botLbl.Name = "botLbl"
        Me.botLbl.Size = New System.Drawing.Size(289, 27)
        Me.botLbl.TabIndex = 52
        Me.botLbl.Text = "botLbl"
        Me.botLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'topLBL
        '
        Me.topLBL.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.topLBL.Location = New System.Drawing.Point(567, 74)
        Me.topLBL.Name = "topLBL"
        Me.topLBL.Size = New System.Drawing.Size(310, 27)
        Me.topLBL.TabIndex = 51
        Me.topLBL.Text = "topLBL"
        Me.topLBL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UpdateButn
        '
        Me.UpdateButn.BackColor = System.Drawing.SystemColors.Control
        Me.UpdateButn.Location = New System.Drawing.Point(3, 4)
        Me.UpdateButn.Name = "UpdateButn"
        Me.UpdateButn.Size = New System.Drawing.Size(124, 29)
        Me.UpdateButn.TabIndex = 53
        Me.UpdateButn.Text = "Update Info"
        Me.UpdateButn.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Lime
        Me.Panel3.Controls.Add(Me.UpdateButn)
        Me.Panel3.Location = New System.Drawing.Point(662, 555)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(129, 36)
        Me.Panel3.TabIndex = 54
        '
        'AxViewPro1
        '
        Me.AxViewPro1.Enabled = True
        Me.AxViewPro1.Location = New System.Drawing.Point(390, 179)
        Me.AxViewPro1.Name = "AxViewPro1"
        Me.AxViewPro1.OcxState = CType(resources.GetObject("AxViewPro1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxViewPro1.Size = New System.Drawing.Size(19, 16)
        Me.AxViewPro1.TabIndex = 55
        Me.AxViewPro1.Visible = False
        '
        'frmAddChange
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(886, 644)
        Me.ControlBox = False
        Me.Controls.Add(Me.AxViewPro1)
        Me.Controls.Add(Me.topLBL)
        Me.Controls.Add(Me.MFrame)
        Me.Controls.Add(Me.InfoText6)
        Me.Controls.Add(Me.InfoText5)
        Me.Controls.Add(Me.InfoText4)
        Me.Controls.Add(Me.InfoText3)
        Me.Controls.Add(Me.InfoText2)
        Me.Controls.Add(Me.InfoText15)
        Me.Controls.Add(Me.InfoText14)
        Me.Controls.Add(Me.InfoText8)
        Me.Controls.Add(Me.InfoText1)
        Me.Controls.Add(Me.InfoText0)
        Me.Controls.Add(Me.MemoText)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.OKButn)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAddChange"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Customer Address Change..."
        Me.Panel4.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.MFrame.ResumeLayout(False)
        Me.MFrame.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        CType(Me.AxViewPro1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents InfoText1 As System.Windows.Forms.TextBox
    Friend WithEvents InfoText0 As System.Windows.Forms.TextBox
    Friend WithEvents MemoText As System.Windows.Forms.TextBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents GrpChk6 As System.Windows.Forms.CheckBox
    Friend WithEvents GrpChk5 As System.Windows.Forms.CheckBox
    Friend WithEvents GrpChk4 As System.Windows.Forms.CheckBox
    Friend WithEvents GrpChk3 As System.Windows.Forms.CheckBox
    Friend WithEvents GrpChk2 As System.Windows.Forms.CheckBox
    Friend WithEvents GrpChk1 As System.Windows.Forms.CheckBox
    Friend WithEvents SubscrChk As System.Windows.Forms.CheckBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents List1 As System.Windows.Forms.ListBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SearchText As System.Windows.Forms.TextBox
    Friend WithEvents SearchList As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents OKButn As System.Windows.Forms.Button
    Friend WithEvents InfoText15 As System.Windows.Forms.TextBox
    Friend WithEvents InfoText14 As System.Windows.Forms.TextBox
    Friend WithEvents InfoText8 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents MFrame As System.Windows.Forms.Panel
    Friend WithEvents topLBL As System.Windows.Forms.Label
    Friend WithEvents botLbl As System.Windows.Forms.Label
    Friend WithEvents InfoText13 As System.Windows.Forms.TextBox
    Friend WithEvents InfoText12 As System.Windows.Forms.TextBox
    Friend WithEvents InfoText11 As System.Windows.Forms.TextBox
    Friend WithEvents InfoText10 As System.Windows.Forms.TextBox
    Friend WithEvents InfoText9 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents UpdateButn As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents InfoText6 As System.Windows.Forms.TextBox
    Friend WithEvents InfoText5 As System.Windows.Forms.TextBox
    Friend WithEvents InfoText4 As System.Windows.Forms.TextBox
    Friend WithEvents InfoText3 As System.Windows.Forms.TextBox
    Friend WithEvents InfoText2 As System.Windows.Forms.TextBox
    Friend WithEvents AxViewPro1 As AxVIEWPR32Lib.AxViewPro
End Class
