' Fills a scatter-plot settings structure with a complete set of starting values, writing into the
' caller's structure through the ByRef parameter. The work runs section by section: data ranges,
' ordering arrays, frame and fills, the symbol palette, titles, the legend, overlay and fitted
' lines, axes with their ticks, labels, reference scales and grids, and finally the border plots.
' AppGlobals.ModeSwitch selects between two variants for the point count, order length, top
' titles, the connecting line and major grids. Each count field is assigned just before the ReDim
' that uses it as an upper bound, so the arrays run from 0 to that count inclusive. Symbol colours
' beyond the named ones are read from AppGlobals.GridSettings.ArgbColors.
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports System.Data.OleDb
Namespace Charting
Partial Module PlotHelpers
	
	''' <summary>
	''' Every array touched here is rebuilt with ReDim without Preserve, so any earlier contents of
	''' those arrays are discarded and refilled with defaults. The only outside state read is
	''' AppGlobals (ModeSwitch, SingleScale, GridSettings.ArgbColors), and ArgbColors must reach at
	''' least index 21 for the symbol loop below.
	''' </summary>
	Public Sub ApplyDefaults(ByRef d As Charting2.ScatterPlotType)
		' A single fill is reused for all four data bars further down. It is rewritten immediately
		' before each ApplyBarStyle call.
		Dim fill As Charting2.FillStructure
		Dim emptyRef As Charting2.RefStructure
		
		d.Ex.Version = 0
		d.Ex.NumGroups = 3
		' A ModeSwitch value that matches neither Off nor On hits no case here or in the later
		' mode switches. The affected fields then keep whatever d held on entry.
		Select Case AppGlobals.ModeSwitch
			Case AppGlobals.SwitchState.Off
				d.Ex.NumPointsPerGroup = 20
			Case AppGlobals.SwitchState.On
				d.Ex.NumPointsPerGroup = 7
		End Select
		d.Ex.XMin = 0
		d.Ex.XMax = 100
		d.Ex.XIntsOnly = 0
		d.Ex.YMin = 0
		d.Ex.YMax = 100
		d.Ex.YIntsOnly = 0
		Select Case AppGlobals.ModeSwitch
			Case AppGlobals.SwitchState.Off
				' NumOrder is the upper bound for Order, so Off gives 31 slots (0..30) and On
				' gives 21 slots (0..20).
				d.NumOrder = 30
			Case AppGlobals.SwitchState.On
				d.NumOrder = 20
		End Select
		ReDim d.Order(d.NumOrder)
		Dim orderFirst As Integer = 0
		Dim blackArgb, i, j, o, r, x, y, tIdx, vIdx, sIdx, lineIdx, hortIdx, vertIdx As Integer
		' Fills Order as the identity sequence, so Order(j) = j for every slot from 0 to NumOrder.
		For j = orderFirst To d.NumOrder
			d.Order(j) = j
		Next j
		
		' Both extra-line arrays get 1001 slots (0..1000) and are only sized here, not filled.
		ReDim d.ExtraLines(1000)
		ReDim d.ExtraLineAddEnds(1000)
		d.PD.DataWidth = 500
		d.PD.DataHeight = 500
		' The background frame style is set even though ShowBackgroundFrame is 0 a few lines
		' below, so the frame fields hold defined values whichever way that flag is later set.
		InitGroupsWithColor(1, 2, 0, 0, 1, 4, Color.Black, d.PD.BackgroundFrame)
		InitAddEnds(0, 0, 0, d.PD.BackgroundFrameAddEnds)
		SetColorToWhiteGradient(d.PD.BackgroundFill, Color.White)
		SetColorToWhiteGradient(d.PD.InteriorFill, Color.White)
		d.PD.BackgroundTransparency = 0
		d.PD.InteriorTransparency = 0
		d.PD.ShowBackgroundFill = 1
		d.PD.ShowBackgroundFrame = 0
		d.PD.ShowInteriorFill = 1
		
		' With both counts at 1, the Group, Value and Ref arrays each get slots 0 and 1. Only slot
		' 1 of Group and Ref is configured below, while both Value slots are cleared.
		d.ExtraSymbols.NumGroups = 1
		d.ExtraSymbols.NumRefs = 1
		ReDim d.ExtraSymbols.Group(d.ExtraSymbols.NumGroups)
		ReDim d.ExtraSymbols.Value(d.ExtraSymbols.NumGroups)
		ReDim d.ExtraSymbols.Ref(d.ExtraSymbols.NumGroups)
		d.ExtraSymbols.Value(0) = ""
		d.ExtraSymbols.Value(1) = ""
		
		Dim extraIdx As Integer = 1
		' The extra symbol takes the same style as palette slot 0: shape -3, the same font
		' resource, a black border of width 1 and a red fill.
		d.ExtraSymbols.Group(extraIdx).Radius = AppGlobals.SingleScale
		d.ExtraSymbols.Group(extraIdx).PcntSize = 100
		d.ExtraSymbols.Group(extraIdx).FillTransparency = 0
		d.ExtraSymbols.Group(extraIdx).BorderColorTransparency = 0
		d.ExtraSymbols.Group(extraIdx).BorderColor = Color.Black
		d.ExtraSymbols.Group(extraIdx).BorderWidth = 1
		d.ExtraSymbols.Group(extraIdx).Shape.FontName = StringTable5.GetResourceId(28276)
		d.ExtraSymbols.Group(extraIdx).Shape.Value = -3
		SetColorToWhiteGradient(d.ExtraSymbols.Group(extraIdx).Fill, Color.FromArgb(255, 255, 0, 0))
		
		Dim extraRefIdx As Integer = 1
		' The extra reference starts inactive with empty X and Y locations.
		d.ExtraSymbols.Ref(extraRefIdx).Active = 0
		d.ExtraSymbols.Ref(extraRefIdx).LocationX = ""
		d.ExtraSymbols.Ref(extraRefIdx).LocationY = ""
		
		' NumSyms drives the size of Symbols.Group, Symbols.Value, Legend.GroupOrder and, through
		' Symbols.NumGroups, Legend.GLab. Changing it resizes all of them.
		d.NumSyms = 100
		
		d.Symbols.NumGroups = d.NumSyms
		' NumRefs = 0 still leaves Symbols.Ref with one slot, index 0.
		d.Symbols.NumRefs = 0
		ReDim d.Symbols.Group(d.NumSyms)
		ReDim d.Symbols.Value(d.Symbols.NumGroups)
		ReDim d.Symbols.Ref(d.Symbols.NumRefs)
		
		Dim valueFirst As Integer = 0
		Dim valueLast As Integer = d.Symbols.NumGroups
		' Clears all 101 value strings, indices 0 through NumGroups inclusive.
		For o = valueFirst To valueLast
			d.Symbols.Value(o) = ""
		Next o
		
		'Initialize default symbols.
		d.Symbols.ShowSymbols = 1
		d.ExtraSymbols.ShowSymbols = 1
		Dim symFirst As Integer = 0
		Dim symLast As Integer = d.NumSyms
		' Each palette slot r from 0 to 100 gets the same size, border and font first. The Select
		' below then picks only the shape and fill colour.
		For r = symFirst To symLast
			Dim symIdx As Integer = r
			d.Symbols.Group(symIdx).Radius = AppGlobals.SingleScale
			d.Symbols.Group(symIdx).PcntSize = 100
			d.Symbols.Group(symIdx).FillTransparency = 0
			d.Symbols.Group(symIdx).BorderColorTransparency = 0
			d.Symbols.Group(symIdx).BorderColor = Color.Black
			d.Symbols.Group(symIdx).BorderWidth = 1
			d.Symbols.Group(symIdx).Shape.FontName = StringTable5.GetResourceId(28276)
			' Slots 0 and 1 are both red. Slots 2 to 10 and slot 20 take named colours, and slots
			' 11 to 19 take table colours, all with shape -3.
			Select Case r
				Case 0
					d.Symbols.Group(symIdx).Shape.Value = -3
					SetColorToWhiteGradient(d.Symbols.Group(symIdx).Fill, Color.Red)
				Case 1
					d.Symbols.Group(symIdx).Shape.Value = -3
					SetColorToWhiteGradient(d.Symbols.Group(symIdx).Fill, Color.Red)
				Case 2
					d.Symbols.Group(symIdx).Shape.Value = -3
					SetColorToWhiteGradient(d.Symbols.Group(symIdx).Fill, Color.LimeGreen)
				Case 3
					d.Symbols.Group(symIdx).Shape.Value = -3
					SetColorToWhiteGradient(d.Symbols.Group(symIdx).Fill, Color.Blue)
				Case 4
					d.Symbols.Group(symIdx).Shape.Value = -3
					SetColorToWhiteGradient(d.Symbols.Group(symIdx).Fill, Color.Orange)
				Case 5
					d.Symbols.Group(symIdx).Shape.Value = -3
					SetColorToWhiteGradient(d.Symbols.Group(symIdx).Fill, Color.LightBlue)
				Case 6
					d.Symbols.Group(symIdx).Shape.Value = -3
					SetColorToWhiteGradient(d.Symbols.Group(symIdx).Fill, Color.Purple)
				Case 7
					d.Symbols.Group(symIdx).Shape.Value = -3
					SetColorToWhiteGradient(d.Symbols.Group(symIdx).Fill, Color.Brown)
				Case 8
					d.Symbols.Group(symIdx).Shape.Value = -3
					SetColorToWhiteGradient(d.Symbols.Group(symIdx).Fill, Color.Pink)
				Case 9
					d.Symbols.Group(symIdx).Shape.Value = -3
					SetColorToWhiteGradient(d.Symbols.Group(symIdx).Fill, Color.Yellow)
				Case 10
					d.Symbols.Group(symIdx).Shape.Value = -3
					SetColorToWhiteGradient(d.Symbols.Group(symIdx).Fill, Color.Black)
				Case 11, 12, 13, 14, 15, 16, 17, 18, 19
					d.Symbols.Group(symIdx).Shape.Value = -3
					' The Colors index is r + 1 - 10, so r = 11..19 reads entries 2..10.
					' AppGlobals.GridSettings.ArgbColors must reach at least index 10 here, and each
					' entry is taken as a packed ARGB integer.
					SetColorToWhiteGradient(d.Symbols.Group(symIdx).Fill, Color.FromArgb(AppGlobals.GridSettings.ArgbColors(r + 1 - 10)))
				Case 20
					d.Symbols.Group(symIdx).Shape.Value = -3
					SetColorToWhiteGradient(d.Symbols.Group(symIdx).Fill, Color.Gold)
				' Slots 21 to 40 switch to shape -4 and read ArgbColors(r + 1 - 20). For example,
				' r = 21 reads entry 2 and r = 40 reads entry 21.
				Case 21, 22, 23, 24, 25, 26, 27, 28, 29, 30, 31, 32, 33, 34, 35, 36, 37, 38, 39, 40
					d.Symbols.Group(symIdx).Shape.Value = -4
					SetColorToWhiteGradient(d.Symbols.Group(symIdx).Fill, Color.FromArgb(AppGlobals.GridSettings.ArgbColors(r + 1 - 20)))
				' Slots 41 to 60 use shape -5 with the same offset pattern. r = 41 reads entry 2
				' and r = 60 reads entry 21, so the colours repeat in step with the previous
				' block.
				Case 41, 42, 43, 44, 45, 46, 47, 48, 49, 50, 51, 52, 53, 54, 55, 56, 57, 58, 59, 60
					d.Symbols.Group(symIdx).Shape.Value = -5
					SetColorToWhiteGradient(d.Symbols.Group(symIdx).Fill, Color.FromArgb(AppGlobals.GridSettings.ArgbColors(r + 1 - 40)))
				' Slots 61 to 80 use shape -6. r + 1 - 60 again spans entries 2 to 21.
				Case 61, 62, 63, 64, 65, 66, 67, 68, 69, 70, 71, 72, 73, 74, 75, 76, 77, 78, 79, 80
					d.Symbols.Group(symIdx).Shape.Value = -6
					SetColorToWhiteGradient(d.Symbols.Group(symIdx).Fill, Color.FromArgb(AppGlobals.GridSettings.ArgbColors(r + 1 - 60)))
				' Because the loop stops at NumSyms = 100, this branch covers only slots 81 to
				' 100, reading entries 2 to 21 with shape -17. Raising NumSyms would push the
				' index past 21 into entries the table may not have.
				Case Else
					d.Symbols.Group(symIdx).Shape.Value = -17
					SetColorToWhiteGradient(d.Symbols.Group(symIdx).Fill, Color.FromArgb(AppGlobals.GridSettings.ArgbColors(r + 1 - 80)))
			End Select
		Next r
		
		' Sets the overall graph dimensions and the four outer borders, with a wider right border
		' (30 against 12).
		d.PD.GraphSizeHeight = 7000
		d.PD.GraphSizeWidth = 10000
		d.PD.BorderTop = 12
		d.PD.BorderBottom = 12
		d.PD.BorderLeft = 12
		d.PD.BorderRight = 30
		
		' i = 6 is shared by most text lines below as their last two spacing arguments, so
		' changing it shifts all of them together. The reference labels use i / 2, which is 3.
		i = 6
		'TITLES
		Select Case AppGlobals.ModeSwitch
			Case AppGlobals.SwitchState.Off
				d.Labs.TitleTop1 = CreateTextLine(1, StringTable5.GetResourceId(322349), 11, _
					Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 1, i, i, 0)
				d.Labs.TitleTop2 = CreateTextLine(0, "", 11, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 1, i, i, 0)
			Case AppGlobals.SwitchState.On
				d.Labs.TitleTop1 = CreateTextLine(1, StringTable5.GetResourceId(323284), 11, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 1, 6, 0, 0)
				d.Labs.TitleTop2 = CreateTextLine(1, StringTable5.GetResourceId(323302), 9, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 1, 6, 23, 0)
		End Select
		' The bottom, left and right titles are all created with an empty text and a first
		' argument of 0. The right-side titles differ only by passing 2 in the ninth argument.
		d.Labs.TitleBottom1 = CreateTextLine(0, "", 11, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 1, i, i, 0)
		d.Labs.TitleBottom2 = CreateTextLine(0, "", 11, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 1, i, i, 0)
		d.Labs.TitleLeft1 = CreateTextLine(0, "", 11, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 1, i, i, 0)
		d.Labs.TitleLeft2 = CreateTextLine(0, "", 11, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 1, i, i, 0)
		d.Labs.TitleRight1 = CreateTextLine(0, "", 11, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 2, 1, 1, i, i, 0)
		d.Labs.TitleRight2 = CreateTextLine(0, "", 11, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 2, 1, 1, i, i, 0)
		
		' NumComments = 1 gives Comments slots 0 and 1, and only slot 1 receives a text line.
		d.Labs.NumComments = 1
		ReDim d.Labs.Comments(d.Labs.NumComments)
		d.Labs.Comments(1) = CreateTextLine(0, StringTable5.GetResourceId(322356), 8, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 1, 0, 0, 0)
		
		
		d.Legend.Active = 1
		d.Legend.ActiveOnlyIfMultiGroups = 1
		d.Legend.NumColumns = 0
		d.Legend.EntryDirection = 0
		' EntryOrder holds the identity sequence 0 to 3 across its four slots.
		ReDim d.Legend.EntryOrder(3)
		d.Legend.EntryOrder(0) = 0
		d.Legend.EntryOrder(1) = 1
		d.Legend.EntryOrder(2) = 2
		d.Legend.EntryOrder(3) = 3
		SetColorToWhiteGradient(d.Legend.Fill, Color.Fuchsia)
		InitGroupsWithColor(1, 2, 0, 0, 1, 1, Color.Blue, d.Legend.Frame)
		InitAddEnds(0, 0, 0, d.Legend.FrameAddEnds)
		d.Legend.Label = CreateTextLine(1, StringTable5.GetResourceId(322367), 10, _
			Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 0, i, i, 0)
		d.Legend.Label2 = CreateTextLine(0, StringTable5.GetResourceId(43571), 10, _
			Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 0, i, i, 0)
		d.Legend.ShiftH = 0
		d.Legend.ShiftV = 0
		d.Legend.Width = 200
		d.Legend.Height = 200
		d.Legend.Inside = 0
		d.Legend.ShowFill = 0
		d.Legend.ShowFrame = 0
		d.Legend.ShowGroups = 1
		d.Legend.MarginInsideBetweenColumns = 10
		d.Legend.MarginInsideBetweenSymText = 7
		d.Legend.MarginInsideBottom = 10
		d.Legend.MarginInsideLeft = 10
		d.Legend.MarginInsideRight = 10
		d.Legend.MarginInsideTop = 10
		d.Legend.MarginBottom = 20
		d.Legend.MarginLeft = 20
		d.Legend.MarginRight = 20
		d.Legend.MarginTop = 20
		d.Legend.SpacingAfter = 0
		d.Legend.SpacingBefore = 5
		d.Legend.Order = 0
		d.Legend.Position = 10
		d.Legend.Inside = 0
		d.Legend.Transparency = 0
		d.Legend.GLabColorSource = 0
		d.Legend.GLabTextSource = 1
		' GroupOrder has slots 0 to 100 while the loop fills 1 to 100. Slot 0 keeps the zero that
		' ReDim gives it, so every slot equals its own index.
		ReDim d.Legend.GroupOrder(d.NumSyms)
		Dim groupFirst As Integer = 1
		Dim groupLast As Integer = d.NumSyms
		For x = groupFirst To groupLast
			d.Legend.GroupOrder(x) = x
		Next x
		' Tying NumGLab to Symbols.NumGroups gives one group label per palette slot. The loop
		' below configures all 101 of them, slot 0 included, as kind 1.
		d.Legend.NumGLab = d.Symbols.NumGroups
		ReDim d.Legend.GLab(d.Legend.NumGLab)
		Dim gLabFirst As Integer = 0
		Dim gLabLast As Integer = d.Legend.NumGLab
		For y = gLabFirst To gLabLast
			ConfigureLegendGroup(1, y, d.Legend.GLab(y))
		Next y
		d.Legend.GLabUseActualSymSize = 1
		d.Legend.VertSpacingType = 1
		d.Legend.GLabDisplayAsSquares = 0
		d.Legend.TLabColorSource = 0
		d.Legend.TLabWidthSource = 0
		' TLab gets slots 0 to 11, all configured as kind 2. Only slots 1 to 11 then receive texts
		' below, so slot 0 keeps just what the configure call gave it.
		d.Legend.NumTLab = 11
		ReDim d.Legend.TLab(d.Legend.NumTLab)
		Dim tLabFirst As Integer = 0
		Dim tLabLast As Integer = d.Legend.NumTLab
		For tIdx = tLabFirst To tLabLast
			ConfigureLegendGroup(2, tIdx, d.Legend.TLab(tIdx))
		Next tIdx
		d.Legend.VLabColorSource = 0
		d.Legend.VLabWidthSource = 0
		' VLab and SLab each get two slots (0 and 1), configured as kinds 3 and 4 respectively.
		d.Legend.NumVLab = 1
		ReDim d.Legend.VLab(d.Legend.NumVLab)
		Dim vLabFirst As Integer = 0
		Dim vLabLast As Integer = d.Legend.NumVLab
		For vIdx = vLabFirst To vLabLast
			ConfigureLegendGroup(3, vIdx, d.Legend.VLab(vIdx))
		Next vIdx
		d.Legend.SLabColorSource = 0
		d.Legend.SLabUseActualSymSize = 1
		d.Legend.SLabDisplayAsSquares = 0
		d.Legend.NumSLab = 1
		ReDim d.Legend.SLab(d.Legend.NumSLab)
		Dim sLabFirst As Integer = 0
		Dim sLabLast As Integer = d.Legend.NumSLab
		For sIdx = sLabFirst To sLabLast
			ConfigureLegendGroup(4, sIdx, d.Legend.SLab(sIdx))
		Next sIdx
		
		' These texts are written after the configure loop, so they are the final values of
		' TxT.Text for slots 1 to 11.
		d.Legend.TLab(1).TxT.Text = StringTable5.GetResourceId(323348)
		d.Legend.TLab(2).TxT.Text = StringTable5.GetResourceId(323363)
		d.Legend.TLab(3).TxT.Text = StringTable5.GetResourceId(323374)
		d.Legend.TLab(4).TxT.Text = StringTable5.GetResourceId(323383)
		d.Legend.TLab(5).TxT.Text = StringTable5.GetResourceId(323392)
		d.Legend.TLab(6).TxT.Text = StringTable5.GetResourceId(282303)
		d.Legend.TLab(7).TxT.Text = StringTable5.GetResourceId(323401)
		d.Legend.TLab(8).TxT.Text = StringTable5.GetResourceId(323418)
		d.Legend.TLab(9).TxT.Text = StringTable5.GetResourceId(278644)
		d.Legend.TLab(10).TxT.Text = StringTable5.GetResourceId(323431)
		d.Legend.TLab(11).TxT.Text = StringTable5.GetResourceId(323442)
		
		'================================================================================================================================
		d.NumLines = 1
		' Line gets slots 0 and 1, and the loop starting at 1 configures only slot 1 with a red
		' style and empty strings.
		ReDim d.Line(d.NumLines)
		Dim lineFirst As Integer = 1
		Dim lineLast As Integer = d.NumLines
		For lineIdx = lineFirst To lineLast
			ConfigureLineGroups(0, 1, 2, 0, 0, 1, 1, Color.Red, "", "", "", "", d.Line(lineIdx))
		Next lineIdx
		
		' The data bars attached to the axis structures start inactive. The separately styled
		' DataBar fields are set further down.
		d.AxisLeft.DataBar.Active = 0
		d.AxisRight.DataBar.Active = 0
		d.AxisTop.DataBar.Active = 0
		d.AxisBottom.DataBar.Active = 0
		
		'Datalines
		d.DataLineLeft.Active = 0
		' All four data lines start inactive. Left and right pass 0 as the second style argument,
		' while top and bottom pass 1.
		InitGroupsWithColor(100, 0, 0, 0, 1, 1, Color.Black, d.DataLineLeft.Line)
		InitAddEnds(1, 0, 0, d.DataLineLeft.LineAddEnds)
		d.DataLineRight.Active = 0
		InitGroupsWithColor(100, 0, 0, 0, 1, 1, Color.Black, d.DataLineRight.Line)
		InitAddEnds(1, 0, 0, d.DataLineRight.LineAddEnds)
		d.DataLineTop.Active = 0
		InitGroupsWithColor(100, 1, 0, 0, 1, 1, Color.Black, d.DataLineTop.Line)
		InitAddEnds(1, 0, 0, d.DataLineTop.LineAddEnds)
		d.DataLineBottom.Active = 0
		InitGroupsWithColor(100, 1, 0, 0, 1, 1, Color.Black, d.DataLineBottom.Line)
		InitAddEnds(1, 0, 0, d.DataLineBottom.LineAddEnds)
		
		Dim barArgb As Integer
		' blackArgb is the border colour for all four bars, and barArgb changes per bar: blue,
		' red, green and yellow.
		blackArgb = Color.Black.ToArgb()
		barArgb = Color.Blue.ToArgb()
		' fill is rebuilt from barArgb before each ApplyBarStyle call, so each bar receives the
		' colour assigned just above it.
		SetArgbToWhiteGradient(fill, barArgb)
		ApplyBarStyle(0, blackArgb, 0, 2, 1, fill, 0, 2, 10, d.DataBarLeft)
		barArgb = Color.Red.ToArgb()
		SetArgbToWhiteGradient(fill, barArgb)
		ApplyBarStyle(0, blackArgb, 0, 2, 1, fill, 0, 2, 10, d.DataBarRight)
		barArgb = Color.Green.ToArgb()
		SetArgbToWhiteGradient(fill, barArgb)
		ApplyBarStyle(0, blackArgb, 0, 2, 1, fill, 0, 2, 10, d.DataBarTop)
		barArgb = Color.Yellow.ToArgb()
		SetArgbToWhiteGradient(fill, barArgb)
		ApplyBarStyle(0, blackArgb, 0, 2, 1, fill, 0, 2, 10, d.DataBarBottom)
		
		' The two vertical and two horizontal marker lines start inactive with empty text. They
		' use dark blue and dark red, with second style argument 0 for vertical and 1 for
		' horizontal.
		d.Line1Vert.Active = 0
		d.Line1Vert.Txt = ""
		InitGroupsWithColor(1, 0, 0, 0, 1, 1, Color.DarkBlue, d.Line1Vert.Line)
		InitAddEnds(1, 0, 0, d.Line1Vert.LineAddEnds)
		
		d.Line2Vert.Active = 0
		d.Line2Vert.Txt = ""
		InitGroupsWithColor(1, 0, 0, 0, 1, 1, Color.DarkBlue, d.Line2Vert.Line)
		InitAddEnds(1, 0, 0, d.Line2Vert.LineAddEnds)
		
		d.Line1Hort.Active = 0
		d.Line1Hort.Txt = ""
		InitGroupsWithColor(1, 1, 0, 0, 1, 1, Color.DarkRed, d.Line1Hort.Line)
		InitAddEnds(1, 0, 0, d.Line1Hort.LineAddEnds)
		
		d.Line2Hort.Active = 0
		d.Line2Hort.Txt = ""
		InitGroupsWithColor(1, 1, 0, 0, 1, 1, Color.DarkRed, d.Line2Hort.Line)
		InitAddEnds(1, 0, 0, d.Line2Hort.LineAddEnds)
		
		' The regression, residual, polynomial, confidence, smoothing and spline overlays all
		' start inactive with a black style. The two confidence overlays use 30 calculation points
		' and alpha 0.05, while the others that set NumCalcs use 50.
		d.RegLine.Active = 0
		InitGroupsWithColor(100, 2, 0, 0, 1, 1, Color.Black, d.RegLine.Line)
		InitAddEnds(0, 0, 0, d.RegLine.LineAddEnds)
		d.RegLine.Option1 = 0
		
		d.ResidLine.Active = 0
		InitGroupsWithColor(100, 2, 0, 0, 1, 1, Color.Black, d.ResidLine.Line)
		InitAddEnds(1, 0, 0, d.ResidLine.LineAddEnds)
		
		d.Poly.Active = 0
		InitGroupsWithColor(100, 2, 0, 0, 1, 1, Color.Black, d.Poly.Line)
		InitAddEnds(0, 0, 0, d.Poly.LineAddEnds)
		d.Poly.NumCalcs = 50
		d.Poly.Option1 = 2
		
		d.CLInd.Active = 0
		InitGroupsWithColor(100, 2, 0, 0, 1, 1, Color.Black, d.CLInd.Line)
		InitAddEnds(0, 0, 0, d.CLInd.LineAddEnds)
		d.CLInd.NumCalcs = 30
		d.CLInd.Alpha = 0.05
		
		d.CLMean.Active = 0
		InitGroupsWithColor(100, 2, 0, 0, 1, 1, Color.Black, d.CLMean.Line)
		InitAddEnds(0, 0, 0, d.CLMean.LineAddEnds)
		d.CLMean.NumCalcs = 30
		d.CLMean.Alpha = 0.05
		
		d.Lowess.Active = 0
		InitGroupsWithColor(100, 2, 0, 0, 1, 1, Color.Black, d.Lowess.Line)
		InitAddEnds(0, 0, 0, d.Lowess.LineAddEnds)
		d.Lowess.NumCalcs = 50
		d.Lowess.Option1 = 1
		d.Lowess.Option2 = 40
		d.Lowess.Option3 = 0
		
		d.MedSmooth.Active = 0
		InitGroupsWithColor(100, 2, 0, 0, 1, 1, Color.Black, d.MedSmooth.Line)
		InitAddEnds(0, 0, 0, d.MedSmooth.LineAddEnds)
		d.MedSmooth.NumCalcs = 50
		d.MedSmooth.Option1 = 5
		
		d.Spline.Active = 0
		InitGroupsWithColor(100, 2, 0, 0, 1, 1, Color.Black, d.Spline.Line)
		InitAddEnds(0, 0, 0, d.Spline.LineAddEnds)
		d.Spline.NumCalcs = 50
		d.Spline.Option1 = 0
		
		' The connecting line is the only overlay whose active state depends on the mode: it is on
		' in mode On and off in mode Off. Its style below is set the same in both modes.
		Select Case AppGlobals.ModeSwitch
			Case AppGlobals.SwitchState.Off
				d.ConnLine.Active = 0
			Case AppGlobals.SwitchState.On
				d.ConnLine.Active = 1
		End Select
		InitGroupsWithColor(100, 2, 0, 0, 1, 1, Color.Black, d.ConnLine.Line)
		InitAddEnds(0, 0, 0, d.ConnLine.LineAddEnds)
		d.ConnLine.Option1 = 1
		
		' The mean lines start inactive and follow the vertical-0 / horizontal-1 pattern in their
		' second style argument.
		d.MeanLineVert.Active = 0
		InitGroupsWithColor(100, 0, 0, 0, 1, 1, Color.Black, d.MeanLineVert.Line)
		InitAddEnds(1, 0, 0, d.MeanLineVert.LineAddEnds)
		d.MeanLineHort.Active = 0
		InitGroupsWithColor(100, 1, 0, 0, 1, 1, Color.Black, d.MeanLineHort.Line)
		InitAddEnds(1, 0, 0, d.MeanLineHort.LineAddEnds)
		
		' All four extend amounts are zero while their active flags are 1.
		d.Meta.ExtendXLeft = 0
		d.Meta.ExtendXRight = 0
		d.Meta.ExtendXLeftActive = 1
		d.Meta.ExtendXRightActive = 1
		d.Meta.ExtendYTop = 0
		d.Meta.ExtendYBottom = 0
		d.Meta.ExtendYTopActive = 1
		d.Meta.ExtendYBottomActive = 1
		
		'Ticks
		SetTickmark(0, 1, 4, 0, Color.Black, d.DataTickLeft)
		SetTickmark(0, 1, 4, 0, Color.Black, d.DataTickRight)
		SetTickmark(0, 1, 4, 0, Color.Black, d.DataTickTop)
		SetTickmark(0, 1, 4, 0, Color.Black, d.DataTickBottom)
		
		' Only the left and bottom axes start active with visible lines, and only they pass 1 as
		' the first argument for major ticks. Right and top are fully configured but inactive.
		d.AxisLeft.Active = 1
		d.AxisLeft.CrossesAxis = ""
		SetTickmark(1, 1, 6, 0, Color.Black, d.AxisLeft.TickMajor)
		SetTickmark(0, 1, 3, 0, Color.Black, d.AxisLeft.TickMinor)
		d.AxisLeft.Scale = 1
		d.AxisLeft.LogBaseId = 8
		d.AxisLeft.LogFormat = 0
		InitGroupsWithColor(1, 1, 0, 0, 1, 1, Color.Black, d.AxisLeft.Line)
		InitAddEnds(1, 0, 0, d.AxisLeft.LineAddEnds)
		d.AxisLeft.Line.Active = 1
		
		d.AxisRight.Active = 0
		d.AxisRight.CrossesAxis = ""
		SetTickmark(0, 1, 6, 0, Color.Black, d.AxisRight.TickMajor)
		SetTickmark(0, 1, 3, 0, Color.Black, d.AxisRight.TickMinor)
		d.AxisRight.Scale = 1
		d.AxisRight.LogBaseId = 8
		d.AxisRight.LogFormat = 0
		InitGroupsWithColor(1, 1, 0, 0, 1, 1, Color.Black, d.AxisRight.Line)
		InitAddEnds(1, 0, 0, d.AxisRight.LineAddEnds)
		d.AxisRight.Line.Active = 0
		
		d.AxisTop.Active = 0
		d.AxisTop.CrossesAxis = ""
		SetTickmark(0, 1, 6, 0, Color.Black, d.AxisTop.TickMajor)
		SetTickmark(0, 1, 3, 0, Color.Black, d.AxisTop.TickMinor)
		d.AxisTop.Scale = 1
		d.AxisTop.LogBaseId = 8
		d.AxisTop.LogFormat = 0
		InitGroupsWithColor(1, 1, 0, 0, 1, 1, Color.Black, d.AxisTop.Line)
		InitAddEnds(1, 0, 0, d.AxisTop.LineAddEnds)
		d.AxisTop.Line.Active = 0
		
		d.AxisBottom.Active = 1
		d.AxisBottom.CrossesAxis = ""
		SetTickmark(1, 1, 6, 0, Color.Black, d.AxisBottom.TickMajor)
		SetTickmark(0, 1, 3, 0, Color.Black, d.AxisBottom.TickMinor)
		d.AxisBottom.Scale = 1
		d.AxisBottom.LogBaseId = 8
		d.AxisBottom.LogFormat = 0
		InitGroupsWithColor(1, 1, 0, 0, 1, 1, Color.Black, d.AxisBottom.Line)
		InitAddEnds(1, 0, 0, d.AxisBottom.LineAddEnds)
		d.AxisBottom.Line.Active = 1
		
		'Labels
		SetTextLine(d.AxisLeft.Label, 1, StringTable5.GetResourceId(322374), 11, _
			Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 0, i, i)
		SetTextLine(d.AxisRight.Label, 0, StringTable5.GetResourceId(322374), _
			11, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 2, 1, 0, i, i)
		SetTextLine(d.AxisTop.Label, 0, StringTable5.GetResourceId(322381), _
			11, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 3, 1, 0, i, i)
		SetTextLine(d.AxisBottom.Label, 1, StringTable5.GetResourceId(322381), _
			11, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 3, 1, 0, i, i)
		
		'REF LINES AND ZONES
		'=======================================================================================================================================================
		d.AxisLeft.Ref.Active = 1
		d.AxisLeft.Ref.MajorType = 0
		d.AxisLeft.Ref.MajorCountIn = 5
		d.AxisLeft.Ref.MajorUnitIn = 10
		d.AxisLeft.Ref.MajorUnitType = 1
		d.AxisLeft.Ref.MajorList = ""
		d.AxisLeft.Ref.MinorType = 0
		d.AxisLeft.Ref.MinorCountIn = 5
		d.AxisLeft.Ref.MinorList = ""
		d.AxisLeft.Ref.ExtendMinorTicks = 1
		d.AxisLeft.Ref.MinHold = ""
		d.AxisLeft.Ref.MaxHold = ""
		d.AxisLeft.Ref.MaxLineStr = ""
		d.AxisLeft.Ref.MaxRefPtStr = ""
		d.AxisLeft.Ref.MinLineStr = ""
		d.AxisLeft.Ref.MinRefPtStr = ""
		' In Visual Basic, / is floating-point division, so i / 2 passes 3 for i = 6.
		d.AxisLeft.Ref.Label = CreateTextLine(1, "", 10, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 2, 1, i / 2, i / 2, 0)
		d.AxisLeft.Ref.DecimalsIn = 0
		d.AxisLeft.Ref.Characters = 8
		d.AxisLeft.Ref.NumRefs = 0
		ReDim d.AxisLeft.Ref.RefValue(d.AxisLeft.Ref.NumRefs)
		ReDim d.AxisLeft.Ref.RefLab(d.AxisLeft.Ref.NumRefs)
		d.AxisLeft.Ref.RefValue(0) = 0
		d.AxisLeft.Ref.RefLab(0) = ""
		
		
		
		'=======================================================================================================================================================
		d.AxisRight.Ref = AppHelpers.DeepClone(d.AxisLeft.Ref)
		d.AxisRight.Ref.Label.HortAlign = 0
		d.AxisRight.Ref.Active = 0
		d.AxisRight.Ref.Label.Active = 0
		
		'=======================================================================================================================================================
		
		'X AXIS REFS
		
		d.AxisBottom.Ref.Active = 1
		d.AxisBottom.Ref.MajorType = 0
		d.AxisBottom.Ref.MajorCountIn = 5
		d.AxisBottom.Ref.MajorUnitIn = 10
		d.AxisBottom.Ref.MajorUnitType = 1
		d.AxisBottom.Ref.MinorType = 0
		d.AxisBottom.Ref.MinorCountIn = 5
		d.AxisBottom.Ref.MinorList = ""
		d.AxisBottom.Ref.ExtendMinorTicks = 1
		d.AxisBottom.Ref.MinHold = ""
		d.AxisBottom.Ref.MaxHold = ""
		d.AxisBottom.Ref.MaxLineStr = ""
		d.AxisBottom.Ref.MaxRefPtStr = ""
		d.AxisBottom.Ref.MinLineStr = ""
		d.AxisBottom.Ref.MinRefPtStr = ""
		d.AxisBottom.Ref.Label = CreateTextLine(1, "", 10, Color.Black, StringTable5.GetResourceId(28276), 0, 0, 0, 0, 1, 1, i / 2, i / 2, 0)
		d.AxisBottom.Ref.DecimalsIn = 0
		d.AxisBottom.Ref.Characters = 8
		d.AxisBottom.Ref.NumRefs = 0
		ReDim d.AxisBottom.Ref.RefValue(d.AxisBottom.Ref.NumRefs)
		ReDim d.AxisBottom.Ref.RefLab(d.AxisBottom.Ref.NumRefs)
		d.AxisBottom.Ref.RefValue(0) = 0
		d.AxisBottom.Ref.RefLab(0) = ""
		' The top scale is derived from the finished bottom scale in the same way the right scale
		' is derived from the left, then turned off along with its label.
		d.AxisTop.Ref = AppHelpers.DeepClone(d.AxisBottom.Ref)
		d.AxisTop.Ref.Active = 0
		d.AxisTop.Ref.Label.Active = 0
		
		'GRIDS
		d.AxisLeft.GridMajor.Active = 0
		InitGroupsWithColor(1, 5, 0, 0, 1, 1, Color.LightGray, d.AxisLeft.GridMajor.Line)
		InitAddEnds(1, 0, 0, d.AxisLeft.GridMajor.LineAddEnds)
		d.AxisLeft.GridMinor.Active = 0
		InitGroupsWithColor(1, 5, 0, 0, 1, 1, Color.LightGray, d.AxisLeft.GridMinor.Line)
		InitAddEnds(1, 0, 0, d.AxisLeft.GridMinor.LineAddEnds)
		d.AxisRight.GridMajor.Active = 0
		InitGroupsWithColor(1, 5, 0, 0, 1, 1, Color.LightGray, d.AxisRight.GridMajor.Line)
		InitAddEnds(1, 0, 0, d.AxisRight.GridMajor.LineAddEnds)
		d.AxisRight.GridMinor.Active = 0
		InitGroupsWithColor(1, 5, 0, 0, 1, 1, Color.LightGray, d.AxisRight.GridMinor.Line)
		InitAddEnds(1, 0, 0, d.AxisRight.GridMinor.LineAddEnds)
		d.AxisTop.GridMajor.Active = 0
		InitGroupsWithColor(1, 3, 0, 0, 1, 1, Color.LightGray, d.AxisTop.GridMajor.Line)
		InitAddEnds(1, 0, 0, d.AxisTop.GridMajor.LineAddEnds)
		d.AxisTop.GridMinor.Active = 0
		InitGroupsWithColor(1, 3, 0, 0, 1, 1, Color.LightGray, d.AxisTop.GridMinor.Line)
		InitAddEnds(1, 0, 0, d.AxisTop.GridMinor.LineAddEnds)
		d.AxisBottom.GridMajor.Active = 0
		InitGroupsWithColor(1, 3, 0, 0, 1, 1, Color.LightGray, d.AxisBottom.GridMajor.Line)
		InitAddEnds(1, 0, 0, d.AxisBottom.GridMajor.LineAddEnds)
		d.AxisBottom.GridMinor.Active = 0
		InitGroupsWithColor(1, 3, 0, 0, 1, 1, Color.LightGray, d.AxisBottom.GridMinor.Line)
		InitAddEnds(1, 0, 0, d.AxisBottom.GridMinor.LineAddEnds)
		
		' Mode On then turns on the major grids on all four axes, while the minor grids stay off
		' in both modes.
		Select Case AppGlobals.ModeSwitch
			Case AppGlobals.SwitchState.Off
				d.AxisLeft.GridMajor.Active = 0
				d.AxisRight.GridMajor.Active = 0
				d.AxisTop.GridMajor.Active = 0
				d.AxisBottom.GridMajor.Active = 0
			Case AppGlobals.SwitchState.On
				d.AxisLeft.GridMajor.Active = 1
				d.AxisRight.GridMajor.Active = 1
				d.AxisTop.GridMajor.Active = 1
				d.AxisBottom.GridMajor.Active = 1
		End Select
		
		'Sunflower
		d.Sun.Active = 0
		d.Sun.NumXBins = 10
		d.Sun.NumYBins = 10
		d.Sun.NumZBins = 90
		d.Sun.MaxPetals = 40
		InitGroupsWithColor(1, 2, 0, 0, 1, 1, Color.Gray, d.Sun.Line)
		InitAddEnds(1, 0, 0, d.Sun.LineAddEnds)
		
		' Each border plot type is initialised twice: the horizontal variant passes 1 and the
		' vertical variant passes 0.
		ChartRenderer.InitBoxPlotDefaults(1, d.BorderBoxHort)
		ChartRenderer.InitBoxPlotDefaults(0, d.BorderBoxVert)
		ChartRenderer.InitDotPlotDefaults(1, d.BorderDotHort)
		ChartRenderer.InitDotPlotDefaults(0, d.BorderDotVert)
		ChartRenderer.InitDensityTraceDefaults(1, d.BorderDTraceHort)
		ChartRenderer.InitDensityTraceDefaults(0, d.BorderDTraceVert)
		ChartRenderer.InitHistogramDefaults(1, d.BorderHistoHort)
		ChartRenderer.InitHistogramDefaults(0, d.BorderHistoVert)
		
		' Both border order arrays hold the identity sequence 0 to 3 across four slots.
		ReDim d.BorderOrderHort(3)
		For hortIdx = 0 To 3
			d.BorderOrderHort(hortIdx) = hortIdx
		Next hortIdx
		ReDim d.BorderOrderVert(3)
		For vertIdx = 0 To 3
			d.BorderOrderVert(vertIdx) = vertIdx
		Next vertIdx
		
		d.RegLine.Option1 = 0
		
	End Sub
	
	
End Module
End Namespace
