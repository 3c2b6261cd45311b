Partial Class frmSell
    Inherits System.Windows.Forms.Form

    Friend WithEvents FindAllSeatsButn As System.Windows.Forms.Button
    Friend WithEvents NowClearButn As System.Windows.Forms.Button
    Friend WithEvents CnvertReturnSeatsButn As System.Windows.Forms.Button
    Friend WithEvents XchgLbl As System.Windows.Forms.Label
    Friend WithEvents ExchangeButn As System.Windows.Forms.Button
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents UnSelectAllButn As System.Windows.Forms.Button
    Friend WithEvents CnvrtShape As System.Windows.Forms.Panel
    Friend WithEvents HiddenSectionNamesList As System.Windows.Forms.ListBox
    Friend WithEvents PrtScrnButn As System.Windows.Forms.Button
    Friend WithEvents AmtDueFrame As System.Windows.Forms.Panel
    Friend WithEvents RefreshButn As System.Windows.Forms.Button
    Friend WithEvents SSFrame1 As System.Windows.Forms.Panel
    Friend WithEvents ShowNamesList As System.Windows.Forms.ComboBox
    Friend WithEvents CompIMG As System.Windows.Forms.PictureBox
    Friend WithEvents ImgMagnify As System.Windows.Forms.PictureBox
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents FSBkgrn As System.Windows.Forms.Panel
    Friend WithEvents IncludeInternetChk As System.Windows.Forms.CheckBox
    Friend WithEvents List1 As System.Windows.Forms.ListBox
    Friend WithEvents XCHGSeatsList As System.Windows.Forms.TextBox
End Class
