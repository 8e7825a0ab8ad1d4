' Stand-in for the DataDynamics ActiveReports report engine, written from this project's callers.
' PDF export of a run report through PDFsharp. Every font family is served by IPA Gothic, so
' Japanese text goes into the PDF as text (with its Unicode mapping).
Namespace DataDynamics.ActiveReports.Export.Pdf

    ''' <summary>Serves the IPA Gothic font file for every family PDFsharp asks for.</summary>
    Public Class IpaFontResolver
        Implements PdfSharp.Fonts.IFontResolver

        ''' <summary>The font file served (fonts-ipafont-gothic).</summary>
        Public Shared FontFile As String = "/usr/share/fonts/opentype/ipafont-gothic/ipag.ttf"
        Private Const C_FaceName As String = "IPAGothic"
        Private Shared mbytFont() As Byte

        ''' <summary>
        ''' Every family name resolves to the one IPA Gothic face, so the PDF never uses the font
        ''' the report names, unlike ActiveReports, which writes the report's own fonts. isBold and
        ''' isItalic are passed as FontResolverInfo's simulate flags, so PDFsharp imitates bold and
        ''' italic on the single regular face.
        ''' </summary>
        Public Function ResolveTypeface(ByVal familyName As String, ByVal isBold As Boolean, ByVal isItalic As Boolean) As PdfSharp.Fonts.FontResolverInfo Implements PdfSharp.Fonts.IFontResolver.ResolveTypeface
            Return New PdfSharp.Fonts.FontResolverInfo(C_FaceName, isBold, isItalic)
        End Function

        Public Function GetFont(ByVal faceName As String) As Byte() Implements PdfSharp.Fonts.IFontResolver.GetFont
            If mbytFont Is Nothing Then
                mbytFont = IO.File.ReadAllBytes(FontFile)
            End If
            Return mbytFont
        End Function

        Private Shared ReadOnly mobjLock As New Object

        ''' <summary>Installs the resolver once for the process.</summary>
        Public Shared Sub Install()
            SyncLock mobjLock
                If PdfSharp.Fonts.GlobalFontSettings.FontResolver Is Nothing Then
                    PdfSharp.Fonts.GlobalFontSettings.FontResolver = New IpaFontResolver
                End If
            End SyncLock
        End Sub
    End Class

    ''' <summary>Writes the pages of a run report to a PDF file.</summary>
    Public Class PdfExport

        ''' <summary>Writes every page of objDocument to strFileName (overwriting it).</summary>
        Public Sub Export(ByVal objDocument As DataDynamics.ActiveReports.Document, ByVal strFileName As String)
            IpaFontResolver.Install()
            Dim wFonts As New Dictionary(Of String, PdfSharp.Drawing.XFont)
            Using wPdf As New PdfSharp.Pdf.PdfDocument
                wPdf.Info.Title = objDocument.Name
                For Each wPage As DataDynamics.ActiveReports.Page In objDocument.Pages
                    Dim wPdfPage As PdfSharp.Pdf.PdfPage = wPdf.AddPage()
                    wPdfPage.Width = PdfSharp.Drawing.XUnit.FromPoint(wPage.Width)
                    wPdfPage.Height = PdfSharp.Drawing.XUnit.FromPoint(wPage.Height)
                    Using gfx As PdfSharp.Drawing.XGraphics = PdfSharp.Drawing.XGraphics.FromPdfPage(wPdfPage)
                        For Each wItem As DataDynamics.ActiveReports.PageItem In wPage.Items
                            DrawItem(gfx, wItem, wFonts)
                        Next
                    End Using
                Next
                If wPdf.PageCount = 0 Then
                    Dim wBlank As PdfSharp.Pdf.PdfPage = wPdf.AddPage()
                    wBlank.Width = PdfSharp.Drawing.XUnit.FromPoint(objDocument.PageWidth)
                    wBlank.Height = PdfSharp.Drawing.XUnit.FromPoint(objDocument.PageHeight)
                End If
                wPdf.Save(strFileName)
            End Using
        End Sub

        Private Shared Function ToXColor(ByVal colValue As Color) As PdfSharp.Drawing.XColor
            Return PdfSharp.Drawing.XColor.FromArgb(colValue.A, colValue.R, colValue.G, colValue.B)
        End Function

        Private Shared Sub DrawItem(ByVal gfx As PdfSharp.Drawing.XGraphics, ByVal objItem As DataDynamics.ActiveReports.PageItem,
                                    ByVal objFonts As Dictionary(Of String, PdfSharp.Drawing.XFont))
            If TypeOf objItem Is DataDynamics.ActiveReports.RectItem Then
                Dim wRect As DataDynamics.ActiveReports.RectItem = CType(objItem, DataDynamics.ActiveReports.RectItem)
                gfx.DrawRectangle(New PdfSharp.Drawing.XSolidBrush(ToXColor(wRect.FillColor)),
                                  wRect.Bounds.X, wRect.Bounds.Y, wRect.Bounds.Width, wRect.Bounds.Height)

            ElseIf TypeOf objItem Is DataDynamics.ActiveReports.LineItem Then
                Dim wLine As DataDynamics.ActiveReports.LineItem = CType(objItem, DataDynamics.ActiveReports.LineItem)
                gfx.DrawLine(New PdfSharp.Drawing.XPen(ToXColor(wLine.LineColor), wLine.LineWeight),
                             wLine.X1, wLine.Y1, wLine.X2, wLine.Y2)

            ElseIf TypeOf objItem Is DataDynamics.ActiveReports.TextItem Then
                Dim wText As DataDynamics.ActiveReports.TextItem = CType(objItem, DataDynamics.ActiveReports.TextItem)
                If wText.Text = "" Then Exit Sub
                Dim strKey As String = wText.FontName & "|" & wText.FontSize.ToString(Globalization.CultureInfo.InvariantCulture) & "|" & wText.FontBold.ToString()
                Dim wFont As PdfSharp.Drawing.XFont = Nothing
                If Not objFonts.TryGetValue(strKey, wFont) Then
                    wFont = New PdfSharp.Drawing.XFont(wText.FontName, wText.FontSize,
                        If(wText.FontBold, PdfSharp.Drawing.XFontStyleEx.Bold, PdfSharp.Drawing.XFontStyleEx.Regular),
                        New PdfSharp.Drawing.XPdfFontOptions(PdfSharp.Pdf.PdfFontEncoding.Unicode))
                    objFonts.Add(strKey, wFont)
                End If
                Dim wFormat As PdfSharp.Drawing.XStringFormat
                Select Case wText.Alignment
                    Case DataDynamics.ActiveReports.TextAlignment.Center
                        wFormat = PdfSharp.Drawing.XStringFormats.Center
                    Case DataDynamics.ActiveReports.TextAlignment.Right
                        wFormat = PdfSharp.Drawing.XStringFormats.CenterRight
                    Case Else
                        wFormat = PdfSharp.Drawing.XStringFormats.CenterLeft
                End Select
                gfx.DrawString(wText.Text, wFont, New PdfSharp.Drawing.XSolidBrush(ToXColor(wText.ForeColor)),
                               New PdfSharp.Drawing.XRect(wText.Bounds.X, wText.Bounds.Y, wText.Bounds.Width, wText.Bounds.Height), wFormat)
            End If
        End Sub
    End Class

End Namespace
