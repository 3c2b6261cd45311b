Partial Class frmSellPKG
    Inherits System.Windows.Forms.Form

    Friend WithEvents ImgMagnify As System.Windows.Forms.PictureBox
    Friend WithEvents mainPicture As System.Windows.Forms.PictureBox
    Friend WithEvents XCHGSeatsList As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents SSFrame1 As System.Windows.Forms.Panel
    Friend WithEvents NowClearButn As System.Windows.Forms.Button
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents SearchButn As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents HiddenSectionNamesList As System.Windows.Forms.ListBox
    Friend WithEvents rebuildOTFButn As System.Windows.Forms.Button
End Class
