Partial Class frmLabels
    Inherits System.Windows.Forms.Form

    Friend WithEvents cbWithOutSale As System.Windows.Forms.CheckBox
    Friend WithEvents pgLbl As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Dim gStartDate As Date

    Dim gEndDate As Date
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents useSALChk As System.Windows.Forms.CheckBox
    Friend WithEvents chkBoxALLCAPS As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Dim wasReport As Boolean = False

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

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

    Friend WithEvents ExitButn As System.Windows.Forms.Button
    Friend WithEvents PrintButn As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents ByZipCheck As System.Windows.Forms.CheckBox
    Friend WithEvents Option10 As System.Windows.Forms.RadioButton
    Friend WithEvents Option11 As System.Windows.Forms.RadioButton
    Friend WithEvents Option12 As System.Windows.Forms.RadioButton
    Friend WithEvents Option13 As System.Windows.Forms.RadioButton
    Friend WithEvents ZipList As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GOption10 As System.Windows.Forms.RadioButton
    Friend WithEvents GOption11 As System.Windows.Forms.RadioButton
    Friend WithEvents GOption12 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GOption22 As System.Windows.Forms.RadioButton
    Friend WithEvents GOption21 As System.Windows.Forms.RadioButton
    Friend WithEvents GOption20 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GOption32 As System.Windows.Forms.RadioButton
    Friend WithEvents GOption31 As System.Windows.Forms.RadioButton
    Friend WithEvents GOption30 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GOption42 As System.Windows.Forms.RadioButton
    Friend WithEvents GOption41 As System.Windows.Forms.RadioButton
    Friend WithEvents GOption40 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GOption52 As System.Windows.Forms.RadioButton
    Friend WithEvents GOption51 As System.Windows.Forms.RadioButton
    Friend WithEvents GOption50 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GOption62 As System.Windows.Forms.RadioButton
    Friend WithEvents GOption61 As System.Windows.Forms.RadioButton
    Friend WithEvents GOption60 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents GOption72 As System.Windows.Forms.RadioButton
    Friend WithEvents GOption71 As System.Windows.Forms.RadioButton
    Friend WithEvents GOption70 As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents showList As System.Windows.Forms.ListBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents ProjList As System.Windows.Forms.ListBox
    Friend WithEvents HScroll1 As System.Windows.Forms.HScrollBar
    Friend WithEvents ViewPro1 As AxVIEWPR32Lib.AxViewPro
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TFOption1 As System.Windows.Forms.RadioButton
    Friend WithEvents TFOption0 As System.Windows.Forms.RadioButton
    Friend WithEvents TFOption3 As System.Windows.Forms.RadioButton
    Friend WithEvents TFOption2 As System.Windows.Forms.RadioButton
    Friend WithEvents YTDCheck As System.Windows.Forms.CheckBox
    Friend WithEvents TFOption5 As System.Windows.Forms.RadioButton
    Friend WithEvents TFOption4 As System.Windows.Forms.RadioButton
    Friend WithEvents ETime As System.Windows.Forms.TextBox
    Friend WithEvents STime As System.Windows.Forms.TextBox
    Friend WithEvents Endtext As System.Windows.Forms.TextBox
    Friend WithEvents Begintext As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TFOption6 As System.Windows.Forms.RadioButton

    Friend WithEvents PrintAllButn As System.Windows.Forms.Button
    Friend WithEvents btnNewCustLabels As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
End Class
