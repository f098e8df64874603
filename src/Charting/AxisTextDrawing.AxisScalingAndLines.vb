' Builds a chart's axis scaling and draws its extra reference lines and free text. BuildExtraLines
' expands four user line specs into a 1-based array of vertical (direction 3) and horizontal
' (direction 5) entries. DrawExtraLines then draws one direction per call, mapping each value
' through ConvertToScaledValue and meta's slope and intercept. ApplyNiceScale and
' ComputeAxisBounds set an axis range, and for log axes ApplyNiceScale converts line and reference
' values to log units in place and mirrors them onto the opposite axis. Throughout, MinDoubleLimit
' marks a missing value or an open bound, scale 1 is linear and scale 2 is logarithmic.
Imports Charting.Charting2

Namespace Charting
Partial Module AxisTextDrawing

    ''' <summary>
    ''' Tests whether value lies within [minValue, maxValue] and writes its numeric form to result.
    ''' A bound equal to MinDoubleLimit leaves that side open. Linear accepts any value but the
    ''' marker, while log also requires result &gt; 0. Values are not converted to log units here,
    ''' so the bounds are compared in raw units. Example: min is the marker, max is 10 and value is
    ''' 12, so result is 12 and inRange is False. Any scale other than 1 or 2 leaves result
    ''' unchanged and inRange False.
    ''' </summary>
    Public Sub TryReadBoundedValue(ByRef value As Object, ByVal scale As Integer, ByVal minValue As Double, ByVal maxValue As Double, ByRef result As Double, ByRef inRange As Boolean)

        ' Starting False means every fall-through path reports not in range: out of bounds,
        ' missing value or unknown scale.
        inRange = False
        Select Case scale
            Case 1 'Linear
                result = value
                ' The marker as a value means missing, so it never counts as in range, even when
                ' both bounds are open.
                If result <> AppGlobals.MinDoubleLimit Then 'number
                    If maxValue = AppGlobals.MinDoubleLimit Then 'no max
                        If minValue = AppGlobals.MinDoubleLimit Then 'no min
                            inRange = True
                            Exit Select
                        Else
                            If minValue <= result Then           'min <=x
                                inRange = True
                                Exit Select
                            End If
                        End If
                    Else
                        If result <= maxValue Then       'x <= max
                            If minValue = AppGlobals.MinDoubleLimit Then 'no min
                                inRange = True
                                Exit Select
                            Else
                                If minValue <= result Then           'min <=x
                                    inRange = True
                                    Exit Select
                                End If
                            End If
                        End If
                    End If
                End If
            Case 2 ' log
                result = value
                ' Zero and negative values have no logarithm, so they are rejected before any
                ' bound is checked.
                If result > 0 Then
                    If maxValue = AppGlobals.MinDoubleLimit Then 'no max
                        If minValue = AppGlobals.MinDoubleLimit Then 'no min
                            inRange = True
                            Exit Select
                        Else
                            If minValue <= result Then           'min <=x
                                inRange = True
                                Exit Select
                            End If
                        End If
                    Else
                        If result <= maxValue Then       'x <= max
                            If minValue = AppGlobals.MinDoubleLimit Then 'no min
                                inRange = True
                                Exit Select
                            Else
                                If minValue <= result Then           'min <=x
                                    inRange = True
                                    Exit Select
                                End If
                            End If
                        End If
                    End If
                End If
        End Select

    End Sub


    ''' <summary>
    ''' Fills DataMinNice and DataMaxNice from the data range through ComputeAxisRangeByDivisions,
    ''' then copies them to the opposite axis so the paired axes span one range. Only scales 1 and 2
    ''' are handled; any other scale leaves both axes untouched.
    ''' </summary>
    Public Sub ApplyNiceScale(ByRef axis As AxisParmsType, ByRef oppositeAxis As AxisParmsType, ByVal dataMin As Double, ByVal dataMax As Double)

        'set up axis variables

        Select Case axis.Scale
            Case 1 'Linear
                PlotMath.ComputeAxisRangeByDivisions(dataMin, dataMax, axis.Ref.DataMinNice, axis.Ref.DataMaxNice, axis.Scale, axis.LogBaseId)

                oppositeAxis.Ref.DataMaxNice = axis.Ref.DataMaxNice
                oppositeAxis.Ref.DataMinNice = axis.Ref.DataMinNice

            Case 2 'Log
                PlotMath.ComputeAxisRangeByDivisions(dataMin, dataMax, axis.Ref.DataMinNice, axis.Ref.DataMaxNice, axis.Scale, axis.LogBaseId)
                oppositeAxis.Ref.DataMaxNice = axis.Ref.DataMaxNice
                oppositeAxis.Ref.DataMinNice = axis.Ref.DataMinNice

                ' MinLine and MaxLine are converted to log units in place. A second call on the
                ' same axis would take the log of values already converted. Zero or negative means
                ' no line: such a value becomes the unset marker on both axes, not an exponent.
                If axis.Ref.MaxLine > 0 Then
                    ' LargeConstant means put the line at the data extreme, so dataMax is logged
                    ' instead. The base argument LogBaseId + 2 is the same offset
                    ' ConvertToScaledValue uses, so lines land in the same units as the plotted
                    ' data.
                    If axis.Ref.MaxLine = AppGlobals.LargeConstant Then
                        axis.Ref.MaxLine = SpecialFunctions.SafeLogBase(dataMax, axis.LogBaseId + 2)  ' data max
                    Else
                        axis.Ref.MaxLine = SpecialFunctions.SafeLogBase(axis.Ref.MaxLine, axis.LogBaseId + 2)
                    End If
                    oppositeAxis.Ref.MaxLine = axis.Ref.MaxLine
                Else
                    axis.Ref.MaxLine = AppGlobals.MinDoubleLimit : oppositeAxis.Ref.MaxLine = AppGlobals.MinDoubleLimit
                End If

                If axis.Ref.MinLine > 0 Then
                    If axis.Ref.MinLine = AppGlobals.LargeConstant Then
                        axis.Ref.MinLine = SpecialFunctions.SafeLogBase(dataMin, axis.LogBaseId + 2)    ' data min
                    Else
                        axis.Ref.MinLine = SpecialFunctions.SafeLogBase(axis.Ref.MinLine, axis.LogBaseId + 2)
                    End If
                    oppositeAxis.Ref.MinLine = axis.Ref.MinLine
                Else
                    axis.Ref.MinLine = AppGlobals.MinDoubleLimit : oppositeAxis.Ref.MinLine = AppGlobals.MinDoubleLimit
                End If
                ' Reference points (the tick dialog's) are converted the same way.
                If axis.Ref.MaxRefPt > 0 Then axis.Ref.MaxRefPt = SpecialFunctions.SafeLogBase(axis.Ref.MaxRefPt, axis.LogBaseId + 2) Else axis.Ref.MaxRefPt = AppGlobals.MinDoubleLimit
                If axis.Ref.MinRefPt > 0 Then axis.Ref.MinRefPt = SpecialFunctions.SafeLogBase(axis.Ref.MinRefPt, axis.LogBaseId + 2) Else axis.Ref.MinRefPt = AppGlobals.MinDoubleLimit
                ' Both reference points are copied only after both are converted, so the opposite
                ' axis receives log units or the marker, never raw values.
                oppositeAxis.Ref.MaxRefPt = axis.Ref.MaxRefPt : oppositeAxis.Ref.MinRefPt = axis.Ref.MinRefPt

                ' Only LogFormat 1 forces alignment 0 on both labels; other formats keep whatever
                ' alignment the labels already have.
                If axis.LogFormat = 1 Then 'keep label horizontal

                    axis.Ref.Label.HortAlign = 0
                    oppositeAxis.Ref.Label.HortAlign = 0

                End If

        End Select

    End Sub


    ''' <summary>
    ''' Records on each axis the scale and log base id of its partner. Each line writes a different
    ''' field from the one it reads, so the four assignments can run in any order. The Integer
    ''' copies do not follow later changes, so call this after both axes' Scale and LogBaseId are
    ''' final.
    ''' </summary>
    Public Sub LinkOppositeAxes(ByRef axis As AxisParmsType, ByRef oppositeAxis As AxisParmsType)

        axis.ScaleOpposite = oppositeAxis.Scale
        axis.LogBaseIdOpposite = oppositeAxis.LogBaseId

        oppositeAxis.ScaleOpposite = axis.Scale
        oppositeAxis.LogBaseIdOpposite = axis.LogBaseId

    End Sub


    ''' <summary>
    ''' Builds an axis range from data bounds, either of which may be the marker for an empty array,
    ''' then pads it with PadRange. Both missing gives 0..1. Only max 7 gives 6..7. Only min 3 gives
    ''' 3..4. Two present bounds pass through unchanged before padding.
    ''' </summary>
    Public Sub ComputeAxisBounds(ByVal dataMin As Double, ByVal dataMax As Double, ByRef axisMin As Double, ByRef axisMax As Double)

        If dataMin = AppGlobals.MinDoubleLimit Then 'array was empty
            If dataMax = AppGlobals.MinDoubleLimit Then
                axisMin = 0
                axisMax = 1
            Else
                axisMax = dataMax
                axisMin = dataMax - 1
            End If
        Else

            If dataMax = AppGlobals.MinDoubleLimit Then
                axisMin = dataMin
                axisMax = dataMin + 1
            Else
                axisMin = dataMin
                axisMax = dataMax
            End If
        End If
        PlotMath.PadRange(axisMin, axisMax) 'scale

    End Sub

    ''' <summary>
    ''' Maps a raw value into axis units: unchanged on a linear axis, or logged with base argument
    ''' logBaseId + 2 on a log axis. Non-numeric input, or a scale other than 1 or 2, returns the
    ''' marker. On a log axis the marker passes through as the marker, while zero or a negative
    ''' value gives the fixed value -9 instead of a logarithm.
    ''' </summary>
    Public Function ConvertToScaledValue(ByVal value As Object, ByVal scale As Integer, ByVal logBaseId As Integer) As Double

        Const MissingValue As Double = AppGlobals.MinDoubleLimit
        Dim scaled As Double

        scaled = MissingValue
        If IsNumeric(value) Then
            Select Case scale
                Case 1 'Linear
                    ' IsNumeric has already passed, so the implicit conversion from Object
                    ' succeeds; a marker value passes through unchanged.
                    scaled = value

                Case 2 'Log


                    If value > 0 Then 'this can happen!!! Sending 0 in as a coordinate
                        scaled = SpecialFunctions.SafeLogBase(value, logBaseId + 2)

                    ElseIf value = AppGlobals.MinDoubleLimit Then
                        scaled = MissingValue

                    Else
                        scaled = -9
                    End If

            End Select
        End If

        Return scaled

    End Function

    ''' <summary>
    ''' Draws the active extra lines whose LineDirection equals direction, so one call draws only
    ''' one direction (3 vertical, 5 horizontal). Entries are read from index 1 to count, matching
    ''' the 1-based fill of BuildExtraLines. A line's Value goes through ConvertToScaledValue with
    ''' the perpendicular axis's scale, then meta's slope and intercept turn it into pixels.
    ''' </summary>
    Public Sub DrawExtraLines(ByVal direction As Integer, ByVal meta As MetaType, ByVal count As Integer, ByVal lines() As ExtraLineStructure, ByVal lineEnds() As LineAddEndsType, ByVal vertAxis As AxisParmsType, ByVal horzAxis As AxisParmsType, ByVal symbols As SymbolGroupsStructure, ByRef gr As System.Drawing.Graphics)

        '   vert and horiz lines
        Dim startIndex As Integer = 1
        Dim index As Integer
        Dim xPos As Integer
        Dim yStart As Integer
        Dim yEnd As Integer
        Dim xStart As Integer
        Dim xEnd As Integer
        Dim yPos As Integer

        For index = startIndex To count


            ' Active lines of the other direction are skipped here, so the Select below only ever
            ' meets the requested direction.
            If lines(index).Active <> 0 And lines(index).LineDirection = direction Then


                Select Case lines(index).LineDirection
                    Case 3  'Left Vertical

                        ' A vertical line spans the full vertical axis, the range the data box is laid out on
                        ' (meta's, in axis units; tick set-ups may move the axis record's ends), mapped to pixels.
                        yStart = CInt(meta.YMin * meta.SlopeY + meta.InterceptY)
                        yEnd = CInt(meta.YMax * meta.SlopeY + meta.InterceptY)
                        ' The ends move apart by meta's extension plus the per-line adds. For
                        ' example, pixels 400 and 50, with ExtendYTop and ExtendYBottom of 2,
                        ' AddToStart of 3 and AddToEnd of 1, become 405 and 47.
                        yStart = yStart + meta.ExtendYTop + lineEnds(index).AddToStart  'correct for rounding = extend lines
                        yEnd = yEnd - meta.ExtendYBottom - lineEnds(index).AddToEnd  'correct for rounding = extend lines
                        ' A vertical line's Value is an x coordinate, so it is scaled with the
                        ' horizontal axis's Scale and LogBaseId.
                        xPos = CInt(ConvertToScaledValue(lines(index).Value, horzAxis.Scale, horzAxis.LogBaseId) * meta.SlopeX + meta.InterceptX)

                        ' The checks apply to the extended ends, within the axis lines' box (the
                        ' data box widened by meta's extensions). A line whose ends or position
                        ' fail IsWithinBounds is skipped entirely, not clipped.
                        If IsWithinBounds(yStart, meta.AxisLineBottom, meta.AxisLineTop) Then 'within vertical axis
                            If IsWithinBounds(yEnd, meta.AxisLineBottom, meta.AxisLineTop) Then 'within vertical axis
                                If IsWithinBounds(xPos, meta.AxisLeft, meta.AxisRight) Then 'within horizontal axis
                                    PlotHelpers2.DrawLineSegment(3, xPos, yStart, xPos, yEnd, lines(index).Line, symbols, gr)
                                End If
                            End If
                        End If


                    Case 5 'Top Horiz
                        ' A horizontal line's Value is a y coordinate, so the vertical axis's
                        ' scale converts it.
                        yPos = CInt(ConvertToScaledValue(lines(index).Value, vertAxis.Scale, vertAxis.LogBaseId) * meta.SlopeY + meta.InterceptY)
                        xStart = CInt(meta.XMin * meta.SlopeX + meta.InterceptX)
                        xEnd = CInt(meta.XMax * meta.SlopeX + meta.InterceptX)

                        ' The mirror of the vertical case: xStart goes left and xEnd goes right.
                        ' For example, 60 and 500, with extensions of 2 and adds of 1, become 57
                        ' and 503.
                        xStart = xStart - meta.ExtendXLeft - lineEnds(index).AddToStart   'correct for rounding
                        xEnd = xEnd + meta.ExtendXRight + lineEnds(index).AddToEnd  'correct for rounding = extend lines

                        ' The position is checked against the data box (AxisBottom to AxisTop) and
                        ' the extended ends against the axis-line box; failing any check skips the
                        ' whole line.
                        If IsWithinBounds(yPos, meta.AxisBottom, meta.AxisTop) Then 'within vertical axis
                            If IsWithinBounds(xStart, meta.AxisLineLeft, meta.AxisLineRight) Then 'within horizontal axis
                                If IsWithinBounds(xEnd, meta.AxisLineLeft, meta.AxisLineRight) Then 'within horizontal axis
                                    PlotHelpers2.DrawLineSegment(5, xStart, yPos, xEnd, yPos, lines(index).Line, symbols, gr)
                                End If
                            End If
                        End If

                End Select

            End If

        Next

    End Sub

    ''' <summary>
    ''' Draws one text line only when Active is exactly 1. A numeric LocationH or LocationV is
    ''' converted to axis units; otherwise the centre of meta's range is used, so XMin 0 and XMax 10
    ''' give 5. Pixels come from EvaluateLinear with the axis record's Intercept and Slope rather
    ''' than meta's. Text whose anchor falls outside the plot box is not drawn.
    ''' </summary>
    Public Sub DrawTextLine(ByVal textLine As TextLineStructure, ByVal vertAxis As AxisParmsType, ByVal horzAxis As AxisParmsType, ByVal meta As MetaType, ByVal index As Integer, ByRef gr As System.Drawing.Graphics)
        'draw formatted text group variable text strings onto the plot
        Dim xPos, yPos As Integer
        Dim xValue, yValue As Double
        Dim dummy1, dummy2 As Single
        Dim plotLeft As Single
        Dim plotRight As Single
        Dim plotBottom, plotTop As Single

        If textLine.Active = 1 Then


            ' Minimum and Maximum order the edges, so the box test works whichever edge has the
            ' larger pixel value; AxisBottom 400 and AxisTop 50 give plotBottom 50 and plotTop
            ' 400.
            plotLeft = SpecialFunctions.Minimum(meta.AxisLeft, meta.AxisRight) 'axis left
            plotRight = SpecialFunctions.Maximum(meta.AxisLeft, meta.AxisRight)  'axis right
            plotBottom = SpecialFunctions.Minimum(meta.AxisBottom, meta.AxisTop)  'axis bottom
            plotTop = SpecialFunctions.Maximum(meta.AxisBottom, meta.AxisTop) 'axis top

            If IsNumeric(textLine.LocationH) Then
                xValue = ConvertToScaledValue(CDbl(textLine.LocationH), horzAxis.Scale, horzAxis.LogBaseId)
            Else
                xValue = (meta.XMin + meta.XMax) / 2
            End If

            If IsNumeric(textLine.LocationV) Then
                yValue = ConvertToScaledValue(CDbl(textLine.LocationV), vertAxis.Scale, vertAxis.LogBaseId)
            Else
                yValue = (meta.YMin + meta.YMax) / 2
            End If


            xPos = CInt(PlotLayoutHelpers.EvaluateLinear(xValue, xValue, horzAxis.Intercept, horzAxis.Slope))
            yPos = CInt(PlotLayoutHelpers.EvaluateLinear(yValue, yValue, vertAxis.Intercept, vertAxis.Slope))


            ' The test is inclusive on all four sides, so an anchor exactly on an edge is still
            ' drawn.
            If xPos >= plotLeft And xPos <= plotRight And plotBottom <= yPos And yPos <= plotTop Then

                PlotLayoutHelpers.MeasureTextLine(textLine, dummy2, dummy1, gr)
                ' The two values filled by MeasureTextLine go straight into DrawRotatedText, so
                ' the measure call must come first. In Graphics pixel coordinates y grows
                ' downward, so subtracting ShiftV moves the text up while ShiftH moves it right.
                DrawRotatedText(textLine, dummy2, dummy1, xPos + textLine.ShiftH, yPos - textLine.ShiftV, 4, gr)

            End If
        End If


    End Sub

    ''' <summary>
    ''' Expands four line specs into extraLines and lineEnds: each spec's Txt is parsed by
    ''' ProcessRangeRequest into positions, and each position gets one entry. line1 and line2 yield
    ''' vertical lines (3), and line3 and line4 yield horizontal lines (5). Filling starts at index
    ''' 1 and leaves slot 0 unused. With no points at all, lineCount is 0 and the arrays keep only
    ''' slot 0, so the DrawExtraLines loop draws nothing.
    ''' </summary>
    Public Sub BuildExtraLines(ByRef lineCount As Integer, ByRef extraLines() As ExtraLineStructure, ByRef lineEnds() As LineAddEndsType, ByRef line1 As Line1Type, ByRef line2 As Line1Type, ByRef line3 As Line1Type, ByRef line4 As Line1Type)
        'determine location and value of centre lines of box/whisker plot
        Dim lineIndex As Integer
        Dim capacity As Integer
        Dim index As Integer

        Dim rangeText As String
        Dim pointCount As Integer
        Dim vertValues1 As Double()
        Dim vertValues2 As Double()
        Dim horzValues1 As Double()
        Dim horzValues2 As Double()

        Dim defaultLine As LineGroupsStructure

        'redim counter variable
        capacity = 1000
        lineIndex = 0
        ' ReDim(capacity) gives indices 0..capacity, so lineIndex may reach capacity itself before
        ' the arrays need to grow.
        ReDim extraLines(capacity)
        ReDim lineEnds(capacity)
        '--------------------------------------

        TextUtilities.ProcessRangeRequest(line1.Txt, StringTable5.GetResourceId(317740), AppGlobals.MinDoubleLimit, 1.7E+308, pointCount, vertValues1, rangeText) 'find position of separate points on each tickmarking/grouping of x axis, between xmin and xmax

        For index = 1 To pointCount


            lineIndex += 1
            ' The arrays grow by 100 once lineIndex passes capacity, so the 1001st entry raises
            ' capacity to 1100. Both arrays grow together so their indices stay paired, and
            ' Preserve keeps the entries already written.
            If lineIndex > capacity Then 'resize the extra lines array
                capacity += 100
                ReDim Preserve extraLines(capacity)
                ReDim Preserve lineEnds(capacity)
            End If


            With extraLines(lineIndex)
                .Active = line1.Active
                .LineDirection = 3
                .Line = line1.Line
                ' Values are read at indices 1 to pointCount, as returned by ProcessRangeRequest.
                .Value = vertValues1(index)
                ' The label is a resource string followed by the value's default string form.
                .Label = StringTable5.GetResourceId(323613) & vertValues1(index).ToString

            End With

            With lineEnds(lineIndex)
                .AddToStart = line1.LineAddEnds.AddToStart
                .AddToEnd = line1.LineAddEnds.AddToEnd
            End With

        Next

        '------------------
        TextUtilities.ProcessRangeRequest(line2.Txt, StringTable5.GetResourceId(317740), AppGlobals.MinDoubleLimit, 1.7E+308, pointCount, vertValues2, rangeText) 'find position of separate points on each tickmarking/grouping of x axis, between xmin and xmax

        ' lineIndex is not reset, so line2's entries are appended after line1's.
        For index = 1 To pointCount

            lineIndex += 1
            If lineIndex > capacity Then 'resize the extra lines array
                capacity += 100
                ReDim Preserve extraLines(capacity)
                ReDim Preserve lineEnds(capacity)
            End If

            With extraLines(lineIndex)
                .Active = line2.Active
                .LineDirection = 3
                .Line = line2.Line
                .Value = vertValues2(index)
                .Label = StringTable5.GetResourceId(323644) & vertValues2(index).ToString
            End With

            With lineEnds(lineIndex)
                .AddToStart = line2.LineAddEnds.AddToStart
                .AddToEnd = line2.LineAddEnds.AddToEnd
            End With

        Next

        '-----------------
        TextUtilities.ProcessRangeRequest(line3.Txt, StringTable5.GetResourceId(317740), AppGlobals.MinDoubleLimit, 1.7E+308, pointCount, horzValues1, rangeText) 'find position of separate points on each tickmarking/grouping of x axis, between xmin and xmax

        ' These horizontal lines carry y coordinates, which DrawExtraLines converts with the
        ' vertical axis's scale.
        For index = 1 To pointCount


            lineIndex += 1
            If lineIndex > capacity Then 'resize the extra lines array
                capacity += 100
                ReDim Preserve extraLines(capacity)
                ReDim Preserve lineEnds(capacity)
            End If


            With extraLines(lineIndex)
                .Active = line3.Active
                .LineDirection = 5
                .Line = line3.Line
                .Value = horzValues1(index)
                .Label = StringTable5.GetResourceId(323675) & horzValues1(index).ToString
            End With

            With lineEnds(lineIndex)
                .AddToStart = line3.LineAddEnds.AddToStart
                .AddToEnd = line3.LineAddEnds.AddToEnd
            End With

        Next

        '-----------
        TextUtilities.ProcessRangeRequest(line4.Txt, StringTable5.GetResourceId(317740), AppGlobals.MinDoubleLimit, 1.7E+308, pointCount, horzValues2, rangeText) 'find position of separate points on each tickmarking/grouping of x axis, between xmin and xmax

        For index = 1 To pointCount


            lineIndex += 1
            If lineIndex > capacity Then 'resize the extra lines array
                capacity += 100
                ReDim Preserve extraLines(capacity)
                ReDim Preserve lineEnds(capacity)
            End If


            With extraLines(lineIndex)
                .Active = line4.Active
                .LineDirection = 5
                .Line = line4.Line
                .Value = horzValues2(index)
                .Label = StringTable5.GetResourceId(323706) & horzValues2(index).ToString
            End With

            With lineEnds(lineIndex)
                .AddToStart = line4.LineAddEnds.AddToStart
                .AddToEnd = line4.LineAddEnds.AddToEnd
            End With

        Next

        ' Preserve trims both arrays to upper bound lineCount, dropping the unused slots while
        ' keeping every entry written.
        lineCount = lineIndex
        ReDim Preserve extraLines(lineCount)
        ReDim Preserve lineEnds(lineCount)

        ' line centred positions,points and labels are now in the extralinearray

    End Sub


End Module
End Namespace
