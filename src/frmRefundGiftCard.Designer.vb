<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRefundGiftCard
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CardAmtText As System.Windows.Forms.TextBox
    Friend WithEvents Reductiontext As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GOButn As System.Windows.Forms.Button
    Friend WithEvents EXITButn As System.Windows.Forms.Button
    Friend WithEvents GCardNumTxt As System.Windows.Forms.TextBox
    Friend WithEvents CancelButn As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRefundGiftCard))
        Me.Label1 = New System.Windows.Forms.Label
        Me.GCardNumTxt = New System.Windows.Forms.TextBox
        Me.CardAmtText = New System.Windows.Forms.TextBox
        Me.Reductiontext = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.GOButn = New System.Windows.Forms.Button
        Me.EXITButn = New System.Windows.Forms.Button
        Me.CancelButn = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(44, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(189, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Enter the Gift Card Number"
        '
        'GCardNumTxt
        '
        Me.GCardNumTxt.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GCardNumTxt.Location = New System.Drawing.Point(234, 27)
        Me.GCardNumTxt.Name = "GCardNumTxt"
        Me.GCardNumTxt.Size = New System.Drawing.Size(165, 22)
        Me.GCardNumTxt.TabIndex = 1
        '
        'CardAmtText
        '
        Me.CardAmtText.Enabled = False
        Me.CardAmtText.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CardAmtText.Location = New System.Drawing.Point(638, 27)
        Me.CardAmtText.Name = "CardAmtText"
        Me.CardAmtText.Size = New System.Drawing.Size(93, 22)
        Me.CardAmtText.TabIndex = 2
        '
        'Reductiontext
        '
        Me.Reductiontext.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Reductiontext.Location = New System.Drawing.Point(639, 63)
        Me.Reductiontext.Name = "Reductiontext"
        Me.Reductiontext.Size = New System.Drawing.Size(93, 22)
        Me.Reductiontext.TabIndex = 3
        Me.Reductiontext.Text = "0"
        Me.Reductiontext.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(463, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(176, 18)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Reduce the Gift Card By  $"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(622, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(13, 18)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "$"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(450, 27)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(171, 23)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "Find Current Amount on Card"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Blue
        Me.Panel1.Location = New System.Drawing.Point(36, 94)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(683, 3)
        Me.Panel1.TabIndex = 7
        '
        'GOButn
        '
        Me.GOButn.BackColor = System.Drawing.SystemColors.Control
        Me.GOButn.ForeColor = System.Drawing.Color.Black
        Me.GOButn.Location = New System.Drawing.Point(678, 114)
        Me.GOButn.Name = "GOButn"
        Me.GOButn.Size = New System.Drawing.Size(41, 28)
        Me.GOButn.TabIndex = 25
        Me.GOButn.Text = "GO"
        Me.GOButn.UseVisualStyleBackColor = False
        '
        'EXITButn
        '
        Me.EXITButn.BackColor = System.Drawing.SystemColors.Control
        Me.EXITButn.ForeColor = System.Drawing.Color.Black
        Me.EXITButn.Location = New System.Drawing.Point(648, 159)
        Me.EXITButn.Name = "EXITButn"
        Me.EXITButn.Size = New System.Drawing.Size(71, 28)
        Me.EXITButn.TabIndex = 26
        Me.EXITButn.Text = "EXIT"
        Me.EXITButn.UseVisualStyleBackColor = False
        '
        'CancelButn
        '
        Me.CancelButn.Location = New System.Drawing.Point(228, 122)
        Me.CancelButn.Name = "CancelButn"
        Me.CancelButn.Size = New System.Drawing.Size(85, 28)
        Me.CancelButn.TabIndex = 27
        Me.CancelButn.Text = "Cancel"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(33, 122)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(189, 38)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "Use this CANCEL button to cancel this card; you may then re-sell this card..."
        '
        'frmRefundGiftCard
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(753, 206)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.GOButn)
        Me.Controls.Add(Me.CancelButn)
        Me.Controls.Add(Me.EXITButn)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Reductiontext)
        Me.Controls.Add(Me.CardAmtText)
        Me.Controls.Add(Me.GCardNumTxt)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRefundGiftCard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Reduce the Value or Refund a Gift Card"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
