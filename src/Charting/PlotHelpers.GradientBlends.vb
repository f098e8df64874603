' Turns stored chart fill, font and style settings into drawing objects. The two
' BuildGradientBlend overloads fill a caller-supplied ColorBlend from a fill's 1-based gradient
' stops, reorder them through SortRoutines.ArgSortSingles, and pad both ends so the blend spans 0
' to 1. GetFillColor and ToFontStyle reduce settings to one color or a FontStyle flag set. The
' Apply…Style routines map a style index from 1 to 100 onto primary, tertiary or secondary format
' tables, reaching later tables by subtracting earlier table counts.
Namespace Charting
Partial Module PlotHelpers

    ''' <summary>
    ''' The caller sizes blend.Colors and blend.Positions: 2 entries for no stops, 3 for one stop,
    ''' and N + 2 otherwise, because entries 0 and N + 1 hold end padding.
    ''' </summary>
    Public Sub BuildGradientBlend(ByVal alpha As Integer, ByRef blend As System.Drawing.Drawing2D.ColorBlend, ByRef fill As ChartStructures.FillStructure)
        Dim i As Integer
        Select Case fill.Gradient.N
            ' No stops gives a flat white blend at the given alpha.
            Case 0
                blend.Colors(0) = Color.FromArgb(alpha, Color.White)
                blend.Positions(0) = 0
                blend.Colors(1) = Color.FromArgb(alpha, Color.White)
                blend.Positions(1) = 1
            ' A single stop is repeated at 0, 0.5 and 1, giving a solid color.
            Case 1
                blend.Colors(0) = Color.FromArgb(alpha, fill.Gradient.Color(1))
                blend.Positions(0) = 0
                blend.Colors(1) = Color.FromArgb(alpha, fill.Gradient.Color(1))
                blend.Positions(1) = 0.5
                blend.Colors(2) = Color.FromArgb(alpha, fill.Gradient.Color(1))
                blend.Positions(2) = 1
            Case Else
                Dim positions As Single()
                ' Sized 0..N so stop positions keep their 1-based indices; entry 0 is unused.
                ReDim positions(fill.Gradient.N)
                For i = 1 To fill.Gradient.N
                    positions(i) = fill.Gradient.Position(i)
                Next i
                Dim order As Integer()
                SortRoutines.ArgSortSingles(fill.Gradient.N, positions, order)
                ' order(i) picks which stop fills slot i, keeping colors and positions paired.
                ' Example: stops at 0.7 and 0.2 with order = (2, 1) put 0.2 in slot 1 and 0.7 in
                ' slot 2.
                For i = 1 To fill.Gradient.N
                    blend.Colors(i) = Color.FromArgb(alpha, fill.Gradient.Color(order(i)))
                    blend.Positions(i) = fill.Gradient.Position(order(i))
                Next i
                ' Padding repeats the first and last ordered colors at 0 and 1, so the example
                ' becomes 0, 0.2, 0.7, 1.
                blend.Colors(0) = Color.FromArgb(alpha, fill.Gradient.Color(order(1))) : blend.Positions(0) = 0
                blend.Colors(fill.Gradient.N + 1) = Color.FromArgb(alpha, fill.Gradient.Color(order(fill.Gradient.N))) : blend.Positions(fill.Gradient.N + 1) = 1
        End Select
    End Sub

    ''' <summary>
    ''' Same ordering and padding as the Case Else branch above, but colors keep their stored alpha
    ''' and zero or one stop gets no special case; blend needs N + 2 entries.
    ''' </summary>
    Public Sub BuildGradientBlend(ByRef blend As Drawing.Drawing2D.ColorBlend, ByRef fill As ChartStructures.FillStructure)
        Dim i As Integer
        Dim positions As Single()
        ReDim positions(fill.Gradient.N)
        For i = 1 To fill.Gradient.N
            positions(i) = fill.Gradient.Position(i)
        Next i
        Dim order As Integer()
        SortRoutines.ArgSortSingles(fill.Gradient.N, positions, order)
        For i = 1 To fill.Gradient.N
            blend.Colors(i) = fill.Gradient.Color(order(i))
            blend.Positions(i) = fill.Gradient.Position(order(i))
        Next i
        blend.Colors(0) = fill.Gradient.Color(order(1)) : blend.Positions(0) = 0
        blend.Colors(fill.Gradient.N + 1) = fill.Gradient.Color(order(fill.Gradient.N)) : blend.Positions(fill.Gradient.N + 1) = 1
    End Sub

    Public Function GetFillColor(ByRef fill As ChartStructures.FillStructure) As Drawing.Color
        ' Type 1 returns the solid color, type 2 the first gradient stop; other types, or a
        ' gradient with no stops, give Color.Empty.
        Select Case fill.BrushType
            Case 1
                Return CType(AppHelpers.DeepClone(fill.SolidColor), System.Drawing.Color)
            Case 2
                If fill.Gradient.N > 0 Then
                    Return CType(AppHelpers.DeepClone(fill.Gradient.Color(1)), System.Drawing.Color)
                Else
                    Return Drawing.Color.Empty
                End If
        End Select
        Return Drawing.Color.Empty
    End Function

    ''' <summary>
    ''' An argument counts as on when greater than zero, so bold = 1, italic = 0, underline = 2
    ''' yields Bold Or Underline.
    ''' </summary>
    Public Function ToFontStyle(ByVal bold As Integer, ByVal italic As Integer, ByVal underline As Integer) As System.Drawing.FontStyle
        If bold > 0 Then
            If italic > 0 Then
                If underline > 0 Then
                    Return Drawing.FontStyle.Bold Or Drawing.FontStyle.Italic Or Drawing.FontStyle.Underline
                Else
                    Return Drawing.FontStyle.Bold Or Drawing.FontStyle.Italic
                End If
            Else
                If underline > 0 Then
                    Return Drawing.FontStyle.Bold Or Drawing.FontStyle.Underline
                Else
                    Return Drawing.FontStyle.Bold
                End If
            End If
        Else
            If italic > 0 Then
                If underline > 0 Then
                    Return Drawing.FontStyle.Italic Or Drawing.FontStyle.Underline
                Else
                    Return Drawing.FontStyle.Italic
                End If
            Else
                If underline > 0 Then
                    Return Drawing.FontStyle.Underline
                Else
                    Return Drawing.FontStyle.Regular
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' 1–60 reads PrimaryFormats directly, 61–80 TertiaryFormats minus PrimaryCount, 81–100
    ''' SecondaryFormats minus both counts; with counts 60 and 20, index 85 reads
    ''' SecondaryFormats(5). SortSymbols runs on each assigned symbol, and other indexes leave
    ''' symbol unchanged.
    ''' </summary>
    Public Sub ApplySymbolStyle(ByVal styleIndex As Integer, ByRef symbol As ChartStructures.SymbolStructure)
        Dim selector As Integer = styleIndex
        Select Case selector
            Case 1 To 60
                symbol = CType(AppHelpers.DeepClone(AppGlobals.ReportSettings.PrimaryFormats(styleIndex)), ChartStructures.SymbolStructure) : RenderHelpers.SortSymbols(symbol)
            Case 61 To 80
                symbol = CType(AppHelpers.DeepClone(AppGlobals.ReportSettings.TertiaryFormats(styleIndex - AppGlobals.ReportSettings.PrimaryCount)), ChartStructures.SymbolStructure) : RenderHelpers.SortSymbols(symbol)
            Case 81 To 100
                symbol = CType(AppHelpers.DeepClone(AppGlobals.ReportSettings.SecondaryFormats(styleIndex - AppGlobals.ReportSettings.PrimaryCount - AppGlobals.ReportSettings.TertiaryCount)), ChartStructures.SymbolStructure) : RenderHelpers.SortSymbols(symbol)
        End Select
    End Sub

    ''' <summary>
    ''' Same ranges and offsets as ApplySymbolStyle, but over ColumnSettings, passing the entry's
    ''' Fill, Style and Transparency to ApplyLineFormat.
    ''' </summary>
    Public Sub ApplyLineFormatStyle(ByVal styleIndex As Integer, ByRef lineFormat As ChartStructures.LineFormatStructure)
        Dim selector As Integer = styleIndex
        Select Case selector
            Case 1 To 60
                ApplyLineFormat(lineFormat, AppGlobals.ColumnSettings.PrimaryFormats(styleIndex).Fill, AppGlobals.ColumnSettings.PrimaryFormats(styleIndex).Style, AppGlobals.ColumnSettings.PrimaryFormats(styleIndex).Transparency)
            Case 61 To 80
                ApplyLineFormat(lineFormat, AppGlobals.ColumnSettings.TertiaryFormats(styleIndex - AppGlobals.ColumnSettings.PrimaryCount).Fill, AppGlobals.ColumnSettings.TertiaryFormats(styleIndex - AppGlobals.ColumnSettings.PrimaryCount).Style, AppGlobals.ColumnSettings.TertiaryFormats(styleIndex - AppGlobals.ColumnSettings.PrimaryCount).Transparency)
            Case 81 To 100
                ApplyLineFormat(lineFormat, AppGlobals.ColumnSettings.SecondaryFormats(styleIndex - AppGlobals.ColumnSettings.PrimaryCount - AppGlobals.ColumnSettings.TertiaryCount).Fill, AppGlobals.ColumnSettings.SecondaryFormats(styleIndex - AppGlobals.ColumnSettings.PrimaryCount - AppGlobals.ColumnSettings.TertiaryCount).Style, AppGlobals.ColumnSettings.SecondaryFormats(styleIndex - AppGlobals.ColumnSettings.PrimaryCount - AppGlobals.ColumnSettings.TertiaryCount).Transparency)
        End Select
    End Sub

End Module
End Namespace
