Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.io
Imports System.Runtime.InteropServices

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReport))
        Me.zoomIN = New System.Windows.Forms.Button
        Me.ZoomOUT = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ETime = New System.Windows.Forms.TextBox
        Me.STime = New System.Windows.Forms.TextBox
        Me.GCFrame = New System.Windows.Forms.GroupBox
        Me.GCOption2 = New System.Windows.Forms.RadioButton
        Me.GCOption1 = New System.Windows.Forms.RadioButton
        Me.GCOption0 = New System.Windows.Forms.RadioButton
        Me.IncludeArchCheck = New System.Windows.Forms.CheckBox
        Me.VerisignChk = New System.Windows.Forms.CheckBox
        Me.UseAllCheck = New System.Windows.Forms.CheckBox
        Me.YTDCheck = New System.Windows.Forms.CheckBox
        Me.Endtext = New System.Windows.Forms.TextBox
        Me.Begintext = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TFOption6 = New System.Windows.Forms.RadioButton
        Me.TFOption5 = New System.Windows.Forms.RadioButton
        Me.TFOption4 = New System.Windows.Forms.RadioButton
        Me.TFOption3 = New System.Windows.Forms.RadioButton
        Me.TFOption2 = New System.Windows.Forms.RadioButton
        Me.TFOption1 = New System.Windows.Forms.RadioButton
        Me.TFOption0 = New System.Windows.Forms.RadioButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.RptTypeList = New System.Windows.Forms.ComboBox
        Me.ShowNamesList = New System.Windows.Forms.ComboBox
        Me.ExitButn = New System.Windows.Forms.Button
        Me.GOButn = New System.Windows.Forms.Button
        Me.PrintButn = New System.Windows.Forms.Button
        Me.PScroll = New System.Windows.Forms.HScrollBar
        Me.PageLbl = New System.Windows.Forms.Label
        Me.chkWithLogo = New System.Windows.Forms.CheckBox
        Me.txtLogo = New System.Windows.Forms.TextBox
        Me.btnLogo = New System.Windows.Forms.Button
        Me.OFD = New System.Windows.Forms.OpenFileDialog
        Me.Button1 = New System.Windows.Forms.Button
        Me.AxViewPro1 = New AxVIEWPR32Lib.AxViewPro
        Me.cboxPerformances = New System.Windows.Forms.ComboBox
        Me.lblPerf = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GCFrame.SuspendLayout()
        CType(Me.AxViewPro1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'zoomIN
        '
        Me.zoomIN.Location = New System.Drawing.Point(945, 618)
        Me.zoomIN.Name = "zoomIN"
        Me.zoomIN.Size = New System.Drawing.Size(26, 26)
        Me.zoomIN.TabIndex = 0
        Me.zoomIN.Text = "+"
        '
        'ZoomOUT
        '
        Me.ZoomOUT.Location = New System.Drawing.Point(976, 617)
        Me.ZoomOUT.Name = "ZoomOUT"
        Me.ZoomOUT.Size = New System.Drawing.Size(26, 26)
        Me.ZoomOUT.TabIndex = 1
        Me.ZoomOUT.Text = "-"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Black
        Me.GroupBox1.Controls.Add(Me.ETime)
        Me.GroupBox1.Controls.Add(Me.STime)
        Me.GroupBox1.Controls.Add(Me.GCFrame)
        Me.GroupBox1.Controls.Add(Me.IncludeArchCheck)
        Me.GroupBox1.Controls.Add(Me.VerisignChk)
        Me.GroupBox1.Controls.Add(Me.UseAllCheck)
        Me.GroupBox1.Controls.Add(Me.YTDCheck)
        Me.GroupBox1.Controls.Add(Me.Endtext)
        Me.GroupBox1.Controls.Add(Me.Begintext)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TFOption6)
        Me.GroupBox1.Controls.Add(Me.TFOption5)
        Me.GroupBox1.Controls.Add(Me.TFOption4)
        Me.GroupBox1.Controls.Add(Me.TFOption3)
        Me.GroupBox1.Controls.Add(Me.TFOption2)
        Me.GroupBox1.Controls.Add(Me.TFOption1)
        Me.GroupBox1.Controls.Add(Me.TFOption0)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(3, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1006, 90)
        Me.GroupBox1.TabIndex = 38
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Timeframe for Report"
        '
        'ETime
        '
        Me.ETime.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ETime.Location = New System.Drawing.Point(953, 62)
        Me.ETime.MaxLength = 5
        Me.ETime.Name = "ETime"
        Me.ETime.Size = New System.Drawing.Size(42, 22)
        Me.ETime.TabIndex = 5
        '
        'STime
        '
        Me.STime.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STime.Location = New System.Drawing.Point(953, 21)
        Me.STime.MaxLength = 5
        Me.STime.Name = "STime"
        Me.STime.Size = New System.Drawing.Size(42, 22)
        Me.STime.TabIndex = 3
        '
        'GCFrame
        '
        Me.GCFrame.Controls.Add(Me.GCOption2)
        Me.GCFrame.Controls.Add(Me.GCOption1)
        Me.GCFrame.Controls.Add(Me.GCOption0)
        Me.GCFrame.Location = New System.Drawing.Point(213, 51)
        Me.GCFrame.Name = "GCFrame"
        Me.GCFrame.Size = New System.Drawing.Size(350, 34)
        Me.GCFrame.TabIndex = 17
        Me.GCFrame.TabStop = False
        Me.GCFrame.Visible = False
        '
        'GCOption2
        '
        Me.GCOption2.Location = New System.Drawing.Point(233, 11)
        Me.GCOption2.Name = "GCOption2"
        Me.GCOption2.Size = New System.Drawing.Size(109, 18)
        Me.GCOption2.TabIndex = 2
        Me.GCOption2.Text = "Zero Balances"
        '
        'GCOption1
        '
        Me.GCOption1.Location = New System.Drawing.Point(93, 11)
        Me.GCOption1.Name = "GCOption1"
        Me.GCOption1.Size = New System.Drawing.Size(138, 18)
        Me.GCOption1.TabIndex = 1
        Me.GCOption1.Text = "NonZero Balances"
        '
        'GCOption0
        '
        Me.GCOption0.Checked = True
        Me.GCOption0.Location = New System.Drawing.Point(7, 11)
        Me.GCOption0.Name = "GCOption0"
        Me.GCOption0.Size = New System.Drawing.Size(85, 17)
        Me.GCOption0.TabIndex = 0
        Me.GCOption0.TabStop = True
        Me.GCOption0.Text = "All Cards"
        '
        'IncludeArchCheck
        '
        Me.IncludeArchCheck.Location = New System.Drawing.Point(568, 61)
        Me.IncludeArchCheck.Name = "IncludeArchCheck"
        Me.IncludeArchCheck.Size = New System.Drawing.Size(123, 18)
        Me.IncludeArchCheck.TabIndex = 16
        Me.IncludeArchCheck.Text = "Include Archives"
        '
        'VerisignChk
        '
        Me.VerisignChk.Checked = True
        Me.VerisignChk.CheckState = System.Windows.Forms.CheckState.Checked
        Me.VerisignChk.Location = New System.Drawing.Point(4, 67)
        Me.VerisignChk.Name = "VerisignChk"
        Me.VerisignChk.Size = New System.Drawing.Size(200, 18)
        Me.VerisignChk.TabIndex = 15
        Me.VerisignChk.Text = "Convert to Pacific Timeframe"
        '
        'UseAllCheck
        '
        Me.UseAllCheck.Location = New System.Drawing.Point(696, 61)
        Me.UseAllCheck.Name = "UseAllCheck"
        Me.UseAllCheck.Size = New System.Drawing.Size(119, 18)
        Me.UseAllCheck.TabIndex = 14
        Me.UseAllCheck.Text = "Use ALL DATA"
        '
        'YTDCheck
        '
        Me.YTDCheck.Location = New System.Drawing.Point(569, 24)
        Me.YTDCheck.Name = "YTDCheck"
        Me.YTDCheck.Size = New System.Drawing.Size(59, 18)
        Me.YTDCheck.TabIndex = 13
        Me.YTDCheck.Text = "YTD"
        '
        'Endtext
        '
        Me.Endtext.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Endtext.Location = New System.Drawing.Point(876, 62)
        Me.Endtext.MaxLength = 8
        Me.Endtext.Name = "Endtext"
        Me.Endtext.Size = New System.Drawing.Size(62, 22)
        Me.Endtext.TabIndex = 4
        '
        'Begintext
        '
        Me.Begintext.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Begintext.Location = New System.Drawing.Point(875, 21)
        Me.Begintext.MaxLength = 8
        Me.Begintext.Name = "Begintext"
        Me.Begintext.Size = New System.Drawing.Size(62, 22)
        Me.Begintext.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(949, 43)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 19)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "HH:MM"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(871, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(73, 19)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "MM/DD/YY"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(843, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(26, 19)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "To"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(829, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 19)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "From"
        '
        'TFOption6
        '
        Me.TFOption6.Location = New System.Drawing.Point(754, 20)
        Me.TFOption6.Name = "TFOption6"
        Me.TFOption6.Size = New System.Drawing.Size(68, 21)
        Me.TFOption6.TabIndex = 6
        Me.TFOption6.Text = "Other..."
        '
        'TFOption5
        '
        Me.TFOption5.Location = New System.Drawing.Point(472, 24)
        Me.TFOption5.Name = "TFOption5"
        Me.TFOption5.Size = New System.Drawing.Size(93, 21)
        Me.TFOption5.TabIndex = 5
        Me.TFOption5.Text = "Last Month"
        '
        'TFOption4
        '
        Me.TFOption4.Location = New System.Drawing.Point(368, 24)
        Me.TFOption4.Name = "TFOption4"
        Me.TFOption4.Size = New System.Drawing.Size(93, 21)
        Me.TFOption4.TabIndex = 4
        Me.TFOption4.Text = "This Month"
        '
        'TFOption3
        '
        Me.TFOption3.Location = New System.Drawing.Point(272, 24)
        Me.TFOption3.Name = "TFOption3"
        Me.TFOption3.Size = New System.Drawing.Size(93, 21)
        Me.TFOption3.TabIndex = 3
        Me.TFOption3.Text = "Last Week"
        '
        'TFOption2
        '
        Me.TFOption2.Location = New System.Drawing.Point(176, 24)
        Me.TFOption2.Name = "TFOption2"
        Me.TFOption2.Size = New System.Drawing.Size(93, 21)
        Me.TFOption2.TabIndex = 2
        Me.TFOption2.Text = "This Week"
        '
        'TFOption1
        '
        Me.TFOption1.Location = New System.Drawing.Point(80, 24)
        Me.TFOption1.Name = "TFOption1"
        Me.TFOption1.Size = New System.Drawing.Size(93, 21)
        Me.TFOption1.TabIndex = 1
        Me.TFOption1.Text = "Yesterday"
        '
        'TFOption0
        '
        Me.TFOption0.Checked = True
        Me.TFOption0.Location = New System.Drawing.Point(8, 24)
        Me.TFOption0.Name = "TFOption0"
        Me.TFOption0.Size = New System.Drawing.Size(79, 21)
        Me.TFOption0.TabIndex = 0
        Me.TFOption0.TabStop = True
        Me.TFOption0.Text = "Today"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(13, 102)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(87, 21)
        Me.Label5.TabIndex = 39
        Me.Label5.Text = "Report Type"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(509, 102)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(87, 21)
        Me.Label6.TabIndex = 40
        Me.Label6.Text = "Show List"
        '
        'RptTypeList
        '
        Me.RptTypeList.BackColor = System.Drawing.Color.Silver
        Me.RptTypeList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RptTypeList.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RptTypeList.ForeColor = System.Drawing.Color.Blue
        Me.RptTypeList.Location = New System.Drawing.Point(105, 98)
        Me.RptTypeList.Name = "RptTypeList"
        Me.RptTypeList.Size = New System.Drawing.Size(393, 27)
        Me.RptTypeList.TabIndex = 0
        '
        'ShowNamesList
        '
        Me.ShowNamesList.BackColor = System.Drawing.Color.Silver
        Me.ShowNamesList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ShowNamesList.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowNamesList.ForeColor = System.Drawing.Color.Blue
        Me.ShowNamesList.Location = New System.Drawing.Point(590, 99)
        Me.ShowNamesList.Name = "ShowNamesList"
        Me.ShowNamesList.Size = New System.Drawing.Size(393, 27)
        Me.ShowNamesList.TabIndex = 1
        '
        'ExitButn
        '
        Me.ExitButn.Location = New System.Drawing.Point(922, 653)
        Me.ExitButn.Name = "ExitButn"
        Me.ExitButn.Size = New System.Drawing.Size(82, 33)
        Me.ExitButn.TabIndex = 44
        Me.ExitButn.Text = "EXIT"
        '
        'GOButn
        '
        Me.GOButn.Location = New System.Drawing.Point(23, 623)
        Me.GOButn.Name = "GOButn"
        Me.GOButn.Size = New System.Drawing.Size(107, 27)
        Me.GOButn.TabIndex = 45
        Me.GOButn.Text = "Run Report"
        '
        'PrintButn
        '
        Me.PrintButn.Location = New System.Drawing.Point(284, 620)
        Me.PrintButn.Name = "PrintButn"
        Me.PrintButn.Size = New System.Drawing.Size(152, 27)
        Me.PrintButn.TabIndex = 46
        Me.PrintButn.Text = "Print All Pages"
        '
        'PScroll
        '
        Me.PScroll.LargeChange = 1
        Me.PScroll.Location = New System.Drawing.Point(474, 621)
        Me.PScroll.Name = "PScroll"
        Me.PScroll.Size = New System.Drawing.Size(247, 23)
        Me.PScroll.TabIndex = 47
        Me.PScroll.Visible = False
        '
        'PageLbl
        '
        Me.PageLbl.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PageLbl.Location = New System.Drawing.Point(534, 649)
        Me.PageLbl.Name = "PageLbl"
        Me.PageLbl.Size = New System.Drawing.Size(160, 23)
        Me.PageLbl.TabIndex = 48
        Me.PageLbl.Text = " - PAGE  +"
        Me.PageLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.PageLbl.Visible = False
        '
        'chkWithLogo
        '
        Me.chkWithLogo.AutoSize = True
        Me.chkWithLogo.Location = New System.Drawing.Point(136, 629)
        Me.chkWithLogo.Name = "chkWithLogo"
        Me.chkWithLogo.Size = New System.Drawing.Size(80, 18)
        Me.chkWithLogo.TabIndex = 49
        Me.chkWithLogo.Text = "With Logo?"
        Me.chkWithLogo.UseVisualStyleBackColor = True
        '
        'txtLogo
        '
        Me.txtLogo.Enabled = False
        Me.txtLogo.Location = New System.Drawing.Point(23, 652)
        Me.txtLogo.Name = "txtLogo"
        Me.txtLogo.Size = New System.Drawing.Size(253, 20)
        Me.txtLogo.TabIndex = 50
        '
        'btnLogo
        '
        Me.btnLogo.Enabled = False
        Me.btnLogo.Location = New System.Drawing.Point(284, 652)
        Me.btnLogo.Name = "btnLogo"
        Me.btnLogo.Size = New System.Drawing.Size(24, 20)
        Me.btnLogo.TabIndex = 51
        Me.btnLogo.Text = "..."
        Me.btnLogo.UseVisualStyleBackColor = True
        '
        'OFD
        '
        Me.OFD.FileName = "OpenFileDialog1"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(757, 620)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(159, 27)
        Me.Button1.TabIndex = 52
        Me.Button1.Text = "Print This Page"
        '
        'AxViewPro1
        '
        Me.AxViewPro1.Enabled = True
        Me.AxViewPro1.Location = New System.Drawing.Point(21, 166)
        Me.AxViewPro1.Name = "AxViewPro1"
        Me.AxViewPro1.OcxState = CType(resources.GetObject("AxViewPro1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxViewPro1.Size = New System.Drawing.Size(962, 445)
        Me.AxViewPro1.TabIndex = 53
        '
        'cboxPerformances
        '
        Me.cboxPerformances.BackColor = System.Drawing.Color.Silver
        Me.cboxPerformances.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboxPerformances.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboxPerformances.ForeColor = System.Drawing.Color.Blue
        Me.cboxPerformances.Location = New System.Drawing.Point(590, 132)
        Me.cboxPerformances.Name = "cboxPerformances"
        Me.cboxPerformances.Size = New System.Drawing.Size(393, 27)
        Me.cboxPerformances.TabIndex = 54
        Me.cboxPerformances.Visible = False
        '
        'lblPerf
        '
        Me.lblPerf.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPerf.Location = New System.Drawing.Point(469, 135)
        Me.lblPerf.Name = "lblPerf"
        Me.lblPerf.Size = New System.Drawing.Size(127, 21)
        Me.lblPerf.TabIndex = 55
        Me.lblPerf.Text = "Performance List"
        Me.lblPerf.Visible = False
        '
        'frmReport
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1013, 696)
        Me.ControlBox = False
        Me.Controls.Add(Me.cboxPerformances)
        Me.Controls.Add(Me.lblPerf)
        Me.Controls.Add(Me.AxViewPro1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnLogo)
        Me.Controls.Add(Me.txtLogo)
        Me.Controls.Add(Me.chkWithLogo)
        Me.Controls.Add(Me.PageLbl)
        Me.Controls.Add(Me.PScroll)
        Me.Controls.Add(Me.PrintButn)
        Me.Controls.Add(Me.GOButn)
        Me.Controls.Add(Me.ExitButn)
        Me.Controls.Add(Me.ShowNamesList)
        Me.Controls.Add(Me.RptTypeList)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ZoomOUT)
        Me.Controls.Add(Me.zoomIN)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmReport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmReport"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GCFrame.ResumeLayout(False)
        CType(Me.AxViewPro1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' Returns how many whole hours the local zone's standard offset is ahead of Pacific standard
    ''' time, so the value stays the same across daylight saving changes.
    ''' </summary>
    Private Function GetCurrentTimeZoneBias() As Integer
        ' Code to return the time zone bias (in hours)
        ' regardless of daylight saving time (which
        ' is handled elsewhere).
        '
        ' XX dependent on bias being 8 hours (i.e. working in
        ' the Pacific time zone). It should be possible to
        ' retrieve this dynamically, but not very easy.
        '
        Dim tz As TimeZone
        ' Holds the whole-hour result. IIf returns Object, so with Option Strict Off the sum is
        ' converted back to Integer when it is assigned here.
        Dim iBiasHours As Integer
        ' The one zone object supplies both the daylight flag and the UTC offset used below, each
        ' checked against the local clock at the moment of the call.
        tz = System.TimeZone.CurrentTimeZone
        ' Subtracting the daylight hour undoes the shift in GetUtcOffset. Pacific in summer gives
        ' 8 - 1 + (-7) = 0, and Eastern in winter gives 8 - 0 + (-5) = 3. Hours drops any minutes,
        ' so a +5:30 zone counts as 5.
        iBiasHours = 8 - IIf(tz.IsDaylightSavingTime(Now), 1, 0) + tz.GetUtcOffset(Now).Hours
        ' Assigning to the function name sets the return value. On a Pacific machine this is 0 in
        ' either season, since winter gives 8 - 0 + (-8).
        GetCurrentTimeZoneBias = iBiasHours
    End Function

End Class
