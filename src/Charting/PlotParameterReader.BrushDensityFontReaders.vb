' Reads chart settings records back from delimited text into ChartStructures values, with one
' reader per record kind. Each reader splits its text on a marker made of its tag name in angle
' brackets. The count that comes back picks the path: too few parts resets the record to fixed
' defaults, otherwise fields are read in a fixed order from part 1 onward, so part 0 is never
' read. Nested records are handed to other readers or parsers, such as ReadBrushSettings, each
' taking one part as its whole input. The record is passed ByRef and updated in place.
Option Strict Off
Option Explicit On
Namespace Charting
Partial Module PlotParameterReader

	''' <summary>
	''' Reads a border histogram record: frames, frame ends and fills go to ParseLineGroups,
	''' ParseLineAddEnds and ReadFillSettings, while plain numbers and flags are read directly.
	''' </summary>
	Public Sub ReadBorderHistoSettings(ByRef text As String, ByRef value As ChartStructures.BorderHistoType)
		Dim parts() As String
		Dim count As Integer
		Dim index As Integer
		' parts starts as a one-element array holding a resource string before it is passed to
		' SplitByString; only the returned count decides which path follows.
		Dim seed() As String = New String(0) {}
		seed(0) = StringTable5.GetResourceId(2779)
		parts = seed
		Dim tagName As String = "BorderHisto"
		' Each reader builds its marker from its own tag name, which keeps the markers of
		' different record kinds distinct.
		Dim separator As String = "<" & tagName & ">"
		count = TextUtilities.SplitByString(text, separator, parts)
		' Twenty-four parts or fewer means the text is too short; the whole record is reset through
		' InitHistogramDefaults and nothing is read from it.
		If count <= 24 Then
			Call ChartRenderer.InitHistogramDefaults(1, value)
			Exit Sub
		End If
		' index is bumped before every read, so the first field comes from parts(1). The order of
		' the reads below fixes the order of fields in the text, and inserting or removing one
		' read shifts every later field.
		index = 0
		index += 1
		' Numeric fields go through ParseDoubleOrZero and then CInt, which rounds half to even
		' (2.5 gives 2, 3.5 gives 4) and throws OverflowException outside the Integer range.
		value.Version = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.Active = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.Faces = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.FillColorSource = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.LineColorSource = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		' The histogram frame and its add-ends come from two separate parts; each nested parser
		' sees only its own part.
		ParseLineGroups(parts(index), value.HistoFrame)
		index += 1
		ParseLineAddEnds(parts(index), value.HistoFrameAddEnds)
		index += 1
		ReadFillSettings(parts(index), value.HistoFill)
		index += 1
		value.HistoFillTransparency = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.HistoType = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.MarginInside = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.MarginOutside = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		' NumBars is assigned the raw part text with no numeric parsing, unlike the fields around
		' it.
		value.NumBars = parts(index)
		index += 1
		ParseLineGroups(parts(index), value.PlotFrame)
		index += 1
		ParseLineAddEnds(parts(index), value.PlotFrameAddEnds)
		index += 1
		ReadFillSettings(parts(index), value.PlotFill)
		index += 1
		value.PlotFillTransparency = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.Position = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.ShowFrameBaseOnly = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.ShowHistoFrame = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.ShowHistoFill = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.ShowPlotFrame = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.ShowPlotFill = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.VertHort = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		' Width is the twenty-fourth field; any parts after it are left unread.
		value.Width = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
	End Sub
	''' <summary>
	''' Reads a brush record of five fields: version, brush kind, colour as an integer, colour as a
	''' Color value, and pattern.
	''' </summary>
	Public Sub ReadBrushSettings(ByRef text As String, ByRef value As ChartStructures.BrushType)
		Dim parts() As String
		Dim count As Integer
		Dim index As Integer
		Dim seed() As String = New String(0) {}
		seed(0) = StringTable5.GetResourceId(2779)
		parts = seed
		Dim tagName As String = "Brush"
		Dim separator As String = "<" & tagName & ">"
		count = TextUtilities.SplitByString(text, separator, parts)
		' On the short path black is written both as an ARGB integer in Color and as a Color in
		' ColorX, so the two agree. On the parsed path they come from separate parts and can
		' differ.
		If count <= 4 Then
			value.Version = 0
			value.Brush = 0
			value.Color = Color.Black.ToArgb()
			value.ColorX = Color.FromArgb(Color.Black.ToArgb())
			value.Pattern = 0
			Exit Sub
		End If
		index = 0
		index += 1
		value.Version = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.Brush = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.Color = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.ColorX = Color.FromArgb(CInt(RenderHelpers.ParseDoubleOrZero(parts(index))))
		index += 1
		value.Pattern = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
	End Sub
	Public Sub ReadDataLimitsSettings(ByRef text As String, ByRef value As ChartStructures.DataLimitsType)
		Dim parts() As String
		Dim count As Integer
		Dim index As Integer
		Dim seed() As String = New String(0) {}
		seed(0) = StringTable5.GetResourceId(2779)
		parts = seed
		Dim tagName As String = "DataLimits"
		Dim separator As String = "<" & tagName & ">"
		count = TextUtilities.SplitByString(text, separator, parts)
		' The fallback is three groups of 20 points on a 0 to 100 range for both axes, with both
		' integer-only flags off.
		If count <= 8 Then
			value.Version = 0
			value.NumGroups = 3
			value.NumPointsPerGroup = 20
			value.XMin = 0.0
			value.XMax = 100.0
			value.XIntsOnly = 0
			value.YMin = 0.0
			value.YMax = 100.0
			value.YIntsOnly = 0
			Exit Sub
		End If
		index = 0
		index += 1
		value.Version = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.NumGroups = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.NumPointsPerGroup = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		' Axis limits keep the full double, while counts and flags are rounded through CInt.
		value.XMin = RenderHelpers.ParseDoubleOrZero(parts(index))
		index += 1
		value.XMax = RenderHelpers.ParseDoubleOrZero(parts(index))
		index += 1
		value.XIntsOnly = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.YMin = RenderHelpers.ParseDoubleOrZero(parts(index))
		index += 1
		value.YMax = RenderHelpers.ParseDoubleOrZero(parts(index))
		index += 1
		value.YIntsOnly = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
	End Sub
	Public Sub ReadDataTickmarkSettings(ByRef text As String, ByRef value As ChartStructures.DataTickmarkStructure)
		Dim parts() As String
		Dim count As Integer
		Dim index As Integer
		Dim seed() As String = New String(0) {}
		seed(0) = StringTable5.GetResourceId(2779)
		parts = seed
		Dim tagName As String = "DataTickmark"
		Dim separator As String = "<" & tagName & ">"
		count = TextUtilities.SplitByString(text, separator, parts)
		' On the short path the tick record is filled by passing a resource string to
		' ParseTickmark, so its defaults are whatever ParseTickmark derives from that string
		' rather than values set here.
		If count <= 2 Then
			value.Version = 0
			value.Active = 0
			Dim defaultSettings As String = StringTable5.GetResourceId(80413)
			ParseTickmark(defaultSettings, value.Tick)
			Exit Sub
		End If
		index = 0
		index += 1
		value.Version = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.Active = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		' The whole tick record comes from the single third field.
		ParseTickmark(parts(index), value.Tick)
	End Sub
	Public Sub ReadDensityTraceSettings(ByRef text As String, ByRef value As ChartStructures.DensityTraceType)
		Dim parts() As String
		Dim count As Integer
		Dim index As Integer
		Dim seed() As String = New String(0) {}
		seed(0) = StringTable5.GetResourceId(2779)
		parts = seed
		Dim tagName As String = "DensityTrace"
		Dim separator As String = "<" & tagName & ">"
		count = TextUtilities.SplitByString(text, separator, parts)
		' BarWidth gets its defaults by feeding a resource string to DeserializeBarWidth. The
		' scalars get fixed values, such as 10 densities at 5 percent with a width of 1.0.
		If count <= 8 Then
			value.Version = 0
			Dim defaultSettings As String = StringTable5.GetResourceId(80413)
			DeserializeBarWidth(defaultSettings, value.BarWidth)
			value.DensityPercent = 5.0
			value.DSum = 0.0
			value.MaxDensity = 5.0
			value.NumDensities = 10
			value.TraceDone = 0
			value.Type = 0
			value.Wide = 1.0
			Exit Sub
		End If
		index = 0
		index += 1
		value.Version = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		' The nested bar width record occupies the second field, so every scalar after it starts
		' at part 3.
		DeserializeBarWidth(parts(index), value.BarWidth)
		index += 1
		value.DensityPercent = RenderHelpers.ParseDoubleOrZero(parts(index))
		index += 1
		value.DSum = RenderHelpers.ParseDoubleOrZero(parts(index))
		index += 1
		value.MaxDensity = RenderHelpers.ParseDoubleOrZero(parts(index))
		index += 1
		value.NumDensities = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.TraceDone = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.Type = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.Wide = RenderHelpers.ParseDoubleOrZero(parts(index))
	End Sub
	Public Sub ReadDotPlotSettings(ByRef text As String, ByRef value As ChartStructures.DotPlotType)
		Dim parts() As String
		Dim count As Integer
		Dim index As Integer
		Dim seed() As String = New String(0) {}
		seed(0) = StringTable5.GetResourceId(2779)
		parts = seed
		Dim tagName As String = "DotPlot"
		Dim separator As String = "<" & tagName & ">"
		count = TextUtilities.SplitByString(text, separator, parts)
		' Each nested member (bar width, brush, dot, dot symbol, fill, pen) is reset by fetching
		' the same resource string and passing it to its reader, so each nested reader picks its
		' own path from that string. ReadBrushSettings, for example, falls back to black when the
		' string splits into four or fewer parts.
		If count <= 22 Then
			value.Version = 0
			value.Active = 0
			Dim defaultSettings As String = StringTable5.GetResourceId(80413)
			DeserializeBarWidth(defaultSettings, value.BarWidth)
			value.BorderColor = 0
			value.Bottom = 0
			value.BoxWidth = 0
			defaultSettings = StringTable5.GetResourceId(80413)
			ReadBrushSettings(defaultSettings, value.Brsh)
			value.DotSize = 0
			defaultSettings = StringTable5.GetResourceId(80413)
			ParseSymbolType(defaultSettings, value.Dot)
			defaultSettings = StringTable5.GetResourceId(80413)
			ReadSymbolSettings(defaultSettings, value.DotSym)
			value.DotColor = 0
			value.Factor1 = 0.0
			value.Factor2 = 0.0
			defaultSettings = StringTable5.GetResourceId(80413)
			ReadFillSettings(defaultSettings, value.Fill)
			value.LeftEdge = 0
			value.LineWidth = 0
			value.N = 0
			value.Orientation = 0
			defaultSettings = StringTable5.GetResourceId(80413)
			ParsePen(defaultSettings, value.PN)
			value.Position = 0
			value.RightEdge = 0
			value.Top = 0
			value.Type = 0
			Exit Sub
		End If
		index = 0
		index += 1
		' Twenty-three fields follow in order, six of them nested records that each take exactly
		' one part.
		value.Version = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.Active = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		DeserializeBarWidth(parts(index), value.BarWidth)
		index += 1
		value.BorderColor = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.Bottom = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.BoxWidth = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		' ReadBrushSettings splits only this one part on its own brush marker, so the brush's
		' inner fields do not shift the dot plot fields after it.
		ReadBrushSettings(parts(index), value.Brsh)
		index += 1
		value.DotSize = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		ParseSymbolType(parts(index), value.Dot)
		index += 1
		ReadSymbolSettings(parts(index), value.DotSym)
		index += 1
		value.DotColor = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		' The two factors keep full double precision; all other scalars here are rounded through
		' CInt.
		value.Factor1 = RenderHelpers.ParseDoubleOrZero(parts(index))
		index += 1
		value.Factor2 = RenderHelpers.ParseDoubleOrZero(parts(index))
		index += 1
		ReadFillSettings(parts(index), value.Fill)
		index += 1
		value.LeftEdge = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.LineWidth = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.N = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.Orientation = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		ParsePen(parts(index), value.PN)
		index += 1
		value.Position = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.RightEdge = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.Top = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.Type = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
	End Sub
	Public Sub ReadFiveNumberSummarySettings(ByRef text As String, ByRef value As ChartStructures.FiveNumberSummaryType)
		Dim parts() As String
		Dim count As Integer
		Dim index As Integer
		Dim seed() As String = New String(0) {}
		seed(0) = StringTable5.GetResourceId(2779)
		parts = seed
		Dim tagName As String = "FiveNumberSummary"
		Dim separator As String = "<" & tagName & ">"
		count = TextUtilities.SplitByString(text, separator, parts)
		' Apart from Version and Percentile, every field is a double and falls back to 0.0.
		If count <= 8 Then
			value.Version = 0
			value.OuterFence = 0.0
			value.InnerFence = 0.0
			value.Percentile = 0
			value.UpperAdjacent = 0.0
			value.Q75 = 0.0
			value.Q50 = 0.0
			value.Q25 = 0.0
			value.LowerAdjacent = 0.0
			Exit Sub
		End If
		index = 0
		index += 1
		value.Version = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		' Fields are read from the outer fence inward, then Percentile, then upper adjacent, Q75,
		' Q50, Q25 and lower adjacent, and the text must follow this order.
		value.OuterFence = RenderHelpers.ParseDoubleOrZero(parts(index))
		index += 1
		value.InnerFence = RenderHelpers.ParseDoubleOrZero(parts(index))
		index += 1
		value.Percentile = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.UpperAdjacent = RenderHelpers.ParseDoubleOrZero(parts(index))
		index += 1
		value.Q75 = RenderHelpers.ParseDoubleOrZero(parts(index))
		index += 1
		value.Q50 = RenderHelpers.ParseDoubleOrZero(parts(index))
		index += 1
		value.Q25 = RenderHelpers.ParseDoubleOrZero(parts(index))
		index += 1
		value.LowerAdjacent = RenderHelpers.ParseDoubleOrZero(parts(index))
	End Sub
	Public Sub ReadFontSettings(ByRef text As String, ByRef value As ChartStructures.FontType)
		Dim parts() As String
		Dim count As Integer
		Dim index As Integer
		Dim seed() As String = New String(0) {}
		seed(0) = StringTable5.GetResourceId(2779)
		parts = seed
		Dim tagName As String = "Font"
		Dim separator As String = "<" & tagName & ">"
		count = TextUtilities.SplitByString(text, separator, parts)
		' All nine fields are needed to leave the defaults. The reads below then assume all nine
		' fields are present.
		If count <= 8 Then
			value.Version = 0
			value.Angle = 0
			value.Bold = 0
			' The default face name comes from the resource table; Size 10 is the only nonzero
			' numeric default.
			value.FontName = StringTable5.GetResourceId(28276)
			value.ScreenFontNumber = 0
			value.PrinterFontNumber = 0
			value.Italics = 0
			value.Size = 10
			value.Underline = 0
			Exit Sub
		End If
		index = 0
		index += 1
		value.Version = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.Angle = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.Bold = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		' FontName is kept as raw text, exactly as it appears between markers, with no trimming or
		' parsing.
		value.FontName = parts(index)
		index += 1
		value.ScreenFontNumber = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.PrinterFontNumber = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.Italics = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.Size = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.Underline = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
	End Sub
	''' <summary>
	''' Reads a gradient as a version, a stop count N and then N position and colour pairs.
	''' </summary>
	Public Sub ReadGradientSettings(ByRef text As String, ByRef value As ChartStructures.GradientStructure)
		Dim parts() As String
		Dim count As Integer
		Dim index As Integer
		Dim firstStop As Integer
		Dim lastStop As Integer
		Dim stopIndex As Integer
		Dim seed() As String = New String(0) {}
		seed(0) = StringTable5.GetResourceId(2779)
		parts = seed
		Dim tagName As String = "Gradient"
		Dim separator As String = "<" & tagName & ">"
		count = TextUtilities.SplitByString(text, separator, parts)
		' With no part after the leading one there is neither a version nor a stop count, so
		' SetColorToWhiteStops fills the gradient using white.
		If count <= 1 Then
			Call PlotHelpers.SetColorToWhiteStops(value, Color.White)
			Exit Sub
		End If
		index = 0
		index += 1
		value.Version = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		index += 1
		value.N = CInt(RenderHelpers.ParseDoubleOrZero(parts(index)))
		' N must be at least 1 and small enough that every stop has two parts after index 2.
		' Example: UBound(parts) = 8 allows (8 - 2) \ 2 = 3 stops, read from parts 3 to 8, while N
		' = 4 or N = 0 falls back to white stops.
		If value.N < 1 OrElse value.N > (UBound(parts) - index) \ 2 Then
			Call PlotHelpers.SetColorToWhiteStops(value, Color.White)
			Exit Sub
		End If
		' ReDim without Preserve discards the previous stops and sizes each array 0 to N. Slot 0
		' stays unused because the loop fills 1 to N.
		ReDim value.Position(value.N)
		ReDim value.Color(value.N)
		firstStop = 1
		lastStop = value.N
		For stopIndex = firstStop To lastStop
			index += 1
			' Each stop is a position narrowed to Single, followed by an ARGB colour integer, so
			' the parts alternate between position and colour.
			value.Position(stopIndex) = CSng(RenderHelpers.ParseDoubleOrZero(parts(index)))
			index += 1
			value.Color(stopIndex) = Color.FromArgb(CInt(RenderHelpers.ParseDoubleOrZero(parts(index))))
		Next
	End Sub
End Module
End Namespace
