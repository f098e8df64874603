' Computes the critical region for a two-mean comparison and the probabilities of falling inside
' or outside it, for one scenario read from a column of a table. InitializeParameters loads the
' column, derives the sample sizes and standard error, then calls ComputeLowerBound to turn alpha
' into a critical value or a pair of bounds. ComputeTwoStageBounds uses those limits to split the
' probability. Results return through ByRef arguments, and settings.AltHypothesis and
' settings.UseNormal choose the branches.
Namespace Charting
Module ProbabilityBounds
    ''' <summary>
    ''' Standardizes each critical limit against the mean difference, shifts it by ncp, and
    ''' evaluates either NormalCdf or InterpolateTabulated with df and ncp. stdError must already be
    ''' set, as InitializeParameters does.
    ''' </summary>
    Public Sub ComputeTwoStageBounds(ByRef testType As Integer, ByRef mean1 As Double, ByRef mean2 As Double, ByRef df As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef ncp As Double, _
    ByRef sd1 As Double, ByRef sd2 As Double, ByRef zValue As Double, ByRef criticalDiff As Double, ByRef lowerCritical As Double, ByRef upperCritical As Double, _
    ByRef stdError As Double, ByRef probInside As Double, ByRef probOutside As Double, ByRef zLower As Double, ByRef zUpper As Double, ByRef settings As PassStructures.ReportSettings)
        Dim m1, m2 As Double
        Dim var1, varSum As Double
        Dim stdDiff, var2 As Double
        m1 = mean1
        m2 = mean2
        ' Equal means are nudged apart by AppGlobals.Epsilon10 times the summed standard
        ' deviations so the difference is never exactly zero; only the local copies change.
        If m1 - m2 = 0 Then
            m2 = m1 + AppGlobals.Epsilon10 * (sd1 + sd2)
        End If
        Select Case testType
            ' Types 1 and 2 set no noncentrality and leave df as passed in.
            Case 1
                ncp = 0
            Case 2
                ncp = 0
            Case 3
                df = n1 + n2 - 2
                ncp = (m1 - m2) / (sd1 * Math.Sqrt(1 / n1 + 1 / n2))
            Case Else
                var1 = sd1 * sd1 / n1
                var2 = sd2 * sd2 / n2
                varSum = var1 + var2
                stdDiff = Math.Sqrt(varSum)
                ncp = (m1 - m2) / stdDiff
                ' df comes from the variance terms, each squared over n+1, minus 2, so it can be
                ' fractional.
                df = (varSum / (var1 * var1 / (n1 + 1) + var2 * var2 / (n2 + 1))) * varSum - 2
        End Select
        Select Case settings.AltHypothesis
            Case 1
                zValue = (criticalDiff - (m1 - m2)) / stdError + ncp
                If settings.UseNormal Then probInside = SpecialFunctions2.NormalCdf(zValue) Else probInside = SpecialFunctions2.InterpolateTabulated(zValue, df, ncp)
                probOutside = 1 - probInside
            Case 2
                ' Case 2 uses the same z as case 1 but assigns the CDF value to probOutside
                ' instead of probInside.
                zValue = (criticalDiff - (m1 - m2)) / stdError + ncp
                If settings.UseNormal Then probOutside = SpecialFunctions2.NormalCdf(zValue) Else probOutside = SpecialFunctions2.InterpolateTabulated(zValue, df, ncp)
                probInside = 1 - probOutside
            Case Else
                zUpper = (upperCritical - (m1 - m2)) / stdError + ncp
                zLower = (lowerCritical - (m1 - m2)) / stdError + ncp
                ' Ordering the z values keeps cdfUpper - cdfLower from going negative when the
                ' limits arrive reversed.
                If zUpper < zLower Then
                    SpecialFunctions.SwapDoubleValues(zUpper, zLower)
                End If
                Dim cdfLower, cdfUpper As Double
                If settings.UseNormal Then
                    cdfLower = SpecialFunctions2.NormalCdf(zLower)
                    cdfUpper = SpecialFunctions2.NormalCdf(zUpper)
                Else
                    cdfLower = SpecialFunctions2.InterpolateTabulated(zLower, df, ncp)
                    cdfUpper = SpecialFunctions2.InterpolateTabulated(zUpper, df, ncp)
                End If
                probInside = cdfUpper - cdfLower
                probOutside = 1 - probInside
        End Select
    End Sub
    ''' <summary>
    ''' Maps alpha to a tail probability, then scales its quantile by stdError. With alpha 0.05,
    ''' AltHypothesis 1 uses 0.95, 2 uses 0.05, and any other value 0.025 for a two-sided region.
    ''' </summary>
    Public Sub ComputeLowerBound(ByRef alpha As Double, ByRef tailProb As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef df As Double, _
    ByRef criticalValue As Double, ByRef lowerBound As Double, ByRef upperBound As Double, ByRef sd1 As Double, ByRef sd2 As Double, ByRef stdError As Double, ByRef settings As PassStructures.ReportSettings)
        Select Case settings.AltHypothesis
            Case 1
                tailProb = 1 - alpha
            Case 2
                tailProb = alpha
            Case Else
                tailProb = alpha / 2
        End Select
        Dim quantile As Double
        If settings.UseNormal Then
            quantile = SpecialFunctions2.NormalQuantileIterative(tailProb)
        Else
            Dim var2Term, var1Term, varSum As Double
            If settings.EqualVariances Then
                ' Without UseNormal, df is overwritten here and returned to the caller.
                df = n1 + n2 - 2
            Else
                var1Term = sd1 * sd1 / n1
                var2Term = sd2 * sd2 / n2
                varSum = var1Term + var2Term
                df = (varSum / (var1Term * var1Term / (n1 + 1) + var2Term * var2Term / (n2 + 1))) * varSum - 2
            End If
            quantile = SpecialFunctions2.StudentTQuantile(tailProb, df)
        End If
        Select Case settings.AltHypothesis
            Case 1, 2
                criticalValue = quantile * stdError
            Case Else
                upperBound = quantile * stdError
                lowerBound = -quantile * stdError
                ' The 0.025 tail gives a negative quantile: with -1.96 and stdError 2, upperBound
                ' is -3.92 and lowerBound 3.92 until this swap restores their order.
                If lowerBound > upperBound Then
                    SpecialFunctions.SwapDoubleValues(lowerBound, upperBound)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Reads rows 1 to 8 of one column, resets the counters, and fills stdError and the critical
    ''' values that ComputeTwoStageBounds needs.
    ''' </summary>
    Public Sub InitializeParameters(ByRef iteration As Integer, ByRef errorFlag As Integer, ByRef column As Integer, ByRef result1 As Double, ByRef result2 As Double, ByRef mean1 As Double, _
    ByRef mean2 As Double, ByRef sd1 As Double, ByRef sd2 As Double, ByRef alpha As Double, ByRef power As Double, ByRef n1 As Double, ByRef n2 As Double, _
    ByRef inputTable As Double(,), ByRef sizeFactor As Double, ByRef stdError As Double, ByRef beta As Double, ByRef df As Double, ByRef criticalValue As Double, _
    ByRef lowerBound As Double, ByRef upperBound As Double, ByRef settings As PassStructures.ReportSettings)
        Dim tailProb As Double
        iteration = 0
        errorFlag = 0
        mean1 = inputTable(1, column)
        mean2 = inputTable(2, column)
        sd1 = inputTable(3, column)
        sd2 = inputTable(4, column)
        alpha = inputTable(5, column)
        power = inputTable(6, column)
        ' Sizes are scaled by sizeFactor, truncated, then clamped to at least 1, which keeps the
        ' 1/n terms finite.
        n1 = Fix(inputTable(7, column) * sizeFactor)
        If n1 < 1 Then n1 = 1
        If settings.N2FromRatio = 0 Then
            n2 = Fix(inputTable(8, column) * sizeFactor)
        Else
            ' In ratio mode n2 is n1 times row 8 rounded up: n1 10 with ratio 1.25 gives
            ' Int(-12.5) = -13, so n2 is 13.
            n2 = Math.Abs(Int(-n1 * inputTable(8, column)))
        End If
        If n2 < 1 Then n2 = 1
        If settings.EqualVariances Then
            stdError = sd1 * Math.Sqrt(1 / n1 + 1 / n2)
        Else
            stdError = Math.Sqrt(sd1 * sd1 / n1 + sd2 * sd2 / n2)
        End If
        beta = 1 - power
        ' stdError must be set before this call because the quantile is scaled by it.
        ComputeLowerBound(alpha, tailProb, n1, n2, df, criticalValue, lowerBound, upperBound, sd1, sd2, stdError, settings)
        result1 = AppGlobals.MinDoubleLimit
        result2 = AppGlobals.MinDoubleLimit
    End Sub
End Module
End Namespace
