Partial Class frmCustReport
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GrpChk0 As System.Windows.Forms.CheckBox
    Friend WithEvents GrpChk1 As System.Windows.Forms.CheckBox
    Friend WithEvents GrpChk2 As System.Windows.Forms.CheckBox
    Friend WithEvents GrpChk5 As System.Windows.Forms.CheckBox
    Friend WithEvents GrpChk4 As System.Windows.Forms.CheckBox
    Friend WithEvents GrpChk3 As System.Windows.Forms.CheckBox
    Friend WithEvents SubScrChk As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CreditCardText As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RptTypeList As System.Windows.Forms.ComboBox
    Friend WithEvents ViewPro1 As AxVIEWPR32Lib.AxViewPro
    Friend WithEvents GOButn As System.Windows.Forms.Button
    Friend WithEvents PrintButn As System.Windows.Forms.Button
    Friend WithEvents ExitButn As System.Windows.Forms.Button
    Friend WithEvents AxViewPro1 As AxVIEWPR32Lib.AxViewPro
    Friend WithEvents PScroll As System.Windows.Forms.HScrollBar
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCustReport))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CreditCardText = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.SubScrChk = New System.Windows.Forms.CheckBox
        Me.GrpChk5 = New System.Windows.Forms.CheckBox
        Me.GrpChk4 = New System.Windows.Forms.CheckBox
        Me.GrpChk3 = New System.Windows.Forms.CheckBox
        Me.GrpChk2 = New System.Windows.Forms.CheckBox
        Me.GrpChk1 = New System.Windows.Forms.CheckBox
        Me.GrpChk0 = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.RptTypeList = New System.Windows.Forms.ComboBox
        Me.GOButn = New System.Windows.Forms.Button
        Me.PrintButn = New System.Windows.Forms.Button
        Me.ExitButn = New System.Windows.Forms.Button
        Me.PScroll = New System.Windows.Forms.HScrollBar
        Me.ViewPro1 = New AxVIEWPR32Lib.AxViewPro
        Me.GroupBox1.SuspendLayout()
        CType(Me.ViewPro1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Black
        Me.GroupBox1.Controls.Add(Me.CreditCardText)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Controls.Add(Me.SubScrChk)
        Me.GroupBox1.Controls.Add(Me.GrpChk5)
        Me.GroupBox1.Controls.Add(Me.GrpChk4)
        Me.GroupBox1.Controls.Add(Me.GrpChk3)
        Me.GroupBox1.Controls.Add(Me.GrpChk2)
        Me.GroupBox1.Controls.Add(Me.GrpChk1)
        Me.GroupBox1.Controls.Add(Me.GrpChk0)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1005, 88)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Report Parameters"
        '
        'CreditCardText
        '
        Me.CreditCardText.Location = New System.Drawing.Point(858, 43)
        Me.CreditCardText.Name = "CreditCardText"
        Me.CreditCardText.Size = New System.Drawing.Size(138, 22)
        Me.CreditCardText.TabIndex = 11
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Black
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(749, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 17)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Credit Card Data"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Location = New System.Drawing.Point(725, 21)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(3, 65)
        Me.Panel1.TabIndex = 9
        '
        'SubScrChk
        '
        Me.SubScrChk.Location = New System.Drawing.Point(613, 21)
        Me.SubScrChk.Name = "SubScrChk"
        Me.SubScrChk.Size = New System.Drawing.Size(91, 23)
        Me.SubScrChk.TabIndex = 8
        Me.SubScrChk.Text = "Subscriber"
        '
        'GrpChk5
        '
        Me.GrpChk5.Location = New System.Drawing.Point(352, 60)
        Me.GrpChk5.Name = "GrpChk5"
        Me.GrpChk5.Size = New System.Drawing.Size(263, 23)
        Me.GrpChk5.TabIndex = 7
        Me.GrpChk5.Text = "CheckBox1"
        '
        'GrpChk4
        '
        Me.GrpChk4.Location = New System.Drawing.Point(352, 40)
        Me.GrpChk4.Name = "GrpChk4"
        Me.GrpChk4.Size = New System.Drawing.Size(263, 23)
        Me.GrpChk4.TabIndex = 6
        Me.GrpChk4.Text = "CheckBox1"
        '
        'GrpChk3
        '
        Me.GrpChk3.Location = New System.Drawing.Point(352, 20)
        Me.GrpChk3.Name = "GrpChk3"
        Me.GrpChk3.Size = New System.Drawing.Size(263, 23)
        Me.GrpChk3.TabIndex = 5
        Me.GrpChk3.Text = "CheckBox1"
        '
        'GrpChk2
        '
        Me.GrpChk2.Location = New System.Drawing.Point(81, 62)
        Me.GrpChk2.Name = "GrpChk2"
        Me.GrpChk2.Size = New System.Drawing.Size(263, 23)
        Me.GrpChk2.TabIndex = 4
        Me.GrpChk2.Text = "CheckBox1"
        '
        'GrpChk1
        '
        Me.GrpChk1.Location = New System.Drawing.Point(81, 42)
        Me.GrpChk1.Name = "GrpChk1"
        Me.GrpChk1.Size = New System.Drawing.Size(263, 23)
        Me.GrpChk1.TabIndex = 3
        Me.GrpChk1.Text = "CheckBox1"
        '
        'GrpChk0
        '
        Me.GrpChk0.Location = New System.Drawing.Point(81, 22)
        Me.GrpChk0.Name = "GrpChk0"
        Me.GrpChk0.Size = New System.Drawing.Size(263, 23)
        Me.GrpChk0.TabIndex = 2
        Me.GrpChk0.Text = "CheckBox1"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Black
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(12, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 21)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Groups:"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(18, 102)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 21)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Report Type"
        '
        'RptTypeList
        '
        Me.RptTypeList.BackColor = System.Drawing.Color.Silver
        Me.RptTypeList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RptTypeList.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RptTypeList.ForeColor = System.Drawing.Color.Blue
        Me.RptTypeList.Location = New System.Drawing.Point(104, 101)
        Me.RptTypeList.Name = "RptTypeList"
        Me.RptTypeList.Size = New System.Drawing.Size(442, 24)
        Me.RptTypeList.TabIndex = 3
        '
        'GOButn
        '
        Me.GOButn.Location = New System.Drawing.Point(20, 648)
        Me.GOButn.Name = "GOButn"
        Me.GOButn.Size = New System.Drawing.Size(138, 25)
        Me.GOButn.TabIndex = 5
        Me.GOButn.Text = "Run Report"
        '
        'PrintButn
        '
        Me.PrintButn.Location = New System.Drawing.Point(173, 648)
        Me.PrintButn.Name = "PrintButn"
        Me.PrintButn.Size = New System.Drawing.Size(91, 25)
        Me.PrintButn.TabIndex = 6
        Me.PrintButn.Text = "PRINT"
        '
        'ExitButn
        '
        Me.ExitButn.Location = New System.Drawing.Point(918, 652)
        Me.ExitButn.Name = "ExitButn"
        Me.ExitButn.Size = New System.Drawing.Size(79, 31)
        Me.ExitButn.TabIndex = 7
        Me.ExitButn.Text = "EXIT"
        '
        'PScroll
        '
        Me.PScroll.LargeChange = 1
        Me.PScroll.Location = New System.Drawing.Point(289, 640)
        Me.PScroll.Name = "PScroll"
        Me.PScroll.Size = New System.Drawing.Size(472, 19)
        Me.PScroll.TabIndex = 8
        Me.PScroll.Visible = False
        '
        'ViewPro1
        '
        Me.ViewPro1.Enabled = True
        Me.ViewPro1.Location = New System.Drawing.Point(20, 140)
        Me.ViewPro1.Name = "ViewPro1"
        Me.ViewPro1.OcxState = CType(resources.GetObject("ViewPro1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ViewPro1.Size = New System.Drawing.Size(981, 487)
        Me.ViewPro1.TabIndex = 0
        '
        'frmCustReport
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1013, 696)
        Me.Controls.Add(Me.ViewPro1)
        Me.Controls.Add(Me.PScroll)
        Me.Controls.Add(Me.ExitButn)
        Me.Controls.Add(Me.PrintButn)
        Me.Controls.Add(Me.GOButn)
        Me.Controls.Add(Me.RptTypeList)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmCustReport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmCustReport"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.ViewPro1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
