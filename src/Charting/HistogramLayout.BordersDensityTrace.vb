' Prepares two extras for a histogram: border dot and box plots placed on the top axis's scale,
' and a smoothed density trace. DrawHistogramBorders converts each point's X to the top axis's
' scaled units, sorts them, lines the group ids up with the sorted order, and hands all three
' arrays to the dot and box plot renderers. ComputeDensityTrace expects values that read in
' ascending order through its order array. It sweeps an evenly spaced grid with two forward-moving
' indexes and sums cosine-kernel weights for each group. It then scales each group's curve either
' to the bars' area or to a peak of 1, and sets trace.TraceDone to -1 only when the whole pass
' finishes.
Namespace Charting
Partial Module HistogramLayout

    Public Sub DrawHistogramBorders(ByRef histogramIn As HistogramType, ByVal points As Charting2.PlotArrayType(), ByRef canvas As Graphics)
        ' Mono cannot pass a record this large by value, so it comes by reference and is copied.
        Dim histogram As HistogramType = histogramIn
        Dim sortIndex As Integer()
        Dim scaledValues As Double()
        Dim groupIds As Integer()
        ' The three arrays are built only when a border plot is active; the blocks below draw only
        ' for Active values 1 or 2.
        If histogram.BorderDotHort.Active + histogram.BorderBoxHort.Active <> 0 Then
            ' The arrays are 1-based with slot 0 unused, so each is sized N+1.
            ReDim scaledValues(histogram.PD.N), sortIndex(histogram.PD.N), groupIds(histogram.PD.N)
            For row As Integer = 1 To histogram.PD.N
                scaledValues(row) = AxisTextDrawing.ConvertToScaledValue(points(row).X, histogram.AxisTop.Scale, histogram.AxisTop.LogBaseId)
                groupIds(row) = points(row).Group
            Next row
            ' After the sort, sortIndex(k) names the row at sorted position k, so the group ids
            ' are re-read below to follow that same order.
            SortRoutines.ArgSortDoubles(histogram.PD.N, scaledValues, sortIndex)
            For k As Integer = 1 To histogram.PD.N
                groupIds(k) = points(sortIndex(k)).Group
            Next k
        End If
        Select Case histogram.BorderDotHort.Active
            Case 1, 2
                histogram.BorderDotHort.N = histogram.PD.N
                histogram.BorderDotHort.XMin = histogram.Meta.XMin
                histogram.BorderDotHort.XMax = histogram.Meta.XMax
                ' The dot plot is fitted between Meta's AxisLeft and AxisRight bounds over the
                ' plot's X limits; the box plot below is given the same span.
                histogram.BorderDotHort.Bound1 = histogram.Meta.AxisLeft
                histogram.BorderDotHort.Bound2 = histogram.Meta.AxisRight
                ChartRenderer.DrawDotPlot(histogram.BorderDotHort, histogram.Meta, scaledValues, sortIndex, groupIds, histogram.Symbols, canvas)
        End Select
        Select Case histogram.BorderBoxHort.Active
            Case 1, 2
                histogram.BorderBoxHort.GroupType = 1
                histogram.BorderBoxHort.N = histogram.PD.N
                histogram.BorderBoxHort.NumGroups = histogram.PD.NumGroups
                histogram.BorderBoxHort.XMin = histogram.Meta.XMin
                histogram.BorderBoxHort.XMax = histogram.Meta.XMax
                histogram.BorderBoxHort.Bound1 = histogram.Meta.AxisLeft
                histogram.BorderBoxHort.Bound2 = histogram.Meta.AxisRight
                ChartRenderer.DrawBoxPlot(histogram.BorderBoxHort, histogram.Meta, scaledValues, sortIndex, groupIds, histogram.Symbols, canvas)
        End Select
    End Sub


    ''' <summary>
    ''' Precondition: values(order(1..N)) must be ascending, because the window sweep only moves
    ''' forward, and groups(k) is the group of the k-th sorted entry, matching the groupIds built
    ''' above.
    ''' </summary>
    Public Sub ComputeDensityTrace(ByVal parms As HistoParmsType, ByVal values As Double(), ByVal order As Integer(), ByVal groups As Integer(), ByRef trace As Charting2.DensityTraceType)
        Dim position As Double
        Dim startGroup As Integer
        Dim n As Integer
        Dim numGroups As Integer
        Dim twoPi As Double
        Dim range As Double
        Dim members As Integer()
        Dim distance As Double
        Dim weight As Double
        Dim stepSize As Double
        Dim value As Double
        Dim xMin As Double
        Dim xMax As Double
        Dim lowerDensity As Double
        Dim upperDensity As Double
        Dim count As Integer
        Dim bandwidth As Double
        Dim halfWidth As Double
        Dim lowIndex As Integer
        Dim highIndex As Integer
        Dim lowerBounds As Double()
        Dim upperBounds As Double()
        Dim quartileRange As Double
        Dim lowerQuartile As Integer
        Dim upperQuartile As Integer
        Dim scale As Double

        n = parms.N
        numGroups = parms.NumGroups
        trace.TraceDone = 0
        ' The ReDim runs before the early exits, so a skipped trace is left with a freshly
        ' allocated XY and TraceDone 0.
        ReDim trace.XY(numGroups, trace.NumDensities)
        ReDim members(n)
        If n < 2 Then Exit Sub
        xMin = trace.XMin
        xMax = trace.XMax
        range = xMax - xMin
        If range = 0 Then Exit Sub
        ' For example, XMin 0, XMax 10 and 11 densities give a step of 1, so the grid runs 0, 1,
        ' …, 10.
        stepSize = range / (trace.NumDensities - 1)
        trace.MaxDensity = 0
        trace.DSum = 0
        twoPi = AppGlobals.TwoPiValue
        startGroup = 1
        ' With no groups, only row 0 is filled and it holds every point; otherwise rows
        ' 1..numGroups are filled and row 0 is left as allocated.
        If numGroups = 0 Then
            startGroup = 0
        End If
        For groupIndex As Integer = startGroup To numGroups
            count = 0
            ' A border trace (Wide -1) is scaled to its own group's peak.
            If trace.Wide = -1 Then trace.MaxDensity = 0
            If groupIndex = 0 Then
                count = n
                For k As Integer = 1 To n
                    members(k) = order(k)
                Next k
            Else
                ' Filtering walks order from start to end, so each group's members stay in
                ' ascending order.
                For k As Integer = 1 To n
                    If groups(k) = groupIndex Then
                        count += 1
                        members(count) = order(k)
                    End If
                Next k
            End If
            If trace.DensityPercent > 0 Then
                bandwidth = range * trace.DensityPercent / 100
            Else
                ' With count 7 the quartile positions are 0.75×8 = 6 and 0.25×8 = 2, clamped to
                ' 1..count; the spread is the difference of those two members' values.
                upperQuartile = CInt(SpecialFunctions.Minimum(SpecialFunctions.Maximum(0.75 * (count + 1), 1.0), count))
                lowerQuartile = CInt(SpecialFunctions.Minimum(SpecialFunctions.Maximum(0.25 * (count + 1), 1.0), count))
                ' The floor of 1 keeps tied data from producing a zero bandwidth, which would make
                ' the distance below divide by zero.
                quartileRange = SpecialFunctions.Maximum(values(members(upperQuartile)) - values(members(lowerQuartile)), 1.0)
                ' With DensityPercent > 0 the bandwidth is instead a share of the range: range 10
                ' at 20% gives 2, so halfWidth is 1.
                bandwidth = 0.67 * quartileRange * (count ^ 0.2)
            End If
            halfWidth = bandwidth / 2
            ReDim lowerBounds(trace.NumDensities), upperBounds(trace.NumDensities)
            For pt As Integer = 1 To trace.NumDensities
                If pt = 1 Then
                    position = xMin
                Else
                    position += stepSize
                End If
                trace.XY(groupIndex, pt).Values = position
                lowerBounds(pt) = position - halfWidth
                upperBounds(pt) = position + halfWidth
            Next pt
            highIndex = 1
            lowIndex = 1
            For pt As Integer = 1 To trace.NumDensities
                ' lowIndex moves to the first member not below the window and highIndex to the
                ' last one inside it, capped at count. Because the grid rises, neither index ever
                ' moves back.
                Do While lowerBounds(pt) > values(members(lowIndex))
                    lowIndex += 1
                    If lowIndex > count Then
                        lowIndex = count
                        Exit Do
                    End If
                Loop
                Do While upperBounds(pt) >= values(members(highIndex)) And highIndex < count
                    highIndex += 1
                    If highIndex > count Then
                        highIndex = count
                        Exit Do
                    End If
                Loop
                ' The window can still include a value just outside it, for example at the caps,
                ' so each value's bounds are checked again.
                For idx As Integer = lowIndex To highIndex
                    value = values(members(idx))
                    ' A group with no points adds nothing: its window reads slot 0 or another group's members.
                    If count > 0 AndAlso value >= lowerBounds(pt) AndAlso value <= upperBounds(pt) Then
                        ' If twoPi is 2π, bandwidth 2 with a grid point at 5 and a value at 5.5
                        ' gives distance -0.25 and weight 1 + cos(-π/2) = 1. The weight falls from
                        ' 2 at the grid point to 0 at half a bandwidth away.
                        distance = (trace.XY(groupIndex, pt).Values - value) / bandwidth
                        If Math.Abs(distance) < 0.5 Then
                            weight = 1 + Math.Cos(twoPi * distance)
                        Else
                            weight = 0
                        End If
                        trace.XY(groupIndex, pt).Partner += weight
                    End If
                Next idx
                If trace.Wide = -1 Then
                    If trace.MaxDensity < trace.XY(groupIndex, pt).Partner Then
                        trace.MaxDensity = trace.XY(groupIndex, pt).Partner
                        trace.MaxXDensity = trace.XY(groupIndex, pt).Values
                    End If
                ElseIf pt = 1 Then
                    trace.DSum = 0
                Else
                    ' The area is built by the trapezoid rule: neighbouring heights 2 and 4 with
                    ' step 1 add 1 × (1 + 2) = 3 to DSum.
                    lowerDensity = trace.XY(groupIndex, pt - 1).Partner
                    upperDensity = trace.XY(groupIndex, pt).Partner
                    If lowerDensity > upperDensity Then SpecialFunctions.SwapDoubleValues(lowerDensity, upperDensity)
                    trace.DSum += stepSize * ((upperDensity - lowerDensity) / 2 + lowerDensity)
                End If
            Next pt
            ' On this path MaxDensity is not reset for each group, so it ends as the peak over all
            ' groups, and MaxXDensity holds that peak's grid position.
            If trace.Wide <> -1 Then
                If trace.DSum > 0 Then
                    ' This makes the area under the curve equal count × Wide × the scale factor
                    ' of the bars it stands over (row 0 when they are pooled), matching the scale
                    ' of the bars. After scaling, DSum holds the plain sum of the scaled heights.
                    scale = count / trace.DSum * trace.Wide * parms.ScaleFactor(If(parms.NumGroupsActive = 0, 0, groupIndex))
                Else
                    scale = 0
                End If
                trace.DSum = 0
                For pt As Integer = 1 To trace.NumDensities
                    trace.XY(groupIndex, pt).Partner *= scale
                    trace.DSum += trace.XY(groupIndex, pt).Partner
                    If trace.MaxDensity < trace.XY(groupIndex, pt).Partner Then
                        trace.MaxDensity = trace.XY(groupIndex, pt).Partner
                        trace.MaxXDensity = trace.XY(groupIndex, pt).Values
                    End If
                Next pt
            ElseIf trace.MaxDensity > 0 Then
                ' A border trace is divided by its own group's peak, so its highest point becomes
                ' 1.
                For pt As Integer = 1 To trace.NumDensities
                    trace.XY(groupIndex, pt).Partner /= trace.MaxDensity
                Next pt
            End If
        Next groupIndex
        ' Only a pass that reaches this point marks the trace as done; the early exits leave
        ' TraceDone at 0.
        trace.TraceDone = -1
    End Sub

End Module
End Namespace
