' Windows Forms window that keeps report accumulators at class level, so every method of the class
' sees the same running totals. The two-dimensional arrays of 31 by 10 cells and the
' one-dimensional arrays of 31 cells share their first index. One value of that index therefore
' picks matching rows across sales, amounts, counts, discounts and the per-row integer and
' service-charge arrays. The constructor builds the controls through InitializeComponent, and
' Dispose releases the components container. The date range, type string and warning flag fields
' keep their values between calls until something overwrites them.
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' VB array bounds are inclusive, so (30, 9) gives indices 0 to 30 by 0 to 9. That makes 31 ×
    ''' 10 = 310 Decimal cells, all starting at zero.
    ''' </summary>
    Dim tSales(30, 9) As Decimal
    Dim AmountThisSeat(30, 9) As Decimal
    Dim theCounts(30, 9) As Integer
    ''' <summary>
    ''' Same first-index range of 0 to 30 as the two-dimensional arrays, giving 31 Integer cells,
    ''' all starting at zero.
    ''' </summary>
    Dim tHouse(30) As Integer
    Dim tComp(30) As Integer
    Dim tReserved(30) As Integer
    Dim tGold(30) As Integer
    Private GiftCardRedemption As Decimal
    Private GiftCardRedemptionT As Decimal
    Dim glbRefundAmt As Decimal


    Dim tDisc(30, 9) As Decimal
    Dim tSCharge(30) As Decimal

    ''' <summary>
    ''' Upper bound 11 gives 12 Decimal slots, and the Integer array below with bound 3 has 4 slots.
    ''' </summary>
    Dim theMoneySums(11) As Decimal
    Dim theOtherSums(3) As Integer

    Dim gStartDate As Date
    Dim gEndDate As Date
    Dim glbwhichType As String

    Dim lsum As Decimal

    Dim whichKind As String

    Dim putWarning As Boolean

    ''' <summary>
    ''' One show's tender totals in doSettlementReport, kept in a Hashtable by show. A Structure,
    ''' so that assigning Nothing clears the fields.
    ''' </summary>
    Structure myStruct
        Dim Cash, check, GCard, CCVisa, CCDisc, CCMC, CCAMEX, CCOther As Decimal
    End Structure

    ''' <summary>
    ''' Being Shared, this one slot serves every instance of the class, and it stays Nothing until
    ''' some code assigns a form to it.
    ''' </summary>
    Public Shared form As frmReport

    Private Const TIME_ZONE_ID_UNKNOWN As Long = 1
    Private Const TIME_ZONE_ID_STANDARD As Long = 1
    Private Const TIME_ZONE_ID_DAYLIGHT As Long = 2
    Private Const TIME_ZONE_ID_INVALID As Long = -1

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only a call with disposing True releases the components container, so a call with False
        ' leaves those managed objects alone. The base class is disposed in both cases, after this
        ' step.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind event procedures to these controls. Each field stays
    ''' Nothing until the designer code assigns it.
    ''' </summary>
    Friend WithEvents chkWithLogo As System.Windows.Forms.CheckBox
    Friend WithEvents txtLogo As System.Windows.Forms.TextBox
    Friend WithEvents btnLogo As System.Windows.Forms.Button
    Friend WithEvents OFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents AxViewPro1 As AxVIEWPR32Lib.AxViewPro
    Friend WithEvents cboxPerformances As System.Windows.Forms.ComboBox
    Friend WithEvents lblPerf As System.Windows.Forms.Label
    Friend WithEvents zoomIN As System.Windows.Forms.Button
    Friend WithEvents ZoomOUT As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Endtext As System.Windows.Forms.TextBox
    Friend WithEvents Begintext As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents YTDCheck As System.Windows.Forms.CheckBox
    Friend WithEvents UseAllCheck As System.Windows.Forms.CheckBox
    Friend WithEvents VerisignChk As System.Windows.Forms.CheckBox
    Friend WithEvents GCFrame As System.Windows.Forms.GroupBox
    Friend WithEvents GCOption0 As System.Windows.Forms.RadioButton
    Friend WithEvents GCOption1 As System.Windows.Forms.RadioButton
    Friend WithEvents GCOption2 As System.Windows.Forms.RadioButton
    Friend WithEvents TFOption6 As System.Windows.Forms.RadioButton
    Friend WithEvents TFOption5 As System.Windows.Forms.RadioButton
    Friend WithEvents TFOption4 As System.Windows.Forms.RadioButton
    Friend WithEvents TFOption3 As System.Windows.Forms.RadioButton
    Friend WithEvents TFOption2 As System.Windows.Forms.RadioButton
    Friend WithEvents TFOption1 As System.Windows.Forms.RadioButton
    Friend WithEvents TFOption0 As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents RptTypeList As System.Windows.Forms.ComboBox
    Friend WithEvents ShowNamesList As System.Windows.Forms.ComboBox
    Friend WithEvents ExitButn As System.Windows.Forms.Button
    Friend WithEvents GOButn As System.Windows.Forms.Button
    Friend WithEvents PrintButn As System.Windows.Forms.Button
    Friend WithEvents PScroll As System.Windows.Forms.HScrollBar
    Friend WithEvents PageLbl As System.Windows.Forms.Label
    Friend WithEvents IncludeArchCheck As System.Windows.Forms.CheckBox
    Friend WithEvents STime As System.Windows.Forms.TextBox
    Friend WithEvents ETime As System.Windows.Forms.TextBox

End Class
