' Replacement of the outside spreadsheet grid control: styles, skins and renderers. Colours and alignments
' of a sheet's DefaultStyle and of single cells are used when the grid paints; skins and renderers are
' kept as plain settings.
Namespace FarPoint.Win.Spread
    ''' <summary>Colours, alignment and cell types of a sheet area.</summary>
    Public Class StyleInfo
        Public Property BackColor As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty
        Public Property NoteIndicatorColor As Color
        Public Property HorizontalAlignment As CellHorizontalAlignment
        Public Property VerticalAlignment As CellVerticalAlignment
        ''' <summary>Name of the named style this style follows.</summary>
        Public Property Parent As String
        ''' <summary>The cell type that paints the cells.</summary>
        Public Property CellType As Object
        ''' <summary>The cell type that edits the cells.</summary>
        Public Property Editor As Object
        Public Property Renderer As Object
    End Class

    Public Class NamedStyle
        Inherits StyleInfo
        Public Sub New(ByVal name As String)
        End Sub
    End Class

    Public Class NamedStyleCollection
        Inherits List(Of NamedStyle)
    End Class

    ''' <summary>The look of a grid, given as named styles and renderers.</summary>
    Public Class SpreadSkin
        Public Property Name As String
        Public Property DefaultStyle As NamedStyle
        Public Property ColumnHeaderDefaultStyle As NamedStyle
        Public Property RowHeaderDefaultStyle As NamedStyle
        Public Property CornerDefaultStyle As NamedStyle
        Public Property FocusRenderer As EnhancedFocusIndicatorRenderer
        Public Property InterfaceRenderer As EnhancedInterfaceRenderer
        Public Property ScrollBarRenderer As EnhancedScrollBarRenderer
        Public Property SelectionRenderer As DefaultSelectionRenderer
    End Class

    ''' <summary>What a cell type is given to paint one cell.</summary>
    Public Class Appearance
        Public Property Font As Font
        Public Property ForeColor As Color
        Public Property HorizontalAlignment As CellHorizontalAlignment
    End Class

    Public Class EnhancedFocusIndicatorRenderer
    End Class

    Public Class SolidFocusIndicatorRenderer
        Public Sub New(ByVal color As Color, ByVal thickness As Integer)
        End Sub
    End Class

    Public Class EnhancedInterfaceRenderer
        Public Property GrayAreaColor As Color
        Public Property ScrollBoxBackgroundColor As Color
        Public Property SheetTabLowerActiveColor As Color
        Public Property SheetTabLowerNormalColor As Color
        Public Property SheetTabUpperActiveColor As Color
        Public Property SheetTabUpperNormalColor As Color
        Public Property TabStripBackgroundColor As Color
    End Class

    Public Class EnhancedScrollBarRenderer
    End Class

    Public Class DefaultSelectionRenderer
    End Class
End Namespace

Namespace FarPoint.Win.Spread.CellType
    Public Class EnhancedColumnHeaderRenderer
        Public Property Name As String
        Public Property TextRotationAngle As Double
        Public Property WordWrap As Boolean
    End Class

    Public Class EnhancedRowHeaderRenderer
        Public Property Name As String
        Public Property TextRotationAngle As Double
    End Class

    Public Class EnhancedCornerRenderer
    End Class
End Namespace
