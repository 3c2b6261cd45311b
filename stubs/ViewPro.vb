' Stand-in for the ViewPro print-preview ActiveX control (AxVIEWPR32Lib.AxViewPro) and its
' VIEWPR32Lib enums. A plain control, no COM. It keeps what the code draws, page by page, as
' drawing steps in twips (1440 an inch; CurrentX/CurrentY count from the margins), paints the
' page chosen by ShowPage when visible, and prints pages through PrintDocument on the default
' printer. The enums hold every name the code uses; the code's aliases share one value.

Namespace Global.VIEWPR32Lib
    Public Enum enumAction
        aNone = 0 : acAnimated = 0 : acPDisplay = 0 : acRefresh = 0 : PreviewAction_GoToPage = 0
        PROACT_PRINT = 0 : PVACTPRINT = 0 : viewpro32Preview = 0 : VP_ACTION_PREVIEW = 0 : vpAction0 = 0
        vpActionShow = 0 : vpPreview = 0 : VPR_ACTION_VIEW = 0 : VprActionNone = 0
    End Enum

    Public Enum enumFontName
        Arial = 0 : VprArial = 0 : epvArial = 0 : sanSerifProp2 = 0
        CourierNew = 2
        fnTimesNewRoman = 3 : vpfontTimesNewRoman = 3
        ppCustom = 15 : vpCustomFont = 15 : VPR_CUSTOM = 15 : sanSerifProp = 15 : AvantGarde = 15
    End Enum

    Public Enum enumObjectAlign
        CalcWidth = 0 : oaLeft = 0 : objalignDefault = 0 : objAlignLeft = 0 : VP_LEFT = 0
        CELL_ALIGN_CENTER_LEFT = 0 : CELL_ALIGN_DEFAULT = 0 : CELL_ALIGN_LEFT = 0 : PVOBJECTLEFT = 0
        vpAlignLeft = 0 : ALIGN_NEXT_TO_LAST = 0 : ALIGN_LEFT_TOP = 0 : DT_LEFT = 0 : PROALIGN_NONE = 0
        OBJECT_ALIGN_DEFAULT = 0 : VprAlignLeftTop = 0
        objalignHCenter = 1 : VP_CENTER = 1 : PVOBJECTCENTER = 1 : vpAlignCenter = 1 : ALIGN_CENTER = 1
        DT_CENTER = 1 : oCenter = 1
        PVOBJECTRIGHT = 2 : vpAlignRight = 2 : DT_RIGHT = 2 : oRight = 2 : epvRight = 2 : oaRight = 2
        PROALIGN_CENTER_BOTTOM = 2
    End Enum

    Public Enum enumOrientation
        Portrait = 0 : VPR_PORTRAIT = 0 : vpPortrait = 0 : FvpoPortrait = 0 : orPortrait = 0
        PROORIENT_PORTRAIT = 0 : VP_PORTRAIT = 0 : vpOrientationPortrait = 0 : vpOrPortrait = 0
        vpPOTPortrait = 0 : VprPortrait = 0
        Landscape = 1 : vpLandscape = 1 : orLandscape = 1 : VPR_LANDSCAPE = 1 : FvpoLandscape = 1
        oLandscape = 1 : ORIENTATION_LANDSCAPE = 1
    End Enum

    Public Enum enumPageSize
        ppPaperPrivate = 14 : vpCustom = 14 : CUSTOM = 14 : VPR_PAGECUSTOM = 14
    End Enum

    Public Enum enumPrintDialog
        PrintDialogShow = 0 : pdShow = 0 : VIEWPR32_DLG_PREPRINT = 0 : VPR_PDSHOW = 0
        FvpdNone = 1 : PrintDialogHide = 1 : No_Dialog = 1 : ppPDAuto = 1 : vpPDDefault = 1 : pdPrinter = 1
    End Enum
End Namespace

