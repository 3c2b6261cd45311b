' Helpers for the label form that set which buttons are usable and lay out report pages on
' ViewPro1. TopOfPage writes three centered heading lines from the current page top and leaves
' CurrentY below them. PageNumbering takes HScroll1.Maximum as the page count, so that value must
' already hold the last page number when it is called.
Option Strict Off
Option Explicit On
Partial Public Class frmLabels
    Inherits System.Windows.Forms.Form

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged, CheckBox1.CheckedChanged
        ' Button1 and Button2 are enabled only on the first four tabs.
        If TabControl1.SelectedTab Is TabPage1 Or TabControl1.SelectedTab Is TabPage2 Or TabControl1.SelectedTab Is TabPage3 Or TabControl1.SelectedTab Is TabPage4 Then
            Button2.Enabled = True
            Button1.Enabled = True
        Else
            Button2.Enabled = False
            Button1.Enabled = False
        End If

        ' This runs after the tab test, so a checked CheckBox1 disables Button2 even on those
        ' tabs.
        If CheckBox1.Checked Then
            Button2.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' The label text in upper case when "Print as ALL CAPs" is checked, else as it is.
    ''' </summary>
    Function myCaps(ByVal s As String) As String
        If chkBoxALLCAPS.Checked Then Return UCase(s)
        Return s
    End Function
    Public Sub TopOfPage(ByVal Title As String)
        ViewPro1.CurrentX = 0
        ViewPro1.CurrentY = 0
        ViewPro1.FontName = VIEWPR32Lib.enumFontName.epvArial
        ViewPro1.FontSize = 20
        ViewPro1.FontBold = True
        ViewPro1.FontItalic = False
        ViewPro1.CalcTextWidth = "Ticket Selling Software"
        ' The text is centred using the width CalcTextWidth leaves in ObjectWidth, less the left
        ' margin. For example, PageWidth 12000, width 4000 and margin 1000 give 6000 - 2000 - 1000
        ' = 3000.
        ViewPro1.CurrentX = CInt((ViewPro1.PageWidth / 2) - (ViewPro1.ObjectWidth / 2) - ViewPro1.MarginLeft)
        ViewPro1.Text = "Ticket Selling Software"
        ' Each 20-point line moves down 450 units. The 10-point date line below moves 250.
        ViewPro1.CurrentY = ViewPro1.CurrentY + 450

        ViewPro1.CalcTextWidth = Title
        ViewPro1.CurrentX = CInt((ViewPro1.PageWidth / 2) - (ViewPro1.ObjectWidth / 2) - ViewPro1.MarginLeft)
        ViewPro1.Text = Title
        ViewPro1.CurrentY = ViewPro1.CurrentY + 450

        Dim Date1 As String

        Date1 = "As of " & Format(Now, "MM/dd/yyyy")
        ViewPro1.FontSize = 10
        ViewPro1.FontBold = True
        ViewPro1.FontItalic = False
        ViewPro1.CalcTextWidth = Date1
        ViewPro1.CurrentX = CInt((ViewPro1.PageWidth / 2) - (ViewPro1.ObjectWidth / 2) - ViewPro1.MarginLeft)
        ViewPro1.Text = Date1
        ViewPro1.CurrentY = ViewPro1.CurrentY + 250
    End Sub

    ' quick and dirty page numbering
    Public Sub PageNumbering()
        Dim I As Integer

        ViewPro1.FontSize = 8
        ViewPro1.FontBold = False
        ViewPro1.FontItalic = False
        ViewPro1.ObjectAlign = VIEWPR32Lib.enumObjectAlign.epvRight

        ' When Maximum is 0 the loop does not run, so no footers are written.
        For I = 1 To HScroll1.Maximum
            ViewPro1.StartOverlay(CShort(I))
            ViewPro1.Footer = "Page: " & I & " of " & HScroll1.Maximum & "||" & Format(Now, "MM/dd/yy")
            ViewPro1.EndOverlay()
        Next I

    End Sub
End Class
