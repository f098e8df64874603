' Replacement of the shapes of the VB PowerPacks (not to be had here): lines, ovals and rectangles that their
' ShapeContainer paints with the position, size, border and fill the program sets. Only the members it calls.
Namespace Microsoft.VisualBasic.PowerPacks

    ''' <summary>
    ''' Only Transparent and Solid exist in this stub, whereas the PowerPacks FillStyle also lists
    ''' hatch patterns; here any value other than Solid leaves a shape unfilled.
    ''' </summary>
    Public Enum FillStyle
        Transparent = 0
        Solid = 1
    End Enum

    Public MustInherit Class Shape
        Inherits System.ComponentModel.Component

        Private _borderColor As Color = SystemColors.WindowText
        Private _borderWidth As Integer = 1

        Public Property Name As String
        Public Property Enabled As Boolean = True

        ''' <summary>
        ''' Friend here and set only by ShapeCollection, whereas the PowerPacks Shape.Parent is
        ''' public and setting it moves the shape into that container's Shapes. Here, assigning it
        ''' alone would not add the shape to the list that gets painted.
        ''' </summary>
        Friend Property Parent As ShapeContainer

        Public Property BorderColor As Color
            Get
                Return _borderColor
            End Get
            Set(ByVal value As Color)
                _borderColor = value
                Repaint()
            End Set
        End Property

        Public Property BorderWidth As Integer
            Get
                Return _borderWidth
            End Get
            Set(ByVal value As Integer)
                _borderWidth = value
                Repaint()
            End Set
        End Property

        ''' <summary>Moves the shape to the end of its container's list, so it is painted over the others.</summary>
        Public Sub BringToFront()
            If Parent Is Nothing Then Exit Sub
            Dim owner As ShapeContainer = Parent
            owner.Shapes.Remove(Me)
            owner.Shapes.Add(Me)
        End Sub

        Protected Sub Repaint()
            If Parent IsNot Nothing Then Parent.Invalidate()
        End Sub

        Friend MustOverride Sub Draw(ByVal g As Graphics)

    End Class

    Public Class LineShape
        Inherits Shape

        Private _x1, _y1, _x2, _y2 As Integer

        Public Property X1 As Integer
            Get
                Return _x1
            End Get
            Set(ByVal value As Integer)
                _x1 = value
                Repaint()
            End Set
        End Property

        Public Property Y1 As Integer
            Get
                Return _y1
            End Get
            Set(ByVal value As Integer)
                _y1 = value
                Repaint()
            End Set
        End Property

        Public Property X2 As Integer
            Get
                Return _x2
            End Get
            Set(ByVal value As Integer)
                _x2 = value
                Repaint()
            End Set
        End Property

        Public Property Y2 As Integer
            Get
                Return _y2
            End Get
            Set(ByVal value As Integer)
                _y2 = value
                Repaint()
            End Set
        End Property

        Friend Overrides Sub Draw(ByVal g As Graphics)
            Using p As New Pen(BorderColor, BorderWidth)
                g.DrawLine(p, _x1, _y1, _x2, _y2)
            End Using
        End Sub

    End Class

    ''' <summary>A shape with bounds and a fill; the subclasses give its outline.</summary>
    Public MustInherit Class SimpleShape
        Inherits Shape

        Private _bounds As New Rectangle(0, 0, 75, 23)
        Private _fillColor As Color = Color.Transparent
        Private _fillStyle As FillStyle = FillStyle.Transparent

        Public Property FillGradientColor As Color

        Public Property Location As Point
            Get
                Return _bounds.Location
            End Get
            Set(ByVal value As Point)
                _bounds.Location = value
                Repaint()
            End Set
        End Property

        Public Property Size As Size
            Get
                Return _bounds.Size
            End Get
            Set(ByVal value As Size)
                _bounds.Size = value
                Repaint()
            End Set
        End Property

        Public Property Left As Integer
            Get
                Return _bounds.X
            End Get
            Set(ByVal value As Integer)
                _bounds.X = value
                Repaint()
            End Set
        End Property

        Public Property Top As Integer
            Get
                Return _bounds.Y
            End Get
            Set(ByVal value As Integer)
                _bounds.Y = value
                Repaint()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return _bounds.Width
            End Get
            Set(ByVal value As Integer)
                _bounds.Width = value
                Repaint()
            End Set
        End Property

        Public Property Height As Integer
            Get
                Return _bounds.Height
            End Get
            Set(ByVal value As Integer)
                _bounds.Height = value
                Repaint()
            End Set
        End Property

        Public Property FillColor As Color
            Get
                Return _fillColor
            End Get
            Set(ByVal value As Color)
                _fillColor = value
                Repaint()
            End Set
        End Property

        Public Property FillStyle As FillStyle
            Get
                Return _fillStyle
            End Get
            Set(ByVal value As FillStyle)
                _fillStyle = value
                Repaint()
            End Set
        End Property

        Friend MustOverride Sub AddOutline(ByVal path As Drawing2D.GraphicsPath, ByVal bounds As Rectangle)

        ''' <summary>
        ''' FillGradientColor is kept but never used here, so the fill is always flat FillColor. In
        ''' the PowerPacks, a shape whose gradient style is set blends FillColor into
        ''' FillGradientColor.
        ''' </summary>
        Friend Overrides Sub Draw(ByVal g As Graphics)
            Using path As New Drawing2D.GraphicsPath()
                AddOutline(path, _bounds)
                If _fillStyle = FillStyle.Solid Then
                    Using b As New SolidBrush(_fillColor)
                        g.FillPath(b, path)
                    End Using
                End If
                If BorderWidth > 0 Then
                    Using p As New Pen(BorderColor, BorderWidth)
                        g.DrawPath(p, path)
                    End Using
                End If
            End Using
        End Sub

    End Class

    Public Class OvalShape
        Inherits SimpleShape

        Friend Overrides Sub AddOutline(ByVal path As Drawing2D.GraphicsPath, ByVal bounds As Rectangle)
            path.AddEllipse(bounds)
        End Sub

    End Class

    Public Class RectangleShape
        Inherits SimpleShape

        Friend Overrides Sub AddOutline(ByVal path As Drawing2D.GraphicsPath, ByVal bounds As Rectangle)
            path.AddRectangle(bounds)
        End Sub

    End Class

End Namespace
