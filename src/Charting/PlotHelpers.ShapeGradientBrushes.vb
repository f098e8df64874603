' Collects plotting helpers: pixel-offset arithmetic for placing items beside an origin, drawing a
' scatter plot's extra reference symbols, lenient number parsing, path-gradient brush construction
' for shaped fills, and filling a bank of symbol-picker buttons. The two brush builders size the
' fill's coordinate arrays and set its node count before handing the fill to the path builders,
' then build the brush from that path. The button setup reads glyph tables and fill presets from
' AppGlobals. Each symbol drawn from the table onto a button uses its own deep copy of a fill
' preset.
Namespace Charting
Partial Module PlotHelpers

    ''' <summary>
    ''' Computes a start/end pair along one axis around origin, with direction 0 and any other
    ''' direction mirroring alignments 0 and 1. Example: origin 100, margin 5, size 20, direction 0,
    ''' alignment 0 gives start 105, end 125; with direction 1 the same alignment gives 95 and 75.
    ''' Alignment 2 gives the symmetric span 75..125 in both directions. Any other alignment assigns
    ''' nothing, so startPos and endPos keep the caller's values.
    ''' </summary>
    Public Sub ComputeOffsets(ByVal direction As Integer, ByVal alignment As Integer, ByVal margin As Integer, ByVal size As Integer, ByVal origin As Integer, ByRef startPos As Integer, ByRef endPos As Integer)

        Select Case direction
            Case 0
                Select Case alignment
                    Case 0
                        startPos = origin + margin
                        endPos = origin + size + margin
                    Case 1
                        startPos = origin - margin
                        endPos = origin - size - margin
                    Case 2
                        startPos = origin - size - margin
                        endPos = origin + size + margin
                End Select
            Case Else
                Select Case alignment
                    Case 0
                        startPos = origin - margin
                        endPos = origin - size - margin
                    Case 1
                        startPos = origin + margin
                        endPos = origin + size + margin
                    Case 2
                        startPos = origin - size - margin
                        endPos = origin + size + margin
                End Select
        End Select

    End Sub

    Public Sub DrawExtraSymbols(ByRef plotIn As ChartStructures.ScatterPlotType, ByRef gr As Drawing.Graphics)
        ' Mono cannot pass a record this large by value, so it comes by reference and is copied.
        Dim plot As ChartStructures.ScatterPlotType = plotIn

        Dim n As Integer
        Dim xValue As Double, yValue As Double
        Dim xPixel As Integer, yPixel As Integer

        ' Reference slots are read from index 1 through NumRefs inclusive, so slot 0 is not drawn
        ' here.
        For n = 1 To plot.ExtraSymbols.NumRefs

            ' The product is zero when either Active or Valid is zero, so a symbol is drawn only
            ' when both flags are nonzero.
            If plot.ExtraSymbols.Ref(n).Active * plot.ExtraSymbols.Ref(n).Valid = 0 Then Continue For

            ' X positions use the top axis and Y positions use the left axis, each first passed
            ' through that axis's scale and log-base setting before the linear pixel mapping.
            xValue = AxisTextDrawing.ConvertToScaledValue(CDbl(plot.ExtraSymbols.Ref(n).LocationX), plot.AxisTop.Scale, plot.AxisTop.LogBaseId)
            yValue = AxisTextDrawing.ConvertToScaledValue(CDbl(plot.ExtraSymbols.Ref(n).LocationY), plot.AxisLeft.Scale, plot.AxisLeft.LogBaseId)

            ' Each axis's Intercept and Slope map the scaled value to pixels. CInt rounds halves
            ' to even, so 12.5 becomes 12 and 13.5 becomes 14.
            xPixel = CInt(PlotLayoutHelpers.EvaluateLinear(xValue, xValue, plot.AxisTop.Intercept, plot.AxisTop.Slope))
            yPixel = CInt(PlotLayoutHelpers.EvaluateLinear(yValue, yValue, plot.AxisLeft.Intercept, plot.AxisLeft.Slope))

            ' Each reference is drawn with the symbol style of its matching Group entry at the
            ' same index.
            DrawSymbol(plot.ExtraSymbols.Group(n), xPixel, yPixel, gr)

        Next n

    End Sub

    Public Function ParseIntOrZero(ByVal text As String) As Integer

        ' CInt rounds fractional text to the nearest even integer ("2.5" gives 2). Numeric text
        ' outside the Integer range raises an overflow rather than returning 0. Non-numeric text
        ' and "0" both return 0, so callers cannot tell them apart.
        If IsNumeric(text) = True Then Return CInt(text) Else Return 0

    End Function

    Public Function ParseDoubleOrSentinel(ByVal text As String) As Double

        ' Non-numeric text returns AppGlobals.MinDoubleLimit instead of 0, so callers can test for
        ' that value to detect input that did not parse.
        If IsNumeric(text) = True Then Return CDbl(text) Else Return AppGlobals.MinDoubleLimit

    End Function

    ''' <summary>
    ''' Builds a PathGradientBrush whose outline comes from the fill's GradientType and LineWidth.
    ''' The colors come from colorIndex and the fill's gradient settings. The caller receives a
    ''' clone and owns it.
    ''' </summary>
    Public Sub CreateGradientBrush(ByVal colorIndex As Integer, ByVal mode As Integer, ByRef fill As ChartStructures.FillStructure, ByRef resultBrush As Brush)

        Dim blend As Drawing2D.ColorBlend
        Dim center As PointF
        Dim ScaleFactor As Single

        ' ReDim without Preserve clears both coordinate arrays to indices 0..8, enough room for
        ' the largest node count (8) set below.
        ReDim fill.X(8)
        ReDim fill.Y(8)

        Select Case mode
            Case 0
                ScaleFactor = 1
            Case 1
                ScaleFactor = 1.8
        End Select

        Dim gradientPath As New Drawing2D.GraphicsPath

        ' Nodes starts at 0 and is set only on the polygon branches, 3 through 8 for GradientType
        ' 1 through 6. A LineWidth of 1, or GradientType 7, always takes the circle path.
        ' GradientType values outside 1..7 add no figure to the path here.
        fill.Nodes = 0
        Select Case fill.GradientType
            Case 1
                Select Case fill.LineWidth
                    Case 1
                        ' Each builder receives mode together with two candidate scale factors, 1
                        ' and a per-shape value, here 1.8 for the circle.
                        BuildCirclePath(fill, GraphicsHelpers.SelectValue(mode, 1, 1.8), gradientPath)
                    Case Else
                        fill.Nodes = 3
                        BuildPolygonPath(fill, GraphicsHelpers.SelectValue(mode, 1, 3.3), gradientPath)
                End Select
            Case 2
                Select Case fill.LineWidth
                    Case 1
                        BuildCirclePath(fill, GraphicsHelpers.SelectValue(mode, 1, 1.8), gradientPath)
                    Case Else
                        fill.Nodes = 4
                        BuildPolygonPath(fill, GraphicsHelpers.SelectValue(mode, 1, 2.5), gradientPath)
                End Select
            Case 3
                Select Case fill.LineWidth
                    Case 1
                        BuildCirclePath(fill, GraphicsHelpers.SelectValue(mode, 1, 1.8), gradientPath)
                    Case Else
                        fill.Nodes = 5
                        BuildPolygonPath(fill, GraphicsHelpers.SelectValue(mode, 1, 1.95), gradientPath)
                End Select
            Case 4
                Select Case fill.LineWidth
                    Case 1
                        BuildCirclePath(fill, GraphicsHelpers.SelectValue(mode, 1, 1.8), gradientPath)
                    Case Else
                        fill.Nodes = 6
                        BuildPolygonPath(fill, GraphicsHelpers.SelectValue(mode, 1, 1.95), gradientPath)
                End Select
            Case 5
                Select Case fill.LineWidth
                    Case 1
                        BuildCirclePath(fill, GraphicsHelpers.SelectValue(mode, 1, 1.8), gradientPath)
                    Case Else
                        fill.Nodes = 7
                        BuildPolygonPath(fill, GraphicsHelpers.SelectValue(mode, 1, 2), gradientPath)
                End Select
            Case 6
                Select Case fill.LineWidth
                    Case 1
                        BuildCirclePath(fill, GraphicsHelpers.SelectValue(mode, 1, 1.8), gradientPath)
                    Case Else
                        fill.Nodes = 8
                        BuildPolygonPath(fill, GraphicsHelpers.SelectValue(mode, 1, 1.9), gradientPath)
                End Select
            Case 7
                BuildCirclePath(fill, GraphicsHelpers.SelectValue(mode, 1, 1.8), gradientPath)
        End Select

        Dim PBrush As New Drawing2D.PathGradientBrush(gradientPath)
        center = New PointF
        ' The gradient's center point is taken from the fill's absolute center, not the path's own
        ' centroid.
        center = fill.AbsCenter
        PBrush.CenterPoint = center

        ' ColorBlend(count) allocates that many color and position slots. For example, Gradient.N
        ' = 3 gives 5 slots, which BuildGradientBlend fills before they are assigned to
        ' InterpolationColors.
        blend = New Drawing2D.ColorBlend(fill.Gradient.N + 2)
        BuildGradientBlend(colorIndex, blend, fill)
        PBrush.InterpolationColors = blend

        ' Cloning before disposing lets the returned brush outlive the local brush and path. The
        ' caller must dispose resultBrush.
        resultBrush = DirectCast(PBrush.Clone, Brush)

        PBrush.Dispose()
        gradientPath.Dispose()

    End Sub

    ''' <summary>
    ''' Follows the same shape and path steps as CreateGradientBrush, but takes no colorIndex and
    ''' calls the BuildGradientBlend overload that works only from the fill.
    ''' </summary>
    Public Sub CreateGradientBrush2(ByVal mode As Integer, ByRef fill As ChartStructures.FillStructure, ByRef resultBrush As Brush)

        Dim blend As Drawing2D.ColorBlend
        Dim center As PointF
        Dim ScaleFactor As Single

        ReDim fill.X(8)
        ReDim fill.Y(8)

        Select Case mode
            Case 0
                ScaleFactor = 1
            Case 1
                ScaleFactor = 1.8
        End Select

        Dim gradientPath As New Drawing2D.GraphicsPath

        fill.Nodes = 0
        Select Case fill.GradientType
            Case 1
                Select Case fill.LineWidth
                    Case 1
                        BuildCirclePath(fill, GraphicsHelpers.SelectValue(mode, 1, 1.8), gradientPath)
                    Case Else
                        fill.Nodes = 3
                        BuildPolygonPath(fill, GraphicsHelpers.SelectValue(mode, 1, 3.3), gradientPath)
                End Select
            Case 2
                Select Case fill.LineWidth
                    Case 1
                        BuildCirclePath(fill, GraphicsHelpers.SelectValue(mode, 1, 1.8), gradientPath)
                    Case Else
                        fill.Nodes = 4
                        BuildPolygonPath(fill, GraphicsHelpers.SelectValue(mode, 1, 2.5), gradientPath)
                End Select
            Case 3
                Select Case fill.LineWidth
                    Case 1
                        BuildCirclePath(fill, GraphicsHelpers.SelectValue(mode, 1, 1.8), gradientPath)
                    Case Else
                        fill.Nodes = 5
                        BuildPolygonPath(fill, GraphicsHelpers.SelectValue(mode, 1, 1.95), gradientPath)
                End Select
            Case 4
                Select Case fill.LineWidth
                    Case 1
                        BuildCirclePath(fill, GraphicsHelpers.SelectValue(mode, 1, 1.8), gradientPath)
                    Case Else
                        fill.Nodes = 6
                        BuildPolygonPath(fill, GraphicsHelpers.SelectValue(mode, 1, 1.95), gradientPath)
                End Select
            Case 5
                Select Case fill.LineWidth
                    Case 1
                        BuildCirclePath(fill, GraphicsHelpers.SelectValue(mode, 1, 1.8), gradientPath)
                    Case Else
                        fill.Nodes = 7
                        BuildPolygonPath(fill, GraphicsHelpers.SelectValue(mode, 1, 2), gradientPath)
                End Select
            Case 6
                Select Case fill.LineWidth
                    Case 1
                        BuildCirclePath(fill, GraphicsHelpers.SelectValue(mode, 1, 1.8), gradientPath)
                    Case Else
                        fill.Nodes = 8
                        BuildPolygonPath(fill, GraphicsHelpers.SelectValue(mode, 1, 1.9), gradientPath)
                End Select
            Case 7
                BuildCirclePath(fill, GraphicsHelpers.SelectValue(mode, 1, 1.8), gradientPath)
        End Select

        Dim PBrush As New Drawing2D.PathGradientBrush(gradientPath)
        center = New PointF
        center = fill.AbsCenter
        PBrush.CenterPoint = center

        blend = New Drawing2D.ColorBlend(fill.Gradient.N + 2)
        ' The blend is filled only from the fill's own data.
        BuildGradientBlend(blend, fill)
        PBrush.InterpolationColors = blend

        resultBrush = DirectCast(PBrush.Clone, Brush)

        PBrush.Dispose()
        gradientPath.Dispose()

    End Sub

    Public Sub DoNothing()

    End Sub

    ''' <summary>
    ''' Renders each glyph of one text-settings table onto the picker buttons, starting at button 0,
    ''' stores the glyph value in each button's Tag and hides the remaining buttons up to index 255.
    ''' The table is chosen by chart type and scatter plot type.
    ''' </summary>
    Public Sub ConfigureSymbolButtons(ByVal chartType As Integer, ByVal scatterPlotType As Integer, ByVal fontName As String, ByVal fontOffset As Integer, ByRef shapeButton() As Button)

        Dim symbol As ChartStructures.SymbolStructure
        Dim fontIndex As Integer
        Dim z As Integer, y As Integer

        ' Chart type 1 maps scatter types 0..10 to table indices, and chart type 2 maps 0..5 to
        ' the same index. Any other chart type returns with every button unchanged. An unlisted
        ' scatter type leaves fontIndex at its default of 0.
        Select Case chartType
            Case 1
                Select Case scatterPlotType
                    Case 0
                        fontIndex = 9
                    Case 1
                        fontIndex = 10
                    Case 2
                        fontIndex = 11
                    Case 3
                        fontIndex = 12
                    Case 4
                        fontIndex = 14
                    Case 5
                        fontIndex = 15
                    Case 6
                        fontIndex = 16
                    Case 7
                        fontIndex = 7
                    Case 8
                        fontIndex = 8
                    Case 9
                        fontIndex = 13
                    Case 10
                        fontIndex = 6
                End Select
            Case 2
                Select Case scatterPlotType
                    Case 0
                        fontIndex = 0 '>
                    Case 1
                        fontIndex = 1 'v
                    Case 2
                        fontIndex = 2 '<
                    Case 3
                        fontIndex = 3 '^
                    Case 4
                        fontIndex = 4
                    Case 5
                        fontIndex = 5
                End Select
            Case Else
                Exit Sub
        End Select

        ' The caller's offset is applied only for table 6. Every other table uses its codes as
        ' stored.
        If fontIndex <> 6 Then fontOffset = 0
        ' A non-empty fixed font name in the table overrides the font name passed in.
        If AppGlobals.TextSettings.D(fontIndex).FixedFontName.Length > 0 Then fontName = AppGlobals.TextSettings.D(fontIndex).FixedFontName
        symbol.Shape.FontName = fontName
        ' The loop runs through N inclusive, so a table with N = 9 fills buttons 0..9.
        For z = 0 To AppGlobals.TextSettings.D(fontIndex).N
            shapeButton(z).Visible = True
            symbol.Shape.Value = AppGlobals.TextSettings.D(fontIndex).Code(z) + fontOffset 'Correct to avoid Overrange Symbol
            ' The shifted code is clamped to 0..&HFFFF. For example, code &HFFF0 plus offset 32
            ' gives &H10010, which is stored as &HFFFF.
            If symbol.Shape.Value > &HFFFF Then symbol.Shape.Value = &HFFFF
            If symbol.Shape.Value < 0 Then symbol.Shape.Value = 0

            ' Each button gets its own deep copy of fill preset 21, so drawing one symbol cannot
            ' change the preset or another symbol's fill.
            symbol.Fill = CType(AppHelpers.DeepClone(AppGlobals.ChartSettings.Fills(21)), ChartStructures.FillStructure)

            symbol.BorderColor = Color.Black
            AxisTextDrawing.DrawSymbolByShape(2, symbol, shapeButton(z).Image)
            ' The Tag keeps the final, clamped glyph value as text for the click handler to read
            ' back.
            shapeButton(z).Tag = CStr(symbol.Shape.Value)
        Next z

        ' Hiding runs up to index 255, so shapeButton must hold at least 256 buttons. When N is
        ' 255 or more, this loop does not run.
        For y = AppGlobals.TextSettings.D(fontIndex).N + 1 To 255
            shapeButton(y).Visible = False
        Next y

    End Sub

End Module
End Namespace
