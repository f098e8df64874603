' Builds the pen for drawing a line with arrowheads, using a fill brush whose rectangle is large
' enough to cover the line and both caps. PaintLineArrow takes a working copy of the line's fill
' settings and chooses a bounding rectangle by orientation code. For the code 1, 3 and 2 branches
' it also turns the gradient angle. It then creates the brush, builds linePen from it with the
' line width, applies both arrow caps and the dash pattern, and releases the brush.
Namespace Charting
Partial Friend Module PlotHelpers

    ''' <summary>
    ''' Orientation codes 0 and 5 stretch the rectangle along X by the cap lengths, and 1 and 3
    ''' stretch it along Y. Code 2 takes its edges from ComputeArrowBounds. Codes 0 and 1 read
    ''' X1/Y1/X2/Y2, while 5 and 3 read the BX/BY points. linePen is overwritten with a new Pen, and
    ''' the caller owns it.
    ''' </summary>
    Public Sub PaintLineArrow(ByVal orientation As Integer, ByRef lineFormat As Charting2.LineFormatStructure, ByRef linePoints As Charting2.LinePointsStructure, ByRef linePen As Pen)
        'This function makes sure the fill area covers all of the line
        Dim widestCap As GraphicsHelpers.PenCapAdjStructure
        Dim beginCap, endCap As GraphicsHelpers.PenCapAdjStructure
        Dim distanceY As Single, distanceX As Single
        Dim boundsLeft As Single, boundsRight As Single, boundsTop As Single, boundsBottom As Single
        Dim capScale As Single, capExtent As Single, capOffset As Single
        Dim fill As Charting2.FillStructure
        Dim fillBrush As Brush
        Dim halfCapWidth As Single, capWidth As Single

        'Work on a copy of the fill settings
        fill = CType(AppHelpers.DeepClone(lineFormat.Fill), Charting2.FillStructure)

        'Calculate the distance between the begining and end points
        distanceY = System.Math.Abs(linePoints.BY1 - linePoints.BY2)
        distanceX = System.Math.Abs(linePoints.BX1 - linePoints.BX2)

        'Make sure arrows are within the line's fill area
        If lineFormat.Style.Width = 1 And lineFormat.Style.BeginArrow = 0 And lineFormat.Style.EndArrow = 0 Then fill.LineWidth = 1

        ' An orientation other than 0, 1, 2, 3 or 5 matches no case, so fill.Bounds keeps whatever
        ' the copied fill settings held.
        Select Case orientation
            'TOP LINE

            Case 0 '|
                GraphicsHelpers.ApplyArrowCapPreset(lineFormat.Style.BeginArrow, beginCap, lineFormat.Style.Width)
                GraphicsHelpers.ApplyArrowCapPreset(lineFormat.Style.EndArrow, endCap, lineFormat.Style.Width)
                ' On a tie the begin cap is chosen. Only widestCap's LCType feeds the scale, while
                ' the rectangle sizes below still read both caps.
                If beginCap.CapWidth >= endCap.CapWidth Then
                    widestCap = CType(AppHelpers.DeepClone(beginCap), GraphicsHelpers.PenCapAdjStructure)
                Else
                    widestCap = CType(AppHelpers.DeepClone(endCap), GraphicsHelpers.PenCapAdjStructure)
                End If
                ' Every cap length and width below is multiplied by capScale to turn preset units
                ' into drawing units.
                capScale = GraphicsHelpers.GetArrowScale(widestCap.LCType, lineFormat.Style.Width)

                'Left and right sides
                fill.Bounds.X = CSng(SpecialFunctions.Minimum(linePoints.X1, linePoints.X2) - (beginCap.CapLength * capScale) - 0.5)
                ' The width is the X span plus both cap lengths plus 1, pairing with the -0.5
                ' above for a half-unit margin on each side. For example, with X1=10, X2=50,
                ' lengths 2 and 3 and capScale 4, X=1.5 and Width=61, so the rectangle ends at
                ' 62.5. The left edge subtracts only the begin cap's length, whichever point is
                ' leftmost.
                fill.Bounds.Width = CSng(System.Math.Abs(linePoints.X2 - linePoints.X1) + ((beginCap.CapLength + endCap.CapLength) * capScale) + 1)

                'Top and bottom sides
                If widestCap.CapWidth = 0 Then
                    ' When the widest cap has zero width, the height is just capScale plus 1,
                    ' centred on the smaller Y. The gap between Y1 and Y2 is not added. For
                    ' example, Y=20 and capScale=3 give Y=18.5 and Height=4.
                    fill.Bounds.Y = CSng(SpecialFunctions.Minimum(linePoints.Y1, linePoints.Y2) - (capScale / 2) - 0.5)
                    fill.Bounds.Height = CSng(capScale + 1)
                Else
                    ' Halving happens before scaling. For example, a widest cap width of 4,
                    ' capScale 2 and Y=20 give Y=15.5 and Height=9.
                    fill.Bounds.Y = CSng(SpecialFunctions.Minimum(linePoints.Y1, linePoints.Y2) - (SpecialFunctions.Maximum(beginCap.CapWidth, endCap.CapWidth) / 2) * capScale - 0.5)
                    fill.Bounds.Height = CSng(SpecialFunctions.Maximum(beginCap.CapWidth, endCap.CapWidth) * capScale + 1)
                End If

            Case 5 'line shows empty space before and after the begining and end points
                GraphicsHelpers.ApplyArrowCapPreset(lineFormat.Style.BeginArrow, beginCap, lineFormat.Style.Width)
                GraphicsHelpers.ApplyArrowCapPreset(lineFormat.Style.EndArrow, endCap, lineFormat.Style.Width)
                If beginCap.CapWidth >= endCap.CapWidth Then
                    widestCap = CType(AppHelpers.DeepClone(beginCap), GraphicsHelpers.PenCapAdjStructure)
                Else
                    widestCap = CType(AppHelpers.DeepClone(endCap), GraphicsHelpers.PenCapAdjStructure)
                End If
                capScale = GraphicsHelpers.GetArrowScale(widestCap.LCType, lineFormat.Style.Width)
                ' capOffset and capExtent come back by reference and replace the raw cap lengths
                ' for this case.
                GraphicsHelpers.ComputeCapOffsets(beginCap.CapLength, endCap.CapLength, capOffset, capExtent)

                halfCapWidth = SpecialFunctions.Maximum(beginCap.CapWidth, endCap.CapWidth) / 2
                ' A zero or negative half width is raised to 1 so the rectangle still has
                ' thickness around a line without arrowheads.
                If halfCapWidth <= 0 Then halfCapWidth = 1 'outline thickness

                'Left and right sides
                fill.Bounds.X = CSng(SpecialFunctions.Minimum(linePoints.BX1, linePoints.BX2) - (capOffset * capScale) - 0.5)
                fill.Bounds.Width = CSng(Math.Abs(linePoints.BX2 - linePoints.BX1) + (capExtent * capScale) + 1.0)

                'Top and bottom sides
                fill.Bounds.Y = CSng(SpecialFunctions.Minimum(linePoints.BY1, linePoints.BY2) - (halfCapWidth * capScale) - 0.5)
                ' Unlike case 0, the height includes the Y span as well as the cap width on both
                ' sides.
                fill.Bounds.Height = CSng(Math.Abs(linePoints.BY2 - linePoints.BY1) + (halfCapWidth * 2.0 * capScale) + 1.0)

                'RIGHT TOP LINE

            Case 1
                ' The angle changes only on the working fill. This lets a gradient follow the line
                ' once the rectangle is stretched along Y.
                fill.Angle += 90
                GraphicsHelpers.ApplyArrowCapPreset(lineFormat.Style.BeginArrow, beginCap, lineFormat.Style.Width)
                GraphicsHelpers.ApplyArrowCapPreset(lineFormat.Style.EndArrow, endCap, lineFormat.Style.Width)
                If beginCap.CapWidth >= endCap.CapWidth Then
                    widestCap = CType(AppHelpers.DeepClone(beginCap), GraphicsHelpers.PenCapAdjStructure)
                Else
                    widestCap = CType(AppHelpers.DeepClone(endCap), GraphicsHelpers.PenCapAdjStructure)
                End If
                capScale = GraphicsHelpers.GetArrowScale(widestCap.LCType, lineFormat.Style.Width)

                'Top and bottom sides
                fill.Bounds.Y = CSng(SpecialFunctions.Minimum(linePoints.Y1, linePoints.Y2) - (beginCap.CapLength * capScale) - 0.5)
                ' This mirrors case 0 with the axes swapped: cap lengths extend the Y range and
                ' cap widths set the X range.
                fill.Bounds.Height = System.Math.Abs(linePoints.Y2 - linePoints.Y1) + ((beginCap.CapLength + endCap.CapLength) * capScale) + 1

                'Left and right sides
                If widestCap.CapWidth = 0 Then
                    fill.Bounds.X = CSng(SpecialFunctions.Minimum(linePoints.X1, linePoints.X2) - (capScale / 2) - 0.5)
                    fill.Bounds.Width = CSng(capScale + 1)
                Else
                    fill.Bounds.X = CSng(SpecialFunctions.Minimum(linePoints.X1, linePoints.X2) - (SpecialFunctions.Maximum(beginCap.CapWidth, endCap.CapWidth) / 2) * capScale - 0.5)
                    fill.Bounds.Width = CSng(SpecialFunctions.Maximum(beginCap.CapWidth, endCap.CapWidth) * capScale + 1)
                End If

                'BOTTOM LINE

            Case 3 '|
                fill.Angle += 90
                GraphicsHelpers.ApplyArrowCapPreset(lineFormat.Style.BeginArrow, beginCap, lineFormat.Style.Width)
                GraphicsHelpers.ApplyArrowCapPreset(lineFormat.Style.EndArrow, endCap, lineFormat.Style.Width)
                If beginCap.CapWidth >= endCap.CapWidth Then
                    widestCap = CType(AppHelpers.DeepClone(beginCap), GraphicsHelpers.PenCapAdjStructure)
                Else
                    widestCap = CType(AppHelpers.DeepClone(endCap), GraphicsHelpers.PenCapAdjStructure)
                End If
                capScale = GraphicsHelpers.GetArrowScale(widestCap.LCType, lineFormat.Style.Width)
                capWidth = SpecialFunctions.Maximum(beginCap.CapWidth, endCap.CapWidth)
                ' As in case 5, a zero width is raised to 1 so the rectangle stays at least one
                ' unit across.
                If capWidth <= 0 Then capWidth = 1

                'Top and bottom sides
                fill.Bounds.Y = CSng(SpecialFunctions.Minimum(linePoints.BY1, linePoints.BY2) - (beginCap.CapLength * capScale) - 0.5)
                fill.Bounds.Height = System.Math.Abs(linePoints.BY2 - linePoints.BY1) + ((beginCap.CapLength + endCap.CapLength) * capScale) + 1

                'Left and right sides
                fill.Bounds.X = CSng(SpecialFunctions.Minimum(linePoints.BX1, linePoints.BX2) - (capWidth / 2) * capScale - 0.5)
                ' Unlike case 1, the width includes the X span between the BX points as well as
                ' the cap width.
                fill.Bounds.Width = CSng(System.Math.Abs(linePoints.BX2 - linePoints.BX1) + (capWidth * capScale) + 1.0)

            Case 2 'DIAGONAL
                fill.Angle += 45
                GraphicsHelpers.ApplyArrowCapPreset(lineFormat.Style.BeginArrow, beginCap, lineFormat.Style.Width)
                GraphicsHelpers.ApplyArrowCapPreset(lineFormat.Style.EndArrow, endCap, lineFormat.Style.Width)
                ' The four edges come back by reference, worked out from both caps and the pen
                ' width.
                GraphicsHelpers.ComputeArrowBounds(linePoints.X1, linePoints.Y1, linePoints.X2, linePoints.Y2, lineFormat.Style.Width, beginCap, endCap, boundsLeft, boundsRight, boundsTop, boundsBottom)
                ' A type 2 brush whose gradient is not vertical gets the exact bounds with no
                ' margin. Every other fill gets the half-unit padding used in the other cases.
                If fill.BrushType = 2 And fill.GradientType <> PassLinearGradientModeConstants.pLinearGradientModeVertical Then
                    fill.Bounds.Y = boundsTop
                    fill.Bounds.Height = Math.Abs(boundsTop - boundsBottom)
                    fill.Bounds.X = boundsLeft
                    fill.Bounds.Width = Math.Abs(boundsLeft - boundsRight)
                Else
                    fill.Bounds.Y = CSng(boundsTop - 0.5)
                    fill.Bounds.Height = Math.Abs(boundsBottom - boundsTop) + 1
                    fill.Bounds.X = CSng(boundsLeft - 0.5)
                    fill.Bounds.Width = Math.Abs(boundsRight - boundsLeft) + 1
                End If
        End Select
        'Get the fill brush
        CreateFillBrushWithOpacity(1, fill, lineFormat.Transparency, fillBrush)
        'Set up the pen and brush
        linePen = New Pen(fillBrush, lineFormat.Style.Width)
        'Set arrow type
        ApplyLineCap(0, lineFormat.Style.BeginArrow, linePen)
        ' Index 0 sets the begin cap and index 1 the end cap, each from its own arrow setting.
        ApplyLineCap(1, lineFormat.Style.EndArrow, linePen)
        'set the pattern
        ApplyDashPattern(lineFormat.Style.Pattern.PatternChoice, linePen)
        ' The local brush is released once the pen has been built, and the caller is responsible
        ' for disposing linePen.
        fillBrush.Dispose()
    End Sub

End Module
End Namespace
