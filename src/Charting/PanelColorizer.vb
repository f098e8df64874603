' Builds and applies the program's color tables, all of which live in shared AppGlobals state.
' InitColorTable fills AppGlobals.ValueTable with hue ramps, grays and fixed colors.
' BuildLookupTables then tags each index 0 to 330 with a category, family and position, and
' derives per-family and per-category index lists from those tags. BuildGradientPalette rewrites
' the palette entries from one of several styles, so InitColorTable and BuildLookupTables must
' both have run first. LoadColorScheme fills a subgroup's color stops from a numbered preset.
' UpdateLedColors and RefreshItemStates push group colors and selection state into control arrays
' on a PanelFrm through late-bound CallByName calls.
Namespace Charting
Module PanelColorizer
	Public Sub ValidatePanel(ByRef frm As PASS_2010.PanelFrm)
	End Sub

	Public Sub SavePanelSettings(ByRef caption As String, ByRef itemIndex As Integer, ByRef chap As Short, ByRef xPos As Single, ByRef yPos As Single, ByRef slot As ChartHelpers.PaletteSlot, ByRef options As PassStructures.ProjectOptions, ByRef frm As PASS_2010.PanelFrm)
	End Sub

	Public Sub ResetPanel(ByRef frm As PASS_2010.PanelFrm)
	End Sub

	Public Sub AttachPanelHandler(ByRef options As PassStructures.ProjectOptions, ByRef frm As PASS_2010.PanelFrm)
	End Sub

	''' <summary>
	''' Colors the controls at ledIndex in two control arrays of the form from
	''' options.Groups(ledIndex). ledIndex must be valid both for options.Groups and for those
	''' control arrays, otherwise the indexing fails.
	''' </summary>
	Public Sub UpdateLedColors(ByRef ledIndex As Integer, ByRef options As PassStructures.ProjectOptions, ByRef frm As PASS_2010.PanelFrm)
		Dim entry As PassStructures.GroupEntry
		Call RenderHelpers.AllocateRowCells(entry)
		entry = options.Groups(ledIndex)
		Dim formatText As String
		Call RenderHelpers.SetCounterBounds(-1, 0, entry)
		' frm.Controls(name) returns a control array, so (ledIndex) picks one member, and
		' CallByName with CallType.Let assigns the named property at run time.
		' ColorTranslator.FromOle turns the group's stored OLE color integer into a
		' System.Drawing.Color.
		CallByName(CObj(frm.Controls(StringTable5.GetResourceId(321356)))(ledIndex), StringTable5.GetResourceId(321363), CallType.Let, ColorTranslator.FromOle(entry.ColorValue))
		' The text color of the second control depends on the group's first channel. A Values(2)
		' of 205 or less gives QBColor(15), which is white; anything above gives QBColor(8), which
		' is gray.
		If entry.Channels(0).Values(2) <= 205 Then
			CallByName(CObj(frm.Controls(StringTable5.GetResourceId(6561)))(ledIndex), StringTable5.GetResourceId(321363), CallType.Let, ColorTranslator.FromOle(QBColor(15)))
		Else
			CallByName(CObj(frm.Controls(StringTable5.GetResourceId(6561)))(ledIndex), StringTable5.GetResourceId(321363), CallType.Let, ColorTranslator.FromOle(QBColor(8)))
		End If
		' In display mode 6 the second control copies the same-named property, read with
		' CallType.Get, from a single other form control. In that case no format text is built.
		If options.DisplayMode = 6 Then
			CallByName(CObj(frm.Controls(StringTable5.GetResourceId(6561)))(ledIndex), StringTable5.GetResourceId(278100), CallType.Let, CallByName(frm.Controls(StringTable5.GetResourceId(321813)), StringTable5.GetResourceId(278100), CallType.Get))
		ElseIf options.DecimalPlaces > 0 Then
			' The format text is a resource prefix followed by one "0" per decimal place. For
			' example, DecimalPlaces = 3 appends "000". Zero or negative DecimalPlaces falls to
			' the plain resource format instead.
			formatText = StringTable5.GetResourceId(88037) + New String("0"c, options.DecimalPlaces)
		Else
			formatText = StringTable5.GetResourceId(1949)
		End If
		' Runs in every display mode, after the text-color choice, and sets a second color
		' property from the same group color used for the first control.
		CallByName(CObj(frm.Controls(StringTable5.GetResourceId(6561)))(ledIndex), StringTable5.GetResourceId(321824), CallType.Let, ColorTranslator.FromOle(entry.ColorValue))
	End Sub

	Public Sub DetachPanelHandler(ByRef options As PassStructures.ProjectOptions, ByRef frm As PASS_2010.PanelFrm)
	End Sub

	Public Sub RefreshPanelState(ByRef itemIndex As Integer, ByRef options As PassStructures.ProjectOptions, ByRef frm As PASS_2010.PanelFrm)
	End Sub

	''' <summary>
	''' Walks every color entry 0 to MaxColorIndex and touches only those whose category is 1 or 2.
	''' BuildLookupTables sets those categories for indices 182–224 and 238–254. The control array
	''' must have a member at each of those indices.
	''' </summary>
	Public Sub RefreshItemStates(ByRef selectedIndex As Integer, ByRef frm As PASS_2010.PanelFrm)
		Dim itemIndex As Integer
		For itemIndex = 0 To AppGlobals.LineSettings.MaxColorIndex
			Select Case AppGlobals.LineSettings.ColorEntries(itemIndex).Category
				Case 1, 2
					' When the control's current value, read by CallByName Get, differs from
					' selectedIndex, a method is invoked on that control. Controls already equal
					' to selectedIndex are left alone.
					If selectedIndex <> CallByName(CObj(frm.Controls(StringTable5.GetResourceId(321430)))(itemIndex), StringTable5.GetResourceId(321363), CallType.Get) Then CallByName(CObj(frm.Controls(StringTable5.GetResourceId(321430)))(itemIndex), StringTable5.GetResourceId(321843), CallType.Method)
			End Select
		Next
	End Sub

	Public Sub LoadPanelLayout(ByRef itemIndex As Integer, ByRef layout() As Integer, ByRef frm As PASS_2010.PanelFrm)
	End Sub

	''' <summary>
	''' Fills target as a copy of source and then applies a preset of color stops chosen by
	''' schemeId. After the preset, Values(1..ColorCount) is 1 and the rest of Values(1..10) is 0.
	''' For example, scheme 3 gives five stops, so Values(1..5) = 1 and Values(6..10) = 0.
	''' </summary>
	Public Sub LoadColorScheme(ByRef schemeId As Integer, ByRef target As PassStructures.SubgroupData, ByRef source As PassStructures.SubgroupData)
		Dim slotIndex As Integer
		' Starting from source means any field the preset does not set keeps source's value. For
		' scheme 1 or an unlisted id, that includes ColorCount and all the stop colors.
		target = source
		' Clears all ten value flags first so that stops beyond the new ColorCount end up 0.
		' Without this, a preset with fewer stops would keep flags left over from source.
		For slotIndex = 1 To 10
			target.Values(slotIndex) = 0
		Next
		' Each case sets ColorCount and then stops 1..ColorCount. Stops above ColorCount are left
		' as copied from source. No case sets more than ten stops, matching the ten value flags.
		Select Case schemeId

			' Ten stops stepping from blue through cyan and green to yellow and red.
			Case 2
				target.ColorCount = 10
				target.Colors(1).ColorValue = RGB(0, 6, 254)
				target.Colors(2).ColorValue = RGB(0, 126, 254)
				target.Colors(3).ColorValue = RGB(0, 245, 254)
				target.Colors(4).ColorValue = RGB(0, 254, 149)
				target.Colors(5).ColorValue = RGB(0, 254, 30)
				target.Colors(6).ColorValue = RGB(90, 254, 0)
				target.Colors(7).ColorValue = RGB(203, 254, 0)
				target.Colors(8).ColorValue = RGB(254, 185, 0)
				target.Colors(9).ColorValue = RGB(254, 72, 0)
				target.Colors(10).ColorValue = RGB(254, 0, 48)

			Case 3
				target.ColorCount = 5
				target.Colors(1).ColorValue = RGB(0, 0, 223)
				target.Colors(2).ColorValue = RGB(0, 191, 0)
				target.Colors(3).ColorValue = RGB(255, 255, 0)
				target.Colors(4).ColorValue = RGB(255, 127, 0)
				target.Colors(5).ColorValue = RGB(255, 0, 0)

			Case 4
				target.ColorCount = 3
				target.Colors(1).ColorValue = RGB(0, 0, 255)
				target.Colors(2).ColorValue = RGB(255, 255, 0)
				target.Colors(3).ColorValue = RGB(255, 0, 0)

			Case 5
				target.ColorCount = 10
				target.Colors(1).ColorValue = RGB(183, 169, 255)
				target.Colors(2).ColorValue = RGB(169, 195, 255)
				target.Colors(3).ColorValue = RGB(169, 236, 255)
				target.Colors(4).ColorValue = RGB(169, 255, 236)
				target.Colors(5).ColorValue = RGB(169, 255, 193)
				target.Colors(6).ColorValue = RGB(183, 255, 169)
				target.Colors(7).ColorValue = RGB(224, 255, 169)
				target.Colors(8).ColorValue = RGB(255, 248, 169)
				target.Colors(9).ColorValue = RGB(255, 207, 169)
				target.Colors(10).ColorValue = RGB(255, 170, 170)

			Case 6
				target.ColorCount = 5
				target.Colors(1).ColorValue = RGB(169, 169, 255)
				target.Colors(2).ColorValue = RGB(169, 255, 169)
				target.Colors(3).ColorValue = RGB(255, 255, 169)
				target.Colors(4).ColorValue = RGB(255, 207, 169)
				target.Colors(5).ColorValue = RGB(255, 169, 169)

			Case 7
				target.ColorCount = 3
				target.Colors(1).ColorValue = RGB(169, 169, 255)
				target.Colors(2).ColorValue = RGB(255, 255, 169)
				target.Colors(3).ColorValue = RGB(255, 169, 169)

			Case 8
				target.ColorCount = 2
				target.Colors(1).ColorValue = RGB(0, 0, 255)
				target.Colors(2).ColorValue = RGB(255, 0, 0)

			Case 9
				target.ColorCount = 3
				target.Colors(1).ColorValue = RGB(0, 0, 255)
				target.Colors(2).ColorValue = RGB(0, 0, 0)
				target.Colors(3).ColorValue = RGB(255, 0, 0)

			' Cases 9 to 17 are two- or three-stop ramps between two end colors, some with black
			' or white as the middle stop.
			Case 10
				target.ColorCount = 3
				target.Colors(1).ColorValue = RGB(0, 0, 255)
				target.Colors(2).ColorValue = RGB(255, 255, 255)
				target.Colors(3).ColorValue = RGB(255, 0, 0)

			Case 11
				target.ColorCount = 2
				target.Colors(1).ColorValue = RGB(0, 0, 255)
				target.Colors(2).ColorValue = RGB(255, 255, 0)

			Case 12
				target.ColorCount = 3
				target.Colors(1).ColorValue = RGB(0, 0, 255)
				target.Colors(2).ColorValue = RGB(0, 0, 0)
				target.Colors(3).ColorValue = RGB(255, 255, 0)

			Case 13
				target.ColorCount = 3
				target.Colors(1).ColorValue = RGB(0, 0, 255)
				target.Colors(2).ColorValue = RGB(255, 255, 255)
				target.Colors(3).ColorValue = RGB(255, 255, 0)

			Case 14
				target.ColorCount = 3
				target.Colors(1).ColorValue = RGB(0, 255, 0)
				target.Colors(2).ColorValue = RGB(255, 255, 0)
				target.Colors(3).ColorValue = RGB(255, 0, 0)

			Case 15
				target.ColorCount = 2
				target.Colors(1).ColorValue = RGB(0, 255, 0)
				target.Colors(2).ColorValue = RGB(255, 0, 0)

			Case 16
				target.ColorCount = 3
				target.Colors(1).ColorValue = RGB(0, 255, 0)
				target.Colors(2).ColorValue = RGB(0, 0, 0)
				target.Colors(3).ColorValue = RGB(255, 0, 0)

			Case 17
				target.ColorCount = 3
				target.Colors(1).ColorValue = RGB(0, 255, 0)
				target.Colors(2).ColorValue = RGB(255, 255, 255)
				target.Colors(3).ColorValue = RGB(255, 0, 0)

			Case 18
				target.ColorCount = 3
				target.Colors(1).ColorValue = RGB(0, 0, 127)
				target.Colors(2).ColorValue = RGB(255, 127, 0)
				target.Colors(3).ColorValue = RGB(127, 0, 0)

			Case 19
				target.ColorCount = 4
				target.Colors(1).ColorValue = RGB(0, 0, 127)
				target.Colors(2).ColorValue = RGB(127, 0, 127)
				target.Colors(3).ColorValue = RGB(233, 0, 0)
				target.Colors(4).ColorValue = RGB(225, 127, 0)

			Case 20
				target.ColorCount = 4
				target.Colors(1).ColorValue = RGB(0, 0, 0)
				target.Colors(2).ColorValue = RGB(0, 0, 95)
				target.Colors(3).ColorValue = RGB(159, 0, 79)
				target.Colors(4).ColorValue = RGB(225, 175, 0)

			Case 21
				target.ColorCount = 4
				target.Colors(1).ColorValue = RGB(0, 0, 0)
				target.Colors(2).ColorValue = RGB(255, 0, 0)
				target.Colors(3).ColorValue = RGB(255, 127, 0)
				target.Colors(4).ColorValue = RGB(255, 255, 0)

			' Cases 22 to 32 each blend a single color into white.
			Case 22
				target.ColorCount = 2
				target.Colors(1).ColorValue = RGB(71, 0, 126)
				target.Colors(2).ColorValue = RGB(255, 255, 255)

			Case 23
				target.ColorCount = 3
				target.Colors(1).ColorValue = RGB(0, 0, 0)
				target.Colors(2).ColorValue = RGB(92, 94, 173)
				target.Colors(3).ColorValue = RGB(255, 255, 255)

			Case 24
				target.ColorCount = 2
				target.Colors(1).ColorValue = RGB(0, 12, 127)
				target.Colors(2).ColorValue = RGB(255, 255, 255)

			Case 25
				target.ColorCount = 2
				target.Colors(1).ColorValue = RGB(0, 0, 255)
				target.Colors(2).ColorValue = RGB(255, 255, 255)

			Case 26
				target.ColorCount = 2
				target.Colors(1).ColorValue = RGB(0, 77, 126)
				target.Colors(2).ColorValue = RGB(255, 255, 255)

			Case 27
				target.ColorCount = 2
				target.Colors(1).ColorValue = RGB(0, 126, 21)
				target.Colors(2).ColorValue = RGB(255, 255, 255)

			Case 28
				target.ColorCount = 2
				target.Colors(1).ColorValue = RGB(126, 47, 0)
				target.Colors(2).ColorValue = RGB(255, 255, 255)

			Case 29
				target.ColorCount = 2
				target.Colors(1).ColorValue = RGB(255, 126, 0)
				target.Colors(2).ColorValue = RGB(255, 255, 255)

			Case 30
				target.ColorCount = 2
				target.Colors(1).ColorValue = RGB(191, 0, 0)
				target.Colors(2).ColorValue = RGB(255, 255, 255)

			Case 31
				target.ColorCount = 2
				target.Colors(1).ColorValue = RGB(255, 0, 0)
				target.Colors(2).ColorValue = RGB(255, 255, 255)

			Case 32
				target.ColorCount = 2
				target.Colors(1).ColorValue = RGB(0, 0, 0)
				target.Colors(2).ColorValue = RGB(255, 255, 255)

			Case 33
				target.ColorCount = 2
				target.Colors(1).ColorValue = RGB(255, 255, 255)
				target.Colors(2).ColorValue = RGB(0, 0, 0)

			' Cases 34 and 35 are symmetric five-stop bands, black-gray-white-gray-black and its
			' inverse.
			Case 34
				target.ColorCount = 5
				target.Colors(1).ColorValue = RGB(0, 0, 0)
				target.Colors(2).ColorValue = RGB(128, 128, 128)
				target.Colors(3).ColorValue = RGB(255, 255, 255)
				target.Colors(4).ColorValue = RGB(128, 128, 128)
				target.Colors(5).ColorValue = RGB(0, 0, 0)

			Case 35
				target.ColorCount = 5
				target.Colors(1).ColorValue = RGB(255, 255, 255)
				target.Colors(2).ColorValue = RGB(128, 128, 128)
				target.Colors(3).ColorValue = RGB(0, 0, 0)
				target.Colors(4).ColorValue = RGB(128, 128, 128)
				target.Colors(5).ColorValue = RGB(255, 255, 255)

			Case 36
				target.ColorCount = 6
				target.Colors(1).ColorValue = RGB(0, 0, 0)
				target.Colors(2).ColorValue = RGB(0, 0, 0)
				target.Colors(3).ColorValue = RGB(80, 80, 80)
				target.Colors(4).ColorValue = RGB(255, 164, 73)
				target.Colors(5).ColorValue = RGB(255, 255, 264)
				target.Colors(6).ColorValue = RGB(255, 255, 255)

			Case 37
				target.ColorCount = 10
				target.Colors(1).ColorValue = RGB(0, 0, 0)
				target.Colors(2).ColorValue = RGB(0, 0, 0)
				target.Colors(3).ColorValue = RGB(0, 0, 0)
				target.Colors(4).ColorValue = RGB(0, 0, 0)
				target.Colors(5).ColorValue = RGB(0, 0, 0)
				target.Colors(6).ColorValue = RGB(255, 255, 0)
				target.Colors(7).ColorValue = RGB(255, 255, 255)
				target.Colors(8).ColorValue = RGB(255, 255, 0)
				target.Colors(9).ColorValue = RGB(0, 0, 0)
				target.Colors(10).ColorValue = RGB(0, 0, 0)

			Case 38
				target.ColorCount = 10
				target.Colors(1).ColorValue = RGB(255, 255, 0)
				target.Colors(2).ColorValue = RGB(255, 255, 109)
				target.Colors(3).ColorValue = RGB(255, 255, 200)
				target.Colors(4).ColorValue = RGB(0, 0, 0)
				target.Colors(5).ColorValue = RGB(0, 0, 0)
				target.Colors(6).ColorValue = RGB(0, 0, 0)
				target.Colors(7).ColorValue = RGB(0, 0, 0)
				target.Colors(8).ColorValue = RGB(200, 200, 255)
				target.Colors(9).ColorValue = RGB(128, 128, 255)
				target.Colors(10).ColorValue = RGB(0, 0, 255)

			Case 39
				target.ColorCount = 10
				target.Colors(1).ColorValue = RGB(255, 255, 255)
				target.Colors(2).ColorValue = RGB(255, 255, 255)
				target.Colors(3).ColorValue = RGB(255, 109, 255)
				target.Colors(4).ColorValue = RGB(0, 0, 0)
				target.Colors(5).ColorValue = RGB(255, 109, 255)
				target.Colors(6).ColorValue = RGB(255, 255, 255)
				target.Colors(7).ColorValue = RGB(255, 255, 255)
				target.Colors(8).ColorValue = RGB(255, 255, 255)
				target.Colors(9).ColorValue = RGB(255, 255, 255)
				target.Colors(10).ColorValue = RGB(255, 255, 255)

			Case 40
				target.ColorCount = 7
				target.Colors(1).ColorValue = RGB(255, 255, 255)
				target.Colors(2).ColorValue = RGB(255, 255, 255)
				target.Colors(3).ColorValue = RGB(255, 255, 255)
				target.Colors(4).ColorValue = RGB(0, 0, 0)
				target.Colors(5).ColorValue = RGB(255, 0, 0)
				target.Colors(6).ColorValue = RGB(255, 126, 0)
				target.Colors(7).ColorValue = RGB(255, 246, 0)

			Case 41

				target.ColorCount = 10
				' Each color appears on two adjacent stops, giving five flat bands across ten
				' stops.
				target.Colors(1).ColorValue = RGB(0, 0, 255)
				target.Colors(2).ColorValue = RGB(0, 0, 255)
				target.Colors(3).ColorValue = RGB(0, 255, 0)
				target.Colors(4).ColorValue = RGB(0, 255, 0)
				target.Colors(5).ColorValue = RGB(255, 255, 0)
				target.Colors(6).ColorValue = RGB(255, 255, 0)
				target.Colors(7).ColorValue = RGB(237, 119, 0)
				target.Colors(8).ColorValue = RGB(237, 119, 0)
				target.Colors(9).ColorValue = RGB(255, 0, 0)
				target.Colors(10).ColorValue = RGB(255, 0, 0)

		End Select
		' Every stop the preset used is passed through RenderHelpers.ResetCellState and flagged
		' with Values = 1. With ColorCount kept from source, this loop covers the source's stop
		' count instead.
		For slotIndex = 1 To target.ColorCount
			Call RenderHelpers.ResetCellState(target.Colors(slotIndex))
			target.Values(slotIndex) = 1
		Next
	End Sub

	Public Sub PrepareAlarmPanel(ByRef frm As PASS_2010.PanelFrm)
	End Sub

	''' <summary>
	''' Fills AppGlobals.ValueTable with the built-in colors. The table must hold at least indices 0
	''' to 330. Entries 182–224, 238–254 and 315–329 are not written here.
	''' </summary>
	Public Sub InitColorTable()
		Dim copyIndex As Integer
		Dim savedColors As Object()
		Dim slot As Integer
		Dim level As Integer
		Dim shade As Integer
		' MaxColorIndex 330 is the highest ValueTable index used. It also sizes the snapshot taken
		' further down.
		AppGlobals.LineSettings.MaxColorIndex = 330
		slot = 0
		' level takes the values 63, 95, 127, 159, 191, 223 and 255. Each block base is a hue: 0
		' red, 28 yellow, 56 green, 84 cyan, 112 blue and 140 magenta.
		For level = 63 To 255 Step 32
			' At full level the other two components step through the shade values 0, 32, …, 224.
			' That gives eight tints per hue in slots 6 to 13 of each block.
			If level = 255 Then
				For shade = 0 To 255 Step 32
					AppGlobals.ValueTable(slot + 112) = RGB(shade, shade, level)
					AppGlobals.ValueTable(slot + 56) = RGB(shade, level, shade)
					AppGlobals.ValueTable(slot) = RGB(level, shade, shade)
					AppGlobals.ValueTable(slot + 28) = RGB(level, level, shade)
					AppGlobals.ValueTable(slot + 140) = RGB(level, shade, level)
					AppGlobals.ValueTable(slot + 84) = RGB(shade, level, level)
					slot = slot + 1
				Next shade
			Else
				' Below full level, one pure-hue color per level goes into slots 0 to 5 of each
				' block.
				AppGlobals.ValueTable(slot + 112) = RGB(0, 0, level)
				AppGlobals.ValueTable(slot + 56) = RGB(0, level, 0)
				AppGlobals.ValueTable(slot) = RGB(level, 0, 0)
				AppGlobals.ValueTable(slot + 28) = RGB(level, level, 0)
				AppGlobals.ValueTable(slot + 140) = RGB(level, 0, level)
				AppGlobals.ValueTable(slot + 84) = RGB(0, level, level)
				slot = slot + 1
			End If
		Next level
		' Each of these six loops runs for level = 31, 47, …, 239, which is 14 steps. Together
		' they fill slots 14 to 27 of each hue's 28-wide area. The blocks in order are 126, 98,
		' 70, 42, 14 and 154.
		slot = 126
		level = 31
		Do While level < 240
			' The doubled component is (level + 1) * 2 − 1. For example, level 31 gives 63 and
			' level 127 gives 255.
			AppGlobals.ValueTable(slot) = RGB(level, 0, ((level + 1) * 2 - 1))
			slot = slot + 1
			level = level + 16
		Loop
		slot = 98
		level = 31
		Do While level < 240
			AppGlobals.ValueTable(slot) = RGB(0, level, ((level + 1) * 2 - 1))
			slot = slot + 1
			level = level + 16
		Loop
		slot = 70
		level = 31
		Do While level < 240
			AppGlobals.ValueTable(slot) = RGB(0, ((level + 1) * 2 - 1), level)
			slot = slot + 1
			level = level + 16
		Loop
		slot = 42
		level = 31
		Do While level < 240
			AppGlobals.ValueTable(slot) = RGB(level, ((level + 1) * 2 - 1), 0)
			slot = slot + 1
			level = level + 16
		Loop
		slot = 14
		level = 31
		Do While level < 240
			AppGlobals.ValueTable(slot) = RGB(((level + 1) * 2 - 1), level, 0)
			slot = slot + 1
			level = level + 16
		Loop
		slot = 154
		level = 31
		Do While level < 240
			AppGlobals.ValueTable(slot) = RGB(((level + 1) * 2 - 1), 0, level)
			slot = slot + 1
			level = level + 16
		Loop
		' Thirteen grays at levels 0, 20, …, 240 fill slots 168 to 180. The loop stops once level
		' reaches 260.
		slot = 168
		level = 0
		Do While level < 256
			AppGlobals.ValueTable(slot) = RGB(level, level, level)
			slot = slot + 1
			level = level + 20
		Loop
		AppGlobals.ValueTable(181) = RGB(255, 255, 255)
		' The snapshot lets the reordering below read the pre-swap colors. The swap's source and
		' destination slots overlap, so reading from the live table would pick up values already
		' overwritten.
		ReDim savedColors(AppGlobals.LineSettings.MaxColorIndex)
		For copyIndex = 0 To AppGlobals.LineSettings.MaxColorIndex
			savedColors(copyIndex) = AppGlobals.ValueTable(copyIndex)
		Next
		' Pulls chosen colors into slots 0 to 15 of the table. For example, slot 0 gets gray slot
		' 168, which holds RGB(0,0,0), and slot 15 gets slot 181, which holds white.
		AppGlobals.ValueTable(0) = savedColors(168)
		AppGlobals.ValueTable(1) = savedColors(114)
		AppGlobals.ValueTable(2) = savedColors(58)
		AppGlobals.ValueTable(3) = savedColors(86)
		AppGlobals.ValueTable(4) = savedColors(2)
		AppGlobals.ValueTable(5) = savedColors(142)
		AppGlobals.ValueTable(6) = savedColors(30)
		AppGlobals.ValueTable(7) = savedColors(178)
		AppGlobals.ValueTable(8) = savedColors(174)
		AppGlobals.ValueTable(9) = savedColors(118)
		AppGlobals.ValueTable(10) = savedColors(62)
		AppGlobals.ValueTable(11) = savedColors(90)
		AppGlobals.ValueTable(12) = savedColors(6)
		AppGlobals.ValueTable(13) = savedColors(146)
		AppGlobals.ValueTable(14) = savedColors(34)
		AppGlobals.ValueTable(15) = savedColors(181)
		' Moves the original slot 0–15 colors into the slots vacated above, so mostly the two
		' groups exchange places. Slots 4 and 12 receive the same snapshot values they got in the
		' first pass.
		AppGlobals.ValueTable(30) = savedColors(0)
		AppGlobals.ValueTable(34) = savedColors(1)
		AppGlobals.ValueTable(4) = savedColors(2)
		AppGlobals.ValueTable(58) = savedColors(3)
		AppGlobals.ValueTable(62) = savedColors(4)
		AppGlobals.ValueTable(86) = savedColors(5)
		AppGlobals.ValueTable(12) = savedColors(6)
		AppGlobals.ValueTable(90) = savedColors(7)
		AppGlobals.ValueTable(114) = savedColors(8)
		AppGlobals.ValueTable(118) = savedColors(9)
		AppGlobals.ValueTable(142) = savedColors(10)
		AppGlobals.ValueTable(146) = savedColors(11)
		AppGlobals.ValueTable(168) = savedColors(12)
		AppGlobals.ValueTable(174) = savedColors(13)
		AppGlobals.ValueTable(178) = savedColors(14)
		AppGlobals.ValueTable(181) = savedColors(15)
		' init non-standard colours for quicker access
		AppGlobals.ValueTable(237) = RGB(255, 239, 239)
		AppGlobals.ValueTable(236) = RGB(255, 255, 235)
		AppGlobals.ValueTable(235) = RGB(255, 239, 239)
		AppGlobals.ValueTable(234) = RGB(255, 255, 235)
		AppGlobals.ValueTable(233) = RGB(255, 255, 235)
		AppGlobals.ValueTable(232) = RGB(235, 255, 235)
		AppGlobals.ValueTable(231) = RGB(235, 255, 253)
		AppGlobals.ValueTable(230) = RGB(235, 255, 255)
		AppGlobals.ValueTable(229) = RGB(235, 235, 255)
		AppGlobals.ValueTable(228) = RGB(253, 235, 255)
		AppGlobals.ValueTable(227) = RGB(255, 235, 255)
		AppGlobals.ValueTable(226) = RGB(255, 235, 253)
		AppGlobals.ValueTable(225) = RGB(247, 247, 247)
		' Slots 255 to 314 mostly come in groups of four running from light to dark. For example,
		' 259 to 262 step from RGB(255,192,255) down to RGB(128,0,128). Which slot in a group is
		' lightest varies.
		AppGlobals.ValueTable(255) = RGB(255, 255, 255)
		AppGlobals.ValueTable(256) = RGB(224, 224, 224)
		AppGlobals.ValueTable(257) = RGB(128, 128, 128)
		AppGlobals.ValueTable(258) = RGB(0, 0, 0)
		AppGlobals.ValueTable(259) = RGB(255, 192, 255)
		AppGlobals.ValueTable(260) = RGB(255, 0, 255)
		AppGlobals.ValueTable(261) = RGB(192, 0, 192)
		AppGlobals.ValueTable(262) = RGB(128, 0, 128)
		AppGlobals.ValueTable(263) = RGB(192, 192, 255)
		AppGlobals.ValueTable(264) = RGB(0, 0, 255)
		AppGlobals.ValueTable(265) = RGB(0, 0, 192)
		AppGlobals.ValueTable(266) = RGB(0, 0, 128)
		AppGlobals.ValueTable(267) = RGB(192, 255, 255)
		AppGlobals.ValueTable(268) = RGB(0, 255, 255)
		AppGlobals.ValueTable(269) = RGB(0, 192, 192)
		AppGlobals.ValueTable(270) = RGB(0, 128, 128)
		AppGlobals.ValueTable(271) = RGB(192, 255, 192)
		AppGlobals.ValueTable(272) = RGB(0, 255, 0)
		AppGlobals.ValueTable(273) = RGB(0, 192, 0)
		AppGlobals.ValueTable(274) = RGB(0, 128, 0)
		AppGlobals.ValueTable(275) = RGB(255, 255, 192)
		AppGlobals.ValueTable(276) = RGB(255, 255, 0)
		AppGlobals.ValueTable(277) = RGB(192, 192, 0)
		AppGlobals.ValueTable(278) = RGB(128, 128, 0)
		AppGlobals.ValueTable(279) = RGB(255, 224, 192)
		AppGlobals.ValueTable(280) = RGB(255, 128, 0)
		AppGlobals.ValueTable(281) = RGB(192, 64, 0)
		AppGlobals.ValueTable(282) = RGB(128, 64, 0)
		AppGlobals.ValueTable(283) = RGB(255, 192, 192)
		AppGlobals.ValueTable(284) = RGB(255, 0, 0)
		AppGlobals.ValueTable(285) = RGB(192, 0, 0)
		AppGlobals.ValueTable(286) = RGB(128, 0, 0)
		AppGlobals.ValueTable(288) = RGB(255, 191, 221)
		AppGlobals.ValueTable(287) = RGB(255, 0, 120)
		AppGlobals.ValueTable(290) = RGB(190, 0, 89)
		AppGlobals.ValueTable(289) = RGB(126, 0, 62)
		AppGlobals.ValueTable(292) = RGB(193, 224, 255)
		AppGlobals.ValueTable(291) = RGB(0, 126, 255)
		AppGlobals.ValueTable(294) = RGB(0, 94, 190)
		AppGlobals.ValueTable(293) = RGB(0, 63, 127)
		AppGlobals.ValueTable(296) = RGB(223, 192, 255)
		AppGlobals.ValueTable(295) = RGB(127, 0, 255)
		AppGlobals.ValueTable(298) = RGB(95, 0, 192)
		AppGlobals.ValueTable(297) = RGB(63, 0, 127)
		AppGlobals.ValueTable(300) = RGB(192, 255, 217)
		AppGlobals.ValueTable(299) = RGB(0, 255, 102)
		AppGlobals.ValueTable(302) = RGB(0, 190, 76)
		AppGlobals.ValueTable(301) = RGB(0, 126, 62)
		AppGlobals.ValueTable(305) = RGB(126, 101, 0)
		AppGlobals.ValueTable(303) = RGB(190, 152, 0)
		AppGlobals.ValueTable(306) = RGB(255, 203, 0)
		AppGlobals.ValueTable(304) = RGB(255, 242, 191)
		AppGlobals.ValueTable(309) = RGB(65, 126, 0)
		AppGlobals.ValueTable(307) = RGB(98, 190, 0)
		AppGlobals.ValueTable(310) = RGB(131, 255, 0)
		AppGlobals.ValueTable(308) = RGB(224, 255, 191)
		AppGlobals.ValueTable(313) = RGB(0, 95, 126)
		AppGlobals.ValueTable(311) = RGB(0, 143, 190)
		AppGlobals.ValueTable(314) = RGB(0, 191, 254)
		AppGlobals.ValueTable(312) = RGB(191, 239, 255)
		AppGlobals.ValueTable(330) = RGB(255, 255, 255)
		' The snapshot is local and is only needed during the reorder. Clearing it here zeroes its
		' elements.
		System.Array.Clear(savedColors, 0, savedColors.Length)
	End Sub

	''' <summary>
	''' Classifies every color index and builds the lookup arrays that BuildGradientPalette and
	''' RefreshItemStates read. It must run before either of them. It depends only on index numbers,
	''' not on ValueTable contents.
	''' </summary>
	Public Sub BuildLookupTables()
		Dim colorIndex As Integer
		Dim listIndex As Integer
		Dim familyIndex As Integer
		Dim position As Integer
		AppGlobals.LineSettings.MaxColorIndex = 330
		AppGlobals.LineSettings.NamedColorCount = 60
		AppGlobals.LineSettings.PaletteSize = 15
		AppGlobals.LineSettings.FamilyCount = 23
		AppGlobals.LineSettings.FamilySize = 15
		AppGlobals.LineSettings.RainbowCount = 30
		AppGlobals.LineSettings.ShadeCount = 30
		' VB ReDim bounds are inclusive, so each list has a slot 0 plus Count entries. The fill
		' loops below start at 1.
		ReDim AppGlobals.LineSettings.NamedColorList(AppGlobals.LineSettings.NamedColorCount)
		ReDim AppGlobals.LineSettings.PaletteColorList(AppGlobals.LineSettings.PaletteSize)
		ReDim AppGlobals.LineSettings.ShadeColorList(AppGlobals.LineSettings.ShadeCount)
		ReDim AppGlobals.LineSettings.RainbowColorList(AppGlobals.LineSettings.RainbowCount)
		ReDim AppGlobals.LineSettings.FamilyLookup(AppGlobals.LineSettings.FamilyCount, AppGlobals.LineSettings.FamilySize)
		ReDim AppGlobals.LineSettings.FamilyMemberCounts(AppGlobals.LineSettings.FamilyCount)
		ReDim AppGlobals.LineSettings.ColorEntries(AppGlobals.LineSettings.MaxColorIndex)
		' Written directly as 330, matching MaxColorIndex above.
		AppGlobals.LineSettings.EntryCount = 330
		For colorIndex = 0 To AppGlobals.LineSettings.MaxColorIndex
			' Categories, tested in order with the first match winning: 5 for 258–314, 4 for 330,
			' 3 for 315–329, 2 for 182–209 and 238–239, 1 for 210–224 and 240–254, and 0
			' otherwise. These ranges determine the four lists built at the end.
			Select Case colorIndex
				Case 258 To 314
					AppGlobals.LineSettings.ColorEntries(colorIndex).Category = 5
				Case 330
					AppGlobals.LineSettings.ColorEntries(colorIndex).Category = 4
				Case 315 To 329
					AppGlobals.LineSettings.ColorEntries(colorIndex).Category = 3
				Case 182 To 209, 238, 239
					AppGlobals.LineSettings.ColorEntries(colorIndex).Category = 2
				Case 210 To 224, 240 To 254
					AppGlobals.LineSettings.ColorEntries(colorIndex).Category = 1
				Case Else
					AppGlobals.LineSettings.ColorEntries(colorIndex).Category = 0
			End Select
			' Assigns each index to one of the families 1 to 23. The listed families hold 15
			' indices each, except family 19, which holds only index 330. An index matched by no
			' case keeps its existing Family value.
			Select Case colorIndex
				Case 258, 262, 266, 270, 274, 278, 282, 286, 289, 293, 297, 301, 305, 309, 313
					AppGlobals.LineSettings.ColorEntries(colorIndex).Family = 1
				Case 257, 261, 265, 269, 273, 277, 281, 285, 290, 294, 298, 302, 303, 307, 311
					AppGlobals.LineSettings.ColorEntries(colorIndex).Family = 2
				Case 256, 260, 264, 268, 272, 276, 280, 284, 287, 291, 295, 299, 306, 310, 314
					AppGlobals.LineSettings.ColorEntries(colorIndex).Family = 3
				Case 255, 259, 263, 267, 271, 275, 279, 283, 288, 292, 296, 300, 304, 308, 312
					AppGlobals.LineSettings.ColorEntries(colorIndex).Family = 4
				Case 315, 316, 317, 318, 319, 320, 321, 322, 323, 324, 325, 326, 327, 328, 329
					AppGlobals.LineSettings.ColorEntries(colorIndex).Family = 5
				Case 4, 12, 30, 34, 58, 62, 86, 90, 114, 118, 142, 146, 168, 174, 237
					AppGlobals.LineSettings.ColorEntries(colorIndex).Family = 6
				Case 16, 17, 18, 19, 20, 21, 22, 23, 24, 25, 26, 27, 178, 181, 236
					AppGlobals.LineSettings.ColorEntries(colorIndex).Family = 7
				Case 6, 14, 28, 29, 31, 32, 33, 35, 36, 37, 38, 39, 40, 41, 235
					AppGlobals.LineSettings.ColorEntries(colorIndex).Family = 8
				Case 42, 43, 44, 45, 46, 47, 48, 49, 50, 51, 52, 53, 54, 55, 234
					AppGlobals.LineSettings.ColorEntries(colorIndex).Family = 9
				Case 2, 10, 56, 57, 59, 60, 61, 63, 64, 65, 66, 67, 68, 69, 233
					AppGlobals.LineSettings.ColorEntries(colorIndex).Family = 10
				Case 70, 71, 72, 73, 74, 75, 76, 77, 78, 79, 80, 81, 82, 83, 232
					AppGlobals.LineSettings.ColorEntries(colorIndex).Family = 11
				Case 3, 11, 84, 85, 87, 88, 89, 91, 92, 93, 94, 95, 96, 97, 231
					AppGlobals.LineSettings.ColorEntries(colorIndex).Family = 12
				Case 98, 99, 100, 101, 102, 103, 104, 105, 106, 107, 108, 109, 110, 111, 230
					AppGlobals.LineSettings.ColorEntries(colorIndex).Family = 13
				Case 1, 9, 112, 113, 115, 116, 117, 119, 120, 121, 122, 123, 124, 125, 229
					AppGlobals.LineSettings.ColorEntries(colorIndex).Family = 14
				Case 126, 127, 128, 129, 130, 131, 132, 133, 134, 135, 136, 137, 138, 139, 228
					AppGlobals.LineSettings.ColorEntries(colorIndex).Family = 15
				Case 5, 13, 140, 141, 143, 144, 145, 147, 148, 149, 150, 151, 152, 153, 227
					AppGlobals.LineSettings.ColorEntries(colorIndex).Family = 16
				Case 154, 155, 156, 157, 158, 159, 160, 161, 162, 163, 164, 165, 166, 167, 226
					AppGlobals.LineSettings.ColorEntries(colorIndex).Family = 17
				Case 0, 7, 8, 15, 169, 170, 171, 172, 173, 175, 176, 177, 179, 180, 225
					AppGlobals.LineSettings.ColorEntries(colorIndex).Family = 18
				Case 330
					AppGlobals.LineSettings.ColorEntries(colorIndex).Family = 19
				Case 210, 211, 212, 213, 214, 215, 216, 217, 218, 219, 220, 221, 222, 223, 224
					AppGlobals.LineSettings.ColorEntries(colorIndex).Family = 20
				Case 240, 241, 242, 243, 244, 245, 246, 247, 248, 249, 250, 251, 252, 253, 254
					AppGlobals.LineSettings.ColorEntries(colorIndex).Family = 21
				Case 182, 183, 184, 185, 186, 187, 188, 189, 190, 191, 192, 193, 194, 195, 196
					AppGlobals.LineSettings.ColorEntries(colorIndex).Family = 22
				Case 197, 198, 199, 200, 201, 202, 203, 204, 205, 206, 207, 208, 209, 238, 239
					AppGlobals.LineSettings.ColorEntries(colorIndex).Family = 23
			End Select
			' Gives each index its order within its family, from 1 to 15. Several Case lines share
			' a position value because a Select Case needs distinct lines. An index matched by no
			' case keeps its existing Position value.
			Select Case colorIndex
				Case 0, 28, 30, 42, 56, 70, 84, 98, 112, 126, 140, 154, 178
					AppGlobals.LineSettings.ColorEntries(colorIndex).Position = 1
				Case 182, 197, 210, 240, 255, 256, 257, 258, 315, 330
					AppGlobals.LineSettings.ColorEntries(colorIndex).Position = 1
				Case 29, 34, 43, 57, 71, 85, 99, 113, 127, 141, 155, 169, 181
					AppGlobals.LineSettings.ColorEntries(colorIndex).Position = 2
				Case 183, 198, 211, 241, 259, 260, 261, 262
					AppGlobals.LineSettings.ColorEntries(colorIndex).Position = 2
				Case 1, 2, 3, 4, 5, 6, 16, 44, 72, 100, 128, 156, 170
					AppGlobals.LineSettings.ColorEntries(colorIndex).Position = 3
				Case 184, 199, 212, 242, 295, 296, 297, 298, 317
					AppGlobals.LineSettings.ColorEntries(colorIndex).Position = 3
				Case 17, 31, 45, 58, 59, 73, 87, 101, 115, 129, 143, 157, 171
					AppGlobals.LineSettings.ColorEntries(colorIndex).Position = 4
				Case 185, 200, 213, 243, 263, 264, 265, 266, 318
					AppGlobals.LineSettings.ColorEntries(colorIndex).Position = 4
				Case 18, 32, 46, 60, 62, 74, 88, 102, 116, 130, 144, 158, 172
					AppGlobals.LineSettings.ColorEntries(colorIndex).Position = 5
				Case 186, 201, 214, 244, 291, 292, 293, 294, 319
					AppGlobals.LineSettings.ColorEntries(colorIndex).Position = 5
				Case 19, 33, 47, 61, 75, 86, 89, 103, 117, 131, 145, 159, 173
					AppGlobals.LineSettings.ColorEntries(colorIndex).Position = 6
				Case 187, 202, 215, 245, 311, 312, 313, 314, 320
					AppGlobals.LineSettings.ColorEntries(colorIndex).Position = 6
				Case 8, 9, 10, 11, 12, 13, 14, 20, 48, 76, 104, 132, 160
					AppGlobals.LineSettings.ColorEntries(colorIndex).Position = 7
				Case 188, 203, 216, 246, 267, 268, 269, 270
					AppGlobals.LineSettings.ColorEntries(colorIndex).Position = 7
				Case 21, 35, 49, 63, 77, 90, 91, 105, 119, 133, 147, 161, 175
					AppGlobals.LineSettings.ColorEntries(colorIndex).Position = 8
				Case 189, 204, 217, 247, 299, 300, 301, 302, 322
					AppGlobals.LineSettings.ColorEntries(colorIndex).Position = 8
				Case 22, 36, 50, 64, 78, 92, 106, 114, 120, 134, 148, 162, 176
					AppGlobals.LineSettings.ColorEntries(colorIndex).Position = 9
				Case 190, 205, 218, 248, 271, 272, 273, 274, 323
					AppGlobals.LineSettings.ColorEntries(colorIndex).Position = 9
				Case 23, 37, 51, 65, 79, 93, 107, 118, 121, 135, 149, 163, 177
					AppGlobals.LineSettings.ColorEntries(colorIndex).Position = 10
				Case 191, 206, 219, 249, 307, 308, 309, 310, 324
					AppGlobals.LineSettings.ColorEntries(colorIndex).Position = 10
				Case 7, 24, 38, 52, 66, 80, 94, 108, 122, 136, 142, 150, 164
					AppGlobals.LineSettings.ColorEntries(colorIndex).Position = 11
				Case 192, 207, 220, 250, 275, 276, 277, 278, 325
					AppGlobals.LineSettings.ColorEntries(colorIndex).Position = 11
				Case 25, 39, 53, 67, 81, 95, 109, 123, 137, 146, 151, 165, 179
					AppGlobals.LineSettings.ColorEntries(colorIndex).Position = 12
				Case 193, 208, 221, 251, 303, 304, 305, 306, 326
					AppGlobals.LineSettings.ColorEntries(colorIndex).Position = 12
				Case 26, 40, 54, 68, 82, 96, 110, 124, 138, 152, 166, 168, 180
					AppGlobals.LineSettings.ColorEntries(colorIndex).Position = 13
				Case 194, 209, 222, 252, 279, 280, 281, 282, 327
					AppGlobals.LineSettings.ColorEntries(colorIndex).Position = 13
				Case 27, 41, 55, 69, 83, 97, 111, 125, 139, 153, 167, 174, 225
					AppGlobals.LineSettings.ColorEntries(colorIndex).Position = 14
				Case 195, 223, 238, 253, 283, 284, 285, 286, 328
					AppGlobals.LineSettings.ColorEntries(colorIndex).Position = 14
				Case 15, 226, 227, 228, 229, 230, 231, 232, 233, 234, 235, 236, 237
					AppGlobals.LineSettings.ColorEntries(colorIndex).Position = 15
				Case 196, 224, 239, 254, 287, 288, 289, 290, 329
					AppGlobals.LineSettings.ColorEntries(colorIndex).Position = 15
			End Select
		Next
		' Counts how many indices carry each family number. The next loop uses this count as the
		' upper bound for positions.
		For familyIndex = 0 To AppGlobals.LineSettings.FamilyCount
			AppGlobals.LineSettings.FamilyMemberCounts(familyIndex) = 0
			For colorIndex = 0 To AppGlobals.LineSettings.MaxColorIndex
				If AppGlobals.LineSettings.ColorEntries(colorIndex).Family = familyIndex Then
					AppGlobals.LineSettings.FamilyMemberCounts(familyIndex) = _
						AppGlobals.LineSettings.FamilyMemberCounts(familyIndex) + 1
				End If
			Next colorIndex
		Next familyIndex
		' For each family and position, stores the lowest index with that family and position;
		' Exit For stops at the first match. For example, FamilyLookup(6, 1) = 30, because 4 and
		' 12 sit at positions 3 and 7 and 30 is the first family-6 index at position 1.
		For familyIndex = 0 To AppGlobals.LineSettings.FamilyCount
			For position = 1 To AppGlobals.LineSettings.FamilyMemberCounts(familyIndex)
				For colorIndex = 0 To AppGlobals.LineSettings.MaxColorIndex
					If familyIndex = AppGlobals.LineSettings.ColorEntries(colorIndex).Family And position = AppGlobals.LineSettings.ColorEntries(colorIndex).Position Then
						AppGlobals.LineSettings.FamilyLookup(familyIndex, position) = colorIndex
						Exit For
					End If
				Next colorIndex
			Next position
		Next familyIndex
		' Each list is built in ascending index order and is 1-based. Category 5 yields 57
		' entries, 258 to 314, in NamedColorList.
		listIndex = 0
		For colorIndex = 0 To AppGlobals.LineSettings.MaxColorIndex
			Select Case AppGlobals.LineSettings.ColorEntries(colorIndex).Category
				Case 5
					listIndex = listIndex + 1
					AppGlobals.LineSettings.NamedColorList(listIndex) = colorIndex
			End Select
		Next colorIndex
		' Category 3 yields exactly the 15 entries 315 to 329, filling PaletteColorList(1..15).
		' BuildGradientPalette writes its result to these slots.
		listIndex = 0
		For colorIndex = 0 To AppGlobals.LineSettings.MaxColorIndex
			Select Case AppGlobals.LineSettings.ColorEntries(colorIndex).Category
				Case 3
					listIndex = listIndex + 1
					AppGlobals.LineSettings.PaletteColorList(listIndex) = colorIndex
			End Select
		Next colorIndex
		' Category 2 yields 30 entries, 182–209 then 238–239, in RainbowColorList.
		listIndex = 0
		For colorIndex = 0 To AppGlobals.LineSettings.MaxColorIndex
			Select Case AppGlobals.LineSettings.ColorEntries(colorIndex).Category
				Case 2
					listIndex = listIndex + 1
					AppGlobals.LineSettings.RainbowColorList(listIndex) = colorIndex
			End Select
		Next colorIndex
		' Category 1 yields 30 entries, 210–224 then 240–254, in ShadeColorList.
		listIndex = 0
		For colorIndex = 0 To AppGlobals.LineSettings.MaxColorIndex
			Select Case AppGlobals.LineSettings.ColorEntries(colorIndex).Category
				Case 1
					listIndex = listIndex + 1
					AppGlobals.LineSettings.ShadeColorList(listIndex) = colorIndex
			End Select
		Next colorIndex
	End Sub

	''' <summary>
	''' Computes PaletteSize colors for options.PaletteStyle and writes them into ValueTable at the
	''' PaletteColorList slots. This relies on InitColorTable and BuildLookupTables having run. Only
	''' entries 1..PaletteSize are stored; palette(0) is never used.
	''' </summary>
	Public Sub BuildGradientPalette(ByRef options As PassStructures.ProjectOptions, ByRef frm As PASS_2010.PanelFrm)
		Dim gradient() As Integer
		' Every entry starts at 0, which is the same integer as RGB(0,0,0). Styles above 9 set
		' nothing, so all palette slots are written as 0.
		Dim palette(0 To AppGlobals.LineSettings.PaletteSize) As Integer
		Dim index As Integer
		Dim stripeIndex As Integer
		Dim anchors() As PassStructures.GroupEntry
		Select Case options.PaletteStyle
			Case 0
				' Stripe style skips StripeWidth entries, leaving them 0, then writes one white
				' and one black entry, and repeats. With StripeWidth 2, entries 3, 7, 11 and 15
				' are white, and 4, 8 and 12 are black. With StripeWidth 0 the entries simply
				' alternate white and black.
				index = 0
				Do
					For stripeIndex = 1 To options.StripeSettings.StripeWidth
						index = index + 1
						If index > AppGlobals.LineSettings.PaletteSize Then
							Exit For
						End If
					Next stripeIndex
					index = index + 1
					If index <= AppGlobals.LineSettings.PaletteSize Then
						palette(index) = RGB(255, 255, 255)
					End If
					index = index + 1
					If index <= AppGlobals.LineSettings.PaletteSize Then
						palette(index) = RGB(0, 0, 0)
					End If
				Loop While index < AppGlobals.LineSettings.PaletteSize
			' Styles 1 and 2 are fixed 15-entry sets: thirteen hues around the color wheel
			' followed by black and white. Style 2 uses paler versions of the hues.
			Case 1
				palette(0) = 0
				palette(1) = RGB(255, 0, 0)
				palette(2) = RGB(255, 120, 0)
				palette(3) = RGB(255, 239, 0)
				palette(4) = RGB(149, 255, 0)
				palette(5) = RGB(30, 255, 0)
				palette(6) = RGB(0, 255, 90)
				palette(7) = RGB(0, 255, 209)
				palette(8) = RGB(0, 179, 255)
				palette(9) = RGB(0, 60, 255)
				palette(10) = RGB(60, 0, 255)
				palette(11) = RGB(179, 0, 255)
				palette(12) = RGB(255, 0, 209)
				palette(13) = RGB(255, 0, 90)
				palette(14) = RGB(0, 0, 0)
				palette(15) = RGB(255, 255, 255)
			Case 2
				palette(0) = 0
				palette(1) = RGB(255, 169, 167)
				palette(2) = RGB(255, 210, 167)
				palette(3) = RGB(255, 250, 167)
				palette(4) = RGB(219, 255, 167)
				palette(5) = RGB(179, 255, 167)
				palette(6) = RGB(167, 255, 196)
				palette(7) = RGB(167, 255, 237)
				palette(8) = RGB(167, 233, 255)
				palette(9) = RGB(167, 192, 255)
				palette(10) = RGB(184, 167, 255)
				palette(11) = RGB(223, 167, 255)
				palette(12) = RGB(255, 167, 246)
				palette(13) = RGB(255, 167, 206)
				palette(14) = RGB(0, 0, 0)
				palette(15) = RGB(255, 255, 255)
			' Styles 3 to 6 take families 1 to 4 in position order. For example, style 3 gives
			' family 1, whose position 1 is index 258.
			Case 3 To 6
				For index = 1 To AppGlobals.LineSettings.PaletteSize
					palette(index) = AppGlobals.ValueTable(AppGlobals.LineSettings.FamilyLookup(options.PaletteStyle - 2, index))
				Next index
			' Interpolates between the colors currently stored in the first and last palette
			' slots. These are read before the final loop overwrites those slots, so repeated
			' calls start from the previous result. The gradient array is sized and filled by
			' FillInterpolatedRow.
			Case 7
				ReDim anchors(2)
				RenderHelpers.AllocateRowCells(anchors(0))
				RenderHelpers.AllocateRowCells(anchors(1))
				RenderHelpers.AllocateRowCells(anchors(2))
				anchors(1).ColorValue = AppGlobals.ValueTable(AppGlobals.LineSettings.PaletteColorList(1))
				anchors(2).ColorValue = AppGlobals.ValueTable(AppGlobals.LineSettings.PaletteColorList(AppGlobals.LineSettings.PaletteSize))
				RenderHelpers.SetCounterBounds(-1, 1, anchors(1))
				RenderHelpers.SetCounterBounds(-1, 1, anchors(2))
				RenderHelpers.FillInterpolatedRow(AppGlobals.LineSettings.PaletteSize, 2, anchors, gradient)
				For index = 1 To AppGlobals.LineSettings.PaletteSize
					palette(index) = gradient(index)
				Next index
			' Uses the first PaletteSize entries of the category-1 list, which are indices 210 to
			' 224.
			Case 8
				For index = 1 To AppGlobals.LineSettings.PaletteSize
					palette(index) = AppGlobals.ValueTable(AppGlobals.LineSettings.ShadeColorList(index))
				Next index
			' Style 9 jumps to the label below and uses the first 15 category-2 entries, 182 to
			' 196. Every other style skips that block through the GoTo on the next line.
			Case 9
				GoTo sz_Just_Rainbow

		End Select
		GoTo sz_Finish

sz_Just_Rainbow:
		For index = 1 To AppGlobals.LineSettings.PaletteSize
			palette(index) = AppGlobals.ValueTable(AppGlobals.LineSettings.RainbowColorList(index))
		Next index
sz_Finish:
		' Stores the result back into the shared table, so the 15 category-3 colors reflect the
		' chosen style for any code that reads ValueTable afterwards.
		For index = 1 To AppGlobals.LineSettings.PaletteSize
			AppGlobals.ValueTable(AppGlobals.LineSettings.PaletteColorList(index)) = palette(index)
		Next index
		' Lets the application process pending window messages, such as repaints, before
		' returning.
		Application.DoEvents()
		If options.PaletteStyle <> 7 Then Exit Sub
	End Sub

End Module
End Namespace
