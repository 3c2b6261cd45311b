' Stand-in for the Excel spreadsheet program (Microsoft.Office.Interop.Excel, COM): a plain
' Application with one-sheet workbooks that keeps the cell values it is given. Showing it
' (Visible = True) writes the active workbook's sheet as Book1.csv beside the program, in place
' of the window Excel would open.

Namespace Global.Microsoft.Office.Interop.Excel
    Public Class Application
        Private m_Visible As Boolean
        Public ReadOnly Property Workbooks As New Workbooks(Me)
        Public Property ActiveWorkbook As Workbook

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property
        Public Property Visible As Boolean
            Get
                Return m_Visible
            End Get
            Set(ByVal value As Boolean)
                m_Visible = value
                If value AndAlso ActiveWorkbook IsNot Nothing Then
                    System.IO.File.WriteAllText(System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Book1.csv"), ActiveWorkbook.Sheets(1).ToCsv())
                End If
            End Set
        End Property
    End Class

    Public Class Workbooks
        Private app As Application
        Public Sub New(ByVal owner As Application)
            app = owner
        End Sub
        Public Function Add() As Workbook
            app.ActiveWorkbook = New Workbook
            Return app.ActiveWorkbook
        End Function
    End Class

    Public Class Workbook
        Private sheet As New Worksheet
        Public ReadOnly Property Sheets(ByVal Index As Object) As Worksheet
            Get
                Return sheet
            End Get
        End Property
    End Class

    Public Class Worksheet
        ' Cell values by (row, column), both from 1.
        Friend Cells As New System.Collections.Generic.Dictionary(Of Point, Object)

        Public ReadOnly Property Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As Range
            Get
                Return New Range(Me, At(CStr(Cell1)), At(CStr(If(Cell2, Cell1))))
            End Get
        End Property
        ' "B12" gives (12, 2).
        Private Shared Function At(ByVal a As String) As Point
            Dim col As Integer, i As Integer
            Do While Char.IsLetter(a(i))
                col = col * 26 + Asc(Char.ToUpper(a(i))) - 64
                i += 1
            Loop
            Return New Point(CInt(a.Substring(i)), col)
        End Function
        Friend Function ToCsv() As String
            Dim rows, cols As Integer, sb As New System.Text.StringBuilder
            For Each p As Point In Cells.Keys
                rows = Math.Max(rows, p.X) : cols = Math.Max(cols, p.Y)
            Next
            For r As Integer = 1 To rows
                For c As Integer = 1 To cols
                    Dim v As Object = Nothing
                    Cells.TryGetValue(New Point(r, c), v)
                    sb.Append(If(c > 1, ",", "") & """" & Convert.ToString(v).Replace("""", """""") & """")
                Next
                sb.AppendLine()
            Next
            Return sb.ToString()
        End Function
    End Class

    Public Class Range
        Private sheet As Worksheet, first, last As Point
        Friend Sub New(ByVal s As Worksheet, ByVal a As Point, ByVal b As Point)
            sheet = s : first = a : last = b
        End Sub
        ' A two-dimensional array fills the range cell by cell; any other value goes into every cell.
        ' A leading apostrophe only marks text, as in Excel.
        Public WriteOnly Property Value As Object
            Set(ByVal v As Object)
                For r As Integer = first.X To last.X
                    For c As Integer = first.Y To last.Y
                        Dim x As Object = If(TypeOf v Is Array, CType(v, Array).GetValue(r - first.X, c - first.Y), v)
                        If TypeOf x Is String AndAlso CStr(x).StartsWith("'") Then x = CStr(x).Substring(1)
                        sheet.Cells(New Point(r, c)) = x
                    Next
                Next
            End Set
        End Property
    End Class
End Namespace
