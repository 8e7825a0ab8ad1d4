' Stand-in for the DataDynamics ActiveReports report engine, written from this project's callers.
' The run report: a list of pages, each a list of drawn items (text, lines, filled rectangles)
' in points (1/72 inch) from the top left corner of the paper. Pages draw themselves on any
' System.Drawing Graphics, into bitmaps, onto a printer, and (Export.Pdf) into a PDF file.
Namespace DataDynamics.ActiveReports

    ''' <summary>One thing drawn on a page.</summary>
    Public MustInherit Class PageItem
        Friend MustOverride Function CloneAt(ByVal sngDX As Single, ByVal sngDY As Single) As PageItem
        ''' <summary>Draws the item in world units of points (see Page.Draw).</summary>
        Public MustOverride Sub Draw(ByVal g As Graphics)
    End Class

    ''' <summary>A filled rectangle (section or control background).</summary>
    Public Class RectItem
        Inherits PageItem

        Public Property Bounds As RectangleF
        Public Property FillColor As Color

        Friend Overrides Function CloneAt(ByVal sngDX As Single, ByVal sngDY As Single) As PageItem
            Dim wItem As New RectItem
            wItem.Bounds = New RectangleF(Bounds.X + sngDX, Bounds.Y + sngDY, Bounds.Width, Bounds.Height)
            wItem.FillColor = FillColor
            Return wItem
        End Function

        Public Overrides Sub Draw(ByVal g As Graphics)
            Using wBrush As New SolidBrush(FillColor)
                g.FillRectangle(wBrush, Bounds)
            End Using
        End Sub
    End Class

    ''' <summary>A straight line.</summary>
    Public Class LineItem
        Inherits PageItem

        Public Property X1 As Single
        Public Property Y1 As Single
        Public Property X2 As Single
        Public Property Y2 As Single
        Public Property LineWeight As Single = 1.0!
        Public Property LineColor As Color = Color.Black

        Friend Overrides Function CloneAt(ByVal sngDX As Single, ByVal sngDY As Single) As PageItem
            Dim wItem As New LineItem
            wItem.X1 = X1 + sngDX
            wItem.Y1 = Y1 + sngDY
            wItem.X2 = X2 + sngDX
            wItem.Y2 = Y2 + sngDY
            wItem.LineWeight = LineWeight
            wItem.LineColor = LineColor
            Return wItem
        End Function

        Public Overrides Sub Draw(ByVal g As Graphics)
            Using wPen As New Pen(LineColor, LineWeight)
                g.DrawLine(wPen, X1, Y1, X2, Y2)
            End Using
        End Sub
    End Class

    ''' <summary>
    ''' One line of text in a box, vertically centred. Kind PageNumber / PageCount items get
    ''' their text when the last page is known.
    ''' </summary>
    Public Class TextItem
        Inherits PageItem

        Public Property Bounds As RectangleF
        Public Property Text As String = ""
        Public Property FontName As String = "IPAGothic"
        Public Property FontSize As Single = 9.0!
        Public Property FontBold As Boolean
        Public Property Alignment As TextAlignment = TextAlignment.Left
        Public Property ForeColor As Color = Color.Black
        Public Property Kind As SummaryType = SummaryType.None
        Public Property OutputFormat As String = ""

        Friend Overrides Function CloneAt(ByVal sngDX As Single, ByVal sngDY As Single) As PageItem
            Dim wItem As TextItem = CType(Me.MemberwiseClone(), TextItem)
            wItem.Bounds = New RectangleF(Bounds.X + sngDX, Bounds.Y + sngDY, Bounds.Width, Bounds.Height)
            Return wItem
        End Function

        Public Overrides Sub Draw(ByVal g As Graphics)
            If Text = "" Then Exit Sub
            Dim wStyle As FontStyle = If(FontBold, FontStyle.Bold, FontStyle.Regular)
            Using wFont As New Font(FontName, FontSize, wStyle, GraphicsUnit.Pixel),
                  wBrush As New SolidBrush(ForeColor),
                  wFormat As New StringFormat(StringFormatFlags.NoWrap Or StringFormatFlags.NoClip)
                Select Case Alignment
                    Case TextAlignment.Center
                        wFormat.Alignment = StringAlignment.Center
                    Case TextAlignment.Right
                        wFormat.Alignment = StringAlignment.Far
                    Case Else
                        wFormat.Alignment = StringAlignment.Near
                End Select
                wFormat.LineAlignment = StringAlignment.Center
                wFormat.Trimming = StringTrimming.None
                g.DrawString(Text, wFont, wBrush, Bounds, wFormat)
            End Using
        End Sub
    End Class

    ''' <summary>One page of the run report.</summary>
    Public Class Page
        Private ReadOnly mlstItems As New List(Of PageItem)

        Public Property Width As Single
        Public Property Height As Single

        Public Sub New(ByVal sngWidth As Single, ByVal sngHeight As Single)
            Width = sngWidth
            Height = sngHeight
        End Sub

        Public ReadOnly Property Items() As List(Of PageItem)
            Get
                Return mlstItems
            End Get
        End Property

        ''' <summary>
        ''' Draws the page on a Graphics whose world unit is the point: the caller sets PageUnit
        ''' Pixel and a scale transform of (device dots per inch / 72), see ToBitmap and Print. Fonts
        ''' are made in pixel units so that the transform scales them like everything else.
        ''' </summary>
        Public Sub Draw(ByVal g As Graphics)
            For Each wItem As PageItem In mlstItems
                wItem.Draw(g)
            Next
        End Sub

        ''' <summary>
        ''' The page's text, one line per row of items (top to bottom), the items of a row
        ''' (left to right) separated by a space.
        ''' </summary>
        Public Function GetText() As String
            Dim wlstText As New List(Of TextItem)
            For Each wItem As PageItem In mlstItems
                Dim wText As TextItem = TryCast(wItem, TextItem)
                If wText IsNot Nothing AndAlso wText.Text <> "" Then
                    wlstText.Add(wText)
                End If
            Next
            wlstText.Sort(Function(a, b)
                              Dim ya As Single = a.Bounds.Y + a.Bounds.Height / 2
                              Dim yb As Single = b.Bounds.Y + b.Bounds.Height / 2
                              If Math.Abs(ya - yb) > 2 Then Return ya.CompareTo(yb)
                              Return a.Bounds.X.CompareTo(b.Bounds.X)
                          End Function)
            Dim wsb As New System.Text.StringBuilder
            Dim sngRowY As Single = Single.MinValue
            Dim blnFirst As Boolean = True
            For Each wText As TextItem In wlstText
                Dim sngY As Single = wText.Bounds.Y + wText.Bounds.Height / 2
                If blnFirst Then
                    sngRowY = sngY
                ElseIf Math.Abs(sngY - sngRowY) > 2 Then
                    wsb.Append(vbLf)
                    sngRowY = sngY
                Else
                    wsb.Append(" ")
                End If
                wsb.Append(wText.Text)
                blnFirst = False
            Next
            Return wsb.ToString()
        End Function

        ''' <summary>The page as a picture at the given resolution (dots per inch), white paper.</summary>
        Public Function ToBitmap(Optional ByVal sngDpi As Single = 96.0!) As Bitmap
            Dim intW As Integer = CInt(Math.Ceiling(Width * sngDpi / 72.0!))
            Dim intH As Integer = CInt(Math.Ceiling(Height * sngDpi / 72.0!))
            Dim wBitmap As New Bitmap(intW, intH)
            wBitmap.SetResolution(sngDpi, sngDpi)
            Using g As Graphics = Graphics.FromImage(wBitmap)
                g.Clear(Color.White)
                g.PageUnit = GraphicsUnit.Pixel
                g.ScaleTransform(sngDpi / 72.0!, sngDpi / 72.0!)
                g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit
                g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                Draw(g)
            End Using
            Return wBitmap
        End Function
    End Class

    ''' <summary>The run report: its pages (all the same paper size, in points).</summary>
    Public Class Document
        Private ReadOnly mlstPages As New List(Of Page)

        Public Property PageWidth As Single
        Public Property PageHeight As Single
        ''' <summary>The document name a printer queue shows.</summary>
        Public Property Name As String = "Report"

        Public Sub New(ByVal sngPageWidth As Single, ByVal sngPageHeight As Single)
            PageWidth = sngPageWidth
            PageHeight = sngPageHeight
        End Sub

        Public ReadOnly Property Pages() As List(Of Page)
            Get
                Return mlstPages
            End Get
        End Property

        Friend Function AddPage() As Page
            Dim wPage As New Page(PageWidth, PageHeight)
            mlstPages.Add(wPage)
            Return wPage
        End Function

        ''' <summary>Gives page number and page count items their text.</summary>
        Friend Sub FillPageNumbers()
            For intI As Integer = 0 To mlstPages.Count - 1
                For Each wItem As PageItem In mlstPages(intI).Items
                    Dim wText As TextItem = TryCast(wItem, TextItem)
                    If wText Is Nothing Then Continue For
                    Dim intValue As Integer
                    Select Case wText.Kind
                        Case SummaryType.PageNumber
                            intValue = intI + 1
                        Case SummaryType.PageCount
                            intValue = mlstPages.Count
                        Case Else
                            Continue For
                    End Select
                    If wText.OutputFormat <> "" Then
                        wText.Text = Format(intValue, wText.OutputFormat)
                    Else
                        wText.Text = CStr(intValue)
                    End If
                Next
            Next
        End Sub

        ''' <summary>The text of every page (see Page.GetText), pages separated by a form feed.</summary>
        Public Function GetText() As String
            Dim wlst As New List(Of String)
            For Each wPage As Page In mlstPages
                wlst.Add(wPage.GetText())
            Next
            Return String.Join(vbFormFeed, wlst.ToArray())
        End Function

        ''' <summary>
        ''' Prints every page on the named printer (the system default printer when the name is
        ''' empty), on paper of the report's size and orientation.
        ''' </summary>
        Public Sub Print(ByVal strPrinterName As String)
            Using wPrint As New System.Drawing.Printing.PrintDocument
                If strPrinterName IsNot Nothing AndAlso strPrinterName.Trim() <> "" Then
                    wPrint.PrinterSettings.PrinterName = strPrinterName
                End If
                If Not wPrint.PrinterSettings.IsValid Then
                    Throw New InvalidOperationException("Printer not found: " & strPrinterName)
                End If
                wPrint.DocumentName = Name
                Dim blnLandscape As Boolean = PageWidth > PageHeight
                ' Paper sizes are in hundredths of an inch, portrait.
                Dim intShort As Integer = CInt(Math.Round(Math.Min(PageWidth, PageHeight) / 72.0! * 100))
                Dim intLong As Integer = CInt(Math.Round(Math.Max(PageWidth, PageHeight) / 72.0! * 100))
                Dim wPaper As System.Drawing.Printing.PaperSize = Nothing
                For Each wSize As System.Drawing.Printing.PaperSize In wPrint.PrinterSettings.PaperSizes
                    If Math.Abs(wSize.Width - intShort) <= 3 AndAlso Math.Abs(wSize.Height - intLong) <= 3 Then
                        wPaper = wSize
                        Exit For
                    End If
                Next
                If wPaper Is Nothing Then
                    wPaper = New System.Drawing.Printing.PaperSize("Report", intShort, intLong)
                End If
                wPrint.DefaultPageSettings.PaperSize = wPaper
                wPrint.DefaultPageSettings.Landscape = blnLandscape
                wPrint.DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(0, 0, 0, 0)
                wPrint.OriginAtMargins = False

                Dim intNext As Integer = 0
                AddHandler wPrint.PrintPage,
                    Sub(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs)
                        If intNext < mlstPages.Count Then
                            Dim g As Graphics = e.Graphics
                            ' World unit: the point. Mono prints on a surface that measures in
                            ' points whatever DpiX says; elsewhere a pixel is a printer dot.
                            If Type.GetType("Mono.Runtime") Is Nothing Then
                                g.PageUnit = GraphicsUnit.Pixel
                                g.ScaleTransform(g.DpiX / 72.0!, g.DpiY / 72.0!)
                            Else
                                g.PageUnit = GraphicsUnit.Point
                            End If
                            mlstPages(intNext).Draw(g)
                        End If
                        intNext += 1
                        e.HasMorePages = intNext < mlstPages.Count
                    End Sub
                wPrint.PrintController = New System.Drawing.Printing.StandardPrintController
                wPrint.Print()
            End Using
        End Sub
    End Class

End Namespace
