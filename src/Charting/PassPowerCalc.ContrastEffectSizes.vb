' Turns design inputs and typed text into the effect-size quantities that the power routines use.
' ComputeHeterogeneityVariance squares a ratio built from two proportions and two normal
' quantiles, and can shrink it toward a limit. ComputeContrastStatistic fills contrast
' coefficients from a one-character code or a typed list, reads group means, and returns either
' the weighted standard deviation of the means or a scaled contrast. ComputeSpreadFromText chooses
' between an explicit number, a term lookup through ParseTermValue, and the population standard
' deviation of a typed list. ParseTermValue scales an entry of the caller's termValues by an
' optional percentage.
Namespace Charting
Partial Module PassPowerCalc
    ''' <summary>
    ''' The answer comes back through the ByRef result argument. When sides is 2, alpha is split so
    ''' that zAlpha comes from alpha/2; any other value uses alpha whole. Example with zAlpha =
    ''' 1.96, zBeta = 0.84, p1 = 0.5 and p2 = 0.6: the numerator is 1.96·0.5 + 0.84·√0.24 ≈ 1.392,
    ''' dividing by 0.1 gives 13.92, and squaring gives about 194.
    ''' </summary>
    Public Sub ComputeHeterogeneityVariance(ByRef result As Double, ByRef p1 As Double, ByRef p2 As Double, ByRef alpha As Double, ByRef beta As Double, ByRef sides As Integer, ByRef limit As Double)
        Dim diff As Double, zAlpha As Double, zBeta As Double

        diff = p2 - p1
        ' The sign of diff does not matter because the ratio is squared. A difference whose
        ' magnitude does not exceed AppGlobals.MaxValue skips the formula and reports
        ' AppGlobals.RowHeight instead.
        If Math.Abs(diff) > AppGlobals.MaxValue Then
            If sides = 2 Then
                zAlpha = Math.Abs(SpecialFunctions2.NormalQuantileIterative(alpha / 2.0#))
            Else
                zAlpha = Math.Abs(SpecialFunctions2.NormalQuantileIterative(alpha))
            End If

            zBeta = Math.Abs(SpecialFunctions2.NormalQuantileIterative(beta))
            result = (zAlpha * Math.Sqrt(p1 * (1.0# - p1)) + zBeta * Math.Sqrt(p2 * (1.0# - p2))) / diff
            result = result * result
            ' A positive limit combines with the result as result·limit/(result+limit), which lies
            ' below both of them. For example, 194 with a limit of 1000 gives 194000/1194 ≈ 162.5.
            ' A zero or negative limit leaves the squared value unchanged.
            If limit > 0.0# Then result = result * limit / (result + limit)
        Else
            result = AppGlobals.RowHeight
        End If
    End Sub

    ''' <summary>
    ''' coefficients is rebuilt with groups+1 slots and used from index 1. means is filled from
    ''' valuesText for indices 1 to groups, and weights(0) serves as a further divisor in the
    ''' contrast result. useContrast is both read and written: 0 selects the weighted standard
    ''' deviation of the means, and a positive value selects the contrast, which is |Σ c·m| / √(Σ
    ''' c²/w) / √weights(0).
    ''' </summary>
    Public Function ComputeContrastStatistic(ByRef valuesText As String, ByRef contrastText As String, ByRef groupCount As Double, ByRef weights() As Double, ByRef means() As Double, ByRef coefficients() As Double, ByRef useContrast As Integer) As Double
        Dim polynomials(,) As Double, items() As String
        Dim positions() As Double, order() As Integer
        Dim smallest As Double
        Dim degree, index As Integer, magnitude As Double, denominator As Double

        Dim groups As Integer = CInt(groupCount)
        ReDim coefficients(groups)
        ' Empty contrast text goes straight to reading the means, with every coefficient zero and
        ' useContrast as the caller passed it.
        If Not Len(contrastText) > 0 Then GoTo TheEnd
        Select Case Left(contrastText, 1)
            Case StringTable5.GetResourceId(320582)
                useContrast = 0
            ' Compares the first group against the rest: for 4 groups the coefficients are -3, 1,
            ' 1, 1, which sum to zero. This branch does not change useContrast.
            Case StringTable5.GetResourceId(268006)
                For index = 1 To groups
                    If index <> 1 Then
                        coefficients(index) = 1.0#
                    Else
                        coefficients(index) = -(groups - 1)
                    End If
                Next
            Case StringTable5.GetResourceId(310738), StringTable5.GetResourceId(1434970), StringTable5.GetResourceId(2739)
                useContrast = 1
                Select Case Left(contrastText, 1)
                    Case StringTable5.GetResourceId(310738)
                        degree = 1
                    Case StringTable5.GetResourceId(1434970)
                        degree = 2
                    Case Else
                        degree = 3
                End Select
                ' The code letter gives degree 1, 2 or 3, and the degree is capped at the group
                ' count.
                If degree > groups Then degree = groups
                ReDim positions(groups), order(groups)
                For index = 1 To groups
                    positions(index) = CDbl(index)
                Next
                Call ModelAnalysis.BuildOrthogonalPolynomials(groups, degree, order, positions, polynomials)
                ' The polynomial row is divided by its smallest non-negligible magnitude, ignoring
                ' entries at or below 1e-9, so the smallest nonzero coefficient becomes ±1. A row
                ' of -0.671, -0.224, 0.224, 0.671 becomes -3, -1, 1, 3.
                smallest = Math.Abs(AppGlobals.MinDoubleLimit)
                For index = 1 To groups
                    coefficients(index) = polynomials(degree, index)
                    magnitude = Math.Abs(coefficients(index))
                    If magnitude > 0.000000001 Then
                        If magnitude < smallest Then smallest = magnitude
                    End If
                Next
                For index = 1 To groups
                    coefficients(index) = polynomials(degree, index) / smallest
                Next
            Case Else
                useContrast = 1
                Dim contrastItems As String = Trim(contrastText)
                ' Typed coefficients line up with groups from index 1, and missing or non-numeric
                ' entries become 0.
                Dim contrastCount As Integer = TextUtilities.NormalizeAndSplit(contrastItems, items)
                For index = 1 To groups
                    If index <= contrastCount Then
                        If IsNumeric(items(index)) Then
                            coefficients(index) = SpecialFunctions.ToDoubleSafe(items(index))
                        Else
                            coefficients(index) = 0.0#
                        End If
                    Else
                        coefficients(index) = 0.0#
                    End If
                Next
        End Select

        ' A usable contrast needs at least one nonzero coefficient and a sum within 1e-7 of zero;
        ' otherwise the code falls back to the standard deviation of the means. For example, "1 -1
        ' 0" passes, while "1 1" sums to 2 and falls back.
        If useContrast <= 0 Then GoTo TheEnd
        Dim total As Double = 0.0#, anyNonZero As Integer = 0
        For index = 1 To groups
            total = total + coefficients(index)
            If coefficients(index) <> 0.0# Then anyNonZero = 1
        Next
        If anyNonZero = 0 Then useContrast = 0
        If Math.Abs(total) > 0.0000001 Then useContrast = 0

TheEnd:
        Dim sumSq As Double = 0.0#
        ' In the standard-deviation branch, only groups whose index is at most the upper bound of
        ' weights add to the weighted mean and the sum of squares.
        Dim lastWeight As Integer = UBound(weights)

        Dim valueItems As String = Trim(valuesText)
        Dim valueCount As Integer = TextUtilities.NormalizeAndSplit(valueItems, items)
        Dim mean As Double = 0.0#, weightSum As Double = 0.0#
        For index = 1 To groups
            If index <= valueCount Then
                If IsNumeric(items(index)) Then
                    means(index) = SpecialFunctions.ToDoubleSafe(items(index))
                Else
                    means(index) = 0.0#
                End If
            Else
                ' Groups beyond the typed means repeat the last typed value, so "10 20" for four
                ' groups reads as 10, 20, 20, 20.
                means(index) = means(valueCount)
            End If
            If index <= lastWeight Then
                mean = mean + means(index) * weights(index)
                weightSum = weightSum + weights(index)
            End If
        Next

        ' This branch computes the weighted population standard deviation of the means. Means 10
        ' and 20 with weights 1 and 1 give a mean of 15, a sum of squares of 50, and √(50/2) = 5.
        If useContrast = 0 Then
            If weightSum > 0.0# Then
                mean = mean / weightSum
            Else
                mean = 0.0#
            End If
            sumSq = 0.0#
            For index = 1 To groups
                Dim deviation As Double
                deviation = means(index) - mean
                If index <= lastWeight Then sumSq = sumSq + deviation * deviation * weights(index)
            Next
            If weightSum > 0.0# Then
                ComputeContrastStatistic = Math.Sqrt(sumSq / weightSum)
            Else
                ComputeContrastStatistic = 0.0#
            End If
        Else
            sumSq = 0.0#
            denominator = 0.0#
            For index = 1 To groups
                sumSq = sumSq + coefficients(index) * means(index)
                ' Groups with a non-positive weight add nothing to the denominator.
                If weights(index) > 0.0# Then denominator = denominator + coefficients(index) * coefficients(index) / weights(index)
            Next
            sumSq = Math.Abs(sumSq)
            denominator = Math.Sqrt(Math.Abs(denominator))
            If denominator > 0.0# Then
                ' With coefficients -1 and 1, means 10 and 20, weights 5 and 5, and weights(0) =
                ' 4: the numerator is 10, the denominator is √0.4 ≈ 0.632, and the result is 10 /
                ' 0.632 / 2 ≈ 7.91.
                ComputeContrastStatistic = sumSq / denominator / Math.Sqrt(weights(0))
            Else
                ComputeContrastStatistic = 0.0#
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns a spread from one of three text forms, checked in order: a marked explicit value, a
    ''' term code handed to ParseTermValue, or a list of values whose population standard deviation
    ''' is taken over count entries.
    ''' </summary>
    Public Function ComputeSpreadFromText(ByRef text As String, ByRef count As Double, ByRef termValues As Double()) As Double
        Dim convError As Integer
        Dim items() As String, index As Integer, size As Integer = CInt(count)
        Dim mean As Double, values(size) As Object, itemCount As Integer

        Dim spread As Double = 0.0#, work As String = text
        ' The marker and two further tokens are stripped and the rest is read as a number.
        ' Anything unreadable yields 1, and the sign is dropped.
        If InStr(work, StringTable5.GetResourceId(320817)) Then
            Call FormattingHelpers.RemoveFirst(work, StringTable5.GetResourceId(320817))
            Call FormattingHelpers.RemoveFirst(work, StringTable5.GetResourceId(2702))
            Call FormattingHelpers.RemoveFirst(work, StringTable5.GetResourceId(320579))
            work = Trim(work)
            If IsNumeric(work) Then
                Call SpecialFunctions.ToDoubleOrZero(work, spread, convError)
                If convError = 1 Then spread = 1.0#
                spread = Math.Abs(spread)
            Else
                spread = 1.0#
            End If
        ElseIf InStr(work, StringTable5.GetResourceId(2779)) Or InStr(work, StringTable5.GetResourceId(2759)) Or InStr(work, StringTable5.GetResourceId(2739)) Then
            spread = ParseTermValue(work, termValues)
        Else
            itemCount = TextUtilities.NormalizeAndSplit(work, items)
            ' A single item is taken as the spread itself, by absolute value.
            If itemCount = 1 Then
                spread = SpecialFunctions.AbsoluteNumericValue(items(1))
            Else
                mean = 0.0#
                For index = 1 To size
                    If index <= itemCount Then
                        If IsNumeric(items(index)) Then
                            values(index) = SpecialFunctions.ToDoubleSafe(items(index))
                        Else
                            values(index) = 0.0#
                        End If
                    Else
                        ' Missing entries repeat the last typed value, in the same way as the
                        ' means in ComputeContrastStatistic.
                        values(index) = values(itemCount)
                    End If
                    mean = mean + values(index)
                Next
                ' Divides by count rather than count-1. Values 2 and 4 give a mean of 3, squared
                ' deviations of 1 and 1, and a spread of √(2/2) = 1.
                mean = mean / count
                spread = 0.0#
                For index = 1 To size
                    Dim deviation As Double = values(index) - mean
                    spread = spread + deviation * deviation
                Next
                spread = Math.Sqrt(spread / count)
            End If
        End If
        ComputeSpreadFromText = spread
    End Function

    ''' <summary>
    ''' Three-character prefixes are tried before two-character ones, and those before single
    ''' characters, so a longer prefix wins over a one-character prefix it begins with. A recognised
    ''' prefix picks termValues index 1 to 7, so the array must reach index 7. Any number after the
    ''' prefix is a percentage: a prefix followed by 50 returns half that entry, and a prefix alone
    ''' returns the whole entry. Text with no prefix returns its absolute numeric value, or 0.
    ''' </summary>
    Public Function ParseTermValue(ByRef text As String, ByRef termValues() As Double)
        Dim termIndex, prefixLength As Integer, numeric As Double, remainder As String, scale As Double, upperText As String, first, firstTwo As String

        upperText = UCase(Trim(text))
        first = Left(upperText, 1)
        firstTwo = Left(upperText, 2)
        Select Case Left(upperText, 3)
            Case StringTable5.GetResourceId(1057647)
                termIndex = 7
                prefixLength = 3
            Case Else
                Select Case firstTwo
                    Case StringTable5.GetResourceId(1057642)
                        termIndex = 4
                        prefixLength = 2
                    Case StringTable5.GetResourceId(1203566)
                        termIndex = 5
                        prefixLength = 2
                    Case StringTable5.GetResourceId(1203571)
                        termIndex = 6
                        prefixLength = 2
                    Case Else
                        Select Case first
                            Case StringTable5.GetResourceId(2779)
                                termIndex = 1
                                prefixLength = 1
                            Case StringTable5.GetResourceId(2759)
                                termIndex = 2
                                prefixLength = 1
                            Case StringTable5.GetResourceId(2739)
                                termIndex = 3
                                prefixLength = 1
                            Case Else
                                termIndex = 0
                        End Select
                End Select
        End Select

        If termIndex > 0 Then
            ' Cuts the prefix off the uppercased text to leave the percentage.
            remainder = Trim(Right(upperText, Len(upperText) - prefixLength))
            If IsNumeric(remainder) Then
                numeric = SpecialFunctions.AbsoluteNumericValue(remainder)
                scale = numeric / 100.0#
            Else
                scale = 1.0#
            End If
            ParseTermValue = termValues(termIndex) * scale
        Else
            If IsNumeric(upperText) Then
                numeric = SpecialFunctions.AbsoluteNumericValue(upperText)
                ParseTermValue = numeric
            Else
                ParseTermValue = 0.0#
            End If
        End If
        Exit Function
    End Function

End Module
End Namespace
