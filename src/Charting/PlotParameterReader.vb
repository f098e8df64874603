' Flattens chart-parameter structures into delimited text, one function per structure type, each
' returning a single string. Each function writes the structure's Version first, then appends its
' fields in a fixed order, putting before each field a separator that it looks up from
' StringTable5 by its own numeric id. Nested structures are written inline by calling the matching
' Serialize or Describe function, so composite results such as SerializeAxisParms,
' SerializeBoxPlot and SerializeHisto contain the nested strings, each with their own separators.
' The functions share no state; what matters is the field order inside each function, which any
' reader of these strings must follow field by field.
Namespace Charting
Partial Module PlotParameterReader
    ''' <summary>
    ''' Produces eight fields: version, active flag, the line-group text, the add-ends text, then
    ''' X1, X2, Y1 and Y2. SerializeBoxPlot embeds this string twice, for its outlier line and its
    ''' reference line.
    ''' </summary>
    Public Function SerializeActiveLine(ByRef d As Charting2.ActiveLineStructure) As String
        ' The separator is fetched on every call, and each function passes a different id, so a
        ' nested structure's separator is looked up separately from its container's.
        Dim sep As String = StringTable5.GetResourceId(1448785)
        Dim s As String = d.Version.ToString
        s &= sep & d.Active.ToString
        s &= sep & DescribeLineGroups(d.Line)
        s &= sep & DescribeLineAddEnds(d.LineAddEnds)
        ' X1 through Y2 have no ToString call; the & operator converts each value to text itself.
        s &= sep & d.X1
        s &= sep & d.X2
        s &= sep & d.Y1
        s &= sep & d.Y2
        Return s
    End Function

    ''' <summary>
    ''' Four fields: version, the pen text, type, tick length. The separator is fetched after s is
    ''' seeded, which is harmless because no separator goes before the version.
    ''' </summary>
    Public Function SerializeAdjValue(ByRef d As Charting2.AdjValueType) As String
        Dim s As String
        s = d.Version.ToString
        Dim sep As String = StringTable5.GetResourceId(1448792)
        s &= sep & DescribePen(d.PN)
        s &= sep & d.Type.ToString
        s &= sep & d.TickLength.ToString
        Return s
    End Function

    ''' <summary>
    ''' The widest composite: the version plus 30 appended fields. Eight of these are nested
    ''' strings: a bar, a data tickmark, two grid settings, a text line, line groups with add-ends,
    ''' a reference and two tickmarks. Because the nested strings carry their own separators, a
    ''' reader has to know each nested layout to find where the next top-level field starts.
    ''' </summary>
    Public Function SerializeAxisParms(ByRef d As Charting2.AxisParmsType) As String
        Dim sep As String = StringTable5.GetResourceId(1448799)
        Dim s As String = d.Version.ToString
        s &= sep & d.Active.ToString
        s &= sep & d.Begin.ToString
        s &= sep & d.Color.ToString
        ' CrossesAxis is converted by & rather than by an explicit ToString.
        s &= sep & d.CrossesAxis
        s &= sep & SerializeBar0(d.DataBar)
        s &= sep & SerializeDataTickmark(d.DataTick)
        s &= sep & d.DataTickLength.ToString
        s &= sep & d.EndPt.ToString
        ' Major grid settings come before minor ones, and below major tickmarks before minor ones.
        ' Swapping either pair changes the format.
        s &= sep & SerializeGridParms(d.GridMajor)
        s &= sep & SerializeGridParms(d.GridMinor)
        s &= sep & SerializeTextLine(d.Label)
        s &= sep & d.Level1.ToString
        s &= sep & d.Level2.ToString
        s &= sep & DescribeLineGroups(d.Line)
        s &= sep & DescribeLineAddEnds(d.LineAddEnds)
        s &= sep & d.LogBaseId.ToString
        s &= sep & d.LogFormat.ToString
        s &= sep & d.LogScaleActive.ToString
        s &= sep & d.Maximum.ToString
        s &= sep & d.Minimum.ToString
        s &= sep & d.PositionLabel.ToString
        s &= sep & d.ProbScale.ToString
        s &= sep & d.ProbShape.ToString
        s &= sep & DescribeReference(d.Ref)
        s &= sep & d.RotationLabel.ToString
        s &= sep & d.Scale.ToString
        s &= sep & SerializeTickmark(d.TickMajor)
        s &= sep & SerializeTickmark(d.TickMinor)
        s &= sep & d.WhichAxis.ToString
        s &= sep & d.Width.ToString
        Return s
    End Function


    ''' <summary>
    ''' Writes two border colors and two fills as separate pairs, then a symbol definition followed
    ''' by its symbol, the same definition-then-symbol pairing that SerializeBoxPlot and
    ''' SerializeDotPlot use.
    ''' </summary>
    Public Function SerializeBar0(ByRef d As Charting2.Bar0Type) As String
        Dim sep As String = StringTable5.GetResourceId(1448806)
        Dim s As String = d.Version.ToString
        s &= sep & d.Active.ToString
        s &= sep & SerializeBarWidth(d.BarWidth)
        s &= sep & d.BorderColor.ToString
        s &= sep & d.BorderColor1.ToString
        s &= sep & SerializeFill(d.Fill)
        s &= sep & SerializeFill(d.Fill1)
        s &= sep & d.Position.ToString
        s &= sep & SerializeSymbolDefinition(d.Sym)
        s &= sep & SerializeSymbol(d.Symbol)
        Return s
    End Function


    ''' <summary>
    ''' Flat apart from one nested fill. The border is written as color, transparency, type and
    ''' width, followed by the fill's settings.
    ''' </summary>
    Public Function SerializeBar(ByRef d As Charting2.BarType) As String
        Dim sep As String = StringTable5.GetResourceId(1448813)
        Dim s As String = d.Version.ToString
        s &= sep & d.Active.ToString
        s &= sep & d.BorderColor.ToString
        s &= sep & d.BorderColorTransparency.ToString
        s &= sep & d.BorderType.ToString
        s &= sep & d.BorderWidth.ToString
        s &= sep & SerializeFill(d.Fill)
        s &= sep & d.FillTransparency.ToString
        s &= sep & d.FillType.ToString
        s &= sep & d.Width.ToString
        Return s
    End Function


    ''' <summary>
    ''' Five fields. Amount and Amounthold are both written, so a reader gets both values back
    ''' separately.
    ''' </summary>
    Public Function SerializeBarWidth(ByRef d As Charting2.BarWidthType) As String
        Dim sep As String = StringTable5.GetResourceId(1448822)
        Dim s As String = d.Version.ToString
        s &= sep & d.Type.ToString
        s &= sep & d.Amount.ToString
        s &= sep & d.Amounthold.ToString
        s &= sep & d.PercentEmpty.ToString
        Return s
    End Function


    ''' <summary>
    ''' Repeats one pattern for the fence, box frame, median and plot frame: line groups, then
    ''' add-ends, then, for all but the plot frame, a color-source value. Outlier settings come in
    ''' pairs, each plain value followed by its Sev counterpart.
    ''' </summary>
    Public Function SerializeBorderBoxPlot(ByRef d As Charting2.BorderBoxPlotType) As String
        Dim sep As String = StringTable5.GetResourceId(1448829)
        Dim s As String = d.Version.ToString
        s &= sep & d.Active.ToString
        s &= sep & DescribeLineGroups(d.Fence)
        s &= sep & DescribeLineAddEnds(d.FenceAddEnds)
        s &= sep & d.FenceColorSource.ToString
        s &= sep & SerializeFill(d.BoxFill)
        s &= sep & d.BoxFillColorSource.ToString
        s &= sep & d.BoxFillTransparency.ToString
        s &= sep & DescribeLineGroups(d.BoxFrame)
        s &= sep & DescribeLineAddEnds(d.BoxFrameAddEnds)
        s &= sep & d.BoxFrameColorSource.ToString
        s &= sep & d.GroupType.ToString
        s &= sep & d.MarginBetween.ToString
        s &= sep & d.MarginInside.ToString
        s &= sep & d.MarginOutside.ToString
        s &= sep & DescribeLineGroups(d.Median)
        s &= sep & DescribeLineAddEnds(d.MedianAddEnds)
        s &= sep & d.MedianColorSource.ToString
        s &= sep & d.MultInnerFence.ToString
        s &= sep & d.MultOuterFence.ToString
        s &= sep & d.OutColor.ToString
        s &= sep & d.OutColorSev.ToString
        s &= sep & d.OutSize.ToString
        s &= sep & d.OutSizeSev.ToString
        s &= sep & d.OutTransparency.ToString
        s &= sep & d.OutTransparencySev.ToString
        s &= sep & DescribeLineGroups(d.PlotFrame)
        s &= sep & DescribeLineAddEnds(d.PlotFrameAddEnds)
        s &= sep & SerializeFill(d.PlotFill)
        s &= sep & d.PlotFillTransparency.ToString
        s &= sep & d.Position.ToString
        s &= sep & d.ShowFence.ToString
        s &= sep & d.ShowBoxFill.ToString
        s &= sep & d.ShowBoxFrame.ToString
        s &= sep & d.ShowMedian.ToString
        s &= sep & d.ShowOutliers.ToString
        s &= sep & d.ShowOutliersSev.ToString
        s &= sep & d.ShowPlotFrame.ToString
        s &= sep & d.ShowPlotFill.ToString
        s &= sep & d.VertHort.ToString
        ' BoxWidth comes last, after VertHort, not beside the other box settings; its place in the
        ' sequence is part of the layout.
        s &= sep & d.BoxWidth.ToString
        Return s
    End Function

    ''' <summary>
    ''' Dot appearance (color source, fill, transparency, size, style) comes first. The surrounding
    ''' plot fill and frame follow, then the layout values.
    ''' </summary>
    Public Function SerializeBorderDotPlot(ByRef d As Charting2.BorderDotPlotType) As String
        Dim sep As String = StringTable5.GetResourceId(1448838)
        Dim s As String = d.Version.ToString
        s &= sep & d.Active.ToString
        s &= sep & d.DotColorSource.ToString
        s &= sep & SerializeFill(d.DotFill)
        s &= sep & d.DotTransparency.ToString
        s &= sep & d.DotSize.ToString
        s &= sep & d.DotStyle.ToString
        s &= sep & SerializeFill(d.Fill)
        s &= sep & d.FillTransparency.ToString
        s &= sep & DescribeLineGroups(d.Frame)
        s &= sep & DescribeLineAddEnds(d.FrameAddEnds)
        s &= sep & d.GroupType.ToString
        s &= sep & d.MarginInside.ToString
        s &= sep & d.MarginOutside.ToString
        s &= sep & d.Position.ToString
        s &= sep & d.ShowFill.ToString
        s &= sep & d.ShowFrame.ToString
        s &= sep & d.Space.ToString
        s &= sep & d.VertHort.ToString
        s &= sep & d.Width.ToString
        Return s
    End Function

    ''' <summary>
    ''' Writes the trace's own frame and fill before the enclosing plot frame and fill. The show
    ''' flags follow in the same order: frame base only, trace frame, trace fill, plot frame, plot
    ''' fill.
    ''' </summary>
    Public Function SerializeBorderDTrace(ByRef d As Charting2.BorderDTraceType) As String
        Dim sep As String = StringTable5.GetResourceId(1448849)
        Dim s As String = d.Version.ToString
        s &= sep & d.Active.ToString
        s &= sep & DescribeLineGroups(d.DTFrame)
        s &= sep & DescribeLineAddEnds(d.DTFrameAddEnds)
        s &= sep & SerializeFill(d.DTFill)
        s &= sep & d.DTFillTransparency.ToString
        s &= sep & d.DTraceType.ToString
        s &= sep & d.Faces.ToString
        s &= sep & d.FillColorSource.ToString
        s &= sep & d.LineColorSource.ToString
        s &= sep & d.MarginInside.ToString
        s &= sep & d.MarginOutside.ToString
        s &= sep & d.NumCalcs.ToString
        s &= sep & d.PcntData.ToString
        s &= sep & DescribeLineGroups(d.PlotFrame)
        s &= sep & DescribeLineAddEnds(d.PlotFrameAddEnds)
        s &= sep & SerializeFill(d.PlotFill)
        s &= sep & d.PlotFillTransparency.ToString
        s &= sep & d.PolygonFillType.ToString
        s &= sep & d.Position.ToString
        s &= sep & d.ShowFrameBaseOnly.ToString
        s &= sep & d.ShowDTFrame.ToString
        s &= sep & d.ShowDTFill.ToString
        s &= sep & d.ShowPlotFrame.ToString
        s &= sep & d.ShowPlotFill.ToString
        s &= sep & d.VertHort.ToString
        s &= sep & d.Width.ToString
        Return s
    End Function

    ''' <summary>
    ''' Mirrors SerializeBorderDTrace, with histogram frame, fill and type in place of the trace
    ''' ones and NumBars in place of NumCalcs and PcntData.
    ''' </summary>
    Public Function SerializeBorderHisto(ByRef d As Charting2.BorderHistoType) As String
        Dim sep As String = StringTable5.GetResourceId(1448860)
        Dim s As String = d.Version.ToString
        s &= sep & d.Active.ToString
        s &= sep & d.Faces.ToString
        s &= sep & d.FillColorSource.ToString
        s &= sep & d.LineColorSource.ToString
        s &= sep & DescribeLineGroups(d.HistoFrame)
        s &= sep & DescribeLineAddEnds(d.HistoFrameAddEnds)
        s &= sep & SerializeFill(d.HistoFill)
        s &= sep & d.HistoFillTransparency.ToString
        s &= sep & d.HistoType.ToString
        s &= sep & d.MarginInside.ToString
        s &= sep & d.MarginOutside.ToString
        ' NumBars is converted by & rather than ToString.
        s &= sep & d.NumBars
        s &= sep & DescribeLineGroups(d.PlotFrame)
        s &= sep & DescribeLineAddEnds(d.PlotFrameAddEnds)
        s &= sep & SerializeFill(d.PlotFill)
        s &= sep & d.PlotFillTransparency.ToString
        s &= sep & d.Position.ToString
        s &= sep & d.ShowFrameBaseOnly.ToString
        s &= sep & d.ShowHistoFrame.ToString
        s &= sep & d.ShowHistoFill.ToString
        s &= sep & d.ShowPlotFrame.ToString
        s &= sep & d.ShowPlotFill.ToString
        s &= sep & d.VertHort.ToString
        s &= sep & d.Width.ToString
        Return s
    End Function

    ''' <summary>
    ''' Nests the most types: adjacent values, bar width, brush, a fence line group, fill, a
    ''' five-number summary, two active lines, a pen and four symbol pairs. Each pair (Median,
    ''' OutMild, OutSevere, Out) writes the definition first and then its symbol.
    ''' </summary>
    Public Function SerializeBoxPlot(ByRef d As Charting2.BoxPlotType) As String
        Dim sep As String = StringTable5.GetResourceId(1448869)
        Dim s As String = d.Version.ToString
        s &= sep & d.Active.ToString
        s &= sep & SerializeAdjValue(d.AdjValue)
        s &= sep & SerializeBarWidth(d.Barwidth)
        s &= sep & d.BorderColor.ToString
        s &= sep & d.Bottom.ToString
        s &= sep & d.BoxWidth.ToString
        s &= sep & SerializeBrush(d.Brsh)
        s &= sep & d.Factor1.ToString
        s &= sep & d.Factor2.ToString
        s &= sep & DescribeLineGroups(d.Fence)
        s &= sep & SerializeFill(d.Fill)
        ' The five-number summary is embedded whole, while Pt25, Pt50 and Pt75 below are also
        ' written as separate fields of this structure.
        s &= sep & SerializeFiveNumberSummary(d.Fns)
        s &= sep & d.LeftEdge.ToString
        s &= sep & d.LineWidth.ToString
        s &= sep & SerializeSymbolDefinition(d.Median)
        s &= sep & SerializeSymbol(d.MedianSym)
        s &= sep & d.N.ToString
        s &= sep & d.Orientation.ToString
        s &= sep & d.Outliers.ToString
        s &= sep & SerializeActiveLine(d.Outlier)
        s &= sep & SerializeSymbolDefinition(d.OutMild)
        s &= sep & SerializeSymbol(d.OutMildSym)
        s &= sep & SerializeSymbolDefinition(d.OutSevere)
        s &= sep & SerializeSymbol(d.OutSevereSym)
        s &= sep & SerializeSymbolDefinition(d.Out)
        s &= sep & SerializeSymbol(d.OutSym)
        s &= sep & DescribePen(d.PN)
        s &= sep & d.Position.ToString
        s &= sep & d.Pt25.ToString
        s &= sep & d.Pt50.ToString
        s &= sep & d.Pt75.ToString
        s &= sep & SerializeActiveLine(d.RefLine)
        s &= sep & d.ExtraLines.ToString
        s &= sep & d.RightEdge.ToString
        s &= sep & d.Shape.ToString
        s &= sep & d.Top.ToString
        Return s
    End Function

    ''' <summary>
    ''' Color is written with ToString, but ColorX is written as its 32-bit ARGB integer. For
    ''' example, opaque white gives -1 and opaque black gives -16777216.
    ''' </summary>
    Public Function SerializeBrush(ByRef d As Charting2.BrushType) As String
        Dim sep As String = StringTable5.GetResourceId(1448876)
        Dim s As String = d.Version.ToString
        s &= sep & d.Brush.ToString
        s &= sep & d.Color.ToString
        s &= sep & d.ColorX.ToArgb.ToString
        s &= sep & d.Pattern.ToString
        Return s
    End Function
    ''' <summary>
    ''' Nine fields: version, group count, points per group, then X min, max and ints-only flag,
    ''' then the same three for Y.
    ''' </summary>
    Public Function SerializeDataLimits(ByRef d As Charting2.DataLimitsType) As String
        Dim sep As String = StringTable5.GetResourceId(1448883)
        Dim s As String = d.Version.ToString
        s &= sep & d.NumGroups.ToString
        s &= sep & d.NumPointsPerGroup.ToString
        s &= sep & d.XMin.ToString
        s &= sep & d.XMax.ToString
        s &= sep & d.XIntsOnly.ToString
        s &= sep & d.YMin.ToString
        s &= sep & d.YMax.ToString
        s &= sep & d.YIntsOnly.ToString
        Return s
    End Function

    ''' <summary>
    ''' Three fields: version, active flag and the nested tickmark text.
    ''' </summary>
    Public Function SerializeDataTickmark(ByRef d As Charting2.DataTickmarkStructure) As String
        Dim sep As String = StringTable5.GetResourceId(1448894)
        Dim s As String = d.Version.ToString
        s &= sep & d.Active.ToString
        s &= sep & SerializeTickmark(d.Tick)
        Return s
    End Function


    ''' <summary>
    ''' Has no Active field. After version come the nested bar width and the density values, with
    ''' the TraceDone flag near the end.
    ''' </summary>
    Public Function SerializeDensityTrace(ByRef d As Charting2.DensityTraceType) As String
        Dim sep As String = StringTable5.GetResourceId(1448901)
        Dim s As String = d.Version.ToString
        s &= sep & SerializeBarWidth(d.BarWidth)
        s &= sep & d.DensityPercent.ToString
        s &= sep & d.DSum.ToString
        s &= sep & d.MaxDensity.ToString
        s &= sep & d.NumDensities.ToString
        s &= sep & d.TraceDone.ToString
        s &= sep & d.Type.ToString
        s &= sep & d.Wide.ToString
        Return s
    End Function

    ''' <summary>
    ''' Lists the dot symbol definition, its symbol and DotColor one after another. The layout is
    ''' otherwise close to SerializeBoxPlot without the fence, summary and outlier fields.
    ''' </summary>
    Public Function SerializeDotPlot(ByRef d As Charting2.DotPlotType) As String
        Dim sep As String = StringTable5.GetResourceId(1448908)
        Dim s As String = d.Version.ToString
        s &= sep & d.Active.ToString
        s &= sep & SerializeBarWidth(d.BarWidth)
        s &= sep & d.BorderColor.ToString
        s &= sep & d.Bottom.ToString
        s &= sep & d.BoxWidth.ToString
        s &= sep & SerializeBrush(d.Brsh)
        s &= sep & d.DotSize.ToString
        s &= sep & SerializeSymbolDefinition(d.Dot)
        s &= sep & SerializeSymbol(d.DotSym)
        s &= sep & d.DotColor.ToString
        s &= sep & d.Factor1.ToString
        s &= sep & d.Factor2.ToString
        s &= sep & SerializeFill(d.Fill)
        s &= sep & d.LeftEdge.ToString
        s &= sep & d.LineWidth.ToString
        s &= sep & d.N.ToString
        s &= sep & d.Orientation.ToString
        s &= sep & DescribePen(d.PN)
        s &= sep & d.Position.ToString
        s &= sep & d.RightEdge.ToString
        s &= sep & d.Top.ToString
        s &= sep & d.Type.ToString
        Return s
    End Function

    ''' <summary>
    ''' Center is split into two fields, X then Y, and SolidColor goes out as a signed ARGB integer.
    ''' The gradient comes last and has variable length, so every structure embedding a fill
    ''' contains a run whose field count depends on the gradient's N.
    ''' </summary>
    Public Function SerializeFill(ByRef d As Charting2.FillStructure) As String
        Dim s As String = d.Version.ToString
        Dim sep As String = StringTable5.GetResourceId(1448915)
        s &= sep & d.BrushType.ToString
        s &= sep & d.GradientType.ToString
        s &= sep & d.Angle.ToString
        s &= sep & d.Center.X.ToString
        s &= sep & d.Center.Y.ToString
        s &= sep & d.SolidColor.ToArgb.ToString
        s &= sep & SerializeGradient(d.Gradient)
        Return s
    End Function

    ''' <summary>
    ''' Goes from the top of the distribution downward: outer fence, inner fence, percentile, upper
    ''' adjacent, then Q75, Q50, Q25 and finally lower adjacent.
    ''' </summary>
    Public Function SerializeFiveNumberSummary(ByRef d As Charting2.FiveNumberSummaryType) As String
        Dim sep As String = StringTable5.GetResourceId(1448922)
        Dim s As String = d.Version.ToString
        s &= sep & d.OuterFence.ToString
        s &= sep & d.InnerFence.ToString
        s &= sep & d.Percentile.ToString
        s &= sep & d.UpperAdjacent.ToString
        s &= sep & d.Q75.ToString
        s &= sep & d.Q50.ToString
        s &= sep & d.Q25.ToString
        s &= sep & d.LowerAdjacent.ToString
        Return s
    End Function

    ''' <summary>
    ''' FontName is appended as is, with no conversion, between Bold and the screen font number.
    ''' </summary>
    Public Function SerializeFont(ByRef d As Charting2.FontType) As String
        Dim sep As String = StringTable5.GetResourceId(1448929)
        Dim s As String = d.Version.ToString
        s &= sep & d.Angle.ToString
        s &= sep & d.Bold.ToString
        s &= sep & d.FontName
        s &= sep & d.ScreenFontNumber.ToString
        s &= sep & d.PrinterFontNumber.ToString
        s &= sep & d.Italics.ToString
        s &= sep & d.Size.ToString
        s &= sep & d.Underline.ToString
        Return s
    End Function

    ''' <summary>
    ''' Length depends on N: two header fields plus two per stop. With N = 2 the output is version,
    ''' 2, position 1, color 1, position 2, color 2, six fields in all.
    ''' </summary>
    Public Function SerializeGradient(ByRef d As Charting2.GradientStructure) As String
        Dim sep As String = StringTable5.GetResourceId(1448936)
        Dim s As String
        s = d.Version.ToString
        s &= sep & d.N.ToString
        ' The stops are 1-based, so Position and Color must accept indices 1 through N. When N is
        ' zero or negative the loop body never runs and only version and N are written.
        For i As Integer = 1 To d.N
            s &= sep & d.Position(i).ToString
            ' Each stop's color is written as its ARGB integer, right after that stop's position.
            s &= sep & d.Color(i).ToArgb.ToString
        Next i
        Return s
    End Function


    ''' <summary>
    ''' Seven fields: version, line groups, add-ends, color, pattern, active flag and width.
    ''' SerializeAxisParms calls this once for major grids and once for minor grids.
    ''' </summary>
    Public Function SerializeGridParms(ByRef d As Charting2.GridParmsType) As String
        Dim s As String = d.Version.ToString
        Dim sep As String = StringTable5.GetResourceId(1448943)
        s &= sep & DescribeLineGroups(d.Line)
        s &= sep & DescribeLineAddEnds(d.LineAddEnds)
        s &= sep & d.Color.ToString
        s &= sep & d.Pattern.ToString
        s &= sep & d.Active.ToString
        s &= sep & d.Width.ToString
        Return s
    End Function


    ''' <summary>
    ''' Nests three levels deep: DTrace writes a density trace, which in turn writes its own bar
    ''' width. Bars, DTLine, Freq and Normal are symbol definitions written without a paired symbol.
    ''' </summary>
    Public Function SerializeHisto(ByRef d As Charting2.HistoType) As String
        Dim sep As String = StringTable5.GetResourceId(1448950)
        Dim s As String = d.Version.ToString
        s &= sep & SerializeSymbolDefinition(d.Bars)
        s &= sep & d.BinWidth.ToString
        ' BinWidthHold, and MaxHold and MinHold below, are converted by & rather than ToString.
        s &= sep & d.BinWidthHold
        s &= sep & d.Count.ToString
        s &= sep & d.Cumulative.ToString
        s &= sep & SerializeSymbolDefinition(d.DTLine)
        s &= sep & SerializeDensityTrace(d.DTrace)
        s &= sep & SerializeSymbolDefinition(d.Freq)
        s &= sep & d.HistoMax.ToString
        s &= sep & d.HistoMin.ToString
        s &= sep & d.MaxBinCount.ToString
        s &= sep & d.MaxHold
        s &= sep & d.Mean.ToString
        s &= sep & d.MinHold
        s &= sep & SerializeSymbolDefinition(d.Normal)
        s &= sep & d.NumBins.ToString
        s &= sep & d.NumBinsHold.ToString
        s &= sep & d.NumericReport.ToString
        s &= sep & d.NumNormals.ToString
        s &= sep & d.RefNumPlacement.ToString
        s &= sep & d.Sigma.ToString
        s &= sep & d.SumWeights.ToString
        s &= sep & d.ShowBarLines.ToString
        s &= sep & d.VertScaleType.ToString
        s &= sep & d.Wide.ToString
        ' ZMin is the final field, so a reader that reaches it has consumed the whole histogram
        ' record.
        s &= sep & d.ZMin.ToString
        Return s
    End Function
End Module
End Namespace
