' Replacement of the outside rich-text control: PDF export, handed on to the PDFsharp package.
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf

Namespace TXTextControl

    ''' <summary>
    ''' Writes the document as a PDF through PDFsharp, installing a font resolver only if none is
    ''' set yet. Layout is given PDFsharp's measures and ascents, so lines break and sit as the PDF
    ''' faces draw them. Each laid-out page becomes one PDF page holding the header pieces and that
    ''' page's items: pictures go in as PNG streams, blank texts are skipped, and text is drawn
    ''' opaque. The resolver keys .ttf files by name without hyphens or underscores, keeping the
    ''' first one found. It falls back to common families, then any file, and asks PDFsharp to
    ''' simulate bold or italic where no such face exists.
    ''' </summary>
    Friend Module PdfWriter

        ''' <summary>Writes the laid out pages, with the header on each, as a PDF file.</summary>
        Friend Sub Write(ByVal tc As TextControl, ByVal fileName As String)
            If GlobalFontSettings.FontResolver Is Nothing Then GlobalFontSettings.FontResolver = New FontFileResolver()
            Dim measurer As XGraphics = XGraphics.CreateMeasureContext(New XSize(2000, 2000), XGraphicsUnit.Point, XPageDirection.Downwards)
            ' The PDF draws a text from its top by the ascent of its own face (perhaps another than the printed one).
            Dim laid As LaidOutDocument = PageRenderer.Layout(tc, Function(s, f) CSng(measurer.MeasureString(s, PdfFont(f)).Width),
                                                              Function(f)
                                                                  Dim font As XFont = PdfFont(f)
                                                                  Return CSng(font.GetHeight() * font.CellAscent / font.CellSpace)
                                                              End Function)
            Using pdf As New PdfDocument()
                For n As Integer = 1 To laid.PageCount
                    Dim page As PdfPage = pdf.AddPage()
                    page.Width = XUnit.FromPoint(laid.PageWidth)
                    page.Height = XUnit.FromPoint(laid.PageHeight)
                    Using g As XGraphics = XGraphics.FromPdfPage(page)
                        If laid.Header IsNot Nothing Then
                            For Each piece In PageRenderer.HeaderPieces(laid.Header.TextForPage(n), Function(t) CSng(g.MeasureString(t, PdfFont(laid.HeaderFormat)).Width))
                                DrawText(g, piece.Value, laid.HeaderFormat, laid.Left + piece.Key, laid.HeaderY)
                            Next
                        End If
                        Dim pageNumber As Integer = n
                        For Each it In laid.Items.Where(Function(i) i.Page = pageNumber)
                            If it.Image IsNot Nothing Then
                                Using ms As New System.IO.MemoryStream(it.Image.ToPng()), xi As XImage = XImage.FromStream(ms)
                                    g.DrawImage(xi, it.X, it.Y, it.Width, it.Height)
                                End Using
                            Else
                                DrawText(g, it.Text, it.Format, it.X, it.Y)
                            End If
                        Next
                    End Using
                Next
                pdf.Save(fileName)
            End Using
        End Sub

        Private Sub DrawText(ByVal g As XGraphics, ByVal text As String, ByVal format As TextFormat, ByVal x As Single, ByVal y As Single)
            If text.Trim() = "" Then Return
            ' Opaque whatever the colour's alpha, as the box and the printed page show the text.
            g.DrawString(text, PdfFont(format), New XSolidBrush(XColor.FromArgb(Color.FromArgb(255, format.Color).ToArgb())), x, y, XStringFormats.TopLeft)
        End Sub

        Private Function PdfFont(ByVal format As TextFormat) As XFont
            ' The styles' flags (bold, italic, underline, strikeout) are those of System.Drawing's FontStyle.
            Return New XFont(format.FontName, format.Size, CType(If(format.Bold, FontStyle.Bold, FontStyle.Regular) Or format.Styles, XFontStyleEx))
        End Function

        ''' <summary>Finds TrueType files for font names in the usual font folders; a font not there is replaced by a common one.</summary>
        Private Class FontFileResolver
            Implements IFontResolver
            Private ReadOnly _files As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

            Friend Sub New()
                Dim home As String = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)
                For Each dir As String In {Environment.GetFolderPath(Environment.SpecialFolder.Fonts), "/usr/share/fonts", "/usr/local/share/fonts",
                                            System.IO.Path.Combine(home, ".fonts"), System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "fonts")}
                    If String.IsNullOrEmpty(dir) OrElse Not System.IO.Directory.Exists(dir) Then Continue For
                    For Each f As String In System.IO.Directory.GetFiles(dir, "*", System.IO.SearchOption.AllDirectories).Where(Function(p) p.EndsWith(".ttf", StringComparison.OrdinalIgnoreCase))
                        Dim key As String = System.IO.Path.GetFileNameWithoutExtension(f).Replace("-", "").Replace("_", "")
                        If Not _files.ContainsKey(key) Then _files(key) = f
                    Next
                Next
            End Sub

            Public Function ResolveTypeface(ByVal familyName As String, ByVal bold As Boolean, ByVal italic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
                For Each family As String In {familyName, "Arial", "Liberation Sans", "DejaVu Sans"}
                    Dim name As String = family.Replace(" ", "")
                    Dim slanted As String = name & If(bold, "Bold", "")
                    For Each k As String In If(italic, {slanted & "Italic", slanted & "Oblique", name & If(bold, "bi", "i")}, {})
                        If _files.ContainsKey(k) Then Return New FontResolverInfo(k)
                    Next
                    Dim keys As String() = {name & "Bold", name & "bd", name & "b", name, name & "Regular"}
                    ' A family without a slanted or bold face is slanted or made bold by the PDF writer.
                    For i As Integer = If(bold, 0, 3) To keys.Length - 1
                        If _files.ContainsKey(keys(i)) Then Return New FontResolverInfo(keys(i), bold AndAlso i >= 3, italic)
                    Next
                Next
                If _files.Count = 0 Then Return Nothing
                Return New FontResolverInfo(_files.Keys.First())
            End Function

            Public Function GetFont(ByVal faceName As String) As Byte() Implements IFontResolver.GetFont
                Return System.IO.File.ReadAllBytes(_files(faceName))
            End Function
        End Class

    End Module

End Namespace
