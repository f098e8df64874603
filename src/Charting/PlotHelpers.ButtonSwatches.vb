' Builds the small square bitmaps shown as color and fill swatches on buttons and preview boxes,
' and fills in line, bar and gradient style records. The button methods map a numeric index onto
' ranges of global palette tables in AppGlobals. They size a square from the control's height,
' paint it with a brush from CreateFillBrushWithOpacity and assign the bitmap to the control's
' Image. RenderSwatchImage and RenderGradientPreview share one labelled rendering for BrushType 0
' and paint with the brush for every other type. ConfigureLineGroups, ApplyBarStyle and
' InitGradientFill only write values into ByRef structures and draw nothing.
Imports System.Drawing.Drawing2D
Imports Controls
Imports Charting.Charting2

Namespace Charting
    Partial Module PlotHelpers

        ''' <summary>
        ''' Resets activeLine and fills it in. Group 0 receives the given line format through
        ''' InitLineFormat, and every later group gets fixed type codes plus group 0's fill, style
        ''' and transparency. groupMode 100 gives 100 extra groups and groupMode 1 gives none. Any
        ''' other groupMode leaves NumGroups at whatever value activeLine already held.
        ''' </summary>
        Public Sub ConfigureLineGroups(ByVal active As Integer, ByVal groupMode As Integer, ByVal orientation As Integer, ByVal lineFill As Integer, ByVal lineStyle As Integer, ByVal lineWidth As Integer, ByVal lineTransparency As Integer, ByVal lineColor As Color, ByVal x1Label As String, ByVal x2Label As String, ByVal y1Label As String, ByVal y2Label As String, ByRef activeLine As ActiveLineStructure)
            Dim groupIndex As Integer

            activeLine.Line.Version = 0

            InitAddEnds(0, 0, 0, activeLine.LineAddEnds)

            activeLine.Active = active
            activeLine.X1 = x1Label
            activeLine.X2 = x2Label
            activeLine.Y1 = y1Label
            activeLine.Y2 = y2Label

            activeLine.Line.Grp = 0

            activeLine.Line.DisplayOrientation = orientation

            Select Case groupMode
                Case 100
                    activeLine.Line.NumGroups = 100
                Case 1
                    activeLine.Line.NumGroups = 0
            End Select

            ' ReDim without Preserve discards existing groups. The upper bound is NumGroups, so
            ' groupMode 100 gives 101 entries with index 0 as the template.
            ReDim activeLine.Line.Group(activeLine.Line.NumGroups)

            ' Group 0 must be formatted before the loop because each later group copies its values
            ' from it.
            InitLineFormat(0, lineFill, lineStyle, lineWidth, lineTransparency, lineColor, activeLine.Line.Group(0))

            ' With NumGroups at 0 this loop body never runs, and only group 0 exists.
            For groupIndex = 1 To activeLine.Line.NumGroups
                With activeLine.Line.Group(groupIndex)
                    .FillType = 2 'unassigned line
                    .StyleType = 1
                    .WidthType = 1
                    .TransparencyType = 1
                End With

                ' Fill and Style go through AppHelpers.DeepClone, while Transparency is assigned
                ' directly.
                activeLine.Line.Group(groupIndex).Fill = CType(AppHelpers.DeepClone(activeLine.Line.Group(0).Fill), FillStructure)

                activeLine.Line.Group(groupIndex).Style = CType(AppHelpers.DeepClone(activeLine.Line.Group(0).Style), LineStyleStructure)

                activeLine.Line.Group(groupIndex).Transparency = activeLine.Line.Group(0).Transparency
            Next
        End Sub

        ''' <summary>
        ''' Chooses an ARGB value, returns it through argb and paints it as a square swatch on
        ''' target. Index 1–30 reads ArgbColors, 31–50 reads SecondaryFormats offset by 30, and
        ''' 51–70 reads TertiaryFormats offset by 50. For example, styleIndex 35 reads
        ''' SecondaryFormats(5). For -1 the button palette is configured instead, and the incoming
        ''' argb is painted.
        ''' </summary>
        Public Sub DrawButtonPattern(ByVal styleIndex As Integer, ByRef target As Button, ByRef argb As Integer)
            Dim bmp As Bitmap
            Dim height As Integer
            Dim width As Integer
            ' The fill starts from ChartSettings.Fills(1). Only bounds, the color bar flag, solid
            ' color and brush type are overwritten below, so every other field keeps that entry's
            ' value.
            Dim fill As FillStructure = CType(AppHelpers.DeepClone(AppGlobals.ChartSettings.Fills(1)), FillStructure)
            Dim gfx As Graphics
            Dim fillBrush As Brush

            Select Case styleIndex
                Case -1
                    ConfigureSplitButtonPalette(target)
                Case 0
                ' This case always matches, so any index other than -1 and 0 reaches the range
                ' test. An index outside 1–70 passes through it and leaves argb unchanged.
                Case styleIndex
                    Select Case styleIndex
                        Case 1 To 30
                            argb = AppGlobals.GridSettings.ArgbColors(styleIndex)
                            RenderHelpers.MoveToFront(argb)
                        Case 31 To 50
                            argb = AppGlobals.GridSettings.SecondaryFormats(styleIndex - 30)
                            RenderHelpers.MoveToFront(argb)
                        Case 51 To 70
                            argb = AppGlobals.GridSettings.TertiaryFormats(styleIndex - 50)
                            RenderHelpers.MoveToFront(argb)
                    End Select
            End Select

            ' The side is the button height less 16 pixels, so a 40-pixel button gets a 24 by 24
            ' swatch. The button must be taller than 16 pixels, because Bitmap needs a positive
            ' size.
            height = target.Height - 16
            width = height
            fill.Bounds.Height = height
            fill.Bounds.Width = width
            bmp = New Bitmap(width, height)
            gfx = Graphics.FromImage(bmp)
            Try
                fill.IsColorBar = False

                fill.SolidColor = Color.FromArgb(argb)
                fill.BrushType = 1

                CreateFillBrushWithOpacity(0, fill, 0, fillBrush)

                gfx.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                gfx.FillRectangle(fillBrush, fill.Bounds)

                ' The bitmap passes to the button and is not disposed here; only the Graphics is
                ' disposed, in Finally.
                target.Image = CType(bmp, Image)

                fillBrush.Dispose()
            Finally
                If Not (gfx Is Nothing) Then
                    CType(gfx, IDisposable).Dispose()
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Uses the same index ranges as DrawButtonPattern but returns a Color through swatchColor.
        ''' For example, styleIndex 55 reads TertiaryFormats(5). For -1, 0 or an index outside 1–70,
        ''' the caller's swatchColor is painted unchanged.
        ''' </summary>
        Public Sub DrawButtonColor(ByVal styleIndex As Integer, ByRef target As Button, ByRef swatchColor As Color)
            Dim bmp As Bitmap
            Dim height As Integer
            Dim width As Integer
            Dim fill As FillStructure = CType(AppHelpers.DeepClone(AppGlobals.ChartSettings.Fills(1)), FillStructure)
            Dim gfx As Graphics
            Dim fillBrush As Brush

            Select Case styleIndex
                Case -1
                    ConfigureSplitButtonPalette(target)
                Case 0
                Case styleIndex
                    Select Case styleIndex
                        Case 1 To 30
                            swatchColor = Color.FromArgb(AppGlobals.GridSettings.ArgbColors(styleIndex))
                            RenderHelpers.MoveToFront(swatchColor)
                        Case 31 To 50
                            swatchColor = Color.FromArgb(AppGlobals.GridSettings.SecondaryFormats(styleIndex - 30))
                            RenderHelpers.MoveToFront(swatchColor)
                        Case 51 To 70
                            swatchColor = Color.FromArgb(AppGlobals.GridSettings.TertiaryFormats(styleIndex - 50))
                            RenderHelpers.MoveToFront(swatchColor)
                    End Select
            End Select

            ' A button 30 pixels high yields a 14 by 14 swatch.
            height = target.Height - 16

            width = height
            fill.Bounds.Height = height
            fill.Bounds.Width = width
            bmp = New Bitmap(width, height)
            gfx = Graphics.FromImage(bmp)
            Try
                fill.IsColorBar = False

                fill.SolidColor = swatchColor
                fill.BrushType = 1

                CreateFillBrushWithOpacity(0, fill, 0, fillBrush) 'creates the picture's brush

                gfx.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

                gfx.FillRectangle(fillBrush, fill.Bounds)

                target.Image = CType(bmp, Image)

                fillBrush.Dispose()
            Finally
                If Not (gfx Is Nothing) Then
                    CType(gfx, IDisposable).Dispose()
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Asks DrawSeparatorIconSized to draw icon iconIndex at the button's current width and
        ''' height into its Image.
        ''' </summary>
        Public Sub ApplyDropDownImage(ByVal iconIndex As Integer, ByRef target As DropDownButton)
            With target
                DrawSeparatorIconSized(iconIndex, True, .Width, .Height, .Image)
            End With
        End Sub

        ''' <summary>
        ''' Selects a fill and renders it as the split button's image. Index 1–60 reads Fills, 61–80
        ''' reads AltFills offset by 60, and 81–100 reads ExtraFills offset by 80, so 70 reads
        ''' AltFills(10). For -1 the button items are configured instead. For 0 or an index beyond
        ''' 100, the caller's fill is rendered as passed.
        ''' </summary>
        Public Sub SetSplitButtonFill(ByVal mode As Integer, ByVal fillIndex As Integer, ByRef target As SplitButton, ByRef fill As FillStructure)
            Dim height As Integer
            Dim width As Integer

            Select Case fillIndex
                Case -1
                    ConfigureSplitButtonItems(0, target)
                Case 0
                Case 1 To 60
                    fill = CType(AppHelpers.DeepClone(AppGlobals.ChartSettings.Fills(fillIndex)), FillStructure)
                    RenderHelpers.SortFills(fill)
                Case 61 To 80
                    fill = CType(AppHelpers.DeepClone(AppGlobals.ChartSettings.AltFills(fillIndex - 60)), FillStructure)
                    RenderHelpers.SortFills(fill)
                Case 81 To 100
                    fill = CType(AppHelpers.DeepClone(AppGlobals.ChartSettings.ExtraFills(fillIndex - 80)), FillStructure)
                    RenderHelpers.SortFills(fill)
            End Select

            ' The 14-pixel margin is scaled with ScaleY, so the swatch keeps its proportion to the
            ' button at other screen scalings.
            height = target.Height - ScreenLayoutHelper.ScaleY(14)
            width = height

            ' fill is ByRef, so the caller sees these full-size bounds; RenderSwatchImage sets its
            ' own bounds from height and width.
            fill.Bounds.Height = height
            fill.Bounds.Width = width

            ' Brush mode 1 and a light gray frame are fixed for split button swatches.
            RenderSwatchImage(1, height, width, Color.LightGray, fill, target.Image)
        End Sub

        ''' <summary>
        ''' Paints a width by height bitmap and returns it through image. The fill area is 2 pixels
        ''' smaller than the bitmap in each direction, with a 1-pixel frame drawn over its edge.
        ''' BrushType 0 gets a white area with two text labels instead of the brush.
        ''' </summary>
        Public Sub RenderSwatchImage(ByVal brushMode As Integer, ByVal height As Integer, ByVal width As Integer, ByVal frameColor As Color, ByVal fill As FillStructure, ByRef image As Image)
            Dim bmp As Bitmap
            Dim gfx As Graphics
            Dim fillBrush As Brush

            ' For a 24 by 24 bitmap the bounds become 22 by 22. The frame then covers pixels 0 to
            ' 22, leaving the last column and row unpainted.
            fill.Bounds.Height = height - 2
            fill.Bounds.Width = width - 2

            bmp = New Bitmap(width, height)

            gfx = Graphics.FromImage(bmp)
            Try

                fill.IsColorBar = False

                ' The brush is created for every brush type, including type 0, which draws labels
                ' instead; it is disposed after the frame.
                CreateFillBrushWithOpacity(brushMode, fill, 0, fillBrush)

                gfx.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

                Select Case fill.BrushType
                    Case 0
                        Dim textLeft As Single
                        Dim fontSize As Single
                        Dim labelFont As Font
                        Dim lowerTop As Single
                        Dim upperTop As Single

                        'labels
                        Select Case height
                            Case 22, 25
                                ' With height 25 the bounds are 23 high. That gives textLeft 2.3,
                                ' lowerTop about 9.57 and upperTop about 0.57, in a 6-point font.
                                textLeft = fill.Bounds.Height / 10
                                lowerTop = CSng(fill.Bounds.Height / 3.5 + 3)
                                upperTop = lowerTop - 9
                                fontSize = 6
                            Case Else
                                textLeft = fill.Bounds.Height / 10
                                lowerTop = CSng(fill.Bounds.Height / 3.5 + 3)
                                upperTop = lowerTop - 9
                                fontSize = 6
                        End Select

                        gfx.FillRectangle(Brushes.White, fill.Bounds)

                        gfx.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
                        ' The font family and both label texts come from StringTable5 by resource
                        ' id.
                        labelFont = New Font(StringTable5.GetResourceId(261), fontSize)
                        gfx.DrawString(StringTable5.GetResourceId(323453), labelFont, Brushes.Black, textLeft, upperTop)
                        gfx.DrawString(StringTable5.GetResourceId(8713), labelFont, Brushes.Black, textLeft, lowerTop)
                        labelFont.Dispose()
                    Case Else
                        gfx.FillRectangle(fillBrush, fill.Bounds)
                End Select

                'frame
                Using framePen As New Pen(frameColor, 1)
                    gfx.DrawRectangle(framePen, 0, 0, fill.Bounds.Width, fill.Bounds.Height)
                End Using

                fillBrush.Dispose()
            Finally
                If Not (gfx Is Nothing) Then
                    CType(gfx, IDisposable).Dispose()
                End If
            End Try
            ' image is assigned only after the Finally block, so an exception while drawing leaves
            ' the caller's image unchanged.
            image = bmp
        End Sub

        ''' <summary>
        ''' Paints a square preview whose side is preview.Height minus 1. It shows labels for
        ''' BrushType 0 and otherwise the brush, then adds an optional border. fill is ByRef, so the
        ''' new bounds and any default gradient stay with the caller's fill.
        ''' </summary>
        Public Sub RenderGradientPreview(ByVal brushMode As Integer, ByRef borderColor As Color, ByRef borderWidth As Integer, ByRef preview As PictureBox, ByRef fill As FillStructure, ByVal previewOption As Integer)
            Dim height As Integer
            Dim width As Integer
            Dim bmp As Bitmap
            Dim gfx As Graphics

            height = preview.Height - 1
            width = height

            fill.Bounds.Height = height
            fill.Bounds.Width = width

            bmp = New Bitmap(width, height)
            gfx = Graphics.FromImage(bmp)
            Try

                ' An empty gradient gets one black stop at position 0, so brush creation always
                ' has at least one stop. This default stays with the caller's fill afterward.
                If fill.Gradient.N = 0 Then
                    fill.Gradient.N = 1
                    ReDim fill.Gradient.Color(fill.Gradient.N)
                    ReDim fill.Gradient.Position(fill.Gradient.N)

                    fill.Gradient.Position(1) = 0

                    fill.Gradient.Color(1) = Color.Black
                End If

                fill.IsColorBar = False

                Select Case fill.BrushType
                    Case 0
                        Dim fontSize As Single
                        Dim textLeft As Single
                        Dim labelFont As Font
                        Dim upperTop As Single
                        Dim lowerTop As Single
                        ' For height 90 the labels sit at textLeft about 30.9, upperTop 20 and
                        ' lowerTop 41, in a 10-point font. For height 40 they sit at textLeft
                        ' about 6.9, upperTop about 2.43 and lowerTop about 17.43, in an 8-point
                        ' font.
                        If height = 90 Then

                            textLeft = CSng((fill.Bounds.Height / 4.3) + 10)
                            upperTop = (fill.Bounds.Height / 3) - 10
                            lowerTop = upperTop + 21
                            fontSize = 10
                        Else
                            textLeft = CSng((fill.Bounds.Height / 10) + 3)
                            upperTop = CSng(((fill.Bounds.Height / 3.5) - 10) + 1)
                            lowerTop = upperTop + 15
                            fontSize = 8
                        End If

                        gfx.FillRectangle(Brushes.White, fill.Bounds)

                        gfx.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
                        labelFont = New Font(StringTable5.GetResourceId(261), fontSize)
                        gfx.DrawString(StringTable5.GetResourceId(323453), labelFont, Brushes.Black, textLeft, upperTop)
                        gfx.DrawString(StringTable5.GetResourceId(8713), labelFont, Brushes.Black, textLeft, lowerTop)
                        labelFont.Dispose()
                    Case Else
                        Dim savedCenterFlag As Integer
                        Dim fillBrush As Brush

                        ' CenterFlag is forced to 1 only while the brush is built, then restored
                        ' so the caller's ByRef fill keeps its own value.
                        savedCenterFlag = fill.CenterFlag

                        fill.CenterFlag = 1

                        CreateFillBrushWithOpacity(brushMode, fill, previewOption, fillBrush)

                        fill.CenterFlag = savedCenterFlag

                        gfx.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

                        gfx.FillRectangle(fillBrush, fill.Bounds)

                        fillBrush.Dispose()
                End Select

                ' The border is drawn to width minus 1 and height minus 1 so the pen stays inside
                ' the bitmap; a border width of 0 or less skips it.
                If borderWidth > 0 Then
                    Using borderPen As New Pen(borderColor, borderWidth)
                        gfx.DrawRectangle(borderPen, 0, 0, width - 1, height - 1)
                    End Using
                End If

                ' The image is assigned inside Try, so an exception before this point leaves the
                ' preview's previous image in place.
                preview.Image = CType(bmp, Image)
            Finally
                If Not (gfx Is Nothing) Then
                    CType(gfx, IDisposable).Dispose()
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Copies each argument into bar. The fill goes through AppHelpers.DeepClone, and every
        ''' other field is assigned directly.
        ''' </summary>
        Public Sub ApplyBarStyle(ByVal active As Integer, ByVal borderColor As Integer, ByVal borderColorTransparency As Integer, ByVal borderType As Integer, ByVal borderWidth As Integer, ByVal fill As FillStructure, ByVal fillTransparency As Integer, ByVal fillType As Integer, ByVal barWidth As Integer, ByRef bar As BarType)
            bar.Active = active
            bar.BorderColor = borderColor
            bar.BorderColorTransparency = borderColorTransparency
            bar.BorderType = borderType
            bar.BorderWidth = borderWidth
            bar.Fill = CType(AppHelpers.DeepClone(fill), FillStructure)
            bar.FillTransparency = fillTransparency
            bar.FillType = fillType
            bar.Width = barWidth
        End Sub

        ''' <summary>
        ''' Sets up a six-stop gradient with brush type 2, gradient type 0 and its center at 50, 50,
        ''' mirrored into CenterLast. The stops run from 0 to 1 in steps of 0.2, with color1 at 0
        ''' and color6 at 1. SolidColor also takes color1. The ByRef color and angle arguments are
        ''' only read.
        ''' </summary>
        Public Sub InitGradientFill(ByRef fill As FillStructure, ByRef angle As Single, ByRef color1 As Color, ByRef color2 As Color, ByRef color3 As Color, ByRef color4 As Color, ByRef color5 As Color, ByRef color6 As Color)
            fill.Initialized = True
            fill.Version = 0
            fill.SolidColor = color1
            fill.BrushType = 2
            fill.GradientType = 0
            fill.Center.X = 50
            fill.Center.Y = 50
            fill.CenterLast = fill.Center

            fill.Gradient.N = 6

            ' The upper bound N gives seven slots; index 0 stays at its default and stops use
            ' indices 1 to 6.
            ReDim fill.Gradient.Color(fill.Gradient.N)

            fill.Gradient.Color(1) = color1
            fill.Gradient.Color(2) = color2
            fill.Gradient.Color(3) = color3
            fill.Gradient.Color(4) = color4
            fill.Gradient.Color(5) = color5
            fill.Gradient.Color(6) = color6

            ReDim fill.Gradient.Position(fill.Gradient.N)

            fill.Gradient.Position(1) = 0
            fill.Gradient.Position(2) = 0.2!
            fill.Gradient.Position(3) = 0.4!
            fill.Gradient.Position(4) = 0.6!
            fill.Gradient.Position(5) = 0.8!
            fill.Gradient.Position(6) = 1

            fill.Angle = angle
        End Sub

    End Module
End Namespace
