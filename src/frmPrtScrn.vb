''' <summary>
''' Declares the frmPrtScrn form class with an empty body.
''' </summary>
Public Class frmPrtScrn

End Class
