' Replacement of the outside spreadsheet grid control: the enumerations the program uses.
Namespace FarPoint.Win.Spread
    Public Enum CellHorizontalAlignment
        General
        Center
        Right
        Justify
    End Enum

    Public Enum CellVerticalAlignment
        Center
    End Enum

    Public Enum ClipboardOptions
        NoHeaders
    End Enum

    Public Enum ClipboardPasteOptions
        All
    End Enum

    Public Enum ComparisonOperator
        None
        EqualTo
        NotEqualTo
        GreaterThan
        GreaterThanOrEqualTo
        LessThan
        LessThanOrEqualTo
    End Enum

    ''' <summary>What a column header shows when its column has no label.</summary>
    Public Enum HeaderAutoText
        Numbers
        Blank
    End Enum

    Public Enum HorizontalPosition
        Left
        Right
    End Enum

    Public Enum VerticalPosition
        Top
        Bottom
    End Enum

    Public Enum InputMapMode
        WhenFocused
        WhenAncestorOfFocused
    End Enum

    Public Enum OperationMode
        Normal
        [ReadOnly]
    End Enum

    Public Enum ScrollBarPolicy
        AsNeeded
    End Enum

    Public Enum ScrollBarTrackPolicy
        Both
    End Enum

    Public Enum ScrollTipPolicy
        Both
    End Enum

    Public Enum SplitBoxPolicy
        Never
        Always
    End Enum
End Namespace

Namespace FarPoint.Win.Spread.Model
    Public Enum ReferenceStyle
        A1
        R1C1
    End Enum

    Public Enum SelectionPolicy
        MultiRange
    End Enum
End Namespace