Namespace Global.AxVIEWPR32Lib
    Public Class AxViewPro
        Inherits System.Windows.Forms.ScrollableControl
        Implements System.ComponentModel.ISupportInitialize

        Private pages As New System.Collections.Generic.List(Of System.Collections.Generic.List(Of Action(Of Graphics)))
        Private cur, shown As Integer
        Private printing As Boolean
        Private customFont As String = "Arial"
        Private paperW, paperH As Double
        Private Shared measure As Graphics = Graphics.FromImage(New Bitmap(1, 1))

        Public Property CurrentX As Double
        Public Property CurrentY As Double
        Public Property ObjectWidth As Double
        Public Property ObjectHeight As Double
        Public Property ObjectMarginHorz As Double
        Public Property ObjectMarginVert As Double
        Public Property MarginLeft As Double = 720
        Public Property MarginRight As Double = 720
        Public Property MarginTop As Double = 720
        Public Property MarginBottom As Double = 720
        Public Property FontName As VIEWPR32Lib.enumFontName
        Public Property FontSize As Single = 10
        Public Property FontBold As Boolean
        Public Property FontItalic As Boolean
        Public Property FontUnderline As Boolean
        Public Property TextAngle As Integer
        Public Property CurrentPage As Integer
        Public Property Zoom As Integer = 100
        Public Property Orientation As VIEWPR32Lib.enumOrientation
        Public Property PageSize As VIEWPR32Lib.enumPageSize
        Public Property PrintDialog As VIEWPR32Lib.enumPrintDialog
        Public Property TableFormat As String = ""
        ''' <summary>
        ''' Setting this only stores the value in this stub, whereas on an AxHost, which the Ax
        ''' wrapper of an ActiveX control inherits, setting OcxState applies the saved designer
        ''' state to the control.
        ''' </summary>
        Public Property OcxState As System.Windows.Forms.AxHost.State

        Public Sub New()
            AutoScroll = True
            DoubleBuffered = True
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ' Paper as set by PageWidth/PageHeight (upright; Orientation turns it), else Letter.
        Private Function PageSz() As SizeF
            Dim w As Double = If(paperW > 0, paperW, 12240), h As Double = If(paperH > 0, paperH, 15840)
            Return If(Orientation = 1, New SizeF(CSng(h), CSng(w)), New SizeF(CSng(w), CSng(h)))
        End Function
        Public Property PageWidth As Double
            Get
                Return If(paperW > 0, paperW, PageSz().Width)
            End Get
            Set(ByVal value As Double)
                paperW = value
            End Set
        End Property
        Public Property PageHeight As Double
            Get
                Return If(paperH > 0, paperH, PageSz().Height)
            End Get
            Set(ByVal value As Double)
                paperH = value
            End Set
        End Property
        Public ReadOnly Property TotalPages As Integer
            Get
                Return pages.Count
            End Get
        End Property

        Public Sub StartDoc()
            pages.Clear()
            paperW = 0 : paperH = 0
            NewPage()
        End Sub
        Public Sub NewPage()
            pages.Add(New System.Collections.Generic.List(Of Action(Of Graphics)))
            cur = pages.Count - 1
            CurrentX = 0 : CurrentY = 0
        End Sub
        Public Sub EndDoc()
        End Sub
        Public Sub StartOverlay(ByVal page As Integer)
            cur = page - 1
        End Sub
        Public Sub EndOverlay()
            cur = pages.Count - 1
        End Sub
        Public Sub SetCustomFontName(ByVal name As String)
            customFont = name
        End Sub

        Private Function MakeFont() As Font
            Dim st As FontStyle = If(FontBold, FontStyle.Bold, 0) Or If(FontItalic, FontStyle.Italic, 0) Or If(FontUnderline, FontStyle.Underline, 0)
            Dim fam As String = "Arial"
            If FontName = 2 Then fam = "Courier New"
            If FontName = 3 Then fam = "Times New Roman"
            If FontName = 15 Then fam = customFont
            Return New Font(fam, FontSize, st, GraphicsUnit.Point)
        End Function
        ' libgdiplus draws a GraphicsUnit.Point font at its size on the screen, but 96/72 too large on a
        ' bitmap or a printer page. There the same font in World units, which count in the page unit
        ' (points), comes out at its size.
        Private Shared Function InPageUnits(ByVal f As Font) As Font
            Return New Font(f.FontFamily, f.Size, f.Style, GraphicsUnit.World)
        End Function
        Private Shared Function TextW(ByVal s As String, ByVal f As Font) As Single
            ' Width in twips (the measuring Graphics counts in points).
            measure.PageUnit = GraphicsUnit.Point
            Return measure.MeasureString(s, InPageUnits(f), PointF.Empty, StringFormat.GenericTypographic).Width * 20
        End Function
        ' Drawing steps take twips from the page's top left corner.
        Private Sub DrawAt(ByVal s As String, ByVal f As Font, ByVal x As Double, ByVal y As Double, Optional ByVal angle As Integer = 0)
            Dim onPaper As Font = InPageUnits(f)
            pages(cur).Add(Sub(g As Graphics)
                               Dim gs As Drawing2D.GraphicsState = g.Save()
                               g.TranslateTransform(CSng(x / 20), CSng(y / 20))
                               g.RotateTransform(-angle / 10.0F)
                               g.DrawString(s, If(printing, onPaper, f), Brushes.Black, 0, 0, StringFormat.GenericTypographic)
                               g.Restore(gs)
                           End Sub)
        End Sub

        Public WriteOnly Property CalcTextWidth As String
            Set(ByVal value As String)
                ObjectWidth = TextW(value, MakeFont())
            End Set
        End Property
        Public Shadows WriteOnly Property Text As String
            Set(ByVal value As String)
                DrawAt(value, MakeFont(), MarginLeft + CurrentX, MarginTop + CurrentY, TextAngle)
            End Set
        End Property
        ' One row: cells split at "|" into the TableFormat widths, each aligned by ObjectAlign.
        Public WriteOnly Property Table As String
            Set(ByVal value As String)
                Dim f As Font = MakeFont(), w() As String = TableFormat.Split("|"c), cells() As String = value.Split("|"c)
                Dim x As Double = MarginLeft + CurrentX
                For i As Integer = 0 To Math.Min(cells.Length, w.Length) - 1
                    Dim free As Double = Val(w(i)) - TextW(cells(i), f)
                    DrawAt(cells(i), f, x + If(ObjectAlign = 1, free / 2, If(ObjectAlign = 2, free, 0)), MarginTop + CurrentY)
                    x += Val(w(i))
                Next
            End Set
        End Property
        Public Property ObjectAlign As VIEWPR32Lib.enumObjectAlign
        ' "left|centre|right" at the foot of the page, in the bottom margin.
        Public WriteOnly Property Footer As String
            Set(ByVal value As String)
                Dim f As Font = MakeFont(), p() As String = value.Split("|"c), sz As SizeF = PageSz()
                Dim y As Double = sz.Height - (MarginBottom + FontSize * 20) / 2
                DrawAt(p(0), f, MarginLeft, y)
                If p.Length > 1 Then DrawAt(p(1), f, (sz.Width - TextW(p(1), f)) / 2, y)
                If p.Length > 2 Then DrawAt(p(2), f, sz.Width - MarginRight - TextW(p(2), f), y)
            End Set
        End Property
        Public WriteOnly Property Picture As Image
            Set(ByVal value As Image)
                If value Is Nothing Then Exit Property
                Dim img As Image = CType(value.Clone(), Image)
                Dim r As New RectangleF(CSng((MarginLeft + CurrentX) / 20), CSng((MarginTop + CurrentY) / 20), CSng(ObjectWidth / 20), CSng(ObjectHeight / 20))
                pages(cur).Add(Sub(g As Graphics) g.DrawImage(img, r))
            End Set
        End Property
        Public Sub DrawLine2(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double)
            Dim a As New PointF(CSng((MarginLeft + x1) / 20), CSng((MarginTop + y1) / 20)), b As New PointF(CSng((MarginLeft + x2) / 20), CSng((MarginTop + y2) / 20))
            pages(cur).Add(Sub(g As Graphics) g.DrawLine(Pens.Black, a, b))
        End Sub

        Private Sub Replay(ByVal g As Graphics, ByVal page As Integer)
            g.PageUnit = GraphicsUnit.Point
            For Each op As Action(Of Graphics) In pages(page - 1)
                op(g)
            Next
        End Sub

        Public Sub ShowPage(ByVal page As Integer)
            shown = page
            Invalidate()
        End Sub
        Public WriteOnly Property Action As VIEWPR32Lib.enumAction
            Set(ByVal value As VIEWPR32Lib.enumAction)
                Invalidate()
            End Set
        End Property
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If shown < 1 OrElse shown > pages.Count Then Exit Sub
            Dim k As Single = Zoom / 100.0F, sz As SizeF = PageSz(), g As Graphics = e.Graphics
            AutoScrollMinSize = New Size(CInt(sz.Width / 1440 * g.DpiX * k), CInt(sz.Height / 1440 * g.DpiY * k))
            g.TranslateTransform(AutoScrollPosition.X * 72 / g.DpiX, AutoScrollPosition.Y * 72 / g.DpiY)
            g.ScaleTransform(k, k)
            g.PageUnit = GraphicsUnit.Point
            g.FillRectangle(Brushes.White, 0, 0, sz.Width / 20, sz.Height / 20)
            Replay(g, shown)
        End Sub

        ' Prints pages first..last on the default printer, on upright paper of the page's size (Letter
        ' unless PageWidth/PageHeight set it). A landscape page is turned onto it as a printer turns
        ' it, its top along the paper's left edge: with Mono's Landscape, the printer turns the pages
        ' after a job's first without their drawing.
        Public Sub PrintPages(ByVal first As Integer, ByVal last As Integer)
            If first > last Then Exit Sub
            Dim p As Integer = first, sz As SizeF = PageSz(), turned As Boolean = Orientation = 1
            Dim doc As New System.Drawing.Printing.PrintDocument
            doc.DefaultPageSettings.PaperSize = New System.Drawing.Printing.PaperSize("Custom", CInt(If(turned, sz.Height, sz.Width) / 14.4), CInt(If(turned, sz.Width, sz.Height) / 14.4))
            AddHandler doc.PrintPage, Sub(s As Object, e As System.Drawing.Printing.PrintPageEventArgs)
                                          Dim gs As Drawing2D.GraphicsState = e.Graphics.Save()
                                          e.Graphics.PageUnit = GraphicsUnit.Point
                                          If turned Then
                                              e.Graphics.TranslateTransform(0, sz.Width / 20)
                                              e.Graphics.RotateTransform(-90)
                                          End If
                                          Replay(e.Graphics, p)
                                          e.Graphics.Restore(gs)
                                          p += 1
                                          e.HasMorePages = p <= last
                                      End Sub
            printing = True
            doc.Print()
            printing = False
        End Sub
    End Class
End Namespace
