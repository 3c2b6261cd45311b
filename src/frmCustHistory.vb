' Declares a Windows Forms form whose controls (labels, text boxes, radio buttons, list boxes,
' panels, buttons and an ActiveX viewer) are exposed as Friend WithEvents fields, so event
' handlers can bind to them through Handles clauses. Integer constants name six distinct sort
' modes numbered 1 through 6, alongside a separate offset constant. The constructor runs
' InitializeComponent, and Dispose releases the component container before handing off to the base
' form. Option Strict Off allows late binding and implicit narrowing conversions, while Option
' Explicit On still requires every variable to be declared.
Option Strict Off
Option Explicit On

Partial Public Class frmCustHistory
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container for non-visual components owned by the form; Dispose releases it only when it is
    ''' not Nothing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents means that assigning a new control to one of these fields moves any
    ''' Handles-clause handlers onto the new instance automatically; Friend lets other code in the
    ''' same assembly reach each control directly.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Infotext0 As System.Windows.Forms.TextBox
    Friend WithEvents Infotext1 As System.Windows.Forms.TextBox
    Friend WithEvents Infotext2 As System.Windows.Forms.TextBox
    Friend WithEvents Infotext3 As System.Windows.Forms.TextBox
    Friend WithEvents Infotext4 As System.Windows.Forms.TextBox
    Friend WithEvents Infotext5 As System.Windows.Forms.TextBox
    Friend WithEvents Infotext6 As System.Windows.Forms.TextBox
    Friend WithEvents Infotext9 As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents EXITButn As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents SortByOpt0 As System.Windows.Forms.RadioButton
    Friend WithEvents SortByOpt1 As System.Windows.Forms.RadioButton
    Friend WithEvents SortByOpt2 As System.Windows.Forms.RadioButton
    Friend WithEvents SortByOpt3 As System.Windows.Forms.RadioButton
    Friend WithEvents SortByOpt4 As System.Windows.Forms.RadioButton
    Friend WithEvents SortByOpt5 As System.Windows.Forms.RadioButton
    Friend WithEvents CardNumText As System.Windows.Forms.TextBox
    Friend WithEvents ExpText As System.Windows.Forms.TextBox
    Friend WithEvents EraseButn As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ReFrame As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GCAmount As System.Windows.Forms.TextBox
    Friend WithEvents GCNumber As System.Windows.Forms.TextBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents RefText As System.Windows.Forms.TextBox
    Friend WithEvents RefLbl As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents GOButn As System.Windows.Forms.Button
    Friend WithEvents CustFrame As System.Windows.Forms.Panel
    Friend WithEvents HCardNumText As System.Windows.Forms.TextBox
    Friend WithEvents HList As System.Windows.Forms.ListBox
    Friend WithEvents ReprintGiftCard As System.Windows.Forms.Button
    Friend WithEvents ReprintButn As System.Windows.Forms.Button
    Friend WithEvents PrintAllButn As System.Windows.Forms.Button
    Friend WithEvents rbRCPT0 As System.Windows.Forms.RadioButton
    Friend WithEvents rbRCPT1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbRCPT2 As System.Windows.Forms.RadioButton
    Friend WithEvents List1 As System.Windows.Forms.ListBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RBSelect1 As System.Windows.Forms.RadioButton
    Friend WithEvents RBSelect As System.Windows.Forms.RadioButton
    Friend WithEvents completeHistChk As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents txtCheckNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    ''' <summary>
    ''' An ActiveX control reached through an Ax interop wrapper, hosted like an ordinary Windows
    ''' Forms control.
    ''' </summary>
    Friend WithEvents AxViewPro1 As AxVIEWPR32Lib.AxViewPro
    Friend WithEvents Button2 As System.Windows.Forms.Button

    ''' <summary>
    ''' Fixed offset value of 200, kept apart from the sort-mode numbers below.
    ''' </summary>
    Const ServiceChargeOffset As Integer = 200
    ''' <summary>
    ''' Sort-mode codes run 1 to 6 with no gaps or duplicates, so a single comparison against one
    ''' constant identifies exactly one mode.
    ''' </summary>
    Const byTime As Integer = 1
    Const byStatus As Integer = 2
    Const bySeat As Integer = 3
    Const byShow As Integer = 4
    Const byPerformance As Integer = 5
    Const byAmount As Integer = 6

    ''' <summary>
    ''' InitializeComponent must run before any code touches the control fields, because they stay
    ''' Nothing until it assigns them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, so the component container is
        ' released only then; the Nothing check covers a form that never created a container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on every path, including when components is Nothing, so the form's
        ' own resources are released either way.
        MyBase.Dispose(disposing)
    End Sub

End Class
