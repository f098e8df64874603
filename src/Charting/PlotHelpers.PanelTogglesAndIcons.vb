' Helpers that turn a check box state into Enabled settings on panels or buttons and into 0/1
' integer flags written back through ByRef parameters, and that build small preview images for
' chart formatting controls. The drop-down setup routines fill each SplitButton's DDWT button grid
' with 36x36 swatches drawn by RenderSwatchImage from colors and fills held in
' AppGlobals.GridSettings and AppGlobals.ChartSettings. They lay the groups out one after another,
' so each group's first index depends on the counts of the groups before it. The icon routines
' draw one horizontal line with a pen styled by ApplyLineCap or ApplyDashPattern. They hand the
' finished bitmap back through a ByRef image or assign it to the button.
Namespace Charting
Partial Module PlotHelpers


	''' <summary>
	''' Checked enables both panels and sets both flags to 1; unchecked disables both and sets both
	''' flags to 0, so the caller's variables always end as 0 or 1.
	''' </summary>
	Public Sub SetPanelsEnabled(ByRef checkBox As System.Windows.Forms.CheckBox, ByRef panel As System.Windows.Forms.Panel, ByRef secondPanel As System.Windows.Forms.Panel, ByRef value As Integer, ByRef secondValue As Integer)

		If checkBox.Checked Then
			panel.Enabled = True
			secondPanel.Enabled = True
			value = 1
			secondValue = 1

		Else
			panel.Enabled = False
			secondPanel.Enabled = False
			value = 0
			secondValue = 0
		End If

	End Sub

	''' <summary>
	''' Gives the same result as SetPanelEnabled: the panel's Enabled matches Checked, and value
	''' becomes 1 or 0.
	''' </summary>
	Public Sub SetPanelEnabledOnCheck(ByRef checkBox As System.Windows.Forms.CheckBox, ByRef panel As System.Windows.Forms.Panel, ByRef value As Integer)
		If checkBox.Checked Then
			panel.Enabled = True
			value = 1
		Else
			panel.Enabled = False
			value = 0
		End If
	End Sub

	Public Sub SetPanelEnabled(ByRef checkBox As System.Windows.Forms.CheckBox, ByRef panel As System.Windows.Forms.Panel, ByRef value As Integer)
		If checkBox.Checked Then
			panel.Enabled = True
			value = 1
		Else
			panel.Enabled = False
			value = 0
		End If
	End Sub

	''' <summary>
	''' Inverted for the panel only: checking disables it, but value still follows the check box (1
	''' when checked), not the panel's state.
	''' </summary>
	Public Sub SetPanelDisabledOnCheck(ByRef checkBox As System.Windows.Forms.CheckBox, ByRef panel As System.Windows.Forms.Panel, ByRef value As Integer)
		If checkBox.Checked Then
			panel.Enabled = False
			value = 1
		Else
			panel.Enabled = True
			value = 0
		End If
	End Sub

	Public Sub SetButtonEnabled(ByRef checkBox As System.Windows.Forms.CheckBox, ByRef button As System.Windows.Forms.Button, ByRef value As Integer)
		If checkBox.Checked Then
			button.Enabled = True
			value = 1
		Else
			button.Enabled = False
			value = 0
		End If
	End Sub

	''' <summary>
	''' Only the flag is updated; no control is touched.
	''' </summary>
	Public Sub SetValueFromCheck(ByRef checkBox As System.Windows.Forms.CheckBox, ByRef value As Integer)
		If checkBox.Checked Then
			value = 1
		Else
			value = 0
		End If
	End Sub

	''' <summary>
	''' One panel, but two flags that always receive the same 0 or 1.
	''' </summary>
	Public Sub SetPanelAndValues(ByRef checkBox As System.Windows.Forms.CheckBox, ByRef panel As System.Windows.Forms.Panel, ByRef value As Integer, ByRef secondValue As Integer)
		If checkBox.Checked Then
			panel.Enabled = True
			value = 1
			secondValue = 1
		Else
			panel.Enabled = False
			value = 0
			secondValue = 0
		End If
	End Sub

	''' <summary>
	''' Fill and Style are taken from AppHelpers.DeepClone results rather than the passed objects;
	''' all four *Type fields are reset to 0 whatever they held before.
	''' </summary>
	Public Sub ApplyLineFormat(ByRef lineFormat As Charting2.LineFormatStructure, ByRef fill As Charting2.FillStructure, ByRef lineStyle As Charting2.LineStyleStructure, transparency As Integer)
		lineFormat.Fill = CType(AppHelpers.DeepClone(fill), Charting2.FillStructure)
		lineFormat.Style = CType(AppHelpers.DeepClone(lineStyle), Charting2.LineStyleStructure)
		lineFormat.Transparency = transparency
		lineFormat.FillType = 0
		lineFormat.WidthType = 0
		lineFormat.StyleType = 0
		lineFormat.TransparencyType = 0
	End Sub

	''' <summary>
	''' Sets up a 10-column grid of 70 buttons, then draws one swatch per color. Indexes run
	''' 1..ColorCount for the primary colors, then the secondary and tertiary colors follow. For
	''' example, with ColorCount 40 and SecondaryCount 20, tertiary color 1 is drawn into B(61).
	''' </summary>
	Public Sub ConfigureSplitButtonPalette(ByRef button As Controls.SplitButton)
		ApplyDropDownTheme(button)
		Dim width, height As Integer
		Dim firstFill As Charting2.FillStructure
		Dim firstIndex As Integer
		Dim secondFill As Charting2.FillStructure
		Dim secondIndex As Integer
		Dim thirdFill As Charting2.FillStructure
		Dim thirdIndex As Integer
		With button
			.DDWT.ButtonHeightInc = 7
			.DDWT.ButtonWidthInc = 7
			.DDWT.ButtonCount = 70
			.DDWT.ColumnCount = 10
			.DDWT.ButtonHeight = 26
			.DDWT.ButtonWidth = 26
			.DDWT.CustomButtonText = StringTable5.GetResourceId(322444)
			.DDWT.LabelLayoutString = StringTable5.GetResourceId(322473)
			.DDWT.LabelTextString = StringTable5.GetResourceId(322484)
			.DDWT.CustomButtonHeight = 26
			.DDWT.CustomButtonImageAlign = ContentAlignment.MiddleLeft
			.DDWT.CustomButtonPadding.All = 0
		End With
		width = 36
		height = width
		For firstIndex = 1 To AppGlobals.GridSettings.ColorCount
			' Each swatch starts from a fresh clone of ChartSettings.Fills(1) as a template; only
			' BrushType is set to 1 and SolidColor is set from the stored ARGB integer.
			firstFill = CType(AppHelpers.DeepClone(AppGlobals.ChartSettings.Fills(1)), Charting2.FillStructure)
			firstFill.BrushType = 1
			firstFill.SolidColor = Color.FromArgb(AppGlobals.GridSettings.ArgbColors(firstIndex))
			RenderSwatchImage(0, width, height, Color.LightGray, firstFill, button.DDWT.B(firstIndex).Image)
		Next
		For secondIndex = 1 To AppGlobals.GridSettings.SecondaryCount
			secondFill = CType(AppHelpers.DeepClone(AppGlobals.ChartSettings.Fills(1)), Charting2.FillStructure)
			secondFill.BrushType = 1
			secondFill.SolidColor = Color.FromArgb(AppGlobals.GridSettings.SecondaryFormats(secondIndex))
			RenderSwatchImage(0, width, height, Color.LightGray, secondFill, button.DDWT.B(secondIndex + AppGlobals.GridSettings.ColorCount).Image)
		Next
		For thirdIndex = 1 To AppGlobals.GridSettings.TertiaryCount
			thirdFill = CType(AppHelpers.DeepClone(AppGlobals.ChartSettings.Fills(1)), Charting2.FillStructure)
			thirdFill.BrushType = 1
			thirdFill.SolidColor = Color.FromArgb(AppGlobals.GridSettings.TertiaryFormats(thirdIndex))
			RenderSwatchImage(0, width, height, Color.LightGray, thirdFill, button.DDWT.B(thirdIndex + AppGlobals.GridSettings.ColorCount + AppGlobals.GridSettings.SecondaryCount).Image)
		Next
	End Sub

	''' <summary>
	''' Draws on a 26x24 bitmap at y = 11 from x = 1 to an end point chosen by style. For example,
	''' style 34 ends at 13, style 20 at 19, and any unlisted style at 16.
	''' </summary>
	Public Sub DrawSeparatorIcon(style As Integer, ByRef image As Image)
		Dim bmp As Bitmap
		Dim g As Graphics
		Dim pen As New Pen(Color.Black)
		bmp = New Bitmap(26, 24)
		g = Graphics.FromImage(bmp)
		pen.Width = 1
		ApplyLineCap(1, style, pen)
		g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
		Dim lineEnd As Integer
		Select Case style
			Case 33, 38
				lineEnd = 14
			Case 34, 39
				lineEnd = 13
			Case 35, 40
				lineEnd = 12
			Case 20, 25
				lineEnd = 19
			Case 18, 19, 23, 24
				lineEnd = 20
			Case 16, 17, 21, 22
				lineEnd = 20
			Case Else
				lineEnd = 16
		End Select
		' The Graphics and the pen are disposed here, but the bitmap is not, because it becomes
		' the caller's image.
		g.DrawLine(pen, 1, 11, lineEnd, 11)
		g.Dispose()
		pen.Dispose()
		image = bmp
	End Sub

	''' <summary>
	''' The bitmap is 2 pixels smaller than width and height in each direction. Example: width 100,
	''' height 30, not compact gives lineY 12 and a line from x = 5 to 94; style 35 subtracts 8, so
	''' the line ends at 86.
	''' </summary>
	Public Sub DrawSeparatorIconSized(style As Integer, compact As Boolean, width As Integer, height As Integer, ByRef image As Image)
		Dim bmp As Bitmap
		Dim g As Graphics
		Dim offset As Integer
		Dim pen As New Pen(Color.Black)
		bmp = New Bitmap(width - 2, height - 2)
		g = Graphics.FromImage(bmp)
		pen.Width = 1
		ApplyLineCap(1, style, pen)
		g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
		Dim startX, endX As Integer
		Dim lineY As Integer
		If compact Then
			' CInt rounds halves to even. For example, height 25 gives 12.5 - 1 = 11.5, which
			' becomes 12.
			lineY = CInt(height / 2 - 1)
			startX = 11
			endX = width - 16
		Else
			lineY = CInt(height / 2 - 3)
			startX = 5
			endX = width - 6
		End If
		Select Case style
			Case 33, 38
				offset = 6
			Case 34, 39
				offset = 7
			Case 35, 40
				offset = 8
			Case 20, 25
				offset = 1
			Case 18, 19, 23, 24
				offset = 0
			Case 16, 17, 21, 22
				offset = 0
			Case Else
				offset = 4
		End Select
		g.DrawLine(pen, startX, lineY, endX - offset, lineY)
		g.Dispose()
		pen.Dispose()
		image = bmp
	End Sub

	''' <summary>
	''' Only mode 0 applies the theme and the 100-button grid layout and draws the main fills. In
	''' other modes the button must already have been set up, and the MatchesAny checks decide
	''' whether the alt group and the extra group are redrawn.
	''' </summary>
	Public Sub ConfigureSplitButtonItems(mode As Integer, ByRef button As Controls.SplitButton)
		Dim width As Integer = 36
		Dim height As Integer = width
		Dim firstIndex, secondIndex, thirdIndex As Integer
		If mode = 0 Then
			ApplyDropDownTheme(button)
			With button
				.DDWT.ButtonHeightInc = 7
				.DDWT.ButtonWidthInc = 7
				.DDWT.ButtonCount = 100
				.DDWT.ColumnCount = 10
				.DDWT.ButtonHeight = 0
				.DDWT.ButtonWidth = 0
				.DDWT.CustomButtonText = StringTable5.GetResourceId(322563)
				.DDWT.LabelLayoutString = StringTable5.GetResourceId(322592)
				.DDWT.LabelTextString = StringTable5.GetResourceId(322607)
				.DDWT.CustomButtonHeight = 36
				.DDWT.CustomButtonImageAlign = ContentAlignment.MiddleLeft
				.DDWT.CustomButtonPadding.All = 0
			End With
			For firstIndex = 1 To AppGlobals.ChartSettings.FillCount
				RenderSwatchImage(1, width, height, Color.LightGray, AppGlobals.ChartSettings.Fills(firstIndex), button.DDWT.B(firstIndex).Image)
			Next
		End If
		If MatchesAny(mode, 0, 2) Then
			For secondIndex = 1 To AppGlobals.ChartSettings.AltFillCount
				' Alt fills start right after the main fills, and extra fills start after both.
				' Redrawing one group therefore assumes that FillCount and AltFillCount still
				' match the layout drawn earlier.
				RenderSwatchImage(1, width, height, Color.LightGray, AppGlobals.ChartSettings.AltFills(secondIndex), button.DDWT.B(AppGlobals.ChartSettings.FillCount + secondIndex).Image)
			Next
		End If
		If MatchesAny(mode, 0, 1) Then
			For thirdIndex = 1 To AppGlobals.ChartSettings.ExtraFillCount
				RenderSwatchImage(1, width, height, Color.LightGray, AppGlobals.ChartSettings.ExtraFills(thirdIndex), button.DDWT.B(AppGlobals.ChartSettings.FillCount + AppGlobals.ChartSettings.AltFillCount + thirdIndex).Image)
			Next
		End If
	End Sub

	''' <summary>
	''' The line sits at half the button height and runs from x = 15 to Width - 30. For example, a
	''' 120x30 button gets a 2-pixel line from 15 to 90 at y = 15.
	''' </summary>
	Public Sub DrawSplitButtonIcon(style As Integer, ByRef button As Controls.SplitButton)
		Dim bmp As Bitmap
		Dim middle As Single = CSng(button.Height / 2)
		Dim g As Graphics
		Dim pen As New Pen(Color.Black)
		pen.Width = 2
		ApplyDashPattern(style, pen)
		bmp = New Bitmap(button.Width, button.Height)
		g = Graphics.FromImage(bmp)
		g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
		g.DrawLine(pen, 15.0F, middle, CSng(button.Width - 30), middle)
		g.Dispose()
		button.Image = bmp
		pen.Dispose()
	End Sub

	''' <summary>
	''' Same as the split-button icon, except that the line stops 20 pixels from the right edge
	''' instead of 30.
	''' </summary>
	Public Sub DrawDropDownButtonIcon(style As Integer, ByRef button As Controls.DropDownButton)
		Dim bmp As Bitmap
		Dim middle As Single = CSng(button.Height / 2)
		Dim g As Graphics
		Dim pen As New Pen(Color.Black)
		pen.Width = 2
		ApplyDashPattern(style, pen)
		bmp = New Bitmap(button.Width, button.Height)
		g = Graphics.FromImage(bmp)
		g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
		g.DrawLine(pen, 15.0F, middle, CSng(button.Width - 20), middle)
		g.Dispose()
		button.Image = bmp
		pen.Dispose()
	End Sub

	''' <summary>
	''' Fixed 150x22 preview with a line from x = 10 to 140 at y = 10; the bitmap is returned
	''' through image.
	''' </summary>
	Public Sub DrawArrowIcon(style As Integer, ByRef image As Image)
		Dim bmp As Bitmap
		Dim g As Graphics
		Dim pen As New Pen(Color.Black)
		pen.Width = 2
		ApplyDashPattern(style, pen)
		bmp = New Bitmap(150, 22)
		g = Graphics.FromImage(bmp)
		g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
		g.DrawLine(pen, 10, 10, 140, 10)
		g.Dispose()
		image = bmp
		pen.Dispose()
	End Sub
End Module
End Namespace
