' Replacement of the outside rich-text control: writes the document as RTF (fonts, sizes, bold, colours,
' alignment, tab stops, pictures, targets as bookmarks, the header with its page number, page format).
Imports System.Text

Namespace TXTextControl

    Friend Module RtfWriter

        ''' <summary>The document as RTF; pngOnly writes every picture as PNG data (for readers that take no metafile).</summary>
        Friend Function Write(ByVal tc As TextControl, Optional ByVal pngOnly As Boolean = False) As String
            Dim paras As List(Of DocParagraph) = DocumentModel.Read(tc)
            Dim fonts As New List(Of String)
            Dim colors As New List(Of Integer)
            For Each p In paras
                For Each r In p.Runs.Where(Function(x) x.Format IsNot Nothing)
                    If Not fonts.Contains(r.Format.FontName) Then fonts.Add(r.Format.FontName)
                    If Not colors.Contains(r.Format.Color.ToArgb()) Then colors.Add(r.Format.Color.ToArgb())
                Next
                If p.HasBreak AndAlso Not fonts.Contains(p.BreakFormat.FontName) Then fonts.Add(p.BreakFormat.FontName)
            Next
            ' The header is written in the control's font, as the page layout draws it.
            Dim header As HeaderFooter = tc.HeadersAndFooters.GetItem(HeaderFooterType.Header)
            If (fonts.Count = 0 OrElse header IsNot Nothing) AndAlso Not fonts.Contains(tc.Font.Name) Then fonts.Add(tc.Font.Name)
            Dim sb As New StringBuilder()
            sb.Append("{\rtf1\ansi\ansicpg1252\deff0\uc1").Append(vbCrLf)
            sb.Append("{\fonttbl")
            For i As Integer = 0 To fonts.Count - 1
                sb.Append("{\f").Append(i).Append("\fnil ").Append(Escape(fonts(i))).Append(";}")
            Next
            sb.Append("}").Append(vbCrLf).Append("{\colortbl;")
            For Each c In colors
                Dim col As Color = Color.FromArgb(c)
                sb.Append("\red").Append(col.R).Append("\green").Append(col.G).Append("\blue").Append(col.B).Append(";")
            Next
            sb.Append("}").Append(vbCrLf)
            Dim size As Size = tc.PrintedPageSize, m As PageMargins = tc.PageMargins
            sb.Append("\paperw").Append(Twips(size.Width)).Append("\paperh").Append(Twips(size.Height))
            sb.Append("\margl").Append(Twips(m.Left)).Append("\margr").Append(Twips(m.Right))
            sb.Append("\margt").Append(Twips(m.Top)).Append("\margb").Append(Twips(m.Bottom))
            If tc.Landscape Then sb.Append("\landscape")
            ' The header stands a third of the top margin down, as printed.
            sb.Append("\headery").Append(Twips(m.Top) \ 3)
            sb.Append(vbCrLf)
            If header IsNot Nothing Then
                sb.Append("{\header\pard\plain\f").Append(fonts.IndexOf(tc.Font.Name)).Append("\fs").Append(CInt(tc.Font.SizeInPoints * 2)).Append(" ")
                Dim parts As String() = header.Content.Split(HeaderFooter.PageNumberMark)
                For i As Integer = 0 To parts.Length - 1
                    If i > 0 Then sb.Append("{\field{\*\fldinst PAGE}{\fldrslt ").Append(header.FirstPageNumber).Append("}}")
                    sb.Append(Escape(parts(i)))
                Next
                sb.Append("\par}").Append(vbCrLf)
            End If
            For Each p In paras
                sb.Append("\pard")
                If p.Alignment = System.Windows.Forms.HorizontalAlignment.Center Then sb.Append("\qc")
                If p.Alignment = System.Windows.Forms.HorizontalAlignment.Right Then sb.Append("\qr")
                For Each t In p.TabStops()
                    If t.Value = TabType.RightTab Then sb.Append("\tqr")
                    If t.Value = TabType.CenterTab Then sb.Append("\tqc")
                    sb.Append("\tx").Append(t.Key)
                Next
                sb.Append(" ")
                For Each r In p.Runs
                    If r.Target IsNot Nothing Then
                        sb.Append("{\*\bkmkstart ").Append(Escape(r.Target.TargetName)).Append("}{\*\bkmkend ").Append(Escape(r.Target.TargetName)).Append("}")
                    ElseIf r.Image IsNot Nothing Then
                        WritePicture(sb, r.Image, pngOnly)
                    Else
                        sb.Append("{\f").Append(fonts.IndexOf(r.Format.FontName)).Append("\fs").Append(CInt(r.Format.Size * 2))
                        If r.Format.Bold Then sb.Append("\b")
                        sb.Append(StyleWords(r.Format))
                        sb.Append("\cf").Append(colors.IndexOf(r.Format.Color.ToArgb()) + 1).Append(" ")
                        sb.Append(Escape(r.Text)).Append("}")
                    End If
                Next
                If p.HasBreak Then sb.Append("\f").Append(fonts.IndexOf(p.BreakFormat.FontName)).Append("\fs").Append(CInt(p.BreakFormat.Size * 2)).Append("\par").Append(vbCrLf)
            Next
            sb.Append("}")
            Return sb.ToString()
        End Function

        ''' <summary>The RTF words of a format's italic, underline and strikeout.</summary>
        Friend Function StyleWords(ByVal f As TextFormat) As String
            Return If((f.Styles And FontStyle.Italic) <> 0, "\i", "") & If((f.Styles And FontStyle.Underline) <> 0, "\ul", "") & If((f.Styles And FontStyle.Strikeout) <> 0, "\strike", "")
        End Function

        ''' <summary>1/100 inch to twips.</summary>
        Private Function Twips(ByVal hundredths As Integer) As Integer
            Return CInt(hundredths * 14.4)
        End Function

        Friend Function Escape(ByVal s As String) As String
            Dim sb As New StringBuilder()
            For Each ch As Char In s
                Select Case ch
                    Case "\"c, "{"c, "}"c : sb.Append("\").Append(ch)
                    Case vbTab : sb.Append("\tab ")
                    Case ChrW(12) : sb.Append("\page ")
                    Case Else
                        If AscW(ch) > 126 Then
                            ' The fallback "?" as an escape: some readers run a literal "?" and the letters after it into the \u word.
                            sb.Append("\u").Append(CShort(If(AscW(ch) > 32767, AscW(ch) - 65536, AscW(ch)))).Append("\'3f")
                        ElseIf AscW(ch) >= 32 Then
                            sb.Append(ch)
                        End If
                End Select
            Next
            Return sb.ToString()
        End Function

        ''' <summary>A picture as embedded data, or, with SaveAsFileReference, written to its export file and linked.</summary>
        Private Sub WritePicture(ByVal sb As StringBuilder, ByVal img As Image, ByVal pngOnly As Boolean)
            If img.SaveMode = ImageSaveMode.SaveAsFileReference AndAlso img.ExportFileName <> "" AndAlso Not pngOnly Then
                IO.File.WriteAllBytes(img.ExportFileName, img.Data)
                sb.Append("{\field{\*\fldinst INCLUDEPICTURE """).Append(Escape(img.ExportFileName.Replace("\", "\\"))).Append("""}{\fldrslt }}")
                Return
            End If
            Dim data As Byte() = img.Data, kind As String = If(pngOnly, Nothing, BlipKind(data))
            If kind Is Nothing Then
                data = img.ToPng()
                kind = "pngblip"
            End If
            ' The HTML converter takes no scale above 100 %, so for it the shown size is written as the goal, at 100 %.
            Dim scaleX As Integer = If(pngOnly, 100, img.HorizontalScaling), scaleY As Integer = If(pngOnly, 100, img.VerticalScaling)
            Dim natural As SizeF = New SizeF(img.SizeInPoints.Width * 100 / scaleX, img.SizeInPoints.Height * 100 / scaleY)
            sb.Append("{\pict\").Append(kind).Append("\picw").Append(img.Picture.Width).Append("\pich").Append(img.Picture.Height)
            sb.Append("\picwgoal").Append(CInt(natural.Width * 20)).Append("\pichgoal").Append(CInt(natural.Height * 20))
            sb.Append("\picscalex").Append(scaleX).Append("\picscaley").Append(scaleY).Append(vbCrLf)
            For i As Integer = 0 To data.Length - 1
                sb.Append(data(i).ToString("x2"))
                If i Mod 64 = 63 Then sb.Append(vbCrLf)
            Next
            sb.Append("}")
        End Sub

        ''' <summary>The RTF picture kind of file bytes, or Nothing when they must be converted.</summary>
        Friend Function BlipKind(ByVal data As Byte()) As String
            If data.Length > 8 AndAlso data(0) = &H89 AndAlso data(1) = &H50 AndAlso data(2) = &H4E AndAlso data(3) = &H47 Then Return "pngblip"
            If data.Length > 2 AndAlso data(0) = &HFF AndAlso data(1) = &HD8 Then Return "jpegblip"
            If data.Length > 44 AndAlso data(0) = 1 AndAlso data(40) = &H20 AndAlso data(41) = &H45 AndAlso data(42) = &H4D AndAlso data(43) = &H46 Then Return "emfblip"
            Return Nothing
        End Function

    End Module

End Namespace
