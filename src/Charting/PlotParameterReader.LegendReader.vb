' Builds a chart legend either from defaults or from a delimited settings string. The input text
' is split into parts, and the number of parts decides the path. Eleven or fewer parts fill the
' legend with built-in values. More than eleven parts are read in a fixed order by a cursor that
' advances one part per field. Four variable-length label sections (GLab, TLab, VLab, SLab) each
' read a count and then that many entries plus one. EnsureEntriesAvailable checks each count
' against the parts still unread before the matching array is resized.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Namespace Charting
Partial Module PlotParameterReader
	
	''' <summary>
	''' Fills the caller's legend in place, because it is passed ByRef. Text lines, fills, frames
	''' and frame ends are handed to ParseTextLine, ReadFillSettings, ParseLineGroups and
	''' ParseLineAddEnds. Numeric fields go through RenderHelpers.ParseDoubleOrZero.
	''' </summary>
	Public Sub LoadLegend(ByRef text As String, ByRef legend As Charting2.LegendType)
		
		Dim initialParts(0) As String
		initialParts(0) = StringTable5.GetResourceId(2779)
		Dim parts() As String = initialParts
		' parts starts as a one-element array holding a resource string and is passed to
		' SplitByString with the separator. The returned count, not parts.Length, chooses the
		' branch below.
		Dim partCount As Integer = TextUtilities.SplitByString(text, StringTable5.GetResourceId(1448957), parts)
		
		' A part count of 11 or less is treated as having no usable saved settings, so every field
		' gets a default.
		Select Case partCount
			Case Is <= 11
				
				legend.Version = 0
				legend.Active = 0
				legend.ActiveOnlyIfMultiGroups = 1
				legend.NumColumns = 0
				
				legend.EntryDirection = 0
				
				' The default entry order is the identity sequence 0, 1, 2, 3 over the four fixed
				' slots.
				ReDim legend.EntryOrder(3)
				legend.EntryOrder(0) = 0
				legend.EntryOrder(1) = 1
				legend.EntryOrder(2) = 2
				legend.EntryOrder(3) = 3
				
				' Both legend labels, the frame and the fill are parsed from the same resource
				' string, so they share one starting setup.
				ParseTextLine(StringTable5.GetResourceId(80413), legend.Label)
				ParseTextLine(StringTable5.GetResourceId(80413), legend.Label2)
				
				ParseLineGroups(StringTable5.GetResourceId(80413), legend.Frame)
				legend.FrameAddEnds.Active = 0
				ReadFillSettings(StringTable5.GetResourceId(80413), legend.Fill)
				
				legend.GLabColorSource = 0
				legend.GLabTextSource = 1
				
				' Counts are used as inclusive upper bounds. NumGLab = 100 therefore gives GLab
				' and GroupOrder 101 slots, indexed 0 to 100.
				legend.NumGLab = 100
				ReDim legend.GLab(legend.NumGLab)
				ReDim legend.GroupOrder(legend.NumGLab)
				
				legend.GLabDisplayAsSquares = 0
				legend.GLabUseActualSymSize = 0
				
				legend.VertSpacingType = 0
				
				Dim i As Integer
				
				For i = 0 To legend.NumGLab
					
					' Group order starts as the identity, so entry i is shown in position i.
					legend.GroupOrder(i) = i
					
					' Each default label text is a resource string with the entry index appended,
					' so entry 7 ends in "7". Every text line is passed through
					' AppHelpers.DeepClone before it is stored.
					legend.GLab(i).TxT = AppHelpers.DeepClone(PlotHelpers.CreateTextLine(1, StringTable5.GetResourceId(322417) & i.ToString, 8, System.Drawing.Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 1, 6, 6, 0))
					
					legend.GLab(i).Title = AppHelpers.DeepClone(PlotHelpers.CreateTextLine(1, StringTable5.GetResourceId(47733), 8, System.Drawing.Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 1, 6, 6, 0))
					
					legend.GLab(i).SymbolSize = 100
					legend.GLab(i).Show = 1
					legend.GLab(i).CustomFont = 0
					legend.GLab(i).CustomLabel = 0
					legend.GLab(i).CustomLayout = 0
					legend.GLab(i).CustomTitle = 0
					legend.GLab(i).CustomSize = 0
					legend.GLab(i).NewColumn = 0
					legend.GLab(i).ShowVertSpace = 0
					legend.GLab(i).VerticalSpace = 10
				Next 
				
				legend.TLabColorSource = 0
				legend.TLabWidthSource = 0
				
				' NumTLab = 11 gives TLab 12 entries, indexed 0 to 11.
				legend.NumTLab = 11
				ReDim legend.TLab(legend.NumTLab)
				
				Dim j As Integer
				
				For j = 0 To legend.NumTLab
					
					legend.TLab(j).TxT = AppHelpers.DeepClone(PlotHelpers.CreateTextLine(1, StringTable5.GetResourceId(322417) & j.ToString, 8, System.Drawing.Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 1, 6, 6, 0))
					
					legend.TLab(j).Title = AppHelpers.DeepClone(PlotHelpers.CreateTextLine(1, StringTable5.GetResourceId(47733), 8, System.Drawing.Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 1, 6, 6, 0))
					
					legend.TLab(j).Width = 1
					legend.TLab(j).Show = 1
					legend.TLab(j).CustomFont = 0
					legend.TLab(j).CustomWidth = 0
					legend.TLab(j).CustomLength = 0
					legend.TLab(j).CustomLayout = 0
					legend.TLab(j).CustomTitle = 0
					
					legend.TLab(j).Length = 20
					legend.TLab(j).ShowByGroups = 0
					
					legend.TLab(j).LabelOrder = 0
					
					' Each TLab entry gets a combining text from the resource table. In the parsed
					' branch this field is copied verbatim from the text.
					legend.TLab(j).CombiningText = StringTable5.GetResourceId(322428)
					legend.TLab(j).ShowSymbols = 0
					
					legend.TLab(j).NewColumn = 0
					legend.TLab(j).ShowVertSpace = 0
					legend.TLab(j).VerticalSpace = 10
					
				Next 
				
				legend.VLabColorSource = 0
				legend.VLabWidthSource = 0
				
				' NumVLab = 0 still creates one VLab entry, because the bound is inclusive.
				legend.NumVLab = 0
				ReDim legend.VLab(legend.NumVLab)
				
				Dim k As Integer
				
				For k = 0 To legend.NumVLab
					
					legend.VLab(k).TxT = AppHelpers.DeepClone(PlotHelpers.CreateTextLine(1, StringTable5.GetResourceId(322417) & k.ToString, 8, System.Drawing.Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 1, 6, 6, 0))
					
					' VLab titles use a different resource string from the GLab, TLab and SLab
					' titles.
					legend.VLab(k).Title = AppHelpers.DeepClone(PlotHelpers.CreateTextLine(1, StringTable5.GetResourceId(322433), 8, System.Drawing.Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 1, 6, 6, 0))
					
					legend.VLab(k).Width = 1
					legend.VLab(k).Show = 1
					legend.VLab(k).CustomFont = 0
					legend.VLab(k).CustomWidth = 0
					legend.VLab(k).CustomLength = 0
					legend.VLab(k).CustomLayout = 0
					legend.VLab(k).CustomTitle = 0
					
					legend.VLab(k).Length = 20
					
					legend.VLab(k).NewColumn = 0
					legend.VLab(k).ShowVertSpace = 0
					legend.VLab(k).VerticalSpace = 10
					
				Next 
				
				legend.SLabColorSource = 0
				legend.SLabDisplayAsSquares = 0
				legend.SLabUseActualSymSize = 0
				
				' As with VLab, a count of 0 yields a single SLab entry.
				legend.NumSLab = 0
				ReDim legend.SLab(legend.NumSLab)
				
				Dim l As Integer
				
				For l = 0 To legend.NumSLab
					
					legend.SLab(l).TxT = AppHelpers.DeepClone(PlotHelpers.CreateTextLine(1, StringTable5.GetResourceId(322417) & l.ToString, 8, System.Drawing.Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 1, 6, 6, 0))
					
					legend.SLab(l).Title = AppHelpers.DeepClone(PlotHelpers.CreateTextLine(1, StringTable5.GetResourceId(47733), 8, System.Drawing.Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 1, 6, 6, 0))
					
					legend.SLab(l).Width = 1
					legend.SLab(l).Show = 1
					legend.SLab(l).CustomFont = 0
					
					legend.SLab(l).CustomSize = 0
					legend.SLab(l).CustomLayout = 0
					legend.SLab(l).CustomTitle = 0
					legend.SLab(l).SymbolSize = 100
					
					legend.SLab(l).NewColumn = 0
					legend.SLab(l).ShowVertSpace = 0
					legend.SLab(l).VerticalSpace = 10
					
				Next 
				
				legend.ShowGroups = 1
				legend.Inside = 0
				
				' Layout defaults: one group, a 100 by 500 size, and 10 for every margin except
				' the symbol-to-text gap, which is 0.
				legend.NumGroups = 1
				legend.Position = 0
				legend.Width = 100
				legend.Height = 500
				legend.Transparency = 0
				legend.ShiftH = 0
				legend.ShiftV = 0
				legend.MarginBottom = 10
				legend.MarginLeft = 10
				legend.MarginRight = 10
				legend.MarginTop = 10
				legend.MarginBetweenRowSections = 10
				legend.MarginInsideBetweenColumns = 10
				legend.MarginInsideBetweenSymText = 0
				legend.MarginInsideBottom = 10
				legend.MarginInsideLeft = 10
				legend.MarginInsideRight = 10
				legend.MarginInsideTop = 10
				legend.SpacingAfter = 0
				legend.SpacingBefore = 0
				legend.Order = 0
				
				
			Case Else
				
				Dim pos As Integer
				
				' pos is a read cursor that is incremented before each read. The first field
				' therefore comes from parts(1), and parts(0) is never read as a setting.
				pos = 0
				
				pos = pos + 1
				' The fixed header occupies parts(1) through parts(45). Inserting, removing or
				' reordering any read shifts every later index.
				legend.Version = RenderHelpers.ParseDoubleOrZero(parts(pos))
				
				pos = pos + 1
				legend.Active = RenderHelpers.ParseDoubleOrZero(parts(pos))
				
				pos = pos + 1
				legend.ActiveOnlyIfMultiGroups = RenderHelpers.ParseDoubleOrZero(parts(pos))
				pos = pos + 1
				legend.EntryDirection = RenderHelpers.ParseDoubleOrZero(parts(pos))
				
				' EntryOrder always has four slots here, whatever the text holds. Its values come
				' from parts(5) to parts(8).
				ReDim legend.EntryOrder(3)
				
				pos = pos + 1
				legend.EntryOrder(0) = RenderHelpers.ParseDoubleOrZero(parts(pos))
				pos = pos + 1
				legend.EntryOrder(1) = RenderHelpers.ParseDoubleOrZero(parts(pos))
				pos = pos + 1
				legend.EntryOrder(2) = RenderHelpers.ParseDoubleOrZero(parts(pos))
				pos = pos + 1
				legend.EntryOrder(3) = RenderHelpers.ParseDoubleOrZero(parts(pos))
				
				pos = pos + 1
				' In the text, the fill comes before the frame and the frame ends (parts 9 to 11).
				' The default branch sets them in a different order, which has no effect there.
				ReadFillSettings(parts(pos), legend.Fill)
				
				pos = pos + 1
				ParseLineGroups(parts(pos), legend.Frame)
				
				pos = pos + 1
				' Only this branch parses the frame-end settings in full. The default branch sets
				' just FrameAddEnds.Active.
				ParseLineAddEnds(parts(pos), legend.FrameAddEnds)
				
				
				pos = pos + 1
				legend.Height = RenderHelpers.ParseDoubleOrZero(parts(pos))
				
				pos = pos + 1
				legend.Inside = RenderHelpers.ParseDoubleOrZero(parts(pos))
				
				
				pos = pos + 1
				ParseTextLine(parts(pos), legend.Label)
				pos = pos + 1
				ParseTextLine(parts(pos), legend.Label2)
				
				pos = pos + 1
				legend.MarginInsideBetweenColumns = RenderHelpers.ParseDoubleOrZero(parts(pos))
				pos = pos + 1
				legend.MarginInsideBetweenSymText = RenderHelpers.ParseDoubleOrZero(parts(pos))
				
				pos = pos + 1
				legend.MarginInsideBottom = RenderHelpers.ParseDoubleOrZero(parts(pos))
				pos = pos + 1
				legend.MarginInsideLeft = RenderHelpers.ParseDoubleOrZero(parts(pos))
				pos = pos + 1
				legend.MarginInsideRight = RenderHelpers.ParseDoubleOrZero(parts(pos))
				
				pos = pos + 1
				legend.MarginInsideTop = RenderHelpers.ParseDoubleOrZero(parts(pos))
				
				pos = pos + 1
				legend.MarginBottom = RenderHelpers.ParseDoubleOrZero(parts(pos))
				pos = pos + 1
				legend.MarginLeft = RenderHelpers.ParseDoubleOrZero(parts(pos))
				pos = pos + 1
				legend.MarginRight = RenderHelpers.ParseDoubleOrZero(parts(pos))
				pos = pos + 1
				legend.MarginTop = RenderHelpers.ParseDoubleOrZero(parts(pos))
				
				pos = pos + 1
				legend.MarginBetweenRowSections = RenderHelpers.ParseDoubleOrZero(parts(pos))
				
				pos = pos + 1
				legend.NumGroups = RenderHelpers.ParseDoubleOrZero(parts(pos))
				pos = pos + 1
				legend.NumColumns = RenderHelpers.ParseDoubleOrZero(parts(pos))
				pos = pos + 1
				legend.Order = RenderHelpers.ParseDoubleOrZero(parts(pos))
				pos = pos + 1
				legend.Position = RenderHelpers.ParseDoubleOrZero(parts(pos))
				
				pos = pos + 1
				legend.ShiftH = RenderHelpers.ParseDoubleOrZero(parts(pos))
				pos = pos + 1
				legend.ShiftV = RenderHelpers.ParseDoubleOrZero(parts(pos))
				
				pos = pos + 1
				' ShowFrame and ShowFill are assigned only on this path.
				legend.ShowFrame = RenderHelpers.ParseDoubleOrZero(parts(pos))
				pos = pos + 1
				legend.ShowFill = RenderHelpers.ParseDoubleOrZero(parts(pos))
				
				pos = pos + 1
				legend.ShowGroups = RenderHelpers.ParseDoubleOrZero(parts(pos))
				
				pos = pos + 1
				legend.SpacingAfter = RenderHelpers.ParseDoubleOrZero(parts(pos))
				pos = pos + 1
				legend.SpacingBefore = RenderHelpers.ParseDoubleOrZero(parts(pos))
				
				pos = pos + 1
				legend.Transparency = RenderHelpers.ParseDoubleOrZero(parts(pos))
				
				pos = pos + 1
				legend.Width = RenderHelpers.ParseDoubleOrZero(parts(pos))
				
				pos = pos + 1
				legend.GLabColorSource = RenderHelpers.ParseDoubleOrZero(parts(pos))
				pos = pos + 1
				' The GLab count sits at parts(41). Three more header fields follow, so the
				' entries start after parts(45).
				legend.NumGLab = RenderHelpers.ParseDoubleOrZero(parts(pos))
				pos = pos + 1
				legend.GLabTextSource = RenderHelpers.ParseDoubleOrZero(parts(pos))
				pos = pos + 1
				legend.GLabDisplayAsSquares = RenderHelpers.ParseDoubleOrZero(parts(pos))
				
				pos = pos + 1
				legend.GLabUseActualSymSize = RenderHelpers.ParseDoubleOrZero(parts(pos))
				
				pos = pos + 1
				legend.VertSpacingType = RenderHelpers.ParseDoubleOrZero(parts(pos))
				
				' The count is checked against the parts remaining after pos before ReDim. A count
				' that cannot fit in the text throws here, before a huge array is allocated.
				EnsureEntriesAvailable(legend.NumGLab, parts, pos)
				' ReDim without Preserve replaces both arrays, discarding any earlier entries.
				ReDim legend.GLab(legend.NumGLab)
				ReDim legend.GroupOrder(legend.NumGLab)
				
				Dim gi As Integer
				
				' Each GLab entry consumes 13 parts. For example, NumGLab = 2 means three entries,
				' using parts 46 to 84, so the TLab count is read from parts(85).
				For gi = 0 To legend.NumGLab
					
					pos = pos + 1
					ParseTextLine(parts(pos), legend.GLab(gi).TxT)
					
					pos = pos + 1
					ParseTextLine(parts(pos), legend.GLab(gi).Title)
					
					pos = pos + 1
					legend.GLab(gi).CustomFont = RenderHelpers.ParseDoubleOrZero(parts(pos))
					pos = pos + 1
					legend.GLab(gi).CustomLabel = RenderHelpers.ParseDoubleOrZero(parts(pos))
					pos = pos + 1
					legend.GLab(gi).CustomLayout = RenderHelpers.ParseDoubleOrZero(parts(pos))
					pos = pos + 1
					legend.GLab(gi).CustomTitle = RenderHelpers.ParseDoubleOrZero(parts(pos))
					pos = pos + 1
					legend.GLab(gi).CustomSize = RenderHelpers.ParseDoubleOrZero(parts(pos))
					
					pos = pos + 1
					legend.GLab(gi).Show = RenderHelpers.ParseDoubleOrZero(parts(pos))
					
					pos = pos + 1
					legend.GLab(gi).SymbolSize = RenderHelpers.ParseDoubleOrZero(parts(pos))
					
					pos = pos + 1
					legend.GLab(gi).NewColumn = RenderHelpers.ParseDoubleOrZero(parts(pos))
					
					pos = pos + 1
					legend.GLab(gi).ShowVertSpace = RenderHelpers.ParseDoubleOrZero(parts(pos))
					pos = pos + 1
					legend.GLab(gi).VerticalSpace = RenderHelpers.ParseDoubleOrZero(parts(pos))
					
					' The reference-line label is not stored in the text for group entries and is
					' cleared for each one.
					legend.GLab(gi).RefLineLabel = ""
					
					pos = pos + 1
					' Group order is stored inside each entry's block, as its last part, not as a
					' separate list.
					legend.GroupOrder(gi) = RenderHelpers.ParseDoubleOrZero(parts(pos))
					
				Next 
				
				
				pos = pos + 1
				' The TLab count comes first, followed by the color and width sources. This
				' differs from GLab, where the count sits between other header fields.
				legend.NumTLab = RenderHelpers.ParseDoubleOrZero(parts(pos))
				pos = pos + 1
				legend.TLabColorSource = RenderHelpers.ParseDoubleOrZero(parts(pos))
				pos = pos + 1
				legend.TLabWidthSource = RenderHelpers.ParseDoubleOrZero(parts(pos))
				
				' The guard runs after the two source fields, so pos points at the last header
				' part of this section.
				EnsureEntriesAvailable(legend.NumTLab, parts, pos)
				ReDim legend.TLab(legend.NumTLab)
				
				Dim ti As Integer
				
				' Each TLab entry consumes 17 parts, from TxT through VerticalSpace.
				For ti = 0 To legend.NumTLab
					
					pos = pos + 1
					ParseTextLine(parts(pos), legend.TLab(ti).TxT)
					
					pos = pos + 1
					ParseTextLine(parts(pos), legend.TLab(ti).Title)
					
					pos = pos + 1
					legend.TLab(ti).CustomFont = RenderHelpers.ParseDoubleOrZero(parts(pos))
					pos = pos + 1
					legend.TLab(ti).CustomLayout = RenderHelpers.ParseDoubleOrZero(parts(pos))
					pos = pos + 1
					legend.TLab(ti).CustomTitle = RenderHelpers.ParseDoubleOrZero(parts(pos))
					pos = pos + 1
					legend.TLab(ti).CustomLength = RenderHelpers.ParseDoubleOrZero(parts(pos))
					pos = pos + 1
					legend.TLab(ti).CustomWidth = RenderHelpers.ParseDoubleOrZero(parts(pos))
					
					pos = pos + 1
					legend.TLab(ti).Length = RenderHelpers.ParseDoubleOrZero(parts(pos))
					
					pos = pos + 1
					legend.TLab(ti).Show = RenderHelpers.ParseDoubleOrZero(parts(pos))
					
					pos = pos + 1
					legend.TLab(ti).ShowByGroups = RenderHelpers.ParseDoubleOrZero(parts(pos))
					
					pos = pos + 1
					legend.TLab(ti).LabelOrder = RenderHelpers.ParseDoubleOrZero(parts(pos))
					
					pos = pos + 1
					' CombiningText is taken as raw text rather than parsed as a number.
					legend.TLab(ti).CombiningText = parts(pos)
					pos = pos + 1
					legend.TLab(ti).ShowSymbols = RenderHelpers.ParseDoubleOrZero(parts(pos))
					
					pos = pos + 1
					legend.TLab(ti).Width = RenderHelpers.ParseDoubleOrZero(parts(pos))
					
					pos = pos + 1
					legend.TLab(ti).NewColumn = RenderHelpers.ParseDoubleOrZero(parts(pos))
					
					pos = pos + 1
					legend.TLab(ti).ShowVertSpace = RenderHelpers.ParseDoubleOrZero(parts(pos))
					pos = pos + 1
					legend.TLab(ti).VerticalSpace = RenderHelpers.ParseDoubleOrZero(parts(pos))
					legend.TLab(ti).RefLineLabel = ""
					
				Next 
				
				pos = pos + 1
				' The VLab section repeats the three-part header layout used by TLab.
				legend.NumVLab = RenderHelpers.ParseDoubleOrZero(parts(pos))
				pos = pos + 1
				legend.VLabColorSource = RenderHelpers.ParseDoubleOrZero(parts(pos))
				pos = pos + 1
				legend.VLabWidthSource = RenderHelpers.ParseDoubleOrZero(parts(pos))
				
				EnsureEntriesAvailable(legend.NumVLab, parts, pos)
				ReDim legend.VLab(legend.NumVLab)
				
				Dim vi As Integer
				
				' Each VLab entry consumes 14 parts. It is the only section whose RefLineLabel is
				' read from the text rather than cleared.
				For vi = 0 To legend.NumVLab
					pos = pos + 1
					ParseTextLine(parts(pos), legend.VLab(vi).TxT)
					
					pos = pos + 1
					ParseTextLine(parts(pos), legend.VLab(vi).Title)
					
					pos = pos + 1
					legend.VLab(vi).CustomFont = RenderHelpers.ParseDoubleOrZero(parts(pos))
					pos = pos + 1
					legend.VLab(vi).CustomLayout = RenderHelpers.ParseDoubleOrZero(parts(pos))
					pos = pos + 1
					legend.VLab(vi).CustomTitle = RenderHelpers.ParseDoubleOrZero(parts(pos))
					pos = pos + 1
					legend.VLab(vi).CustomLength = RenderHelpers.ParseDoubleOrZero(parts(pos))
					pos = pos + 1
					legend.VLab(vi).CustomWidth = RenderHelpers.ParseDoubleOrZero(parts(pos))
					
					pos = pos + 1
					legend.VLab(vi).Length = RenderHelpers.ParseDoubleOrZero(parts(pos))
					
					pos = pos + 1
					legend.VLab(vi).Show = RenderHelpers.ParseDoubleOrZero(parts(pos))
					
					pos = pos + 1
					legend.VLab(vi).Width = RenderHelpers.ParseDoubleOrZero(parts(pos))
					
					pos = pos + 1
					' The reference-line label is copied verbatim from its part.
					legend.VLab(vi).RefLineLabel = parts(pos)
					
					pos = pos + 1
					legend.VLab(vi).NewColumn = RenderHelpers.ParseDoubleOrZero(parts(pos))
					
					pos = pos + 1
					legend.VLab(vi).ShowVertSpace = RenderHelpers.ParseDoubleOrZero(parts(pos))
					pos = pos + 1
					legend.VLab(vi).VerticalSpace = RenderHelpers.ParseDoubleOrZero(parts(pos))
					
				Next 
				
				pos = pos + 1
				' The SLab header has four parts: the count, color source, square display flag and
				' actual-size flag.
				legend.NumSLab = RenderHelpers.ParseDoubleOrZero(parts(pos))
				pos = pos + 1
				legend.SLabColorSource = RenderHelpers.ParseDoubleOrZero(parts(pos))
				
				pos = pos + 1
				legend.SLabDisplayAsSquares = RenderHelpers.ParseDoubleOrZero(parts(pos))
				
				pos = pos + 1
				legend.SLabUseActualSymSize = RenderHelpers.ParseDoubleOrZero(parts(pos))
				
				
				' The guard runs after all four SLab header parts have been read.
				EnsureEntriesAvailable(legend.NumSLab, parts, pos)
				ReDim legend.SLab(legend.NumSLab)
				
				Dim si As Integer
				
				' Each SLab entry consumes 11 parts. This is the last section, and the method ends
				' without checking for leftover parts.
				For si = 0 To legend.NumSLab
					
					pos = pos + 1
					ParseTextLine(parts(pos), legend.SLab(si).TxT)
					
					pos = pos + 1
					ParseTextLine(parts(pos), legend.SLab(si).Title)
					
					pos = pos + 1
					legend.SLab(si).CustomFont = RenderHelpers.ParseDoubleOrZero(parts(pos))
					pos = pos + 1
					legend.SLab(si).CustomLayout = RenderHelpers.ParseDoubleOrZero(parts(pos))
					pos = pos + 1
					legend.SLab(si).CustomTitle = RenderHelpers.ParseDoubleOrZero(parts(pos))
					pos = pos + 1
					legend.SLab(si).CustomSize = RenderHelpers.ParseDoubleOrZero(parts(pos))
					
					pos = pos + 1
					legend.SLab(si).Show = RenderHelpers.ParseDoubleOrZero(parts(pos))
					
					pos = pos + 1
					legend.SLab(si).SymbolSize = RenderHelpers.ParseDoubleOrZero(parts(pos))
					
					pos = pos + 1
					legend.SLab(si).NewColumn = RenderHelpers.ParseDoubleOrZero(parts(pos))
					
					pos = pos + 1
					legend.SLab(si).ShowVertSpace = RenderHelpers.ParseDoubleOrZero(parts(pos))
					pos = pos + 1
					legend.SLab(si).VerticalSpace = RenderHelpers.ParseDoubleOrZero(parts(pos))
					
					legend.SLab(si).RefLineLabel = ""
					
				Next 
				
		End Select
		
	End Sub
	
	''' <summary>
	''' Throws IndexOutOfRangeException when count is not below parts.Length - pos. For example,
	''' with 120 parts and pos = 100, a count of 19 passes and a count of 20 throws. It only
	''' compares the count against the remaining parts and does not multiply by the parts each entry
	''' uses.
	''' </summary>
	Private Sub EnsureEntriesAvailable(ByVal count As Double, ByVal parts() As String, ByVal pos As Integer)
		If count >= parts.Length - pos Then
			Throw New IndexOutOfRangeException()
		End If
	End Sub
End Module
End Namespace
