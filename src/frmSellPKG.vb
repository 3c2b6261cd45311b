Option Strict Off
Option Explicit On

Partial Public Class frmSellPKG
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Shared, so this one field is common to every instance of the form and holds only the
    ''' instance last assigned to it.
    ''' </summary>
    Public Shared Form As frmSellPKG
	
	''' <summary>
	''' VB gives the upper bound, not the length: ten slots, indices 0 to 9.
	''' </summary>
	Dim shiftKeys(9) As Integer
	
	Private lBitmap As System.Drawing.Bitmap
	Private lGraphics As System.Drawing.Graphics
	
	
	''' <summary>
	''' Public Const values are compiled into every caller, so other assemblies that use them must
	''' be rebuilt after a change.
	''' </summary>
	Public Const startingTopOffset As Integer = 0
	Public Const startingLeftOffset As Integer = 10
	Public Const iconWidth As Integer = 12
	Public Const iconHeight As Integer = 14
	
	Dim seatsSelected As Integer
	Dim startedTargets As Integer
	Dim numberOfTargets As Integer
	
	Dim lastShowIndex As Integer
	
	Dim whichSeat As Integer
	''' <summary>
	''' In VB.NET both names take the trailing As Integer, so SeatsSold is an Integer too, not a
	''' Variant.
	''' </summary>
	Dim SeatsSold, SeatsREALLYSold As Integer
	Dim thisQuad As Integer
	Dim lastQuad As Integer
	
	Dim theChartMAX As Integer
	''' <summary>
	''' Twenty-six slots, indices 0 to 25.
	''' </summary>
	Dim theCharts(25) As String
	
	Dim lastSelected As Integer
		
	Dim CatNameText(9) As String
	
	''' <summary>
	''' Decimal keeps money amounts exact, which Double would round in binary.
	''' </summary>
	Dim TheAmountDue As Decimal
	

	Dim currentPrModel As Integer 'allows for the price table model to change
	Dim thisIsGeneralAdmission As Boolean

	
	''' <summary>
	''' Ten slots, 0 to 9, while the named legend pictures run 1 to 9.
	''' </summary>
	Dim lPrLegendImg(9) As PictureBox
    ''' <summary>
    ''' Ten slots, 0 to 9, while the named sold pictures run 1 to 9.
    ''' </summary>
    Dim lSoldIMG(9) As PictureBox
#Region "Windows Form Designer generated code "
	''' <summary>
	''' Controls exist only after InitializeComponent, so any code touching the fields above must
	''' come after this call.
	''' </summary>
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Disposing is False when called from the finalizer, where other managed objects may
		' already be gone and must not be touched.
		If Disposing Then
			' components stays Nothing when the designer adds no component that needs it.
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' Runs in both cases so the base form always releases its window handle.
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
#End Region 
End Class
