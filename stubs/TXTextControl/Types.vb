' Replacement of the outside rich-text control: the small types, enums and event arguments its callers use.
Namespace TXTextControl

    ''' <summary>File formats of Save, Load and Append. The program casts 8 to RichTextFormat.</summary>
    Public Enum StreamType
        PlainText = 1
        HTMLFormat = 4
        RichTextFormat = 8
        MSWord = 16
        AdobePDF = 32
        WordprocessingML = 64
        InternalUnicodeFormat = 128
    End Enum

    ''' <summary>The program casts 256 to PageView and 512 to Normal (continuous text).</summary>
    Public Enum ViewMode
        PageView = 256
        Normal = 512
        PrintPreview = 1024
    End Enum

    ''' <summary>The program casts 1 (embedded data) and 2 (file reference).</summary>
    Public Enum ImageSaveMode
        SaveAsData = 1
        SaveAsFileReference = 2
    End Enum

    Public Enum AppendSettings
        None = 0
    End Enum

    Public Enum BorderStyle
        FixedSingle = 1
    End Enum

    Public Enum HeaderFooterType
        Header = 1
    End Enum

    Public Enum HorizontalAlignment
        Left = 0
        Center = 2
    End Enum

    ''' <summary>The program casts ruler styles 1, 2 and 3 (style + 1).</summary>
    Public Enum TabType
        LeftTab = 1
        RightTab = 2
        CenterTab = 3
    End Enum

    ''' <summary>The program casts 6 for the page number of a header.</summary>
    Public Enum NumberFormat
        ArabicNumbers = 6
    End Enum

    Public Class FindOptions
    End Class

    ''' <summary>Page margins in 1/100 inch.</summary>
    Public Class PageMargins
        Public Property Left As Integer
        Public Property Top As Integer
        Public Property Right As Integer
        Public Property Bottom As Integer

        Public Sub New(ByVal left As Integer, ByVal top As Integer, ByVal right As Integer, ByVal bottom As Integer)
            Me.Left = left
            Me.Top = top
            Me.Right = right
            Me.Bottom = bottom
        End Sub
    End Class

    Public Class SaveSettings
        Public Property PageMargins As PageMargins
        Public Property PageSize As Size
        Public Property SavedFile As String = ""
        Public Property SavedStreamType As StreamType
    End Class

    Public Class LoadSettings
        Public Property PageMargins As PageMargins
        Public Property PageSize As Size
        Public Property LoadedFile As String = ""
    End Class

    Public Class DisplayColors
        Public Property DarkShadowColor As Color = SystemColors.ControlDark
        Public Property DesktopColor As Color = SystemColors.AppWorkspace
        Public Property LightShadowColor As Color = SystemColors.ControlLight
    End Class

    ''' <summary>A place in the text that moves with the text when text is inserted or deleted before it.</summary>
    Public MustInherit Class TextAnchor
        Friend Position As Integer
    End Class

    ''' <summary>A named mark (bookmark) at a text position.</summary>
    Public Class DocumentTarget
        Inherits TextAnchor
        Public Property TargetName As String
        Public Property Name As String
        Public Property ID As Integer

        Public Sub New(ByVal targetName As String)
            Me.TargetName = targetName
            Me.Name = targetName
        End Sub

        ''' <summary>Number of the target's character, counted from 1 (its text position plus 1), as the output window's tree and caret code count it.</summary>
        Public ReadOnly Property Start As Integer
            Get
                Return Position + 1
            End Get
        End Property
    End Class

    ''' <summary>A picture in the text. Scaling is in percent.</summary>
    Public Class Image
        Inherits TextAnchor
        Public Property FileName As String = ""
        Public Property FilterIndex As Integer
        Public Property ExportFileName As String = ""
        Public Property ExportFilterIndex As Integer
        Public Property SaveMode As ImageSaveMode = ImageSaveMode.SaveAsData
        Public Property VerticalScaling As Integer = 100
        Public Property HorizontalScaling As Integer = 100
        ''' <summary>The picture's file bytes as read, kept unchanged for saving.</summary>
        Friend Data As Byte()
        Friend Picture As System.Drawing.Image

        ''' <summary>Reads the picture from FileName unless it was given as data.</summary>
        Friend Sub LoadPicture()
            If Data Is Nothing Then Data = IO.File.ReadAllBytes(FileName)
            Picture = System.Drawing.Image.FromStream(New IO.MemoryStream(Data))
        End Sub

        ''' <summary>A new picture of the same data and scaling at a text position (its picture not yet read).</summary>
        Friend Function CopyAt(ByVal position As Integer) As Image
            Return New Image With {.Data = Data, .HorizontalScaling = HorizontalScaling, .VerticalScaling = VerticalScaling, .Position = position}
        End Function

        ''' <summary>Shown size in points.</summary>
        Friend ReadOnly Property SizeInPoints As SizeF
            Get
                Dim dpiX As Single = If(Picture.HorizontalResolution > 0, Picture.HorizontalResolution, 96)
                Dim dpiY As Single = If(Picture.VerticalResolution > 0, Picture.VerticalResolution, 96)
                Return New SizeF(Picture.Width * 72.0F / dpiX * HorizontalScaling / 100.0F,
                                 Picture.Height * 72.0F / dpiY * VerticalScaling / 100.0F)
            End Get
        End Property

        ''' <summary>The picture as PNG bytes, for formats that take no metafile.</summary>
        Friend Function ToPng() As Byte()
            Dim ms As New IO.MemoryStream()
            If TypeOf Picture Is Imaging.Metafile Then
                Using bmp As New Bitmap(Math.Max(1, Picture.Width), Math.Max(1, Picture.Height))
                    Using g As Graphics = Graphics.FromImage(bmp)
                        g.Clear(Color.White)
                        g.DrawImage(Picture, 0, 0, bmp.Width, bmp.Height)
                    End Using
                    bmp.Save(ms, Imaging.ImageFormat.Png)
                End Using
            Else
                Picture.Save(ms, Imaging.ImageFormat.Png)
            End If
            Return ms.ToArray()
        End Function
    End Class

    ''' <summary>Tab stops (in twips) that apply from a paragraph on until the next such mark.</summary>
    Friend Class TabMark
        Inherits TextAnchor
        Friend Positions As Integer()
        Friend Types As TabType()
    End Class

    ''' <summary>The document as it stood at one step of Undo: text, marks, anchors with their positions, paragraph alignments, selection.</summary>
    Friend Class DocState
        Friend Text As String
        Friend Formats As List(Of FormatMark)
        Friend Tabs As List(Of TabMark)
        Friend Links As List(Of LinkMark)
        Friend Targets As List(Of KeyValuePair(Of DocumentTarget, Integer))
        Friend Images As List(Of KeyValuePair(Of Image, Integer))
        Friend ReadOnly Aligns As New List(Of System.Windows.Forms.HorizontalAlignment)
        Friend SelStart As Integer
        Friend SelLength As Integer
    End Class

    ''' <summary>The character format from a text position on, until the next such mark.</summary>
    Friend Class FormatMark
        Inherits TextAnchor
        Friend Format As TextFormat
    End Class

    Public Class PageNumberField
        Public Property NumberFormat As NumberFormat = NumberFormat.ArabicNumbers
        Public Property StartNumber As Integer = 1
    End Class

    Public Class PageNumberFieldCollection
        Private ReadOnly _owner As HeaderFooter

        Friend Sub New(ByVal owner As HeaderFooter)
            _owner = owner
        End Sub

        ''' <summary>Puts a page number at the end of the header text.</summary>
        Public Function Add(ByVal field As PageNumberField) As Boolean
            _owner.Content &= HeaderFooter.PageNumberMark
            _owner.FirstPageNumber = field.StartNumber
            Return True
        End Function
    End Class

    Public Class HeaderFooter
        ''' <summary>Stands in the header text where the page number goes.</summary>
        Friend Const PageNumberMark As Char = ChrW(1)
        Friend Content As String = ""
        Friend FirstPageNumber As Integer = 1
        Friend ReadOnly Type As HeaderFooterType
        Public ReadOnly Property Selection As Selection
        Public ReadOnly Property PageNumberFields As PageNumberFieldCollection

        Friend Sub New(ByVal type As HeaderFooterType)
            Me.Type = type
            Selection = New Selection(Me)
            PageNumberFields = New PageNumberFieldCollection(Me)
        End Sub

        ''' <summary>The header text for one page.</summary>
        Friend Function TextForPage(ByVal page As Integer) As String
            Return Content.Replace(PageNumberMark, CStr(page - 1 + FirstPageNumber))
        End Function
    End Class

    Public Class HeaderFooterCollection
        Private ReadOnly _items As New List(Of HeaderFooter)

        ''' <summary>Adds a header or footer of this type; False when there is one already.</summary>
        Public Function Add(ByVal type As HeaderFooterType) As Boolean
            If GetItem(type) IsNot Nothing Then Return False
            _items.Add(New HeaderFooter(type))
            Return True
        End Function

        Public Function GetItem(ByVal type As HeaderFooterType) As HeaderFooter
            Return _items.FirstOrDefault(Function(h) h.Type = type)
        End Function

        Friend Sub Clear()
            _items.Clear()
        End Sub
    End Class

    ''' <summary>The paragraph format at the input position.</summary>
    Public Class ParagraphFormat
        Private ReadOnly _owner As TextControl

        Friend Sub New(ByVal owner As TextControl)
            _owner = owner
        End Sub

        Public Property Alignment As HorizontalAlignment
            Get
                If _owner Is Nothing Then Return HorizontalAlignment.Left
                Return If(_owner.Editor.SelectionAlignment = System.Windows.Forms.HorizontalAlignment.Center, HorizontalAlignment.Center, HorizontalAlignment.Left)
            End Get
            Set(ByVal value As HorizontalAlignment)
                If _owner Is Nothing Then Return
                Dim wanted = If(value = HorizontalAlignment.Center, System.Windows.Forms.HorizontalAlignment.Center, System.Windows.Forms.HorizontalAlignment.Left)
                ' Each change lays out the whole text again, so an alignment already there is left alone.
                If _owner.Editor.SelectionAlignment <> wanted Then _owner.Editor.SelectionAlignment = wanted
            End Set
        End Property

        ''' <summary>Tab positions in twips.</summary>
        Public Property TabPositions As Integer()
            Get
                If _owner Is Nothing Then Return New Integer() {}
                Return _owner.TabsAt(_owner.Editor.SelectionStart).Positions
            End Get
            Set(ByVal value As Integer())
                If _owner IsNot Nothing Then _owner.SetTabs(value, Nothing)
            End Set
        End Property

        Public Property TabTypes As TabType()
            Get
                If _owner Is Nothing Then Return New TabType() {}
                Return _owner.TabsAt(_owner.Editor.SelectionStart).Types
            End Get
            Set(ByVal value As TabType())
                If _owner IsNot Nothing Then _owner.SetTabs(Nothing, value)
            End Set
        End Property
    End Class

    Public Class InputPosition
        Private ReadOnly _owner As TextControl
        Private ReadOnly _textPosition As Integer
        Friend ReadOnly PageLineColumn As Integer()

        ''' <summary>A text position, counted from 0.</summary>
        Public Sub New(ByVal textPosition As Integer)
            _textPosition = textPosition
        End Sub

        ''' <summary>A page, a line on that page (from 1) and a column (from 0).</summary>
        Public Sub New(ByVal page As Integer, ByVal line As Integer, ByVal column As Integer)
            PageLineColumn = New Integer() {page, line, column}
        End Sub

        Friend Sub New(ByVal owner As TextControl, ByVal textPosition As Integer)
            _owner = owner
            _textPosition = textPosition
        End Sub

        Public ReadOnly Property TextPosition As Integer
            Get
                Return _textPosition
            End Get
        End Property

        ''' <summary>The line (from 1) that holds the position.</summary>
        Public ReadOnly Property Line As Integer
            Get
                Return _owner.Editor.GetLineFromCharIndex(_textPosition) + 1
            End Get
        End Property

        Public ReadOnly Property Page As Integer
            Get
                Return _owner.PageOf(_textPosition)
            End Get
        End Property

        ''' <summary>The position's place in the page view, in twips.</summary>
        Public ReadOnly Property Location As Point
            Get
                Return _owner.LocationOf(_textPosition)
            End Get
        End Property
    End Class

    ''' <summary>One shown line of text.</summary>
    Public Class Line
        ''' <summary>Number of the line's first character, counted from 1 (its text position plus 1), as the output window's tree and caret code count it.</summary>
        Public ReadOnly Property Start As Integer
        ''' <summary>Characters in the line, its line break included.</summary>
        Public ReadOnly Property Length As Integer

        Friend Sub New(ByVal start As Integer, ByVal length As Integer)
            Me.Start = start
            Me.Length = length
        End Sub
    End Class

    ''' <summary>The shown lines, indexed from 1.</summary>
    Public Class LineCollection
        Implements IEnumerable
        Private ReadOnly _editor As System.Windows.Forms.RichTextBox

        Friend Sub New(ByVal editor As System.Windows.Forms.RichTextBox)
            _editor = editor
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _editor.GetLineFromCharIndex(_editor.TextLength) + 1
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal number As Integer) As Line
            Get
                ' The count and the text's length are read once: Mono's box counts its text at each read.
                Dim lineCount As Integer = Count, length As Integer = _editor.TextLength
                If number < 1 OrElse number > lineCount Then Throw New ArgumentOutOfRangeException(NameOf(number))
                Dim start As Integer = _editor.GetFirstCharIndexFromLine(number - 1)
                Dim [next] As Integer = If(number = lineCount, length, _editor.GetFirstCharIndexFromLine(number))
                Return New Line(start + 1, [next] - start)
            End Get
        End Property

        ' The box doesn't wrap, so each line ends at its line break: the walk reads the text once, as Mono's box finds
        ' a line's first character by walking its lines from the top (a caret move in a 230-page report took 22 s).
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim all As New List(Of Line)
            Dim text As String = _editor.Text, start As Integer = 0, [next] As Integer = text.IndexOf(vbLf) + 1
            Do While [next] > 0
                all.Add(New Line(start + 1, [next] - start))
                start = [next] : [next] = text.IndexOf(vbLf, start) + 1
            Loop
            all.Add(New Line(start + 1, text.Length - start))
            Return all.GetEnumerator()
        End Function
    End Class

    ''' <summary>The named marks, enumerated in text order.</summary>
    Public Class DocumentTargetCollection
        Implements IEnumerable
        Friend ReadOnly Items As New List(Of DocumentTarget)
        Private ReadOnly _owner As TextControl

        Friend Sub New(ByVal owner As TextControl)
            _owner = owner
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        ''' <summary>Sets the target at the input position. Names may repeat (a title written twice in one second): the output window tells same-named targets apart by their places.</summary>
        Public Function Add(ByVal target As DocumentTarget) As Boolean
            target.Position = _owner.Editor.SelectionStart
            Items.Add(target)
            Return True
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.OrderBy(Function(t) t.Position).ToList().GetEnumerator()
        End Function
    End Class

    Public Class ImageCollection
        Friend ReadOnly Items As New List(Of Image)
        Private ReadOnly _owner As TextControl

        Friend Sub New(ByVal owner As TextControl)
            _owner = owner
        End Sub

        ''' <summary>Inserts the picture read from image.FileName at a text position (-1: the input position).</summary>
        Public Sub Add(ByVal image As Image, ByVal textPosition As Integer)
            image.LoadPicture()
            _owner.InsertImage(image, If(textPosition < 0, _owner.Editor.SelectionStart, textPosition))
        End Sub

        ''' <summary>The selected picture, or Nothing.</summary>
        Public Function GetItem() As Image
            Dim ed = _owner.Editor
            If ed.SelectionLength <> 1 Then Return Nothing
            Return Items.FirstOrDefault(Function(i) i.Position = ed.SelectionStart)
        End Function

        Public Sub Remove(ByVal image As Image)
            If Not Items.Contains(image) Then Return
            _owner.SaveUndo()
            _owner.Editor.Select(image.Position, 1)
            _owner.Editor.SelectedText = ""
            Items.Remove(image)
        End Sub
    End Class

    Public Class RulerBar
        Inherits System.Windows.Forms.Control

        Public Sub New()
            Height = 25
            BackColor = SystemColors.Control
            DoubleBuffered = True
        End Sub

        ''' <summary>Draws an inch scale with the tab stops of the linked text at its input position, at the text's zoom and
        ''' horizontal scroll.</summary>
        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(e)
            Dim dpi As Single = e.Graphics.DpiX * If(Linked Is Nothing, 100, Linked.ZoomFactor) / 100.0F
            Dim left As Single = If(Linked Is Nothing, 0, -Linked.Editor.HorizontalOffset)
            ' At a small zoom the inches are numbered only as often as their numbers fit.
            Dim numberEvery As Integer = Math.Max(1, CInt(Math.Ceiling(24 / dpi)))
            For i As Integer = 0 To CInt((Width - left) / dpi * 8)
                Dim x As Single = left + i * dpi / 8
                Dim h As Single = If(i Mod 8 = 0, 10, If(i Mod 4 = 0, 6, 3))
                e.Graphics.DrawLine(SystemPens.ControlDarkDark, x, Height - h, x, Height)
                If i Mod (8 * numberEvery) = 0 AndAlso i > 0 Then e.Graphics.DrawString(CStr(i \ 8), Font, SystemBrushes.ControlText, x - 4, 1)
            Next
            If Linked IsNot Nothing Then
                ' A position of 0 holds no tab stop, as the page layout and the files take it.
                For Each t As Integer In Linked.TabsAt(Linked.Editor.SelectionStart).Positions.Where(Function(p) p > 0)
                    Dim x As Single = left + t / 1440.0F * dpi
                    e.Graphics.FillRectangle(Brushes.Black, x - 1, Height - 8, 3, 8)
                Next
            End If
        End Sub

        Friend Linked As TextControl
    End Class

    Public Class ImageEventArgs
        Inherits EventArgs
    End Class

    Public Delegate Sub ImageEventHandler(ByVal sender As Object, ByVal e As ImageEventArgs)
    Public Delegate Sub HypertextLinkEventHandler(ByVal sender As Object, ByVal e As HypertextLinkEventArgs)
    Public Delegate Sub DocumentLinkEventHandler(ByVal sender As Object, ByVal e As DocumentLinkEventArgs)

    ''' <summary>Text that links to a named target in the same document: Length characters from Position.</summary>
    Friend Class LinkMark
        Inherits TextAnchor
        Friend Length As Integer
        Friend TargetName As String
    End Class

    Public Class HypertextLink
        Public Property Target As String
    End Class

    Public Class HypertextLinkEventArgs
        Inherits EventArgs
        Public ReadOnly Property HypertextLink As HypertextLink

        Friend Sub New(ByVal link As HypertextLink)
            HypertextLink = link
        End Sub
    End Class

    ''' <summary>A link to a target in the same document.</summary>
    Public Class DocumentLink
        Private ReadOnly _owner As TextControl
        Private ReadOnly _target As DocumentTarget

        Friend Sub New(ByVal owner As TextControl, ByVal target As DocumentTarget)
            _owner = owner
            _target = target
        End Sub

        Public Sub ScrollTo()
            _owner.InputPosition = New InputPosition(_target.Position)
            _owner.Editor.ScrollToCaret()
        End Sub
    End Class

    Public Class DocumentLinkEventArgs
        Inherits EventArgs
        Public ReadOnly Property DocumentLink As DocumentLink

        Friend Sub New(ByVal link As DocumentLink)
            DocumentLink = link
        End Sub
    End Class

End Namespace
