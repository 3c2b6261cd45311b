<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCompleteTheSale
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

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CancelButn As System.Windows.Forms.Button
    Friend WithEvents CompleteSaleButn As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents SaleLbl1 As System.Windows.Forms.Label
    Friend WithEvents SaleLbl0 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents nLbl As System.Windows.Forms.Label
    Friend WithEvents DefLbl As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents List1 As System.Windows.Forms.ListBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents txtComment As System.Windows.Forms.TextBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents HistList As System.Windows.Forms.ListBox
    Friend WithEvents GoldCardChk As System.Windows.Forms.CheckBox
    Friend WithEvents GrpChk6 As System.Windows.Forms.CheckBox
    Friend WithEvents GrpChk5 As System.Windows.Forms.CheckBox
    Friend WithEvents GrpChk4 As System.Windows.Forms.CheckBox
    Friend WithEvents GrpChk3 As System.Windows.Forms.CheckBox
    Friend WithEvents GrpChk2 As System.Windows.Forms.CheckBox
    Friend WithEvents GrpChk1 As System.Windows.Forms.CheckBox
    Friend WithEvents SubscrChk As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TheLabel As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCompleteTheSale))
        Me.TheLabel = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Label4 = New System.Windows.Forms.Label
        Me.List1 = New System.Windows.Forms.ListBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.txtComment = New System.Windows.Forms.TextBox
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.Label1 = New System.Windows.Forms.Label
        Me.HistList = New System.Windows.Forms.ListBox
        Me.GoldCardChk = New System.Windows.Forms.CheckBox
        Me.GrpChk6 = New System.Windows.Forms.CheckBox
        Me.GrpChk5 = New System.Windows.Forms.CheckBox
        Me.GrpChk4 = New System.Windows.Forms.CheckBox
        Me.GrpChk3 = New System.Windows.Forms.CheckBox
        Me.GrpChk2 = New System.Windows.Forms.CheckBox
        Me.GrpChk1 = New System.Windows.Forms.CheckBox
        Me.SubscrChk = New System.Windows.Forms.CheckBox
        Me.nLbl = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.DefLbl = New System.Windows.Forms.Label
        Me.CancelButn = New System.Windows.Forms.Button
        Me.CompleteSaleButn = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.SaleLbl1 = New System.Windows.Forms.Label
        Me.SaleLbl0 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TheLabel
        '
        Me.TheLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TheLabel.Location = New System.Drawing.Point(5, 8)
        Me.TheLabel.Name = "TheLabel"
        Me.TheLabel.Size = New System.Drawing.Size(604, 36)
        Me.TheLabel.TabIndex = 0
        Me.TheLabel.Text = "Check the information presented here, then press ""OK"" to complete the sale..."
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Blue
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Location = New System.Drawing.Point(17, 47)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(595, 262)
        Me.Panel1.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.TabControl1)
        Me.Panel2.Controls.Add(Me.nLbl)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Location = New System.Drawing.Point(3, 2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(588, 255)
        Me.Panel2.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(9, 34)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(569, 211)
        Me.TabControl1.TabIndex = 9
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.List1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(561, 185)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Current Sale"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(47, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(421, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Show               Performance                          Seats"
        '
        'List1
        '
        Me.List1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List1.ItemHeight = 14
        Me.List1.Location = New System.Drawing.Point(32, 20)
        Me.List1.Name = "List1"
        Me.List1.Size = New System.Drawing.Size(485, 158)
        Me.List1.TabIndex = 6
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.txtComment)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(561, 185)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Add To Customer Memo"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'txtComment
        '
        Me.txtComment.Location = New System.Drawing.Point(3, 3)
        Me.txtComment.Multiline = True
        Me.txtComment.Name = "txtComment"
        Me.txtComment.Size = New System.Drawing.Size(547, 176)
        Me.txtComment.TabIndex = 6
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label1)
        Me.TabPage3.Controls.Add(Me.HistList)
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
        Me.TabPage3.Size = New System.Drawing.Size(561, 185)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "History"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(243, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(165, 19)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Show Purchase History"
        '
        'HistList
        '
        Me.HistList.FormattingEnabled = True
        Me.HistList.Location = New System.Drawing.Point(246, 25)
        Me.HistList.Name = "HistList"
        Me.HistList.Size = New System.Drawing.Size(297, 147)
        Me.HistList.TabIndex = 16
        '
        'GoldCardChk
        '
        Me.GoldCardChk.AutoSize = True
        Me.GoldCardChk.Location = New System.Drawing.Point(9, 20)
        Me.GoldCardChk.Name = "GoldCardChk"
        Me.GoldCardChk.Size = New System.Drawing.Size(82, 17)
        Me.GoldCardChk.TabIndex = 15
        Me.GoldCardChk.Text = "Golden Age"
        Me.GoldCardChk.UseVisualStyleBackColor = True
        '
        'GrpChk6
        '
        Me.GrpChk6.Location = New System.Drawing.Point(9, 133)
        Me.GrpChk6.Name = "GrpChk6"
        Me.GrpChk6.Size = New System.Drawing.Size(215, 15)
        Me.GrpChk6.TabIndex = 14
        Me.GrpChk6.TabStop = False
        Me.GrpChk6.Text = "GroupText"
        '
        'GrpChk5
        '
        Me.GrpChk5.Location = New System.Drawing.Point(9, 117)
        Me.GrpChk5.Name = "GrpChk5"
        Me.GrpChk5.Size = New System.Drawing.Size(215, 15)
        Me.GrpChk5.TabIndex = 13
        Me.GrpChk5.TabStop = False
        Me.GrpChk5.Text = "GroupText"
        '
        'GrpChk4
        '
        Me.GrpChk4.Location = New System.Drawing.Point(9, 103)
        Me.GrpChk4.Name = "GrpChk4"
        Me.GrpChk4.Size = New System.Drawing.Size(215, 15)
        Me.GrpChk4.TabIndex = 12
        Me.GrpChk4.TabStop = False
        Me.GrpChk4.Text = "GroupText"
        '
        'GrpChk3
        '
        Me.GrpChk3.Location = New System.Drawing.Point(9, 88)
        Me.GrpChk3.Name = "GrpChk3"
        Me.GrpChk3.Size = New System.Drawing.Size(215, 15)
        Me.GrpChk3.TabIndex = 11
        Me.GrpChk3.TabStop = False
        Me.GrpChk3.Text = "GroupText"
        '
        'GrpChk2
        '
        Me.GrpChk2.Location = New System.Drawing.Point(9, 74)
        Me.GrpChk2.Name = "GrpChk2"
        Me.GrpChk2.Size = New System.Drawing.Size(215, 15)
        Me.GrpChk2.TabIndex = 10
        Me.GrpChk2.TabStop = False
        Me.GrpChk2.Text = "GroupText"
        '
        'GrpChk1
        '
        Me.GrpChk1.Location = New System.Drawing.Point(9, 59)
        Me.GrpChk1.Name = "GrpChk1"
        Me.GrpChk1.Size = New System.Drawing.Size(215, 15)
        Me.GrpChk1.TabIndex = 9
        Me.GrpChk1.TabStop = False
        Me.GrpChk1.Text = "GroupText"
        '
        'SubscrChk
        '
        Me.SubscrChk.Location = New System.Drawing.Point(9, 42)
        Me.SubscrChk.Name = "SubscrChk"
        Me.SubscrChk.Size = New System.Drawing.Size(78, 15)
        Me.SubscrChk.TabIndex = 8
        Me.SubscrChk.TabStop = False
        Me.SubscrChk.Text = "Subscriber"
        '
        'nLbl
        '
        Me.nLbl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.nLbl.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nLbl.ForeColor = System.Drawing.Color.Blue
        Me.nLbl.Location = New System.Drawing.Point(63, 9)
        Me.nLbl.Name = "nLbl"
        Me.nLbl.Size = New System.Drawing.Size(374, 19)
        Me.nLbl.TabIndex = 2
        Me.nLbl.Text = "nLbl"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(15, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 23)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "NAME"
        '
        'DefLbl
        '
        Me.DefLbl.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DefLbl.Location = New System.Drawing.Point(105, 312)
        Me.DefLbl.Name = "DefLbl"
        Me.DefLbl.Size = New System.Drawing.Size(406, 18)
        Me.DefLbl.TabIndex = 2
        Me.DefLbl.Text = "DefLbl"
        Me.DefLbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CancelButn
        '
        Me.CancelButn.Location = New System.Drawing.Point(15, 349)
        Me.CancelButn.Name = "CancelButn"
        Me.CancelButn.Size = New System.Drawing.Size(74, 33)
        Me.CancelButn.TabIndex = 3
        Me.CancelButn.Text = "CANCEL"
        '
        'CompleteSaleButn
        '
        Me.CompleteSaleButn.BackColor = System.Drawing.SystemColors.Control
        Me.CompleteSaleButn.Location = New System.Drawing.Point(3, 1)
        Me.CompleteSaleButn.Name = "CompleteSaleButn"
        Me.CompleteSaleButn.Size = New System.Drawing.Size(85, 33)
        Me.CompleteSaleButn.TabIndex = 4
        Me.CompleteSaleButn.Text = "OK"
        Me.CompleteSaleButn.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Lime
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.CompleteSaleButn)
        Me.Panel3.Location = New System.Drawing.Point(536, 344)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(92, 37)
        Me.Panel3.TabIndex = 5
        '
        'SaleLbl1
        '
        Me.SaleLbl1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaleLbl1.Location = New System.Drawing.Point(95, 362)
        Me.SaleLbl1.Name = "SaleLbl1"
        Me.SaleLbl1.Size = New System.Drawing.Size(434, 18)
        Me.SaleLbl1.TabIndex = 6
        Me.SaleLbl1.Text = "Total Amount of Purchase: $"
        Me.SaleLbl1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SaleLbl0
        '
        Me.SaleLbl0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaleLbl0.ForeColor = System.Drawing.Color.Gray
        Me.SaleLbl0.Location = New System.Drawing.Point(94, 344)
        Me.SaleLbl0.Name = "SaleLbl0"
        Me.SaleLbl0.Size = New System.Drawing.Size(434, 18)
        Me.SaleLbl0.TabIndex = 7
        Me.SaleLbl0.Text = "Total Amount of Purchase: $"
        Me.SaleLbl0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Maroon
        Me.Panel4.Location = New System.Drawing.Point(108, 335)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(415, 4)
        Me.Panel4.TabIndex = 8
        '
        'frmCompleteTheSale
        '
        Me.AcceptButton = Me.CompleteSaleButn
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(631, 390)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.SaleLbl0)
        Me.Controls.Add(Me.SaleLbl1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.CancelButn)
        Me.Controls.Add(Me.DefLbl)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TheLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCompleteTheSale"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Complete This Sale..."
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
