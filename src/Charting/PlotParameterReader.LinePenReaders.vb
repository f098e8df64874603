' Reads comma-separated plot settings text into line-group, line-format, end-extension, line,
' text-line, pen and percentile structures, with one parser per structure. Each parser splits its
' input after a fixed tag and checks the field count. If there are too few fields, it fills the
' target with fixed defaults and returns; otherwise it reads fields in a set order starting at
' parts(1). Composite parsers hand single fields to nested parsers: ParseLineGroups passes fields
' to ParseLineFormat, ParseLine and ParseLineText pass them to ParseLineGroups and
' ParseLineAddEnds, ParseLine also uses ParsePen, and ParsePercentile uses ParseLine. Each field
' is found only by its position, so the field order in the text is what ties the structures
' together.
Option Strict Off
Option Explicit On
Namespace Charting
Partial Module PlotParameterReader
	''' <summary>
	''' Reads the version, active flag, group count and display orientation, then one line format
	''' field per group. With three fields or fewer, the whole structure falls back to light gray
	''' defaults.
	''' </summary>
	Public Sub ParseLineGroups(ByRef data As String, ByRef target As LineGroupsStructure)
		
		Dim separators(0) As String
		Dim parts() As String
		Dim count, index, groupIndex As Integer
		
		
		separators(0) = ","
		' The one-element comma array is handed to SplitByString as parts. Reading begins at
		' parts(1), so parts(0) is never taken as a field.
		parts = separators
		count = TextUtilities.SplitByString(data, "LineGroups,", parts)
		If count <= 3 Then
			PlotHelpers.InitGroupsWithColor(100, 2, 0, 0, 0, 1, System.Drawing.Color.LightGray, target)
			Exit Sub
		End If
		index = 0
		
		index = index + 1
		target.Version = RenderHelpers.ParseDoubleOrZero(parts(index))
		index = index + 1
		target.Active = RenderHelpers.ParseDoubleOrZero(parts(index))
		
		index = index + 1
		target.NumGroups = RenderHelpers.ParseDoubleOrZero(parts(index))
		' A stored count of 1 is folded to 0. The array and the loop run from 0 to NumGroups
		' inclusive, so 0 already yields one group and 1 would yield two.
		If target.NumGroups = 1 Then
			target.NumGroups = 0
		End If
		' Here index is 3, the orientation sits at parts(4) and groups occupy parts(5) through
		' parts(5 + NumGroups), so this cap keeps the last read at UBound(parts). For example,
		' UBound 10 with a stated count of 9 is cut to 5, and groups are read from parts(5) to
		' parts(10).
		If target.NumGroups > UBound(parts) - index - 2 Then
			target.NumGroups = UBound(parts) - index - 2
		End If
		' A negative count, whether from the data or from a short array, is raised to 0 so that
		' ReDim and the loop still produce one group.
		If target.NumGroups < 0 Then
			target.NumGroups = 0
		End If
		
		ReDim target.Group(target.NumGroups)
		index = index + 1
		target.DisplayOrientation = RenderHelpers.ParseDoubleOrZero(parts(index))
		For groupIndex = 0 To target.NumGroups
			' index advances before the call, so a group whose parse throws still uses up its
			' field. Only that group falls back to light gray, and the remaining groups keep
			' reading from the correct positions.
			Try 
				index = index + 1
				ParseLineFormat(parts(index), target.Group(groupIndex))
			Catch ex As Exception
				PlotHelpers.InitLineFormat(0, 0, 0, 0, 1, System.Drawing.Color.LightGray, target.Group(groupIndex))
			End Try
		Next 
	End Sub
	Public Sub ParseLineAddEnds(ByRef data As String, ByRef target As LineAddEndsType)
		
		Dim separators(0) As String
		Dim parts() As String
		Dim count, index As Integer
		
		separators(0) = ","
		parts = separators
		count = TextUtilities.SplitByString(data, "LineAddEnds,", parts)
		' With too few fields, all four values are zeroed. Otherwise they are read in the fixed
		' order version, active, start, end.
		If count <= 3 Then
			target.Version = 0
			target.Active = 0
			target.AddToStart = 0
			target.AddToEnd = 0
			Exit Sub
		End If
		index = 0
		
		index = index + 1
		target.Version = RenderHelpers.ParseDoubleOrZero(parts(index))
		index = index + 1
		target.Active = RenderHelpers.ParseDoubleOrZero(parts(index))
		index = index + 1
		target.AddToStart = RenderHelpers.ParseDoubleOrZero(parts(index))
		index = index + 1
		target.AddToEnd = RenderHelpers.ParseDoubleOrZero(parts(index))
	End Sub
	
	Public Sub ParseLineFormat(ByRef data As String, ByRef target As LineFormatStructure)
		
		Dim index As Integer
		Dim separators(0) As String
		Dim parts() As String
		Dim count As Integer
		
		separators(0) = ","
		parts = separators
		count = TextUtilities.SplitByString(data, "Line,", parts)
		If count <= 4 Then
			PlotHelpers.InitLineFormat(0, 0, 0, 0, 1, System.Drawing.Color.LightGray, target)
			Exit Sub
		End If
		index = 0
		
		' The five leading fields are the version and four type flags, and they decide which later
		' fields exist.
		index = index + 1
		target.Version = RenderHelpers.ParseDoubleOrZero(parts(index))
		index = index + 1
		target.FillType = RenderHelpers.ParseDoubleOrZero(parts(index))
		
		index = index + 1
		target.StyleType = RenderHelpers.ParseDoubleOrZero(parts(index))
		
		index = index + 1
		target.TransparencyType = RenderHelpers.ParseDoubleOrZero(parts(index))
		
		index = index + 1
		target.WidthType = RenderHelpers.ParseDoubleOrZero(parts(index))
		
		' Each optional part follows only when its flag is 0, in the order transparency, width,
		' style, fill, so positions shift with the flags. For example, FillType 1, StyleType 0,
		' TransparencyType 1 and WidthType 0 put the width at parts(6), the arrows at parts(7) and
		' parts(8), and the pattern choice at parts(9), with no transparency or fill field.
		If target.TransparencyType = 0 Then
			index = index + 1
			target.Transparency = RenderHelpers.ParseDoubleOrZero(parts(index))
		End If
		
		If target.WidthType = 0 Then
			index = index + 1
			target.Style.Width = RenderHelpers.ParseDoubleOrZero(parts(index))
		End If
		
		' A zero width becomes 1, whether it was read here or left over in the target when
		' WidthType skipped the field.
		If target.Style.Width = 0 Then
			target.Style.Width = 1
		End If
		
		If target.StyleType = 0 Then
			index = index + 1
			target.Style.BeginArrow = RenderHelpers.ParseDoubleOrZero(parts(index))
			
			index = index + 1
			target.Style.EndArrow = RenderHelpers.ParseDoubleOrZero(parts(index))
			
			index = index + 1
			target.Style.Pattern.PatternChoice = RenderHelpers.ParseDoubleOrZero(parts(index))
			
			' A pattern other than 0 carries eight space lengths followed by eight dash lengths,
			' sixteen fields in all, as DescribeLineFormat writes them.
			If target.Style.Pattern.PatternChoice <> 0 Then
				
				index = index + 1
				target.Style.Pattern.Space1 = RenderHelpers.ParseDoubleOrZero(parts(index))
				
				index = index + 1
				target.Style.Pattern.Space2 = RenderHelpers.ParseDoubleOrZero(parts(index))
				
				index = index + 1
				target.Style.Pattern.Space3 = RenderHelpers.ParseDoubleOrZero(parts(index))
				
				index = index + 1
				target.Style.Pattern.Space4 = RenderHelpers.ParseDoubleOrZero(parts(index))
				
				index = index + 1
				target.Style.Pattern.Space5 = RenderHelpers.ParseDoubleOrZero(parts(index))
				
				index = index + 1
				target.Style.Pattern.Space6 = RenderHelpers.ParseDoubleOrZero(parts(index))
				
				index = index + 1
				target.Style.Pattern.Space7 = RenderHelpers.ParseDoubleOrZero(parts(index))
				
				index = index + 1
				target.Style.Pattern.Space8 = RenderHelpers.ParseDoubleOrZero(parts(index))
				
				index = index + 1
				target.Style.Pattern.Dash1 = RenderHelpers.ParseDoubleOrZero(parts(index))
				
				index = index + 1
				target.Style.Pattern.Dash2 = RenderHelpers.ParseDoubleOrZero(parts(index))
				
				index = index + 1
				target.Style.Pattern.Dash3 = RenderHelpers.ParseDoubleOrZero(parts(index))
				
				index = index + 1
				target.Style.Pattern.Dash4 = RenderHelpers.ParseDoubleOrZero(parts(index))
				
				index = index + 1
				target.Style.Pattern.Dash5 = RenderHelpers.ParseDoubleOrZero(parts(index))
				
				index = index + 1
				target.Style.Pattern.Dash6 = RenderHelpers.ParseDoubleOrZero(parts(index))
				
				index = index + 1
				target.Style.Pattern.Dash7 = RenderHelpers.ParseDoubleOrZero(parts(index))
				
				index = index + 1
				target.Style.Pattern.Dash8 = RenderHelpers.ParseDoubleOrZero(parts(index))
			End If
		End If
		' The fill is a single field, read last and passed whole to ReadFillSettings.
		If target.FillType = 0 Then
			index = index + 1
			ReadFillSettings(parts(index), target.Fill)
		End If
	End Sub
	
	Public Sub ParseLine(ByRef data As String, ByRef target As LineType)
		
		Dim separators(0) As String
		Dim parts() As String
		Dim count, index As Integer
		
		separators(0) = ","
		parts = separators
		count = TextUtilities.SplitByString(data, "LineType,", parts)
		' On success, fifteen positions are read, parts(1) to parts(15). A count of 14 or less
		' resets every field instead.
		If count <= 14 Then
			target.Version = 0
			target.Active = 0
			' Nested structures are reset by handing their own parsers empty data, so their
			' defaults come from ParseLineGroups and ParsePen rather than from here.
			ParseLineGroups("", target.Line)
			PlotHelpers.InitAddEnds(0, 0, 0, target.LineAddEnds)
			target.Option1 = 0
			target.Option2 = 0
			target.Option3 = 0
			target.Alpha = 0.05
			target.NumCalcs = 20
			ParsePen("", target.PN)
			target.Length = 1
			target.X0 = 0
			target.X1 = 0
			target.Y0 = 0
			target.Y1 = 0
			Exit Sub
		End If
		index = 0
		
		index = index + 1
		target.Version = RenderHelpers.ParseDoubleOrZero(parts(index))
		index = index + 1
		target.Active = RenderHelpers.ParseDoubleOrZero(parts(index))
		index = index + 1
		' parts(3), parts(4) and later parts(10) each carry a whole nested record. Each is parsed
		' by its own routine with its own tag and field-count check.
		ParseLineGroups(parts(index), target.Line)
		index = index + 1
		ParseLineAddEnds(parts(index), target.LineAddEnds)
		
		index = index + 1
		target.Option1 = RenderHelpers.ParseDoubleOrZero(parts(index))
		
		index = index + 1
		target.Option2 = RenderHelpers.ParseDoubleOrZero(parts(index))
		
		index = index + 1
		target.Option3 = RenderHelpers.ParseDoubleOrZero(parts(index))
		
		index = index + 1
		target.Alpha = RenderHelpers.ParseDoubleOrZero(parts(index))
		
		index = index + 1
		target.NumCalcs = RenderHelpers.ParseDoubleOrZero(parts(index))
		
		index = index + 1
		ParsePen(parts(index), target.PN)
		
		index = index + 1
		target.Length = RenderHelpers.ParseDoubleOrZero(parts(index))
		
		index = index + 1
		target.X0 = RenderHelpers.ParseDoubleOrZero(parts(index))
		
		index = index + 1
		target.X1 = RenderHelpers.ParseDoubleOrZero(parts(index))
		
		index = index + 1
		target.Y0 = RenderHelpers.ParseDoubleOrZero(parts(index))
		
		index = index + 1
		target.Y1 = RenderHelpers.ParseDoubleOrZero(parts(index))
	End Sub
	
	Public Sub ParseLineText(ByRef data As String, ByRef target As Line1Type)
		
		Dim separators(0) As String
		Dim parts() As String
		Dim count, index As Integer
		
		separators(0) = ","
		parts = separators
		count = TextUtilities.SplitByString(data, "Line1Type,", parts)
		' This fallback clears only Active and the two extension values of LineAddEnds, and leaves
		' its Version as it was.
		If count <= 4 Then
			target.Version = 0
			target.Active = 0
			ParseLineGroups("", target.Line)
			target.Txt = ""
			target.LineAddEnds.Active = 0
			target.LineAddEnds.AddToEnd = 0
			target.LineAddEnds.AddToStart = 0
			Exit Sub
		End If
		index = 0
		
		index = index + 1
		target.Version = RenderHelpers.ParseDoubleOrZero(parts(index))
		index = index + 1
		target.Active = RenderHelpers.ParseDoubleOrZero(parts(index))
		index = index + 1
		ParseLineGroups(parts(index), target.Line)
		index = index + 1
		ParseLineAddEnds(parts(index), target.LineAddEnds)
		index = index + 1
		' The text field is stored as read, without numeric parsing.
		target.Txt = parts(index)
	End Sub
	
	Public Sub ParsePen(ByRef data As String, ByRef target As PenType)
		
		Dim separators(0) As String
		Dim parts() As String
		Dim count, index As Integer
		
		separators(0) = ","
		parts = separators
		count = TextUtilities.SplitByString(data, "PenType,", parts)
		' Short input yields a black pen of width 1, with Color holding the ARGB integer and
		' ColorX the matching Color value.
		If count <= 6 Then
			target.Version = 0
			target.Color = System.Drawing.Color.Black.ToArgb
			target.ColorX = System.Drawing.Color.FromArgb(System.Drawing.Color.Black.ToArgb)
			target.Pattern = 0
			target.Pen = 0
			target.Width = 1
			target.PenX = 0
			Exit Sub
		End If
		index = 0
		
		index = index + 1
		target.Version = RenderHelpers.ParseDoubleOrZero(parts(index))
		index = index + 1
		target.Color = RenderHelpers.ParseDoubleOrZero(parts(index))
		index = index + 1
		' This field is parsed as a number and converted with CInt before Color.FromArgb, so it is
		' expected to hold an ARGB integer. A value outside the Int32 range makes CInt throw.
		target.ColorX = System.Drawing.Color.FromArgb(CInt(RenderHelpers.ParseDoubleOrZero(parts(index))))
		index = index + 1
		target.Pattern = RenderHelpers.ParseDoubleOrZero(parts(index))
		index = index + 1
		target.Pen = RenderHelpers.ParseDoubleOrZero(parts(index))
		index = index + 1
		target.Width = RenderHelpers.ParseDoubleOrZero(parts(index))
		index = index + 1
		target.PenX = RenderHelpers.ParseDoubleOrZero(parts(index))
	End Sub
	
	Public Sub ParsePercentile(ByRef data As String, ByRef target As PercentileType)
		
		Dim separators(0) As String
		Dim parts() As String
		Dim count, percentIndex, index As Integer
		
		separators(0) = ","
		parts = separators
		count = TextUtilities.SplitByString(data, "PercType,", parts)
		' The fallback sets NumPercents to 1, so each of the three arrays gets two zeroed entries,
		' at indices 0 and 1.
		If count <= 6 Then
			target.Version = 0
			target.Percentile = 0
			DeserializeBarWidth("", target.BarWidth)
			ParseLine("", target.Median)
			
			target.NumPercents = 1
			ReDim target.Counts(target.NumPercents)
			ReDim target.Pcnt(target.NumPercents)
			ReDim target.Pcntiles(target.NumPercents)
			For percentIndex = 0 To target.NumPercents
				target.Counts(percentIndex) = 0
				target.Pcnt(percentIndex) = 0.0#
				target.Pcntiles(percentIndex) = 0.0#
			Next 
			Exit Sub
		End If
		index = 0
		
		index = index + 1
		target.Version = RenderHelpers.ParseDoubleOrZero(parts(index))
		index = index + 1
		target.Percentile = RenderHelpers.ParseDoubleOrZero(parts(index))
		index = index + 1
		DeserializeBarWidth(parts(index), target.BarWidth)
		index = index + 1
		ParseLine(parts(index), target.Median)
		
		index = index + 1
		target.NumPercents = RenderHelpers.ParseDoubleOrZero(parts(index))
		' Here index is 5 and each entry takes three fields starting at parts(6), so this cap
		' keeps the last read within UBound(parts). For example, UBound 14 gives (14 - 5) \ 3 - 1
		' = 2, so entries 0 to 2 read parts(6) through parts(14).
		If target.NumPercents > (UBound(parts) - index) \ 3 - 1 Then
			target.NumPercents = (UBound(parts) - index) \ 3 - 1
		End If
		' The floor is -1 rather than 0 because ReDim to -1 gives empty arrays, and the loop then
		' reads nothing.
		If target.NumPercents < -1 Then
			target.NumPercents = -1
		End If
		
		ReDim target.Counts(target.NumPercents)
		ReDim target.Pcnt(target.NumPercents)
		ReDim target.Pcntiles(target.NumPercents)
		' Each entry reads its count, percent and percentile in that order, so the three arrays
		' stay aligned by index.
		For percentIndex = 0 To target.NumPercents
			index = index + 1
			target.Counts(percentIndex) = RenderHelpers.ParseDoubleOrZero(parts(index))
			
			index = index + 1
			target.Pcnt(percentIndex) = RenderHelpers.ParseDoubleOrZero(parts(index))
			
			index = index + 1
			target.Pcntiles(percentIndex) = RenderHelpers.ParseDoubleOrZero(parts(index))
		Next 
	End Sub
End Module
End Namespace
