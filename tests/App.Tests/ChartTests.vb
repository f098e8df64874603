Imports System.Drawing
Imports Charting

Public Class ChartTests

    ' A scatter plot step draws each point's symbol at the pixel its values map to
    ' (AxisTextDrawing.DrawScatterPlot hands the points to PlotHelpers.Render).
    <Fact>
    Public Sub PointsAreDrawnWhereTheirValuesMap()
        PlotHelpers.InitializeSymbolTables()
        PlotParameterReader.ApplyDefaultStyles()
        Dim sp As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(sp)
        sp.PD.NumGroups = 1
        PlotLayoutHelpers.ComputeLinearFit(0, 10, 10, 110, sp.Meta.InterceptX, sp.Meta.SlopeX)
        PlotLayoutHelpers.ComputeLinearFit(0, 10, 110, 10, sp.Meta.InterceptY, sp.Meta.SlopeY)
        Dim points(1) As Charting2.PlotArrayType
        points(1).X = "2" : points(1).Y = "8" : points(1).Group = 1
        Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            PlotHelpers.Render(TotalFunctions.Poly_Data_Point, points, sp, g, Nothing)
            Assert.NotEqual(Color.White.ToArgb, bmp.GetPixel(30, 30).ToArgb)
            Assert.Equal(Color.White.ToArgb, bmp.GetPixel(90, 90).ToArgb)
        End Using
    End Sub

    ' Legend entries fill columns section by section: a label set marked NewColumn starts a
    ' column of its own and spare columns go to the longest section.
    <Fact>
    Public Sub LegendSectionsStartTheirOwnColumns()
        Dim rows() As Integer = Nothing
        PlotLayoutHelpers.PartitionIntegerGroups(3, 2, {0, 5, 1}, rows)
        Assert.Equal({0, 3, 2, 1}, rows)
        PlotLayoutHelpers.PartitionIntegerGroups(1, 2, {0, 5, 1}, rows)
        Assert.Equal({0, 6}, rows)
    End Sub

    ' A fill record is read back in SerializeFill's field order; a short one gives a solid white fill.
    <Fact>
    Public Sub FillRecordIsReadInItsFieldOrder()
        Dim fill As Charting2.FillStructure
        PlotParameterReader.ReadFillSettings("1<Fill>2<Fill>7<Fill>45<Fill>30<Fill>70<Fill>-16776961<Fill>", fill)
        Assert.Equal(2, fill.BrushType)
        Assert.Equal(7, fill.GradientType)
        Assert.Equal(45, fill.Angle)
        Assert.Equal(New PointF(30, 70), fill.Center)
        Assert.Equal(Color.Blue.ToArgb, fill.SolidColor.ToArgb)
        PlotParameterReader.ReadFillSettings("", fill)
        Assert.Equal(1, fill.BrushType)
        Assert.Equal(Color.White.ToArgb, fill.SolidColor.ToArgb)
    End Sub

    ' A scatter-plot settings text (the editor's Open) whose axis records are short reads them as their defaults; the
    ' data bar's symbol record, short too, takes its text flag as False (it stopped the read with an InvalidCastException).
    <Fact>
    Public Sub ShortAxisRecordsReadAsTheirDefaults()
        PlotHelpers.InitializeSymbolTables()
        PlotParameterReader.ApplyDefaultStyles()
        Dim text As String = String.Join(StringTable5.GetResourceId(1449043), {"1", "0", "0", "0", "0", "0"}.Concat(Enumerable.Repeat("", 80)))
        Dim sp As Charting2.ScatterPlotType
        PlotParameterReader.ReadScatterPlotSettings(text, sp)
        Assert.Equal(8, sp.AxisBottom.LogBaseId)
        Assert.Equal(1, sp.AxisBottom.Scale)
        Assert.False(sp.AxisBottom.DataBar.Sym.Text)
    End Sub

    ' A text line record cut short (the saved font option is one, or an older settings file) reads as its defaults, as does a
    ' short font record; both stopped the read with an IndexOutOfRangeException past their last field.
    <Fact>
    Public Sub ShortTextLineAndFontRecordsReadAsTheirDefaults()
        Dim title As Charting2.TextLineStructure
        PlotParameterReader.ParseTextLine("1|1|255|1<Font>0<Font>0<Font>Arial", title)
        Assert.Equal("", title.Text)
        Assert.Equal(10, title.Font.Size)
        Dim font As Charting2.FontType
        PlotParameterReader.ReadFontSettings("1<Font>0<Font>1<Font>Arial", font)
        Assert.Equal(10, font.Size)
    End Sub

    ' A record written under a culture with a decimal comma (ToString writes 1,5) is read back with its fractions.
    <Fact>
    Public Sub RecordKeepsItsFractionsUnderADecimalCommaCulture()
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Try
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            Dim lineFill, readBack As HistogramLayout.LineFillType
            HistogramLayout.SetLineFillDefaults(lineFill)
            lineFill.xOption1 = 1.5
            HistogramLayout.ReadLineFill(HistogramLayout.BuildLineFillString(lineFill), readBack)
            Assert.Equal(1.5, readBack.xOption1)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    ' On log axes the points are drawn at their logarithms, the units the axes are scaled in.
    <Fact>
    Public Sub PointsOnALogAxisAreDrawnAtTheirLogarithms()
        PlotHelpers.InitializeSymbolTables()
        PlotParameterReader.ApplyDefaultStyles()
        Dim sp As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(sp)
        sp.PD.NumGroups = 1
        sp.AxisTop.Scale = 2 : sp.AxisTop.LogBaseId = 8
        sp.AxisLeft.Scale = 2 : sp.AxisLeft.LogBaseId = 8
        PlotLayoutHelpers.ComputeLinearFit(0, 2, 10, 110, sp.Meta.InterceptX, sp.Meta.SlopeX)
        PlotLayoutHelpers.ComputeLinearFit(0, 2, 110, 10, sp.Meta.InterceptY, sp.Meta.SlopeY)
        Dim points(1) As Charting2.PlotArrayType
        points(1).X = "10" : points(1).Y = "10" : points(1).Group = 1
        Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            PlotHelpers.Render(TotalFunctions.Poly_Data_Point, points, sp, g, Nothing)
            Assert.NotEqual(Color.White.ToArgb, bmp.GetPixel(60, 60).ToArgb)
        End Using
    End Sub

    ' Data near 1E8 with a spread of 0.5 (populations) get their nice range: the step counts,
    ' 2.4E9 steps of 0.05, stopped with an OverflowException in CInt. The nice range of data in decimals is
    ' that of the data times ten: 4.1 to 4.2 gives 4.1 to 4.2 (4.1 / 0.01 came out 409.99999999999994 and the
    ' axis started at 4.09), and 5.6 to 16.1 gives 5 to 17, as 56 to 161 gives 50 to 170 (a spacing of 1.5 is
    ' as near 1 as 2).
    <Fact>
    Public Sub NiceRangeOfDataFarFromZeroWithASmallSpreadIsWorkedOut()
        Dim lower, upper As Double
        PlotMath.ComputeNiceScale(120000000, 120000000.5, lower, upper)
        Assert.Equal({120000000, 120000000.5}, {lower, upper})
        PlotMath.ComputeNiceScale(4.1, 4.2, lower, upper)
        Assert.Equal({4.1, 4.2}, {lower, upper})
        PlotMath.ComputeNiceScale(5.6, 16.1, lower, upper)
        Assert.Equal({5.0, 17}, {lower, upper})
    End Sub

    ' A log axis ends at a data value that is a power of its base, as it does at 10: data from
    ' 1000 to 100000 give 10^3 to 10^5 (the logarithm of 1000 is 2.9999999999999996), and data
    ' from 0.001 to 0.1 give 10^-3 to 10^-1, with no empty decade beyond.
    <Fact>
    Public Sub LogAxisEndsAtADataValueThatIsAPowerOfItsBase()
        Dim lower, upper As Double
        PlotMath.ComputeAxisRangeByDivisions(1000, 100000, lower, upper, 2, 8)
        Assert.Equal({3.0, 5}, {lower, upper})
        PlotMath.ComputeAxisRangeByDivisions(0.001, 0.1, lower, upper, 2, 8)
        Assert.Equal({-3.0, -1}, {lower, upper})
    End Sub

    ' Reference points typed in the tick dialog widen a log axis to their logarithms, and one at
    ' zero is left out: 0 and 5000 on data from 1 to 1000 give 10^0 to 10^3.699, not 10^5000.
    <Fact>
    Public Sub ReferencePointWidensALogAxisToItsLogarithm()
        Dim axis, opposite As Charting2.AxisParmsType
        axis.Scale = 2 : axis.LogBaseId = 8 : axis.Ref.MinLine = -1.7E+308 : axis.Ref.MaxLine = -1.7E+308
        axis.Ref.MinPlot = -1.7E+308 : axis.Ref.MaxPlot = -1.7E+308 : axis.Ref.MinRefPt = 0 : axis.Ref.MaxRefPt = 5000
        AxisTextDrawing.ApplyNiceScale(axis, opposite, 1, 1000)
        PlotHelpers.ComputeAxisLimits(axis)
        Assert.Equal(0.0, axis.Ref.Minimum)
        Assert.Equal(Math.Log10(5000), axis.Ref.Maximum, 9)
    End Sub

    ' A reference line at or below zero (an axis minimum line of -3 kept from a linear axis) is no
    ' line on a log axis and leaves the axis at its data: 200 to 5000 gives 10^2, not 10^-3.
    <Fact>
    Public Sub LineAtOrBelowZeroLeavesALogAxisAtItsData()
        Dim axis, opposite As Charting2.AxisParmsType
        axis.Scale = 2 : axis.LogBaseId = 8 : axis.Ref.MaxLine = -1.7E+308 : axis.Ref.MinLine = -3
        axis.Ref.MinPlot = -1.7E+308 : axis.Ref.MaxPlot = -1.7E+308 : axis.Ref.MinRefPt = -1.7E+308 : axis.Ref.MaxRefPt = -1.7E+308
        AxisTextDrawing.ApplyNiceScale(axis, opposite, 200, 5000)
        PlotHelpers.ComputeAxisLimits(axis)
        Assert.Equal(2.0, axis.Ref.Minimum)
    End Sub

    ' A tick list typed as a range, 2.22 to 6.22 by the default step of 1 (the range character is
    ' hidden text 78953, here its first character), gets its five ticks, the last on 6.22: the steps add
    ' up to 6.2200000000000006, a rounding error past the end, which dropped it (four ticks).
    <Fact>
    Public Sub TickListTypedAsARangeReachesItsEnd()
        Dim axis As Charting2.AxisParmsType
        axis.Scale = 1 : axis.Ref.MajorType = 3 : axis.Ref.DataMaxNice = 1 : axis.Ref.MinorList = ""
        axis.Ref.MinLine = -1.7E+308 : axis.Ref.MaxLine = -1.7E+308 : axis.Ref.MinRefPt = -1.7E+308 : axis.Ref.MaxRefPt = -1.7E+308
        axis.Ref.MinPlot = -1.7E+308 : axis.Ref.MaxPlot = -1.7E+308
        axis.Ref.MajorList = "2.22 " & Left(StringTable5.GetResourceId(78953), 1) & " 6.22"
        PlotHelpers.ComputeAxisLimits(axis)
        Assert.Equal(5, axis.Ref.NMajor)
        Assert.Equal(6.22, axis.Ref.XMajor(5))
    End Sub

    ' The same tick list on an axis typed to end at 4.22 keeps its tick on the end, 2.22 to 4.22: the steps
    ' came to 4.2200000000000006, past the typed maximum, which dropped it (two ticks).
    <Fact>
    Public Sub TickListTypedAsARangeKeepsATickOnATypedAxisEnd()
        Dim axis As Charting2.AxisParmsType
        axis.Scale = 1 : axis.Ref.MajorType = 3 : axis.Ref.DataMaxNice = 1 : axis.Ref.MinorList = ""
        axis.Ref.MinLine = -1.7E+308 : axis.Ref.MaxLine = -1.7E+308 : axis.Ref.MinRefPt = -1.7E+308 : axis.Ref.MaxRefPt = -1.7E+308
        axis.Ref.MinPlot = 2.22 : axis.Ref.MaxPlot = 4.22
        axis.Ref.MajorList = "2.22 " & Left(StringTable5.GetResourceId(78953), 1) & " 6.22"
        PlotHelpers.ComputeAxisLimits(axis)
        PlotHelpers2.SetupDataAxis(axis, "")
        Assert.Equal({2.22, 3.22, 4.22}, axis.Ref.RefValue.Skip(1).Take(axis.Ref.MajorCount))
    End Sub

    ' A log axis that a reference line moved off a whole exponent (a line at 5000 ends it at
    ' 10^3.699) keeps its major ticks inside it: 1 to 1000, with no 10000 past its end.
    <Fact>
    Public Sub LogAxisTicksStayInsideAnEndOffAWholeExponent()
        PlotHelpers.InitializeSymbolTables()
        PlotParameterReader.ApplyDefaultStyles()
        Dim sp As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(sp)
        sp.AxisLeft.Scale = 2 : sp.AxisLeft.Ref.Type = 0 : sp.AxisLeft.Ref.Minimum = 0 : sp.AxisLeft.Ref.Maximum = Math.Log10(5000)
        Using bmp As New Bitmap(10, 10), g As Graphics = Graphics.FromImage(bmp)
            PlotHelpers2.LayoutAxisLabels(sp.AxisLeft, "", g)
        End Using
        Assert.Equal({0.0, 1, 2, 3}, sp.AxisLeft.Ref.RefValue.Skip(1))
    End Sub

    ' Tick values below 1 on an axis that crosses zero, and values above 2^31, are worked with,
    ' and so are axis ends past the Decimal range (1E+29 stopped in ComputeScaleFactor's CDec).
    ' Under a decimal-comma culture the inner ticks of -0.000003 to 0.000034 are those of any other culture; AddExact
    ' looked for a point in the number written with a comma, so they came out as -1.15E-06 and -2.25E-07.
    <Fact>
    Public Sub TickValuesBelowOneAndAboveTwoToThe31AreWorkedWith()
        Assert.Equal(-0.25, SpecialFunctions.AddExact(-0.4, 0.15), 10)
        Assert.Null(Record.Exception(Sub() PlotHelpers2.ComputeDecimals(0, 2, {0, 3000000000.0, 4000000000.0})))
        Assert.Null(Record.Exception(Sub() PlotHelpers2.ComputeTickValues(1.0E+29, 2.0E+29, 0, Nothing)))
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim count As Integer, ticks() As Double = Nothing
        Try
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            PlotHelpers2.ComputeTickValues(-0.000003, 0.000034, count, ticks)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        Assert.Equal(0.0000155, ticks(3), 15)
        Assert.Equal(0.00002475, ticks(4), 15)
    End Sub

    ' Whole tick values are labelled without decimals, and ticks with fractions (0.1 to 0.3 in
    ' steps of 0.05) with as many as they need, not rounded to whole numbers.
    <Fact>
    Public Sub TickLabelsTakeDecimalsOnlyForFractions()
        Assert.Equal(0, PlotHelpers2.ComputeDecimals(0, 6, {0, 0, 2, 4, 6, 8, 10}))
        Assert.InRange(PlotHelpers2.ComputeDecimals(0, 5, {0, 0.1, 0.15, 0.2, 0.25, 0.3}), 2, 10)
    End Sub

    ' Whole ticks a rounding error off are labelled without decimals: a major unit of 0.07 over 0 to
    ' 21, shifted by powers of ten to 7.0000000000000009, gives 0, 7, 14 and 21 (they took 2 decimals).
    <Fact>
    Public Sub WholeTicksARoundingErrorOffTakeNoDecimals()
        Dim axis As Charting2.AxisParmsType = StepAxis(0, 21, 0.07, 1)
        Assert.Equal(4, axis.Ref.MajorCount)
        Assert.Equal(0, axis.Ref.Decimals)
    End Sub

    ' Ticks every 0.1 from 0 to 0.3 (the major unit) reach the axis maximum, though three steps
    ' of 0.1 add up to 0.30000000000000004; so do ticks far from zero: 1.2E8 to 1.2E8 + 1 by 0.2
    ' gets six, as 0 to 1 does (the summed steps ended 1E-8 past the maximum and dropped it).
    <Fact>
    Public Sub TicksByMajorUnitReachTheAxisMaximum()
        Assert.Equal(4, StepAxis(0, 0.3, 0.1).Ref.MajorCount)
        Assert.Equal(6, StepAxis(120000000, 120000001, 0.2).Ref.MajorCount)
    End Sub

    ' Five ticks between reference points -1 and -0.2 on an axis typed -1 to -0.4 keep the tick on
    ' the axis end, -1 to -0.4, as -10 to -2 on -10 to -4 does (the fourth came out
    ' -0.39999999999999991, past the end, and was dropped: three ticks). A reference point typed
    ' below an axis typed 5 to 10 (the other left blank) keeps the one tick on the axis, at 5, on
    ' the way from 5 down to 4 (the allowance came out negative and dropped it).
    <Fact>
    Public Sub TicksBetweenReferencePointsKeepATickOnTheAxisEnd()
        Dim axis As Charting2.AxisParmsType
        axis.Scale = 1 : axis.Ref.Minimum = -1 : axis.Ref.Maximum = -0.4 : axis.Ref.MinRefPt = -1 : axis.Ref.MaxRefPt = -0.2 : axis.Ref.MajorCount = 5
        PlotHelpers2.SetupRefPointAxis(axis, "")
        Assert.Equal(4, axis.Ref.MajorCount)
        axis = Nothing : axis.Scale = 1 : axis.Ref.Minimum = 5 : axis.Ref.Maximum = 10 : axis.Ref.MinRefPt = -1.7E+308 : axis.Ref.MaxRefPt = 4 : axis.Ref.MajorCount = 5
        PlotHelpers2.SetupRefPointAxis(axis, "")
        Assert.Equal({5.0}, axis.Ref.RefValue.Skip(1).Take(axis.Ref.MajorCount))
    End Sub

    ' A major unit shifted by powers of ten stops at the 2 to 20 steps a typed unit is kept for:
    ' on 0 to 1, 5 gives the unit 0.5 that 0.5 gives (not 0.05), and 0.005 the 0.05 that 0.05 gives (not 0.5).
    ' A unit the span holds twice is kept: 0.1 to 0.3 by 0.1 keeps 0.1 and three ticks, as 1 to 3 by 1 does (the
    ' span came out 1.9999999999999998 units, and the unit became 0.01, with 21 ticks).
    <Fact>
    Public Sub MajorUnitShiftedByPowersOfTenStopsAtTwoToTwentySteps()
        Assert.Equal(0.5, StepAxis(0, 1, 5, 1).Ref.MajorUnit, 9)
        Assert.Equal(0.05, StepAxis(0, 1, 0.005, 1).Ref.MajorUnit, 9)
        Assert.Equal(3, StepAxis(0.1, 0.3, 0.1, 1).Ref.MajorCount)
    End Sub

    ' Minor ticks extended past the majors stop before the axis end also when their steps add up
    ' a rounding error short of it: 0 to 0.8 by 0.3 with two minor ticks a gap gets 0.7 past 0.6
    ' and none on 0.8 (0.7999999999999999), as 0 to 8 by 3 gets 7 and none on 8.
    <Fact>
    Public Sub ExtendedMinorTicksStopBeforeADecimalAxisEnd()
        Dim axis As Charting2.AxisParmsType = StepAxis(0, 0.8, 0.3)
        axis.Ref.MinorCount = 2 : axis.Ref.ExtendMinorTicks = 1
        PlotHelpers2.ComputeMinorTicks(axis)
        Assert.Equal(5, CInt(axis.Ref.NumMinorValues))
    End Sub

    ' A linear axis from minimum to maximum with ticks by a major unit (of unit type 0 or 1), no
    ' reference points, laid out by SetupStepAxis.
    Private Shared Function StepAxis(minimum As Double, maximum As Double, unit As Double, Optional unitType As Integer = 0) As Charting2.AxisParmsType
        Dim axis As Charting2.AxisParmsType
        axis.Scale = 1 : axis.Ref.Minimum = minimum : axis.Ref.Maximum = maximum : axis.Ref.MajorUnitIn = unit : axis.Ref.MajorUnitType = unitType
        axis.Ref.MinRefPt = -1.7E+308 : axis.Ref.MaxRefPt = -1.7E+308
        PlotHelpers2.SetupStepAxis(axis, "")
        Return axis
    End Function

    ' A fixed axis range of 0 to 63 (or 6.3) gets its ticks every 9 (0.9), all eight of them.
    <Fact>
    Public Sub TicksOverASpanOf63AreEvenlySpaced()
        Dim count As Integer, ticks() As Double = Nothing
        PlotHelpers2.ComputeTickValues(0, 63, count, ticks)
        Assert.Equal({0.0, 0, 9, 18, 27, 36, 45, 54, 63}, ticks)
    End Sub

    ' An axis far from zero gets the ticks of its span: 1.2E8 to 1.2E8 + 21 every 3, as 0 to 21,
    ' where both ends scaled down before the span was taken lost its digits (5 ticks, 5.25 apart).
    <Fact>
    Public Sub TicksFarFromZeroAreThoseOfTheirSpan()
        Dim count As Integer, ticks() As Double = Nothing
        PlotHelpers2.ComputeTickValues(120000000, 120000021, count, ticks)
        Assert.Equal(8, count)
    End Sub

    ' Values on bin edges far from 0 fall in the bin below, as the same values near 0 do: 1E7 + 0.1k,
    ' k = 0 to 20, in ten bins of 0.2 count 3, 2, 2 ... 2 (the values' rounding, 1.5E-8 of a bin
    ' there, pushed every other edge value a bin up: 3, 1, 3, 1, 3, 2, 1, 3, 1, 3), in the histogram
    ' and in a border histogram. Near 0, 0 to 0.7 in seven bins count 2, 1 ... 1 (edge values a rounding
    ' error over whole widths of 0.09999999999999999 went a bin up: 1, 1, 2, 0, 2, 1, 1).
    <Fact>
    Public Sub ValuesOnBinEdgesNearAndFarFromZeroFallInTheBinBelow()
        Dim data() As Double = Enumerable.Range(-1, 22).Select(Function(k) CDbl(10000000D + 0.1D * k)).ToArray()
        Dim order() As Integer = Enumerable.Range(0, 22).ToArray(), expected() As Double = {3, 2, 2, 2, 2, 2, 2, 2, 2, 2}
        Dim histo As HistogramLayout.HistoParmsType
        histo.N = 21 : histo.NumGroups = 1 : histo.HistoType = 2 : histo.BinType = 1 : histo.BinCountIn = 10 : histo.XMin = data(1) : histo.XMax = data(21)
        HistogramLayout.ComputeHistogramBins(histo, data, order, New Integer(21) {})
        Assert.Equal(expected, Enumerable.Range(1, 10).Select(Function(k) histo.Bins(0, k).Count))
        Dim border As Charting2.BorderHistoType, bins(,) As ChartHelpers.BinDataType = Nothing
        border.N = 21 : border.NumGroups = 1 : border.HistoType = 2 : border.NumBars = "10" : border.XMin = data(1) : border.XMax = data(21)
        ChartRenderer.ComputeHistogramBins(border, data, order, New Integer(21) {}, bins)
        Assert.Equal(expected, Enumerable.Range(1, 10).Select(Function(k) bins(0, k).Count))
        Dim tenths() As Double = {0, 0, 0.1, 0.2, 0.3, 0.4, 0.5, 0.6, 0.7}, nearBins(,) As ChartHelpers.BinDataType = Nothing
        histo.N = 8 : histo.BinCountIn = 7 : histo.XMin = 0 : histo.XMax = 0.7
        HistogramLayout.ComputeHistogramBins(histo, tenths, order, New Integer(8) {})
        Assert.Equal(New Double() {2, 1, 1, 1, 1, 1, 1}, Enumerable.Range(1, 7).Select(Function(k) histo.Bins(0, k).Count))
        border.N = 8 : border.NumBars = "7" : border.XMin = 0 : border.XMax = 0.7
        ChartRenderer.ComputeHistogramBins(border, tenths, order, New Integer(8) {}, nearBins)
        Assert.Equal(New Double() {2, 1, 1, 1, 1, 1, 1}, Enumerable.Range(1, 7).Select(Function(k) nearBins(0, k).Count))
        ' A value 2 microseconds past an edge at 1.7E9 is not on it: on bins of 0.001 from 1.7E9,
        ' 1.7E9 + 0.001002 falls in the second bin (1 and 2 counted, not 2 and 1).
        Dim times() As Double = {0, 1700000000.0, 1700000000.001002, 1700000000.002}
        Dim timeHisto As HistogramLayout.HistoParmsType, timeBorder As Charting2.BorderHistoType, timeBins(,) As ChartHelpers.BinDataType = Nothing
        timeHisto.N = 3 : timeHisto.NumGroups = 1 : timeHisto.HistoType = 2 : timeHisto.BinType = 1 : timeHisto.BinCountIn = 2 : timeHisto.XMin = times(1) : timeHisto.XMax = times(3)
        HistogramLayout.ComputeHistogramBins(timeHisto, times, {0, 1, 2, 3}, New Integer(3) {})
        Assert.Equal(New Double() {1, 2}, Enumerable.Range(1, 2).Select(Function(k) timeHisto.Bins(0, k).Count))
        timeBorder.N = 3 : timeBorder.NumGroups = 1 : timeBorder.HistoType = 2 : timeBorder.NumBars = "2" : timeBorder.XMin = times(1) : timeBorder.XMax = times(3)
        ChartRenderer.ComputeHistogramBins(timeBorder, times, {0, 1, 2, 3}, New Integer(3) {}, timeBins)
        Assert.Equal(New Double() {1, 2}, Enumerable.Range(1, 2).Select(Function(k) timeBins(0, k).Count))
    End Sub

    ' A value a hair above the first bin edge (p-values of 1E-12 and 3E-11 on bins 0.1 wide from 0)
    ' is counted in the first bin, as a value on that edge is: 4 there, not 2 with the two left out
    ' of every bin, in the histogram and in a border histogram.
    <Fact>
    Public Sub ValuesJustAboveTheFirstBinEdgeAreCounted()
        Dim data() As Double = {0, 0, 0.000000000001, 0.00000000003, 0.02, 0.3, 0.5, 0.9, 1}
        Dim order() As Integer = Enumerable.Range(0, 9).ToArray(), expected() As Double = {4, 0, 1, 0, 1, 0, 0, 0, 1, 1}
        Dim histo As HistogramLayout.HistoParmsType
        histo.N = 8 : histo.NumGroups = 1 : histo.HistoType = 2 : histo.BinType = 1 : histo.BinCountIn = 10 : histo.XMin = 0 : histo.XMax = 1
        HistogramLayout.ComputeHistogramBins(histo, data, order, New Integer(8) {})
        Assert.Equal(expected, Enumerable.Range(1, 10).Select(Function(k) histo.Bins(0, k).Count))
        Dim border As Charting2.BorderHistoType, bins(,) As ChartHelpers.BinDataType = Nothing
        border.N = 8 : border.NumGroups = 1 : border.HistoType = 2 : border.NumBars = "10" : border.XMin = 0 : border.XMax = 1
        ChartRenderer.ComputeHistogramBins(border, data, order, New Integer(8) {}, bins)
        Assert.Equal(expected, Enumerable.Range(1, 10).Select(Function(k) bins(0, k).Count))
    End Sub

    ' A border histogram whose bar count is left to the rule (the dialog's list items are not
    ' numbers) gives 10 points 5 bars, the larger of log2(10) + 1 and 5 log10(10), not 4.
    <Fact>
    Public Sub BorderHistogramOfTenPointsHasFiveBars()
        Dim border As Charting2.BorderHistoType, bins(,) As ChartHelpers.BinDataType = Nothing
        border.N = 10 : border.NumGroups = 1 : border.HistoType = 2 : border.NumBars = "Color(s)" : border.XMin = 1 : border.XMax = 10
        ChartRenderer.ComputeHistogramBins(border, Enumerable.Range(0, 11).Select(Function(k) CDbl(k)).ToArray(), Enumerable.Range(0, 11).ToArray(), New Integer(10) {}, bins)
        Assert.Equal(5.0, border.NumBins)
    End Sub

    ' Bin-boundary ticks reach the last boundary also when their steps add up a rounding error
    ' past it: three bins from 0.2 to 0.6 get four ticks (the last comes out 0.6000000000000001),
    ' as three bins from 1 to 4 do, and so do three from 100 to 100.00003, and three from 1.2E8 to
    ' 1.2E8 + 0.6 (the summed steps ended a rounding error of 1.2E8 past).
    <Fact>
    Public Sub BinBoundaryTicksReachTheLastBoundary()
        For Each ends() As Double In {New Double() {0.2, 0.6}, New Double() {100, 100.00003}, New Double() {120000000, 120000000.6}}
            Dim histo As HistogramLayout.HistoParmsType, axis As Charting2.AxisParmsType
            histo.N = 2 : histo.NumGroups = 1 : histo.HistoType = 2 : histo.BinType = 1 : histo.BinCountIn = 3 : histo.XMin = ends(0) : histo.XMax = ends(1)
            HistogramLayout.ComputeHistogramBins(histo, {0, ends(0), ends(1)}, {0, 1, 2}, {0, 1, 1})
            axis.Ref.MinPlot = -1.7E+308 : axis.Ref.MaxPlot = -1.7E+308 : axis.Ref.DataMinNice = ends(0) : axis.Ref.DataMaxNice = ends(1)
            axis.Ref.MajorType = 4 : axis.Ref.DecimalsIn = 3
            HistogramLayout.ComputeAxisTicks(axis, histo, "")
            Assert.Equal(4, axis.Ref.MajorCount)
        Next
    End Sub

    ' Bin-boundary ticks of a histogram drawn by group start at the first bin's lower edge, as a
    ' pooled one's do: its bins stand in group rows from 1, and row 0's empty edge (0) gave ticks
    ' from 0 on up to the 5000 cap.
    <Fact>
    Public Sub GroupedHistogramBinBoundaryTicksStartAtTheFirstBin()
        Dim histo As HistogramLayout.HistoParmsType, axis As Charting2.AxisParmsType
        histo.N = 2 : histo.NumGroups = 1 : histo.HistoType = 1 : histo.BinType = 1 : histo.BinCountIn = 3 : histo.XMin = 1000.1 : histo.XMax = 1000.4
        HistogramLayout.ComputeHistogramBins(histo, {0, 1000.1, 1000.4}, {0, 1, 2}, {0, 1, 1})
        axis.Ref.MinPlot = -1.7E+308 : axis.Ref.MaxPlot = -1.7E+308 : axis.Ref.DataMinNice = 1000.1 : axis.Ref.DataMaxNice = 1000.4
        axis.Ref.MajorType = 4 : axis.Ref.DecimalsIn = 3
        HistogramLayout.ComputeAxisTicks(axis, histo, "")
        Assert.Equal(4, axis.Ref.MajorCount)
        Assert.Equal(1000.1, axis.Ref.RefValue(1), 9)
    End Sub

    ' Bin-boundary and midpoint ticks under a bottom-axis minimum typed inside the first bin
    ' start at the first tick within the axis: bins of 10 from 10 with the axis from 15 get
    ' boundary ticks from 20, and with the axis from 17 midpoints from 25; the tick below the
    ' axis start was left out by the tick marks, while its label stood left of the axis, under
    ' the left axis's labels. Midpoint ticks (those of a Likert scale) start at the first bin: a scale of 101 to 105
    ' (bins 100.5 to 105.5) with the axis from 101 gets ticks 101 to 105, not 106 ticks from 0.5 (an unset start of 0).
    <Fact>
    Public Sub BinTicksUnderATypedMinimumStartWithinTheAxis()
        For Each test() As Double In {New Double() {4, 15, 20, 8}, New Double() {5, 17, 25, 7}}
            Dim histo As HistogramLayout.HistoParmsType, axis As Charting2.AxisParmsType
            histo.N = 2 : histo.NumGroups = 1 : histo.HistoType = 2 : histo.BinType = 1 : histo.BinCountIn = 8 : histo.XMin = 10 : histo.XMax = 90
            HistogramLayout.ComputeHistogramBins(histo, {0, 12, 88}, {0, 1, 2}, {0, 1, 1})
            axis.Ref.MinPlot = test(1) : axis.Ref.MaxPlot = -1.7E+308 : axis.Ref.DataMaxNice = 90
            axis.Ref.MajorType = CInt(test(0)) : axis.Ref.DecimalsIn = 1
            HistogramLayout.ComputeAxisTicks(axis, histo, "")
            Assert.Equal(test(2), axis.Ref.RefValue(1), 9)
            Assert.Equal(CInt(test(3)), axis.Ref.MajorCount)
        Next
        Dim likert As HistogramLayout.HistoParmsType, likertAxis As Charting2.AxisParmsType
        likert.N = 2 : likert.NumGroups = 1 : likert.HistoType = 2 : likert.BinType = 1 : likert.BinCountIn = 5 : likert.XMin = 100.5 : likert.XMax = 105.5
        HistogramLayout.ComputeHistogramBins(likert, {0, 101, 105}, {0, 1, 2}, {0, 1, 1})
        likertAxis.Ref.MinPlot = 101 : likertAxis.Ref.MaxPlot = -1.7E+308 : likertAxis.Ref.DataMaxNice = 105.5
        likertAxis.Ref.MajorType = 5 : likertAxis.Ref.DecimalsIn = 1
        HistogramLayout.ComputeAxisTicks(likertAxis, likert, "")
        Assert.Equal(5, likertAxis.Ref.MajorCount)
        Assert.Equal(101.0, likertAxis.Ref.RefValue(1), 9)
    End Sub

    ' A midpoint tick on a typed axis maximum is kept also when it comes out a rounding error
    ' past it: bins of 0.1 from 0 with the axis to 0.35 get ticks 0.05 to 0.35 (the last came
    ' out 0.35000000000000003 and was dropped, as 0.45 is kept).
    <Fact>
    Public Sub MidpointTickOnATypedMaximumIsKept()
        Dim histo As HistogramLayout.HistoParmsType, axis As Charting2.AxisParmsType
        histo.N = 2 : histo.NumGroups = 1 : histo.HistoType = 2 : histo.BinType = 1 : histo.BinCountIn = 10 : histo.XMin = 0 : histo.XMax = 1
        HistogramLayout.ComputeHistogramBins(histo, {0, 0, 1}, {0, 1, 2}, {0, 1, 1})
        axis.Ref.MinPlot = -1.7E+308 : axis.Ref.MaxPlot = 0.35 : axis.Ref.DataMinNice = 0 : axis.Ref.DataMaxNice = 1
        axis.Ref.MajorType = 5 : axis.Ref.DecimalsIn = 3
        HistogramLayout.ComputeAxisTicks(axis, histo, "")
        Assert.Equal(4, axis.Ref.MajorCount)
        Assert.Equal(0.35, axis.Ref.RefValue(4), 9)
    End Sub

    ' A bin width of 0 typed in the histogram's bin-width box is taken as 1, as ComputeBins' own
    ' check sets it, with the width kept (BinUnitType 0) or fitted to 2..20 bins (1): 1 to 8 gives
    ' 7 bins, not 500 hairline bins or a single one.
    <Fact>
    Public Sub ZeroBinWidthIsTakenAsOne()
        Dim histo As HistogramLayout.HistoParmsType
        For Each unitType As Integer In {0, 1}
            histo.XMin = 1 : histo.XMax = 8 : histo.BinUnitIn = 0 : histo.BinUnitType = unitType
            HistogramLayout.ComputeBins(histo)
            Assert.Equal(7, histo.NumBins)
            Assert.Equal(1.0, histo.BinWidth)
        Next
    End Sub

    ' A bin width shifted by powers of ten stops at the 2 to 20 bins a typed width is kept for: on 0 to 10,
    ' 0.05 gives the 20 bins of 0.5 that 0.5 gives (not 2 of 5), and 50 the 2 bins of 5 that 5 gives (not 20 of 0.5).
    ' A width the axis holds twenty times is kept: 100.2 to 100.4 in bins of 0.01 keeps 20 bins, as 0 to 20 in bins
    ' of 1 does (it counted 20.000000000000284 and took 2 bins of 0.1).
    <Fact>
    Public Sub BinWidthShiftedByPowersOfTenStopsAtTwoToTwentyBins()
        For Each typed() As Double In {New Double() {0.05, 20, 0, 10}, New Double() {50, 2, 0, 10}, New Double() {0.01, 20, 100.2, 100.4}}
            Dim histo As HistogramLayout.HistoParmsType
            histo.XMin = typed(2) : histo.XMax = typed(3) : histo.BinUnitIn = typed(0) : histo.BinUnitType = 1
            HistogramLayout.ComputeBins(histo)
            Assert.Equal(CInt(typed(1)), histo.NumBins)
        Next
    End Sub

    ' A histogram in percentages shows each group's bars in percent of its count, also a group
    ' whose values are all equal (no spread, so no normal curve).
    <Fact>
    Public Sub PercentHistogramScalesAGroupWithoutSpread()
        Dim histo As HistogramLayout.HistoParmsType
        histo.N = 7 : histo.NumGroups = 2 : histo.HistoType = 0 : histo.BinType = 1 : histo.BinCountIn = 5
        histo.XMin = 0 : histo.XMax = 10 : histo.HistoScale = 2
        HistogramLayout.ComputeHistogramBins(histo, {0, 1, 2, 3, 4, 6, 6, 6}, {0, 1, 2, 3, 4, 5, 6, 7}, {0, 1, 1, 1, 1, 2, 2, 2})
        Assert.Equal(50.0, histo.Bins(1, 1).Count)
        Assert.Equal(100.0, histo.Bins(2, 3).Count)
    End Sub

    ' A stacked histogram (type 1) in percentages scales its groups by the count of all groups,
    ' so each stack stands as the pooled bar: groups of 4 and 6 with 3 and 5 in the first bin
    ' reach 80 %, not 75 % + 83.3 % = 158.3 %.
    <Fact>
    Public Sub StackedPercentHistogramScalesByAllGroups()
        Dim histo As HistogramLayout.HistoParmsType
        histo.N = 10 : histo.NumGroups = 2 : histo.HistoType = 1 : histo.BinType = 1 : histo.BinCountIn = 2
        histo.XMin = 1 : histo.XMax = 3 : histo.HistoScale = 2
        HistogramLayout.ComputeHistogramBins(histo, {0, 1, 1, 1, 3, 1, 1, 1, 1, 1, 3}, Enumerable.Range(0, 11).ToArray, {0, 1, 1, 1, 1, 2, 2, 2, 2, 2, 2})
        Assert.Equal(80.0, histo.Bins(2, 1).GroupCum, 9)
        Assert.Equal(80.0, histo.MaxCount, 9)
    End Sub

    ' A histogram legend entry whose text takes its line's colour (TLabColorSource 1) reads the
    ' overlay's line, which holds group 0 only, and its label, right of the green bar sample, is drawn
    ' in the line's red, laid out and drawn as RenderHistogram does.
    <Fact>
    Public Sub HistogramLegendTextTakesItsLinesColour()
        Dim histogram As HistogramLayout.HistogramType
        PlotParameterReader.ApplyDefaultStyles()
        HistogramLayout.ApplyHistogramDefaults(0, histogram)
        histogram.Legend.TLab(1).Show = 1 : histogram.Legend.TLabColorSource = 1 : histogram.Legend.ShowLegend = 1
        histogram.HP.Histo.Fill.BrushType = 1 : histogram.HP.Histo.Fill.SolidColor = Color.Lime
        histogram.HP.Histo.Line.Group(0).Fill.BrushType = 1 : histogram.HP.Histo.Line.Group(0).Fill.SolidColor = Color.Red
        Using bmp As New Bitmap(200, 200), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            LegendLayout.LayoutLabels(1, histogram.Legend, g)
            HistogramLayout.DrawLegendEntries(1, histogram, g)
            histogram.Legend.Entry = New Charting2.LegendEntryStructure(histogram.Legend.NumEntries + 10) {}
            HistogramLayout.DrawLegendEntries(2, histogram, g)
            LegendLayout.LayoutLegend(200, 200, histogram.Legend)
            HistogramLayout.DrawLegend(histogram, g)
            Dim pixels = Enumerable.Range(0, 200 * 200).Select(Function(i) bmp.GetPixel(i Mod 200, i \ 200)).ToList()
            Dim sampleRight As Integer = Enumerable.Range(0, 200 * 200).Where(Function(i) pixels(i).G > 200 AndAlso pixels(i).R < 80).Max(Function(i) i Mod 200)
            Assert.Contains(Enumerable.Range(0, 200 * 200), Function(i) i Mod 200 > sampleRight + 4 AndAlso pixels(i).R > 150 AndAlso pixels(i).G < 100)
        End Using
    End Sub

    ' A histogram legend entry shown by groups (the editor's show-by-groups box) makes an entry
    ' for each group: the default legend holds a label for each group, and each entry's sample
    ' takes the overlay line's group 0, the only group it holds; with the vertical space after the
    ' last group (the show-vertical-space box), with and without the groups' symbols.
    <Fact>
    Public Sub HistogramLegendEntryByGroupsIsLaidOut()
        PlotParameterReader.ApplyDefaultStyles()
        For symbols = 0 To 1
            Dim histogram As HistogramLayout.HistogramType = Nothing
            HistogramLayout.ApplyHistogramDefaults(0, histogram)
            histogram.PD.NumGroups = 2 : histogram.Legend.TLab(1).Show = 1 : histogram.Legend.TLab(1).ShowByGroups = 1
            histogram.Legend.TLab(1).ShowVertSpace = 1 : histogram.Legend.TLab(1).ShowSymbols = symbols
            Using bmp As New Bitmap(200, 200), g As Graphics = Graphics.FromImage(bmp)
                LegendLayout.LayoutLabels(1, histogram.Legend, g)
                HistogramLayout.DrawLegendEntries(1, histogram, g)
                histogram.Legend.Entry = New Charting2.LegendEntryStructure(histogram.Legend.NumEntries + 10) {}
                HistogramLayout.DrawLegendEntries(2, histogram, g)
            End Using
            Assert.Equal(2, histogram.Legend.NumEntries)
        Next
    End Sub

    ' A legend label coloured by its line's or symbol's gradient takes the middle stop: the
    ' fifth of nine, as the third of five (PlotHelpers2.GetFillArgb).
    <Fact>
    Public Sub GradientLabelColourIsItsMiddleStop()
        Dim fill As Charting2.FillStructure
        fill.BrushType = PassFillStyleConstants.pGradient : fill.Gradient.N = 9
        ReDim fill.Gradient.Color(9)
        For i As Integer = 1 To 9 : fill.Gradient.Color(i) = Color.FromArgb(i * 20, 0, 0) : Next
        Assert.Equal(Color.FromArgb(100, 0, 0).ToArgb, PlotHelpers2.GetFillArgb(fill))
    End Sub

    ' A double star (shape -16) with a radial gradient (type 7) spreads it over the star's own
    ' radius, as the oval does: halfway out, both show the same mix of the outer and centre colours.
    <Fact>
    Public Sub DoubleStarRadialGradientSpansTheStar()
        Dim reds(1) As Integer
        For Each k As Integer In {0, 1}
            Dim s As Charting2.SymbolStructure
            s.Shape.Value = If(k = 0, -3, -16) : s.Radius = If(k = 0, 48.4F, 40) : s.PcntSize = 100
            s.Fill.BrushType = PassFillStyleConstants.pGradient : s.Fill.GradientType = 7 : s.Fill.Center = New PointF(50, 50)
            s.Fill.Gradient.N = 2 : s.Fill.Gradient.Color = {Color.Empty, Color.Red, Color.Blue} : s.Fill.Gradient.Position = {0.0, 0.0, 1.0}
            Using bmp As New Bitmap(240, 240), g As Graphics = Graphics.FromImage(bmp)
                PlotHelpers.DrawSymbol(s, 120, 120, g)
                reds(k) = bmp.GetPixel(144, 120).R
            End Using
        Next
        Assert.InRange(reds(1), reds(0) - 10, reds(0) + 10)
    End Sub

    ' A falling line with a two-colour gradient, drawn as the regression line (PlotHelpers2.DrawLineSegment)
    ' and as a chart's typed line (PlotHelpers.DrawLineBetweenPoints) are, runs from the first colour to the
    ' last along the line, as a rising one does (the gradient turned across it drew it all in the middle mix).
    <Fact>
    Public Sub FallingLineGradientRunsAlongTheLine()
        Dim sp As Charting2.ScatterPlotType
        SetUpSmallScatterPlot(sp)
        sp.RegLine.Line.Group(0).Style.Width = 9 : GiveRedToBlueGradient(sp.RegLine.Line.Group(0).Fill)
        For Each k As Integer In {0, 1}
            Using bmp As New Bitmap(200, 200), g As Graphics = Graphics.FromImage(bmp)
                If k = 0 Then PlotHelpers2.DrawLineSegment(2, 20, 20, 180, 180, sp.RegLine.Line, sp.Symbols, g) Else PlotHelpers.DrawLineBetweenPoints(2, 20, 20, 180, 180, sp.RegLine.Line, g)
                Assert.True(bmp.GetPixel(36, 36).R > 200 AndAlso bmp.GetPixel(164, 164).B > 200)
            End Using
        Next
    End Sub

    ' A vertical mean line in a red-to-blue gradient with a begin arrow, drawn upward from the axis minimum,
    ' has its arrow's tip in the first colour, as a horizontal one has (the fill's box left room for the
    ' begin cap at the top, and the tip at the bottom wrapped round to blue).
    <Fact>
    Public Sub VerticalMeanLinesBeginArrowTakesTheFirstColour()
        Dim sp As Charting2.ScatterPlotType
        SetUpSmallScatterPlot(sp)
        sp.AxisTop.Ref.Maximum = 10 : sp.AxisLeft.Ref.Maximum = 10
        PlotHelpers.InitLineFormat(0, 5, 0, 0, 4, Color.Red, sp.MeanLineVert.Line.Group(1))
        GiveRedToBlueGradient(sp.MeanLineVert.Line.Group(1).Fill)
        Dim points(2) As Charting2.PlotArrayType
        points(1).X = "4" : points(1).Y = "2" : points(1).Group = 1
        points(2).X = "6" : points(2).Y = "8" : points(2).Group = 1
        Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            PlotHelpers.Render(TotalFunctions.Mean_Line_Vertical, points, sp, g, Nothing)
            Assert.True(bmp.GetPixel(60, 111).R > 200)
        End Using
    End Sub

    ' A legend whose entry order puts the fit lines before the groups (the editor's legend order
    ' list) lays out the regression line's label first (its vertical space stands on entry 1), then the
    ' group's; also with the fit label shown by groups, with and without the groups' symbols.
    <Fact>
    Public Sub LegendWithFitLinesFirstLaysOutItsEntries()
        For byGroups = 0 To 2
            Dim sp As Charting2.ScatterPlotType = Nothing
            SetUpSmallScatterPlot(sp)
            sp.RegLine.Active = 1 : sp.Legend.TLab(1).Show = 1 : sp.Legend.EntryOrder = {1, 0, 2, 3}
            sp.Legend.TLab(1).ShowByGroups = Math.Min(byGroups, 1) : sp.Legend.TLab(1).ShowVertSpace = 1 : sp.Legend.TLab(1).ShowSymbols = byGroups \ 2
            Using bmp As New Bitmap(200, 200), g As Graphics = Graphics.FromImage(bmp)
                LegendLayout.LayoutLabels(1, sp.Legend, g)
                LegendLayout.DrawEntries(1, sp, g)
            End Using
            Assert.Equal(2, sp.Legend.NumEntries)
            Assert.NotEqual(0.0, sp.Legend.Entry(1).VerticalSpace)
        Next
    End Sub

    ' A group's text symbol (the shape dialog's text, shape -999) gets a legend slot as wide as its
    ' text (PlotHelpers.MeasureSymbolHeight), so it stands inside the legend, left of its label.
    <Fact>
    Public Sub LegendTextSymbolStandsLeftOfItsLabel()
        Dim sp As Charting2.ScatterPlotType
        SetUpSmallScatterPlot(sp)
        With sp.Symbols.Group(1)
            .Text = "Control" : .Shape.Value = -999 : .Shape.Text = "MMMMMM"
            .Fill.BrushType = 1 : .Fill.SolidColor = Color.Red
        End With
        sp.Legend.ShowLegend = 1
        Using bmp As New Bitmap(300, 100), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            LegendLayout.LayoutLabels(1, sp.Legend, g)
            LegendLayout.DrawEntries(1, sp, g)
            ReDim sp.Legend.Entry(sp.Legend.NumEntries + 10)
            LegendLayout.DrawEntries(2, sp, g)
            LegendLayout.LayoutLegend(200, 100, sp.Legend)
            LegendLayout.DrawLegend(sp, g)
            Dim pixels = Enumerable.Range(0, 300 * 100).Select(Function(i) New Point(i Mod 300, i \ 300)).ToList()
            Dim red = pixels.Where(Function(p) bmp.GetPixel(p.X, p.Y).R > 200 AndAlso bmp.GetPixel(p.X, p.Y).G < 80).ToList()
            Dim top As Integer = red.Min(Function(p) p.Y), bottom As Integer = red.Max(Function(p) p.Y)
            Dim labelLeft As Integer = pixels.Where(Function(p) p.Y >= top AndAlso p.Y <= bottom AndAlso bmp.GetPixel(p.X, p.Y).R < 60).Min(Function(p) p.X)
            Assert.InRange(red.Min(Function(p) p.X), sp.Legend.Left, labelLeft)
            Assert.InRange(red.Max(Function(p) p.X), sp.Legend.Left, labelLeft - 1)
        End Using
    End Sub

    ' A group's symbol drawn at 300 percent looks the same in a legend showing the symbols at their
    ' own size (GLabUseActualSymSize 0) as at its point: the legend folds the percentage into the
    ' radius, and the plus's pen, the filled square and the double star's inner points followed the
    ' percentage alone (legend a third as heavy).
    <Fact>
    Public Sub LegendSymbolAtLargeSizeMatchesThePlotted()
        For Each shape As Integer In {-23, -2, -16}
            Dim sp As Charting2.ScatterPlotType
            SetUpSmallScatterPlot(sp)
            With sp.Symbols.Group(1)
                .Text = "Control" : .Shape.Value = shape : .PcntSize = 300 : .BorderWidth = 0
                .Fill.BrushType = 1 : .Fill.SolidColor = Color.Red
            End With
            sp.Legend.ShowLegend = 1 : sp.Legend.GLabUseActualSymSize = 0
            Dim points(1) As Charting2.PlotArrayType
            points(1).X = "5" : points(1).Y = "5" : points(1).Group = 1
            Dim reds(1) As Integer
            For Each k As Integer In {0, 1}
                Using bmp As New Bitmap(200, 200), g As Graphics = Graphics.FromImage(bmp)
                    g.Clear(Color.White)
                    If k = 0 Then
                        PlotHelpers.Render(TotalFunctions.Poly_Data_Point, points, sp, g, Nothing)
                    Else
                        LegendLayout.LayoutLabels(1, sp.Legend, g)
                        LegendLayout.DrawEntries(1, sp, g)
                        ReDim Preserve sp.Legend.Entry(sp.Legend.NumEntries + 10)
                        LegendLayout.DrawEntries(2, sp, g)
                        LegendLayout.LayoutLegend(200, 200, sp.Legend)
                        LegendLayout.DrawLegend(sp, g)
                    End If
                    reds(k) = Enumerable.Range(0, 200 * 200).Count(Function(i) bmp.GetPixel(i Mod 200, i \ 200).R > 150 AndAlso bmp.GetPixel(i Mod 200, i \ 200).G < 150)
                End Using
            Next
            Assert.InRange(reds(1), reds(0) * 0.9, reds(0) * 1.1)
        Next
    End Sub

    ' A histogram legend whose first entry is a line's label (the overlays' labels are off by
    ' default) lays it out.
    <Fact>
    Public Sub HistogramLegendWithOnlyALineLabelLaysItOut()
        Dim histogram As HistogramLayout.HistogramType
        PlotParameterReader.ApplyDefaultStyles()
        HistogramLayout.ApplyHistogramDefaults(0, histogram)
        histogram.Line(1).Active = 1 : histogram.Line(1).X1 = "1" : histogram.Line(1).X2 = "5" : histogram.Line(1).Y1 = "1" : histogram.Line(1).Y2 = "5"
        histogram.Legend.VLab(1).Show = 1
        Using bmp As New Bitmap(200, 200), g As Graphics = Graphics.FromImage(bmp)
            LegendLayout.LayoutLabels(1, histogram.Legend, g)
            HistogramLayout.DrawLegendEntries(1, histogram, g)
        End Using
        Assert.Equal(1, histogram.Legend.NumEntries)
    End Sub

    ' A legend left to fit its columns (NumColumns 0) stacks its entries in a column.
    <Fact>
    Public Sub LegendLeftToFitItsColumnsStacksItsEntries()
        Dim legend As Charting2.LegendType, temp As Charting2.LegendTempType
        legend.NumEntries = 2 : legend.SectionCount = {2}
        ReDim legend.Entry(2)
        legend.Entry(1).Height = 20 : legend.Entry(2).Height = 20
        LegendLayout.ApplyColumnLayout(0, legend, temp)
        Assert.Equal(20.0, legend.Entry(2).Vert)
        Assert.Equal(40, legend.Height)
    End Sub

    ' A legend in rows wraps an entry that would end past its room once the column gap before it is added.
    <Fact>
    Public Sub LegendRowWrapsAnEntryPastItsRoomWithTheGap()
        Dim legend As Charting2.LegendType, temp As Charting2.LegendTempType
        legend.NumEntries = 2 : legend.SectionCount = {2} : legend.MarginInsideBetweenColumns = 10
        ReDim legend.Entry(2)
        legend.Entry(1).Height = 20 : legend.Entry(2).Height = 20
        legend.Entry(1).WidthText = 50 : legend.Entry(2).WidthText = 50
        LegendLayout.ComputeColumnLayout(0, 105, legend, temp)
        Assert.Equal(20.0, legend.Entry(2).Vert)
        Assert.Equal(50, legend.Width)
    End Sub

    ' A legend in two columns of titled entries is as tall as its columns, each entry with its own
    ' title (the first's 30 high, the others' 15): the second column's height leaves out the title of
    ' the first column's last entry, and the first column's takes its first entry's title.
    <Fact>
    Public Sub LegendColumnsOfTitledEntriesFitTheirHeight()
        Dim legend As Charting2.LegendType, temp As Charting2.LegendTempType
        legend.NumEntries = 4 : legend.SectionCount = {4} : legend.NumColumns = 2
        ReDim legend.Entry(4)
        For entry As Integer = 1 To 4
            legend.Entry(entry).Height = 20 : legend.Entry(entry).TitleHeight = If(entry = 1, 30, 15)
        Next
        LegendLayout.ApplyColumnLayout(0, legend, temp)
        Assert.Equal(35.0, legend.Entry(4).Vert)
        Assert.Equal(85, legend.Height)
    End Sub

    ' An inside legend in a corner of the plot stands where it does whether the corner is picked
    ' from the top or bottom row of positions or from the left or right column: with the axes
    ' extended, at its margins from the axis lines (top-left 0 and 6, bottom-right 5 and 11).
    <Fact>
    Public Sub InsideCornerLegendStandsAlikeFromEitherSide()
        PlotHelpers.InitializeSymbolTables()
        PlotParameterReader.ApplyDefaultStyles()
        For Each corner() As Integer In {New Integer() {0, 6}, New Integer() {5, 11}}
            Dim places As New List(Of Point)
            For Each position As Integer In corner
                Dim h As HistogramLayout.HistogramType
                HistogramLayout.ApplyHistogramDefaults(0, h)
                h.Legend.Active = 1 : h.Legend.ShowLegend = 1 : h.Legend.Inside = 1 : h.Legend.Position = position
                h.Legend.Width = 60 : h.Legend.Height = 40
                h.Meta.ExtendXLeft = 10 : h.Meta.ExtendXRight = 10 : h.Meta.ExtendYTop = 10 : h.Meta.ExtendYBottom = 10
                Using bmp As New Bitmap(10, 10), g As Graphics = Graphics.FromImage(bmp)
                    HistogramLayout.LayoutPlotArea(h, g)
                End Using
                places.Add(New Point(h.Legend.Left, h.Legend.Top))
            Next
            Assert.Equal(places(0), places(1))
        Next
    End Sub

    ' A tick mark 6 long outside the bottom axis reaches 6 pixels below the axis line, as one on the
    ' left axis reaches 6 to its left: those of the bottom and right axes fell a pixel short. Under an
    ' axis line 10 wide it reaches 6 past the line's outer half (5), where the layout keeps its room.
    <Fact>
    Public Sub TickMarksBelowTheAxisReachTheirFullLength()
        Dim axis As Charting2.AxisParmsType
        axis.WhichAxis = CodeTables.Axis.BOTTOM : axis.Level1 = 50 : axis.Begin = 10 : axis.EndPt = 110
        axis.Slope = 10 : axis.Intercept = 10 : axis.Ref.MajorCount = 1 : axis.Ref.RefValue = {0, 5}
        PlotHelpers.SetTickmark(1, 1, 6, 0, Color.Black, axis.TickMajor) : axis.TickMajor.AxisFill = 1
        Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            PlotHelpers.DrawAxisPart(AxisTextDrawing.FT.Axis_Major_Tick_Marks, axis, Nothing, Nothing, g)
            Assert.Equal(Color.Black.ToArgb, bmp.GetPixel(60, 56).ToArgb)
            axis.Line.Active = 1 : ReDim axis.Line.Group(0) : axis.Line.Group(0).Style.Width = 10
            PlotHelpers.DrawAxisPart(AxisTextDrawing.FT.Axis_Major_Tick_Marks, axis, Nothing, Nothing, g)
            Assert.Equal(Color.Black.ToArgb, bmp.GetPixel(60, 61).ToArgb)
        End Using
    End Sub

    ' An axis typed to cross at a value of the other axis is placed at that value, kept between
    ' the two axis lines; other text leaves it on its own axis line. Its labels go with it, below
    ' the outer half of its line (12 wide) and their margin above (4) as the layout leaves them
    ' room, not under it; a top axis's labels stand past their margin below (9).
    <Fact>
    Public Sub AnAxisCrossesAtItsValueOfTheOtherAxis()
        Dim axis As Charting2.AxisParmsType, meta As Charting2.MetaType
        axis.WhichAxis = CodeTables.Axis.BOTTOM : axis.ScaleOpposite = 1
        axis.Line.Active = 1 : ReDim axis.Line.Group(0) : axis.Line.Group(0).Style.Width = 12
        axis.Ref.Label.MarginAbove = 4 : axis.Ref.Label.MarginBelow = 9
        meta.AxisLineTop = 43 : meta.AxisLineBottom = 543
        PlotLayoutHelpers.ComputeLinearFit(10, 40, 543, 43, meta.InterceptY, meta.SlopeY)
        Dim crossings() As String = {"15", "99", "-50", ""}, levels() As Integer = {460, 43, 543, 543}
        For k As Integer = 0 To 3
            axis.CrossesAxis = crossings(k)
            PlotHelpers.DrawAxisPart(-1, axis, Nothing, meta, Nothing)
            Assert.Equal(levels(k), axis.Level1)
            Assert.Equal(levels(k) + 10, axis.Level2)
        Next
        axis.WhichAxis = CodeTables.Axis.TOP : axis.CrossesAxis = ""
        PlotHelpers.DrawAxisPart(-1, axis, Nothing, meta, Nothing)
        Assert.Equal(43 - 15, axis.Level2)
    End Sub

    ' Tick labels turned to 85 degrees (the angle box of their layout dialog) on the right and left axes stand clear of
    ' the axis line and its outside ticks, within the room the layout keeps and its outer margin: turned about the
    ' middle of their height, half of it swung back over the right axis line and the left axis's ticks, and the room
    ' held only the other half.
    <Fact>
    Public Sub TurnedTickLabelsStandClearOfTheAxisLine()
        Dim plotIn As Charting2.ScatterPlotInType, sp As Charting2.ScatterPlotType
        PlotHelpers.InitializeSymbolTables()
        PlotParameterReader.ApplyDefaultStyles()
        PlotHelpers.ApplyDefaults(sp)
        plotIn.SPL.NumGroups = 1 : plotIn.SPL.NumRows = 2 : plotIn.SPL.GroupName = {"", "a"}
        plotIn.SPL.MetaFileName = IO.Path.Combine(IO.Path.GetTempPath(), "turned-" & Guid.NewGuid().ToString("N") & ".emf")
        ReDim plotIn.XYData(2)
        plotIn.XYData(1).X = "0" : plotIn.XYData(1).Y = "0" : plotIn.XYData(1).Group = 1 : plotIn.XYData(2).X = "10" : plotIn.XYData(2).Y = "10" : plotIn.XYData(2).Group = 1
        sp.AxisRight.Ref.Active = 1 : sp.AxisRight.Ref.Label.Active = 1 : sp.AxisRight.Line.Active = 1
        sp.AxisRight.Ref.Label.Rotation = 85 : sp.AxisLeft.Ref.Label.Rotation = 85
        Try
            AxisTextDrawing.DrawScatterPlot(plotIn, sp, New ComponentModel.BackgroundWorker)
        Finally
            IO.File.Delete(plotIn.SPL.MetaFileName)
        End Try
        Using bmp As New Bitmap(sp.Meta.RightEdge, sp.Meta.Bottom), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            PlotLayoutHelpers.DrawAxisLabels(sp.AxisRight, g)
            PlotLayoutHelpers.DrawAxisLabels(sp.AxisLeft, g)
            For x As Integer = 0 To bmp.Width - 1
                For y As Integer = 0 To bmp.Height - 1
                    If bmp.GetPixel(x, y).ToArgb <> Color.White.ToArgb Then
                        If x > sp.Meta.AxisLineLeft Then Assert.InRange(x, sp.Meta.AxisLineRight + 1, sp.Meta.PlotRight - sp.AxisRight.Ref.Label.MarginBelow) Else Assert.InRange(x, sp.Meta.PlotLeft, sp.Meta.AxisLineLeft - 7)
                    End If
                Next
            Next
        End Using
    End Sub

    ' Grid lines cross the gaps the axis-extension dialog opens between the data box and the axis
    ' lines, as the interior fill, mean lines and reference lines do, and reach past them by their
    ' start extension (LineAddEnds, shown in the grid's line-style dialog): a left-axis grid line
    ' reaches the left axis line 5 pixels left of the data, and 4 pixels beyond it.
    <Fact>
    Public Sub GridLinesCrossTheAxesExtensions()
        Dim sp As Charting2.ScatterPlotType
        SetUpSmallScatterPlot(sp)
        sp.Meta.AxisLeft = 15 : sp.Meta.ExtendXLeft = 5
        Dim axis As Charting2.AxisParmsType = sp.AxisLeft
        axis.WhichAxis = CodeTables.Axis.LEFT : axis.Begin = 10 : axis.EndPt = 110 : axis.Intercept = sp.Meta.InterceptY : axis.Slope = sp.Meta.SlopeY
        axis.Ref.MajorCount = 1 : axis.Ref.RefValue = {0, 5} : axis.GridMajor.Active = 1 : axis.GridMajor.LineAddEnds.AddToStart = 4
        Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            PlotHelpers.DrawAxisPart(AxisTextDrawing.FT.Axis_Left_Major_Grid_Lines, axis, sp.Symbols, sp.Meta, g)
            Assert.NotEqual(Color.White.ToArgb, bmp.GetPixel(7, 60).ToArgb)
        End Using
    End Sub

    ' A line whose end extension reaches past the picture's top edge is drawn up to that edge, as one
    ' reaching past its right or bottom edge is: a bottom-axis grid line and a vertical mean line
    ' ended 30 above a box 10 from the top were left out wholly.
    <Fact>
    Public Sub LinesExtendedPastThePicturesTopAreDrawn()
        Dim sp As Charting2.ScatterPlotType
        SetUpSmallScatterPlot(sp)
        Dim axis As Charting2.AxisParmsType = sp.AxisBottom
        axis.WhichAxis = CodeTables.Axis.BOTTOM : axis.Begin = 10 : axis.EndPt = 110 : axis.Intercept = sp.Meta.InterceptX : axis.Slope = sp.Meta.SlopeX
        axis.Ref.MajorCount = 1 : axis.Ref.RefValue = {0, 5} : axis.GridMajor.Active = 1 : axis.GridMajor.LineAddEnds.AddToEnd = 30
        sp.AxisLeft.Ref.Minimum = 0 : sp.AxisLeft.Ref.Maximum = 10 : sp.MeanLineVert.Active = 1 : sp.MeanLineVert.LineAddEnds.AddToEnd = 30
        Dim points(1) As Charting2.PlotArrayType
        points(1).X = "2" : points(1).Y = "5" : points(1).Group = 1
        Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            PlotHelpers.DrawAxisPart(AxisTextDrawing.FT.Axis_Grid_Lines, axis, sp.Symbols, sp.Meta, g)
            PlotHelpers.Render(TotalFunctions.Mean_Line_Vertical, points, sp, g, Nothing)
            Assert.NotEqual(Color.White.ToArgb, bmp.GetPixel(60, 60).ToArgb)
            Assert.NotEqual(Color.White.ToArgb, bmp.GetPixel(30, 60).ToArgb)
        End Using
    End Sub

    ' A line format record is read in DescribeLineFormat's order: a pattern other than 0 carries
    ' sixteen lengths, and the fill comes after them.
    <Fact>
    Public Sub LineFormatRecordIsReadInItsFieldOrder()
        Dim line As Charting2.LineFormatStructure
        PlotParameterReader.ParseLineFormat("0Line,0Line,0Line,0Line,0Line,20Line,3Line,0Line,0Line,2" & String.Concat(Enumerable.Repeat("Line,2", 16)) &
                                            "Line,1<Fill>1<Fill>0<Fill>0<Fill>50<Fill>50<Fill>-16776961<Fill>", line)
        Assert.Equal(2, line.Style.Pattern.PatternChoice)
        Assert.Equal(3, line.Style.Width)
        Assert.Equal(Color.Blue.ToArgb, line.Fill.SolidColor.ToArgb)
    End Sub

    ' A reference line on a log axis is drawn at its value's logarithm, across the whole box, and
    ' across the axes' extensions (the extension dialog's gaps between the data and the axis lines).
    <Fact>
    Public Sub ReferenceLinesOnALogAxisSpanTheBox()
        Dim meta As Charting2.MetaType, axis As Charting2.AxisParmsType, symbols As Charting2.SymbolGroupsStructure
        meta.AxisLeft = 10 : meta.AxisRight = 110 : meta.AxisTop = 10 : meta.AxisBottom = 110
        meta.AxisLineLeft = 5 : meta.AxisLineRight = 110 : meta.AxisLineTop = 10 : meta.AxisLineBottom = 110 : meta.ExtendXLeft = 5
        PlotLayoutHelpers.ComputeLinearFit(0, 2, 10, 110, meta.InterceptX, meta.SlopeX)
        PlotLayoutHelpers.ComputeLinearFit(0, 2, 110, 10, meta.InterceptY, meta.SlopeY)
        axis.Scale = 2 : axis.LogBaseId = 8 : meta.XMax = 2 : meta.YMax = 2
        Dim lines(1) As Charting2.ExtraLineStructure, ends(1) As Charting2.LineAddEndsType
        lines(1).Active = 1 : lines(1).LineDirection = 5 : lines(1).Value = 10
        ReDim lines(1).Line.Group(0)
        PlotHelpers.InitLineFormat(0, 0, 0, 1, 2, Color.Black, lines(1).Line.Group(0))
        Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            AxisTextDrawing.DrawExtraLines(5, meta, 1, lines, ends, axis, axis, symbols, g)
            Assert.NotEqual(Color.White.ToArgb, bmp.GetPixel(60, 60).ToArgb)
            Assert.NotEqual(Color.White.ToArgb, bmp.GetPixel(7, 60).ToArgb)
        End Using
    End Sub

    ' A vertical reference line in a red-to-blue gradient with a begin arrow has its arrow's tip, at the
    ' bottom, in the first colour (the fill's box left room for the begin cap at the top: blue at the tip).
    <Fact>
    Public Sub VerticalReferenceLinesBeginArrowTakesTheFirstColour()
        Dim meta As Charting2.MetaType, axis As Charting2.AxisParmsType, symbols As Charting2.SymbolGroupsStructure
        meta.AxisLeft = 10 : meta.AxisRight = 110 : meta.AxisTop = 10 : meta.AxisBottom = 110
        meta.AxisLineLeft = 10 : meta.AxisLineRight = 110 : meta.AxisLineTop = 10 : meta.AxisLineBottom = 110
        PlotLayoutHelpers.ComputeLinearFit(0, 10, 10, 110, meta.InterceptX, meta.SlopeX)
        PlotLayoutHelpers.ComputeLinearFit(0, 10, 110, 10, meta.InterceptY, meta.SlopeY)
        axis.Scale = 1 : meta.XMax = 10 : meta.YMax = 10
        Dim lines(1) As Charting2.ExtraLineStructure, ends(1) As Charting2.LineAddEndsType
        lines(1).Active = 1 : lines(1).LineDirection = 3 : lines(1).Value = 5
        ReDim lines(1).Line.Group(0)
        PlotHelpers.InitLineFormat(0, 5, 0, 0, 4, Color.Red, lines(1).Line.Group(0))
        GiveRedToBlueGradient(lines(1).Line.Group(0).Fill)
        Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            AxisTextDrawing.DrawExtraLines(3, meta, 1, lines, ends, axis, axis, symbols, g)
            Assert.True(bmp.GetPixel(60, 111).R > 200)
        End Using
    End Sub

    ' A line drawn across the whole plot area keeps its direction when it is clipped to the box,
    ' so its end arrow stays at its end: one running right to left starts on the right edge.
    <Fact>
    Public Sub ClippedLinesKeepTheirDirection()
        Dim visible, x1, y1, x2, y2 As Integer
        PlotHelpers.ClipSegmentIntersections(150, 40, -50, 60, 0, 0, 100, 100, visible, x1, y1, x2, y2)
        Assert.Equal({1, 100, 0}, {visible, x1, x2})
    End Sub

    ' A line drawn from outside the plot area through one of its corners and out by another side
    ' is drawn inside it: the corner, crossing two sides, counted as two of the three crossings.
    <Fact>
    Public Sub LineThroughACornerOfThePlotAreaIsDrawn()
        Dim sp As Charting2.ScatterPlotType
        SetUpSmallScatterPlot(sp)
        ReDim sp.Line(1)
        PlotHelpers.ConfigureLineGroups(1, 1, 2, 0, 0, 1, 1, Color.Red, "-0.5", "3", "12", "-2", sp.Line(1))
        Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            AxisTextDrawing.DrawActiveLines(1, sp.Line, sp.Meta, sp.AxisLeft, sp.AxisTop, g)
            Assert.Contains(Enumerable.Range(10, 100), Function(x) bmp.GetPixel(x, 60).ToArgb <> Color.White.ToArgb)
        End Using
    End Sub

    ' A line wholly outside the plot area draws nothing: it redrew the line before it in its own format.
    <Fact>
    Public Sub LineOutsideThePlotAreaIsNotDrawn()
        Dim sp As Charting2.ScatterPlotType
        SetUpSmallScatterPlot(sp)
        ReDim sp.Line(2)
        PlotHelpers.ConfigureLineGroups(1, 1, 2, 0, 0, 1, 1, Color.Red, "-1", "11", "5", "5", sp.Line(1))
        PlotHelpers.ConfigureLineGroups(1, 1, 2, 0, 0, 1, 1, Color.Blue, "-1", "11", "12", "12", sp.Line(2))
        Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            AxisTextDrawing.DrawActiveLines(2, sp.Line, sp.Meta, sp.AxisLeft, sp.AxisTop, g)
            Assert.True(bmp.GetPixel(60, 60).R > bmp.GetPixel(60, 60).B)
        End Using
    End Sub

    ' A line on the plot area's right edge (x at the axis maximum) is drawn, as one on its left edge
    ' is: the clip left out the edge column.
    <Fact>
    Public Sub LineOnTheRightEdgeOfThePlotAreaIsDrawn()
        Dim sp As Charting2.ScatterPlotType
        SetUpSmallScatterPlot(sp)
        ReDim sp.Line(1)
        PlotHelpers.ConfigureLineGroups(1, 1, 2, 0, 0, 1, 1, Color.Red, "10", "10", "2", "8", sp.Line(1))
        Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            AxisTextDrawing.DrawActiveLines(1, sp.Line, sp.Meta, sp.AxisLeft, sp.AxisTop, g)
            Assert.Equal(Color.Red.ToArgb, bmp.GetPixel(110, 60).ToArgb)
        End Using
    End Sub

    ' A chart's typed line drawn right to left, from (8, 5) to (2, 5), has its end arrow at (2, 5), as a
    ' slanting one has (it was turned to run left to right, with the arrow at (8, 5)).
    <Fact>
    Public Sub TypedLineRunningLeftHasItsArrowAtItsEnd()
        Dim sp As Charting2.ScatterPlotType
        SetUpSmallScatterPlot(sp)
        Dim lines(1) As Charting2.ActiveLineStructure
        lines(1).Active = 1 : lines(1).X1 = "8" : lines(1).Y1 = "5" : lines(1).X2 = "2" : lines(1).Y2 = "5"
        ReDim lines(1).Line.Group(0)
        PlotHelpers.InitLineFormat(0, 0, 3, 0, 2, Color.Black, lines(1).Line.Group(0))
        Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            AxisTextDrawing.DrawActiveLines(1, lines, sp.Meta, sp.AxisLeft, sp.AxisTop, g)
            Assert.True(bmp.GetPixel(34, 56).R < 128 AndAlso bmp.GetPixel(86, 56).R > 128)
        End Using
    End Sub

    ' A connecting line that runs down between two points of equal x, (5, 8) then (5, 2) in data order,
    ' has that piece's end arrow at (5, 2), pointing down (the piece was turned to run up, its arrow at (5, 8)).
    <Fact>
    Public Sub ConnectingLineRunningDownHasItsArrowBelow()
        Dim sp As Charting2.ScatterPlotType
        SetUpSmallScatterPlot(sp)
        PlotHelpers.InitLineFormat(0, 0, 3, 0, 2, Color.Black, sp.ConnLine.Line.Group(1))
        Dim points(4) As Charting2.PlotArrayType
        For k As Integer = 1 To 4
            points(k).X = CStr({0, 2, 5, 5, 8}(k)) : points(k).Y = CStr({0, 5, 8, 2, 5}(k)) : points(k).Group = 1
        Next
        Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            PlotHelpers.Render(TotalFunctions.Connect_Points, points, sp, g, Nothing)
            Assert.True(bmp.GetPixel(56, 86).R < 128)
        End Using
    End Sub

    ' A dashed LOWESS curve keeps its dashes over its 50 points (a flat one across 100 pixels).
    <Fact>
    Public Sub DashedLowessCurveShowsItsDashes()
        Dim sp As Charting2.ScatterPlotType
        SetUpSmallScatterPlot(sp)
        PlotParameterReader.InitializeMarkers()
        AppGlobals.MinValue = 0.000000000001 ' the fit's tolerance, as QuadraticLowessFollowsAParabola sets it
        PlotHelpers.InitLineFormat(0, 0, 0, 2, 2, Color.Black, sp.Lowess.Line.Group(1))
        Dim points(11) As Charting2.PlotArrayType
        For k As Integer = 1 To 11
            points(k).X = CStr(k - 1) : points(k).Y = "5" : points(k).Group = 1
        Next
        Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            PlotHelpers.Render(TotalFunctions.LOWESS, points, sp, g, Nothing)
            Assert.InRange(Enumerable.Range(15, 90).Count(Function(x) bmp.GetPixel(x, 60).R > 200), 8, 30)
        End Using
    End Sub

    ' A line in a gradient fill with arrows is drawn when it runs steeply, from (5, 1) to (5.02, 9) over
    ' 500 pixels each way (one pixel across, 400 up), or flatly, from (1, 5) to (9, 5.02): rounding leaves
    ' the quadratics of its arrow ends (ComputeTangentPoints) or of its fill's box (ComputeArrowBounds)
    ' without roots, and the Single SolveQuadratic marks that with negative infinity, which both now take as such.
    <Fact>
    Public Sub SteepAndFlatGradientLinesWithArrowsAreDrawn()
        Dim sp As Charting2.ScatterPlotType
        SetUpSmallScatterPlot(sp)
        sp.Meta.AxisTop = 100 : sp.Meta.AxisBottom = 600 : sp.Meta.AxisLeft = 100 : sp.Meta.AxisRight = 600
        PlotLayoutHelpers.ComputeLinearFit(0, 10, 100, 600, sp.Meta.InterceptX, sp.Meta.SlopeX)
        PlotLayoutHelpers.ComputeLinearFit(0, 10, 600, 100, sp.Meta.InterceptY, sp.Meta.SlopeY)
        With sp.ConnLine.Line.Group(1)
            .FillType = 0 : .StyleType = 0 : .WidthType = 0 : .Style.Width = 4 : .Style.BeginArrow = 1 : .Style.EndArrow = 1
            .Fill.BrushType = 2 : .Fill.GradientType = 1 : .Fill.Gradient.N = 2
            ReDim .Fill.Gradient.Color(2) : ReDim .Fill.Gradient.Position(2)
            .Fill.Gradient.Color(1) = Color.Red : .Fill.Gradient.Color(2) = Color.Red : .Fill.Gradient.Position(2) = 1
        End With
        For Each ends As String() In {New String() {"5", "1", "5.02", "9"}, New String() {"1", "5", "9", "5.02"}}
            Dim points(2) As Charting2.PlotArrayType
            points(1).X = ends(0) : points(1).Y = ends(1) : points(1).Group = 1
            points(2).X = ends(2) : points(2).Y = ends(3) : points(2).Group = 1
            Using bmp As New Bitmap(700, 700), g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                PlotHelpers.Render(TotalFunctions.Connect_Points, points, sp, g, Nothing)
                Assert.Equal(Color.Red.ToArgb, bmp.GetPixel(350, 350).ToArgb)
            End Using
        Next
    End Sub

    ' A histogram bar standing on the horizontal axis (GetFrameSide 2) is outlined on every side
    ' but its base.
    <Fact>
    Public Sub HistogramBarsAreOpenOnlyOnTheirBase()
        Dim lines As Charting2.LineGroupsStructure
        ReDim lines.Group(0)
        PlotHelpers.InitLineFormat(0, 0, 0, 1, 1, Color.Black, lines.Group(0))
        Using bmp As New Bitmap(60, 60), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            PlotLayoutHelpers.DrawSymbolShape(0, lines, 10, 50, 10, 50, ChartRenderer.GetFrameSide(1, 0, 1), g)
            Assert.NotEqual(Color.White.ToArgb, bmp.GetPixel(50, 30).ToArgb)
            Assert.NotEqual(Color.White.ToArgb, bmp.GetPixel(30, 10).ToArgb)
            Assert.Equal(Color.White.ToArgb, bmp.GetPixel(30, 50).ToArgb)
        End Using
    End Sub

    ' A frame (legend, background, border plot) drawn in a dashed line format shows its dashes.
    <Fact>
    Public Sub FramesAreDrawnInTheirDashPattern()
        PlotParameterReader.InitializeMarkers()
        Dim lines As Charting2.LineGroupsStructure
        ReDim lines.Group(0)
        PlotHelpers.InitLineFormat(0, 0, 0, 2, 2, Color.Black, lines.Group(0))
        Using bmp As New Bitmap(120, 60), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            PlotLayoutHelpers.DrawRectangleOutline(0, lines, 10, 110, 10, 50, g)
            Dim gaps As Integer = Enumerable.Range(15, 90).Count(Function(x) bmp.GetPixel(x, 10).ToArgb = Color.White.ToArgb)
            Assert.InRange(gaps, 10, 60)
        End Using
    End Sub

    ' The density trace over pooled bars is drawn from the rows ComputeDensityTrace fills.
    <Fact>
    Public Sub DensityTraceOverPooledBarsIsDrawn()
        Dim histo As HistogramLayout.HistoParmsType, meta As Charting2.MetaType, trace As Charting2.DensityTraceType
        Dim curve As HistogramLayout.LineFillType
        histo.NumGroups = 1 : histo.NumGroupsActive = 0
        meta = PlotBox(10, 10)
        trace.TraceDone = 1 : trace.NumDensities = 2
        ReDim trace.XY(1, 2)
        trace.XY(1, 1).Values = 0 : trace.XY(1, 1).Partner = 5
        trace.XY(1, 2).Values = 10 : trace.XY(1, 2).Partner = 5
        curve.ActiveLine = 1
        ReDim curve.Line.Group(0)
        PlotHelpers.InitLineFormat(0, 0, 0, 1, 2, Color.Black, curve.Line.Group(0))
        Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            HistogramLayout.DrawDensityTrace(curve, histo, meta, trace, g)
            Assert.NotEqual(Color.White.ToArgb, bmp.GetPixel(60, 60).ToArgb)
        End Using
    End Sub

    ' A dashed density trace keeps its dashes however closely its points lie (50 points over 100 pixels).
    <Fact>
    Public Sub DashedDensityTraceOfManyPointsShowsItsDashes()
        Using bmp As Bitmap = DrawnDensityTrace(50, 0, 2, 120)
            Dim gaps As Integer = Enumerable.Range(15, 90).Count(Function(x) bmp.GetPixel(x, 60).ToArgb = Color.White.ToArgb)
            Assert.InRange(gaps, 8, 30)
        End Using
    End Sub

    ' A density trace of more points than pixels (1000 over 100) keeps its end arrow pointing along the curve, not past its end.
    <Fact>
    Public Sub DensityTraceOfMorePointsThanPixelsPointsItsArrowAlongTheCurve()
        Using bmp As Bitmap = DrawnDensityTrace(1000, 5, 1, 130)
            Assert.Equal(0, (From x In Enumerable.Range(113, 17) From y In Enumerable.Range(0, 120) Where bmp.GetPixel(x, y).R < 128).Count())
        End Using
    End Sub

    ' An overlaid histogram (type 0) drawn with interior lines shows each group's bars standing
    ' on the axis.
    <Fact>
    Public Sub OverlaidHistogramWithInteriorLinesIsDrawn()
        Dim histo As HistogramLayout.HistoParmsType, symbols As Charting2.SymbolGroupsStructure
        histo.N = 2 : histo.NumGroups = 1 : histo.HistoType = 0 : histo.BinType = 1 : histo.BinCountIn = 1
        histo.XMin = 0 : histo.XMax = 10 : histo.HistoScale = 0 : histo.InteriorLines = 1 : histo.Faces = 1
        HistogramLayout.ComputeHistogramBins(histo, {0, 2, 8}, {0, 1, 2}, {0, 1, 1})
        histo.Histo.ActiveFill = 1 : histo.Histo.Fill.BrushType = 1 : histo.Histo.Fill.SolidColor = Color.Blue
        Using bmp As Bitmap = DrawnHistogram(histo, 4, symbols)
            Assert.Equal(Color.Blue.ToArgb, bmp.GetPixel(60, 85).ToArgb)
        End Using
    End Sub

    ' Overlaid bars of several groups filled by group (FillColorSource 1) take each group's fill
    ' from the default record, which holds a symbol a group; in proportions they are painted
    ' tallest first, so a group's shorter bar stays in sight over a taller one (0.25 over 0.4; both
    ' round to 0 as whole counts), with interior lines off as with them on (group 1's 0.6 was
    ' hidden under group 2's 0.75).
    <Theory>
    <InlineData(0)>
    <InlineData(1)>
    Public Sub OverlaidGroupsTakeTheirFillsAndShowTheShorterBar(ByVal interiorLines As Integer)
        Dim histogram As HistogramLayout.HistogramType, histo As HistogramLayout.HistoParmsType
        PlotParameterReader.ApplyDefaultStyles()
        HistogramLayout.ApplyHistogramDefaults(0, histogram)
        Dim symbols As Charting2.SymbolGroupsStructure = histogram.Symbols
        histo.N = 9 : histo.NumGroups = 2 : histo.HistoType = 0 : histo.BinType = 1 : histo.BinCountIn = 2
        histo.XMin = 0 : histo.XMax = 10 : histo.HistoScale = 1 : histo.FillColorSource = 1 : histo.Faces = 1 : histo.InteriorLines = interiorLines
        HistogramLayout.ComputeHistogramBins(histo, {0, 1, 1, 6, 7, 8, 2, 6, 7, 8}, Enumerable.Range(0, 10).ToArray, {0, 1, 1, 1, 1, 1, 2, 2, 2, 2})
        symbols.Group(1).Fill.BrushType = 1 : symbols.Group(1).Fill.SolidColor = Color.Red
        symbols.Group(2).Fill.BrushType = 1 : symbols.Group(2).Fill.SolidColor = Color.Blue
        histo.Histo.ActiveFill = 1
        Using bmp As Bitmap = DrawnHistogram(histo, 1, symbols)
            Assert.Equal(Color.Blue.ToArgb, bmp.GetPixel(35, 95).ToArgb)
            Assert.Equal(Color.Red.ToArgb, bmp.GetPixel(35, 80).ToArgb)
            Assert.Equal(Color.Red.ToArgb, bmp.GetPixel(85, 95).ToArgb)
            Assert.Equal(Color.Blue.ToArgb, bmp.GetPixel(85, 42).ToArgb)
        End Using
    End Sub

    ' Stacked bars (type 1) without interior lines stand on one another as with them, up to the top of the
    ' left axis the stacks set (each stood on the axis to its own count), and keep each group's colour on its
    ' own part of the stack next to a group with nothing in the bin, also for more than 16 groups (the sort's
    ' ties then fall either way): 20 groups, the odd ones one point each; group 9's part was drawn in group 10's fill.
    <Fact>
    Public Sub StackedBarsWithoutInteriorLinesKeepEachGroupsColour()
        Dim histo As HistogramLayout.HistoParmsType, symbols As Charting2.SymbolGroupsStructure
        histo.N = 10 : histo.NumGroups = 20 : histo.HistoType = 1 : histo.BinType = 1 : histo.BinCountIn = 1
        histo.XMin = 0 : histo.XMax = 10 : histo.FillColorSource = 1 : histo.Faces = 1 : histo.Histo.ActiveFill = 1
        HistogramLayout.ComputeHistogramBins(histo, Enumerable.Repeat(5.0, 11).ToArray, Enumerable.Range(0, 11).ToArray, {0, 1, 3, 5, 7, 9, 11, 13, 15, 17, 19})
        ReDim symbols.Group(20)
        For k As Integer = 1 To 20
            symbols.Group(k).Fill.BrushType = 1 : symbols.Group(k).Fill.SolidColor = If(k Mod 2 = 1, Color.Red, Color.Blue)
        Next
        Using bmp As Bitmap = DrawnHistogram(histo, 10, symbols)
            For y As Integer = 12 To 108
                Assert.Equal(Color.Red.ToArgb, bmp.GetPixel(60, y).ToArgb)
            Next
        End Using
    End Sub

    ' Stacked bars with interior lines, outlined by group: a group with nothing in a bin draws no
    ' line there, so the top of the bar below keeps its own group's colour.
    <Fact>
    Public Sub StackedBarTopKeepsItsGroupsLineOverAnEmptyGroup()
        Dim histo As HistogramLayout.HistoParmsType, symbols As Charting2.SymbolGroupsStructure
        histo.N = 3 : histo.NumGroups = 2 : histo.HistoType = 1 : histo.BinType = 1 : histo.BinCountIn = 2
        histo.XMin = 0 : histo.XMax = 10 : histo.Faces = 1 : histo.InteriorLines = 1 : histo.LineColorSource = 1
        HistogramLayout.ComputeHistogramBins(histo, {0, 1, 2, 8}, {0, 1, 2, 3}, {0, 1, 1, 2})
        ReDim symbols.Group(2), histo.Histo.Line.Group(0)
        symbols.Group(1).Fill.BrushType = 1 : symbols.Group(1).Fill.SolidColor = Color.Red
        symbols.Group(2).Fill.BrushType = 1 : symbols.Group(2).Fill.SolidColor = Color.Blue
        PlotHelpers.InitLineFormat(0, 0, 0, 1, 3, Color.Black, histo.Histo.Line.Group(0))
        histo.Histo.ActiveLine = 1
        Using bmp As Bitmap = DrawnHistogram(histo, 4, symbols)
            Assert.Equal(Color.Red.ToArgb, bmp.GetPixel(35, 60).ToArgb)
        End Using
    End Sub

    ' Pooled bars (type 2) filled and outlined by group take symbol group 1's colours, the
    ' symbol the editor shows, with interior lines off as with them on.
    <Fact>
    Public Sub PooledBarsWithoutInteriorLinesTakeTheFirstGroupsColours()
        Dim histo As HistogramLayout.HistoParmsType, symbols As Charting2.SymbolGroupsStructure
        histo.N = 2 : histo.NumGroups = 1 : histo.HistoType = 2 : histo.BinType = 1 : histo.BinCountIn = 1 : histo.Faces = 1
        histo.XMin = 0 : histo.XMax = 10 : histo.FillColorSource = 1 : histo.LineColorSource = 1
        HistogramLayout.ComputeHistogramBins(histo, {0, 2, 8}, {0, 1, 2}, {0, 1, 1})
        ReDim symbols.Group(1), histo.Histo.Line.Group(0)
        symbols.Group(0).Fill.BrushType = 1 : symbols.Group(0).Fill.SolidColor = Color.Red
        symbols.Group(1).Fill.BrushType = 1 : symbols.Group(1).Fill.SolidColor = Color.Blue
        PlotHelpers.InitLineFormat(0, 0, 0, 1, 3, Color.Black, histo.Histo.Line.Group(0))
        histo.Histo.ActiveFill = 1 : histo.Histo.ActiveLine = 1
        Using bmp As Bitmap = DrawnHistogram(histo, 4, symbols)
            Assert.Equal(Color.Blue.ToArgb, bmp.GetPixel(60, 90).ToArgb)
            Assert.Equal(Color.Blue.ToArgb, bmp.GetPixel(60, 59).ToArgb)
        End Using
    End Sub

    ' A histogram of a single bin (a bin count of 1) with interior lines off closes its bar's
    ' outline: the one bin is also the last, which returns to the baseline at its right side.
    <Fact>
    Public Sub HistogramOfOneBinClosesItsOutline()
        Dim histo As HistogramLayout.HistoParmsType, symbols As Charting2.SymbolGroupsStructure
        histo.N = 2 : histo.NumGroups = 1 : histo.HistoType = 2 : histo.BinType = 1 : histo.BinCountIn = 1 : histo.Faces = 1
        histo.XMin = 0 : histo.XMax = 10
        HistogramLayout.ComputeHistogramBins(histo, {0, 2, 8}, {0, 1, 2}, {0, 1, 1})
        ReDim symbols.Group(1), histo.Histo.Line.Group(0)
        PlotHelpers.InitLineFormat(0, 0, 0, 1, 3, Color.Black, histo.Histo.Line.Group(0))
        histo.Histo.ActiveLine = 1
        Using bmp As Bitmap = DrawnHistogram(histo, 4, symbols)
            Assert.Equal(Color.Black.ToArgb, bmp.GetPixel(110, 80).ToArgb)
        End Using
    End Sub

    ' A bar rises on the left axis's scale from a typed minimum at the box's foot: a count of 2 on
    ' an axis from 1 to 2 reaches the box top, not twice the box's height. Under a left axis from
    ' below 0 a bar stands on 0, where the axis puts a count of 0: on an axis from -2 to 2 a count
    ' of 2 fills 0 to 2 and an empty bin draws no bar. So with interior lines off and on.
    <Fact>
    Public Sub HistogramBarsStandOnTheLeftAxisScale()
        Dim histo As HistogramLayout.HistoParmsType, symbols As Charting2.SymbolGroupsStructure
        histo.N = 2 : histo.NumGroups = 1 : histo.HistoType = 2 : histo.BinType = 1 : histo.BinCountIn = 2 : histo.Faces = 1
        histo.XMin = 0 : histo.XMax = 10
        HistogramLayout.ComputeHistogramBins(histo, {0, 2, 3}, {0, 1, 2}, {0, 1, 1})
        histo.Histo.ActiveFill = 1 : histo.Histo.Fill.BrushType = 1 : histo.Histo.Fill.SolidColor = Color.Blue
        For Each axisMin As Double In {1, -2}
            Dim meta As Charting2.MetaType = PlotBox(10, 2)
            meta.YMin = axisMin
            For lines As Integer = 0 To 1
                histo.InteriorLines = lines
                Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
                    g.Clear(Color.White)
                    HistogramLayout.DrawHistogram(histo, meta, Nothing, Nothing, Nothing, symbols, g)
                    If axisMin = 1 Then
                        Assert.Equal(Color.Blue.ToArgb, bmp.GetPixel(35, 15).ToArgb)
                        Assert.Equal(Color.White.ToArgb, bmp.GetPixel(35, 5).ToArgb)
                    Else
                        Assert.Equal(Color.Blue.ToArgb, bmp.GetPixel(35, 35).ToArgb)
                        Assert.Equal(Color.White.ToArgb, bmp.GetPixel(35, 85).ToArgb)
                    End If
                    Assert.Equal(Color.White.ToArgb, bmp.GetPixel(85, 85).ToArgb)
                End Using
            Next
        Next
    End Sub

    ' A bar keeps to a typed bottom-axis range that cuts its bin: a minimum of 2 in a bin from 0
    ' starts it at the axis start, not left of the box, and a maximum of 4 in a bin up to 5 that
    ' is not the last (typed bin limits 0 to 10) ends it at the axis end, with interior lines off
    ' and on.
    <Fact>
    Public Sub HistogramBarsKeepToATypedBottomAxisRange()
        Dim histo As HistogramLayout.HistoParmsType, symbols As Charting2.SymbolGroupsStructure
        histo.N = 2 : histo.NumGroups = 1 : histo.HistoType = 2 : histo.BinType = 1 : histo.BinCountIn = 2 : histo.Faces = 1
        histo.XMin = 0 : histo.XMax = 10
        HistogramLayout.ComputeHistogramBins(histo, {0, 2, 3}, {0, 1, 2}, {0, 1, 1})
        histo.Histo.ActiveFill = 1 : histo.Histo.Fill.BrushType = 1 : histo.Histo.Fill.SolidColor = Color.Blue
        For Each axisMax As Double In {10, 4}
            Dim meta As Charting2.MetaType = PlotBox(axisMax, 2)
            meta.XMin = If(axisMax = 10, 2, 0)
            histo.Bins(0, 2).Upper = axisMax
            For lines As Integer = 0 To 1
                histo.InteriorLines = lines
                Using bmp As New Bitmap(130, 120), g As Graphics = Graphics.FromImage(bmp)
                    g.Clear(Color.White)
                    HistogramLayout.DrawHistogram(histo, meta, Nothing, Nothing, Nothing, symbols, g)
                    Assert.Equal(Color.Blue.ToArgb, bmp.GetPixel(If(axisMax = 10, 15, 105), 100).ToArgb)
                    Assert.Equal(Color.White.ToArgb, bmp.GetPixel(If(axisMax = 10, 5, 115), 100).ToArgb)
                End Using
            Next
        Next
    End Sub

    ' A bottom-axis maximum typed inside the last bin (7.4 in a bin up to 7.5) ends every group's
    ' last bar at the axis end, as it ends the pooled bar's.
    <Fact>
    Public Sub AxisMaximumEndsEachGroupsLastBar()
        Dim plotIn As Charting2.ScatterPlotInType, histogram As HistogramLayout.HistogramType
        plotIn.SPL.NumGroups = 2 : plotIn.SPL.NumRows = 6 : plotIn.SPL.GroupName = {"", "a", "b"}
        plotIn.SPL.MetaFileName = IO.Path.Combine(IO.Path.GetTempPath(), "histogram-" & Guid.NewGuid().ToString("N") & ".emf")
        ReDim plotIn.XYData(6)
        For k As Integer = 1 To 6
            plotIn.XYData(k).X = {"", "1", "3", "5", "1", "7", "7.3"}(k) : plotIn.XYData(k).Group = If(k < 4, 1, 2)
        Next
        PlotParameterReader.ApplyDefaultStyles()
        HistogramLayout.ApplyHistogramDefaults(0, histogram)
        histogram.HP.HistoType = 0 : histogram.HP.BinType = 1 : histogram.HP.BinCountIn = 4 : histogram.AxisLeft.Ref.MinHold = ""
        histogram.AxisTop.Ref.MaxHold = "7.4" : histogram.AxisBottom.Ref.MaxHold = "7.4"
        Try
            HistogramLayout.RenderHistogram(plotIn, histogram, New ComponentModel.BackgroundWorker)
            Assert.Equal(7.4, histogram.Meta.XMax)
            Assert.Equal(7.4, histogram.HP.Bins(2, 4).Upper)
        Finally
            IO.File.Delete(plotIn.SPL.MetaFileName)
        End Try
    End Sub

    ' A frequency polygon keeps to the bottom axis: bins 0.4 wide from 0 over data up to 5.1 and
    ' an axis maximum of 5.2 cut the last bin (5.2 to 5.6) to nothing, and its midpoint 5.4 drew
    ' the polygon's last segment 20 pixels past the axis end.
    <Fact>
    Public Sub FrequencyPolygonEndsAtTheAxisMaximum()
        Dim plotIn As Charting2.ScatterPlotInType, histogram As HistogramLayout.HistogramType
        plotIn.SPL.NumGroups = 1 : plotIn.SPL.NumRows = 6 : plotIn.SPL.GroupName = {"", "a"}
        plotIn.SPL.MetaFileName = IO.Path.Combine(IO.Path.GetTempPath(), "histogram-" & Guid.NewGuid().ToString("N") & ".emf")
        ReDim plotIn.XYData(6)
        For k As Integer = 1 To 6
            plotIn.XYData(k).X = {"", "0.5", "1", "2", "3", "4.5", "5.1"}(k) : plotIn.XYData(k).Group = 1
        Next
        PlotParameterReader.ApplyDefaultStyles()
        HistogramLayout.ApplyHistogramDefaults(0, histogram)
        histogram.HP.BinType = 2 : histogram.HP.BinUnitIn = 4 : histogram.HP.BinIntMinStr = "0" : histogram.AxisLeft.Ref.MinHold = ""
        histogram.AxisTop.Ref.MaxHold = "5.2" : histogram.AxisBottom.Ref.MaxHold = "5.2"
        histogram.FreqPoly.ActiveLine = 1
        Try
            HistogramLayout.RenderHistogram(plotIn, histogram, New ComponentModel.BackgroundWorker)
            Using bmp As New Bitmap(histogram.Meta.AxisRight + 60, histogram.Meta.AxisBottom + 10), g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                HistogramLayout.DrawFreqPolygon(histogram.FreqPoly, histogram.HP, histogram.Meta, g)
                Dim ink = Enumerable.Range(0, bmp.Width).Where(Function(x) Enumerable.Range(0, bmp.Height).Any(Function(y) bmp.GetPixel(x, y).ToArgb <> Color.White.ToArgb))
                Assert.InRange(ink.Max(), histogram.Meta.AxisRight - 2, histogram.Meta.AxisRight + 2)
            End Using
        Finally
            IO.File.Delete(plotIn.SPL.MetaFileName)
        End Try
    End Sub

    ' A frequency polygon keeps to the bottom axis at a typed minimum too: bins 2 wide from 0 with
    ' the axis from 1.5 put the first bin's midpoint 1 six pixels left of the box.
    <Fact>
    Public Sub FrequencyPolygonStartsAtTheAxisMinimum()
        Dim histo As HistogramLayout.HistoParmsType, polygon As HistogramLayout.LineFillType
        histo.N = 2 : histo.NumGroups = 1 : histo.HistoType = 2 : histo.BinType = 1 : histo.BinCountIn = 5 : histo.XMin = 0 : histo.XMax = 10
        HistogramLayout.ComputeHistogramBins(histo, {0, 3, 8}, {0, 1, 2}, {0, 1, 1})
        Dim meta As Charting2.MetaType = PlotBox(10, 2)
        meta.XMin = 1.5
        polygon.ActiveLine = 1
        ReDim polygon.Line.Group(0)
        PlotHelpers.InitLineFormat(0, 0, 0, 1, 1, Color.Black, polygon.Line.Group(0))
        Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            HistogramLayout.DrawFreqPolygon(polygon, histo, meta, g)
            Assert.True(Enumerable.Range(0, 120).All(Function(y) bmp.GetPixel(6, y).ToArgb = Color.White.ToArgb))
        End Using
    End Sub

    ' A filled frequency polygon (and normal curve or density trace) shades the area down to 0, where
    ' the bars stand, under a left axis from below 0: on an axis from -2 a bin of count 0 has no
    ' shade beneath it.
    <Fact>
    Public Sub CurveFillStopsAtZeroAboveANegativeAxisMinimum()
        Dim histo As HistogramLayout.HistoParmsType, polygon As HistogramLayout.LineFillType
        histo.N = 2 : histo.NumGroups = 1 : histo.HistoType = 2 : histo.BinType = 1 : histo.BinCountIn = 5 : histo.XMin = 0 : histo.XMax = 10
        HistogramLayout.ComputeHistogramBins(histo, {0, 3, 8}, {0, 1, 2}, {0, 1, 1})
        Dim meta As Charting2.MetaType = PlotBox(10, 2)
        meta.YMin = -2
        polygon.ActiveFill = 1 : polygon.Fill.BrushType = 1 : polygon.Fill.SolidColor = Color.Blue
        Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            HistogramLayout.DrawFreqPolygon(polygon, histo, meta, g)
            Assert.Equal(Color.Blue.ToArgb, bmp.GetPixel(30, 55).ToArgb)
            Assert.Equal(Color.White.ToArgb, bmp.GetPixel(60, 85).ToArgb)
        End Using
    End Sub

    ' The histogram's border dot and box plots take the values its bars keep: a missing value
    ' (-1.7E+308) or one past the axis maximum among the first rows is left out, not drawn at its
    ' pixel (the marker's stopped the drawing with an OverflowException).
    <Fact>
    Public Sub HistogramBorderPlotsLeaveOutMissingValues()
        Dim plotIn As Charting2.ScatterPlotInType, histogram As HistogramLayout.HistogramType
        SetUpOneGroupHistogram(plotIn, histogram, {"", "1", "-1.7E+308", "12", "3", "5"})
        histogram.HP.BinType = 1 : histogram.HP.BinCountIn = 4 : histogram.AxisLeft.Ref.MinHold = ""
        histogram.AxisTop.Ref.MaxHold = "9" : histogram.AxisBottom.Ref.MaxHold = "9"
        histogram.BorderDotHort.Active = 1 : histogram.BorderBoxHort.Active = 1
        Try
            Assert.Null(Record.Exception(Sub() HistogramLayout.RenderHistogram(plotIn, histogram, New ComponentModel.BackgroundWorker)))
            Assert.Equal(3, histogram.PD.N)
        Finally
            IO.File.Delete(plotIn.SPL.MetaFileName)
        End Try
    End Sub

    ' The histogram's border box plot pools its groups whatever group type its dialog holds, so
    ' its band is one box wide, not one box per group with the pooled box in the first, above the
    ' plot as below it.
    <Fact>
    Public Sub HistogramBorderBoxBandHoldsOneBox()
        Dim plotIn As Charting2.ScatterPlotInType, histogram As HistogramLayout.HistogramType
        plotIn.SPL.NumGroups = 3 : plotIn.SPL.NumRows = 6 : plotIn.SPL.GroupName = {"", "a", "b", "c"}
        plotIn.SPL.MetaFileName = IO.Path.Combine(IO.Path.GetTempPath(), "histogram-" & Guid.NewGuid().ToString("N") & ".emf")
        ReDim plotIn.XYData(6)
        For k As Integer = 1 To 6
            plotIn.XYData(k).X = k.ToString : plotIn.XYData(k).Group = (k + 1) \ 2
        Next
        PlotParameterReader.ApplyDefaultStyles()
        HistogramLayout.ApplyHistogramDefaults(0, histogram)
        histogram.HP.BinType = 1 : histogram.HP.BinCountIn = 3 : histogram.AxisLeft.Ref.MinHold = ""
        histogram.BorderBoxHort.Active = 1 : histogram.BorderBoxHort.GroupType = 0
        Try
            For Each position As Integer In {0, 1}
                histogram.BorderBoxHort.Position = position
                HistogramLayout.RenderHistogram(plotIn, histogram, New ComponentModel.BackgroundWorker)
                Assert.Equal(histogram.BorderBoxHort.BoxWidth, histogram.BorderBoxHort.FrameRightOrBottom - histogram.BorderBoxHort.FrameLeftOrTop)
            Next
        Finally
            IO.File.Delete(plotIn.SPL.MetaFileName)
        End Try
    End Sub

    ' The histogram's border dot plot maps a value where the bars' axis does: bin-boundary ticks
    ' (MajorType 4) and a bottom-axis minimum line at 0.3 put the axis from 0.3, while the ticks'
    ' set-up leaves the axis record's minimum at the first bin's 1, where the dot for 1 stood.
    <Fact>
    Public Sub HistogramBorderDotsStandOnTheBarsAxis()
        Dim plotIn As Charting2.ScatterPlotInType, histogram As HistogramLayout.HistogramType
        plotIn.SPL.NumGroups = 1 : plotIn.SPL.NumRows = 4 : plotIn.SPL.GroupName = {"", "a"}
        plotIn.SPL.MetaFileName = IO.Path.Combine(IO.Path.GetTempPath(), "histogram-" & Guid.NewGuid().ToString("N") & ".emf")
        ReDim plotIn.XYData(4)
        For k As Integer = 1 To 4
            plotIn.XYData(k).X = {"", "1", "3", "3", "7.3"}(k) : plotIn.XYData(k).Group = 1
        Next
        PlotParameterReader.ApplyDefaultStyles()
        HistogramLayout.ApplyHistogramDefaults(0, histogram)
        histogram.HP.BinType = 1 : histogram.HP.BinCountIn = 4 : histogram.AxisLeft.Ref.MinHold = ""
        histogram.AxisBottom.Ref.MajorType = 4 : histogram.AxisBottom.Ref.MinLineStr = "0.3" : histogram.AxisTop.Ref.MinLineStr = "0.3"
        histogram.BorderDotHort.Active = 1 : histogram.BorderDotHort.DotStyle = 2 : histogram.BorderDotHort.ShowFill = 0 : histogram.BorderDotHort.ShowFrame = 0
        Try
            HistogramLayout.RenderHistogram(plotIn, histogram, New ComponentModel.BackgroundWorker)
            Using bmp As New Bitmap(histogram.Meta.RightEdge, histogram.Meta.Bottom), g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                HistogramLayout.DrawHistogramBorders(histogram, plotIn.XYData, g)
                Assert.NotEqual(Color.White.ToArgb, bmp.GetPixel(CInt(histogram.Meta.InterceptX + histogram.Meta.SlopeX * 1), CInt(histogram.BorderDotHort.LeftOrTop + histogram.BorderDotHort.Width / 2)).ToArgb)
            End Using
        Finally
            IO.File.Delete(plotIn.SPL.MetaFileName)
        End Try
    End Sub

    ' A histogram's reference line spans the axis the bars are drawn on: a Likert scale (1 2 2 4 5)
    ' with bottom-axis minimum and maximum lines at 0 and 7 puts the axis from 0 to 7, while the
    ' ticks' set-up leaves the axis record at 0.5 to 5.5, where a line across at 2 began and ended.
    <Fact>
    Public Sub HistogramReferenceLineSpansTheAxis()
        Dim plotIn As Charting2.ScatterPlotInType, histogram As HistogramLayout.HistogramType
        SetUpLikertHistogramWithLinesAtZeroAndSeven(plotIn, histogram)
        histogram.Line1Vert.Active = 1 : histogram.Line1Vert.Txt = "2"
        Try
            HistogramLayout.RenderHistogram(plotIn, histogram, New ComponentModel.BackgroundWorker)
            Using bmp As New Bitmap(histogram.Meta.RightEdge, histogram.Meta.Bottom), g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                AxisTextDrawing.DrawExtraLines(5, histogram.Meta, histogram.NumExtraLines, histogram.ExtraLines, histogram.ExtraLineAddEnds, histogram.AxisLeft, histogram.AxisTop, histogram.Symbols, g)
                Dim row As Integer = CInt(histogram.Meta.InterceptY + histogram.Meta.SlopeY * 2)
                Assert.NotEqual(Color.White.ToArgb, bmp.GetPixel(histogram.Meta.AxisLeft + 5, row).ToArgb)
                Assert.NotEqual(Color.White.ToArgb, bmp.GetPixel(histogram.Meta.AxisRight - 5, row).ToArgb)
            End Using
        Finally
            IO.File.Delete(plotIn.SPL.MetaFileName)
        End Try
    End Sub

    ' A histogram comment with no place typed (as the editor adds one) starts at the middle of the axis
    ' the bars are drawn on: a Likert scale (1 2 2 4 5) with bottom-axis minimum and maximum lines at 0
    ' and 7 puts the axis from 0 to 7, while the ticks' set-up leaves the axis record at 0.5 to 5.5,
    ' whose middle, 3, the comment took.
    <Fact>
    Public Sub HistogramCommentWithoutPlaceStartsAtTheAxisMiddle()
        Dim plotIn As Charting2.ScatterPlotInType, histogram As HistogramLayout.HistogramType
        SetUpLikertHistogramWithLinesAtZeroAndSeven(plotIn, histogram)
        histogram.Labs.Comments(1).Active = 1 : histogram.Labs.Comments(1).Text = "MM" : histogram.Labs.Comments(1).LocationH = "" : histogram.Labs.Comments(1).LocationV = ""
        Try
            HistogramLayout.RenderHistogram(plotIn, histogram, New ComponentModel.BackgroundWorker)
            Using bmp As New Bitmap(histogram.Meta.RightEdge, histogram.Meta.Bottom), g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                AxisTextDrawing.DrawTextLine(histogram.Labs.Comments(1), histogram.AxisLeft, histogram.AxisBottom, histogram.Meta, 1, g)
                Dim middle As Integer = (histogram.Meta.AxisLeft + histogram.Meta.AxisRight) \ 2
                Assert.False(Enumerable.Range(0, bmp.Height).Any(Function(y) bmp.GetPixel(middle - 5, y).ToArgb <> Color.White.ToArgb))
                Assert.True(Enumerable.Range(0, bmp.Height).Any(Function(y) bmp.GetPixel(middle + 5, y).ToArgb <> Color.White.ToArgb))
            End Using
        Finally
            IO.File.Delete(plotIn.SPL.MetaFileName)
        End Try
    End Sub

    ' A border dot plot's frame is drawn on its band's edges, half of it each side, so a wide
    ' frame on a top band keeps the inside margin to the axis, as a band at the bottom keeps it
    ' (the whole frame width was laid out after the band: toward the axis on top, outward below).
    <Fact>
    Public Sub HistogramBorderDotFrameKeepsTheInsideMargin()
        Dim plotIn As Charting2.ScatterPlotInType, histogram As HistogramLayout.HistogramType
        plotIn.SPL.NumGroups = 1 : plotIn.SPL.NumRows = 3 : plotIn.SPL.GroupName = {"", "a"}
        plotIn.SPL.MetaFileName = IO.Path.Combine(IO.Path.GetTempPath(), "histogram-" & Guid.NewGuid().ToString("N") & ".emf")
        plotIn.XYData = {Nothing, New Charting2.PlotArrayType With {.X = "1", .Group = 1}, New Charting2.PlotArrayType With {.X = "5", .Group = 1}, New Charting2.PlotArrayType With {.X = "9", .Group = 1}}
        PlotParameterReader.ApplyDefaultStyles()
        HistogramLayout.ApplyHistogramDefaults(0, histogram)
        histogram.HP.BinType = 1 : histogram.HP.BinCountIn = 3 : histogram.AxisLeft.Ref.MinHold = ""
        histogram.BorderDotHort.Active = 1 : histogram.BorderDotHort.Position = 0 : histogram.BorderDotHort.ShowFrame = 1
        histogram.BorderDotHort.Frame.Group(0).Style.Width = 9
        Try
            HistogramLayout.RenderHistogram(plotIn, histogram, New ComponentModel.BackgroundWorker)
            Using bmp As New Bitmap(histogram.Meta.RightEdge, histogram.Meta.Bottom), g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                HistogramLayout.DrawHistogramBorders(histogram, plotIn.XYData, g)
                Assert.NotEqual(Color.White.ToArgb, bmp.GetPixel(histogram.Meta.AxisLeft + 5, histogram.Meta.AxisTop - histogram.BorderDotHort.MarginInside - 1).ToArgb)
            End Using
        Finally
            IO.File.Delete(plotIn.SPL.MetaFileName)
        End Try
    End Sub

    ' A group's mean line stands at its mean on the axis the bars are drawn on, also when the
    ' axis reaches past the bins (a bottom axis from -20 to 20 over bins from 0 to 10).
    <Fact>
    Public Sub GroupMeanLineStandsAtItsMeanOnTheAxis()
        Dim histo As HistogramLayout.HistoParmsType, meta As Charting2.MetaType, means As HistogramLayout.LineFillType
        histo.N = 2 : histo.NumGroups = 1 : histo.HistoType = 2 : histo.BinType = 1 : histo.BinCountIn = 5 : histo.XMin = 0 : histo.XMax = 10
        HistogramLayout.ComputeHistogramBins(histo, {0, 4, 6}, {0, 1, 2}, {0, 1, 1})
        meta = PlotBox(20, 2) : meta.XMin = -20
        means.ActiveLine = 1
        ReDim means.Line.Group(0), histo.Histo.Line.Group(0)
        PlotHelpers.InitLineFormat(0, 0, 0, 1, 1, Color.Black, means.Line.Group(0))
        Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            HistogramLayout.DrawGroupMeans(means, histo, meta, g)
            Assert.NotEqual(Color.White.ToArgb, bmp.GetPixel(72, 60).ToArgb)
            Assert.Equal(Color.White.ToArgb, bmp.GetPixel(60, 60).ToArgb)
        End Using
    End Sub

    ' A left title is drawn turned to read upward in its band beside the axis box, centred
    ' between the axis top and bottom.
    <Fact>
    Public Sub LeftTitleIsTurnedAlongTheAxis()
        Dim title As Charting2.TextLineStructure = PlotHelpers.CreateTextLine(1, "Left title", 11, Color.Black, "Arial", 0, 0, 0, 0, 1, 1, 0, 0, 0)
        Using bmp As New Bitmap(60, 200), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            PlotHelpers.DrawTextLine(10, 0, 200, 0, title, g)
            Dim inkMiddle, inkTop As Boolean
            For x As Integer = 0 To 59
                For y As Integer = 0 To 199
                    If bmp.GetPixel(x, y).ToArgb <> Color.White.ToArgb Then
                        If y < 40 Then inkTop = True
                        If y > 80 And y < 120 And x >= 10 Then inkMiddle = True
                    End If
                Next
            Next
            Assert.True(inkMiddle)
            Assert.False(inkTop)
        End Using
    End Sub

    ' A turned side title's shifts move it on the page as they move a top title: ShiftH to the
    ' right, ShiftV up.
    <Fact>
    Public Sub SideTitlesShiftOnThePage()
        Dim left As Charting2.TextLineStructure = PlotHelpers.CreateTextLine(1, "Left", 11, Color.Black, "Arial", 0, 0, 0, 0, 1, 1, 0, 0, 0)
        Dim right As Charting2.TextLineStructure = PlotHelpers.CreateTextLine(1, "Right", 11, Color.Black, "Arial", 0, 0, 0, 2, 1, 1, 0, 0, 0)
        left.ShiftH = 40 : right.ShiftV = 60
        Using bmp As New Bitmap(120, 200), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            PlotHelpers.DrawTextLine(10, 0, 200, 0, left, g)
            PlotHelpers.DrawTextLine(90, 0, 200, 1, right, g)
            Dim inkLeft As New List(Of Point), inkRight As New List(Of Point)
            For x As Integer = 0 To 119
                For y As Integer = 0 To 199
                    If bmp.GetPixel(x, y).ToArgb <> Color.White.ToArgb Then If x < 70 Then inkLeft.Add(New Point(x, y)) Else inkRight.Add(New Point(x, y))
                Next
            Next
            Assert.InRange(inkLeft.Min(Function(p) p.X), 48, 54)
            Assert.InRange(inkLeft.Average(Function(p) p.Y), 90, 110)
            Assert.InRange(inkRight.Min(Function(p) p.X), 88, 94)
            Assert.InRange(inkRight.Average(Function(p) p.Y), 30, 50)
        End Using
    End Sub

    ' A side title longer than the axis keeps to the axis span, cut to the words that fit, as the
    ' top and bottom titles keep to theirs.
    <Fact>
    Public Sub LongSideTitleKeepsToTheAxisSpan()
        Dim title As Charting2.TextLineStructure = PlotHelpers.CreateTextLine(1, "A left title far longer than its axis", 11, Color.Black, "Arial", 0, 0, 0, 0, 1, 1, 0, 0, 0)
        Using bmp As New Bitmap(40, 300), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            PlotHelpers.DrawTextLine(10, 100, 200, 0, title, g)
            For y As Integer = 0 To 299
                For x As Integer = 0 To 39
                    If bmp.GetPixel(x, y).ToArgb <> Color.White.ToArgb Then Assert.InRange(y, 100, 200)
                Next
            Next
        End Using
    End Sub

    ' A scatter plot's left border plots are laid out in a band between the left title and the
    ' axis label, the box plot nearest the axis when the editor lists it first.
    <Fact>
    Public Sub LeftBorderPlotsLieBetweenTheTitleAndTheAxisLabel()
        PlotHelpers.InitializeSymbolTables()
        PlotParameterReader.ApplyDefaultStyles()
        Dim sp As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(sp)
        sp.Labs.TitleLeft1.Active = 1 : sp.Labs.TitleLeft1.Text = "Left title"
        sp.BorderDotVert.Active = 1 : sp.BorderDotVert.Position = 0
        sp.BorderBoxVert.Active = 1 : sp.BorderBoxVert.Position = 0
        sp.BorderOrderVert = {3, 0, 1, 2}
        Using bmp As New Bitmap(10, 10), g As Graphics = Graphics.FromImage(bmp)
            PlotLayoutHelpers.LayoutPlotArea(sp, g)
        End Using
        Assert.True(sp.Meta.TitleLeft1 < sp.BorderDotVert.LeftOrTop)
        Assert.True(sp.BorderDotVert.LeftOrTop + sp.BorderDotVert.Width < sp.BorderBoxVert.FrameLeftOrTop)
        Assert.True(sp.BorderBoxVert.FrameRightOrBottom < sp.Meta.AxisLabelLeft)
    End Sub

    ' A scatter plot's border plots map a value where the points are drawn: a left axis ticked at
    ' listed values (MajorType 3) with a maximum line at 9 runs from 2 to 9, while the ticks' set-up
    ' leaves the axis record's maximum at the data's 8, where the border's dot for 8 stood.
    <Fact>
    Public Sub ScatterBorderDotsStandWhereThePointsDo()
        PlotHelpers.InitializeSymbolTables()
        PlotParameterReader.ApplyDefaultStyles()
        Dim plotIn As Charting2.ScatterPlotInType, sp As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(sp)
        sp.AxisLeft.Ref.MajorType = 3 : sp.AxisLeft.Ref.MajorList = "5" : sp.AxisLeft.Ref.MaxLineStr = "9" : sp.AxisRight.Ref.MaxLineStr = "9"
        sp.BorderDotVert.Active = 1 : sp.BorderDotVert.DotStyle = 2 : sp.BorderDotVert.ShowFill = 0 : sp.BorderDotVert.ShowFrame = 0
        plotIn.SPL.NumGroups = 1 : plotIn.SPL.NumRows = 2 : plotIn.SPL.GroupName = {"", "a"}
        plotIn.SPL.MetaFileName = IO.Path.Combine(IO.Path.GetTempPath(), "scatter-" & Guid.NewGuid().ToString("N") & ".emf")
        ReDim plotIn.XYData(2)
        plotIn.XYData(1).X = "2" : plotIn.XYData(1).Y = "2" : plotIn.XYData(1).Group = 1
        plotIn.XYData(2).X = "8" : plotIn.XYData(2).Y = "8" : plotIn.XYData(2).Group = 1
        Try
            AxisTextDrawing.DrawScatterPlot(plotIn, sp, New ComponentModel.BackgroundWorker)
            Using bmp As New Bitmap(sp.Meta.RightEdge, sp.Meta.Bottom), g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                ChartRenderer.DrawScatterPlot(sp, plotIn.XYData, g)
                Assert.NotEqual(Color.White.ToArgb, bmp.GetPixel(CInt(sp.BorderDotVert.LeftOrTop + sp.BorderDotVert.Width / 2), CInt(sp.Meta.InterceptY + sp.Meta.SlopeY * 8)).ToArgb)
            End Using
        Finally
            IO.File.Delete(plotIn.SPL.MetaFileName)
        End Try
    End Sub

    ' A scatter plot's mean line spans the axis the points are drawn on: a left axis ticked at listed
    ' values (MajorType 3) with a maximum line at 9 runs from 2 to 9, while the ticks' set-up leaves
    ' the axis record's maximum at the data's 8, where a vertical mean line ended.
    <Fact>
    Public Sub ScatterMeanLineSpansTheAxis()
        PlotHelpers.InitializeSymbolTables()
        PlotParameterReader.ApplyDefaultStyles()
        Dim plotIn As Charting2.ScatterPlotInType, sp As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(sp)
        sp.AxisLeft.Ref.MajorType = 3 : sp.AxisLeft.Ref.MajorList = "5" : sp.AxisLeft.Ref.MaxLineStr = "9" : sp.AxisRight.Ref.MaxLineStr = "9"
        sp.MeanLineVert.Active = 1
        plotIn.SPL.NumGroups = 1 : plotIn.SPL.NumRows = 2 : plotIn.SPL.GroupName = {"", "a"}
        plotIn.SPL.MetaFileName = IO.Path.Combine(IO.Path.GetTempPath(), "scatter-" & Guid.NewGuid().ToString("N") & ".emf")
        ReDim plotIn.XYData(2)
        plotIn.XYData(1).X = "2" : plotIn.XYData(1).Y = "2" : plotIn.XYData(1).Group = 1
        plotIn.XYData(2).X = "8" : plotIn.XYData(2).Y = "8" : plotIn.XYData(2).Group = 1
        Try
            AxisTextDrawing.DrawScatterPlot(plotIn, sp, New ComponentModel.BackgroundWorker)
            Using bmp As New Bitmap(sp.Meta.RightEdge, sp.Meta.Bottom), g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                PlotHelpers.Render(TotalFunctions.Mean_Line_Vertical, plotIn.XYData, sp, g, Nothing)
                Assert.NotEqual(Color.White.ToArgb, bmp.GetPixel(CInt(sp.Meta.InterceptX + sp.Meta.SlopeX * 5), sp.Meta.AxisTop + 5).ToArgb)
            End Using
        Finally
            IO.File.Delete(plotIn.SPL.MetaFileName)
        End Try
    End Sub

    ' A scatter plot's confidence band spans the axis the points are drawn on: a bottom axis ticked at
    ' listed values with a maximum line at 9 runs from 2 to 9, while the ticks' set-up leaves the axis
    ' record's maximum at the data's 8, where the band ended.
    <Fact>
    Public Sub ScatterConfidenceBandSpansTheAxis()
        PlotHelpers.InitializeSymbolTables()
        PlotParameterReader.ApplyDefaultStyles()
        Dim plotIn As Charting2.ScatterPlotInType, sp As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(sp)
        sp.AxisTop.Ref.MajorType = 3 : sp.AxisTop.Ref.MajorList = "5" : sp.AxisTop.Ref.MaxLineStr = "9"
        sp.AxisLeft.Ref.MinLineStr = "0" : sp.AxisLeft.Ref.MaxLineStr = "10"
        sp.CLInd.Active = 1 : sp.CLInd.NumCalcs = 50 : sp.CLInd.Alpha = 0.05
        plotIn.SPL.NumGroups = 1 : plotIn.SPL.NumRows = 4 : plotIn.SPL.GroupName = {"", "a"}
        plotIn.SPL.MetaFileName = IO.Path.Combine(IO.Path.GetTempPath(), "scatter-" & Guid.NewGuid().ToString("N") & ".emf")
        ReDim plotIn.XYData(4)
        For k As Integer = 1 To 4
            plotIn.XYData(k).X = {"", "2", "4", "6", "8"}(k) : plotIn.XYData(k).Y = {"", "5", "5.2", "4.8", "5"}(k) : plotIn.XYData(k).Group = 1
        Next
        Try
            AxisTextDrawing.DrawScatterPlot(plotIn, sp, New ComponentModel.BackgroundWorker)
            Using bmp As New Bitmap(sp.Meta.RightEdge, sp.Meta.Bottom), g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                PlotHelpers.Render(TotalFunctions.Class_Individual, plotIn.XYData, sp, g, Nothing)
                Assert.True(Enumerable.Range(sp.Meta.AxisTop, sp.Meta.AxisBottom - sp.Meta.AxisTop).Any(Function(y) bmp.GetPixel(sp.Meta.AxisRight - 5, y).ToArgb <> Color.White.ToArgb))
            End Using
        Finally
            IO.File.Delete(plotIn.SPL.MetaFileName)
        End Try
    End Sub

    ' A confidence band (or fitted curve) leaving the axis box is cut at its edge, as the regression line is: the piece
    ' from (5, 1) to (6, -1) was left out, so the band stopped 10 pixels above the bottom axis. A curve outside but for
    ' touching the top edge at (5, 10) draws nothing there: its pieces, cut to that point, stood as a stretch of no
    ' length with two arrowheads.
    <Fact>
    Public Sub ConfidenceBandLeavingTheBoxReachesItsEdge()
        Dim sp As Charting2.ScatterPlotType
        SetUpSmallScatterPlot(sp)
        Using bmp As New Bitmap(120, 130), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            PlotHelpers.DrawConfidenceLine(0, 2, 1, {4, 5, 6}, {3, 1, -1}, sp.CLMean.Line, sp.Meta, sp.Symbols, g)
            Assert.True(Enumerable.Range(58, 10).Any(Function(x) bmp.GetPixel(x, 106).ToArgb <> Color.White.ToArgb))
            Assert.True(Enumerable.Range(0, 120).All(Function(x) bmp.GetPixel(x, 115).ToArgb = Color.White.ToArgb))
            g.Clear(Color.White)
            sp.CLMean.Line.Group(0).Style.BeginArrow = 1 : sp.CLMean.Line.Group(0).Style.EndArrow = 1 : sp.CLMean.Line.Group(0).Style.Width = 2
            PlotHelpers.DrawConfidenceLine(0, 2, 1, {4, 5, 6}, {11, 10, 11}, sp.CLMean.Line, sp.Meta, sp.Symbols, g)
            Assert.True((From x In Enumerable.Range(0, 120) From y In Enumerable.Range(0, 130) Where bmp.GetPixel(x, y).ToArgb <> Color.White.ToArgb).Count() = 0)
        End Using
    End Sub

    ' A border box plot's whiskers with an end arrow point out to their fences, the lower one down as
    ' the upper one up (the lower one was turned to run up, its arrow at the box).
    <Fact>
    Public Sub LowerWhiskerArrowPointsToItsFence()
        Dim sp As Charting2.ScatterPlotType
        SetUpSmallScatterPlot(sp)
        PlotHelpers.InitLineFormat(0, 0, 3, 0, 2, Color.Red, sp.BorderBoxVert.Fence.Group(0))
        Using bmp As Bitmap = DrawnBorderBoxPlotOfOneToNine(sp)
            Dim boxMid As Integer = sp.BorderBoxVert.BoxLeftOrTop + 15, lower As Integer = CInt(sp.Meta.InterceptY + sp.Meta.SlopeY)
            Assert.Equal(Color.Red.ToArgb, bmp.GetPixel(boxMid - 4, lower - 4).ToArgb)
        End Using
    End Sub

    ' A vertical border box plot's median in a red-to-blue gradient runs red to blue along it, as the
    ' horizontal plot's does (its fill lay across the line, all one colour).
    <Fact>
    Public Sub VerticalBoxPlotsMedianGradientRunsAlongIt()
        Dim sp As Charting2.ScatterPlotType
        SetUpSmallScatterPlot(sp)
        sp.BorderBoxVert.ShowMedian = True : sp.BorderBoxVert.MedianColorSource = 0
        PlotHelpers.InitLineFormat(0, 0, 0, 0, 7, Color.Red, sp.BorderBoxVert.Median.Group(0))
        GiveRedToBlueGradient(sp.BorderBoxVert.Median.Group(0).Fill)
        Using bmp As Bitmap = DrawnBorderBoxPlotOfOneToNine(sp)
            Dim left As Integer = sp.BorderBoxVert.BoxLeftOrTop, median As Integer = CInt(sp.Meta.InterceptY + sp.Meta.SlopeY * 5)
            Assert.True(bmp.GetPixel(left + 3, median).R > 200 AndAlso bmp.GetPixel(left + 27, median).B > 200)
        End Using
    End Sub

    ' A horizontal border box plot's lower whisker, drawn right to left from the box, in a red-to-blue gradient
    ' with an end arrow, has its arrow's tip at the lower fence in the first colour (the fill's box left room
    ' for the cap at the right end, and the tip past the fence wrapped round to blue).
    <Fact>
    Public Sub LeftWhiskersArrowTipTakesTheFirstColour()
        Dim sp As Charting2.ScatterPlotType
        SetUpSmallScatterPlot(sp)
        sp.BorderBoxHort.FenceColorSource = 0
        PlotHelpers.InitLineFormat(0, 0, 3, 0, 4, Color.Red, sp.BorderBoxHort.Fence.Group(0))
        GiveRedToBlueGradient(sp.BorderBoxHort.Fence.Group(0).Fill)
        Using bmp As Bitmap = DrawnBorderBoxPlotOfOneToNine(sp, True)
            Dim boxMid As Integer = sp.BorderBoxHort.BoxLeftOrTop + 15, lower As Integer = CInt(sp.Meta.InterceptX + sp.Meta.SlopeX)
            Assert.True(bmp.GetPixel(lower - 2, boxMid).R > 150)
        End Using
    End Sub

    ' Gives a fill a linear gradient from red to blue at angle 0.
    Private Shared Sub GiveRedToBlueGradient(ByRef fill As Charting2.FillStructure)
        fill.BrushType = PassFillStyleConstants.pGradient : fill.GradientType = 0 : fill.Angle = 0
        fill.Gradient.N = 2 : fill.Gradient.Color = {Color.Empty, Color.Red, Color.Blue} : fill.Gradient.Position = {0.0, 0.0, 1.0}
    End Sub

    ' The left (or, across, the bottom) border box plot, 30 pixels wide with its fences shown, of a scatter plot
    ' of (k, k) for k = 1 To 9, drawn as the editor draws it.
    Private Shared Function DrawnBorderBoxPlotOfOneToNine(ByRef sp As Charting2.ScatterPlotType, Optional ByVal across As Boolean = False) As Bitmap
        Dim plotIn As Charting2.ScatterPlotInType, box As Charting2.BorderBoxPlotType = If(across, sp.BorderBoxHort, sp.BorderBoxVert)
        box.Active = 1 : box.ShowFence = True : box.BoxWidth = 30
        If across Then sp.BorderBoxHort = box Else sp.BorderBoxVert = box
        plotIn.SPL.NumGroups = 1 : plotIn.SPL.NumRows = 9 : plotIn.SPL.GroupName = {"", "a"}
        plotIn.SPL.MetaFileName = IO.Path.Combine(IO.Path.GetTempPath(), "scatter-" & Guid.NewGuid().ToString("N") & ".emf")
        ReDim plotIn.XYData(9)
        For k As Integer = 1 To 9 : plotIn.XYData(k).X = CStr(k) : plotIn.XYData(k).Y = CStr(k) : plotIn.XYData(k).Group = 1 : Next
        Try
            AxisTextDrawing.DrawScatterPlot(plotIn, sp, New ComponentModel.BackgroundWorker)
            Dim bmp As New Bitmap(sp.Meta.RightEdge, sp.Meta.Bottom)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                ChartRenderer.DrawScatterPlot(sp, plotIn.XYData, g)
            End Using
            Return bmp
        Finally
            IO.File.Delete(plotIn.SPL.MetaFileName)
        End Try
    End Function

    ' A border box plot's band holds all its boxes: DrawBoxPlot steps from box to box by the box
    ' width, MarginBetween and the box frame's width, so the layout makes room for as much.
    <Fact>
    Public Sub BorderBoxPlotBandHoldsEveryBox()
        PlotHelpers.InitializeSymbolTables()
        PlotParameterReader.ApplyDefaultStyles()
        Dim sp As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(sp)
        sp.PD.NumGroups = 3
        sp.BorderBoxVert.Active = 1 : sp.BorderBoxVert.BoxFrame.Group(0).Style.Width = 4
        Using bmp As New Bitmap(10, 10), g As Graphics = Graphics.FromImage(bmp)
            PlotLayoutHelpers.LayoutPlotArea(sp, g)
        End Using
        Dim box As Charting2.BorderBoxPlotType = sp.BorderBoxVert
        Assert.Equal(CInt(box.BoxLeftOrTop + 2 * (box.BoxWidth + box.MarginBetween + 4) + box.BoxWidth), box.FrameRightOrBottom)
    End Sub

    ' A LOWESS curve of local degree 2 through data far from 0 (times in seconds, 1.7E9 + k) follows
    ' their parabola as the same data at 0 do: fitted in x from 0, whose x and x^2 differ in their last
    ' digits only, the curve at 1.7E9 + 1 came out -0.82 for 1.
    <Fact>
    Public Sub QuadraticLowessFollowsAParabolaFarFromZero()
        Dim xs(12) As Double, ys(12) As Double
        For k As Integer = 1 To 12
            xs(k) = 1700000000.0 + k : ys(k) = k * k
        Next
        AppGlobals.MinValue = 0.000000000001
        Dim fit As ChartHelpers.FitContext
        fit.NumPoints = 12 : fit.Degree = 2 : fit.SpanFraction = 0.5 : fit.NumOutput = 12 : fit.XMin = 1700000001.0 : fit.XMax = 1700000012.0
        Dim xOut() As Double = Nothing, yOut() As Double = Nothing
        PlotMath.BuildFitSamples(fit, xs, ys, xOut, yOut, 0)
        For k As Integer = 1 To 12
            Assert.Equal(k * k, yOut(k), 6)
        Next
    End Sub

    ' A LOWESS span of 29 percent of 100 points takes Int(29) + 1 = 30 neighbours, as 29.5 percent
    ' does (0.29 x 100 came out 28.999999999999996, and it took 29).
    <Fact>
    Public Sub LowessSpanInWholePercentTakesItsNeighbours()
        AppGlobals.MinValue = 0.000000000001
        Dim xs(100) As Double, ys(100) As Double
        For k As Integer = 1 To 100
            xs(k) = k : ys(k) = k Mod 7
        Next
        Dim curves = {29 / 100, 0.295}.Select(Function(span)
                                                  Dim fit As ChartHelpers.FitContext
                                                  fit.NumPoints = 100 : fit.Degree = 1 : fit.SpanFraction = span : fit.NumOutput = 20 : fit.XMin = 1 : fit.XMax = 100
                                                  Dim xOut() As Double = Nothing, yOut() As Double = Nothing
                                                  PlotMath.BuildFitSamples(fit, xs, ys, xOut, yOut, 0)
                                                  Return yOut
                                              End Function).ToArray()
        Assert.Equal(curves(1), curves(0))
    End Sub

    ' A histogram's density trace over bars drawn per group is scaled like that group's bars: the
    ' area under it is the group's count times the bin width.
    <Fact>
    Public Sub DensityTraceOverGroupBarsHasTheirArea()
        Dim data() As Double = {0, 2.1, 3.5, 4.0, 4.2, 5.5, 1.5, 2.5, 2.7, 3.1, 4.9}
        Dim groups() As Integer = {0, 1, 1, 1, 1, 1, 2, 2, 2, 2, 2}
        Dim hp As HistogramLayout.HistoParmsType
        hp.N = 10 : hp.NumGroups = 2 : hp.BinType = 1 : hp.BinCountIn = 5 : hp.XMin = 0 : hp.XMax = 10
        Dim order() As Integer = Nothing, sortedGroups(10) As Integer
        SortRoutines.ArgSortDoubles(10, data, order)
        For k As Integer = 1 To 10 : sortedGroups(k) = groups(order(k)) : Next
        HistogramLayout.ComputeHistogramBins(hp, data, order, sortedGroups)
        Dim trace As Charting2.DensityTraceType
        trace.NumDensities = 101 : trace.Wide = hp.BinWidth : trace.XMin = 0 : trace.XMax = 10
        HistogramLayout.ComputeDensityTrace(hp, data, order, sortedGroups, trace)
        Dim area As Double = 0
        For pt As Integer = 2 To 101
            area += (trace.XY(2, pt - 1).Partner + trace.XY(2, pt).Partner) / 2 * 0.1
        Next
        Assert.Equal(5 * hp.BinWidth, area, 6)
    End Sub

    ' A density trace over bars in percent (HistoScale 2) of groups one of which has no points
    ' lies flat at 0 for that group, not NaN, which stopped the histogram's drawing.
    <Fact>
    Public Sub DensityTraceOfAnEmptyGroupIsFlat()
        Dim data() As Double = {0, 1, 2, 3, 6, 7, 8}, groups() As Integer = {0, 1, 1, 1, 3, 3, 3}
        Dim hp As HistogramLayout.HistoParmsType
        hp.N = 6 : hp.NumGroups = 3 : hp.HistoScale = 2 : hp.BinType = 1 : hp.BinCountIn = 7 : hp.XMin = 1 : hp.XMax = 8
        Dim order() As Integer = Nothing, sortedGroups(6) As Integer
        SortRoutines.ArgSortDoubles(6, data, order)
        For k As Integer = 1 To 6 : sortedGroups(k) = groups(order(k)) : Next
        HistogramLayout.ComputeHistogramBins(hp, data, order, sortedGroups)
        Dim trace As Charting2.DensityTraceType
        trace.DensityPercent = 40 : trace.NumDensities = 11 : trace.Wide = hp.BinWidth : trace.XMin = 1 : trace.XMax = 8
        HistogramLayout.ComputeDensityTrace(hp, data, order, sortedGroups, trace)
        Assert.All(Enumerable.Range(1, 11), Sub(pt) Assert.Equal(0.0, trace.XY(2, pt).Partner))
    End Sub

    ' The normal curve over cumulative bars keeps the height of the group's normal density in
    ' counts (its peak is MaxNormal, which the Y range allows for), not of the running totals.
    <Fact>
    Public Sub NormalCurveOverCumulativeBarsPeaksAtMaxNormal()
        Dim data() As Double = {0, 2.1, 3.5, 4.0, 4.2, 5.5, 6.1, 6.3, 7.7, 8.0, 9.4}
        Dim hp As HistogramLayout.HistoParmsType, meta As Charting2.MetaType, curve As HistogramLayout.LineFillType
        hp.N = 10 : hp.HistoType = 2 : hp.BinType = 1 : hp.BinCountIn = 5 : hp.XMin = 0 : hp.XMax = 10 : hp.CumulativeScale = 1
        Dim order() As Integer = Nothing, groups(10) As Integer
        SortRoutines.ArgSortDoubles(10, data, order)
        HistogramLayout.ComputeHistogramBins(hp, data, order, groups)
        meta = PlotBox(10, 10)
        curve.ActiveLine = 1 : curve.NumCalcs = 101
        ReDim curve.Line.Group(0)
        PlotHelpers.InitLineFormat(0, 0, 0, 1, 1, Color.Black, curve.Line.Group(0))
        Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            HistogramLayout.DrawNormalCurve(curve, hp, meta, g)
            Dim top As Integer = 120
            For y As Integer = 119 To 0 Step -1
                For x As Integer = 0 To 119
                    If bmp.GetPixel(x, y).ToArgb <> Color.White.ToArgb Then top = y
                Next
            Next
            Assert.InRange(top, CInt(110 - hp.MaxNormal * 10) - 2, CInt(110 - hp.MaxNormal * 10) + 2)
        End Using
    End Sub

    ' The running-median smoothing centres each point's window on it: points on a straight line
    ' keep their heights inside the series, for every span the editor offers.
    <Fact>
    Public Sub MedianSmoothingIsCentredOnEachPoint()
        Dim xs(20) As Double, ys(20) As Double
        For k As Integer = 1 To 20
            xs(k) = k : ys(k) = 2 * k
        Next
        For Each span As Integer In {3, 5, 7}
            Dim xOut() As Double = Nothing, yOut() As Double = Nothing, errorCode As Integer
            PlotMath.SmoothSeries(20, span, xs, ys, xOut, yOut, errorCode)
            Assert.Equal(10.0, xOut(10))
            Assert.Equal(20.0, yOut(10), 9)
        Next
    End Sub

    ' The connecting line joins a group's points in x order, points of equal x in their data
    ' order, however many there are: 20 points in pairs at x 0 to 9, each pair 1 then 9, give a
    ' diagonal from 9 down to 1 between each two x values (Array.Sort had swapped some pairs).
    <Fact>
    Public Sub ConnectingLineKeepsTiedPointsInDataOrder()
        Dim sp As Charting2.ScatterPlotType
        SetUpSmallScatterPlot(sp)
        sp.ConnLine.Active = 1
        Dim points(20) As Charting2.PlotArrayType
        For k As Integer = 1 To 20
            points(k).X = CStr((k - 1) \ 2) : points(k).Y = If(k Mod 2 = 1, "1", "9") : points(k).Group = 1
        Next
        Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            PlotHelpers.Render(TotalFunctions.Connect_Points, points, sp, g, Nothing)
            For x As Integer = 0 To 8
                Assert.NotEqual(Color.White.ToArgb, bmp.GetPixel(15 + 10 * x, 60).ToArgb)
            Next
        End Using
    End Sub

    ' A data bar drawn with its own border (BorderType 0, the bars dialog's choice that enables
    ' the border colour) shows that border; one set to follow the fill colours (FillType 2, the
    ' choice that disables the bar's own fill) is filled with its group's symbol fill.
    <Fact>
    Public Sub DataBarsDrawTheirBorderAndFollowTheGroupFill()
        Dim sp As Charting2.ScatterPlotType
        SetUpSmallScatterPlot(sp)
        sp.DataBarBottom.Active = 1 : sp.DataBarBottom.Width = 20 : sp.DataBarBottom.FillType = 2
        sp.DataBarBottom.BorderType = 0 : sp.DataBarBottom.BorderWidth = 3 : sp.DataBarBottom.BorderColor = Color.Red.ToArgb
        sp.Symbols.Group(1).Fill.BrushType = PassFillStyleConstants.pSolid : sp.Symbols.Group(1).Fill.SolidColor = Color.Blue
        Dim points(1) As Charting2.PlotArrayType
        points(1).X = "5" : points(1).Y = "8" : points(1).Group = 1
        Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            PlotHelpers.Render(TotalFunctions.Data_Bars, points, sp, g, Nothing)
            Assert.Equal(Color.Red.ToArgb, bmp.GetPixel(50, 70).ToArgb)
            Assert.Equal(Color.Blue.ToArgb, bmp.GetPixel(60, 70).ToArgb)
        End Using
    End Sub

    ' A border density trace stands on the same side of its band as a border histogram with the
    ' same Faces: Faces 1 (the default) on the side nearest the plot, Faces 0 on the outer side.
    <Fact>
    Public Sub BorderDensityTraceStandsWhereTheHistogramsBarsDo()
        Dim trace As Charting2.BorderDTraceType, meta As Charting2.MetaType, symbols As Charting2.SymbolGroupsStructure
        trace.N = 5 : trace.NumCalcs = 50 : trace.PcntData = 40 : trace.XMin = 0 : trace.XMax = 10
        trace.VertHort = 0 : trace.Position = 0 : trace.LeftOrTop = 10 : trace.Width = 40 : trace.Bound1 = 10 : trace.Bound2 = 110
        trace.ShowDTFill = 1 : trace.DTFill.BrushType = PassFillStyleConstants.pSolid : trace.DTFill.SolidColor = Color.Blue
        For Each faces As Integer In {1, 0}
            trace.Faces = faces
            Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                ChartRenderer.PlotDTrace(trace, meta, {0, 4, 5, 5, 5, 6}, {0, 1, 2, 3, 4, 5}, {0, 0, 0, 0, 0, 0}, symbols, g)
                ' Value 3.2, where the trace is low: filled beside its base, clear across the band.
                Assert.Equal(If(faces = 1, Color.Blue, Color.White).ToArgb, bmp.GetPixel(48, 78).ToArgb)
                Assert.Equal(If(faces = 1, Color.White, Color.Blue).ToArgb, bmp.GetPixel(12, 78).ToArgb)
            End Using
        Next
    End Sub

    ' A group with no points in the plot (all its rows outside the typed axis limits) draws no
    ' border density trace: group 1's trace read slot 0 (value 0) and stood full height there. Each group's trace is
    ' scaled to its own peak: the sparse group 2 (7 and 8) reaches the band's outer side after a denser group 1 (2 to
    ' 3), as it does before one.
    <Fact>
    Public Sub BorderDensityTraceOfAGroupFollowsItsOwnPoints()
        For Each sparseAfterDense As Boolean In {False, True}
            Dim trace As Charting2.BorderDTraceType = Nothing, meta As Charting2.MetaType = Nothing, symbols As Charting2.SymbolGroupsStructure = Nothing
            trace.N = If(sparseAfterDense, 7, 5) : trace.NumGroups = 2 : trace.NumCalcs = 50 : trace.PcntData = 30 : trace.XMin = 0 : trace.XMax = 10 : trace.Faces = 1
            trace.VertHort = 0 : trace.Position = 0 : trace.LeftOrTop = 10 : trace.Width = 40 : trace.Bound1 = 10 : trace.Bound2 = 110
            trace.ShowDTFill = 1 : trace.DTFill.BrushType = PassFillStyleConstants.pSolid : trace.DTFill.SolidColor = Color.Blue
            Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                If sparseAfterDense Then
                    ChartRenderer.PlotDTrace(trace, meta, {0, 2, 2, 2, 2, 3, 7, 8}, {0, 1, 2, 3, 4, 5, 6, 7}, {0, 1, 1, 1, 1, 1, 2, 2}, symbols, g)
                    Assert.Equal(Color.Blue.ToArgb, bmp.GetPixel(12, 35).ToArgb)
                Else
                    ChartRenderer.PlotDTrace(trace, meta, {0, 4, 5, 5, 5, 6}, {0, 1, 2, 3, 4, 5}, {0, 2, 2, 2, 2, 2}, symbols, g)
                    Assert.Equal(Color.White.ToArgb, bmp.GetPixel(40, 106).ToArgb)
                    Assert.Equal(Color.Blue.ToArgb, bmp.GetPixel(40, 60).ToArgb)
                End If
            End Using
        Next
    End Sub

    ' A border density trace's band reaches across the axes' extensions, as the border dot plot's,
    ' histogram's and box plot's bands do: a band below the plot fills the 5 pixels left of the data.
    <Fact>
    Public Sub BorderDensityTraceBandCrossesTheAxesExtensions()
        Dim trace As Charting2.BorderDTraceType, meta As Charting2.MetaType, symbols As Charting2.SymbolGroupsStructure
        trace.N = 5 : trace.NumCalcs = 50 : trace.PcntData = 40 : trace.XMin = 0 : trace.XMax = 10 : meta.ExtendXLeft = 5
        trace.VertHort = 1 : trace.Position = 1 : trace.LeftOrTop = 60 : trace.Width = 40 : trace.Bound1 = 15 : trace.Bound2 = 110
        trace.ShowPlotFill = 1 : trace.PlotFill.BrushType = PassFillStyleConstants.pSolid : trace.PlotFill.SolidColor = Color.Blue
        Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            ChartRenderer.PlotDTrace(trace, meta, {0, 4, 5, 5, 5, 6}, {0, 1, 2, 3, 4, 5}, {0, 0, 0, 0, 0, 0}, symbols, g)
            Assert.Equal(Color.Blue.ToArgb, bmp.GetPixel(12, 80).ToArgb)
        End Using
    End Sub

    ' A border density trace's band frame lies over the trace, as the other border plots' frames
    ' lie over their dots, bars and boxes: an opaque trace standing on the band's side nearest the
    ' plot covered half of the frame's line there.
    <Fact>
    Public Sub BorderDensityTraceFrameLiesOverTheTrace()
        Dim trace As Charting2.BorderDTraceType, meta As Charting2.MetaType, symbols As Charting2.SymbolGroupsStructure
        ChartRenderer.InitDensityTraceDefaults(1, trace)
        trace.N = 5 : trace.XMin = 0 : trace.XMax = 10 : trace.LeftOrTop = 60 : trace.Width = 40 : trace.Bound1 = 15 : trace.Bound2 = 110
        trace.FillColorSource = 0 : trace.LineColorSource = 0 : trace.DTFillTransparency = 0
        trace.DTFill.BrushType = PassFillStyleConstants.pSolid : trace.DTFill.SolidColor = Color.Red
        Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            ChartRenderer.PlotDTrace(trace, meta, {0, 4, 5, 5, 5, 6}, {0, 1, 2, 3, 4, 5}, {0, 0, 0, 0, 0, 0}, symbols, g)
            Assert.Equal(Color.Black.ToArgb, bmp.GetPixel(50, 60).ToArgb)
        End Using
    End Sub

    ' A border density trace's base-only frame (ticked beside the band's frame in its dialog) draws the band's side the
    ' traces rise from, as the border histogram's does, and leaves the traces' line as it is: it drew the whole band frame
    ' and each trace's line as a straight line along that side.
    <Fact>
    Public Sub BorderDensityTraceBaseOnlyFrameKeepsTheTracesLine()
        Dim trace As Charting2.BorderDTraceType, meta As Charting2.MetaType, symbols As Charting2.SymbolGroupsStructure
        ChartRenderer.InitDensityTraceDefaults(1, trace)
        trace.N = 5 : trace.XMin = 0 : trace.XMax = 10 : trace.LeftOrTop = 60 : trace.Width = 40 : trace.Bound1 = 15 : trace.Bound2 = 110
        trace.LineColorSource = 0 : trace.ShowDTFill = 0 : trace.ShowPlotFill = 0 : trace.ShowFrameBaseOnly = 1
        Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            ChartRenderer.PlotDTrace(trace, meta, {0, 4, 5, 5, 5, 6}, {0, 1, 2, 3, 4, 5}, {0, 0, 0, 0, 0, 0}, symbols, g)
            Assert.Equal(Color.Black.ToArgb, bmp.GetPixel(50, 60).ToArgb)
            Assert.Equal(Color.White.ToArgb, bmp.GetPixel(50, 100).ToArgb)
            Assert.True((From x In Enumerable.Range(0, 120) From y In Enumerable.Range(63, 35) Where bmp.GetPixel(x, y).R < 128).Any())
        End Using
    End Sub

    ' A border density trace's line drawn dashed shows its dashes: fewer of its pixels are dark than when drawn solid.
    <Fact>
    Public Sub DashedBorderDensityTraceShowsItsDashes()
        PlotParameterReader.InitializeMarkers()
        Dim dark(2) As Integer
        For Each pattern As Integer In {1, 2}
            Dim trace As Charting2.BorderDTraceType, meta As Charting2.MetaType, symbols As Charting2.SymbolGroupsStructure
            ChartRenderer.InitDensityTraceDefaults(1, trace)
            trace.N = 5 : trace.XMin = 0 : trace.XMax = 10 : trace.LeftOrTop = 60 : trace.Width = 40 : trace.Bound1 = 15 : trace.Bound2 = 110
            trace.LineColorSource = 0 : trace.ShowDTFill = 0 : trace.ShowPlotFrame = 0 : trace.ShowPlotFill = 0
            trace.DTFrame.Group(0).Style.Width = 2 : trace.DTFrame.Group(0).Style.Pattern.PatternChoice = pattern
            Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                ChartRenderer.PlotDTrace(trace, meta, {0, 4, 5, 5, 5, 6}, {0, 1, 2, 3, 4, 5}, {0, 0, 0, 0, 0, 0}, symbols, g)
                dark(pattern) = (From x In Enumerable.Range(0, 120) From y In Enumerable.Range(0, 120) Where bmp.GetPixel(x, y).R < 128).Count()
            End Using
        Next
        Assert.InRange(dark(2), 1, dark(1) * 0.85)
    End Sub

    ' A tick mark set to Auto (AxisFill 0, the tick mark dialog's choice that shows the axis
    ' swatch) takes the axis line's fill, as the dialog's preview draws it; Custom (1) its own.
    <Fact>
    Public Sub AutoTickMarksTakeTheAxisLinesFill()
        Dim axis As Charting2.AxisParmsType, meta As Charting2.MetaType, symbols As Charting2.SymbolGroupsStructure
        axis.WhichAxis = CodeTables.Axis.BOTTOM : axis.Begin = 10 : axis.EndPt = 110 : axis.Level1 = 50
        PlotLayoutHelpers.ComputeLinearFit(0, 10, 10, 110, axis.Intercept, axis.Slope)
        axis.Ref.MajorCount = 1 : axis.Ref.RefValue = {0, 5}
        ReDim axis.Line.Group(0)
        axis.Line.Group(0).Fill.BrushType = PassFillStyleConstants.pSolid : axis.Line.Group(0).Fill.SolidColor = Color.Red
        axis.TickMajor.Active = 1 : axis.TickMajor.Length = 10 : axis.TickMajor.Width = 3
        axis.TickMajor.TickFill.BrushType = PassFillStyleConstants.pSolid : axis.TickMajor.TickFill.SolidColor = Color.Blue
        For Each axisFill As Integer In {0, 1}
            axis.TickMajor.AxisFill = axisFill
            Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                PlotHelpers.DrawAxisPart(AxisTextDrawing.FT.Axis_Major_Tick_Marks, axis, symbols, meta, g)
                Assert.Equal(If(axisFill = 0, Color.Red, Color.Blue).ToArgb, bmp.GetPixel(60, 55).ToArgb)
            End Using
        Next
    End Sub

    ' A data tick set to Auto (AxisFill 0, the default) takes the fill of its axis's line, as the
    ' tick mark dialog's preview draws it (PlotHelpers.DrawAxisTickmarks); Custom (1) its own. A data tick 6 long on
    ' the top edge reaches 6 pixels into the plot below the edge, as one on the bottom edge reaches 6 above it: those
    ' of the top and left edges fell a pixel short.
    <Fact>
    Public Sub AutoDataTicksTakeTheirAxisLinesFill()
        Dim sp As Charting2.ScatterPlotType
        SetUpSmallScatterPlot(sp)
        sp.AxisBottom.Line.Group(0).Fill.BrushType = PassFillStyleConstants.pSolid : sp.AxisBottom.Line.Group(0).Fill.SolidColor = Color.Red
        sp.DataTickBottom.Active = 1 : sp.DataTickBottom.Length = 10 : sp.DataTickBottom.Width = 3
        sp.DataTickBottom.TickFill.BrushType = PassFillStyleConstants.pSolid : sp.DataTickBottom.TickFill.SolidColor = Color.Blue
        Dim points(1) As Charting2.PlotArrayType
        points(1).X = "5" : points(1).Y = "8" : points(1).Group = 1
        For Each axisFill As Integer In {0, 1}
            sp.DataTickBottom.AxisFill = axisFill
            Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                PlotHelpers.Render(TotalFunctions.Data_Tick, points, sp, g, Nothing)
                Assert.Equal(If(axisFill = 0, Color.Red, Color.Blue).ToArgb, bmp.GetPixel(60, 105).ToArgb)
            End Using
        Next
        Dim topSp As Charting2.ScatterPlotType
        SetUpSmallScatterPlot(topSp)
        PlotHelpers.SetTickmark(1, 1, 6, 0, Color.Black, topSp.DataTickTop) : topSp.DataTickTop.AxisFill = 1
        points(1).Y = "5"
        Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            PlotHelpers.Render(TotalFunctions.Data_Tick, points, topSp, g, Nothing)
            Assert.Equal(Color.Black.ToArgb, bmp.GetPixel(60, 16).ToArgb)
        End Using
    End Sub

    ' Mean lines, drop lines to the axes, residual lines and axis lines are stretched by their
    ' line's start and end extensions (LineAddEnds, shown in their line-format dialogs): the start
    ' below or left of the line, the end above or right of it. (Grid lines: GridLinesCrossTheAxesExtensions.)
    <Fact>
    Public Sub LinesReachPastTheirEndsByTheirExtensions()
        Dim sp As Charting2.ScatterPlotType
        SetUpSmallScatterPlot(sp)
        sp.AxisTop.Ref.Maximum = 10 : sp.AxisLeft.Ref.Maximum = 10
        sp.MeanLineVert.LineAddEnds.AddToEnd = 8 : sp.MeanLineHort.LineAddEnds.AddToStart = 8
        sp.DataLineBottom.Active = 1 : sp.DataLineBottom.LineAddEnds.AddToStart = 8 : sp.AxisBottom.Level1 = 110
        sp.ResidLine.LineAddEnds.AddToEnd = 6
        Dim axis As Charting2.AxisParmsType = sp.AxisBottom
        axis.WhichAxis = CodeTables.Axis.BOTTOM : axis.Begin = 10 : axis.EndPt = 110 : axis.Intercept = sp.Meta.InterceptX : axis.Slope = sp.Meta.SlopeX
        Dim points(3) As Charting2.PlotArrayType
        points(1).X = "2" : points(1).Y = "2" : points(1).Group = 1
        points(2).X = "5" : points(2).Y = "8" : points(2).Group = 1
        points(3).X = "8" : points(3).Y = "2" : points(3).Group = 1
        Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            PlotHelpers.Render(TotalFunctions.Mean_Line_Vertical, points, sp, g, Nothing)
            PlotHelpers.Render(TotalFunctions.Mean_Line_Horiz, points, sp, g, Nothing)
            Assert.NotEqual(Color.White.ToArgb, bmp.GetPixel(60, 5).ToArgb)
            Assert.NotEqual(Color.White.ToArgb, bmp.GetPixel(5, 70).ToArgb)
            Assert.Equal(Color.White.ToArgb, bmp.GetPixel(60, 115).ToArgb)
            PlotHelpers.Render(TotalFunctions.Data_Line, points, sp, g, Nothing)
            axis.Level1 = 112 : axis.LineAddEnds.AddToEnd = 6
            PlotHelpers.DrawAxisPart(AxisTextDrawing.FT.Axis_Line, axis, sp.Symbols, sp.Meta, g)
            Assert.NotEqual(Color.White.ToArgb, bmp.GetPixel(60, 115).ToArgb)
            Assert.NotEqual(Color.White.ToArgb, bmp.GetPixel(114, 112).ToArgb)
            g.Clear(Color.White)
            PlotHelpers.Render(TotalFunctions.Residual_Line, points, sp, g, Nothing)
            Assert.NotEqual(Color.White.ToArgb, bmp.GetPixel(60, 26).ToArgb)
        End Using
    End Sub

    ' A drop line reaches its axis line (Level1) across the gap the axis-extension dialog opens
    ' below the data: with the bottom axis line 10 pixels below the data box, it ended at the box.
    <Fact>
    Public Sub DropLineReachesItsAxisLineAcrossTheExtension()
        Dim sp As Charting2.ScatterPlotType
        SetUpSmallScatterPlot(sp)
        sp.Meta.AxisLineTop = 10 : sp.Meta.AxisLineBottom = 120 : sp.Meta.ExtendYTop = 10
        sp.AxisBottom.WhichAxis = CodeTables.Axis.BOTTOM : sp.AxisBottom.ScaleOpposite = 1 : sp.DataLineBottom.Active = 1
        PlotHelpers.DrawAxisPart(-1, sp.AxisBottom, sp.Symbols, sp.Meta, Nothing)
        Dim points(1) As Charting2.PlotArrayType
        points(1).X = "5" : points(1).Y = "5" : points(1).Group = 1
        Using bmp As New Bitmap(130, 130), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            PlotHelpers.Render(TotalFunctions.Data_Line, points, sp, g, Nothing)
            Assert.NotEqual(Color.White.ToArgb, bmp.GetPixel(60, 118).ToArgb)
        End Using
    End Sub

    ' A group of one point has no least-squares line (UpdateRegressionStatistics fits none), so
    ' neither a regression line nor a residual line is drawn for it; they lay along y = 0.
    <Fact>
    Public Sub GroupOfOnePointGetsNoRegressionLine()
        Dim sp As Charting2.ScatterPlotType
        SetUpSmallScatterPlot(sp)
        sp.AxisTop.Ref.Minimum = 0 : sp.AxisTop.Ref.Maximum = 10 : sp.AxisLeft.Ref.Minimum = -1 : sp.AxisLeft.Ref.Maximum = 10
        PlotLayoutHelpers.ComputeLinearFit(-1, 10, 110, 10, sp.Meta.InterceptY, sp.Meta.SlopeY)
        Dim points(1) As Charting2.PlotArrayType
        points(1).X = "5" : points(1).Y = "8" : points(1).Group = 1
        Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            PlotHelpers.Render(TotalFunctions.Regression_Line, points, sp, g, Nothing)
            PlotHelpers.Render(TotalFunctions.Residual_Line, points, sp, g, Nothing)
            Assert.Equal(Color.White.ToArgb, bmp.GetPixel(30, 101).ToArgb)
            Assert.Equal(Color.White.ToArgb, bmp.GetPixel(60, 60).ToArgb)
        End Using
    End Sub

    ' A residual line ends on the regression line where that is cut at the left axis's minimum:
    ' points (0, 0), (1, 0), (2, 0), (3, 10) fit -2 + 3x, whose value -2 at x 0 lies below an axis
    ' from 0; the line ran 20 pixels past the box's foot into the axis labels.
    <Fact>
    Public Sub ResidualLineEndsWhereTheRegressionLineIsCut()
        Dim sp As Charting2.ScatterPlotType
        SetUpSmallScatterPlot(sp)
        sp.AxisTop.Ref.Minimum = 0 : sp.AxisTop.Ref.Maximum = 10 : sp.AxisLeft.Ref.Minimum = 0 : sp.AxisLeft.Ref.Maximum = 10
        Dim points(4) As Charting2.PlotArrayType
        For k As Integer = 1 To 4
            points(k).X = CStr(k - 1) : points(k).Y = If(k = 4, "10", "0") : points(k).Group = 1
        Next
        Using bmp As New Bitmap(120, 140), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            PlotHelpers.Render(TotalFunctions.Residual_Line, points, sp, g, Nothing)
            Assert.Equal(Color.White.ToArgb, bmp.GetPixel(10, 120).ToArgb)
        End Using
    End Sub

    ' A least-squares line through data far from 0 follows them: points (1.7E9 + k, k), k = 1 to 10
    ' (times in seconds), lie on y = x - 1.7E9; the sums of squares about 0 lost the spread of x, so
    ' the line lay flat at their mean 5.5.
    <Fact>
    Public Sub RegressionLineOfDataFarFromZeroFollowsThem()
        Dim sp As Charting2.ScatterPlotType
        SetUpSmallScatterPlot(sp)
        sp.AxisTop.Ref.Minimum = 1700000000.0 : sp.AxisTop.Ref.Maximum = 1700000010.0 : sp.AxisLeft.Ref.Minimum = 0 : sp.AxisLeft.Ref.Maximum = 10
        PlotLayoutHelpers.ComputeLinearFit(1700000000.0, 1700000010.0, 10, 110, sp.Meta.InterceptX, sp.Meta.SlopeX)
        Dim points(10) As Charting2.PlotArrayType
        For k As Integer = 1 To 10
            points(k).X = CStr(1700000000 + k) : points(k).Y = CStr(k) : points(k).Group = 1
        Next
        Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            PlotHelpers.Render(TotalFunctions.Regression_Line, points, sp, g, Nothing)
            Assert.NotEqual(Color.White.ToArgb, bmp.GetPixel(85, 35).ToArgb)
            Assert.Equal(Color.White.ToArgb, bmp.GetPixel(85, 55).ToArgb)
        End Using
    End Sub

    ' The sunflower cells count every point whatever its group: a grouped plot whose first group
    ' has no points still draws the flower of the cell that holds the others.
    <Fact>
    Public Sub SunflowersAreDrawnWhenTheFirstGroupHasNoPoints()
        Dim sp As Charting2.ScatterPlotType
        SetUpSmallScatterPlot(sp)
        sp.PD.NumGroups = 2 : sp.Sun.NumXBins = 2 : sp.Sun.NumYBins = 2
        Dim points(2) As Charting2.PlotArrayType
        points(1).X = "2" : points(1).Y = "8" : points(1).Group = 2
        points(2).X = "3" : points(2).Y = "7" : points(2).Group = 2
        Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            PlotHelpers.Render(TotalFunctions.SUN_GRAPH, points, sp, g, Nothing)
            Assert.NotEqual(Color.White.ToArgb, bmp.GetPixel(35, 35).ToArgb)
        End Using
    End Sub

    ' Sunflower petals with an end arrow point outward whichever way they run: the petal running
    ' left from the centre has its arrow at its tip, as the one running right has (it was at the centre).
    <Fact>
    Public Sub SunflowerPetalsRunningLeftPointOutward()
        Dim sp As Charting2.ScatterPlotType
        SetUpSmallScatterPlot(sp)
        sp.Sun.NumXBins = 1 : sp.Sun.NumYBins = 1 : sp.Sun.MaxPetals = 4
        PlotHelpers.InitLineFormat(0, 0, 3, 0, 2, Color.Black, sp.Sun.Line.Group(0))
        Dim points(4) As Charting2.PlotArrayType
        For k As Integer = 1 To 4 : points(k).X = "5" : points(k).Y = "5" : points(k).Group = 1 : Next
        Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            PlotHelpers.Render(TotalFunctions.SUN_GRAPH, points, sp, g, Nothing)
            Assert.True(bmp.GetPixel(24, 56).R < 128 AndAlso bmp.GetPixel(96, 56).R < 128)
        End Using
    End Sub

    ' A scatter plot given a plot width of 0 (the editor's plot-size box goes down to 0) goes past
    ' its sunflower step, whose cells then have no width, rather than stopping the drawing.
    <Fact>
    Public Sub SunflowersOnAPlotOfNoWidthDoNotStopTheDrawing()
        Dim sp As Charting2.ScatterPlotType
        SetUpSmallScatterPlot(sp)
        sp.Sun.NumXBins = 2 : sp.Sun.NumYBins = 2 : sp.Meta.AxisRight = sp.Meta.AxisLeft
        PlotLayoutHelpers.ComputeLinearFit(0, 10, 10, 10, sp.Meta.InterceptX, sp.Meta.SlopeX)
        Dim points(1) As Charting2.PlotArrayType
        points(1).X = "2" : points(1).Y = "8" : points(1).Group = 1
        Using bmp As New Bitmap(120, 120), g As Graphics = Graphics.FromImage(bmp)
            Assert.Null(Record.Exception(Sub() PlotHelpers.Render(TotalFunctions.SUN_GRAPH, points, sp, g, Nothing)))
        End Using
    End Sub

    ' A border dot plot of pooled data (GroupType 1) coloured by group draws every dot in the first
    ' group's fill, whichever group holds the smallest value.
    <Fact>
    Public Sub PooledDotPlotTakesTheFirstGroupsFill()
        Dim dots As Charting2.BorderDotPlotType, meta As Charting2.MetaType, symbols As Charting2.SymbolGroupsStructure
        ChartRenderer.InitDotPlotDefaults(0, dots)
        dots.N = 2 : dots.XMin = 0 : dots.XMax = 10 : dots.Bound1 = 10 : dots.Bound2 = 110 : dots.LeftOrTop = 10
        dots.DotStyle = 1 : dots.DotSize = 6 : dots.GroupType = 1 : dots.ShowFill = 0 : dots.ShowFrame = 0
        ReDim symbols.Group(3)
        symbols.Group(1).Fill.BrushType = 1 : symbols.Group(1).Fill.SolidColor = Color.Red
        symbols.Group(3).Fill.BrushType = 1 : symbols.Group(3).Fill.SolidColor = Color.Blue
        Using bmp As New Bitmap(40, 120), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            ChartRenderer.DrawDotPlot(dots, meta, {0, 2, 8}, {0, 1, 2}, {0, 3, 1}, symbols, g)
            Dim colours = Enumerable.Range(0, 40).SelectMany(Function(x) Enumerable.Range(0, 120).Select(Function(y) bmp.GetPixel(x, y).ToArgb)).ToList()
            Assert.Contains(Color.Red.ToArgb, colours)
            Assert.DoesNotContain(Color.Blue.ToArgb, colours)
        End Using
    End Sub

    ' The heat map's colour steps keep the colour and pattern CreateBrushesAndPens gives each brush
    ' before it resets the brush, as its pens keep theirs.
    <Fact>
    Public Sub HeatMapBrushesKeepTheirStepColours()
        Dim brushes() As Charting2.BrushType = Nothing, pens() As Charting2.PenType = Nothing
        RenderHelpers.CreateBrushesAndPens(2, {0, Color.Red.ToArgb, Color.Blue.ToArgb}, brushes, pens)
        Assert.Equal(Color.Blue.ToArgb, brushes(2).Color)
        Assert.Equal(6, brushes(2).Pattern)
    End Sub

    ' A horizontal border histogram whose bars rise from the band's bottom edge (below the plot,
    ' Faces 0) keeps them inside its band, half the bar frame's width from that edge, as the
    ' vertical one does, and draws its base-only frame on that edge.
    <Fact>
    Public Sub HorizontalBorderHistogramBarsStandInTheirBand()
        Dim h As Charting2.BorderHistoType, meta As Charting2.MetaType, symbols As Charting2.SymbolGroupsStructure
        ChartRenderer.InitHistogramDefaults(1, h)
        h.Position = 1 : h.Faces = 0 : h.N = 5 : h.HistoType = 2 : h.NumBars = "5" : h.XMin = 0 : h.XMax = 10
        h.LeftOrTop = 20 : h.Width = 40 : h.Bound1 = 20 : h.Bound2 = 120
        h.ShowPlotFill = 0 : h.ShowHistoFrame = 0 : h.ShowFrameBaseOnly = 1 : h.HistoFrame.Group(0).Style.Width = 8
        h.HistoFill.BrushType = PassFillStyleConstants.pSolid : h.HistoFill.SolidColor = Color.Blue : h.HistoFillTransparency = 0 : h.FillColorSource = 0
        h.PlotFrame.Group(0).Fill.BrushType = PassFillStyleConstants.pSolid : h.PlotFrame.Group(0).Fill.SolidColor = Color.Red
        ReDim symbols.Group(1)
        Using bmp As New Bitmap(140, 140), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            ChartRenderer.DrawHistogram(h, meta, {0, 5, 5, 5, 5, 5}, {0, 1, 2, 3, 4, 5}, {0, 0, 0, 0, 0, 0}, symbols, g)
            Assert.Equal(Color.Blue.ToArgb, bmp.GetPixel(70, 55).ToArgb)
            Assert.Equal(Color.White.ToArgb, bmp.GetPixel(70, 57).ToArgb)
            Assert.Equal(Color.Red.ToArgb, bmp.GetPixel(70, 60).ToArgb)
            Assert.Equal(Color.White.ToArgb, bmp.GetPixel(70, 64).ToArgb)
        End Using
    End Sub

    ' A pooled or stacked border histogram frames no bar in a bin with nothing in it, as the
    ' overlaid one's outline runs along no empty bin: an axis from 0 over values 4 to 6 left the
    ' empty first bin a frame line on the band's base, in both orientations.
    <Fact>
    Public Sub BorderHistogramFramesNoEmptyBin()
        For Each vertHort As Integer In {0, 1}
            Dim h As Charting2.BorderHistoType, meta As Charting2.MetaType, symbols As Charting2.SymbolGroupsStructure
            ChartRenderer.InitHistogramDefaults(vertHort, h)
            h.Position = 0 : h.Faces = 0 : h.N = 5 : h.HistoType = 2 : h.NumBars = "5" : h.XMin = 0 : h.XMax = 10
            h.LeftOrTop = 20 : h.Width = 40 : h.Bound1 = 20 : h.Bound2 = 120
            h.ShowPlotFill = 0 : h.ShowPlotFrame = 0 : h.ShowHistoFill = 0 : h.ShowHistoFrame = 1 : h.LineColorSource = 0
            ReDim symbols.Group(1)
            Using bmp As New Bitmap(140, 140), g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                ChartRenderer.DrawHistogram(h, meta, {0, 4, 5, 5, 5, 6}, {0, 1, 2, 3, 4, 5}, {0, 0, 0, 0, 0, 0}, symbols, g)
                ' Across the first bin (0 to 2) at 1, from the band's edge in.
                Assert.True(Enumerable.Range(0, 140).All(Function(k) If(vertHort = 0, bmp.GetPixel(k, 110), bmp.GetPixel(30, k)).ToArgb = Color.White.ToArgb))
                Assert.False(Enumerable.Range(0, 140).All(Function(k) If(vertHort = 0, bmp.GetPixel(k, 70), bmp.GetPixel(70, k)).ToArgb = Color.White.ToArgb))
            End Using
        Next
    End Sub

    ' A stacked border histogram framed by group draws no frame for a group with nothing in a bin, so the bar below
    ' keeps its own colour at its end (the empty group's frame lay over it in blue), in both orientations.
    <Fact>
    Public Sub StackedBorderHistogramBarEndKeepsItsGroupsFrameOverAnEmptyGroup()
        PlotHelpers.InitializeSymbolTables()
        For Each vertHort As Integer In {0, 1}
            Dim h As Charting2.BorderHistoType, meta As Charting2.MetaType, symbols As Charting2.SymbolGroupsStructure
            ChartRenderer.InitHistogramDefaults(vertHort, h)
            h.N = 4 : h.NumGroups = 2 : h.HistoType = 1 : h.NumBars = "2" : h.XMin = 0 : h.XMax = 10
            h.LeftOrTop = 20 : h.Width = 100 : h.Bound1 = 20 : h.Bound2 = 120
            h.ShowPlotFill = 0 : h.ShowPlotFrame = 0 : h.ShowHistoFill = 0 : h.ShowHistoFrame = 1 : h.LineColorSource = 1
            PlotHelpers.InitLineFormat(0, 0, 0, 1, 3, Color.Black, h.HistoFrame.Group(0))
            ReDim symbols.Group(2)
            symbols.Group(1).Fill.BrushType = 1 : symbols.Group(1).Fill.SolidColor = Color.Red
            symbols.Group(2).Fill.BrushType = 1 : symbols.Group(2).Fill.SolidColor = Color.Blue
            Using bmp As New Bitmap(140, 140), g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                ' Group 1 holds 1, 2 and 8, group 2 only 8: group 2 has nothing in the first bin (0 to 5).
                ChartRenderer.DrawHistogram(h, meta, {0, 1, 2, 8, 8}, {0, 1, 2, 3, 4}, {0, 1, 1, 1, 2}, symbols, g)
                Assert.Equal(Color.Red.ToArgb, If(vertHort = 0, bmp.GetPixel(113, 95), bmp.GetPixel(40, 113)).ToArgb)
            End Using
        Next
    End Sub

    ' An overlaid border histogram (type 0) with its bar frame off (ShowHistoFrame 0, the border
    ' histogram dialog's frame box) draws no outline around its groups' bars, as the stacked and
    ' pooled ones draw none, in both orientations; here with the fill off, it draws nothing.
    <Fact>
    Public Sub OverlaidBorderHistogramKeepsItsFrameOff()
        For Each vertHort As Integer In {0, 1}
            Using bmp As Bitmap = DrawnOverlaidBorderHistogram(vertHort, 2, 0, {0, 1, 1, 1, 2, 2, 2, 2, 2})
                Assert.False(Enumerable.Range(0, 140).Any(Function(x) Enumerable.Range(0, 140).Any(Function(y) bmp.GetPixel(x, y).ToArgb <> Color.White.ToArgb)))
            End Using
        Next
    End Sub

    ' An overlaid border histogram (type 0) of the values 1 to 8 in the given groups, one bar (a bar count of 1) from 0
    ' to 10, 44 pixels wide at 20 over 20 to 120, without fills, its bar frame as given, on 140 by 140 white pixels.
    Private Shared Function DrawnOverlaidBorderHistogram(ByVal vertHort As Integer, ByVal numGroups As Integer, ByVal showHistoFrame As Integer, ByVal groups() As Integer) As Bitmap
        Dim h As Charting2.BorderHistoType, meta As Charting2.MetaType, symbols As Charting2.SymbolGroupsStructure
        ChartRenderer.InitHistogramDefaults(vertHort, h)
        h.N = 8 : h.NumGroups = numGroups : h.HistoType = 0 : h.NumBars = "1" : h.XMin = 0 : h.XMax = 10
        h.LeftOrTop = 20 : h.Width = 44 : h.Bound1 = 20 : h.Bound2 = 120
        h.ShowPlotFill = 0 : h.ShowPlotFrame = 0 : h.ShowHistoFill = 0 : h.ShowHistoFrame = showHistoFrame : h.LineColorSource = 0
        ReDim symbols.Group(numGroups)
        Dim bmp As New Bitmap(140, 140)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            ChartRenderer.DrawHistogram(h, meta, {0, 1, 2, 3, 4, 5, 6, 7, 8}, Enumerable.Range(0, 9).ToArray, groups, symbols, g)
        End Using
        Return bmp
    End Function

    ' A horizontal border histogram's base-only frame line in a red-to-blue gradient runs red to blue
    ' along it, as the vertical one's does (its fill lay across it: a blue and a red stripe).
    <Fact>
    Public Sub HorizontalBorderHistogramsBaseLineGradientRunsAlongIt()
        PlotHelpers.InitializeSymbolTables()
        Dim h As Charting2.BorderHistoType, meta As Charting2.MetaType, symbols As Charting2.SymbolGroupsStructure
        ChartRenderer.InitHistogramDefaults(1, h)
        h.N = 8 : h.NumGroups = 1 : h.HistoType = 0 : h.NumBars = "4" : h.XMin = 0 : h.XMax = 10
        h.LeftOrTop = 20 : h.Width = 44 : h.Bound1 = 20 : h.Bound2 = 120 : h.ShowPlotFrame = 1 : h.ShowFrameBaseOnly = 1
        PlotHelpers.InitLineFormat(0, 0, 0, 0, 7, Color.Red, h.PlotFrame.Group(0))
        GiveRedToBlueGradient(h.PlotFrame.Group(0).Fill)
        ReDim symbols.Group(1)
        Using bmp As New Bitmap(140, 140), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            ChartRenderer.DrawHistogram(h, meta, {0, 1, 2, 3, 4, 5, 6, 7, 8}, Enumerable.Range(0, 9).ToArray, {0, 1, 1, 1, 1, 1, 1, 1, 1}, symbols, g)
            Assert.True(bmp.GetPixel(24, 20).R > 200 AndAlso bmp.GetPixel(116, 20).B > 200)
        End Using
    End Sub

    ' An overlaid border histogram of a single bin (a bar count of 1) closes its bar's outline: the
    ' one bin is also the last, which returns to the base line, in both orientations.
    <Fact>
    Public Sub OverlaidBorderHistogramOfOneBinClosesItsOutline()
        For Each vertHort As Integer In {0, 1}
            Using bmp As Bitmap = DrawnOverlaidBorderHistogram(vertHort, 1, 1, {0, 1, 1, 1, 1, 1, 1, 1, 1})
                ' The side at the bin's upper limit, from the bar's end back to the base.
                Assert.NotEqual(Color.White.ToArgb, If(vertHort = 0, bmp.GetPixel(40, 20), bmp.GetPixel(120, 40)).ToArgb)
            End Using
        Next
    End Sub

    ' A border box plot's median drawn in its group's colour keeps its own line format (here 6
    ' pixels wide), as the fence and box frame do in theirs, in both orientations.
    <Fact>
    Public Sub BoxPlotMedianInGroupColourKeepsItsOwnLine()
        For Each vertHort As Integer In {0, 1}
            Dim box As Charting2.BorderBoxPlotType, meta As Charting2.MetaType, symbols As Charting2.SymbolGroupsStructure
            ChartRenderer.InitBoxPlotDefaults(vertHort, box)
            box.N = 20 : box.NumGroups = 1 : box.XMin = 0 : box.XMax = 100 : box.BoxLeftOrTop = 20 : box.Bound1 = 20 : box.Bound2 = 120
            box.ShowBoxFill = 0 : box.ShowBoxFrame = 0 : box.ShowFence = 0 : box.ShowPlotFill = 0 : box.ShowPlotFrame = 0
            box.Median.Group(0).Style.Width = 6 : box.MedianColorSource = 1
            ReDim symbols.Group(1)
            symbols.Group(1).Fill.BrushType = PassFillStyleConstants.pSolid : symbols.Group(1).Fill.SolidColor = Color.Red
            Dim values(20) As Double, order(20) As Integer, groups(20) As Integer
            For k As Integer = 1 To 20
                values(k) = 40 + k : order(k) = k : groups(k) = 1
            Next
            Using bmp As New Bitmap(140, 140), g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                ChartRenderer.DrawBoxPlot(box, meta, values, order, groups, symbols, g)
                ' The median (50.5) lies across pixel 70; 3 pixels off it is still the line.
                Assert.NotEqual(Color.White.ToArgb, If(vertHort = 0, bmp.GetPixel(29, 67), bmp.GetPixel(67, 29)).ToArgb)
            End Using
        Next
    End Sub

    ' A border box plot marks a mild outlier (135: beyond the whisker, inside the outer fence) also
    ' when a severe one (300) lies beyond it, and the pooled box (group type 1) marks its outliers too.
    <Fact>
    Public Sub BoxPlotMarksMildOutliersBesideSevereOnesAndInThePooledBox()
        Dim sp As Charting2.ScatterPlotType
        SetUpSmallScatterPlot(sp)
        Dim points(22) As Charting2.PlotArrayType
        For k As Integer = 1 To 22
            points(k).X = "1" : points(k).Y = CStr(If(k <= 20, 99 + k, If(k = 21, 135, 300))) : points(k).Group = 1
        Next
        sp.PD.N = 22
        For Each groupType As Integer In {0, 1}
            ChartRenderer.InitBoxPlotDefaults(0, sp.BorderBoxVert)
            sp.BorderBoxVert.Active = 1 : sp.BorderBoxVert.GroupType = groupType
            sp.BorderBoxVert.ShowBoxFill = 0 : sp.BorderBoxVert.ShowFence = 0 : sp.BorderBoxVert.ShowPlotFill = 0
            sp.BorderBoxVert.ShowOutliers = 1 : sp.BorderBoxVert.OutColor = Color.Red.ToArgb : sp.BorderBoxVert.OutSize = 4
            sp.BorderBoxVert.BoxLeftOrTop = 10 : sp.BorderBoxVert.BoxWidth = 18
            sp.AxisLeft.Scale = 1 : sp.Meta.YMin = 0 : sp.Meta.YMax = 400 : sp.Meta.AxisTop = 0 : sp.Meta.AxisBottom = 400
            Using bmp As New Bitmap(40, 420), g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                ChartRenderer.DrawScatterPlot(sp, points, g)
                Assert.Equal(Color.Red.ToArgb, bmp.GetPixel(19, 400 - 135).ToArgb)
            End Using
        Next
    End Sub

    ' A border box plot by groups leaves the place of a group with no points in the plot (its rows all
    ' outside the axis limits) empty, both ways: its flat box stood at value 0, outside an axis from 2.
    <Fact>
    Public Sub BoxPlotOfAnEmptyGroupIsNotDrawn()
        For Each vertHort As Integer In {0, 1}
            Dim box As Charting2.BorderBoxPlotType, meta As Charting2.MetaType, symbols As Charting2.SymbolGroupsStructure
            ChartRenderer.InitBoxPlotDefaults(vertHort, box)
            box.N = 5 : box.NumGroups = 2 : box.XMin = 2 : box.XMax = 10 : box.BoxLeftOrTop = 20 : box.Bound1 = 40 : box.Bound2 = 140
            ReDim symbols.Group(2)
            Using bmp As New Bitmap(180, 180), g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                ChartRenderer.DrawBoxPlot(box, meta, {0, 4, 5, 6, 7, 8}, {0, 1, 2, 3, 4, 5}, {0, 2, 2, 2, 2, 2}, symbols, g)
                Assert.Equal(Color.White.ToArgb, If(vertHort = 0, bmp.GetPixel(29, 165), bmp.GetPixel(15, 29)).ToArgb)
            End Using
        Next
    End Sub

    ' Border box plots mark severe outliers outside the box, both ways. Tied values (1, six 2s, 3: both quartiles 2, so
    ' an interquartile range of 0 puts every fence on 2, where the whiskers end) mark 1 and 3 and not the 2s of the box.
    ' With the outer fence set below the inner one (0.5 and 1.5 times the interquartile range), a value past the outer
    ' fence but inside the whisker is still marked: 1 of 1, 4 ... 6 (quartiles 3.25 and 5.625, outer fence 2.06,
    ' whisker to 1).
    <Fact>
    Public Sub BoxPlotMarksSevereOutliersOutsideTheBox()
        For Each vertHort As Integer In {0, 1}
            Using bmp As Bitmap = DrawnSevereOutliers(vertHort, {0, 1, 2, 2, 2, 2, 2, 2, 3})
                ' 3 stands at y 110 (x 70 lying), 2 at y 120 (x 60).
                Assert.Equal(Color.Blue.ToArgb, If(vertHort = 0, bmp.GetPixel(28, 110), bmp.GetPixel(70, 28)).ToArgb)
                Assert.NotEqual(Color.Blue.ToArgb, If(vertHort = 0, bmp.GetPixel(28, 120), bmp.GetPixel(59, 28)).ToArgb)
            End Using
            Using bmp As Bitmap = DrawnSevereOutliers(vertHort, {0, 1, 4, 4.5, 5, 5.5, 6}, {1.5, 0.5})
                ' 1 stands at y 130 (x 50 lying).
                Assert.Equal(Color.Blue.ToArgb, If(vertHort = 0, bmp.GetPixel(28, 130), bmp.GetPixel(50, 28)).ToArgb)
            End Using
        Next
    End Sub

    ''' <summary>A border box plot of one group, values(1 ...), its severe outliers marked blue, with the inner and outer
    ''' fences' multipliers given or left at the defaults.</summary>
    Private Shared Function DrawnSevereOutliers(ByVal vertHort As Integer, ByVal values() As Double, Optional ByVal fences() As Double = Nothing) As Bitmap
        Dim box As Charting2.BorderBoxPlotType, meta As Charting2.MetaType, symbols As Charting2.SymbolGroupsStructure
        Dim n As Integer = values.Length - 1
        ChartRenderer.InitBoxPlotDefaults(vertHort, box)
        box.N = n : box.NumGroups = 1 : box.GroupType = 1 : box.XMin = 0 : box.XMax = 10 : box.BoxLeftOrTop = 20 : box.Bound1 = 40 : box.Bound2 = 140
        If fences IsNot Nothing Then box.MultInnerFence = fences(0) : box.MultOuterFence = fences(1)
        box.ShowOutliersSev = 1 : box.OutColorSev = Color.Blue.ToArgb : box.OutSizeSev = 4
        ReDim symbols.Group(1)
        Dim bmp As New Bitmap(180, 180)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            ChartRenderer.DrawBoxPlot(box, meta, values, Enumerable.Range(0, n + 1).ToArray(), New Integer(n) {}, symbols, g)
        End Using
        Return bmp
    End Function

    ' A box plot's value on a fence written in decimals stays on its side, as the same value times
    ' ten does: 2.6 on the inner fence (1.4 + 1.5 * 0.8 came out 2.5999999999999996) ends the
    ' whisker, and 0.4 on the outer fence of 0.4, 2.5 ... 3.3 is a severe outlier.
    <Fact>
    Public Sub BoxPlotValuesOnDecimalFencesStayOnTheirSide()
        Dim box As Charting2.BorderBoxPlotType, summary(0) As Charting2.FiveNumberSummaryType
        box.GroupType = 1
        For Each values As Double() In {New Double() {0, 0.1, 0.3, 0.6, 0.6, 0.6, 0.7, 0.9, 1.1, 1.4, 2.6, 3.7}, New Double() {0, 0.4, 2.5, 2.5, 2.7, 2.8, 3.2, 3.3}}
            box.N = values.Length - 1
            summary(0).Percentile = 1 : summary(0).InnerFence = 1.5 : summary(0).OuterFence = 3
            ChartRenderer.ComputeFiveNumberSummary(box, values, Enumerable.Range(0, values.Length).ToArray(), New Integer(box.N) {}, summary)
            If box.N = 11 Then Assert.Equal(2.6, summary(0).UpperAdjacent) Else Assert.True(0.4 <= summary(0).LowerSevere)
        Next
    End Sub

    ' A one-group histogram of five rows (values(1) to values(5)) with the default styles and histogram defaults.
    Private Shared Sub SetUpOneGroupHistogram(ByRef plotIn As Charting2.ScatterPlotInType, ByRef histogram As HistogramLayout.HistogramType, ByVal values() As String)
        plotIn.SPL.NumGroups = 1 : plotIn.SPL.NumRows = 5 : plotIn.SPL.GroupName = {"", "a"}
        plotIn.SPL.MetaFileName = IO.Path.Combine(IO.Path.GetTempPath(), "histogram-" & Guid.NewGuid().ToString("N") & ".emf")
        ReDim plotIn.XYData(5)
        For k As Integer = 1 To 5
            plotIn.XYData(k).X = values(k) : plotIn.XYData(k).Group = 1
        Next
        PlotParameterReader.ApplyDefaultStyles()
        HistogramLayout.ApplyHistogramDefaults(0, histogram)
    End Sub

    ' A one-group histogram of the Likert scale 1 2 2 4 5 with the default styles and bottom-axis minimum and maximum
    ' lines at 0 and 7, which put the axis from 0 to 7 while the ticks' set-up leaves the axis record at 0.5 to 5.5.
    Private Shared Sub SetUpLikertHistogramWithLinesAtZeroAndSeven(ByRef plotIn As Charting2.ScatterPlotInType, ByRef histogram As HistogramLayout.HistogramType)
        SetUpOneGroupHistogram(plotIn, histogram, {"", "1", "2", "2", "4", "5"})
        histogram.HP.HistoScale = 0 : histogram.AxisLeft.Ref.MinHold = ""
        histogram.AxisBottom.Ref.MinLineStr = "0" : histogram.AxisTop.Ref.MinLineStr = "0"
        histogram.AxisBottom.Ref.MaxLineStr = "7" : histogram.AxisTop.Ref.MaxLineStr = "7"
    End Sub

    ' A one-group scatter plot with the default styles whose axes map 0 to 10 onto pixels 10 to 110 both ways (the
    ' plot record is handed by reference: Mono refuses value arguments of its size).
    Private Shared Sub SetUpSmallScatterPlot(ByRef sp As Charting2.ScatterPlotType)
        PlotHelpers.InitializeSymbolTables()
        PlotParameterReader.ApplyDefaultStyles()
        PlotHelpers.ApplyDefaults(sp)
        sp.PD.NumGroups = 1
        sp.Meta.AxisLeft = 10 : sp.Meta.AxisRight = 110 : sp.Meta.AxisTop = 10 : sp.Meta.AxisBottom = 110
        PlotLayoutHelpers.ComputeLinearFit(0, 10, 10, 110, sp.Meta.InterceptX, sp.Meta.SlopeX)
        PlotLayoutHelpers.ComputeLinearFit(0, 10, 110, 10, sp.Meta.InterceptY, sp.Meta.SlopeY)
        sp.Meta.XMax = 10 : sp.Meta.YMax = 10
    End Sub

    ' The data box of the drawing tests: 10 to 110 pixels both ways, over 0 to xMax on the bottom axis and 0 to yMax
    ' on the left.
    Private Function PlotBox(ByVal xMax As Double, ByVal yMax As Double) As Charting2.MetaType
        Dim meta As Charting2.MetaType
        meta.AxisLeft = 10 : meta.AxisRight = 110 : meta.AxisTop = 10 : meta.AxisBottom = 110
        meta.XMin = 0 : meta.XMax = xMax : meta.YMin = 0 : meta.YMax = yMax
        Return meta
    End Function

    ' A density trace of count points at 5 spread evenly over 0 to 10, drawn by HistogramLayout.DrawDensityTrace in PlotBox(10,
    ' 10) in a black line 2 pixels wide of the given end arrow and pattern, on a white picture 120 high and width wide.
    Private Function DrawnDensityTrace(ByVal count As Integer, ByVal endArrow As Integer, ByVal pattern As Integer, ByVal width As Integer) As Bitmap
        PlotParameterReader.InitializeMarkers()
        Dim histo As HistogramLayout.HistoParmsType, trace As Charting2.DensityTraceType, curve As HistogramLayout.LineFillType
        trace.TraceDone = 1 : trace.NumDensities = count
        ReDim trace.XY(0, count)
        For k As Integer = 1 To count
            trace.XY(0, k).Values = (k - 1) * 10 / (count - 1) : trace.XY(0, k).Partner = 5
        Next
        curve.ActiveLine = 1
        ReDim curve.Line.Group(0)
        PlotHelpers.InitLineFormat(0, 0, endArrow, pattern, 2, Color.Black, curve.Line.Group(0))
        Dim bmp As New Bitmap(width, 120)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            HistogramLayout.DrawDensityTrace(curve, histo, PlotBox(10, 10), trace, g)
        End Using
        Return bmp
    End Function

    ' A histogram's bars drawn by HistogramLayout.DrawHistogram on a white 120 by 120 picture in PlotBox(10, yMax).
    Private Function DrawnHistogram(ByVal histo As HistogramLayout.HistoParmsType, ByVal yMax As Double, ByVal symbols As Charting2.SymbolGroupsStructure) As Bitmap
        Dim bmp As New Bitmap(120, 120)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            HistogramLayout.DrawHistogram(histo, PlotBox(10, yMax), Nothing, Nothing, Nothing, symbols, g)
        End Using
        Return bmp
    End Function

    ' In the simplified mode the start switches on (ModeSwitch), the default drawing order of a scatter plot draws
    ' the axis titles, puts the grid lines under the axis lines and the legend over the rest, as the histogram's
    ' steps of the same numbers do (the axis titles were left out, a grid line was drawn over the bottom axis line
    ' and the legend under the grid and the points).
    <Fact>
    Public Sub SimplifiedScatterPlotDrawsAxisTitlesWithGridsUnderAxesAndLegendLast()
        Dim mode As AppGlobals.SwitchState = AppGlobals.ModeSwitch
        Try
            AppGlobals.ModeSwitch = AppGlobals.SwitchState.On
            Dim sp As Charting2.ScatterPlotType, last As Integer, indexes() As Integer = Nothing
            PlotHelpers.InitializeSymbolTables()
            PlotParameterReader.ApplyDefaultStyles()
            PlotHelpers.ApplyDefaults(sp)
            AxisTextDrawing.SelectIndexes(last, indexes)
            Dim steps As List(Of Integer) = sp.Order.Select(Function(o) indexes(o)).ToList()
            Assert.Contains(CInt(TotalFunctions.Axis_Annotation_Text), steps)
            Assert.True(steps.IndexOf(TotalFunctions.Axis_Left_Major_Grid_Lines) < steps.IndexOf(TotalFunctions.Axis_Line))
            Assert.Equal(CInt(TotalFunctions.Box), steps.Last())
        Finally
            AppGlobals.ModeSwitch = mode
        End Try
    End Sub

    ' Sample data drawn between two limits (AxisTextDrawing.ComputeAxisStep, as BuildScatterPlotData draws the
    ' editor's points) stays between them also when the first limit is the larger one.
    <Fact>
    Public Sub SampleValueStaysBetweenLimitsGivenLargerFirst()
        For k As Integer = 1 To 20
            Assert.InRange(CDbl(AxisTextDrawing.ComputeAxisStep(10, 4, False)), 4.0, 10.0)
        Next
    End Sub

    ' A line button's preset grid (PlotHelpers.ConfigureButtonMode, both overloads) lays the line presets' blocks
    ' back to back over their own counts, and the line-cap grids (ConfigureNumberedMenu, ConfigureDropDownButton) draw
    ' their 41 caps into their 41 buttons and no more.
    <Fact>
    Public Sub LinePresetAndCapGridsDrawEachBlockIntoItsOwnButtons()
        Dim savedColumns = AppGlobals.ColumnSettings, savedChart = AppGlobals.ChartSettings
        Try
            PlotParameterReader.InitializeMarkers()
            PlotParameterReader.DrawLegend()
            PlotParameterReader.InitializeFills()
            AppGlobals.ColumnSettings.PrimaryCount = 50
            Dim splitButton As New Controls.SplitButton, dropDown As New Controls.DropDownButton
            PlotHelpers.ConfigureButtonMode(0, splitButton)
            PlotHelpers.ConfigureButtonMode(0, dropDown)
            For Each grid In {splitButton.DDWT, dropDown.DDWT}
                Assert.Equal(Enumerable.Range(1, 90), Enumerable.Range(1, 100).Where(Function(i) grid.B(i).Image IsNot Nothing))
            Next
            Dim capButton As New Controls.DropDownButton
            PlotHelpers.ConfigureNumberedMenu(capButton)
            Dim endCapButton As New Controls.DropDownButton
            PlotHelpers.ConfigureDropDownButton(endCapButton)
            For Each grid In {capButton.DDWT, endCapButton.DDWT}
                Assert.Equal(Enumerable.Range(1, 41), Enumerable.Range(0, grid.B.Length).Where(Function(i) grid.B(i).Image IsNot Nothing))
            Next
        Finally
            AppGlobals.ColumnSettings = savedColumns
            AppGlobals.ChartSettings = savedChart
        End Try
    End Sub

End Class
