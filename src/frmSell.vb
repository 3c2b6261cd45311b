' Holds the designer-side declarations of a Windows Forms form. The constructor builds the control
' tree through InitializeComponent. Dispose releases the designer's component container and then
' hands off to the base Form. Every control is a Friend WithEvents field, so handlers can attach
' with Handles clauses and other code in the same assembly can reach the controls. After the
' designer region come plain form-level state fields, public layout constants, Win32 declarations
' for BitBlt, SendMessage and keybd_event, and a shared reference typed as this form; the fields
' start at their defaults (0, False, Nothing) and keep their values for the form's lifetime.
Option Strict Off
Imports System.Runtime.InteropServices.Marshal
Imports System.Windows.Forms.AxHost
Partial Public Class frmSell
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        ' Base Form construction has to run before InitializeComponent creates child controls and
        ' adds them to this form.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from finalization, where other managed objects
        ' may already be finalized, so the container is only touched on an explicit Dispose.
        If disposing Then
            ' components can be Nothing when the form has no designer components needing a
            ' container, so it is checked before use.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs in both cases, so Form still releases its window handle and disposes
        ' its child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods bind with Handles clauses, and Friend exposes each control
    ''' to other code in the same assembly.
    ''' </summary>
    Friend WithEvents ExitButn As System.Windows.Forms.Button
    Friend WithEvents TheBigList As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents ShowAllChk As System.Windows.Forms.CheckBox
    Friend WithEvents PerfList As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents QuadButn4 As System.Windows.Forms.Button
    Friend WithEvents QuadButn3 As System.Windows.Forms.Button
    Friend WithEvents QuadButn2 As System.Windows.Forms.Button
    Friend WithEvents QuadButn1 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents QLbl As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents mainPicture As System.Windows.Forms.PictureBox
    Friend WithEvents SeatsLbl As System.Windows.Forms.Label
    Friend WithEvents SoldIMG1 As System.Windows.Forms.PictureBox
    Friend WithEvents SoldIMG2 As System.Windows.Forms.PictureBox
    Friend WithEvents SoldIMG4 As System.Windows.Forms.PictureBox
    Friend WithEvents SoldIMG3 As System.Windows.Forms.PictureBox
    Friend WithEvents SoldIMG8 As System.Windows.Forms.PictureBox
    Friend WithEvents SoldIMG7 As System.Windows.Forms.PictureBox
    Friend WithEvents SoldIMG6 As System.Windows.Forms.PictureBox
    Friend WithEvents SoldIMG5 As System.Windows.Forms.PictureBox
    Friend WithEvents SoldIMG9 As System.Windows.Forms.PictureBox
    Friend WithEvents RImg As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PkgIMG As System.Windows.Forms.PictureBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents HouseImg As System.Windows.Forms.PictureBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GImg As System.Windows.Forms.PictureBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents SelectedSeatLbl As System.Windows.Forms.Label
    Friend WithEvents SectionLbl As System.Windows.Forms.Label
    Friend WithEvents SeatsLbl0 As System.Windows.Forms.Label
    Friend WithEvents SeatsLbl1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents PRLegendIMG1 As System.Windows.Forms.PictureBox
    Friend WithEvents PRLegendIMG2 As System.Windows.Forms.PictureBox
    Friend WithEvents PRLegendIMG3 As System.Windows.Forms.PictureBox
    Friend WithEvents PRLegendIMG4 As System.Windows.Forms.PictureBox
    Friend WithEvents PRLegendIMG5 As System.Windows.Forms.PictureBox
    Friend WithEvents PRLegendIMG6 As System.Windows.Forms.PictureBox
    Friend WithEvents PRLegendIMG7 As System.Windows.Forms.PictureBox
    Friend WithEvents PRLegendIMG8 As System.Windows.Forms.PictureBox
    Friend WithEvents PRLegendIMG9 As System.Windows.Forms.PictureBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents SelectedImg As System.Windows.Forms.PictureBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ADAImg As System.Windows.Forms.PictureBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents AOImg As System.Windows.Forms.PictureBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents UAImg As System.Windows.Forms.PictureBox
    Friend WithEvents TabControl3 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents PrintUnsoldButn As System.Windows.Forms.Button
    Friend WithEvents PrintAllButn As System.Windows.Forms.Button
    Friend WithEvents PrintSelectedButn As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents SText As System.Windows.Forms.TextBox
    Friend WithEvents TFOption1 As System.Windows.Forms.RadioButton
    Friend WithEvents TFOption0 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TickOrEnv1 As System.Windows.Forms.RadioButton
    Friend WithEvents TickOrEnv0 As System.Windows.Forms.RadioButton
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ONLYUnprintedChk As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents EText As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents OrderOpt1 As System.Windows.Forms.RadioButton
    Friend WithEvents OrderOpt0 As System.Windows.Forms.RadioButton
    Friend WithEvents SeatList As System.Windows.Forms.ListBox
    Friend WithEvents SeatsLbl2 As System.Windows.Forms.Label
    Friend WithEvents LNameText As System.Windows.Forms.TextBox
    Friend WithEvents FNameText As System.Windows.Forms.TextBox
    Friend WithEvents SubscrChk As System.Windows.Forms.CheckBox
    Friend WithEvents SalesSoFarButn As System.Windows.Forms.Button
    Friend WithEvents paymentButn2 As System.Windows.Forms.Button
    Friend WithEvents paymentButn1 As System.Windows.Forms.Button
    Friend WithEvents paymentButn0 As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents AmountDueLbl As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents RetAllButn As System.Windows.Forms.Button
    Friend WithEvents PRList As System.Windows.Forms.ListBox
    Friend WithEvents ShiftLbl As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents SearchButn As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents AddNewCUstomerButn As System.Windows.Forms.Button
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
#End Region

    
    ''' <summary>
    ''' Starts at 0 until some code assigns it.
    ''' </summary>
    Private FindHisSeatsID As Integer
    ''' <summary>
    ''' VB array declarations give the upper bound, so this holds ten Integers at indices 0 to 9,
    ''' all starting at 0.
    ''' </summary>
    Dim shiftKeys(9) As Integer
    Dim currentPrModel As Integer
    Dim TheAmountDue As Decimal
    Dim seatsSelected As Integer
    Dim numberOfTargets As Integer
    Dim startedTargets As Boolean
    Dim lastShowIndex, lastPerfIndex As Integer
    ''' <summary>
    ''' Ten strings at indices 0 to 9, each Nothing until assigned.
    ''' </summary>
    Private CatNameText(9) As String
	''' <summary>
	''' Win32 combo box message: sent through SendMessage, a nonzero wParam shows the drop-down list
	''' and zero hides it.
	''' </summary>
	Private Const CB_SHOWDROPDOWN As Integer = &H14F

    ''' <summary>
    ''' Declared outside the designer region but still WithEvents, so Handles clauses work on it the
    ''' same way.
    ''' </summary>
    Friend WithEvents TickOrEnv2 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' SeatsSold and SeatsREALLYSold are separate counters, and each starts at 0.
    ''' </summary>
    Private SeatsSold As Integer
    Private SeatsREALLYSold As Integer
    ''' <summary>
    ''' These GDI+ objects are disposable; whoever creates them must dispose them, because the
    ''' Dispose override above only releases the components container.
    ''' </summary>
    Private lBitmap As System.Drawing.Bitmap
    Private lGraphics As System.Drawing.Graphics
    Private formImage As System.Drawing.Bitmap

    ''' <summary>
    ''' Starts False until set.
    ''' </summary>
    Private thisIsGeneralAdmission As Boolean
    ''' <summary>
    ''' Public Const values are fixed at compile time and readable as frmSell.iconWidth and so on
    ''' without a form instance.
    ''' </summary>
    Public Const startingTopOffset As Integer = 0
    Public Const startingLeftOffset As Integer = 10
    Public Const iconWidth As Integer = 12
    Public Const iconHeight As Integer = 14
    ''' <summary>
    ''' Three Integer fields declared on one line, all starting at 0.
    ''' </summary>
    Private whichSeat, lastQuad, thisQuad As Integer
    Private ignoreMouseMove As Boolean
    Private lastSelected As Integer
    ''' <summary>
    ''' Each array has ten slots (indices 0 to 9), each Nothing until assigned, while the matching
    ''' designer picture box fields are numbered 1 to 9.
    ''' </summary>
    Private lPrLegendImg(9) As System.Windows.Forms.PictureBox
    Private lSoldIMG(9) As System.Windows.Forms.PictureBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' ActiveX control hosted through its AxHost-derived interop wrapper, so it depends on that COM
    ''' component being registered on the machine.
    ''' </summary>
    Friend WithEvents AxViewPro1 As AxVIEWPR32Lib.AxViewPro
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents regSalesChkBox As System.Windows.Forms.CheckBox

	''' <summary>
	''' Copies a pixel rectangle from the source device context to the destination, with dwRop
	''' choosing the raster operation; the handles are IntPtr so values from Graphics.GetHdc can be
	''' passed directly and must be released afterwards.
	''' </summary>
	Private Declare Function bitblt Lib "gdi32.dll" Alias "BitBlt" (ByVal hdcDest As IntPtr, ByVal nxDest As Integer, ByVal nyDest As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hdcSrc As IntPtr, ByVal nxSrc As Integer, ByVal nySrc As Integer, ByVal dwRop As Integer) As Long


	''' <summary>
	''' Binds the ANSI entry point; SendMessage is synchronous and returns only after the target
	''' window procedure has handled the message.
	''' </summary>
	Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
	''' <summary>
	''' Injects a synthetic key press or release into the input stream, with dwFlags distinguishing
	''' the two; being Public, it is callable as frmSell.keybd_event.
	''' </summary>
	Public Declare Sub keybd_event Lib "user32" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer)


	''' <summary>
	''' Shared, so there is one reference for the whole class rather than one per instance; it stays
	''' Nothing until some code assigns it.
	''' </summary>
	Public Shared form As frmSell

End Class
