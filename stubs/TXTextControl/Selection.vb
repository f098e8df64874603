' Replacement of the outside rich-text control: the selection, through which text and its format go in.
Namespace TXTextControl

    ''' <summary>
    ''' The selection of the text (or of a header). Setting a format applies it to the selected text and
    ''' keeps it as the format of the text set next; setting Text replaces the selection and puts the
    ''' input position after the new text.
    ''' </summary>
    Public Class Selection
        Private ReadOnly _owner As TextControl
        Private ReadOnly _header As HeaderFooter
        Private _paragraph As ParagraphFormat

        Friend Sub New(ByVal owner As TextControl)
            _owner = owner
        End Sub

        Friend Sub New(ByVal header As HeaderFooter)
            _header = header
        End Sub

        Public Property Text As String
            Get
                If _header IsNot Nothing Then Return _header.Content
                Return _owner.Editor.SelectedText
            End Get
            Set(ByVal value As String)
                If _header IsNot Nothing Then
                    _header.Content &= value
                Else
                    _owner.InsertText(value, New TextFormat(_owner.InputFormat))
                End If
            End Set
        End Property

        ''' <summary>Start of the selection (0-based); -1 puts it at the end of the text.</summary>
        Public Property Start As Integer
            Get
                If _header IsNot Nothing Then Return _header.Content.Length
                Return _owner.Editor.SelectionStart
            End Get
            Set(ByVal value As Integer)
                If _header IsNot Nothing Then Return
                _owner.Editor.Select(If(value < 0, _owner.Editor.TextLength, Math.Min(value, _owner.Editor.TextLength)), 0)
            End Set
        End Property

        Public Property Bold As Boolean
            Get
                Return If(_owner Is Nothing, False, _owner.InputFormat.Bold)
            End Get
            Set(ByVal value As Boolean)
                If _owner Is Nothing Then Return
                _owner.InputFormat.Bold = value
                _owner.FormatSelection()
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return If(_owner Is Nothing, Color.Black, _owner.InputFormat.Color)
            End Get
            Set(ByVal value As Color)
                If _owner Is Nothing Then Return
                _owner.InputFormat.Color = value
                _owner.FormatSelection()
            End Set
        End Property

        Public Property FontName As String
            Get
                Return If(_owner Is Nothing, "", _owner.InputFormat.FontName)
            End Get
            Set(ByVal value As String)
                If _owner Is Nothing OrElse String.IsNullOrEmpty(value) Then Return
                _owner.InputFormat.FontName = value
                _owner.FormatSelection()
            End Set
        End Property

        ''' <summary>Font size in twips (twentieths of a point).</summary>
        Public Property FontSize As Integer
            Get
                Return If(_owner Is Nothing, 0, CInt(_owner.InputFormat.Size * 20))
            End Get
            Set(ByVal value As Integer)
                If _owner Is Nothing OrElse value <= 0 Then Return
                _owner.InputFormat.Size = value / 20.0F
                _owner.FormatSelection()
            End Set
        End Property

        Public ReadOnly Property ParagraphFormat As ParagraphFormat
            Get
                If _paragraph Is Nothing Then _paragraph = New ParagraphFormat(_owner)
                Return _paragraph
            End Get
        End Property
    End Class

    ''' <summary>A character format: font, size in points, bold, the other styles (italic, underline, strikeout) and colour.</summary>
    Friend Class TextFormat
        Friend FontName As String
        Friend Size As Single
        Friend Bold As Boolean
        Friend Color As Color
        ''' <summary>Italic, Underline and Strikeout, as the font dialog gives them.</summary>
        Friend Styles As FontStyle

        Friend Sub New(ByVal fontName As String, ByVal size As Single, ByVal bold As Boolean, ByVal color As Color)
            Me.FontName = fontName
            Me.Size = size
            Me.Bold = bold
            Me.Color = color
        End Sub

        Friend Sub New(ByVal other As TextFormat)
            Me.New(other.FontName, other.Size, other.Bold, other.Color)
            Styles = other.Styles
        End Sub

        Friend Function SameAs(ByVal other As TextFormat) As Boolean
            Return other IsNot Nothing AndAlso FontName = other.FontName AndAlso Size = other.Size AndAlso Bold = other.Bold AndAlso Styles = other.Styles AndAlso Color.ToArgb() = other.Color.ToArgb()
        End Function

        ''' <summary>The font in points, or in another unit at scale units a point.</summary>
        Friend Function ToFont(Optional ByVal unit As GraphicsUnit = GraphicsUnit.Point, Optional ByVal scale As Single = 1) As Font
            Return New Font(FontName, Size * scale, If(Bold, FontStyle.Bold, FontStyle.Regular) Or Styles, unit)
        End Function
    End Class

End Namespace
