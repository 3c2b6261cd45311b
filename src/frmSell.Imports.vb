Imports System.Drawing.Image
Imports System.Drawing.Drawing2D
Imports System.Drawing.Graphics
Imports System.Drawing.Imaging
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.ControlChars
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic

Partial Public Class frmSell
    Inherits System.Windows.Forms.Form
End Class
