' Replacement of the outside rich-text control: lays the document out on pages (for printing and PDF).
Imports System.Drawing.Printing

Namespace TXTextControl

    ''' <summary>A piece of text or a picture placed on a page; places and sizes in points from the page's corner.</summary>
    Friend Class PlacedItem
        Friend Page As Integer
        Friend X As Single
        Friend Y As Single
        Friend Width As Single
        Friend Height As Single
        ''' <summary>A text's height above its baseline, in points.</summary>
        Friend Ascent As Single
        Friend Text As String
        Friend Format As TextFormat
        Friend Image As Image
    End Class

    Friend Class LaidOutDocument
        Friend ReadOnly Items As New List(Of PlacedItem)
        Friend PageCount As Integer = 1
        ''' <summary>Page size in points.</summary>
        Friend PageWidth As Single
        Friend PageHeight As Single
        Friend Header As HeaderFooter
        Friend HeaderFormat As TextFormat
        Friend HeaderY As Single
        Friend Left As Single
    End Class

    Friend Module PageRenderer

        ''' <summary>Lays out the document: words wrap at the margins, tabs go to the paragraph's stops, pages break when full or at a page break character.</summary>
        Friend Function Layout(ByVal tc As TextControl, Optional ByVal measure As Func(Of String, TextFormat, Single) = Nothing, Optional ByVal ascentOf As Func(Of TextFormat, Single) = Nothing) As LaidOutDocument
            Dim size As Size = tc.PrintedPageSize, m As PageMargins = tc.PageMargins
            Dim doc As New LaidOutDocument With {.PageWidth = size.Width * 0.72F, .PageHeight = size.Height * 0.72F,
                .Header = tc.HeadersAndFooters.GetItem(HeaderFooterType.Header), .Left = m.Left * 0.72F,
                .HeaderFormat = New TextFormat(tc.Font.Name, tc.Font.SizeInPoints, False, Color.Black), .HeaderY = m.Top * 0.72F / 3}
            Dim left As Single = m.Left * 0.72F, top As Single = m.Top * 0.72F
            Dim width As Single = Math.Max(36, doc.PageWidth - left - m.Right * 0.72F)
            Dim bottom As Single = doc.PageHeight - m.Bottom * 0.72F
            Dim page As Integer = 1, y As Single = top
            Using bmp As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(bmp)
                ' Fonts are measured and drawn in world units: libgdiplus measures and draws a font given in points at 96 dpi
                ' whatever the page unit, so printed text came out 4/3 of its size.
                g.PageUnit = GraphicsUnit.Point
                Dim fmt As New StringFormat(StringFormat.GenericTypographic)
                fmt.FormatFlags = fmt.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces
                For Each p As DocParagraph In DocumentModel.Read(tc)
                    Dim stops = p.TabStops()
                    Dim line As New List(Of PlacedItem)
                    Dim x As Single = 0, lineHeight As Single = 0
                    Dim rightStop As Single = -1, rightFirst As Integer = 0, rightStartX As Single = 0, rightShare As Single = 1
                    Dim breakPage As Boolean = False
                    ' Moves the text after a right tab so that it ends at the stop (after a centre tab, so that its middle is there).
                    Dim settleRight As Action =
                        Sub()
                            If rightStop < 0 Then Return
                            Dim used As Single = x - rightStartX
                            Dim newStart As Single = Math.Max(rightStartX, rightStop - used * rightShare)
                            For k As Integer = rightFirst To line.Count - 1
                                line(k).X += newStart - rightStartX
                            Next
                            x = newStart + used
                            rightStop = -1
                        End Sub
                    Dim flush As Action =
                        Sub()
                            settleRight()
                            If lineHeight = 0 Then lineHeight = p.Runs.Where(Function(r) r.Format IsNot Nothing).Select(Function(r) r.Format.Size * 1.2F).DefaultIfEmpty(If(p.HasBreak, p.BreakFormat.Size, tc.Font.SizeInPoints) * 1.2F).First()
                            If y + lineHeight > bottom AndAlso y > top Then
                                page += 1
                                y = top
                            End If
                            Dim shift As Single = If(p.Alignment = System.Windows.Forms.HorizontalAlignment.Center, Math.Max(0, (width - x) / 2), If(p.Alignment = System.Windows.Forms.HorizontalAlignment.Right, Math.Max(0, width - x), 0))
                            ' Texts of several sizes on a line share one baseline; pictures stand on the line's foot.
                            Dim below As Single = line.Where(Function(i) i.Image Is Nothing).Select(Function(i) i.Height - i.Ascent).DefaultIfEmpty(0).Max()
                            For Each it In line
                                it.Page = page
                                it.X += left + shift
                                it.Y = If(it.Image Is Nothing, y + lineHeight - below - it.Ascent, y + lineHeight - it.Height)
                                doc.Items.Add(it)
                            Next
                            y += lineHeight
                            line.Clear()
                            x = 0
                            lineHeight = 0
                            If breakPage Then
                                page += 1
                                y = top
                                breakPage = False
                            End If
                        End Sub
                    Dim place As Action(Of PlacedItem) =
                        Sub(it As PlacedItem)
                            ' A line that holds only a tab's space so far is ended too, so the piece starts the next line.
                            If x + it.Width > width AndAlso (line.Count > 0 OrElse x > 0) Then flush()
                            it.X = x
                            line.Add(it)
                            x += it.Width
                            lineHeight = Math.Max(lineHeight, it.Height)
                        End Sub
                    For Each r As DocRun In p.Runs
                        If r.Image IsNot Nothing Then
                            Dim s As SizeF = r.Image.SizeInPoints
                            Dim scale As Single = Math.Min(1, Math.Min(width / s.Width, (bottom - top) / s.Height))
                            place(New PlacedItem With {.Image = r.Image, .Width = s.Width * scale, .Height = s.Height * scale})
                        ElseIf r.Format IsNot Nothing Then
                            Using f As Font = r.Format.ToFont(GraphicsUnit.World)
                                ' The height above the baseline is where the text is drawn: in print the foot of an H, as libgdiplus
                                ' draws by a font's hhea ascent, not by the Windows ascent that GetCellAscent gives.
                                Dim h As Single = r.Format.Size * 1.2F, a As Single
                                If ascentOf IsNot Nothing Then
                                    a = ascentOf(r.Format)
                                Else
                                    Using path As New Drawing2D.GraphicsPath()
                                        path.AddString("H", f.FontFamily, f.Style And Not FontStyle.Underline, 1000, PointF.Empty, fmt)
                                        a = r.Format.Size * path.GetBounds().Bottom / 1000
                                    End Using
                                End If
                                For Each piece As String In SplitWords(r.Text)
                                    If piece = vbTab Then
                                        settleRight()
                                        Dim stopAt = stops.FirstOrDefault(Function(s) s.Key / 20.0F > x + 0.5F)
                                        If stopAt.Key > 0 Then
                                            If stopAt.Value = TabType.RightTab OrElse stopAt.Value = TabType.CenterTab Then
                                                rightStop = stopAt.Key / 20.0F
                                                rightShare = If(stopAt.Value = TabType.CenterTab, 0.5F, 1)
                                                rightFirst = line.Count
                                                rightStartX = x
                                            Else
                                                x = stopAt.Key / 20.0F
                                            End If
                                        Else
                                            x = NextDefaultStop(x)
                                        End If
                                        lineHeight = Math.Max(lineHeight, h)
                                    ElseIf piece = ChrW(12) Then
                                        breakPage = True
                                        flush()
                                    Else
                                        Dim font As Font = f, format As TextFormat = r.Format
                                        Dim measureOf As Func(Of String, Single) = Function(t) If(measure Is Nothing, g.MeasureString(t, font, PointF.Empty, fmt).Width, measure(t, format))
                                        ' A word wider than the line is broken at its characters, as the box wraps it on screen.
                                        Dim rest As String = piece, n As Integer = 1
                                        Do While rest.Length > 1 AndAlso measureOf(rest.TrimEnd()) > width
                                            n = 1
                                            Do While n < rest.Length - 1 AndAlso measureOf(rest.Substring(0, n + 1)) <= width : n += 1 : Loop
                                            ' A character outside the basic plane (two UTF-16 units) is not parted.
                                            If n > 1 AndAlso Char.IsSurrogatePair(rest(n - 1), rest(n)) Then n -= 1
                                            place(New PlacedItem With {.Text = rest.Substring(0, n), .Format = r.Format, .Width = measureOf(rest.Substring(0, n)), .Height = h, .Ascent = a})
                                            rest = rest.Substring(n)
                                        Loop
                                        place(New PlacedItem With {.Text = rest, .Format = r.Format, .Width = measureOf(rest), .Height = h, .Ascent = a})
                                    End If
                                Next
                            End Using
                        End If
                    Next
                    flush()
                Next
            End Using
            doc.PageCount = Math.Max(1, doc.Items.Select(Function(i) i.Page).DefaultIfEmpty(1).Max())
            Return doc
        End Function

        ''' <summary>The pieces of a header's text between its tabs, each with its place in points from the left margin: a tab goes on to
        ''' the next half inch, as in a paragraph without tab stops (the header keeps none).</summary>
        Friend Function HeaderPieces(ByVal text As String, ByVal measure As Func(Of String, Single)) As List(Of KeyValuePair(Of Single, String))
            Dim pieces As New List(Of KeyValuePair(Of Single, String)), x As Single = 0
            For Each piece As String In text.Split(ControlChars.Tab)
                If pieces.Count > 0 Then x = NextDefaultStop(x)
                pieces.Add(New KeyValuePair(Of Single, String)(x, piece))
                x += measure(piece)
            Next
            Return pieces
        End Function

        ''' <summary>Where a tab goes from x (points from the left margin) where no tab stop is set: the next half inch.</summary>
        Private Function NextDefaultStop(ByVal x As Single) As Single
            Return CSng((Math.Floor(x / 36) + 1) * 36)
        End Function

        ''' <summary>Words with their trailing spaces, and tabs and page breaks on their own.</summary>
        Private Function SplitWords(ByVal s As String) As List(Of String)
            Dim result As New List(Of String)
            Dim cur As New Text.StringBuilder()
            For Each ch As Char In s
                If ch = vbTab OrElse ch = ChrW(12) Then
                    If cur.Length > 0 Then result.Add(cur.ToString())
                    cur.Clear()
                    result.Add(ch)
                ElseIf ch <> " "c AndAlso cur.Length > 0 AndAlso cur(cur.Length - 1) = " "c Then
                    result.Add(cur.ToString())
                    cur.Clear()
                    cur.Append(ch)
                Else
                    cur.Append(ch)
                End If
            Next
            If cur.Length > 0 Then result.Add(cur.ToString())
            Return result
        End Function

        ''' <summary>A print document that draws the laid out pages (those of the range chosen for printing), the header on each.</summary>
        Friend Function CreatePrintDocument(ByVal tc As TextControl, ByVal docName As String) As PrintDocument
            Dim doc As New PrintDocument With {.DocumentName = docName}
            Dim laid As LaidOutDocument = Nothing
            Dim page As Integer = 0, last As Integer = 0
            Dim size As Size = tc.PrintedPageSize
            doc.DefaultPageSettings.PaperSize = New PaperSize("Custom", size.Width, size.Height)
            AddHandler doc.BeginPrint, Sub(s, e)
                                           laid = Layout(tc)
                                           page = 0
                                           last = laid.PageCount
                                           If doc.PrinterSettings.PrintRange = PrintRange.SomePages Then
                                               page = Math.Max(1, doc.PrinterSettings.FromPage) - 1
                                               last = Math.Min(last, doc.PrinterSettings.ToPage)
                                           End If
                                       End Sub
            AddHandler doc.PrintPage,
                Sub(s As Object, e As PrintPageEventArgs)
                    page += 1
                    Dim g As Graphics = e.Graphics
                    ' A preview draws in hundredths of an inch, the unit of its page, with places and sizes in points times k: Mono's
                    ' preview places text in that unit whatever the page unit (a printed page places it in points).
                    Dim k As Single = 1
                    If doc.PrintController IsNot Nothing AndAlso doc.PrintController.IsPreview Then k = 100 / 72.0F
                    g.PageUnit = If(k = 1, GraphicsUnit.Point, GraphicsUnit.Display)
                    If laid.Header IsNot Nothing Then
                        Using f As Font = laid.HeaderFormat.ToFont(GraphicsUnit.World, k), fmt As New StringFormat(StringFormat.GenericTypographic)
                            ' A piece's blanks before its tab count, as in the body's layout and the PDF.
                            fmt.FormatFlags = fmt.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces
                            For Each piece In HeaderPieces(laid.Header.TextForPage(page), Function(t) g.MeasureString(t, f, PointF.Empty, fmt).Width / k)
                                g.DrawString(piece.Value, f, Brushes.Black, (laid.Left + piece.Key) * k, laid.HeaderY * k)
                            Next
                        End Using
                    End If
                    For Each it In laid.Items.Where(Function(i) i.Page = page)
                        If it.Image IsNot Nothing Then
                            g.DrawImage(it.Image.Picture, it.X * k, it.Y * k, it.Width * k, it.Height * k)
                        Else
                            ' Text prints opaque whatever its colour's alpha, as the box and the PDF show it.
                            Using f As Font = it.Format.ToFont(GraphicsUnit.World, k), b As New SolidBrush(Color.FromArgb(255, it.Format.Color))
                                If k = 1 OrElse it.Text.Any(Function(c) AscW(c) >= &H300) Then
                                    g.DrawString(it.Text, f, b, it.X * k, it.Y * k, StringFormat.GenericTypographic)
                                Else
                                    ' libgdiplus rounds glyph widths by the font's pixel size, so at a preview's 100 dpi a text came out up to a
                                    ' tenth wider or narrower than laid out, over the text or picture after it: its characters are spread over
                                    ' the width laid out, as the printed page has them (text holding a character from the combining marks on,
                                    ' which may join, combine, run right to left or pair, is drawn whole).
                                    Using fmt As New StringFormat(StringFormat.GenericTypographic)
                                        fmt.FormatFlags = fmt.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces
                                        Dim widths = it.Text.Select(Function(c) g.MeasureString(c, f, PointF.Empty, fmt).Width).ToArray(), x As Single = it.X * k
                                        Dim spread As Single = it.Width * k / Math.Max(1, widths.Sum())
                                        For i As Integer = 0 To it.Text.TrimEnd(" "c).Length - 1
                                            g.DrawString(it.Text(i), f, b, x, it.Y * k, StringFormat.GenericTypographic)
                                            x += widths(i) * spread
                                        Next
                                    End Using
                                End If
                            End Using
                        End If
                    Next
                    e.HasMorePages = page < last
                End Sub
            Return doc
        End Function

    End Module

End Namespace
