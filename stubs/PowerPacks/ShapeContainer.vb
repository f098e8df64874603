' Replacement of the shape container of the VB PowerPacks (not to be had here): a control that paints the shapes
' added to its Shapes collection, in their order, over a transparent background. Only the members the program calls.
Namespace Microsoft.VisualBasic.PowerPacks

    Public Class ShapeContainer
        Inherits UserControl

        Private ReadOnly _shapes As ShapeCollection

        Public Sub New()
            _shapes = New ShapeCollection(Me)
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
            BackColor = Color.Transparent
        End Sub

        Public ReadOnly Property Shapes As ShapeCollection
            Get
                Return _shapes
            End Get
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            For Each s As Shape In _shapes
                s.Draw(e.Graphics)
            Next
        End Sub

    End Class

    ''' <summary>The shapes of one container; adding a shape gives it that container as its parent.</summary>
    Public Class ShapeCollection
        Inherits System.Collections.ObjectModel.Collection(Of Shape)

        Private ReadOnly _owner As ShapeContainer

        Friend Sub New(ByVal owner As ShapeContainer)
            _owner = owner
        End Sub

        Public Sub AddRange(ByVal shapes() As Shape)
            For Each s As Shape In shapes
                Add(s)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Shape)
            MyBase.InsertItem(index, item)
            item.Parent = _owner
            _owner.Invalidate()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Me(index).Parent = Nothing
            MyBase.RemoveItem(index)
            _owner.Invalidate()
        End Sub

    End Class

End Namespace
