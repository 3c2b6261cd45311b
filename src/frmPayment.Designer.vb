<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPayment
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents OrigLbl As System.Windows.Forms.Label
    Friend WithEvents AmountDueLbl As System.Windows.Forms.Label
    Friend WithEvents HiddenList As System.Windows.Forms.ListBox
    Friend WithEvents DiscFrame As System.Windows.Forms.GroupBox
    Friend WithEvents CouponList As System.Windows.Forms.ComboBox
    Friend WithEvents FixedRadio As System.Windows.Forms.RadioButton
    Friend WithEvents PercentRadio As System.Windows.Forms.RadioButton
    Friend WithEvents DiscText As System.Windows.Forms.TextBox
    Friend WithEvents ApplyButn As System.Windows.Forms.Button
    Friend WithEvents DiscLbl As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CreditTypes As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CardNumberText0 As System.Windows.Forms.TextBox
    Friend WithEvents CardNumberText1 As System.Windows.Forms.TextBox
    Friend WithEvents CardNumberText2 As System.Windows.Forms.TextBox
    Friend WithEvents CardNumberText3 As System.Windows.Forms.TextBox
    Friend WithEvents ClrButn As System.Windows.Forms.Button
    Friend WithEvents SwipeChk As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ExpMonthText As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ExpYearText As System.Windows.Forms.TextBox
    Friend WithEvents CIDLbl As System.Windows.Forms.Label
    Friend WithEvents CIDText As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents CashAmtText As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents CheckAmttext As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents ChkText As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents CreditAmtText As System.Windows.Forms.TextBox
    Friend WithEvents GCLbl As System.Windows.Forms.Label
    Friend WithEvents GCAmtText As System.Windows.Forms.TextBox
    Friend WithEvents GCLbl2 As System.Windows.Forms.Label
    Friend WithEvents GCCardNumText As System.Windows.Forms.TextBox
    Friend WithEvents MailFeeCheck As System.Windows.Forms.CheckBox
    Friend WithEvents FeeLbl As System.Windows.Forms.Label
    Friend WithEvents DonorFrame As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents DonorAmtText As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents DonorCampText As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents OKButn As System.Windows.Forms.Button
    Friend WithEvents CancelButn As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OrigLbl = New System.Windows.Forms.Label()
        Me.AmountDueLbl = New System.Windows.Forms.Label()
        Me.HiddenList = New System.Windows.Forms.ListBox()
        Me.DiscFrame = New System.Windows.Forms.GroupBox()
        Me.CouponList = New System.Windows.Forms.ComboBox()
        Me.FixedRadio = New System.Windows.Forms.RadioButton()
        Me.PercentRadio = New System.Windows.Forms.RadioButton()
        Me.DiscText = New System.Windows.Forms.TextBox()
        Me.ApplyButn = New System.Windows.Forms.Button()
        Me.DiscLbl = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.CreditTypes = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CardNumberText0 = New System.Windows.Forms.TextBox()
        Me.CardNumberText1 = New System.Windows.Forms.TextBox()
        Me.CardNumberText2 = New System.Windows.Forms.TextBox()
        Me.CardNumberText3 = New System.Windows.Forms.TextBox()
        Me.ClrButn = New System.Windows.Forms.Button()
        Me.SwipeChk = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ExpMonthText = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ExpYearText = New System.Windows.Forms.TextBox()
        Me.CIDLbl = New System.Windows.Forms.Label()
        Me.CIDText = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.CashAmtText = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.CheckAmttext = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.ChkText = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.CreditAmtText = New System.Windows.Forms.TextBox()
        Me.GCLbl = New System.Windows.Forms.Label()
        Me.GCAmtText = New System.Windows.Forms.TextBox()
        Me.GCLbl2 = New System.Windows.Forms.Label()
        Me.GCCardNumText = New System.Windows.Forms.TextBox()
        Me.MailFeeCheck = New System.Windows.Forms.CheckBox()
        Me.FeeLbl = New System.Windows.Forms.Label()
        Me.DonorFrame = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.DonorAmtText = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.DonorCampText = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.OKButn = New System.Windows.Forms.Button()
        Me.CancelButn = New System.Windows.Forms.Button()
        Me.DiscFrame.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.DonorFrame.SuspendLayout()
        Me.SuspendLayout()
        '
        'OrigLbl
        '
        Me.OrigLbl.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OrigLbl.Location = New System.Drawing.Point(12, 12)
        Me.OrigLbl.Name = "OrigLbl"
        Me.OrigLbl.Size = New System.Drawing.Size(290, 20)
        Me.OrigLbl.TabIndex = 0
        '
        'AmountDueLbl
        '
        Me.AmountDueLbl.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AmountDueLbl.ForeColor = System.Drawing.Color.Blue
        Me.AmountDueLbl.Location = New System.Drawing.Point(375, 340)
        Me.AmountDueLbl.Name = "AmountDueLbl"
        Me.AmountDueLbl.Size = New System.Drawing.Size(215, 20)
        Me.AmountDueLbl.TabIndex = 1
        Me.AmountDueLbl.Text = "Amount Due"
        '
        'HiddenList
        '
        Me.HiddenList.Location = New System.Drawing.Point(120, 400)
        Me.HiddenList.Name = "HiddenList"
        Me.HiddenList.Size = New System.Drawing.Size(100, 17)
        Me.HiddenList.TabIndex = 2
        Me.HiddenList.Visible = False
        '
        'DiscFrame
        '
        Me.DiscFrame.Controls.Add(Me.CouponList)
        Me.DiscFrame.Controls.Add(Me.FixedRadio)
        Me.DiscFrame.Controls.Add(Me.PercentRadio)
        Me.DiscFrame.Controls.Add(Me.DiscText)
        Me.DiscFrame.Controls.Add(Me.ApplyButn)
        Me.DiscFrame.Controls.Add(Me.DiscLbl)
        Me.DiscFrame.Location = New System.Drawing.Point(12, 40)
        Me.DiscFrame.Name = "DiscFrame"
        Me.DiscFrame.Size = New System.Drawing.Size(290, 135)
        Me.DiscFrame.TabIndex = 3
        Me.DiscFrame.TabStop = False
        Me.DiscFrame.Text = "Discount Coupon Code"
        '
        'CouponList
        '
        Me.CouponList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CouponList.Location = New System.Drawing.Point(10, 20)
        Me.CouponList.Name = "CouponList"
        Me.CouponList.Size = New System.Drawing.Size(160, 21)
        Me.CouponList.TabIndex = 0
        '
        'FixedRadio
        '
        Me.FixedRadio.Checked = True
        Me.FixedRadio.Location = New System.Drawing.Point(10, 48)
        Me.FixedRadio.Name = "FixedRadio"
        Me.FixedRadio.Size = New System.Drawing.Size(130, 20)
        Me.FixedRadio.TabIndex = 1
        Me.FixedRadio.TabStop = True
        Me.FixedRadio.Text = "Fixed Amount"
        '
        'PercentRadio
        '
        Me.PercentRadio.Location = New System.Drawing.Point(150, 48)
        Me.PercentRadio.Name = "PercentRadio"
        Me.PercentRadio.Size = New System.Drawing.Size(130, 20)
        Me.PercentRadio.TabIndex = 2
        Me.PercentRadio.Text = "Percent"
        '
        'DiscText
        '
        Me.DiscText.Location = New System.Drawing.Point(10, 75)
        Me.DiscText.Name = "DiscText"
        Me.DiscText.Size = New System.Drawing.Size(80, 20)
        Me.DiscText.TabIndex = 3
        '
        'ApplyButn
        '
        Me.ApplyButn.Location = New System.Drawing.Point(100, 72)
        Me.ApplyButn.Name = "ApplyButn"
        Me.ApplyButn.Size = New System.Drawing.Size(70, 25)
        Me.ApplyButn.TabIndex = 4
        Me.ApplyButn.Text = "Apply"
        '
        'DiscLbl
        '
        Me.DiscLbl.Location = New System.Drawing.Point(10, 105)
        Me.DiscLbl.Name = "DiscLbl"
        Me.DiscLbl.Size = New System.Drawing.Size(270, 20)
        Me.DiscLbl.TabIndex = 5
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.CreditTypes)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.CardNumberText0)
        Me.Panel1.Controls.Add(Me.CardNumberText1)
        Me.Panel1.Controls.Add(Me.CardNumberText2)
        Me.Panel1.Controls.Add(Me.CardNumberText3)
        Me.Panel1.Controls.Add(Me.ClrButn)
        Me.Panel1.Controls.Add(Me.SwipeChk)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.ExpMonthText)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.ExpYearText)
        Me.Panel1.Controls.Add(Me.CIDLbl)
        Me.Panel1.Controls.Add(Me.CIDText)
        Me.Panel1.Location = New System.Drawing.Point(12, 185)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(290, 200)
        Me.Panel1.TabIndex = 4
        '
        'CreditTypes
        '
        Me.CreditTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CreditTypes.Location = New System.Drawing.Point(8, 8)
        Me.CreditTypes.Name = "CreditTypes"
        Me.CreditTypes.Size = New System.Drawing.Size(239, 21)
        Me.CreditTypes.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 18)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Card Number"
        '
        'CardNumberText0
        '
        Me.CardNumberText0.Location = New System.Drawing.Point(8, 58)
        Me.CardNumberText0.MaxLength = 4
        Me.CardNumberText0.Name = "CardNumberText0"
        Me.CardNumberText0.Size = New System.Drawing.Size(38, 20)
        Me.CardNumberText0.TabIndex = 2
        '
        'CardNumberText1
        '
        Me.CardNumberText1.Location = New System.Drawing.Point(52, 58)
        Me.CardNumberText1.MaxLength = 4
        Me.CardNumberText1.Name = "CardNumberText1"
        Me.CardNumberText1.Size = New System.Drawing.Size(38, 20)
        Me.CardNumberText1.TabIndex = 3
        '
        'CardNumberText2
        '
        Me.CardNumberText2.Location = New System.Drawing.Point(96, 58)
        Me.CardNumberText2.MaxLength = 4
        Me.CardNumberText2.Name = "CardNumberText2"
        Me.CardNumberText2.Size = New System.Drawing.Size(38, 20)
        Me.CardNumberText2.TabIndex = 4
        '
        'CardNumberText3
        '
        Me.CardNumberText3.Location = New System.Drawing.Point(140, 58)
        Me.CardNumberText3.MaxLength = 4
        Me.CardNumberText3.Name = "CardNumberText3"
        Me.CardNumberText3.Size = New System.Drawing.Size(38, 20)
        Me.CardNumberText3.TabIndex = 5
        '
        'ClrButn
        '
        Me.ClrButn.Location = New System.Drawing.Point(190, 56)
        Me.ClrButn.Name = "ClrButn"
        Me.ClrButn.Size = New System.Drawing.Size(67, 25)
        Me.ClrButn.TabIndex = 10
        Me.ClrButn.Text = "Clear"
        '
        'SwipeChk
        '
        Me.SwipeChk.ForeColor = System.Drawing.Color.Blue
        Me.SwipeChk.Location = New System.Drawing.Point(8, 88)
        Me.SwipeChk.Name = "SwipeChk"
        Me.SwipeChk.Size = New System.Drawing.Size(150, 18)
        Me.SwipeChk.TabIndex = 11
        Me.SwipeChk.Text = "CARD SWIPE"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 112)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(105, 18)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Expiration Date"
        '
        'ExpMonthText
        '
        Me.ExpMonthText.Location = New System.Drawing.Point(8, 132)
        Me.ExpMonthText.MaxLength = 2
        Me.ExpMonthText.Name = "ExpMonthText"
        Me.ExpMonthText.Size = New System.Drawing.Size(24, 20)
        Me.ExpMonthText.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(34, 134)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(10, 15)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "/"
        '
        'ExpYearText
        '
        Me.ExpYearText.Location = New System.Drawing.Point(46, 132)
        Me.ExpYearText.MaxLength = 2
        Me.ExpYearText.Name = "ExpYearText"
        Me.ExpYearText.Size = New System.Drawing.Size(24, 20)
        Me.ExpYearText.TabIndex = 7
        '
        'CIDLbl
        '
        Me.CIDLbl.Location = New System.Drawing.Point(130, 112)
        Me.CIDLbl.Name = "CIDLbl"
        Me.CIDLbl.Size = New System.Drawing.Size(140, 15)
        Me.CIDLbl.TabIndex = 14
        Me.CIDLbl.Text = "Card Security Code"
        Me.CIDLbl.Visible = False
        '
        'CIDText
        '
        Me.CIDText.Location = New System.Drawing.Point(130, 132)
        Me.CIDText.MaxLength = 4
        Me.CIDText.Name = "CIDText"
        Me.CIDText.Size = New System.Drawing.Size(45, 20)
        Me.CIDText.TabIndex = 8
        Me.CIDText.Visible = False
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(310, 48)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(110, 18)
        Me.Label21.TabIndex = 20
        Me.Label21.Text = "CASH"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CashAmtText
        '
        Me.CashAmtText.Location = New System.Drawing.Point(425, 45)
        Me.CashAmtText.Name = "CashAmtText"
        Me.CashAmtText.Size = New System.Drawing.Size(75, 20)
        Me.CashAmtText.TabIndex = 5
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(310, 78)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(110, 18)
        Me.Label22.TabIndex = 21
        Me.Label22.Text = "CHECK"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CheckAmttext
        '
        Me.CheckAmttext.Location = New System.Drawing.Point(425, 75)
        Me.CheckAmttext.Name = "CheckAmttext"
        Me.CheckAmttext.Size = New System.Drawing.Size(75, 20)
        Me.CheckAmttext.TabIndex = 6
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(310, 108)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(110, 18)
        Me.Label25.TabIndex = 22
        Me.Label25.Text = "CHECK#"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ChkText
        '
        Me.ChkText.Location = New System.Drawing.Point(425, 105)
        Me.ChkText.Name = "ChkText"
        Me.ChkText.Size = New System.Drawing.Size(165, 20)
        Me.ChkText.TabIndex = 7
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(310, 138)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(110, 18)
        Me.Label23.TabIndex = 23
        Me.Label23.Text = "CREDIT CARD"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CreditAmtText
        '
        Me.CreditAmtText.Location = New System.Drawing.Point(425, 135)
        Me.CreditAmtText.Name = "CreditAmtText"
        Me.CreditAmtText.Size = New System.Drawing.Size(75, 20)
        Me.CreditAmtText.TabIndex = 8
        '
        'GCLbl
        '
        Me.GCLbl.Location = New System.Drawing.Point(310, 168)
        Me.GCLbl.Name = "GCLbl"
        Me.GCLbl.Size = New System.Drawing.Size(110, 18)
        Me.GCLbl.TabIndex = 24
        Me.GCLbl.Text = "GIFT CARD"
        Me.GCLbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GCAmtText
        '
        Me.GCAmtText.Location = New System.Drawing.Point(425, 165)
        Me.GCAmtText.Name = "GCAmtText"
        Me.GCAmtText.Size = New System.Drawing.Size(75, 20)
        Me.GCAmtText.TabIndex = 9
        '
        'GCLbl2
        '
        Me.GCLbl2.Location = New System.Drawing.Point(310, 198)
        Me.GCLbl2.Name = "GCLbl2"
        Me.GCLbl2.Size = New System.Drawing.Size(110, 18)
        Me.GCLbl2.TabIndex = 25
        Me.GCLbl2.Text = "CARD#"
        Me.GCLbl2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GCCardNumText
        '
        Me.GCCardNumText.Location = New System.Drawing.Point(425, 195)
        Me.GCCardNumText.Name = "GCCardNumText"
        Me.GCCardNumText.Size = New System.Drawing.Size(165, 20)
        Me.GCCardNumText.TabIndex = 10
        '
        'MailFeeCheck
        '
        Me.MailFeeCheck.Location = New System.Drawing.Point(425, 225)
        Me.MailFeeCheck.Name = "MailFeeCheck"
        Me.MailFeeCheck.Size = New System.Drawing.Size(165, 20)
        Me.MailFeeCheck.TabIndex = 11
        Me.MailFeeCheck.Text = "Waive Mailing Fee"
        '
        'FeeLbl
        '
        Me.FeeLbl.Location = New System.Drawing.Point(310, 252)
        Me.FeeLbl.Name = "FeeLbl"
        Me.FeeLbl.Size = New System.Drawing.Size(280, 18)
        Me.FeeLbl.TabIndex = 26
        '
        'DonorFrame
        '
        Me.DonorFrame.Controls.Add(Me.Label10)
        Me.DonorFrame.Controls.Add(Me.DonorAmtText)
        Me.DonorFrame.Controls.Add(Me.Label11)
        Me.DonorFrame.Controls.Add(Me.DonorCampText)
        Me.DonorFrame.Location = New System.Drawing.Point(310, 275)
        Me.DonorFrame.Name = "DonorFrame"
        Me.DonorFrame.Size = New System.Drawing.Size(280, 52)
        Me.DonorFrame.TabIndex = 12
        Me.DonorFrame.Visible = False
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(0, 4)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(110, 18)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Donation"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DonorAmtText
        '
        Me.DonorAmtText.Location = New System.Drawing.Point(115, 2)
        Me.DonorAmtText.Name = "DonorAmtText"
        Me.DonorAmtText.Size = New System.Drawing.Size(75, 20)
        Me.DonorAmtText.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(0, 28)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(110, 18)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "Campaign #"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DonorCampText
        '
        Me.DonorCampText.Location = New System.Drawing.Point(115, 26)
        Me.DonorCampText.Name = "DonorCampText"
        Me.DonorCampText.Size = New System.Drawing.Size(75, 20)
        Me.DonorCampText.TabIndex = 1
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(310, 340)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(60, 20)
        Me.Label20.TabIndex = 27
        Me.Label20.Text = "TOTAL"
        '
        'OKButn
        '
        Me.OKButn.Location = New System.Drawing.Point(505, 392)
        Me.OKButn.Name = "OKButn"
        Me.OKButn.Size = New System.Drawing.Size(85, 36)
        Me.OKButn.TabIndex = 13
        Me.OKButn.Text = "OK"
        '
        'CancelButn
        '
        Me.CancelButn.Location = New System.Drawing.Point(12, 392)
        Me.CancelButn.Name = "CancelButn"
        Me.CancelButn.Size = New System.Drawing.Size(85, 36)
        Me.CancelButn.TabIndex = 14
        Me.CancelButn.Text = "CANCEL"
        '
        'frmPayment
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(602, 440)
        Me.ControlBox = False
        Me.Controls.Add(Me.OrigLbl)
        Me.Controls.Add(Me.AmountDueLbl)
        Me.Controls.Add(Me.HiddenList)
        Me.Controls.Add(Me.DiscFrame)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.CashAmtText)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.CheckAmttext)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.ChkText)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.CreditAmtText)
        Me.Controls.Add(Me.GCLbl)
        Me.Controls.Add(Me.GCAmtText)
        Me.Controls.Add(Me.GCLbl2)
        Me.Controls.Add(Me.GCCardNumText)
        Me.Controls.Add(Me.MailFeeCheck)
        Me.Controls.Add(Me.FeeLbl)
        Me.Controls.Add(Me.DonorFrame)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.OKButn)
        Me.Controls.Add(Me.CancelButn)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmPayment"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Payment"
        Me.DiscFrame.ResumeLayout(False)
        Me.DiscFrame.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.DonorFrame.ResumeLayout(False)
        Me.DonorFrame.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
