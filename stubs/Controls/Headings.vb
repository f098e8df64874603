' Replacement of the outside custom control library "Controls": the heading controls, which
' draw their LabelText above an underline or beside a line, and the panels that carry such a
' heading above their child controls.

Imports System.Drawing.Drawing2D

Namespace Controls

    ''' <summary>A heading: LabelText with a full-width line under it.</summary>
    Public Class HeadingUnderline
        Inherits UserControl

        Private _labelText As String = ""
        Private _labelColor As Color = Color.FromArgb(51, 117, 206)
        Private _lineColor As Color = Color.FromArgb(199, 217, 241)

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
            ' A heading's height where the code sets only its width (the panel's heading rows).
            Size = New Size(150, 21)
            ' A heading takes no focus: Tab passes it by.
            SetStyle(ControlStyles.Selectable, False)
        End Sub

        Public Property LabelText As String
            Get
                Return _labelText
            End Get
            Set(value As String)
                _labelText = value
                Invalidate()
            End Set
        End Property

        Public Property LabelColor As Color
            Get
                Return _labelColor
            End Get
            Set(value As Color)
                _labelColor = value
                Invalidate()
            End Set
        End Property

        Public Property LineColor As Color
            Get
                Return _lineColor
            End Get
            Set(value As Color)
                _lineColor = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Heading.Draw(e.Graphics, ClientRectangle, _labelText, Font, _labelColor, _lineColor, DashStyle.Solid, True)
        End Sub
    End Class

    ''' <summary>A heading: LabelText followed by a line in LineStyle to the right edge.</summary>
    Public Class HeadingLine
        Inherits UserControl

        Private _labelText As String = ""
        Private _labelColor As Color = Color.FromArgb(51, 117, 206)
        Private _lineColor As Color = Color.FromArgb(199, 217, 241)
        Private _lineStyle As DashStyle = DashStyle.Solid
        Private _labelFont As Font

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
            Size = New Size(150, 16)
            SetStyle(ControlStyles.Selectable, False)
        End Sub

        Public Property LabelText As String
            Get
                Return _labelText
            End Get
            Set(value As String)
                _labelText = value
                Invalidate()
            End Set
        End Property

        Public Property LabelColor As Color
            Get
                Return _labelColor
            End Get
            Set(value As Color)
                _labelColor = value
                Invalidate()
            End Set
        End Property

        Public Property LineColor As Color
            Get
                Return _lineColor
            End Get
            Set(value As Color)
                _lineColor = value
                Invalidate()
            End Set
        End Property

        Public Property LineStyle As DashStyle
            Get
                Return _lineStyle
            End Get
            Set(value As DashStyle)
                _lineStyle = value
                Invalidate()
            End Set
        End Property

        ''' <summary>The font of the label; the control's Font until one is set.</summary>
        Public Property LabelFont As Font
            Get
                If _labelFont Is Nothing Then Return Font
                Return _labelFont
            End Get
            Set(value As Font)
                _labelFont = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Heading.Draw(e.Graphics, ClientRectangle, _labelText, LabelFont, _labelColor, _lineColor, _lineStyle, False)
        End Sub
    End Class

    ''' <summary>A panel whose LabelText stands underlined above its child controls.</summary>
    Public Class PanelHeadingUnderlineTop
        Inherits HeadingPanel

        Public Sub New()
            MyBase.New(True)
        End Sub
    End Class

    ''' <summary>A panel whose LabelText stands above its child controls.</summary>
    Public Class PanelLabelTop
        Inherits HeadingPanel

        Public Sub New()
            MyBase.New(False)
        End Sub
    End Class

    ''' <summary>A panel that keeps a heading strip at its top, above the padding and the child controls.</summary>
    Public MustInherit Class HeadingPanel
        Inherits Panel

        Private ReadOnly _underline As Boolean
        Private _labelText As String = ""

        Protected Sub New(underline As Boolean)
            _underline = underline
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub

        Protected Overrides Sub ScaleControl(factor As SizeF, specified As BoundsSpecified)
            PanelNC.ScaleSpacing(Me, factor)
            MyBase.ScaleControl(factor, specified)
        End Sub

        ' The wheel scrolls as a PanelNC's does (Mono scrolled a page a notch, also when a focused spin, combo or list
        ' box in the panel had just stepped on the same notch).
        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            If Not PanelNC.ScrollByWheel(Me, VScroll, e) Then MyBase.OnMouseWheel(e)
        End Sub

        ' A control of a scrolling heading panel, also one inside a panel on it, is scrolled into view as it takes the focus,
        ' as a PanelNC's is (Mono left the chart editors' long pages where they were, so Tab went on to boxes below the shown
        ' part of the page, or, on a page narrowed by its splitter, to a row's buttons right of it).
        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            PanelNC.ScrollIntoViewOnEnter(Me, e.Control)
        End Sub

        Public Property LabelText As String
            Get
                Return _labelText
            End Get
            Set(value As String)
                _labelText = value
                PerformLayout()
                Invalidate()
            End Set
        End Property

        Private ReadOnly Property HeadingHeight As Integer
            Get
                If String.IsNullOrEmpty(_labelText) Then Return 0
                Return Font.Height + 4
            End Get
        End Property

        Public Overrides ReadOnly Property DisplayRectangle As Rectangle
            Get
                Dim r As Rectangle = MyBase.DisplayRectangle
                Dim h As Integer = HeadingHeight
                Return New Rectangle(r.X, r.Y + h, r.Width, Math.Max(0, r.Height - h))
            End Get
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim r As New Rectangle(Padding.Left, 0, Math.Max(0, ClientSize.Width - Padding.Horizontal), HeadingHeight)
            Heading.Draw(e.Graphics, r, _labelText, Font, Color.FromArgb(51, 117, 206), Color.FromArgb(199, 217, 241), DashStyle.Solid, _underline)
        End Sub
    End Class

    Friend Module Heading

        ''' <summary>Draws text at the left of r, and a line either under it across r (underline) or
        ''' from its end to the right edge at mid height.</summary>
        Friend Sub Draw(g As Graphics, r As Rectangle, text As String, font As Font, textColor As Color,
                        lineColor As Color, style As DashStyle, underline As Boolean)
            If r.Width <= 0 OrElse r.Height <= 0 Then Exit Sub
            If text Is Nothing Then text = ""
            Dim size As Size = TextRenderer.MeasureText(g, text, font)
            Dim textTop As Integer = r.Top
            If Not underline Then textTop = r.Top + Math.Max(0, (r.Height - size.Height) \ 2)
            TextRenderer.DrawText(g, text, font, New Point(r.Left, textTop), textColor)
            Using pen As New Pen(lineColor)
                pen.DashStyle = style
                If underline Then
                    Dim y As Integer = Math.Min(r.Bottom - 1, r.Top + size.Height + 1)
                    g.DrawLine(pen, r.Left, y, r.Right - 1, y)
                Else
                    Dim y As Integer = r.Top + r.Height \ 2
                    Dim x As Integer = r.Left + size.Width + 2
                    If x < r.Right Then g.DrawLine(pen, x, y, r.Right - 1, y)
                End If
            End Using
        End Sub

    End Module

End Namespace
