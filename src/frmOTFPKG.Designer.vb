<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOTFPKG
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents List1 As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents AddButn As System.Windows.Forms.Button
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents List2 As System.Windows.Forms.ListBox
    Friend WithEvents clrButn As System.Windows.Forms.Button
    Friend WithEvents delButn As System.Windows.Forms.Button
    Friend WithEvents exitButton As System.Windows.Forms.Button
    Friend WithEvents cancelButn As System.Windows.Forms.Button
    Friend WithEvents List1AL As System.Windows.Forms.ListBox
    Friend WithEvents HiddenListPD As System.Windows.Forms.ListBox
    Friend WithEvents HiddenListAL As System.Windows.Forms.ListBox
    Friend WithEvents HiddenList As System.Windows.Forms.ListBox
    Friend WithEvents OTFHidden As System.Windows.Forms.ListBox
    Friend WithEvents List1PD As System.Windows.Forms.ListBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.List1 = New System.Windows.Forms.ListBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.AddButn = New System.Windows.Forms.Button
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.delButn = New System.Windows.Forms.Button
        Me.clrButn = New System.Windows.Forms.Button
        Me.List2 = New System.Windows.Forms.ListBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.exitButton = New System.Windows.Forms.Button
        Me.cancelButn = New System.Windows.Forms.Button
        Me.List1PD = New System.Windows.Forms.ListBox
        Me.List1AL = New System.Windows.Forms.ListBox
        Me.HiddenListPD = New System.Windows.Forms.ListBox
        Me.HiddenListAL = New System.Windows.Forms.ListBox
        Me.HiddenList = New System.Windows.Forms.ListBox
        Me.OTFHidden = New System.Windows.Forms.ListBox
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(459, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Select the Shows/Performances you wish to create a Package from..."
        '
        'List1
        '
        Me.List1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List1.ItemHeight = 16
        Me.List1.Location = New System.Drawing.Point(19, 47)
        Me.List1.Name = "List1"
        Me.List1.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.List1.Size = New System.Drawing.Size(561, 180)
        Me.List1.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(395, 237)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 21)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Then Click"
        '
        'AddButn
        '
        Me.AddButn.Location = New System.Drawing.Point(482, 231)
        Me.AddButn.Name = "AddButn"
        Me.AddButn.Size = New System.Drawing.Size(99, 31)
        Me.AddButn.TabIndex = 3
        Me.AddButn.Text = "Add To Package"
        '
        'RadioButton1
        '
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(22, 235)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(98, 20)
        Me.RadioButton1.TabIndex = 4
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Tag = "0"
        Me.RadioButton1.Text = "Alpha Order"
        '
        'RadioButton2
        '
        Me.RadioButton2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(128, 237)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(181, 20)
        Me.RadioButton2.TabIndex = 5
        Me.RadioButton2.Tag = "1"
        Me.RadioButton2.Text = "Performance Date Order"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GrayText
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.delButn)
        Me.Panel1.Controls.Add(Me.clrButn)
        Me.Panel1.Controls.Add(Me.List2)
        Me.Panel1.Location = New System.Drawing.Point(16, 296)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(569, 238)
        Me.Panel1.TabIndex = 6
        '
        'delButn
        '
        Me.delButn.BackColor = System.Drawing.SystemColors.Control
        Me.delButn.Location = New System.Drawing.Point(431, 204)
        Me.delButn.Name = "delButn"
        Me.delButn.Size = New System.Drawing.Size(133, 31)
        Me.delButn.TabIndex = 5
        Me.delButn.Text = "Remove Selected Show"
        '
        'clrButn
        '
        Me.clrButn.BackColor = System.Drawing.SystemColors.Control
        Me.clrButn.Location = New System.Drawing.Point(3, 204)
        Me.clrButn.Name = "clrButn"
        Me.clrButn.Size = New System.Drawing.Size(133, 31)
        Me.clrButn.TabIndex = 4
        Me.clrButn.Text = "Clear All Additions"
        '
        'List2
        '
        Me.List2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List2.ItemHeight = 16
        Me.List2.Location = New System.Drawing.Point(2, 3)
        Me.List2.Name = "List2"
        Me.List2.Size = New System.Drawing.Size(561, 196)
        Me.List2.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(24, 274)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(459, 21)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "This OTF Package list..."
        '
        'exitButton
        '
        Me.exitButton.BackColor = System.Drawing.SystemColors.Control
        Me.exitButton.Location = New System.Drawing.Point(426, 539)
        Me.exitButton.Name = "exitButton"
        Me.exitButton.Size = New System.Drawing.Size(160, 31)
        Me.exitButton.TabIndex = 8
        Me.exitButton.Text = "Continue On To Select Seats"
        '
        'cancelButn
        '
        Me.cancelButn.BackColor = System.Drawing.SystemColors.Control
        Me.cancelButn.Location = New System.Drawing.Point(17, 539)
        Me.cancelButn.Name = "cancelButn"
        Me.cancelButn.Size = New System.Drawing.Size(83, 31)
        Me.cancelButn.TabIndex = 9
        Me.cancelButn.Text = "Cancel"
        '
        'List1PD
        '
        Me.List1PD.Location = New System.Drawing.Point(45, 31)
        Me.List1PD.Name = "List1PD"
        Me.List1PD.Size = New System.Drawing.Size(93, 4)
        Me.List1PD.TabIndex = 10
        Me.List1PD.Visible = False
        '
        'List1AL
        '
        Me.List1AL.Location = New System.Drawing.Point(141, 32)
        Me.List1AL.Name = "List1AL"
        Me.List1AL.Size = New System.Drawing.Size(93, 4)
        Me.List1AL.TabIndex = 11
        Me.List1AL.Visible = False
        '
        'HiddenListPD
        '
        Me.HiddenListPD.Location = New System.Drawing.Point(239, 31)
        Me.HiddenListPD.Name = "HiddenListPD"
        Me.HiddenListPD.Size = New System.Drawing.Size(93, 4)
        Me.HiddenListPD.TabIndex = 12
        Me.HiddenListPD.Visible = False
        '
        'HiddenListAL
        '
        Me.HiddenListAL.Location = New System.Drawing.Point(343, 31)
        Me.HiddenListAL.Name = "HiddenListAL"
        Me.HiddenListAL.Size = New System.Drawing.Size(93, 4)
        Me.HiddenListAL.TabIndex = 13
        Me.HiddenListAL.Visible = False
        '
        'HiddenList
        '
        Me.HiddenList.Location = New System.Drawing.Point(442, 32)
        Me.HiddenList.Name = "HiddenList"
        Me.HiddenList.Size = New System.Drawing.Size(93, 4)
        Me.HiddenList.TabIndex = 14
        Me.HiddenList.Visible = False
        '
        'OTFHidden
        '
        Me.OTFHidden.Location = New System.Drawing.Point(254, 284)
        Me.OTFHidden.Name = "OTFHidden"
        Me.OTFHidden.Size = New System.Drawing.Size(93, 4)
        Me.OTFHidden.TabIndex = 15
        Me.OTFHidden.Visible = False
        '
        'frmOTFPKG
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(601, 573)
        Me.ControlBox = False
        Me.Controls.Add(Me.OTFHidden)
        Me.Controls.Add(Me.HiddenList)
        Me.Controls.Add(Me.HiddenListAL)
        Me.Controls.Add(Me.HiddenListPD)
        Me.Controls.Add(Me.List1AL)
        Me.Controls.Add(Me.List1PD)
        Me.Controls.Add(Me.cancelButn)
        Me.Controls.Add(Me.exitButton)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.AddButn)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.List1)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmOTFPKG"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "On-The-Fly Package Sale"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
