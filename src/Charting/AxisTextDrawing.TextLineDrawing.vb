' Lays out and draws chart text and user-defined lines on a GDI+ Graphics surface. Each text
' drawer builds a font from the line's bold, italic and underline flags and a brush from its color
' and transparency. It then moves the position right by ShiftH and up by ShiftV, draws, and
' disposes of the font, brush and format it created. The rotated-text routines pick an anchor from
' the axis position and angle, and may append a translation in the text's own frame.
' RotateAroundPoint then adds the rotation, and the text is drawn unrotated in that frame.
' DrawActiveLines maps data values to pixels through meta's slopes and intercepts and cuts each
' segment to the plot rectangle. LayoutTextLine and MeasureLineHeight advance a vertical cursor
' for stacked text lines.
Imports System.Drawing.Drawing2D

Namespace Charting
Partial Module AxisTextDrawing
    ''' <summary>
    ''' A split happens only when the label breaks into exactly two parts at the separator
    ''' characters from StringTable5. The second part becomes a smaller second line, and
    ''' offsetX/offsetY receive where that second line should start relative to the first.
    ''' </summary>
    Public Sub SplitTwoLineLabel(ByVal index As Integer, ByRef offsetX As Integer, ByRef offsetY As Integer, ByVal baseLine As ChartStructures.TextLineStructure, ByVal gr As Drawing.Graphics, ByVal axis As ChartStructures.AxisParmsType, ByVal label As String, ByRef split As ChartStructures.SplitLabel)
        'Calculate optimum placement of axis title
        Dim parts() As String
        Dim secondHeight, secondWidth, firstHeight, firstWidth As Single
        Dim firstLength, partCount, secondLength As Integer, factor As Double
        split.FirstLine = AppHelpers.DeepClone(baseLine) : split.SecondLine = AppHelpers.DeepClone(baseLine)
        partCount = TextUtilities.SplitByAnyChar(label, StringTable5.GetResourceId(319940), parts)
        ' With any other part count IsSplit is 0 and offsetX/offsetY keep their incoming values,
        ' but FirstLine and SecondLine have already been replaced by clones of baseLine.
        If partCount <> 2 Then split.IsSplit = 0 : Exit Sub
        split.IsSplit = 1
        ' The parts array is read from index 1, so the two pieces sit at indexes 1 and 2.
        split.FirstLine.Text = parts(1) : split.SecondLine.Text = parts(2) : firstLength = parts(1).Length : secondLength = parts(2).Length
        ' The second line's font is 70 percent of the base size, e.g. 10 pt becomes 7 pt.
        split.SecondLine.Font.Size = split.SecondLine.Font.Size * 0.7
        PlotLayoutHelpers.MeasureTextLine(split.FirstLine, firstWidth, firstHeight, gr) : PlotLayoutHelpers.MeasureTextLine(split.SecondLine, secondWidth, secondHeight, gr)
        ' The offset is a fraction of the first line's width, projected along its rotation. For
        ' width 100 and factor 0.8, rotation 0 gives offsetX 80 and offsetY 0. Rotation 90 gives
        ' offsetX about 0 and offsetY -80, i.e. up the screen. Results are rounded into the
        ' Integer offsets.
        If firstLength = 2 Then factor = 0.85 Else factor = 0.8
        offsetX = firstWidth * GraphicsHelpers.CosDegrees(CDbl(split.FirstLine.Rotation)) * factor
        offsetY = -firstWidth * GraphicsHelpers.SinDegrees(CDbl(split.FirstLine.Rotation)) * factor
    End Sub

    ''' <summary>
    ''' Entries are read from index 1 through count, so lines must hold at least count+1 elements.
    ''' </summary>
    Public Sub DrawActiveLines(ByVal count As Integer, ByVal lines() As ChartStructures.ActiveLineStructure, ByVal meta As ChartStructures.MetaType, ByVal yAxis As ChartStructures.AxisParmsType, ByVal xAxis As ChartStructures.AxisParmsType, ByRef gr As Drawing.Graphics)
        'Active lines
        Dim plotRect As Drawing.RectangleF, oldClip As Drawing.RectangleF = gr.ClipBounds
        Dim k, x1, y1, x2, y2 As Integer, clipResult As Integer, minX, maxX As Single
        Dim minY, maxY, plotHeight, plotWidth As Single
        Dim clipX1, clipY1, clipX2, clipY2 As Integer
        ' Min and max are taken because the axis ends may come in either order; in pixel space
        ' AxisTop is usually the smaller y.
        minX = SpecialFunctions.Minimum(meta.AxisLeft, meta.AxisRight)
        maxX = SpecialFunctions.Maximum(meta.AxisLeft, meta.AxisRight)
        minY = SpecialFunctions.Minimum(meta.AxisBottom, meta.AxisTop)
        maxY = SpecialFunctions.Maximum(meta.AxisBottom, meta.AxisTop)
        ' The plot area holds its edge pixels (its frame is drawn on them), so the clip is one
        ' pixel wider and higher than the edges lie apart, and a collapsed axis still yields 1.
        plotHeight = maxY - minY + 1
        plotWidth = maxX - minX + 1
        ' With AxisTop 50 and AxisBottom 350 the clip covers y 50 through 350, a height of 301.
        plotRect = New Drawing.RectangleF(minX, minY, plotWidth, plotHeight)
        gr.SetClip(plotRect) 'Default
        For k = 1 To count
            If lines(k).Active <> 0 Then 'Active
                ' All four endpoints are strings and must be numeric; a line with any non-numeric
                ' endpoint is skipped without notice.
                If IsNumeric(lines(k).Y1) = True Then 'Must convert string to number first
                    If IsNumeric(lines(k).Y2) = True Then
                        If IsNumeric(lines(k).X1) = True Then
                            If IsNumeric(lines(k).X2) = True Then
                                ' ConvertToScaledValue applies the axis scale and log base, and
                                ' the slope and intercept then give a pixel. For example, a scaled
                                ' 2 with SlopeY -100 and InterceptY 400 gives y 200. The value is
                                ' rounded on assignment to Integer.
                                y1 = ConvertToScaledValue(lines(k).Y1, yAxis.Scale, yAxis.LogBaseId) * meta.SlopeY + meta.InterceptY
                                y2 = ConvertToScaledValue(lines(k).Y2, yAxis.Scale, yAxis.LogBaseId) * meta.SlopeY + meta.InterceptY
                                x1 = ConvertToScaledValue(lines(k).X1, xAxis.Scale, xAxis.LogBaseId) * meta.SlopeX + meta.InterceptX
                                x2 = ConvertToScaledValue(lines(k).X2, xAxis.Scale, xAxis.LogBaseId) * meta.SlopeX + meta.InterceptX
                                ' The segment is cut to the plot bounds. Only results 1 and 2
                                ' draw; 0, a line outside the bounds, draws nothing.
                                PlotHelpers.ClipSegmentIntersections(x1, y1, x2, y2, minX, minY, maxX, maxY, clipResult, clipX1, clipY1, clipX2, clipY2)
                                Select Case clipResult
                                    Case 1 : PlotHelpers.DrawLineBetweenPoints(2, clipX1, clipY1, clipX2, clipY2, lines(k).Line, gr)
                                    Case 2 : PlotHelpers.DrawLineBetweenPoints(2, clipX1, clipY1, clipX2, clipY2, lines(k).Line, gr)
                                End Select
                            End If
                        End If
                    End If
                End If
            End If
        Next k
        ' The clip captured on entry is restored. Because ClipBounds is a rectangle, a
        ' non-rectangular earlier clip returns as its bounding box.
        gr.SetClip(oldClip) 'Default
    End Sub

    ''' <summary>
    ''' The three transforms are appended after any transform already on gr, so the turn pivots on
    ''' (centerX, centerY) after earlier appended shifts take effect. The angle is in degrees,
    ''' clockwise on screen; an angle of 0 leaves the transform unchanged.
    ''' </summary>
    Public Sub RotateAroundPoint(ByRef gr As Drawing.Graphics, ByVal centerX As Integer, ByVal centerY As Integer, ByVal angle As Single)
        'Perform simulated rotation for graphics images
        'Point must be converted to (0,0) to preserve accurate rotation
        Dim rotation As Single, noRotation As Single = 0
        rotation = angle
        If rotation <> noRotation Then gr.TranslateTransform(CSng(-centerX), CSng(-centerY), MatrixOrder.Append) : gr.RotateTransform(angle, MatrixOrder.Append) : gr.TranslateTransform(centerX, centerY, MatrixOrder.Append)
    End Sub

    ''' <summary>
    ''' With includeMargins 1 the rounded height plus both margins is returned; any other value
    ''' returns the height alone. Height 12.3 gives 13.2, which becomes 13, or 18 with MarginAbove 2
    ''' and MarginBelow 3.
    ''' </summary>
    Public Function MeasureLineHeight(ByVal includeMargins As Integer, ByRef line As ChartStructures.TextLineStructure, ByRef gr As Drawing.Graphics) As Integer
        Dim height As Single, width As Single
        PlotLayoutHelpers.MeasureTextLine(line, width, height, gr)
        Select Case includeMargins
            Case 1 : MeasureLineHeight = CInt(height + 0.9) + line.MarginAbove + line.MarginBelow
            Case Else : MeasureLineHeight = height + 0.9 'Extra .9 to account for round off
        End Select
    End Function

    ''' <summary>
    ''' Moves currentY past the line's margin above, its height and its margin below, and sets
    ''' textTop to where the text itself begins. With currentY 100, margins 4 and 2 and height 13,
    ''' textTop becomes 104 and currentY 119. Lines that are empty or inactive leave both values as
    ''' they were.
    ''' </summary>
    Public Sub LayoutTextLine(ByRef currentY As Integer, ByRef textTop As Integer, ByRef gr As Drawing.Graphics, ByRef line As ChartStructures.TextLineStructure)
        If Len(line.Text) > 0 And line.Active Then
            currentY = currentY + line.MarginAbove : textTop = currentY
            currentY = currentY + MeasureLineHeight(0, line, gr)
            currentY = currentY + line.MarginBelow
        End If
    End Sub

    ''' <summary>
    ''' The text is laid into a rectangle one text-height tall. The first band, left1 to right1, is
    ''' used when it is strictly wider than the text; otherwise the second band, starting at left2,
    ''' is used.
    ''' </summary>
    Public Sub DrawClippedText(ByVal line As ChartStructures.TextLineStructure, ByVal left1 As Integer, ByVal right1 As Integer, ByVal left2 As Integer, ByVal right2 As Integer, ByVal top As Integer, ByVal bottom As Integer, ByRef gr As Drawing.Graphics)
        'Text with wrap in region
        Dim fmt As New Drawing.StringFormat, style As Drawing.FontStyle, textFont As Drawing.Font, textBrush As Drawing.SolidBrush
        Dim textHeight, regionWidth As Single, leftX, topY As Integer, textWidth, startY, startX As Single, otherWidth As Single
        fmt.Alignment = line.HortAlign : style = Drawing.FontStyle.Regular
        If line.Font.Bold Then style = style Or Drawing.FontStyle.Bold
        If line.Font.Italics Then style = style Or Drawing.FontStyle.Italic
        If line.Font.Underline Then style = style Or Drawing.FontStyle.Underline
        textFont = New Drawing.Font(line.Font.FontName, line.Font.Size, style)
        ' Alpha comes from the line's transparency through TransparencyToAlpha, and RGB from
        ' line.Color.
        textBrush = New Drawing.SolidBrush(Drawing.Color.FromArgb(TransparencyToAlpha(line.Transparency), Drawing.Color.FromArgb(line.Color)))
        gr.TextRenderingHint = AppGlobals.RowCount
        leftX = left1 : topY = top : leftX = leftX + line.ShiftH : topY = topY - line.ShiftV
        startX = leftX : startY = topY
        PlotLayoutHelpers.MeasureTextLine(line, textWidth, textHeight, gr) : regionWidth = Math.Abs(left1 - right1) : otherWidth = Math.Abs(left2 - right2)
        Dim drawX As Single
        ' For region 10 to 110 (width 100) and text width 120, drawing moves to left2 with width
        ' |left2 - right2|. In that case the ShiftH applied to leftX is not used. Equal widths
        ' also fall to the second band.
        If regionWidth > textWidth Then drawX = leftX Else drawX = left2 : regionWidth = otherWidth
        Dim textRect As New Drawing.RectangleF(drawX, topY, regionWidth, textHeight)
        gr.DrawString(line.Text, textFont, textBrush, textRect, fmt)
        textBrush.Dispose() : textFont.Dispose() : fmt.Dispose()
    End Sub

    ''' <summary>
    ''' Draws at a point rather than in a rectangle, so HortAlign and VertAlign place the text
    ''' relative to (left + ShiftH, top - ShiftV). For example, centered alignment centers the text
    ''' on that point.
    ''' </summary>
    Public Sub DrawTextLine(ByRef gr As Drawing.Graphics, ByVal line As ChartStructures.TextLineStructure, ByVal left As Integer, ByVal top As Integer, ByVal right As Integer, ByVal bottom As Integer, ByVal option1 As Integer, ByVal option2 As Integer)
        Dim textFont As Drawing.Font, style As Drawing.FontStyle, textBrush As Drawing.SolidBrush
        Dim fmt As New Drawing.StringFormat : fmt.Alignment = line.HortAlign : fmt.LineAlignment = line.VertAlign : style = Drawing.FontStyle.Regular
        If line.Font.Bold Then style = style Or Drawing.FontStyle.Bold
        If line.Font.Italics Then style = style Or Drawing.FontStyle.Italic
        If line.Font.Underline Then style = style Or Drawing.FontStyle.Underline
        textFont = New Drawing.Font(line.Font.FontName, line.Font.Size, style)
        textBrush = New Drawing.SolidBrush(Drawing.Color.FromArgb(TransparencyToAlpha(line.Transparency), Drawing.Color.FromArgb(line.Color)))
        gr.TextRenderingHint = AppGlobals.RowCount
        Dim posX, posY As Integer
        posX = left : posY = top
        posX = posX + line.ShiftH : posY = posY - line.ShiftV
        gr.DrawString(line.Text, textFont, textBrush, posX, posY, fmt)
        textBrush.Dispose() : textFont.Dispose() : fmt.Dispose()
    End Sub
    Public Sub DrawTextLine(ByRef gr As Drawing.Graphics, ByRef text As String, ByRef left As Integer, ByRef top As Integer, ByRef right As Integer, ByRef bottom As Integer, ByRef option1 As Integer, ByRef option2 As Integer)
    End Sub
    Public Sub DrawTextLine(ByRef handle As Integer, ByRef text As String, ByRef left As Integer, ByRef top As Integer, ByRef right As Integer, ByRef bottom As Integer, ByRef option1 As Integer, ByRef option2 As Integer)
    End Sub

    ''' <summary>
    ''' Rotation is taken as counterclockwise, and 360 - rotation turns it into GDI+'s clockwise
    ''' angle; Rotation 45 becomes 315 clockwise, which is 45 counterclockwise. Position 1 is top, 0
    ''' is left, and 2 and 3 are other placements. Any other position draws at the bare anchor with
    ''' no shift.
    ''' </summary>
    Public Sub DrawRotatedText(ByVal line As ChartStructures.TextLineStructure, ByVal textWidth As Single, ByVal textHeight As Single, ByVal anchorX As Integer, ByVal anchorY As Integer, ByVal position As Integer, ByRef gr As Drawing.Graphics)
        Dim textBrush As Drawing.SolidBrush, textFont As Drawing.Font, style As Drawing.FontStyle, posY As Integer, posX As Integer
        Dim fmt As Drawing.StringFormat, offsetX, offsetY As Integer, textRect As Drawing.RectangleF

        Dim shiftH As Integer = line.ShiftH, shiftV As Integer = line.ShiftV
        Dim rotation As Integer = line.Rotation, angle As Single = 360 - rotation
        fmt = New Drawing.StringFormat() : fmt.Alignment = line.HortAlign : fmt.LineAlignment = line.VertAlign : style = Drawing.FontStyle.Regular
        If line.Font.Bold Then style = style Or Drawing.FontStyle.Bold
        If line.Font.Italics Then style = style Or Drawing.FontStyle.Italic
        If line.Font.Underline Then style = style Or Drawing.FontStyle.Underline
        textFont = New Drawing.Font(line.Font.FontName, line.Font.Size, style)
        textBrush = New Drawing.SolidBrush(Drawing.Color.FromArgb(TransparencyToAlpha(line.Transparency), Drawing.Color.FromArgb(line.Color)))
        gr.TextRenderingHint = AppGlobals.RowCount
        Dim showBounds As Integer = 0
        posX = anchorX : posY = anchorY
        Select Case position
            Case 1 'Top
                Select Case rotation
                    ' At 90 the text reads upward from posY and its height extends right of posX.
                    ' With width 60 and anchor y 200, posY becomes 230, so the text spans y 170 to
                    ' 230, centered on the anchor.
                    Case 90 : posX = posX + shiftH : posY = posY - (shiftV - textWidth / 2)
                    ' At -90 the text reads downward and its height extends left of posX. Moving
                    ' posX right by textHeight keeps the text in the same band as the 90 case,
                    ' anchorX to anchorX + textHeight.
                    Case -90 : posX = posX + (shiftH + textHeight) : posY = posY - (shiftV + textWidth / 2)
                    Case Else
                        ' This translation is appended before the rotation, so it moves the text
                        ' in its own frame: here it is centered vertically on the anchor, which
                        ' moves out by the half height the turn swings back toward the axis.
                        posX = posX + shiftH + textHeight / 2 * Math.Abs(GraphicsHelpers.SinDegrees(rotation)) : posY = posY - shiftV : gr.TranslateTransform(0, -textHeight / 2, MatrixOrder.Append)
                End Select
            Case 0 'Left
                Select Case rotation
                    ' Here the text lies to the left of the anchor. At 90 the height extends right
                    ' of posX, so posX moves left by textHeight; at -90 the height already extends
                    ' left, so posX stays.
                    Case 90 : posX = posX + (shiftH - textHeight) : posY = posY - (shiftV - textWidth / 2)
                    Case -90 : posX = posX + shiftH : posY = posY - (shiftV + textWidth / 2)
                    Case Else
                        ' This ends the text at the anchor and centers it vertically, in the
                        ' text's own frame, before rotating; the anchor moves out by the half
                        ' height the turn swings back toward the axis.
                        posX = posX + shiftH - textHeight / 2 * Math.Abs(GraphicsHelpers.SinDegrees(rotation)) : posY = posY - shiftV : gr.TranslateTransform(-textWidth, -textHeight / 2, MatrixOrder.Append)
                End Select
            Case 2
                Select Case rotation
                    ' At rotation 0 the text is centered horizontally on the anchor with its
                    ' bottom edge on it.
                    Case 0 : posX = posX + (shiftH - textWidth / 2) : posY = posY - (shiftV + textHeight)
                    Case Else
                        ' For a positive rotation the offset is half the text height turned by the
                        ' rotation: at 90 it is (-h/2, 0), moving posX left by half the height.
                        ' Negative rotations get their offset from PlotHelpers2.RotatePoint.
                        ' Offsets are rounded into Integers.
                        If rotation > 0 Then offsetX = -textHeight / 2 * GraphicsHelpers.CosDegrees(90 - rotation) : offsetY = textHeight / 2 * GraphicsHelpers.SinDegrees(90 - rotation) Else PlotHelpers2.RotatePoint(textHeight / 2, textWidth, 90 + rotation, offsetX, offsetY)
                        posX = posX + (shiftH + offsetX) : posY = posY - (shiftV + offsetY)
                End Select
            Case 3
                Select Case rotation
                    ' At rotation 0 the text is centered horizontally on the anchor with its top
                    ' edge on it; other angles add an offset from PlotHelpers2.RotatePoint.
                    Case 0 : posX = posX + (shiftH - textWidth / 2) : posY = posY - shiftV
                    Case Else
                        If rotation < 0 Then PlotHelpers2.RotatePoint(0, textHeight / 2, rotation, offsetX, offsetY) Else PlotHelpers2.RotatePoint(-textWidth + textHeight / 6, textHeight / 3, rotation, offsetX, offsetY)
                        posX = posX + (shiftH + offsetX) : posY = posY - (shiftV + offsetY)
                End Select
        End Select
        ' The pivot is the text rectangle's top-left corner, so the rectangle turns about that
        ' corner. Any translation appended above is applied first, in the text's own frame.
        RotateAroundPoint(gr, posX, posY, angle) 'Rotate image but draw text square to simplify dimensions
        textRect = New Drawing.RectangleF(posX, posY, textWidth, textHeight)
        gr.DrawString(line.Text, textFont, textBrush, textRect, fmt)
        Select Case showBounds
            Case 1
                Dim boundsRect As New Drawing.Rectangle(textRect.X, textRect.Y, textRect.Width, textRect.Height) : gr.DrawRectangle(Drawing.Pens.Crimson, boundsRect)
                Dim cornerRect As New Drawing.Rectangle(textRect.X, textRect.Y, 3, 3) : gr.FillRectangle(Drawing.Brushes.Purple, cornerRect)
        End Select
        ' ResetTransform clears the whole transform, including any the caller set before this
        ' call, not only what this method appended.
        gr.ResetTransform() : textBrush.Dispose() : textFont.Dispose() : fmt.Dispose()
    End Sub

    ''' <summary>
    ''' Same drawing steps as DrawRotatedText, except that the top position only applies the shifts.
    ''' The left position's general case also omits the half-height sine adjustment.
    ''' </summary>
    Public Sub DrawRotatedTextMirrored(ByVal line As ChartStructures.TextLineStructure, ByVal textWidth As Single, ByVal textHeight As Single, ByVal anchorX As Integer, ByVal anchorY As Integer, ByVal position As Integer, ByRef gr As Drawing.Graphics)
        Dim textBrush As Drawing.SolidBrush, textFont As Drawing.Font, style As Drawing.FontStyle, posY As Integer, posX As Integer
        Dim fmt As Drawing.StringFormat, offsetX, offsetY As Integer, textRect As Drawing.RectangleF

        Dim shiftH As Integer = line.ShiftH, shiftV As Integer = line.ShiftV
        Dim rotation As Integer = line.Rotation, angle As Single = 360 - rotation
        fmt = New Drawing.StringFormat() : fmt.Alignment = line.HortAlign : fmt.LineAlignment = line.VertAlign : style = Drawing.FontStyle.Regular
        If line.Font.Bold Then style = style Or Drawing.FontStyle.Bold
        If line.Font.Italics Then style = style Or Drawing.FontStyle.Italic
        If line.Font.Underline Then style = style Or Drawing.FontStyle.Underline
        textFont = New Drawing.Font(line.Font.FontName, line.Font.Size, style)
        textBrush = New Drawing.SolidBrush(Drawing.Color.FromArgb(TransparencyToAlpha(line.Transparency), Drawing.Color.FromArgb(line.Color)))
        gr.TextRenderingHint = AppGlobals.RowCount
        Dim showBounds As Integer = 0
        posX = anchorX : posY = anchorY
        Select Case position
            Case 1 'Top
                ' The shifted anchor becomes the text's top-left corner before the turn, whatever
                ' the rotation.
                posX = posX + shiftH : posY = posY - shiftV
            Case 0 'Left
                Select Case rotation
                    Case 90 : posX = posX + (shiftH - textHeight) : posY = posY - (shiftV - textWidth / 2)
                    Case -90 : posX = posX + shiftH : posY = posY - (shiftV + textWidth / 2)
                    Case Else
                        ' Ends the text at the anchor and centers it vertically in its own frame,
                        ' with no outward move of the anchor for the angle.
                        posX = posX + shiftH : posY = posY - shiftV : gr.TranslateTransform(-textWidth, -textHeight / 2, MatrixOrder.Append)
                End Select
            Case 2
                Select Case rotation
                    Case 0 : posX = posX + (shiftH - textWidth / 2) : posY = posY - (shiftV + textHeight)
                    Case Else
                        If rotation > 0 Then offsetX = -textHeight / 2 * GraphicsHelpers.CosDegrees(90 - rotation) : offsetY = textHeight / 2 * GraphicsHelpers.SinDegrees(90 - rotation) Else PlotHelpers2.RotatePoint(textHeight / 2, textWidth, 90 + rotation, offsetX, offsetY)
                        posX = posX + (shiftH + offsetX) : posY = posY - (shiftV + offsetY)
                End Select
            Case 3 '3 = Default horizontal
                Select Case rotation
                    Case 0 : posX = posX + (shiftH - textWidth / 2) : posY = posY - shiftV
                    Case Else
                        If rotation < 0 Then PlotHelpers2.RotatePoint(0, textHeight / 2, rotation, offsetX, offsetY) Else PlotHelpers2.RotatePoint(-textWidth + textHeight / 6, textHeight / 3, rotation, offsetX, offsetY)
                        posX = posX + (shiftH + offsetX) : posY = posY - (shiftV + offsetY)
                End Select
        End Select
        RotateAroundPoint(gr, posX, posY, angle) 'Rotate image but draw text square to simplify dimensions
        textRect = New Drawing.RectangleF(posX, posY, textWidth, textHeight)
        gr.DrawString(line.Text, textFont, textBrush, textRect, fmt)
        Select Case showBounds
            Case 1
                Dim boundsRect As New Drawing.Rectangle(textRect.X, textRect.Y, textRect.Width, textRect.Height) : gr.DrawRectangle(Drawing.Pens.Crimson, boundsRect)
                Dim cornerRect As New Drawing.Rectangle(textRect.X, textRect.Y, 3, 3) : gr.FillRectangle(Drawing.Brushes.Purple, cornerRect)
        End Select
        ' As in DrawRotatedText, the full transform is reset and the font, brush and format
        ' created here are disposed.
        gr.ResetTransform() : textBrush.Dispose() : textFont.Dispose() : fmt.Dispose()
    End Sub

End Module
End Namespace
