' Fits and draws straight lines for scatter-plot groups. UpdateRegressionStatistics fills a
' GroupStatistics record's Intercept, Slope and RSquared, either from running sums or from a
' curve's stored points, and publishes them as header, footer and title text. DrawRegressionLine
' takes those values, clips the line to the axis ranges and maps it to pixels through the plot's
' Meta scale factors. DrawConfidenceBands refits the sums itself and samples its band at evenly
' spaced x values. The remaining routines turn pixel coordinates into single segments or
' anti-aliased polylines, and DrawClippedPolyline splits a path wherever it runs along a clip
' boundary.
Namespace Charting
Partial Module PlotHelpers
    ''' <summary>
    ''' Sums are taken about (OriginX, OriginY) and must already be accumulated in stats. Only
    ''' Intercept, Slope and RSquared are written back, and the three AppGlobals text fields are set
    ''' from them at the end unless the method returns early.
    ''' </summary>
    Public Sub UpdateRegressionStatistics(ByRef stats As ChartStructures.GroupStatistics, ByRef dataSet As ChartStructures.PlotDataSet)

        Dim curve As Integer

        'Get the current curve
        curve = dataSet.CurrentCurve

        'Calculate regression parameters
        stats.RSquared = 0.0#

        'Check for sufficient number of points
        If stats.Count < 2 Then
            ' With zero or one point no line can be fitted, and returning here leaves HeaderText,
            ' FooterText and TitleText as they were.
            stats.Intercept = 0.0#
            stats.Slope = 0.0#
            Exit Sub
        End If

        'Calculate the regression line
        Dim sxx As Double
        Dim sxy As Double
        Dim syy As Double
        ' Each line type sets Slope and Intercept its own way; RSquared stays 0 unless a branch
        ' sets it.
        Select Case stats.LineType
            Case ChartStructures.Def.Lines.Horizontally
                stats.Intercept = 0.0#
                ' Horizontally, like any unlisted type, gives the fixed line y = x rather than a
                ' fit.
                stats.Slope = 1.0#
            Case ChartStructures.Def.Lines.Vertically
                stats.Intercept = 0.0#
                stats.Slope = 0.0#
                ' Least squares through the origin point: because the sums are taken about it,
                ' slope = SumXY / SumXX. The 1e-150 floor keeps the division away from zero, and
                ' below it Slope and Intercept both stay 0.
                If stats.SumXX > 1.0E-150 Then
                    stats.Slope = stats.SumXY / stats.SumXX
                    If stats.SumYY > 1.0E-150 Then _
                        stats.RSquared = stats.SumXY / stats.SumXX * stats.SumXY / stats.SumYY
                    ' The line goes through (OriginX, OriginY), the point the sums are taken about.
                    stats.Intercept = stats.OriginY - stats.Slope * stats.OriginX
                End If
            Case ChartStructures.Def.Lines.Normal
                ' These are centred sums, from sums taken about (OriginX, OriginY). For example, x =
                ' 1, 2, 3 about 0 gives SumXX 14 and SumX 6, so sxx = 14 - 36/3 = 2.
                sxx = stats.SumXX - stats.SumX * stats.SumX / stats.Count
                ' Continuing that example with y = 2, 4, 6 (SumY 12, SumXY 28, SumYY 56): sxy = 28
                ' - 72/3 = 4 and syy = 56 - 144/3 = 8, so below Slope = 2, RSquared = 4/2*4/8 = 1
                ' and Intercept = 4 - 2*2 = 0.
                sxy = stats.SumXY - stats.SumY * stats.SumX / stats.Count
                syy = stats.SumYY - stats.SumY * stats.SumY / stats.Count
                ' A non-zero UsePrevious replaces the fit with the slope and intercept stored in
                ' DataSettings. The flag is then cleared, so the stored line serves one call only,
                ' and RSquared stays 0.
                If AppGlobals.DataSettings.UsePrevious = 0 Then
                    ' The intercept is computed even when sxx is too small, which gives a flat
                    ' line through the mean point (OriginX + mean x, OriginY + mean y).
                    stats.Intercept = 0.0#
                    stats.Slope = 0.0#
                    'Slope
                    If sxx > 1.0E-150 Then
                        stats.Slope = sxy / sxx
                        'r-squared
                        If syy > 1.0E-150 Then _
                            stats.RSquared = sxy / sxx * sxy / syy
                    End If
                    'intercept
                    stats.Intercept = stats.OriginY + stats.SumY / stats.Count - stats.Slope * (stats.OriginX + stats.SumX / stats.Count)
                Else
                    stats.Intercept = AppGlobals.DataSettings.Intercept
                    stats.Slope = AppGlobals.DataSettings.Slope
                    AppGlobals.DataSettings.UsePrevious = 0
                End If
            ' Original and Mean take the slope from the current curve's stored points. The summed
            ' Y of the two end points minus that of the two start points is divided by the same
            ' difference in X, which equals the slope between the midpoint of the starts and the
            ' midpoint of the ends. When the X difference is 0, Slope stays 0.
            Case ChartStructures.Def.Lines.Original, ChartStructures.Def.Lines.Mean
                stats.RSquared = AppGlobals.MinDoubleLimit
                stats.Slope = dataSet.Curves(curve).EndPoint1.X + dataSet.Curves(curve).EndPoint2.X - dataSet.Curves(curve).StartPoint1.X - dataSet.Curves(curve).StartPoint2.X
                If stats.Slope <> 0.0# Then
                    stats.Slope = (dataSet.Curves(curve).EndPoint1.Y + dataSet.Curves(curve).EndPoint2.Y - dataSet.Curves(curve).StartPoint1.Y - dataSet.Curves(curve).StartPoint2.Y) / stats.Slope
                End If
                ' Original passes the line through the midpoint of the two origin points, and Mean
                ' through the midpoint of the two end points. For starts (0,0),(0,2) and ends
                ' (2,4),(2,6): slope = (4+6-0-2)/(2+2-0-0) = 2, and Mean gives intercept 5 - 2*2 =
                ' 1.
                Select Case stats.LineType
                    Case ChartStructures.Def.Lines.Original
                        stats.Intercept = (dataSet.Curves(curve).OriginPoint1.Y + dataSet.Curves(curve).OriginPoint2.Y) / 2.0# - stats.Slope * (dataSet.Curves(curve).OriginPoint1.X + dataSet.Curves(curve).OriginPoint2.X) / 2.0#
                    Case Else
                        stats.Intercept = (dataSet.Curves(curve).EndPoint1.Y + dataSet.Curves(curve).EndPoint2.Y) / 2.0# - stats.Slope * (dataSet.Curves(curve).EndPoint1.X + dataSet.Curves(curve).EndPoint2.X) / 2.0#
                End Select
            Case Else
                stats.Intercept = 0.0#
                stats.Slope = 1.0#
        End Select

        ' Str puts a leading space before non-negative numbers, which Trim removes. CSng shortens
        ' the shown value to single precision.
        AppGlobals.HeaderText = Trim(Str(CSng(stats.Intercept)))
        AppGlobals.FooterText = Trim(Str(CSng(stats.Slope)))

        ' RSquared is shown as a percentage, so 0.81 becomes 81 before it is formatted. A negative
        ' value leaves the title empty.
        If stats.RSquared >= 0.0# Then
            AppGlobals.TitleText = FormattingHelpers.FormatNumeric(stats.RSquared * 100.0#, StringTable5.GetResourceId(323339))
        Else
            AppGlobals.TitleText = ""
        End If

    End Sub


    ''' <summary>
    ''' limitKind 1 draws the band for individual predictions using the CLInd settings; any other
    ''' value draws the band for the mean using CLMean. Outside DiabeticEye plots the method refits
    ''' the least-squares line from stats' sums, overwriting Intercept, Slope and RSquared, then
    ''' draws the lower and upper curves through numCalcs + 1 sampled x values.
    ''' </summary>
    Public Sub DrawConfidenceBands(ByVal limitKind As Integer, ByVal group As Integer, ByRef stats As ChartStructures.GroupStatistics, ByRef graphics As Global.System.Drawing.Graphics, ByRef plotIn As ChartStructures.ScatterPlotType)
        ' Mono cannot pass a record this large by value, so it comes by reference and is copied.
        Dim plot As ChartStructures.ScatterPlotType = plotIn

        Dim alpha As Double
        Dim numCalcs As Integer
        Dim halfWidth As Double
        Dim factor As Double
        Dim tValue As Double
        Dim meanX As Double

        stats.RSquared = 0.0#

        If limitKind = 1 Then
            numCalcs = plot.CLInd.NumCalcs
            alpha = plot.CLInd.Alpha
        Else
            numCalcs = plot.CLMean.NumCalcs
            alpha = plot.CLMean.Alpha
        End If

        ' At least two sampling intervals are required. Returning here leaves Slope and Intercept
        ' untouched, but RSquared has already been reset to 0.
        If numCalcs < 2 Then Exit Sub
        If stats.Count < 2 Then
            stats.Intercept = 0.0#
            stats.Slope = 0.0#
            Exit Sub
        End If

        Dim sxx As Double
        Dim sxy As Double
        Dim syy As Double
        Dim df As Double
        Dim variance As Double

        ' For DiabeticEye plots the Intercept and Slope already in stats are used and halfWidth
        ' keeps its initial 0, so both curves fall on that line.
        If plot.PD.PlotType <> ChartStructures.Def.PlotType.DiabeticEye Then

            ' Same centred sums and fit as the Normal line in UpdateRegressionStatistics.
            sxx = stats.SumXX - stats.SumX * stats.SumX / stats.Count
            sxy = stats.SumXY - stats.SumY * stats.SumX / stats.Count
            syy = stats.SumYY - stats.SumY * stats.SumY / stats.Count
            stats.Intercept = 0.0#
            stats.Slope = 0.0#

            If sxx > 1.0E-150 Then

                stats.Slope = sxy / sxx

                If syy > 1.0E-150 Then
                    stats.RSquared = sxy / sxx * sxy / syy
                End If
            Else
                stats.Slope = 0.0#
            End If

            stats.Intercept = stats.OriginY + stats.SumY / stats.Count - stats.Slope * (stats.OriginX + stats.SumX / stats.Count)
            ' syy - Slope*sxy is the residual sum of squares, shared over n - 2 degrees of
            ' freedom. With exactly two points the fit passes through both, so variance and t are
            ' 0 and the band collapses onto the line.
            If stats.Count > 2 Then
                df = stats.Count - 2
                variance = (syy - stats.Slope * sxy) / df
                ' Half of alpha goes to each tail, and Abs makes the critical value positive
                ' whichever tail StudentTQuantile returns.
                tValue = SpecialFunctions2.StudentTQuantile(0.5 * alpha, df)
                tValue = Math.Abs(tValue)
            Else
                variance = 0.0#
                tValue = 0.0#
            End If

            ' meanX is in plot units, so the origin shift is added back. sxx needs no shift
            ' because centred sums do not depend on it.
            meanX = stats.OriginX + stats.SumX / stats.Count

        End If

        'Create x-axis references
        Dim stepX As Double
        Dim xValues() As Double
        Dim lowerValues() As Double
        Dim upperValues() As Double
        Dim fitY As Double

        'boundaries of independent axis
        stepX = (plot.Meta.XMax - plot.Meta.XMin) / numCalcs
        ' The x range is split into numCalcs equal steps, and an empty or reversed range draws
        ' nothing. For XMin 0, XMax 8 and numCalcs 4, stepX is 2 and x runs 0, 2, 4, 6, 8.
        If stepX <= 0.0# Then Exit Sub

        'Plot the confidence limits
        ReDim xValues(numCalcs), lowerValues(numCalcs), upperValues(numCalcs)

        'Calculate dependent variables
        For index As Integer = 0 To numCalcs

            xValues(index) = plot.Meta.XMin + index * stepX
            fitY = stats.Intercept + stats.Slope * xValues(index)

            If plot.PD.PlotType <> ChartStructures.Def.PlotType.DiabeticEye Then
                ' factor is 1/n + (x - meanX)^2/sxx, the standard-error scale of the fitted mean
                ' at x. Adding 1 for individual limits accounts for the scatter of a single new
                ' point, so that band is always wider.
                factor = 0.0#
                If sxx > 0.0# Then
                    factor = (xValues(index) - meanX)
                    factor = 1.0# / CDbl(stats.Count) + factor * factor / sxx
                End If
                If limitKind = 1 Then factor = factor + 1.0#

                ' Half-width = t * sqrt(variance * factor). Abs keeps Sqrt defined if rounding
                ' makes the product slightly negative.
                halfWidth = Math.Sqrt(Math.Abs(variance * factor)) * tValue

            End If

            upperValues(index) = fitY + halfWidth
            lowerValues(index) = fitY - halfWidth

        Next

        ' The lower and upper curves are drawn separately with the same line style.
        If limitKind = 1 Then
            DrawConfidenceLine(0, numCalcs, group, xValues, lowerValues, plot.CLInd.Line, plot.Meta, plot.Symbols, graphics)
            DrawConfidenceLine(0, numCalcs, group, xValues, upperValues, plot.CLInd.Line, plot.Meta, plot.Symbols, graphics)
        Else
            DrawConfidenceLine(0, numCalcs, group, xValues, lowerValues, plot.CLMean.Line, plot.Meta, plot.Symbols, graphics)
            DrawConfidenceLine(0, numCalcs, group, xValues, upperValues, plot.CLMean.Line, plot.Meta, plot.Symbols, graphics)
        End If

    End Sub


    ''' <summary>
    ''' Parameters come in the order x1, x2, y1, y2. The B coordinates and the plain ones are both
    ''' set to the same endpoints before CreateSymbolArrowPen receives them.
    ''' </summary>
    Public Sub DrawLineSegment(ByVal group As Integer, ByVal x1 As Integer, ByVal x2 As Integer, ByVal y1 As Integer, ByVal y2 As Integer, ByVal lineGroup As ChartStructures.LineGroupsStructure, ByVal symbols As ChartStructures.SymbolGroupsStructure, ByRef pen As Global.System.Drawing.Pen)

        Dim points As ChartStructures.LinePointsStructure

        lineGroup.Grp = group
        points.BX1 = x1
        points.BY1 = y1
        points.BX2 = x2
        points.BY2 = y2

        points.X1 = points.BX1
        points.X2 = points.BX2
        points.Y1 = points.BY1
        points.Y2 = points.BY2

        GraphicsHelpers.CreateSymbolArrowPen(2, lineGroup, points, pen, symbols)

    End Sub

    ''' <summary>
    ''' points holds pointCount + 1 entries, indexed from 0. The path is cut wherever two
    ''' consecutive points share the boundary coordinate (X when direction is 0, Y when it is 1), so
    ''' segments lying along the clip edge are left out and each remaining run is drawn on its own.
    ''' Any other direction draws nothing.
    ''' </summary>
    Public Sub DrawClippedPolyline(ByVal direction As Integer, ByVal boundary As Integer, ByVal pointCount As Integer, ByVal points() As Global.System.Drawing.Point, ByVal pen As Global.System.Drawing.Pen, ByRef graphics As Global.System.Drawing.Graphics)

        Dim section() As Global.System.Drawing.Point

        section = New Global.System.Drawing.Point(pointCount) {}

        Dim startIndex As Integer : startIndex = 0
        Dim lastIndex As Integer : lastIndex = 0
        Dim sectionEnd As Integer
        Select Case direction
            Case 0
                sectionEnd = 0
                section(startIndex).X = points(startIndex).X
                section(startIndex).Y = points(startIndex).Y

                For iPt As Integer = 1 To pointCount
                    lastIndex = lastIndex + 1
                    section(lastIndex).X = points(iPt).X
                    section(lastIndex).Y = points(iPt).Y
                    'Separate continuous connector lines
                    sectionEnd = lastIndex - startIndex
                    ' For X = 5, 10, 10, 7 with boundary 10, the run 5-10 is drawn when the second
                    ' 10 arrives, and a new run starts at that 10. The run 10-7 is drawn after the
                    ' loop, so the 10-10 edge is skipped.
                    If section(lastIndex - 1).X = boundary And section(lastIndex).X = boundary Then
                        sectionEnd = sectionEnd - 1
                        If sectionEnd > 0 Then
                            ' DrawSmoothPolyline draws the whole array, so it is first cut to the
                            ' run's sectionEnd + 1 points. sectionEnd > 0 guarantees the two
                            ' points DrawLines needs.
                            ReDim Preserve section(sectionEnd)

                            'Plot this section as a line
                            Call DrawSmoothPolyline(sectionEnd, section, pen, graphics)
                        End If

                        ' The run restarts from the current boundary point in a full-size array.
                        startIndex = 0 : lastIndex = 0
                        ReDim section(pointCount) 'Set initial array limit
                        section(startIndex).X = points(iPt).X
                        section(startIndex).Y = points(iPt).Y
                        sectionEnd = 0
                    End If

                Next
                'Separate continuous connector lines
                If sectionEnd > 0 Then
                    'Plot this section as a line
                    ReDim Preserve section(sectionEnd)
                    ' Draws the last run, which ends at the final point rather than at a boundary
                    ' edge; a run of one point is not drawn.
                    Call DrawSmoothPolyline(sectionEnd, section, pen, graphics)
                End If
            ' Direction 1 applies the same splitting to the Y coordinate.
            Case 1
                Dim sectionEndY As Integer : sectionEndY = 0
                section(startIndex).X = points(startIndex).X
                section(startIndex).Y = points(startIndex).Y

                For iPt As Integer = 1 To pointCount
                    lastIndex = lastIndex + 1
                    section(lastIndex).X = points(iPt).X
                    section(lastIndex).Y = points(iPt).Y
                    'Separate continuous connector lines
                    sectionEndY = lastIndex - startIndex
                    If section(lastIndex - 1).Y = boundary And section(lastIndex).Y = boundary Then
                        sectionEndY = sectionEndY - 1
                        If sectionEndY > 0 Then
                            ReDim Preserve section(sectionEndY)

                            'Plot this section as a line
                            Call DrawSmoothPolyline(sectionEndY, section, pen, graphics)
                        End If

                        startIndex = 0 : lastIndex = 0
                        ReDim section(pointCount) 'Set initial array limit
                        section(startIndex).X = points(iPt).X
                        section(startIndex).Y = points(iPt).Y
                        sectionEndY = 0
                    End If

                Next
                If sectionEndY > 0 Then
                    'Plot this section as a line
                    ReDim Preserve section(sectionEndY)
                    Call DrawSmoothPolyline(sectionEndY, section, pen, graphics)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Draws every element of points as one connected line, which needs at least two points.
    ''' Anti-aliasing stays switched on in graphics after the call.
    ''' </summary>
    Public Sub DrawSmoothPolyline(ByVal count As Integer, ByVal points() As Global.System.Drawing.Point, ByVal pen As Global.System.Drawing.Pen, ByRef graphics As Global.System.Drawing.Graphics)

        'Sub to plot a poly line
        graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        graphics.DrawLines(pen, points)
    End Sub

    ''' <summary>
    ''' A one-pixel black pen is made here and passed to CreateArrowPen along with both coordinate
    ''' sets. The line itself is drawn from the local start and end values.
    ''' </summary>
    Public Sub DrawLineBetweenPoints(ByVal group As Integer, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByRef lineGroup As ChartStructures.LineGroupsStructure, ByRef graphics As Global.System.Drawing.Graphics)

        Dim linePoints As ChartStructures.LinePointsStructure
        Dim pen As Global.System.Drawing.Pen

        pen = New Global.System.Drawing.Pen(Color.Black, 1)

        Dim startX As Single
        Dim startY As Single
        Dim dx As Single = Math.Abs(x1 - x2)
        Dim dy As Single = Math.Abs(y1 - y2)

        'Calculate the line endpoints
        startX = x1
        startY = y1
        Dim endX As Single = x2
        Dim endY As Single = y2

        linePoints.BX1 = startX
        linePoints.BY1 = startY
        linePoints.BX2 = endX
        linePoints.BY2 = endY

        linePoints.X1 = startX
        linePoints.X2 = endX
        linePoints.Y1 = startY
        linePoints.Y2 = endY

        'Check if line is selected - overwrite BX1, BY1, BX2 and By2 if selected
        Call GraphicsHelpers.CreateArrowPen(group, lineGroup, linePoints, pen)

        graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        ' A failed DrawLine is ignored, so the pen below is still disposed.
        Try
            graphics.DrawLine(pen, startX, startY, endX, endY)
        Catch
        End Try

        'Release resources
        pen.Dispose()

    End Sub

    ''' <summary>
    ''' xValues and yValues are read from index 1 to pointCount. Each point is clamped to the top
    ''' and left axis ranges and scaled to pixels with Meta's slopes and intercepts. Clamped values
    ''' are written back into the arrays, whose elements the caller shares.
    ''' </summary>
    Public Sub PlotRegressionPoints(ByVal pointCount As Integer, ByVal group As Integer, ByVal xValues() As Double, ByVal yValues() As Double, ByVal lineGroup As ChartStructures.LineGroupsStructure, ByRef graphics As Global.System.Drawing.Graphics, ByRef plotIn As ChartStructures.ScatterPlotType)
        ' Mono cannot pass a record this large by value, so it comes by reference and is copied.
        Dim plot As ChartStructures.ScatterPlotType = plotIn

        'Sub to plot a polyline based on passed coordinates
        Dim currentX As Integer
        Dim currentY As Integer

        ' A single point has no segment to draw.
        If pointCount <= 1 Then Exit Sub

        Dim xClipped As Integer
        Dim previousX As Integer
        Dim previousY As Integer
        Dim yClipped As Integer
        Dim pointsDone As Integer = 0
        For index As Integer = 1 To pointCount

            xClipped = 0

            If xValues(index) > plot.AxisTop.Ref.Maximum Then
                xValues(index) = plot.AxisTop.Ref.Maximum
                xClipped = 1
            ElseIf xValues(index) < plot.AxisTop.Ref.Minimum Then
                xValues(index) = plot.AxisTop.Ref.Minimum
                xClipped = 1
            End If

            ' Assigning to an Integer rounds the pixel position to the nearest whole number, with
            ' ties going to even.
            currentX = xValues(index) * plot.Meta.SlopeX + plot.Meta.InterceptX
            yClipped = 0

            If yValues(index) > plot.AxisLeft.Ref.Maximum Then
                yValues(index) = plot.AxisLeft.Ref.Maximum
                yClipped = 1
            ElseIf yValues(index) < plot.AxisLeft.Ref.Minimum Then
                yValues(index) = plot.AxisLeft.Ref.Minimum
                yClipped = 1
            End If

            currentY = yValues(index) * plot.Meta.SlopeY + plot.Meta.InterceptY

            ' A segment is drawn only when the current point needed no clamping. The previous
            ' position is kept even when it was clamped, so the next unclamped point still
            ' connects to the axis edge.
            If index > 1 Then
                lineGroup.Grp = group
                If xClipped = 0 And yClipped = 0 Then PlotHelpers2.DrawLineSegment(2, previousX, previousY, currentX, currentY, lineGroup, plot.Symbols, graphics)
            End If

            previousY = currentY
            previousX = currentX

            pointsDone = pointsDone + 1

        Next

        lineGroup.Grp = group

    End Sub

    ''' <summary>
    ''' Uses stats.Intercept and Slope as already set and evaluates the line at the top axis's
    ''' minimum and maximum x. Each end is pulled back inside the left axis's y range, converted to
    ''' pixels and drawn in the RegLine style.
    ''' </summary>
    Public Sub DrawRegressionLine(ByVal group As Integer, ByRef graphics As Global.System.Drawing.Graphics, ByVal stats As ChartStructures.GroupStatistics, ByRef plotIn As ChartStructures.ScatterPlotType)
        ' Mono cannot pass a record this large by value, so it comes by reference and is copied.
        Dim plot As ChartStructures.ScatterPlotType = plotIn

        'Sub to calculate and draw a line onto this metafile based on Eq = A+Bx calculated by the regression method

        Dim startPixelX As Integer
        Dim endPixelX As Integer

        Dim xMin As Double = plot.AxisTop.Ref.Minimum
        Dim xMax As Double = plot.AxisTop.Ref.Maximum
        Dim startY As Double
        Dim startPixelY As Integer
        Dim endPixelY As Integer
        Dim startX As Double
        Dim endX As Double
        Dim endY As Double

        'scale lines to the limits of the axis
        Dim yMin As Double = plot.AxisLeft.Ref.Minimum
        Dim yMax As Double = plot.AxisLeft.Ref.Maximum
        startY = stats.Intercept + stats.Slope * xMin
        endY = stats.Intercept + stats.Slope * xMax
        startX = xMin
        endX = xMax

        'Check y-value is within the y-axis limits
        If endY > yMax Then
            ' An end that leaves the y range is moved to the limit, and its x is recomputed as (y
            ' - Intercept)/Slope. For Intercept 0, Slope 2 and both axes 0 to 10, endY 20 becomes
            ' 10 and endX becomes 5. The four checks cover both rising and falling lines, and with
            ' Slope 0 only y is clamped.
            endY = yMax
            If stats.Slope <> 0.0# Then endX = (endY - stats.Intercept) / stats.Slope
        End If
        If startY < yMin Then
            startY = yMin
            If stats.Slope <> 0.0# Then startX = (startY - stats.Intercept) / stats.Slope
        End If
        If startY > yMax Then
            startY = yMax
            If stats.Slope <> 0.0# Then startX = (startY - stats.Intercept) / stats.Slope
        End If
        If endY < yMin Then
            endY = yMin
            If stats.Slope <> 0.0# Then endX = (endY - stats.Intercept) / stats.Slope
        End If

        'scaled (x,y) and (x1, y1) range
        startPixelX = startX * plot.Meta.SlopeX + plot.Meta.InterceptX
        ' Both ends go through the same linear axis scaling as the data points, so the line lines
        ' up with them.
        endPixelX = endX * plot.Meta.SlopeX + plot.Meta.InterceptX
        startPixelY = startY * plot.Meta.SlopeY + plot.Meta.InterceptY
        endPixelY = endY * plot.Meta.SlopeY + plot.Meta.InterceptY

        ' The regression line style is tagged with this group before drawing.
        plot.RegLine.Line.Grp = group
        PlotHelpers2.DrawLineSegment(2, startPixelX, startPixelY, endPixelX, endPixelY, plot.RegLine.Line, plot.Symbols, graphics)

    End Sub

End Module
End Namespace
