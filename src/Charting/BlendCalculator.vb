' Computes confidence-interval widths and limits for two-sample mean differences,
' standard-deviation ratios, correlation coefficients and single means. It also has helpers that
' load one scenario from a data column and helpers that pick the indices of the two largest
' entries of an integer array. Every argument is ByRef, so each routine writes its results
' straight into the caller's variables, and any output a branch does not assign keeps the value
' the caller passed in. LoadTwoSampleRow and LoadWelchRow read rows of one data column, derive n1,
' n2 and a standard error, then call ComputeWelchInterval or ComputePooledInterval. Those interval
' routines read the same Options fields as the Compute*Interval routines: Maximum selects one- or
' two-sided, Start selects normal or t quantiles, and Offset selects pooled or Welch degrees of
' freedom.
Namespace Charting
Partial Module BlendCalculator

    ''' <summary>
    ''' Writes halfWidth, lowerWidth and upperWidth as a quantile times standardError, and writes
    ''' probability and, on the t path, degreesOfFreedom. The caller must have set standardError
    ''' beforehand, because it is only read here.
    ''' </summary>
    Public Sub ComputeEstimateInterval(ByRef row As Integer, ByRef confidence As Double, ByRef probability As Double, ByRef lowerLimit As Double, ByRef upperLimit As Double, ByRef degreesOfFreedom As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef value1 As Double, ByRef sd1 As Double, ByRef sd2 As Double, ByRef value2 As Double, ByRef halfWidth As Double, ByRef value3 As Double, ByRef value4 As Double, ByRef standardError As Double, ByRef lowerWidth As Double, ByRef upperWidth As Double, ByRef value5 As Double, ByRef value6 As Double, ByRef settings As Options)

        Dim variance2Term As Double
        Dim variance1Term As Double
        Dim varianceSum As Double
        Dim quantile As Double

        ' Maximum = 1 treats the interval as one-sided and uses confidence directly. Any other
        ' value splits the remaining tail in half, so confidence 0.95 gives probability 0.975.
        Select Case settings.Maximum

            Case 1
                probability = confidence
            Case Else
                probability = 1 - (1 - confidence) / 2
        End Select

        ' When Start is True a normal quantile is used, and degreesOfFreedom keeps whatever value
        ' the caller passed in.
        If settings.Start Then

            quantile = SpecialFunctions2.NormalQuantileIterative(probability)

        Else

            Select Case settings.Offset

                Case 1

                    ' Offset = 1 pools both samples, so n1 = 10 and n2 = 12 give 20 degrees of
                    ' freedom.
                    degreesOfFreedom = n1 + n2 - 2

                Case Else
                    ' Welch–Satterthwaite degrees of freedom (v1+v2)^2 / (v1^2/(n1-1) +
                    ' v2^2/(n2-1)), written as a quotient times varianceSum. For example, sd1 = 2,
                    ' n1 = 4 and sd2 = 3, n2 = 9 give v1 = v2 = 1, sum 2 and denominator 1/3 + 1/8
                    ' ≈ 0.458, so df ≈ 8.73. The result need not be an integer, and the formula
                    ' needs n1 and n2 above 1.
                    variance1Term = (sd1 * sd1) / n1
                    variance2Term = (sd2 * sd2) / n2
                    varianceSum = variance1Term + variance2Term
                    degreesOfFreedom = (varianceSum / ((variance1Term * variance1Term / (n1 - 1)) + (variance2Term * variance2Term / (n2 - 1)))) * varianceSum
            End Select

            '     Calculate quantile
            quantile = SpecialFunctions2.StudentTQuantile(probability, degreesOfFreedom)
        End If

        ' The interval is symmetric, so the lower and upper widths both equal the half-width.
        halfWidth = quantile * standardError
        lowerWidth = halfWidth
        upperWidth = halfWidth
    End Sub

    ''' <summary>
    ''' Builds limits for the ratio sd1/sd2 by scaling it with values from
    ''' SpecialFunctions2.SolveInverseRatio. The two degree-of-freedom arguments (n1 - 1 and n2 - 1)
    ''' are given in opposite order for the lower and upper side.
    ''' </summary>
    Public Sub ComputeRatioInterval(ByRef row As Integer, ByRef confidence As Double, ByRef probability As Double, ByRef lowerLimit As Double, ByRef upperLimit As Double, ByRef degreesOfFreedom As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef value1 As Double, ByRef sd1 As Double, ByRef sd2 As Double, ByRef value2 As Double, ByRef halfWidth As Double, ByRef value3 As Double, ByRef value4 As Double, ByRef standardError As Double, ByRef lowerWidth As Double, ByRef upperWidth As Double, ByRef value5 As Double, ByRef value6 As Double, ByRef settings As Options)

        Dim df1 As Double
        Dim df2 As Double
        Dim lowerQuantile As Double
        Dim upperQuantile As Double

        df1 = n1 - 1
        df2 = n2 - 1

        ' Maximum 0 computes both limits. Maximum 1 computes only lowerLimit and any other value
        ' only upperLimit, leaving the other limit as the caller passed it.
        Select Case settings.Maximum

            Case 0

                ' Two-sided split of the tail: confidence 0.90 gives probability 0.95 for each
                ' side.
                probability = 1 - (1 - confidence) / 2
                upperQuantile = SpecialFunctions2.SolveInverseRatio(probability, df2, df1)
                lowerQuantile = SpecialFunctions2.SolveInverseRatio(probability, df1, df2)
                lowerLimit = ((sd1 / sd2) * upperQuantile)
                upperLimit = ((sd1 / sd2) * 1) / lowerQuantile
                halfWidth = lowerLimit - upperLimit

            Case 1

                probability = confidence
                upperQuantile = SpecialFunctions2.SolveInverseRatio(probability, df2, df1)
                lowerLimit = ((sd1 / sd2) * upperQuantile)
                ' In this one-sided case halfWidth is the distance from the point ratio sd1/sd2 to
                ' the single limit just computed.
                halfWidth = lowerLimit - (sd1 / sd2)

            Case Else

                probability = confidence
                lowerQuantile = SpecialFunctions2.SolveInverseRatio(probability, df1, df2)
                upperLimit = ((sd1 / sd2) * 1) / lowerQuantile
                ' Mirror of the case above: halfWidth is the distance from sd1/sd2 down to
                ' upperLimit.
                halfWidth = (sd1 / sd2) - upperLimit

        End Select

        ' Both widths copy halfWidth, whichever side was computed.
        lowerWidth = halfWidth
        upperWidth = halfWidth

    End Sub

    ''' <summary>
    ''' Writes only lowerWidth and upperWidth, from SpecialFunctions2.BetaTailProbability evaluated
    ''' at 1 ± confidence with n1 - 1 and n2 - 1. The limits, probability and halfWidth stay as
    ''' passed in.
    ''' </summary>
    Public Sub ComputeDifferenceInterval(ByRef row As Integer, ByRef confidence As Double, ByRef probability As Double, ByRef lowerLimit As Double, ByRef upperLimit As Double, ByRef degreesOfFreedom As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef value1 As Double, ByRef sd1 As Double, ByRef sd2 As Double, ByRef value2 As Double, ByRef halfWidth As Double, ByRef value3 As Double, ByRef value4 As Double, ByRef standardError As Double, ByRef lowerWidth As Double, ByRef upperWidth As Double, ByRef value5 As Double, ByRef value6 As Double, ByRef settings As Options)

        Dim df1 As Double
        Dim df2 As Double
        Dim upperTail As Double
        Dim lowerTail As Double

        df1 = n1 - 1
        df2 = n2 - 1

        '     Evaluate limits
        Select Case settings.Maximum

            ' Maximum 0 adds one minus the value at 1 + confidence to the value at 1 - confidence
            ' and uses that sum for both widths. Maximum 1 uses only the first term, and other
            ' values use only the second.
            Case 0
                upperTail = 1 - SpecialFunctions2.BetaTailProbability((1 + confidence), df1, df2)
                lowerTail = SpecialFunctions2.BetaTailProbability((1 - confidence), df1, df2)
                lowerWidth = upperTail + lowerTail
                upperWidth = upperTail + lowerTail

            Case 1
                lowerWidth = 1 - SpecialFunctions2.BetaTailProbability((1 + confidence), df1, df2)
                upperWidth = 1 - SpecialFunctions2.BetaTailProbability((1 + confidence), df1, df2)

            Case Else
                lowerWidth = SpecialFunctions2.BetaTailProbability((1 - confidence), df1, df2)
                upperWidth = SpecialFunctions2.BetaTailProbability((1 - confidence), df1, df2)

        End Select

    End Sub

    ''' <summary>
    ''' For a correlation r from sampleSize pairs, returns a t statistic with a two-sided p-value
    ''' and an approximate interval from Fisher's z. Unless approximateOnly is nonzero, it also
    ''' returns limits found by bisection on SpecialFunctions2.ComputeTailProbability, where
    ''' tolerance bounds the final bracket width.
    ''' </summary>
    Public Sub ComputeCorrelationInterval(ByRef sampleSize As Double, ByRef correlation As Double, ByRef alpha As Double, ByRef lowerLimit As Double, ByRef upperLimit As Double, ByRef lowerApprox As Double, ByRef upperApprox As Double, ByRef tValue As Double, ByRef pValue As Double, ByRef tolerance As Double, ByRef approximateOnly As Integer)
        Dim halfAlpha As Double
        Dim standardError As Double
        Dim iteration As Integer
        Dim high As Double
        Dim low As Double
        Dim tail As Double
        Dim zValue As Double
        Dim fisherZ As Double
        Dim zLower As Double
        Dim zUpper As Double

        ' A correlation equal to AppGlobals.MinDoubleLimit is passed through to every output.
        If correlation = AppGlobals.MinDoubleLimit Then
            lowerLimit = AppGlobals.MinDoubleLimit
            upperLimit = AppGlobals.MinDoubleLimit
            lowerApprox = AppGlobals.MinDoubleLimit
            upperApprox = AppGlobals.MinDoubleLimit
            tValue = AppGlobals.MinDoubleLimit
            pValue = AppGlobals.MinDoubleLimit
            Exit Sub
        ElseIf correlation >= 1 Then
            lowerLimit = 1
            upperLimit = 1
            lowerApprox = 1
            upperApprox = 1
            tValue = AppGlobals.MinDoubleLimit
            pValue = 0
            Exit Sub
        ElseIf correlation <= -1 Then
            lowerLimit = -1
            upperLimit = -1
            lowerApprox = -1
            upperApprox = -1
            tValue = AppGlobals.MinDoubleLimit
            pValue = 0
            Exit Sub
        ElseIf sampleSize < 3 Then
            lowerLimit = AppGlobals.MinDoubleLimit
            upperLimit = AppGlobals.MinDoubleLimit
            lowerApprox = AppGlobals.MinDoubleLimit
            upperApprox = AppGlobals.MinDoubleLimit
            tValue = AppGlobals.MinDoubleLimit
            pValue = AppGlobals.MinDoubleLimit
            Exit Sub
        ElseIf sampleSize >= 3 Then
            ' Computes t = |r| / sqrt((1 - r^2)/(n - 2)). For example, r = 0.6 and n = 27 give
            ' sqrt(0.64/25) = 0.16 and t = 3.75. The positive check below keeps the division
            ' finite.
            tValue = Math.Sqrt(System.Math.Abs(1 - (correlation * correlation)) / (sampleSize - 2))
            If tValue > 0 Then
                tValue = System.Math.Abs(correlation) / tValue
                ' IncompleteBetaProbability receives t and n - 2, and one minus its value,
                ' doubled, forms the two-sided p-value.
                pValue = (1 - SpecialFunctions2.IncompleteBetaProbability(tValue, (sampleSize - 2))) * 2
            Else
                tValue = AppGlobals.MinDoubleLimit
                pValue = AppGlobals.MinDoubleLimit
            End If
        Else
            tValue = AppGlobals.MinDoubleLimit
            pValue = AppGlobals.MinDoubleLimit
        End If
        halfAlpha = alpha / 2

        ' Fisher's z = ln((1+r)/(1-r))/2, so r = 0.6 gives ln 4 / 2 ≈ 0.693. Its standard error
        ' 1/sqrt(n - 3) is about 0.204 for n = 27.
        fisherZ = Math.Log((1 + correlation) / (1 - correlation)) / 2
        standardError = Math.Sqrt(1 / (sampleSize - 3))
        ' Abs makes zValue positive whatever sign the quantile of alpha/2 comes back with.
        zValue = System.Math.Abs(SpecialFunctions2.NormalQuantileIterative(halfAlpha))
        ' For negative r the work is done on |z| and the results are negated. zUpper feeds the
        ' lower bound and zLower the upper bound, so the interval mirrors the positive case.
        If fisherZ < 0 Then
            fisherZ = System.Math.Abs(fisherZ)
            zLower = fisherZ - zValue * standardError
            zUpper = fisherZ + zValue * standardError
            lowerApprox = -SpecialFunctions.HyperbolicFunction(3, zUpper)
            upperApprox = -SpecialFunctions.HyperbolicFunction(3, zLower)
        Else
            zLower = fisherZ - zValue * standardError
            zUpper = fisherZ + zValue * standardError
            lowerApprox = SpecialFunctions.HyperbolicFunction(3, zLower)
            upperApprox = SpecialFunctions.HyperbolicFunction(3, zUpper)
        End If

        ' With approximateOnly nonzero the routine stops here, and lowerLimit and upperLimit keep
        ' their incoming values.
        If approximateOnly <> 0 Then Exit Sub

        '     Calculate Lower Limit
        high = correlation
        ' The lower limit is bisected in [-1, r]. While one minus the tail at the candidate
        ' exceeds alpha/2, the upper end moves down; otherwise the lower end moves up.
        low = -1
        iteration = 1
        Do
            lowerLimit = (high + low) / 2

            tail = 1 - SpecialFunctions2.ComputeTailProbability(correlation, sampleSize, lowerLimit)

            If tail > halfAlpha Then
                high = lowerLimit
            Else
                low = lowerLimit
            End If

            ' The loop ends when the bracket is narrower than tolerance or after 151 halvings, so
            ' a tolerance of zero or below still terminates.
            If System.Math.Abs(high - low) < tolerance Then
                Exit Do
            End If

            iteration = iteration + 1
            If iteration > 151 Then Exit Do
        Loop

        '     Calculate Upper Limit
        high = 1
        ' The upper limit is bisected in [r, 1] with the opposite rule: a tail above alpha/2
        ' raises the lower end of the bracket.
        low = correlation
        iteration = 1
        Do
            upperLimit = (high + low) / 2

            tail = SpecialFunctions2.ComputeTailProbability(correlation, sampleSize, upperLimit)

            If tail > halfAlpha Then
                low = upperLimit
            Else
                high = upperLimit
            End If

            If System.Math.Abs(high - low) < tolerance Then
                Exit Do
            End If

            iteration = iteration + 1
            If iteration > 151 Then Exit Do
        Loop
        ' After this swap, lowerLimit holds the smaller limit.
        If lowerLimit > upperLimit Then
            SpecialFunctions.SwapDoubleValues(lowerLimit, upperLimit)
        End If

    End Sub

    ''' <summary>
    ''' Performs the same steps as ComputeEstimateInterval: probability from Maximum, normal or t
    ''' quantile from Start and Offset, and symmetric widths equal to quantile times standardError.
    ''' </summary>
    Public Sub ComputeEstimateSpread(ByRef row As Integer, ByRef confidence As Double, ByRef probability As Double, ByRef lowerLimit As Double, ByRef upperLimit As Double, ByRef degreesOfFreedom As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef value1 As Double, ByRef sd1 As Double, ByRef sd2 As Double, ByRef value2 As Double, ByRef halfWidth As Double, ByRef value3 As Double, ByRef value4 As Double, ByRef standardError As Double, ByRef lowerWidth As Double, ByRef upperWidth As Double, ByRef value5 As Double, ByRef value6 As Double, ByRef value7 As Double, ByRef settings As Options)

        Dim variance2Term As Double
        Dim variance1Term As Double
        Dim varianceSum As Double
        Dim quantile As Double

        Select Case settings.Maximum

            Case 1
                probability = confidence
            Case Else
                probability = 1 - (1 - confidence) / 2
        End Select

        If settings.Start Then

            quantile = SpecialFunctions2.NormalQuantileIterative(probability)

        Else

            Select Case settings.Offset

                Case 1

                    degreesOfFreedom = n1 + n2 - 2

                Case Else
                    variance1Term = (sd1 * sd1) / n1
                    variance2Term = (sd2 * sd2) / n2
                    varianceSum = variance1Term + variance2Term
                    degreesOfFreedom = (varianceSum / ((variance1Term * variance1Term / (n1 - 1)) + (variance2Term * variance2Term / (n2 - 1)))) * varianceSum
            End Select

            '     Calculate quantile
            quantile = SpecialFunctions2.StudentTQuantile(probability, degreesOfFreedom)
        End If

        halfWidth = quantile * standardError
        lowerWidth = halfWidth
        upperWidth = halfWidth
    End Sub

    ''' <summary>
    ''' Fills whichever of first and second is still 0 with indices of the largest entries of values
    ''' from index 3 to count. The scan skips excluded and any index already held in first or
    ''' second. Only entries above 0 can be chosen, because the running maxima start at 0; if none
    ''' qualify, the slot receives 0. When both slots are already positive the call returns at once.
    ''' </summary>
    Public Sub SelectTwoLargestIndices(ByRef count As Integer, ByRef values() As Integer, ByRef excluded As Integer, ByRef first As Integer, ByRef second As Integer)
        '    GetKLargest.
        If first > 0 And second > 0 Then Exit Sub

        Dim index As Integer
        Dim largestValue As Integer
        Dim secondValue As Integer
        Dim secondIndex As Integer
        Dim largestIndex As Integer

        largestValue = 0
        secondValue = 0
        largestIndex = 0
        secondIndex = 0

        For index = 3 To count
            If Not index = excluded And Not index = first And Not index = second Then

                ' A value equal to the current largest falls to the else branch and can still
                ' become second. For example, values(3..5) = 5, 9, 9 with both slots 0 gives first
                ' = 4 and second = 5.
                If largestValue < values(index) Then
                    If secondValue < largestValue Then
                        secondValue = largestValue
                        secondIndex = largestIndex
                    End If

                    largestValue = values(index)
                    largestIndex = index
                Else
                    If secondValue < values(index) Then
                        secondValue = values(index)
                        secondIndex = index
                    End If
                End If

            End If
        Next

        ' When first is 0 it takes the largest index, and the runner-up is used only if second is
        ' also 0. When only second is 0, it takes the largest remaining index, since first was
        ' skipped in the scan.
        If first = 0 Then

            first = largestIndex
            If second = 0 Then
                second = secondIndex
            End If

        ElseIf second = 0 Then

            second = largestIndex

        End If

    End Sub

    ''' <summary>
    ''' Same selection rules as SelectTwoLargestIndices, but the scan starts at index 5.
    ''' </summary>
    Public Sub SelectTwoLargestIndicesFromFive(ByRef count As Integer, ByRef values() As Integer, ByRef excluded As Integer, ByRef first As Integer, ByRef second As Integer)
        '    GetKLargest.
        If first > 0 And second > 0 Then Exit Sub

        Dim index As Integer
        Dim largestValue As Integer
        Dim secondValue As Integer
        Dim secondIndex As Integer
        Dim largestIndex As Integer

        largestValue = 0
        secondValue = 0
        largestIndex = 0
        secondIndex = 0

        For index = 5 To count
            If Not index = excluded And Not index = first And Not index = second Then

                If largestValue < values(index) Then
                    If secondValue < largestValue Then
                        secondValue = largestValue
                        secondIndex = largestIndex
                    End If

                    largestValue = values(index)
                    largestIndex = index
                Else
                    If secondValue < values(index) Then
                        secondValue = values(index)
                        secondIndex = index
                    End If
                End If

            End If
        Next

        If first = 0 Then

            first = largestIndex
            If second = 0 Then
                second = secondIndex
            End If

        ElseIf second = 0 Then

            second = largestIndex

        End If

    End Sub

    ''' <summary>
    ''' Same selection rules as SelectTwoLargestIndices, scanning from index 3.
    ''' </summary>
    Public Sub SelectTwoLargestIndicesFromThreeAlt(ByRef count As Integer, ByRef values() As Integer, ByRef excluded As Integer, ByRef first As Integer, ByRef second As Integer)
        '    GetKLargest.
        If first > 0 And second > 0 Then Exit Sub

        Dim index As Integer
        Dim largestValue As Integer
        Dim secondValue As Integer
        Dim secondIndex As Integer
        Dim largestIndex As Integer

        largestValue = 0
        secondValue = 0
        largestIndex = 0
        secondIndex = 0

        For index = 3 To count
            If Not index = excluded And Not index = first And Not index = second Then

                If largestValue < values(index) Then
                    If secondValue < largestValue Then
                        secondValue = largestValue
                        secondIndex = largestIndex
                    End If

                    largestValue = values(index)
                    largestIndex = index
                Else
                    If secondValue < values(index) Then
                        secondValue = values(index)
                        secondIndex = index
                    End If
                End If

            End If
        Next

        If first = 0 Then

            first = largestIndex
            If second = 0 Then
                second = secondIndex
            End If

        ElseIf second = 0 Then

            second = largestIndex

        End If

    End Sub

    ''' <summary>
    ''' Reads one scenario from the given column of data. Rows 1–6 hold two means, two standard
    ''' deviations, confidence and target, and rows 7–8 hold the size inputs. It derives n1, n2 and
    ''' standardError, then lets ComputeWelchInterval set degreesOfFreedom and halfWidth. The
    ''' probability it computes is local and never reaches the caller.
    ''' </summary>
    Public Sub LoadTwoSampleRow(ByRef errorFlag As Integer, ByRef warningFlag As Integer, ByRef column As Integer, ByRef lowerLimit As Double, ByRef upperLimit As Double, ByRef mean1 As Double, ByRef mean2 As Double, ByRef sd1 As Double, ByRef sd2 As Double, ByRef confidence As Double, ByRef target As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef data(,) As Double, ByRef scale As Double, ByRef standardError As Double, ByRef result As Double, ByRef degreesOfFreedom As Double, ByRef halfWidth As Double, ByRef value1 As Double, ByRef value2 As Double, ByRef settings As Options)

        Dim probability As Double

        errorFlag = 0
        warningFlag = 0

        mean1 = data(1, column)
        mean2 = data(2, column)
        sd1 = data(3, column)
        sd2 = data(4, column)
        confidence = data(5, column)
        target = data(6, column)
        ' Fix truncates toward zero, so 10.7 with scale 1 gives n1 = 10, and any result below 1 is
        ' raised to 1.
        n1 = Fix(data(7, column) * scale)
        If n1 < 1 Then n1 = 1

        ' Width = 0 reads n2 the same way as n1. Otherwise row 8 is a multiplier on n1, and
        ' Abs(Int(-x)) rounds a positive product up: n1 = 10 and 1.25 give Int(-12.5) = -13, so n2
        ' = 13.
        If settings.Width = 0 Then
            n2 = Fix(data(8, column) * scale)
        Else
            n2 = System.Math.Abs(Int(-n1 * data(8, column)))
        End If
        If n2 < 1 Then n2 = 1

        ' Offset = 1 uses the pooled standard deviation, matching the n1 + n2 - 2 degrees of
        ' freedom chosen for that setting. For example, n1 = n2 = 10 with sd1 = 2 and sd2 = 4
        ' pools to sqrt(10) ≈ 3.162 and gives standardError ≈ 1.414.
        If settings.Offset = 1 Then
            Dim pooledSd As Double

            pooledSd = Math.Sqrt(((((n1 - 1) * sd1 * sd1) + ((n2 - 1) * sd2 * sd2)) / (n1 + n2 - 2)))

            standardError = pooledSd * Math.Sqrt(1 / n1 + 1 / n2)
        Else
            standardError = Math.Sqrt(sd1 * sd1 / n1 + sd2 * sd2 / n2)
        End If

        result = target

        Call ComputeWelchInterval(confidence, probability, n1, n2, degreesOfFreedom, halfWidth, value1, value2, sd1, sd2, standardError, settings)

        ' The limits are set after the interval call to AppGlobals.MinDoubleLimit, the value this
        ' module also writes for outputs it does not compute.
        lowerLimit = AppGlobals.MinDoubleLimit
        upperLimit = AppGlobals.MinDoubleLimit

    End Sub

    ''' <summary>
    ''' Reads the same rows as LoadTwoSampleRow but stores 1 minus row 6 as target and result. It
    ''' computes no interval, so standardError, degreesOfFreedom and halfWidth keep their incoming
    ''' values.
    ''' </summary>
    Public Sub LoadOneSampleRow(ByRef errorFlag As Integer, ByRef warningFlag As Integer, ByRef column As Integer, ByRef lowerLimit As Double, ByRef upperLimit As Double, ByRef mean1 As Double, ByRef mean2 As Double, ByRef sd1 As Double, ByRef sd2 As Double, ByRef confidence As Double, ByRef target As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef data(,) As Double, ByRef scale As Double, ByRef standardError As Double, ByRef result As Double, ByRef degreesOfFreedom As Double, ByRef halfWidth As Double, ByRef value1 As Double, ByRef value2 As Double, ByRef settings As Options)

        errorFlag = 0
        warningFlag = 0

        mean1 = data(1, column)
        mean2 = data(2, column)
        sd1 = data(3, column)
        sd2 = data(4, column)
        confidence = data(5, column)
        target = 1 - data(6, column)
        n1 = Fix(data(7, column) * scale)
        If n1 < 1 Then n1 = 1

        If settings.Width = 0 Then
            n2 = Fix(data(8, column) * scale)
        Else
            n2 = System.Math.Abs(Int(-n1 * data(8, column)))
        End If
        If n2 < 1 Then n2 = 1

        result = target

        lowerLimit = AppGlobals.MinDoubleLimit
        upperLimit = AppGlobals.MinDoubleLimit

    End Sub

    ''' <summary>
    ''' Works like LoadTwoSampleRow but also reads level from row 9. It builds standardError from
    ''' sd1 alone, scaled by a factor that depends on level, and then calls ComputePooledInterval.
    ''' </summary>
    Public Sub LoadWelchRow(ByRef errorFlag As Integer, ByRef warningFlag As Integer, ByRef column As Integer, ByRef lowerLimit As Double, ByRef upperLimit As Double, ByRef mean1 As Double, ByRef mean2 As Double, ByRef sd1 As Double, ByRef sd2 As Double, ByRef confidence As Double, ByRef target As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef data(,) As Double, ByRef scale As Double, ByRef standardError As Double, ByRef result As Double, ByRef degreesOfFreedom As Double, ByRef halfWidth As Double, ByRef value1 As Double, ByRef value2 As Double, ByRef level As Double, ByRef settings As Options)

        Dim probability As Double

        errorFlag = 0
        warningFlag = 0

        mean1 = data(1, column)
        mean2 = data(2, column)
        sd1 = data(3, column)
        sd2 = data(4, column)
        confidence = data(5, column)
        target = data(6, column)
        level = data(9, column)

        n1 = Fix(data(7, column) * scale)
        If n1 < 1 Then n1 = 1

        If settings.Width = 0 Then
            n2 = Fix(data(8, column) * scale)
        Else
            n2 = System.Math.Abs(Int(-n1 * data(8, column)))
        End If
        If n2 < 1 Then n2 = 1

        ' Sequence 0 scales by the square root of SolveInverseRatio(level, n1 + n2 - 2, Weight -
        ' 2). Any other value scales by sqrt(chi-square quantile / (n1 + n2 - 2)). For example,
        ' sd1 = 3 and n1 = n2 = 8 give 3 * sqrt(0.25) = 1.5 before that factor.
        Select Case settings.Sequence
            Case 0
                standardError = sd1 * Math.Sqrt(1 / n1 + 1 / n2) * Math.Sqrt(SpecialFunctions2.SolveInverseRatio(level, (n1 + n2 - 2), (settings.Weight - 2)))
            Case Else
                Dim chiSquareFactor As Double = Math.Sqrt(SpecialFunctions2.ChiSquareQuantile(level, (n1 + n2 - 2)) / (n1 + n2 - 2))
                standardError = sd1 * Math.Sqrt(1 / n1 + 1 / n2) * chiSquareFactor
        End Select

        result = target

        ' ComputePooledInterval still chooses degrees of freedom by settings.Offset, so the Welch
        ' formula applies here unless Offset is 1.
        Call ComputePooledInterval(confidence, probability, n1, n2, degreesOfFreedom, halfWidth, value1, value2, sd1, sd2, standardError, settings)

        lowerLimit = AppGlobals.MinDoubleLimit
        upperLimit = AppGlobals.MinDoubleLimit

    End Sub

    ''' <summary>
    ''' Sets probability, degreesOfFreedom (unless Start is True) and halfWidth = quantile *
    ''' standardError by the same rules as ComputeEstimateInterval. Unlike that routine, it does not
    ''' fill lower or upper widths.
    ''' </summary>
    Public Sub ComputeWelchInterval(ByRef confidence As Double, ByRef probability As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef degreesOfFreedom As Double, ByRef halfWidth As Double, ByRef value1 As Double, ByRef value2 As Double, ByRef sd1 As Double, ByRef sd2 As Double, ByRef standardError As Double, ByRef settings As Options)

        Dim variance2Term As Double
        Dim variance1Term As Double
        Dim varianceSum As Double
        Dim quantile As Double

        Select Case settings.Maximum

            Case 1
                probability = confidence
            Case Else
                probability = 1 - (1 - confidence) / 2
        End Select

        If settings.Start Then

            quantile = SpecialFunctions2.NormalQuantileIterative(probability)

        Else

            Select Case settings.Offset

                Case 1

                    degreesOfFreedom = n1 + n2 - 2

                Case Else

                    variance1Term = (sd1 * sd1) / n1
                    variance2Term = (sd2 * sd2) / n2
                    varianceSum = variance1Term + variance2Term
                    degreesOfFreedom = (varianceSum / ((variance1Term * variance1Term / (n1 - 1)) + (variance2Term * variance2Term / (n2 - 1)))) * varianceSum
            End Select

            '     Calculate quantile
            quantile = SpecialFunctions2.StudentTQuantile(probability, degreesOfFreedom)
        End If

        halfWidth = quantile * standardError

    End Sub

    ''' <summary>
    ''' Performs the same steps as ComputeWelchInterval. Pooled or Welch degrees of freedom are
    ''' decided by settings.Offset, not by which of the two routines is called.
    ''' </summary>
    Public Sub ComputePooledInterval(ByRef confidence As Double, ByRef probability As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef degreesOfFreedom As Double, ByRef halfWidth As Double, ByRef value1 As Double, ByRef value2 As Double, ByRef sd1 As Double, ByRef sd2 As Double, ByRef standardError As Double, ByRef settings As Options)

        Dim variance2Term As Double
        Dim variance1Term As Double
        Dim varianceSum As Double
        Dim quantile As Double

        Select Case settings.Maximum

            Case 1
                probability = confidence
            Case Else
                probability = 1 - (1 - confidence) / 2
        End Select

        If settings.Start Then

            quantile = SpecialFunctions2.NormalQuantileIterative(probability)

        Else

            Select Case settings.Offset

                Case 1

                    degreesOfFreedom = n1 + n2 - 2

                Case Else

                    variance1Term = (sd1 * sd1) / n1
                    variance2Term = (sd2 * sd2) / n2
                    varianceSum = variance1Term + variance2Term
                    degreesOfFreedom = (varianceSum / ((variance1Term * variance1Term / (n1 - 1)) + (variance2Term * variance2Term / (n2 - 1)))) * varianceSum
            End Select

            '     Calculate quantile
            quantile = SpecialFunctions2.StudentTQuantile(probability, degreesOfFreedom)
        End If

        halfWidth = quantile * standardError

    End Sub

    ''' <summary>
    ''' Writes to result a t quantile with sampleSize - 1 degrees of freedom, times the value from
    ''' ModelEvaluator.ComputeRatio, divided by sqrt(sampleSize). This is then multiplied by a
    ''' square-root adjustment that depends on probability.
    ''' </summary>
    Public Sub ComputeMeanInterval(ByRef result As Double, ByRef confidence As Double, ByRef sampleSize As Double, ByRef value As Double, ByRef probability As Double, ByRef inputValues As Inputs)

        Dim degreesOfFreedom As Double
        Dim ratio As Double
        Dim quantile As Double

        degreesOfFreedom = sampleSize - 1
        ratio = ModelEvaluator.ComputeRatio(value, sampleSize, inputValues.Ratio)

        ' Factor 0 makes the quantile two-sided, so 0.9 becomes 0.95. Any other value uses
        ' confidence as a one-sided level.
        If inputValues.Factor = 0 Then
            Dim level As Double

            level = 1 - (1 - confidence) / 2
            quantile = SpecialFunctions2.StudentTQuantile(level, degreesOfFreedom)
        Else
            quantile = SpecialFunctions2.StudentTQuantile(confidence, degreesOfFreedom)
        End If

        ' Sequence 0 takes the adjustment from SolveInverseRatio with inputValues.Weight - 1 as
        ' the second degrees of freedom; otherwise it uses the chi-square quantile divided by its
        ' degrees of freedom. For example, sampleSize 25 and ratio 10 give quantile * 10 / 5 = 2 *
        ' quantile before the adjustment.
        Select Case inputValues.Sequence
            Case 0
                result = quantile * ratio / Math.Sqrt(sampleSize) * Math.Sqrt(SpecialFunctions2.SolveInverseRatio(probability, degreesOfFreedom, (inputValues.Weight - 1)))
            Case Else
                result = quantile * ratio / Math.Sqrt(sampleSize) * Math.Sqrt(SpecialFunctions2.ChiSquareQuantile(probability, degreesOfFreedom) / degreesOfFreedom)
        End Select

    End Sub

End Module
End Namespace
