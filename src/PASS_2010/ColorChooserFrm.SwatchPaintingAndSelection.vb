' Builds the swatch grids and painted images of a colour-chooser form, and handles clicks on the
' swatches. CreateRecentColorBoxes and CreateShadeBoxes collect designer picture boxes into
' 1-based arrays. They give each box a colour from AppGlobals.GridSettings and a shared
' grey-bordered background, and attach click, double-click and hover handlers. A click finds the
' box's index and calls a Select method, which fills _selectedColor with RGB and HSL values, syncs
' the numeric boxes and indicators, and ends in ApplySelectedColor. The click then marks the box
' with a black border and records the grid in _selectedIndex and _activeArea. PaintGradient,
' PaintColorLines and PaintColorWheel render HSL views, and the wheel's colours are stored in
' ColorConversion.Palette.
Option Strict Off
Option Explicit On
Imports Charting
Namespace PASS_2010
Partial Public NotInheritable Class ColorChooserFrm
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Slots 1 to SecondaryCount get handlers and a colour. A SecondaryCount above 20 overruns the
	''' array, and boxes past the count are left unwired.
	''' </summary>
	Private Sub CreateRecentColorBoxes()
		Dim Height1 As Integer
		Dim ThickPen As System.Drawing.Pen
		Dim PgraphicRecent As System.Drawing.Bitmap
		' Slot 0 stays Nothing so indexes match the 1-based colour lists; click handlers reject
		' any index below 1.
		ReDim RecentColorsPB(20)
		RecentColorsPB(1) = PictureBox162
		RecentColorsPB(2) = PictureBox15
		RecentColorsPB(3) = PictureBox142
		RecentColorsPB(4) = PictureBox13
		RecentColorsPB(5) = PictureBox122
		RecentColorsPB(6) = PictureBox112
		RecentColorsPB(7) = PictureBox10
		RecentColorsPB(8) = PictureBox9
		RecentColorsPB(9) = PictureBox8
		RecentColorsPB(10) = PictureBox7
		RecentColorsPB(11) = PictureBox6
		RecentColorsPB(12) = PictureBox5
		RecentColorsPB(13) = PictureBox4
		RecentColorsPB(14) = PictureBox3
		RecentColorsPB(15) = PictureBox2
		RecentColorsPB(16) = PictureBox1
		RecentColorsPB(17) = Swatch45
		RecentColorsPB(18) = Swatch44
		RecentColorsPB(19) = Swatch43
		RecentColorsPB(20) = Swatch42
		' One bitmap is shared as the background of every box, sized from box 1, so all recent
		' boxes are expected to be that size.
		PgraphicRecent = New System.Drawing.Bitmap(RecentColorsPB(1).Width, RecentColorsPB(1).Height)
		Using NewPictureRecent As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(PgraphicRecent)
			ThickPen = New System.Drawing.Pen(System.Drawing.Color.DarkGray, 1)
			' Width - 1 and Height - 1 keep the 1-pixel border inside the bitmap; drawing at Width
			' would fall off the right and bottom edges.
			NewPictureRecent.DrawRectangle(ThickPen, 0, 0, RecentColorsPB(1).Width - 1, RecentColorsPB(1).Height - 1)
		End Using
		For Height1 = 1 To AppGlobals.GridSettings.SecondaryCount
			With RecentColorsPB(Height1)
				AddHandler .Click, AddressOf OnRecentColorClick2
				AddHandler .DoubleClick, AddressOf OnRecentColorDoubleClick
				AddHandler .MouseEnter, AddressOf PaintRecentSelected
				AddHandler .MouseLeave, AddressOf PaintRecentHighlight
				' SecondaryFormats holds packed ARGB integers, read with the same 1-based index as
				' the box.
				.BackColor = System.Drawing.Color.FromArgb(AppGlobals.GridSettings.SecondaryFormats(Height1))
				.BackgroundImage = PgraphicRecent
			End With
		Next
	End Sub
	''' <summary>
	''' Same pattern as CreateRecentColorBoxes, using TertiaryCount and TertiaryFormats. It must run
	''' after CreateRecentColorBoxes, because its border bitmap is sized from RecentColorsPB(1).
	''' </summary>
	Private Sub CreateShadeBoxes()
		Dim Height1 As Integer
		Dim ThickPen As System.Drawing.Pen
		Dim PgraphicRecent As System.Drawing.Bitmap
		ReDim PicBox(20)
		PicBox(1) = Swatch29
		PicBox(2) = Swatch28
		PicBox(3) = Swatch27
		PicBox(4) = Swatch26
		PicBox(5) = Swatch25
		PicBox(6) = Swatch24
		PicBox(7) = Swatch23
		PicBox(8) = Swatch22
		PicBox(9) = Swatch37
		PicBox(10) = Swatch36
		PicBox(11) = Swatch35
		PicBox(12) = Swatch34
		PicBox(13) = Swatch33
		PicBox(14) = Swatch32
		PicBox(15) = Swatch31
		PicBox(16) = Swatch30
		PicBox(17) = Swatch41
		PicBox(18) = Swatch40
		PicBox(19) = Swatch39
		PicBox(20) = Swatch38
		' Sized from the recent-colour box, not from PicBox, so an earlier call leaves
		' RecentColorsPB(1) as Nothing and this line throws.
		PgraphicRecent = New System.Drawing.Bitmap(RecentColorsPB(1).Width, RecentColorsPB(1).Height)
		Using NewPictureRecent As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(PgraphicRecent)
			ThickPen = New System.Drawing.Pen(System.Drawing.Color.DarkGray, 1)
			NewPictureRecent.DrawRectangle(ThickPen, 0, 0, RecentColorsPB(1).Width - 1, RecentColorsPB(1).Height - 1)
		End Using
		For Height1 = 1 To AppGlobals.GridSettings.TertiaryCount
			With PicBox(Height1)
				AddHandler .Click, AddressOf OnShadeClick
				AddHandler .DoubleClick, AddressOf OnShadeDoubleClick
				AddHandler .MouseEnter, AddressOf PaintPicBoxSelected
				AddHandler .MouseLeave, AddressOf PaintPicBoxHighlight
				.BackColor = System.Drawing.Color.FromArgb(AppGlobals.GridSettings.TertiaryFormats(Height1))
				.BackgroundImage = PgraphicRecent
			End With
		Next Height1
	End Sub
	''' <summary>
	''' Fills a 256 by 256 hue/saturation field pixel by pixel, 65,536 HSL conversions, and installs
	''' it as the box's background.
	''' </summary>
	Private Sub PaintGradient(ByRef aPictureBox As System.Windows.Forms.PictureBox)
		Dim PgraphicOut As System.Drawing.Bitmap
		Dim Pen As System.Drawing.Pen
		Dim HLoop As Integer
		Dim WLoop As Integer
		PgraphicOut = New System.Drawing.Bitmap(aPictureBox.Width, aPictureBox.Height)
		Using NewPictureOut As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(PgraphicOut)
			Pen = New System.Drawing.Pen(System.Drawing.Color.Black, 1)
			For HLoop = 0 To 255
				For WLoop = 0 To 255
					' Hue runs along x and saturation up y (saturation 255 at row 0), with
					' luminosity fixed at 130. Each stroke is 3 pixels tall, from 253 - W to 255 -
					' W, so neighbouring rows overlap and row 255 - W keeps W. The bitmap needs to
					' be at least 256 pixels wide.
					Pen.Color = ColorConversion.HslToColor(HLoop, WLoop, 130)
					NewPictureOut.DrawLine(Pen, HLoop, 253 - WLoop, HLoop, 255 - WLoop)
				Next WLoop
			Next HLoop
		End Using
		aPictureBox.BackgroundImage = PgraphicOut
	End Sub
	''' <summary>
	''' Draws a vertical luminosity strip for one hue and saturation. Row y holds luminosity 255 -
	''' y, so LoopH 130 lands at y = 125.
	''' </summary>
	Private Sub PaintColorLines(ByVal HueValue As Double, ByVal SatValue As Double)
		Dim PgraphicOut As System.Drawing.Bitmap
		Dim Pen As System.Drawing.Pen
		Dim LoopH As Integer
		PgraphicOut = New System.Drawing.Bitmap(SwatchPictureBox.Width, SwatchPictureBox.Height)
		Using NewPictureOut As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(PgraphicOut)
			Pen = New System.Drawing.Pen(System.Drawing.Color.Black, 1)
			For LoopH = 0 To 255
				' Luminosity rises upward: LoopH 0 draws at y = 255 and LoopH 255 at y = 0.
				Pen.Color = ColorConversion.HslToColor(HueValue, SatValue, LoopH)
				' Lines start at x = 1, leaving column 0 transparent; rows below y = 255 in a
				' taller box are also left unpainted.
				NewPictureOut.DrawLine(Pen, 1, 255 - LoopH, SwatchPictureBox.Width, 255 - LoopH)
			Next
		End Using
		SwatchPictureBox.BackgroundImage = PgraphicOut
	End Sub
	''' <summary>
	''' Draws a triangle with its tip at (2,9) and its base at x = 13 from y = 2 to y = 16, filled
	''' light grey, as the button's foreground image.
	''' </summary>
	Private Sub PaintLeftArrowButton()
		Dim Pgraphic As System.Drawing.Bitmap
		Dim Pen As System.Drawing.Pen
		Dim BrushBack As System.Drawing.SolidBrush
		Pgraphic = New System.Drawing.Bitmap(ColorWheelButton.Width, ColorWheelButton.Height)
		Using NewPicture As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Pgraphic)
			Pen = New System.Drawing.Pen(System.Drawing.Color.Black, 1)
			BrushBack = New System.Drawing.SolidBrush(System.Drawing.Color.LightGray)
			Dim Parallelogram(2) As System.Drawing.Point
			Parallelogram(0).X = 2
			Parallelogram(0).Y = 9
			Parallelogram(1).X = 13
			Parallelogram(1).Y = 2
			Parallelogram(2).X = 13
			Parallelogram(2).Y = 16
			NewPicture.FillPolygon(BrushBack, Parallelogram)
			NewPicture.DrawPolygon(Pen, Parallelogram)
		End Using
		ColorWheelButton.BackColor = System.Drawing.Color.Transparent
		ColorWheelButton.Image = Pgraphic
	End Sub
	''' <summary>
	''' Uses the same three points as PaintLeftArrowButton; only the fill differs, black instead of
	''' light grey, so the two calls swap the button's look.
	''' </summary>
	Private Sub PaintRightArrowButton()
		Dim Pgraphic As System.Drawing.Bitmap
		Dim Pen As System.Drawing.Pen
		Dim BrushBack As System.Drawing.SolidBrush
		Pgraphic = New System.Drawing.Bitmap(ColorWheelButton.Width, ColorWheelButton.Height)
		Using NewPicture As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Pgraphic)
			Pen = New System.Drawing.Pen(System.Drawing.Color.Black, 1)
			BrushBack = New System.Drawing.SolidBrush(System.Drawing.Color.Black)
			Dim Parallelogram(2) As System.Drawing.Point
			Parallelogram(0).X = 2
			Parallelogram(0).Y = 9
			Parallelogram(1).X = 13
			Parallelogram(1).Y = 2
			Parallelogram(2).X = 13
			Parallelogram(2).Y = 16
			NewPicture.FillPolygon(BrushBack, Parallelogram)
			NewPicture.DrawPolygon(Pen, Parallelogram)
		End Using
		ColorWheelButton.BackColor = System.Drawing.Color.Transparent
		ColorWheelButton.Image = Pgraphic
	End Sub
	''' <summary>
	''' Loads the spin boxes from ColorConversion.HighlightColor, and AlphaSpinBox receives
	''' HueSectors, which PaintColorWheel reads as its segment count.
	''' </summary>
	Private Sub SetNumericValuesFromColor()
		Dim HSV As ColorConversion.HslValue
		HSV = ColorConversion.RgbToHsl(ColorConversion.HighlightColor.R, ColorConversion.HighlightColor.G, ColorConversion.HighlightColor.B)
		AlphaSpinBox.Value = ColorConversion.HueSectors
		SpinBox3.Value = HSV.Hue
		SpinBox2.Value = HSV.Saturation
		SpinBox1.Value = HSV.Luminosity
		ColorWheelLoadFlag = True
	End Sub
	''' <summary>
	''' Splits the preview into d pie segments of equal hue spacing around the highlight colour,
	''' then paints a white ring and a centre disc of the base colour.
	''' </summary>
	Private Sub PaintColorWheel()
		Dim PgraphicOut As System.Drawing.Bitmap
		PgraphicOut = New System.Drawing.Bitmap(PreviewBox.Width, PreviewBox.Height)
		Dim DegRange As Double, DegSaturation As Double
		Dim Segment As Integer
		Dim Angle() As Integer, Lum() As Integer
		Using GraphicsObj As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(PgraphicOut)
			With GraphicsObj
				Dim BrushCenter As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(System.Drawing.Color.White)
				Dim BrushColorTemp() As System.Drawing.SolidBrush
				Dim Shades() As System.Drawing.Color
				Dim spinFriend As ColorConversion.HslValue
				Dim BaseColor As System.Drawing.Color
				Dim i As Integer, d As Integer, Saturation As Integer, Value As Integer
				BaseColor = ColorConversion.HighlightColor
				' d must be at least 1; 0 makes DegRange infinite and CInt throws an
				' OverflowException.
				d = CInt(AlphaSpinBox.Value)
				DegRange = 360.0 / d
				Segment = CInt(DegRange)
				ReDim Angle(d)
				' GDI+ measures angles clockwise from the x axis, so 270 is straight up and
				' segment 1 is centred on the top. For d = 6 the start angles are 240, 300, 360,
				' 60, 120 and 180.
				Angle(1) = CInt(270 - DegRange / 2)
				For i = 2 To d
					Angle(i) = CInt(270 - DegRange / 2 + (i - 1) * DegRange)
					If Angle(i) > 360 Then Angle(i) = Angle(i) - 360
				Next i
				ReDim Lum(d)
				spinFriend = ColorConversion.RgbToHsl(BaseColor.R, BaseColor.G, BaseColor.B)
				Saturation = spinFriend.Saturation
				Value = spinFriend.Luminosity
				' Despite the name, Lum holds hues on a 0 to 255 scale, stepped by 255 / d and
				' wrapped by subtracting 255. With hue 200 and d = 4 the step is 63.75, giving
				' 200, 9, 73 and 137.
				Lum(1) = spinFriend.Hue
				DegSaturation = 255.0 / d
				For i = 2 To d
					Lum(i) = CInt(Lum(i - 1) + DegSaturation)
					If Lum(i) > 255 Then Lum(i) = Lum(i) - 255
				Next i
				ReDim Shades(d)
				' Segment 1 keeps the exact base colour instead of a round trip through HSL.
				Shades(1) = BaseColor
				For i = 2 To d
					Shades(i) = ColorConversion.HslToColor(Lum(i), Saturation, Value)
				Next i
				' Palette is rebuilt on every paint with slot 0 unused, so it always has exactly d
				' usable entries.
				ReDim ColorConversion.Palette(d)
				For i = 1 To d
					ColorConversion.Palette(i) = Shades(i)
				Next i
				ReDim BrushColorTemp(d)
				' With more than two segments each pie sweeps one degree past Segment. For d = 7,
				' Segment = CInt(51.43) = 51 and 7 * 51 covers only 357 degrees, while 52-degree
				' pies overlap and leave no gap. With one or two segments the sweep is exact, so d
				' = 1 draws a single 360-degree pie.
				If d > 2 Then
					For i = 1 To d
						BrushColorTemp(i) = New System.Drawing.SolidBrush(Shades(i))
						.FillPie(BrushColorTemp(i), 0, 0, PreviewBox.Width, PreviewBox.Height, Angle(i), Segment + 1)
						BrushColorTemp(i).Dispose()
					Next i
				Else
					For i = 1 To d
						BrushColorTemp(i) = New System.Drawing.SolidBrush(Shades(i))
						.FillPie(BrushColorTemp(i), 0, 0, PreviewBox.Width, PreviewBox.Height, Angle(i), Segment)
						BrushColorTemp(i).Dispose()
					Next i
				End If
				' Both axes use PreviewBox.Width, so the discs are centred only when the preview
				' is square.
				.FillEllipse(BrushCenter, CInt(PreviewBox.Width / 4), CInt(PreviewBox.Width / 4), CInt(PreviewBox.Width / 2), CInt(PreviewBox.Width / 2))
				BrushCenter.Dispose()
				Dim BrushEmblem As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(BaseColor)
				' Inset by 2 pixels on each side, leaving a 2-pixel white ring between the
				' segments and the base-colour disc.
				.FillEllipse(BrushEmblem, CInt(PreviewBox.Width / 4) + 2, CInt(PreviewBox.Width / 4) + 2, CInt(PreviewBox.Width / 2) - 4, CInt(PreviewBox.Width / 2) - 4)
				BrushEmblem.Dispose()
			End With
		End Using
		' Set as Image, so it draws over any BackgroundImage the box has.
		PreviewBox.Image = PgraphicOut
	End Sub
	Private Sub OnBasicColorClick2(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		'--DESCRIPTION: Event handler for basic colors box
		Dim Index As Integer
		Dim ThickPen As System.Drawing.Pen
		Dim Pgraphic As System.Drawing.Bitmap
		Dim NewPicture As System.Drawing.Graphics
		Const LowerBoundBasic As Integer = 1
		CreateSwatchImages()
		' IndexOf returns -1 when the sender is not in BasicColorsPB, and the guard then exits
		' before any selection changes.
		Index = Array.IndexOf(BasicColorsPB, eventSender)
		If Index < LowerBoundBasic Then Exit Sub
		Dim res As Boolean = BasicColorsPB(Index).Focus()
		SelectBasicColor(Index)
		' A 3-pixel black frame set as Image, which lies over the grey background border and marks
		' the chosen swatch.
		Pgraphic = New System.Drawing.Bitmap(BasicColorsPB(1).Width, BasicColorsPB(1).Height)
		NewPicture = System.Drawing.Graphics.FromImage(Pgraphic)
		ThickPen = New System.Drawing.Pen(System.Drawing.Color.Black, 3)
		NewPicture.DrawRectangle(ThickPen, 0, 0, BasicColorsPB(1).Width - 1, BasicColorsPB(1).Height - 1)
		ThickPen.Dispose()
		NewPicture.Dispose()
		' Basic swatches store their own index as _selectedIndex. Shades add 88 and recent colours
		' add 108, so shade 1 is 89 and recent colour 1 is 109, each paired with its own
		' _activeArea code.
		_selectedIndex = Index
		_activeArea = 2
		BasicColorsPB(Index).Image = Pgraphic
	End Sub
	Private Sub OnBasicColorDoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		AcceptSelectedColor()
	End Sub
	Private Sub OnShadeClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim Index As Integer
		Dim ThickPen As System.Drawing.Pen
		Dim Pgraphic As System.Drawing.Bitmap
		Dim NewPicture As System.Drawing.Graphics
		Const LowerBoundBasic As Integer = 1
		' Unlike the basic-colour click, shade and recent clicks also call SetIndicatorsWhite and
		' RefreshDisplay before the lookup.
		CreateSwatchImages()
		SetIndicatorsWhite()
		RefreshDisplay()
		Index = Array.IndexOf(PicBox, eventSender)
		If Index < LowerBoundBasic Then Exit Sub
		Dim res As Boolean = PicBox(Index).Focus()
		SelectShadeColor(Index)
		Pgraphic = New System.Drawing.Bitmap(PicBox(1).Width, PicBox(1).Height)
		NewPicture = System.Drawing.Graphics.FromImage(Pgraphic)
		ThickPen = New System.Drawing.Pen(System.Drawing.Color.Black, 3)
		NewPicture.DrawRectangle(ThickPen, 0, 0, PicBox(1).Width - 1, PicBox(1).Height - 1)
		ThickPen.Dispose()
		NewPicture.Dispose()
		_selectedIndex = Index + 88
		_activeArea = 17
		PicBox(Index).Image = Pgraphic
	End Sub
	Private Sub OnShadeDoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		AcceptSelectedColor()
	End Sub
	Private Sub OnRecentColorClick2(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim Index As Integer
		Dim ThickPen As System.Drawing.Pen
		Dim Pgraphic As System.Drawing.Bitmap
		Dim NewPicture As System.Drawing.Graphics
		Const LowerBoundBasic As Integer = 1
		CreateSwatchImages()
		SetIndicatorsWhite()
		RefreshDisplay()
		Index = Array.IndexOf(RecentColorsPB, eventSender)
		If Index < LowerBoundBasic Then Exit Sub
		Dim res As Boolean = RecentColorsPB(Index).Focus()
		SelectRecentColor(Index)
		' The frame is sized from PicBox(1), so recent boxes are expected to match the shade
		' boxes' size and CreateShadeBoxes must already have run.
		Pgraphic = New System.Drawing.Bitmap(PicBox(1).Width, PicBox(1).Height)
		NewPicture = System.Drawing.Graphics.FromImage(Pgraphic)
		ThickPen = New System.Drawing.Pen(System.Drawing.Color.Black, 3)
		NewPicture.DrawRectangle(ThickPen, 0, 0, PicBox(1).Width - 1, PicBox(1).Height - 1)
		ThickPen.Dispose()
		NewPicture.Dispose()
		_selectedIndex = Index + 108
		_activeArea = 18
		RecentColorsPB(Index).Image = Pgraphic
	End Sub
	Private Sub OnRecentColorDoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		AcceptSelectedColor()
	End Sub
	''' <summary>
	''' Reads the colour from the box's BackColor, so a shade's value comes from what
	''' CreateShadeBoxes assigned.
	''' </summary>
	Private Sub SelectShadeColor(ByVal SelectedPic As Integer)
		Dim SelColor As System.Drawing.Color
		Dim NewHSV As ColorConversion.HslValue
		SelColor = PicBox(SelectedPic).BackColor
		NewHSV = ColorConversion.RgbToHsl(SelColor.R, PicBox(SelectedPic).BackColor.G, PicBox(SelectedPic).BackColor.B)
		_selectedColor.Red = PicBox(SelectedPic).BackColor.R
		_selectedColor.Green = PicBox(SelectedPic).BackColor.G
		_selectedColor.Blue = PicBox(SelectedPic).BackColor.B
		_selectedColor.Hue = NewHSV.Hue
		_selectedColor.Saturation = NewHSV.Saturation
		_selectedColor.Luminosity = NewHSV.Luminosity
		' _selectedColor is fully set before this point, because the sync, indicator and apply
		' steps below all read it.
		SyncNumericBoxes()
		PositionIndicators()
		PositionValueIndicator()
		ApplySelectedColor()
	End Sub
	''' <summary>
	''' Takes the colour from the BasicColors array at the same index as the clicked box, not from
	''' the box's BackColor.
	''' </summary>
	Private Sub SelectBasicColor(ByVal SelectedColor As Integer)
		Dim NewHSV As ColorConversion.HslValue
		NewHSV = ColorConversion.RgbToHsl(BasicColors(SelectedColor).R, BasicColors(SelectedColor).G, BasicColors(SelectedColor).B)
		_selectedColor.Red = BasicColors(SelectedColor).R
		_selectedColor.Green = BasicColors(SelectedColor).G
		_selectedColor.Blue = BasicColors(SelectedColor).B
		_selectedColor.Hue = NewHSV.Hue
		_selectedColor.Saturation = NewHSV.Saturation
		_selectedColor.Luminosity = NewHSV.Luminosity
		SyncNumericBoxes()
		PositionIndicators()
		PositionValueIndicator()
		ApplySelectedColor()
	End Sub
	Private Sub ApplySelectedColor()
		' FromArgb with three components gives alpha 255, so the stored ARGB value passed on is
		' always opaque.
		MainPictureBox.BackColor = System.Drawing.Color.FromArgb(_selectedColor.Red, _selectedColor.Green, _selectedColor.Blue)
		AxisTextDrawing.ApplyFillColor(_isBusy, _wheelRadius, MainPictureBox.BackColor.ToArgb())
	End Sub
End Class
End Namespace
