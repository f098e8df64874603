' Replacement of the outside rich-text control: reads RTF (the part the writer writes and the common
' rest: fonts, sizes, bold, colours, alignment, tab stops, pictures, bookmarks and the links to them, header, page format).
Imports System.Text

Namespace TXTextControl

    Friend Module RtfReader

        Private Enum Dest
            Main
            Header
            Skip
            FontTable
            ColorTable
            Picture
            FieldInstruction
            Bookmark
            Footnote
            Shape
        End Enum

        Private Class State
            Friend Dest As Dest = Dest.Main
            Friend Font As Integer
            Friend HalfPoints As Integer = 24
            Friend Bold As Boolean
            Friend Styles As FontStyle
            Friend ColorIndex As Integer
            Friend SkipResult As Boolean
            ' The characters read in place of a \u character (\uc), kept with the group as the other properties.
            Friend UcSkip As Integer = 1

            Friend Function Clone() As State
                Return DirectCast(MemberwiseClone(), State)
            End Function
        End Class

        ''' <summary>Inserts the RTF at the input position; takePageFormat also takes its page size, margins and header.
        ''' beforeInsert runs once the whole RTF is read, before the control is changed.</summary>
        Friend Sub Read(ByVal tc As TextControl, ByVal rtf As String, ByVal takePageFormat As Boolean, Optional ByVal beforeInsert As Action = Nothing)
            Dim fonts As New Dictionary(Of Integer, String)
            Dim colors As New List(Of Color)
            Dim text As New StringBuilder()
            Dim formats As New List(Of KeyValuePair(Of Integer, TextFormat))
            Dim paraAlign As New List(Of System.Windows.Forms.HorizontalAlignment)
            Dim paraTabs As New List(Of TabMark)
            Dim images As New List(Of Image)
            Dim targets As New List(Of DocumentTarget)
            Dim links As New List(Of LinkMark), linkDepth As Integer = -1
            Dim headerText As New StringBuilder()
            Dim hasHeader As Boolean = False
            Dim pageW As Integer = tc.PageSize.Width * 144 \ 10, pageH As Integer = tc.PageSize.Height * 144 \ 10
            Dim mar As Integer() = {tc.PageMargins.Left * 144 \ 10, tc.PageMargins.Top * 144 \ 10, tc.PageMargins.Right * 144 \ 10, tc.PageMargins.Bottom * 144 \ 10}
            Dim landscape As Boolean = False ' a file without \landscape (or a wide paper) is portrait, as RTF has it
            Dim align As System.Windows.Forms.HorizontalAlignment = System.Windows.Forms.HorizontalAlignment.Left
            Dim tabPos As New List(Of Integer), tabTypes As New List(Of TabType), nextTab As TabType = TabType.LeftTab
            Dim st As New State(), stack As New Stack(Of State)
            Dim fontName As New StringBuilder(), fontNumber As Integer = 0
            Dim red As Integer = 0, green As Integer = 0, blue As Integer = 0
            Dim pictHex As New StringBuilder(), pictScale As Integer() = {100, 100}, pictGoal As Integer() = {0, 0}, pictDib As Boolean = False
            Dim instr As New StringBuilder(), bookmark As New StringBuilder()
            Dim skipChars As Integer = 0, defaultFont As Integer = 0, sections As Integer = 0
            Dim cp1252 As Encoding = Encoding.GetEncoding(1252)
            ' Bytes are read in the code page of the font in use (its \fcharset) or of the document (\ansicpg); a double-byte
            ' character's two bytes make one.
            Dim ansiCp As Integer = 1252, fontCps As New Dictionary(Of Integer, Integer), decoder As Decoder = Nothing, decoderCp As Integer = 0
            Dim charsetCps As New Dictionary(Of Integer, Integer) From {{0, 1252}, {128, 932}, {129, 949}, {134, 936}, {136, 950}, {161, 1253}, {162, 1254}, {163, 1258}, {177, 1255}, {178, 1256}, {186, 1257}, {204, 1251}, {222, 874}, {238, 1250}}
            Dim known As New HashSet(Of Integer)(Encoding.GetEncodings().Select(Function(e) e.CodePage))
            Dim decode As Func(Of Byte(), String) =
                Function(bytes As Byte()) As String
                    Dim font As Integer = If(st.Dest = Dest.FontTable, fontNumber, st.Font)
                    Dim cp As Integer = If(fontCps.ContainsKey(font), fontCps(font), ansiCp)
                    If Not known.Contains(cp) Then cp = 1252
                    If cp <> decoderCp Then decoder = Encoding.GetEncoding(cp).GetDecoder() : decoderCp = cp
                    Dim chars(bytes.Length) As Char
                    Return New String(chars, 0, decoder.GetChars(bytes, 0, bytes.Length, chars, 0))
                End Function

            ' Adds text to where the current group's text goes.
            Dim emit As Action(Of String) =
                Sub(s As String)
                    If skipChars > 0 Then
                        Dim n As Integer = Math.Min(skipChars, s.Length)
                        skipChars -= n
                        s = s.Substring(n)
                        If s = "" Then Return
                    End If
                    Select Case st.Dest
                        Case Dest.Main, Dest.Footnote
                            If st.SkipResult Then Return
                            Dim f As New TextFormat(If(fonts.ContainsKey(st.Font), fonts(st.Font), tc.Font.Name), st.HalfPoints / 2.0F, st.Bold,
                                                    If(st.ColorIndex > 0 AndAlso st.ColorIndex < colors.Count, colors(st.ColorIndex), Color.Black)) With {.Styles = st.Styles}
                            formats.Add(New KeyValuePair(Of Integer, TextFormat)(text.Length, f))
                            For Each ch As Char In s
                                text.Append(ch)
                                If ch = vbLf Then
                                    paraAlign.Add(align)
                                    paraTabs.Add(New TabMark With {.Positions = tabPos.ToArray(), .Types = tabTypes.ToArray()})
                                End If
                            Next
                        Case Dest.Header
                            If Not st.SkipResult AndAlso s <> vbLf Then headerText.Append(s)
                        Case Dest.FontTable
                            fontName.Append(s)
                            If fontName.ToString().Contains(";") Then
                                fonts(fontNumber) = fontName.ToString().Split(";"c)(0).Trim()
                                fontName.Clear()
                            End If
                        Case Dest.ColorTable
                            For Each ch As Char In s.Where(Function(x) x = ";"c)
                                colors.Add(Color.FromArgb(red, green, blue))
                                red = 0 : green = 0 : blue = 0
                            Next
                        Case Dest.Picture
                            pictHex.Append(s)
                        Case Dest.FieldInstruction
                            instr.Append(s)
                        Case Dest.Bookmark
                            bookmark.Append(s)
                    End Select
                End Sub

            ' Adds the picture read from bytes at the end of the main text.
            Dim addPicture As Action(Of Byte()) =
                Sub(data As Byte())
                    If st.SkipResult Then Return
                    Dim img As New Image With {.Data = data}
                    Try
                        img.LoadPicture()
                    Catch ex As ArgumentException
                        Return
                    End Try
                    ' The size the picture is shown at (twips) comes before the picture's own resolution, where it differs from the
                    ' picture's own size by more than that size's rounding to whole twips (the writer's goal); a scale taken from the
                    ' rounding moved a little at each save and open.
                    Dim natural As SizeF = img.SizeInPoints
                    ' A scale below 1 % is read as 1 % (the writers size a picture by dividing by its scale).
                    img.HorizontalScaling = Math.Max(1, If(pictGoal(0) > 0 AndAlso Math.Abs(pictGoal(0) - natural.Width * 20) > 1, CInt(pictGoal(0) / 20.0F / natural.Width * pictScale(0)), pictScale(0)))
                    img.VerticalScaling = Math.Max(1, If(pictGoal(1) > 0 AndAlso Math.Abs(pictGoal(1) - natural.Height * 20) > 1, CInt(pictGoal(1) / 20.0F / natural.Height * pictScale(1)), pictScale(1)))
                    img.Position = text.Length
                    images.Add(img)
                    Dim keep As Integer = st.HalfPoints
                    st.HalfPoints = CInt(Math.Max(2, Math.Min(3000, img.SizeInPoints.Height / 1.17F * 2)))
                    Dim keepDest As Dest = st.Dest
                    st.Dest = Dest.Main
                    emit(TextControl.ImageChar)
                    st.Dest = keepDest
                    st.HalfPoints = keep
                End Sub

            Dim i As Integer = 0
            Do While i < rtf.Length
                Dim c As Char = rtf(i)
                Select Case c
                    Case "{"c
                        stack.Push(st.Clone())
                        i += 1
                    Case "}"c
                        Dim closing As State = st
                        st = If(stack.Count > 0, stack.Pop(), New State())
                        ' The field of a link closes: its result text is the link.
                        If stack.Count < linkDepth Then
                            links(links.Count - 1).Length = text.Length - links(links.Count - 1).Position
                            linkDepth = -1
                        End If
                        If closing.Dest = Dest.Picture AndAlso st.Dest <> Dest.Picture Then
                            Dim hex As String = New String(pictHex.ToString().Where(AddressOf Uri.IsHexDigit).ToArray())
                            Dim bytes((hex.Length \ 2) - 1) As Byte
                            For b As Integer = 0 To bytes.Length - 1
                                bytes(b) = Convert.ToByte(hex.Substring(b * 2, 2), 16)
                            Next
                            pictHex.Clear()
                            ' A device-independent bitmap is a BMP file without the file's header, which goes before it; its pixels
                            ' follow the bitmap header, the colour table and (after a 40-byte header) the colour masks.
                            If pictDib AndAlso bytes.Length > 40 Then
                                Dim headerSize As Integer = BitConverter.ToInt32(bytes, 0), bits As Integer = BitConverter.ToInt16(bytes, 14), used As Integer = BitConverter.ToInt32(bytes, 32)
                                Dim offset As Integer = 14 + headerSize + 4 * If(used > 0, used, If(bits <= 8, 1 << bits, 0)) + If(headerSize = 40 AndAlso BitConverter.ToInt32(bytes, 16) = 3, 12, 0)
                                bytes = New Byte() {&H42, &H4D}.Concat(BitConverter.GetBytes(bytes.Length + 14)).Concat(New Byte(3) {}).Concat(BitConverter.GetBytes(offset)).Concat(bytes).ToArray()
                            End If
                            If bytes.Length > 0 Then addPicture(bytes)
                            pictGoal = New Integer() {0, 0}
                        ElseIf closing.Dest = Dest.FieldInstruction AndAlso st.Dest <> Dest.FieldInstruction Then
                            Dim ins As String = instr.ToString().Trim()
                            instr.Clear()
                            If ins.StartsWith("PAGE", StringComparison.OrdinalIgnoreCase) AndAlso Not ins.StartsWith("PAGEREF", StringComparison.OrdinalIgnoreCase) Then
                                ' In the header the page number stands for the result; elsewhere the result shows.
                                If st.Dest = Dest.Header Then headerText.Append(HeaderFooter.PageNumberMark) : st.SkipResult = True
                            ElseIf ins.StartsWith("INCLUDEPICTURE", StringComparison.OrdinalIgnoreCase) Then
                                Dim q As String() = ins.Split(""""c)
                                Dim path As String = If(q.Length > 1, q(1).Replace("\\", "\"), "")
                                ' The linked file stands for the picture kept as the field's result; without it, or where it is no picture
                                ' that can be read (cut short, empty), the result shows (a picture in the header is left out).
                                If IO.File.Exists(path) AndAlso st.Dest <> Dest.Header Then
                                    Dim taken As Integer = images.Count
                                    addPicture(IO.File.ReadAllBytes(path))
                                    If images.Count > taken Then images(images.Count - 1).FileName = path : st.SkipResult = True
                                End If
                            ElseIf ins.StartsWith("HYPERLINK", StringComparison.OrdinalIgnoreCase) AndAlso ins.Contains("\l") AndAlso ins.Split(""""c).Length > 2 Then
                                links.Add(New LinkMark With {.TargetName = ins.Split(""""c)(1), .Position = text.Length})
                                linkDepth = stack.Count
                            End If
                        ElseIf closing.Dest = Dest.Bookmark AndAlso st.Dest <> Dest.Bookmark Then
                            Dim name As String = bookmark.ToString()
                            bookmark.Clear()
                            If name <> "" Then targets.Add(New DocumentTarget(name) With {.Position = text.Length})
                        ElseIf closing.Dest = Dest.FontTable AndAlso st.Dest = Dest.FontTable AndAlso fontName.Length > 0 Then
                            fonts(fontNumber) = fontName.ToString().Trim()
                            fontName.Clear()
                        End If
                        i += 1
                        ' The document ends with its outermost group, as word processors read it: text after it is not part of it.
                        If stack.Count = 0 Then Exit Do
                    Case "\"c
                        i += 1
                        If i >= rtf.Length Then Exit Do
                        Dim n As Char = rtf(i)
                        If Char.IsLetter(n) Then
                            Dim w As Integer = i
                            Do While i < rtf.Length AndAlso Char.IsLetter(rtf(i))
                                i += 1
                            Loop
                            Dim word As String = rtf.Substring(w, i - w)
                            Dim p As Integer = i
                            If i < rtf.Length AndAlso (rtf(i) = "-"c OrElse Char.IsDigit(rtf(i))) Then
                                i += 1
                                Do While i < rtf.Length AndAlso Char.IsDigit(rtf(i))
                                    i += 1
                                Loop
                            End If
                            Dim hasParam As Boolean = i > p
                            Dim param As Integer = If(hasParam, CInt(Math.Max(Integer.MinValue, Math.Min(Integer.MaxValue, CLng(rtf.Substring(p, i - p))))), 0)
                            If i < rtf.Length AndAlso rtf(i) = " "c Then i += 1
                            Dim inPict As Boolean = st.Dest = Dest.Picture
                            Dim inMain As Boolean = st.Dest = Dest.Main
                            ' Binary data (\binN) is a picture's bytes or skipped, wherever it stands.
                            If word = "bin" AndAlso inPict Then pictHex.Append(BitConverter.ToString(cp1252.GetBytes(rtf.Substring(i, param))).Replace("-", ""))
                            If word = "bin" Then i += Math.Max(0, param)
                            If st.Dest = Dest.Skip Then word = ""
                            Select Case word
                                Case "fonttbl" : st.Dest = Dest.FontTable
                                Case "colortbl" : st.Dest = Dest.ColorTable
                                ' A picture in the header is not kept: the header holds text.
                                Case "pict" : st.Dest = If(st.Dest = Dest.Header, Dest.Skip, Dest.Picture) : pictScale = New Integer() {100, 100} : pictGoal = New Integer() {0, 0} : pictDib = False
                                Case "fldinst" : st.Dest = Dest.FieldInstruction
                                Case "bkmkstart" : st.Dest = Dest.Bookmark
                                Case "header", "headerl", "headerr", "headerf"
                                    ' The running header (\header, \headerr) is the header; a left-page or first-page one only where there is none.
                                    If takePageFormat AndAlso (Not hasHeader OrElse word = "header" OrElse word = "headerr") Then
                                        st.Dest = Dest.Header
                                        If hasHeader Then headerText.Clear()
                                        hasHeader = True
                                    Else
                                        st.Dest = Dest.Skip
                                    End If
                                Case "fldrslt"
                                Case "stylesheet", "info", "footer", "footerl", "footerr", "footerf", "nonshppict", "listtable", "listoverridetable", "bkmkend", "objdata", "sp", "pn", "xe", "tc", "txe", "rxe", "filetbl", "revtbl"
                                    st.Dest = Dest.Skip
                                ' A footnote's or text box's text stays in the text, its paragraph formatting apart (a text box in the header is left out).
                                Case "footnote", "shptxt" : st.Dest = If(st.Dest = Dest.Header, Dest.Skip, Dest.Footnote)
                                Case "red" : red = param
                                Case "green" : green = param
                                Case "blue" : blue = param
                                Case "f"
                                    If st.Dest = Dest.FontTable Then
                                        fontNumber = param
                                        fontName.Clear()
                                    Else
                                        st.Font = param
                                    End If
                                ' A size is read as one the control takes, up to the 1500 points of a picture's line (a size of 0 or less can't be drawn).
                                Case "fs" : st.HalfPoints = If(hasParam, Math.Max(1, Math.Min(3000, param)), 24)
                                Case "b" : st.Bold = Not hasParam OrElse param <> 0
                                Case "i" : st.Styles = If(Not hasParam OrElse param <> 0, st.Styles Or FontStyle.Italic, st.Styles And Not FontStyle.Italic)
                                Case "ul" : st.Styles = If(Not hasParam OrElse param <> 0, st.Styles Or FontStyle.Underline, st.Styles And Not FontStyle.Underline)
                                Case "ulnone" : st.Styles = st.Styles And Not FontStyle.Underline
                                Case "strike" : st.Styles = If(Not hasParam OrElse param <> 0, st.Styles Or FontStyle.Strikeout, st.Styles And Not FontStyle.Strikeout)
                                Case "cf" : st.ColorIndex = param
                                Case "deff" : st.Font = param : defaultFont = param
                                Case "plain" : st.Font = defaultFont : st.HalfPoints = 24 : st.Bold = False : st.Styles = FontStyle.Regular : st.ColorIndex = 0
                                Case "pard"
                                    If Not inMain Then Exit Select
                                    align = System.Windows.Forms.HorizontalAlignment.Left
                                    tabPos.Clear() : tabTypes.Clear()
                                Case "ql" : If inMain Then align = System.Windows.Forms.HorizontalAlignment.Left
                                Case "qc" : If inMain Then align = System.Windows.Forms.HorizontalAlignment.Center
                                Case "qr" : If inMain Then align = System.Windows.Forms.HorizontalAlignment.Right
                                Case "tqr" : nextTab = If(inMain, TabType.RightTab, TabType.LeftTab)
                                Case "tqc" : nextTab = If(inMain, TabType.CenterTab, TabType.LeftTab)
                                Case "tx"
                                    If Not inMain Then Exit Select
                                    tabPos.Add(param)
                                    tabTypes.Add(nextTab)
                                    nextTab = TabType.LeftTab
                                Case "par", "line", "row" : If Not inPict Then emit(vbLf)
                                Case "sect" : emit(vbLf) : sections += 1
                                Case "tab", "cell", "nestcell" : emit(vbTab)
                                Case "page" : emit(ChrW(12))
                                Case "emdash" : emit(ChrW(&H2014))
                                Case "endash" : emit(ChrW(&H2013))
                                Case "bullet" : emit(ChrW(&H2022))
                                Case "emspace" : emit(ChrW(&H2003))
                                Case "enspace" : emit(ChrW(&H2002))
                                Case "qmspace" : emit(ChrW(&H2005))
                                Case "lquote" : emit(ChrW(&H2018))
                                Case "rquote" : emit(ChrW(&H2019))
                                Case "ldblquote" : emit(ChrW(&H201C))
                                Case "rdblquote" : emit(ChrW(&H201D))
                                Case "uc" : st.UcSkip = param
                                Case "ansicpg" : ansiCp = param
                                Case "fcharset" : If st.Dest = Dest.FontTable AndAlso charsetCps.ContainsKey(param) Then fontCps(fontNumber) = charsetCps(param)
                                Case "u"
                                    emit(ChrW(If(param < 0, param + 65536, param)))
                                    skipChars = st.UcSkip
                                Case "dibitmap" : pictDib = inPict
                                Case "picwgoal" : If inPict Then pictGoal(0) = param
                                Case "pichgoal" : If inPict Then pictGoal(1) = param
                                Case "picscalex" : pictScale(0) = param
                                Case "picscaley" : pictScale(1) = param
                                ' The page is the document's, or its first section's where that gives its own.
                                Case "paperw", "pgwsxn" : If sections = 0 Then pageW = param
                                Case "paperh", "pghsxn" : If sections = 0 Then pageH = param
                                Case "margl", "marglsxn" : If sections = 0 Then mar(0) = param
                                Case "margt", "margtsxn" : If sections = 0 Then mar(1) = param
                                Case "margr", "margrsxn" : If sections = 0 Then mar(2) = param
                                Case "margb", "margbsxn" : If sections = 0 Then mar(3) = param
                                Case "landscape", "lndscpsxn" : If sections = 0 Then landscape = True
                            End Select
                        ElseIf n = "'"c AndAlso i + 2 < rtf.Length Then
                            Dim code As Byte = Convert.ToByte(rtf.Substring(i + 1, 2), 16)
                            i += 3
                            ' A \u character's fallback counts bytes, so a double-byte character's two are skipped as two.
                            If skipChars > 0 Then skipChars -= 1 Else emit(decode({code}))
                        ElseIf n = "*"c Then
                            ' An ignorable destination: skipped unless its word is one read above.
                            i += 1
                            Dim w As Integer = i + 1
                            Dim k As Integer = w
                            Do While k < rtf.Length AndAlso Char.IsLetter(rtf(k))
                                k += 1
                            Loop
                            Dim word As String = If(i < rtf.Length AndAlso rtf(i) = "\"c, rtf.Substring(w, k - w), "")
                            ' A shape in the text is read for its text box (\shptxt) alone.
                            If word = "shpinst" AndAlso st.Dest = Dest.Main Then
                                st.Dest = Dest.Shape
                            ElseIf word <> "fldinst" AndAlso word <> "fldrslt" AndAlso word <> "footnote" AndAlso word <> "bkmkstart" AndAlso word <> "shppict" AndAlso word <> "bkmkend" Then
                                st.Dest = Dest.Skip
                            End If
                        Else
                            i += 1
                            Select Case n
                                Case "\"c, "{"c, "}"c : emit(n)
                                Case "~"c : emit(ChrW(160))
                                Case "_"c : emit("-")
                                Case vbCr, vbLf : emit(vbLf)
                            End Select
                        End If
                    Case vbCr, vbLf
                        i += 1
                    Case Else
                        Dim w As Integer = i
                        Do While i < rtf.Length AndAlso rtf(i) <> "\"c AndAlso rtf(i) <> "{"c AndAlso rtf(i) <> "}"c AndAlso rtf(i) <> vbCr AndAlso rtf(i) <> vbLf
                            i += 1
                        Loop
                        If st.Dest <> Dest.Skip Then emit(decode(cp1252.GetBytes(rtf.Substring(w, i - w))))
                End Select
            Loop

            ' The text goes in at once; then formats, paragraphs, pictures and targets are laid on it.
            Dim all As String = text.ToString()
            If all.Length > 0 AndAlso all(all.Length - 1) <> vbLf Then
                paraAlign.Add(align)
                paraTabs.Add(New TabMark With {.Positions = tabPos.ToArray(), .Types = tabTypes.ToArray()})
            End If
            ' Runs of one format: start, end and format.
            Dim runs As New List(Of Tuple(Of Integer, Integer, TextFormat))
            For f As Integer = 0 To formats.Count - 1
                Dim start As Integer = formats(f).Key
                Do While f + 1 < formats.Count AndAlso formats(f + 1).Value.SameAs(formats(f).Value)
                    f += 1
                Loop
                Dim [end] As Integer = If(f + 1 < formats.Count, formats(f + 1).Key, all.Length)
                If [end] > start Then runs.Add(Tuple.Create(start, [end], formats(f).Value))
            Next
            If beforeInsert IsNot Nothing Then beforeInsert()
            Dim at As Integer = tc.Editor.SelectionStart
            Dim tookRtf As Boolean = tc.InsertRtf(at, all, DisplayRtf(all, runs, paraAlign, tc.ZoomFactor / 100.0F))
            If tookRtf Then
                For Each r In runs
                    tc.MarkFormat(at + r.Item1, r.Item2 - r.Item1, r.Item3)
                Next
                tc.ShowPicturesBeforePictures(at, all, runs)
            Else
                ' The box did not take the text as given: it goes in run by run.
                tc.Editor.Select(at, 0)
                For Each r In runs
                    tc.InsertText(all.Substring(r.Item1, r.Item2 - r.Item1), r.Item3)
                Next
            End If
            ' Paragraphs whose alignment the box did not take get it here (each change lays out the whole text again). Of
            ' text the box took as RTF, only the first and last paragraphs, which join the text around them, and those not
            ' on the left are looked at: each selection moved makes Mono's box re-read its whole text.
            Dim ps As Integer = 0
            For k As Integer = 0 To paraAlign.Count - 1
                Dim a As System.Windows.Forms.HorizontalAlignment = paraAlign(k)
                If Not tookRtf OrElse a <> System.Windows.Forms.HorizontalAlignment.Left OrElse k = 0 OrElse k = paraAlign.Count - 1 Then
                    tc.Editor.Select(at + ps, 0)
                    If tc.Editor.SelectionAlignment <> a Then tc.Editor.SelectionAlignment = a
                End If
                ps = all.IndexOf(vbLf, ps) + 1
                If ps = 0 Then Exit For
            Next
            Dim paraStart As Integer = 0
            ' A paragraph gets its stops where they differ from those in force before it, from the text's own at the insertion point on.
            Dim lastTabs As TabMark = tc.TabsAt(at)
            For p As Integer = 0 To paraAlign.Count - 1
                Dim t As TabMark = paraTabs(p)
                If Not t.Positions.SequenceEqual(lastTabs.Positions) OrElse Not t.Types.SequenceEqual(lastTabs.Types) Then
                    t.Position = at + paraStart
                    tc.TabMarks.Add(t)
                    lastTabs = t
                End If
                Dim nextBreak As Integer = all.IndexOf(vbLf, paraStart)
                If nextBreak < 0 Then Exit For
                paraStart = nextBreak + 1
            Next
            For Each img In images
                img.Position += at
                tc.Images.Items.Add(img)
            Next
            For Each t In targets
                t.Position += at
                tc.DocumentTargets.Items.Add(t)
            Next
            For Each l In links
                l.Position += at
                tc.LinkMarks.Add(l)
            Next
            tc.Editor.Select(at + all.Length, 0)
            If takePageFormat Then
                ' The paper is given as printed; the control keeps it upright, its orientation apart.
                If pageW > pageH Then
                    landscape = True
                    Dim w As Integer = pageW : pageW = pageH : pageH = w
                End If
                tc.Landscape = landscape
                ' Sizes and margins are read as ones the control holds: none below 0, none whose twips overflow its sums (a long digit run).
                Dim held As Func(Of Integer, Integer) = Function(t) Math.Min(Integer.MaxValue \ 144, CInt(Math.Max(0, t) / 14.4))
                tc.SetPageFormat(New Size(held(pageW), held(pageH)), New PageMargins(held(mar(0)), held(mar(1)), held(mar(2)), held(mar(3))))
                If hasHeader Then
                    tc.HeadersAndFooters.Add(HeaderFooterType.Header)
                    tc.HeadersAndFooters.GetItem(HeaderFooterType.Header).Content = headerText.ToString()
                End If
            End If
            ' Changed is raised again once the targets are in, as the output window's handler reads them to build its tree.
            tc.MarkChanged()
        End Sub

        ''' <summary>Plain RTF of text, runs and paragraph alignments, as the box's own reader takes it, its sizes shown at a scale (the zoom) in whole points, since the box's reader drops a half point.</summary>
        Friend Function DisplayRtf(ByVal all As String, ByVal runs As List(Of Tuple(Of Integer, Integer, TextFormat)),
                                    ByVal aligns As List(Of System.Windows.Forms.HorizontalAlignment), ByVal scale As Single) As String
            Dim fonts As List(Of String) = runs.Select(Function(r) r.Item3.FontName).Distinct().ToList()
            Dim colors As List(Of Integer) = runs.Select(Function(r) r.Item3.Color.ToArgb()).Distinct().ToList()
            Dim sb As New StringBuilder("{\rtf1\ansi\deff0{\fonttbl")
            For i As Integer = 0 To fonts.Count - 1
                sb.Append("{\f").Append(i).Append(" ").Append(RtfWriter.Escape(fonts(i))).Append(";}")
            Next
            sb.Append("}{\colortbl;")
            For Each c In colors
                Dim col As Color = Color.FromArgb(c)
                sb.Append("\red").Append(col.R).Append("\green").Append(col.G).Append("\blue").Append(col.B).Append(";")
            Next
            sb.Append("}")
            Dim para As Integer = 0
            Dim startPara As Action = Sub()
                                          sb.Append("\pard")
                                          If para < aligns.Count AndAlso aligns(para) = System.Windows.Forms.HorizontalAlignment.Center Then sb.Append("\qc")
                                          If para < aligns.Count AndAlso aligns(para) = System.Windows.Forms.HorizontalAlignment.Right Then sb.Append("\qr")
                                          sb.Append(" ")
                                      End Sub
            startPara()
            For Each r In runs
                Dim f As TextFormat = r.Item3
                Dim head As String = "{\f" & fonts.IndexOf(f.FontName) & "\fs" & 2 * Math.Max(1, CInt(f.Size * scale)) & If(f.Bold, "\b", "") & RtfWriter.StyleWords(f) & "\cf" & (colors.IndexOf(f.Color.ToArgb()) + 1) & " "
                Dim parts As String() = all.Substring(r.Item1, r.Item2 - r.Item1).Split(ChrW(10))
                For k As Integer = 0 To parts.Length - 1
                    If k > 0 Then
                        ' The line break is shown in its own format, which sizes an empty line.
                        sb.Append(head).Append("\par}").Append(vbCrLf)
                        para += 1
                        startPara()
                    End If
                    If parts(k) <> "" Then sb.Append(head).Append(RtfWriter.Escape(parts(k))).Append("}")
                Next
            Next
            sb.Append("}")
            Return sb.ToString()
        End Function

    End Module

End Namespace
