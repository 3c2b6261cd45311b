' Converts pixel counts to twips using the form's current screen DPI, measured separately for the
' horizontal and vertical axes.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class frmCustHistory
	Inherits System.Windows.Forms.Form

    Public Function TwipsFromPixelsX(ByVal thePixels As Integer) As Integer
        Dim aGraphic As System.Drawing.Graphics
        Dim aPoint As New System.Drawing.PointF

        aGraphic = Me.CreateGraphics()
        ' A twip is 1/1440 inch, so pixels divided by DPI gives inches, times 1440; for example,
        ' 96 pixels at 96 DPI gives 1440.
        aPoint.X = thePixels * 1440.0F / aGraphic.DpiX
        TwipsFromPixelsX = aPoint.X
        aGraphic.Dispose()
    End Function
	
	Public Function TwipsFromPixelsY(ByVal thePixels As Integer) As Integer
		Dim aGraphic As System.Drawing.Graphics
		Dim aPoint As New System.Drawing.PointF
		
		aGraphic = Me.CreateGraphics()
		aPoint.Y = thePixels * 1440.0F / aGraphic.DpiY
		' The Single result is implicitly rounded to Integer because Option Strict is off.
		TwipsFromPixelsY = aPoint.Y
		aGraphic.Dispose()
	End Function
End Class
