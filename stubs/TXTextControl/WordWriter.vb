' Replacement of the outside rich-text control: DOCX export, handed on to the DocumentFormat.OpenXml package.
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Wordprocessing
Imports A = DocumentFormat.OpenXml.Drawing
Imports DW = DocumentFormat.OpenXml.Drawing.Wordprocessing
Imports PIC = DocumentFormat.OpenXml.Drawing.Pictures

Namespace TXTextControl

    Friend Module WordWriter

        Friend Sub Write(ByVal tc As TextControl, ByVal fileName As String)
            ' The file is the writer's own stream, so it is closed even when the package's closing save fails (a character XML refuses).
            Using stream As New IO.FileStream(fileName, IO.FileMode.Create), docx As WordprocessingDocument = WordprocessingDocument.Create(stream, WordprocessingDocumentType.Document)
                Dim main As MainDocumentPart = docx.AddMainDocumentPart()
                Dim body As New Body()
                main.Document = New Document(body)
                Dim pictureId As UInteger = 1, bookmarkId As Integer = 1
                For Each p As DocParagraph In DocumentModel.Read(tc)
                    Dim para As New Paragraph()
                    Dim props As New ParagraphProperties()
                    Dim stops = p.TabStops()
                    If stops.Count > 0 Then
                        props.Append(New Tabs(stops.Select(Function(s) New TabStop With {.Val = If(s.Value = TabType.RightTab, TabStopValues.Right, If(s.Value = TabType.CenterTab, TabStopValues.Center, TabStopValues.Left)), .Position = s.Key})))
                    End If
                    If p.Alignment = System.Windows.Forms.HorizontalAlignment.Center Then props.Append(New Justification With {.Val = JustificationValues.Center})
                    If p.Alignment = System.Windows.Forms.HorizontalAlignment.Right Then props.Append(New Justification With {.Val = JustificationValues.Right})
                    If p.HasBreak Then props.Append(New ParagraphMarkRunProperties(New RunFonts With {.Ascii = p.BreakFormat.FontName, .HighAnsi = p.BreakFormat.FontName}, New FontSize With {.Val = CStr(CInt(p.BreakFormat.Size * 2))}))
                    para.Append(props)
                    For Each r As DocRun In p.Runs
                        If r.Target IsNot Nothing Then
                            Dim name As String = New String(r.Target.TargetName.Select(Function(c) If(Char.IsLetterOrDigit(c), c, "_"c)).ToArray())
                            para.Append(New BookmarkStart With {.Id = CStr(bookmarkId), .Name = Left("_" & name, 40)})
                            para.Append(New BookmarkEnd With {.Id = CStr(bookmarkId)})
                            bookmarkId += 1
                        ElseIf r.Image IsNot Nothing Then
                            ' A PNG, JPEG or metafile (a chart) goes in as read; other pictures as PNG.
                            Dim kind As String = RtfWriter.BlipKind(r.Image.Data)
                            Dim part As ImagePart = main.AddImagePart(If(kind = "emfblip", ImagePartType.Emf, If(kind = "jpegblip", ImagePartType.Jpeg, ImagePartType.Png)))
                            Using ms As New IO.MemoryStream(If(kind Is Nothing, r.Image.ToPng(), r.Image.Data))
                                part.FeedData(ms)
                            End Using
                            para.Append(New Run(PictureDrawing(main.GetIdOfPart(part), r.Image.SizeInPoints, pictureId)))
                            pictureId += 1UI
                        Else
                            para.Append(TextRun(r.Text, r.Format))
                        End If
                    Next
                    body.Append(para)
                Next
                Dim size As Size = tc.PrintedPageSize, m As PageMargins = tc.PageMargins
                Dim section As New SectionProperties()
                ' Only the header is exported here. A footer held in HeadersAndFooters is not
                ' written, unlike TX Text Control's own DOCX export, which saves footers as well.
                Dim header As HeaderFooter = tc.HeadersAndFooters.GetItem(HeaderFooterType.Header)
                If header IsNot Nothing Then
                    Dim hp As HeaderPart = main.AddNewPart(Of HeaderPart)()
                    Dim hpara As New Paragraph()
                    ' Line breaks are stripped from the header, so a header of several lines comes
                    ' out as a single paragraph, whereas TX Text Control keeps the header's own
                    ' paragraphs.
                    Dim parts As String() = header.Content.Replace(vbCr, "").Replace(vbLf, "").Split(HeaderFooter.PageNumberMark)
                    Dim hf As New TextFormat(tc.Font.Name, tc.Font.SizeInPoints, False, System.Drawing.Color.Black)
                    For i As Integer = 0 To parts.Length - 1
                        If i > 0 Then hpara.Append(New SimpleField(TextRun(CStr(header.FirstPageNumber), hf)) With {.Instruction = " PAGE "})
                        hpara.Append(TextRun(parts(i), hf))
                    Next
                    hp.Header = New Header(hpara)
                    section.Append(New HeaderReference With {.Type = HeaderFooterValues.Default, .Id = main.GetIdOfPart(hp)})
                End If
                Dim pageSize As New PageSize With {.Width = CUInt(size.Width * 14.4), .Height = CUInt(size.Height * 14.4)}
                If size.Width > size.Height Then pageSize.Orient = PageOrientationValues.Landscape
                section.Append(pageSize)
                section.Append(New PageMargin With {.Left = CUInt(m.Left * 14.4), .Right = CUInt(m.Right * 14.4), .Top = CInt(m.Top * 14.4), .Bottom = CInt(m.Bottom * 14.4), .Header = CUInt(m.Top * 4.8), .Footer = 720UI, .Gutter = 0UI})
                body.Append(section)
                main.Document.Save()
            End Using
        End Sub

        ''' <summary>A run of text in a format; tabs and page breaks become their own elements.</summary>
        Private Function TextRun(ByVal text As String, ByVal format As TextFormat) As Run
            Dim run As New Run()
            Dim rp As New RunProperties()
            rp.Append(New RunFonts With {.Ascii = format.FontName, .HighAnsi = format.FontName})
            If format.Bold Then rp.Append(New Bold())
            If (format.Styles And FontStyle.Italic) <> 0 Then rp.Append(New Italic())
            If (format.Styles And FontStyle.Strikeout) <> 0 Then rp.Append(New Strike())
            rp.Append(New DocumentFormat.OpenXml.Wordprocessing.Color With {.Val = (format.Color.ToArgb() And &HFFFFFF).ToString("X6")})
            rp.Append(New FontSize With {.Val = CStr(CInt(format.Size * 2))})
            If (format.Styles And FontStyle.Underline) <> 0 Then rp.Append(New Underline With {.Val = UnderlineValues.Single})
            run.Append(rp)
            Dim piece As New System.Text.StringBuilder()
            Dim flushText As Action = Sub()
                                          If piece.Length > 0 Then run.Append(New Text(piece.ToString()) With {.Space = SpaceProcessingModeValues.Preserve})
                                          piece.Clear()
                                      End Sub
            For Each ch As Char In text
                If ch = vbTab Then
                    flushText()
                    run.Append(New TabChar())
                ElseIf ch = ChrW(12) Then
                    flushText()
                    run.Append(New Break With {.Type = BreakValues.Page})
                ElseIf AscW(ch) >= 32 Then
                    piece.Append(ch)
                End If
            Next
            flushText()
            Return run
        End Function

        ''' <summary>An inline picture of the given size in points.</summary>
        Private Function PictureDrawing(ByVal relationshipId As String, ByVal size As SizeF, ByVal id As UInteger) As Drawing
            Dim cx As Long = CLng(size.Width * 12700), cy As Long = CLng(size.Height * 12700)
            Dim pic As New PIC.Picture(
                New PIC.NonVisualPictureProperties(New PIC.NonVisualDrawingProperties With {.Id = 0UI, .Name = "Picture" & id & ".png"}, New PIC.NonVisualPictureDrawingProperties()),
                New PIC.BlipFill(New A.Blip With {.Embed = relationshipId}, New A.Stretch(New A.FillRectangle())),
                New PIC.ShapeProperties(New A.Transform2D(New A.Offset With {.X = 0L, .Y = 0L}, New A.Extents With {.Cx = cx, .Cy = cy}),
                                        New A.PresetGeometry(New A.AdjustValueList()) With {.Preset = A.ShapeTypeValues.Rectangle}))
            Dim inline As New DW.Inline(
                New DW.Extent With {.Cx = cx, .Cy = cy},
                New DW.EffectExtent With {.LeftEdge = 0L, .TopEdge = 0L, .RightEdge = 0L, .BottomEdge = 0L},
                New DW.DocProperties With {.Id = id, .Name = "Picture " & id},
                New DW.NonVisualGraphicFrameDrawingProperties(New A.GraphicFrameLocks With {.NoChangeAspect = True}),
                New A.Graphic(New A.GraphicData(pic) With {.Uri = "http://schemas.openxmlformats.org/drawingml/2006/picture"})) With
                {.DistanceFromTop = 0UI, .DistanceFromBottom = 0UI, .DistanceFromLeft = 0UI, .DistanceFromRight = 0UI}
            Return New Drawing(inline)
        End Function

    End Module

End Namespace
