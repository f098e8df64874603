' Computes quantiles and quartile spreads over 1-based arrays. Rank r of a sample is read from
' values(order(r)), from values(r) directly, or from the item or group that a cumulative weight or
' count array assigns to r. The InterpolateQuantile variants and InterpolateCumulativeQuantile
' share one scheme: method 1 places the probability at p*(n+1), methods 2, 4 and 5 at p*n, and
' method 3 rounds p*n to the nearest rank; for the non-rounding methods, the whole part picks two
' neighbouring ranks and the fraction decides between them. FillInterpolatedValues runs the
' ordered-index path over a list of probabilities, and the cumulative variants pass their
' rank-to-slot lookups to SearchUtilities. InterpolatedDifference and AdjacentDifference return an
' upper-quartile value minus a lower-quartile value.
Namespace Charting
Module Interpolation
    ''' <summary>
    ''' Returns the quantile at probability for count items ranked through order, so rank r reads
    ''' values(order(r)) and values itself is never reordered. Example with n = 4 and p = 0.25:
    ''' method 1 gives position 1.25, ranks 1 and 2 and fraction 0.25, so the result is
    ''' 0.75*values(order(1)) + 0.25*values(order(2)). Method 2 gives position 1.0 and fraction 0,
    ''' so values(order(1)). Method 3 gives Fix(1.5) = 1. A method outside 1 to 5 leaves result at
    ''' 0.
    ''' </summary>
    Public Function InterpolateQuantile(ByVal method As Integer, _
                                        ByVal probability As Double, _
                                        ByVal count As Integer, _
                                        ByVal values() As Double, _
                                        ByVal order() As Integer) _
                                        As Double

        Dim fraction As Double, lowerRank As Double, upperRank As Double
        Dim lowerIndex As Integer, upperIndex As Integer
        Dim n As Double, position As Double
        Dim result As Double = 0.0#

        n = count
        Select Case method
            Case 1, 2, 4, 5
                Select Case method
                    Case 1
                        ' Method 1 scales by n + 1, so p = 0.5 with n = 4 gives position 2.5,
                        ' halfway between ranks 2 and 3; the other methods would give 2.0.
                        position = probability * (n + 1.0#)
                    Case Else
                        position = probability * n
                End Select
                ' Fix drops the fractional part toward zero. A position below 1 pins both ranks to
                ' 1, and the upper rank is capped at n, so a position exactly at rank n reuses
                ' rank n for both neighbours.
                lowerRank = Fix(position)
                Select Case lowerRank
                    Case Is < 1.0#
                        lowerRank = 1.0#
                        upperRank = 1.0#
                    Case Else
                        upperRank = lowerRank + 1.0#
                        Select Case upperRank
                            Case Is > n
                                upperRank = n
                        End Select
                End Select
                lowerIndex = lowerRank
                upperIndex = upperRank
                ' When the lower rank was raised to 1, the fraction comes out negative (n = 4, p =
                ' 0.1, method 2: 0.4 - 1 = -0.6). It is reset to 0, which yields the first ranked
                ' value.
                fraction = position - lowerRank
                Select Case fraction
                    Case Is < 0.0#
                        fraction = 0.0#
                End Select
                ' Method 4 takes the lower value only on an exact rank and otherwise steps up.
                ' Method 5 averages the two neighbours on an exact rank (n = 4, p = 0.5: position
                ' 2, so the mean of ranks 2 and 3) and otherwise steps up. Methods 1 and 2 blend
                ' linearly by the fraction.
                Select Case method
                    Case 4
                        Select Case fraction
                            Case 0.0#
                                result = values(order(lowerIndex))
                            Case Else
                                result = values(order(upperIndex))
                        End Select
                    Case 5
                        Select Case fraction
                            Case 0.0#
                                result = (values(order(lowerIndex)) + values(order(upperIndex))) / 2.0#
                            Case Else
                                result = values(order(upperIndex))
                        End Select
                    Case 1, 2
                        result = (1.0# - fraction) * values(order(lowerIndex)) + fraction * values(order(upperIndex))
                    Case 3
                End Select
            Case 3
                ' Method 3 rounds p*n to the nearest rank by adding 0.5 before truncating (n = 4,
                ' p = 0.3: Fix(1.7) = 1). It then clamps that rank into 1 to n and returns the
                ' single value without interpolation.
                lowerRank = Fix(probability * n + 0.5)
                Select Case lowerRank
                    Case Is < 1.0#
                        lowerRank = 1.0#
                End Select
                Select Case lowerRank
                    Case Is > n
                        lowerRank = n
                End Select
                lowerIndex = lowerRank
                result = values(order(lowerIndex))
        End Select

        Return result

    End Function
    ''' <summary>
    ''' Follows the same scheme as the ordered overload, but when useWeights is positive the ranks
    ''' live on the cumulative weight scale. In that case total is cumulativeWeights(count) instead
    ''' of count, and each rank becomes an item index via SearchUtilities.FindLastIndexBelow plus
    ''' one, capped at count. With useWeights 0, cumulativeWeights is never read. The result is
    ''' assigned to the function name, so a method outside 1 to 5 returns the Double default of 0.
    ''' </summary>
    Public Function InterpolateQuantile(ByVal method As Integer, _
                                        ByVal probability As Double, _
                                        ByVal count As Integer, _
                                        ByVal values() As Double, _
                                        ByVal order() As Integer, _
                                        ByVal useWeights As Integer, _
                                        ByVal cumulativeWeights() As Double) _
                                        As Double

        Dim fraction As Double, lowerRank As Double, upperRank As Double
        Dim lowerFound As Integer, upperFound As Integer
        Dim lowerIndex As Integer, upperIndex As Integer
        Dim total As Double
        Select Case useWeights
            Case 0
                total = count
            Case Else
                ' cumulativeWeights(count) serves as the total through the last item, so positions
                ' are fractions of the total weight rather than of the item count.
                total = cumulativeWeights(count)
        End Select
        Select Case method
            Case 1, 2, 4, 5
                Dim position As Double
                Select Case method
                    Case 1
                        position = probability * (total + 1.0#)
                    Case Else
                        position = probability * total
                End Select
                lowerRank = Fix(position)
                Select Case lowerRank
                    Case Is < 1.0#
                        lowerRank = 1.0#
                        upperRank = 1.0#
                    Case Else
                        upperRank = lowerRank + 1.0#
                        Select Case upperRank
                            ' The cap compares against total, which can be fractional when weights
                            ' are used, so upperRank may end up as a non-whole weight value.
                            Case Is > total
                                upperRank = total
                        End Select
                End Select
                Select Case useWeights
                    Case Is <= 0
                        lowerIndex = lowerRank
                        upperIndex = upperRank
                    Case Else
                        ' Both ranks are searched separately and may resolve to the same item. The
                        ' +1 turns each search result into an item index, and the cap keeps it at
                        ' most count.
                        lowerFound = SearchUtilities.FindLastIndexBelow(count, cumulativeWeights, lowerRank)
                        upperFound = SearchUtilities.FindLastIndexBelow(count, cumulativeWeights, upperRank)
                        lowerIndex = lowerFound + 1
                        Select Case lowerIndex
                            Case Is > count
                                lowerIndex = count
                        End Select
                        upperIndex = upperFound + 1
                        Select Case upperIndex
                            Case Is > count
                                upperIndex = count
                        End Select
                End Select
                ' The fraction is measured on the rank scale (the weight scale when weighted), not
                ' between the two located items, so it does not depend on which items the searches
                ' returned.
                fraction = position - lowerRank
                Select Case fraction
                    Case Is < 0.0#
                        fraction = 0.0#
                End Select
                Select Case method
                    Case 4
                        Select Case fraction
                            Case 0.0#
                                InterpolateQuantile = values(order(lowerIndex))
                            Case Else
                                InterpolateQuantile = values(order(upperIndex))
                        End Select
                    Case 5
                        Select Case fraction
                            Case 0.0#
                                InterpolateQuantile = (values(order(lowerIndex)) + values(order(upperIndex))) / 2.0#
                            Case Else
                                InterpolateQuantile = values(order(upperIndex))
                        End Select
                    Case 1, 2
                        InterpolateQuantile = (1 - fraction) * values(order(lowerIndex)) + fraction * values(order(upperIndex))
                    Case 3
                End Select
            Case 3
                ' Method 3 rounds on the total, which is the weight total when weighted. upperRank
                ' is fixed at 1 here, and only the lower item's value is returned.
                lowerRank = Fix(probability * total + 0.5)
                upperRank = 1.0#
                Select Case lowerRank
                    Case Is < 1.0#
                        lowerRank = 1.0#
                End Select
                Select Case lowerRank
                    Case Is > total
                        lowerRank = total
                End Select
                Select Case useWeights
                    Case Is <= 0
                        lowerIndex = lowerRank
                        upperIndex = upperRank
                    Case Else
                        lowerFound = SearchUtilities.FindLastIndexBelow(count, cumulativeWeights, lowerRank)
                        upperFound = SearchUtilities.FindLastIndexBelow(count, cumulativeWeights, upperRank)
                        lowerIndex = lowerFound + 1
                        Select Case lowerIndex
                            Case Is > count
                                lowerIndex = count
                        End Select
                        upperIndex = upperFound + 1
                        Select Case upperIndex
                            Case Is > count
                                upperIndex = count
                        End Select
                End Select
                InterpolateQuantile = values(order(lowerIndex))
        End Select

    End Function
    ''' <summary>
    ''' Handles values already in ranked order: rank r reads values(r) directly, with no order
    ''' array, using the same method codes and rank clamping as the ordered overload. Example with n
    ''' = 5, p = 0.5 and method 2: position 2.5, ranks 2 and 3, fraction 0.5, so the result is the
    ''' midpoint of values(2) and values(3).
    ''' </summary>
    Public Function InterpolateQuantile(ByVal method As Integer, _
                                        ByVal probability As Double, _
                                        ByVal count As Integer, _
                                        ByRef values() As Double) _
                                        As Double

        Dim fraction As Double, lowerRank As Double, upperRank As Double
        Dim lowerIndex As Integer, upperIndex As Integer
        Dim n As Double = count
        Select Case method
            Case 1, 2, 4, 5
                Dim position As Double
                Select Case method
                    Case 1
                        position = probability * (n + 1.0#)
                    Case Else
                        position = probability * n
                End Select
                lowerRank = Fix(position)
                Select Case lowerRank
                    Case Is < 1.0#
                        lowerRank = 1.0#
                        upperRank = 1.0#
                    Case Else
                        upperRank = lowerRank + 1.0#
                        Select Case upperRank
                            Case Is > n
                                upperRank = n
                        End Select
                End Select
                lowerIndex = lowerRank
                upperIndex = upperRank
                fraction = position - lowerRank
                Select Case fraction
                    Case Is < 0.0#
                        fraction = 0.0#
                End Select
                Select Case method
                    Case 4
                        Select Case fraction
                            Case 0.0#
                                InterpolateQuantile = values(lowerIndex)
                            Case Else
                                InterpolateQuantile = values(upperIndex)
                        End Select
                    Case 5
                        Select Case fraction
                            Case 0.0#
                                InterpolateQuantile = (values(lowerIndex) + values(upperIndex)) / 2.0#
                            Case Else
                                InterpolateQuantile = values(upperIndex)
                        End Select
                    Case 1, 2
                        InterpolateQuantile = (1.0# - fraction) * values(lowerIndex) + fraction * values(upperIndex)
                    Case 3
                End Select
            Case 3
                ' Rounds to the nearest rank: n = 5 and p = 0.5 give Fix(3.0) = 3, the middle
                ' item, which is then clamped into 1 to n.
                lowerRank = Fix(probability * n + 0.5)
                Select Case lowerRank
                    Case Is < 1.0#
                        lowerRank = 1.0#
                End Select
                Select Case lowerRank
                    Case Is > n
                        lowerRank = n
                End Select
                lowerIndex = lowerRank
                InterpolateQuantile = values(lowerIndex)
        End Select

    End Function
    ''' <summary>
    ''' Returns the upper quartile minus the lower quartile for the items in groups firstGroup
    ''' through lastGroup, where cumulativeCounts holds running counts and firstGroup - 1 must be a
    ''' valid index. Quartile ranks use (total - 1) * p + 1, so total = 10 gives 3.25 and 7.75. Each
    ''' rank's floor and ceiling are located with SearchUtilities.FindThresholdIndex, and the
    ''' returned index is used on values as is.
    ''' </summary>
    Public Function InterpolatedDifference(ByRef firstGroup As Integer, _
                                           ByRef lastGroup As Integer, _
                                           ByRef values() As Double, _
                                           ByRef cumulativeCounts() As Integer) _
                                           As Double

        Dim result As Double
        Dim upperFloor As Integer, upperCeiling As Integer
        Dim upperRank As Double, lowerFraction As Double, upperFraction As Double
        Dim lowerFloorIndex As Integer, lowerCeilingIndex As Integer
        Dim upperFloorIndex As Integer, upperCeilingIndex As Integer
        Dim lowerFloor As Integer, lowerCeiling As Integer
        Dim lowerRank As Double
        Dim lowerQuartile As Double
        Dim upperQuartile As Double
        ' Subtracting the running count before firstGroup leaves only the items in the requested
        ' group range.
        Dim total As Integer = cumulativeCounts(lastGroup) - cumulativeCounts(firstGroup - 1)
        lowerRank = (total - 1) * 0.25 + 1.0#
        lowerFloor = Int(lowerRank)
        ' -Int(-x) is the ceiling because Int rounds toward negative infinity: 3.25 gives floor 3
        ' and ceiling 4, while a whole rank gives the same number for both.
        lowerCeiling = -Int(-lowerRank)
        lowerFloorIndex = SearchUtilities.FindThresholdIndex(firstGroup, lastGroup, cumulativeCounts, lowerFloor)
        lowerCeilingIndex = SearchUtilities.FindThresholdIndex(firstGroup, lastGroup, cumulativeCounts, lowerCeiling)
        upperRank = (total - 1) * 0.75 + 1.0#
        upperFloor = Int(upperRank)
        upperCeiling = -Int(-upperRank)
        upperFloorIndex = SearchUtilities.FindThresholdIndex(firstGroup, lastGroup, cumulativeCounts, upperFloor)
        upperCeilingIndex = SearchUtilities.FindThresholdIndex(firstGroup, lastGroup, cumulativeCounts, upperCeiling)
        lowerFraction = lowerRank - lowerFloor
        upperFraction = upperRank - upperFloor
        ' A fraction at or below 1e-10 is treated as an exact rank, so floating-point residue does
        ' not blend in the neighbouring value. For total = 10, the lower quartile is 0.75 of the
        ' floor value plus 0.25 of the ceiling value, and the upper quartile is 0.25 of its floor
        ' value plus 0.75 of its ceiling value.
        Select Case lowerFraction
            Case Is > 0.0000000001#
                lowerQuartile = (1.0# - lowerFraction) * values(lowerFloorIndex) + lowerFraction * values(lowerCeilingIndex)
            Case Else
                lowerQuartile = values(lowerFloorIndex)
        End Select
        Select Case upperFraction
            Case Is > 0.0000000001#
                upperQuartile = (1.0# - upperFraction) * values(upperFloorIndex) + upperFraction * values(upperCeilingIndex)
            Case Else
                upperQuartile = values(upperFloorIndex)
        End Select
        result = upperQuartile - lowerQuartile

        Return result

    End Function
    ''' <summary>
    ''' Subtracts the value near 25 percent of count + 1 from the value near 75 percent, without
    ''' interpolation; fewer than two items give 0. The positions are assigned to Integer, which
    ''' rounds to nearest with ties to even. For count = 5, 4.5 becomes 4 and 1.5 becomes 2, giving
    ''' values(4) - values(2). For count = 2, 2.25 becomes 2 and 0.75 becomes 1.
    ''' </summary>
    Public Function AdjacentDifference(ByRef count As Integer, _
                                       ByRef values() As Double) _
                                       As Double

        Dim result As Double
        Select Case count
            Case 0, 1
                result = 0.0#
            Case Else
                Dim upperIndex As Integer
                upperIndex = 0.75 * (count + 1)
                ' Both positions are clamped into 1 to count so the rounded values stay inside the
                ' 1-based data.
                Select Case upperIndex
                    Case Is < 1
                        upperIndex = 1
                End Select
                Select Case upperIndex
                    Case Is > count
                        upperIndex = count
                End Select
                Dim lowerIndex As Integer
                lowerIndex = 0.25 * (count + 1)
                Select Case lowerIndex
                    Case Is < 1
                        lowerIndex = 1
                End Select
                Select Case lowerIndex
                    Case Is > count
                        lowerIndex = count
                End Select
                result = values(upperIndex) - values(lowerIndex)
        End Select

        Return result

    End Function
    ''' <summary>
    ''' Fills results(1 to probabilityCount) with quantiles of the count items ranked through order,
    ''' one per entry of probabilities. Probabilities of exactly 1 and 0 return the last and first
    ''' ranked values directly. All others go through the weighted overload with useWeights 0, so
    ''' the two-element weights array is only passed along and is not read there.
    ''' </summary>
    Public Sub FillInterpolatedValues(ByRef count As Integer, _
                                      ByRef values() As Double, _
                                      ByRef order() As Integer, _
                                      ByRef method As Integer, _
                                      ByRef probabilityCount As Integer, _
                                      ByRef probabilities() As Double, _
                                      ByRef results() As Double)

        Dim index As Integer
        Dim weights(1) As Double
        Dim lastIndex As Integer
        lastIndex = probabilityCount
        For index = 1 To lastIndex
            ' The endpoint cases compare for exact equality, so a probability such as 0.9999999
            ' still goes through the rank arithmetic of the chosen method.
            Select Case probabilities(index)
                Case 1.0#
                    results(index) = values(order(count))
                Case 0.0#
                    results(index) = values(order(1))
                Case Else
                    results(index) = InterpolateQuantile(method, probabilities(index), count, values, order, 0, weights)
            End Select
        Next
        Dim clearIndex As Integer
        For clearIndex = 0 To 1
            weights(clearIndex) = 0
        Next clearIndex

    End Sub
    Public Sub ConfigureScatterPlot(ByRef firstValue As Integer, _
                                    ByRef secondValue As Integer, _
                                    ByRef thirdValue As Integer, _
                                    ByRef plotType As Charting2.ScatterPlotType)

    End Sub
    ''' <summary>
    ''' Computes a quantile for grouped data: values is read by group index, cumulativeCounts(g) is
    ''' the running item count through group g, and total = cumulativeCounts(count) is the sample
    ''' size. Ranks are formed as in the other variants. Each rank is then mapped to a group by
    ''' SearchUtilities.FindThresholdIndex over groups 1 to count, plus one and capped at count. The
    ''' fraction blends the two groups' values by the rank's fractional part.
    ''' </summary>
    Public Function InterpolateCumulativeQuantile(ByRef method As Integer, _
                                                  ByRef probability As Double, _
                                                  ByRef count As Integer, _
                                                  ByRef values() As Double, _
                                                  ByRef cumulativeCounts() As Integer) _
                                                  As Double

        Dim fraction As Double
        ' Ranks are Integer here, so Fix(position) converts exactly, and a capped upperRank takes
        ' total's value as an Integer.
        Dim lowerRank As Integer, upperRank As Integer, lowerFound As Integer, upperFound As Integer
        Dim lowerIndex As Integer, upperIndex As Integer
        Dim total As Double = cumulativeCounts(count)
        Dim position As Double
        Dim result As Double
        Dim startGroup As Integer
        Select Case method
            Case 1, 2, 4, 5
                Select Case method
                    Case 1
                        position = probability * (total + 1.0#)
                    Case Else
                        position = probability * total
                End Select
                lowerRank = Fix(position)
                Select Case lowerRank
                    Case Is < 1.0#
                        lowerRank = 1
                        upperRank = 1
                    Case Else
                        upperRank = lowerRank + 1.0#
                        Select Case upperRank
                            Case Is > total
                                upperRank = total
                        End Select
                End Select
                ' Both searches cover groups 1 through count. Each result plus one is the group
                ' whose values entry is read, capped at count so the last group is reused past the
                ' end.
                startGroup = 1
                lowerFound = SearchUtilities.FindThresholdIndex(startGroup, count, cumulativeCounts, lowerRank)
                startGroup = 1
                upperFound = SearchUtilities.FindThresholdIndex(startGroup, count, cumulativeCounts, upperRank)
                lowerIndex = 1 + lowerFound
                Select Case lowerIndex
                    Case Is > count
                        lowerIndex = count
                End Select
                upperIndex = 1 + upperFound
                Select Case upperIndex
                    Case Is > count
                        upperIndex = count
                End Select
                ' Example with cumulativeCounts 3, 7, 10 (total 10), p = 0.45 and method 2:
                ' position 4.5, ranks 4 and 5, fraction 0.5, so the result is the midpoint of the
                ' two groups found for ranks 4 and 5.
                fraction = position - lowerRank
                Select Case fraction
                    Case Is < 0.0#
                        fraction = 0.0#
                End Select
                Select Case method
                    Case 4
                        Select Case fraction
                            Case 0.0#
                                result = values(lowerIndex)
                            Case Else
                                result = values(upperIndex)
                        End Select
                    Case 5
                        Select Case fraction
                            Case 0.0#
                                result = (values(lowerIndex) + values(upperIndex)) / 2.0#
                            Case Else
                                result = values(upperIndex)
                        End Select
                    Case 1, 2
                        result = (1.0# - fraction) * values(lowerIndex) + fraction * values(upperIndex)
                    Case 3
                End Select
            Case 3
                upperRank = 1
                ' Method 3 rounds p*total to one rank, clamps it into 1 to total, and returns only
                ' the value of the group found for that rank.
                lowerRank = Fix(probability * total + 0.5)
                Select Case lowerRank
                    Case Is < 1.0#
                        lowerRank = 1
                End Select
                Select Case lowerRank
                    Case Is > total
                        lowerRank = total
                End Select
                startGroup = 1
                lowerFound = SearchUtilities.FindThresholdIndex(startGroup, count, cumulativeCounts, lowerRank)
                startGroup = 1
                upperFound = SearchUtilities.FindThresholdIndex(startGroup, count, cumulativeCounts, upperRank)
                lowerIndex = 1 + lowerFound
                Select Case lowerIndex
                    Case Is > count
                        lowerIndex = count
                End Select
                upperIndex = 1 + upperFound
                Select Case upperIndex
                    Case Is > count
                        upperIndex = count
                End Select
                result = values(lowerIndex)
        End Select

        Return result

    End Function

End Module
End Namespace
