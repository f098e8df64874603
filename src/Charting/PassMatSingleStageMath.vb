' Computes, for one column of a parameter table, a critical limit or limits and the resulting tail
' probability. LoadTableRow reads the column, derives the sample size and standard error, then
' calls ComputeEffectBounds to set the limits. ComputeConfidenceBounds turns those limits, the
' means and stdErr into prob and its complement, using NormalCdf when sigmas are known and
' InterpolateTabulated otherwise. Both steps branch on AltHypo, so they must be called with the
' same settings. ComputeProbability shares no state with the rest.
Namespace Charting
Module PassMatSingleStageMath

    ''' <summary>
    ''' Maps f from SolveInverseRatio, with j1 = 2k and j2 = 2(n - k + 1), through j1*f/(j1*f + j2),
    ''' which lies in [0, 1) for non-negative f; n = 10, k = 3 gives degrees 6 and 16, and f = 2
    ''' gives 12/28, about 0.43.
    ''' </summary>
    Public Sub ComputeProbability(ByRef level As Double, ByRef n As Double, ByRef k As Double, ByRef result As Double)
        Dim j1, j2, fPDF As Double
        j1 = 2 * k
        j2 = 2 * (n - k + 1)
        fPDF = SpecialFunctions2.SolveInverseRatio(level,
            j1, j2)
        result = (j1)*fPDF/(j1*fPDF + j2)
    End Sub

    Public Sub ComputeConfidenceBounds(ByRef mean1 As Double, ByRef mean2 As Double, ByRef df As Double, _
            ByRef n As Double, ByRef shift As Double, ByRef sigma As Double, ByRef testStat As Double, ByRef limit As Double, _
            ByRef lowerLimit As Double, ByRef upperLimit As Double, ByRef stdErr As Double, ByRef prob As Double, ByRef complement As Double, _
            ByRef lowerStat As Double, ByRef upperStat As Double, ByRef settings As SampleSizeTypes.PassMATtest2Type)

        Dim mubar1, mubar2, ratio As Double

        mubar1 = mean1
        mubar2 = mean2
        ' Equal means are nudged apart so the difference, and the shift built from it, is not
        ' exactly zero when sigma is non-zero.
        If mubar1 - mubar2 = 0 Then
            mubar2 = mubar1 + 1.0E-8 * sigma
        End If
        If settings.SigmasKnown = 0 Then
            df = n - 1
            ratio = ModelEvaluator.ComputeRatio(sigma, n, settings.PopN)
            ' A non-positive ratio falls back to dividing the difference by sqrt(n) and
            ' multiplying by 100.
            If ratio > 0 Then
                shift = (mubar1 - mubar2) / (ratio * Math.Sqrt(1 / n))
            Else
                shift = (mubar1 - mubar2) / Math.Sqrt(n)*100
            End If
        Else
            shift = 0
        End If

        ' Cases 1 and 2 build the same testStat but store the CDF in opposite outputs: case 2 as
        ' prob, case 1 as complement. A stdErr that is not positive is replaced by a factor of
        ' 1000 instead of a division.
        Select Case settings.AltHypo
            Case 2
                If stdErr > 0 Then testStat = (limit - (mubar1 - mubar2)) / stdErr + shift Else testStat = (limit - (mubar1 - mubar2)) * 1000 + shift
                If settings.SigmasKnown Then 'z
                    prob = SpecialFunctions2.NormalCdf(testStat)
                Else
                    prob = SpecialFunctions2.InterpolateTabulated(testStat, df, shift)
                End If
                complement = 1 - prob
            Case 1
                If stdErr > 0 Then testStat = (limit - (mubar1 - mubar2)) / stdErr + shift Else testStat = (limit - (mubar1 - mubar2)) * 1000 + shift
                If settings.SigmasKnown Then
                    complement = SpecialFunctions2.NormalCdf(testStat)
                Else
                    complement = SpecialFunctions2.InterpolateTabulated(testStat, df, shift)
                End If
                prob = 1 - complement
            Case Else
                If stdErr > 0 Then
                    upperStat = (upperLimit - (mubar1 - mubar2)) / stdErr + shift
                    lowerStat = (lowerLimit - (mubar1 - mubar2)) / stdErr + shift
                Else
                    upperStat = (upperLimit - (mubar1 - mubar2)) * 1000 + shift
                    lowerStat = (lowerLimit - (mubar1 - mubar2)) * 1000 + shift
                End If
                ' Keeps upperStat at or above lowerStat so the CDF difference is not negative.
                If upperStat < lowerStat Then SpecialFunctions.SwapDoubleValues(upperStat, lowerStat)
                Dim Tlower, Tupper As Double
                If settings.SigmasKnown Then
                    Tlower = SpecialFunctions2.NormalCdf(lowerStat)
                    Tupper = SpecialFunctions2.NormalCdf(upperStat)
                Else
                    Tlower = SpecialFunctions2.InterpolateTabulated(lowerStat, df, shift)
                    Tupper = SpecialFunctions2.InterpolateTabulated(upperStat, df, shift)
                End If
                prob = Tupper - Tlower
                complement = 1 - prob
        End Select
    End Sub

    Public Sub ComputeEffectBounds(ByRef alpha As Double, ByRef quantileProb As Double, ByRef n As Double, ByRef df As Double, ByRef limit As Double, ByRef lowerLimit As Double, _
                        ByRef upperLimit As Double, ByRef stdErr As Double, ByRef settings As SampleSizeTypes.PassMATtest2Type)

        Dim nu As Double

        Select Case settings.AltHypo
            Case 2
                ' Case 2 takes the upper tail 1 - alpha, case 1 alpha, and the two-sided case
                ' splits alpha, so 0.05 becomes 0.025.
                quantileProb = 1 - alpha
            Case 1
                quantileProb = alpha
            Case Else
                quantileProb = alpha / 2
        End Select
        If settings.SigmasKnown <> 0 Then
            nu = SpecialFunctions2.NormalQuantileIterative(quantileProb)
        Else
            ' df is written only here; with known sigmas the caller's df passes through.
            df = n - 1
            nu = SpecialFunctions2.StudentTQuantile(quantileProb,
      df)
        End If
        Select Case settings.AltHypo
            Case 1, 2
                limit = nu * stdErr
            Case Else
                upperLimit = nu * stdErr
                lowerLimit = -nu * stdErr
                ' If nu is negative the signed limits come out reversed, e.g. nu = -2, stdErr =
                ' 0.5 gives upper -1 and lower 1, and the swap restores order.
                If lowerLimit > upperLimit Then SpecialFunctions.SwapDoubleValues(lowerLimit, upperLimit)
        End Select
    End Sub

    Public Sub LoadTableRow(ByRef startIndex As Integer, ByRef endIndex As Integer, ByRef column As Integer, _
        ByRef result1 As Double, ByRef result2 As Double, ByRef mean1 As Double, ByRef mean2 As Double, ByRef sigma As Double, _
        ByRef alpha As Double, ByRef power As Double, ByRef n As Double, ByRef table(,) As Double, ByRef nScale As Double, _
        ByRef stdErr As Double, ByRef beta As Double, ByRef df As Double, ByRef limit As Double, ByRef lowerLimit As Double, _
        ByRef upperLimit As Double, ByRef settings As SampleSizeTypes.PassMATtest2Type)

        Dim quantileProb As Double

        ' Rows 1 to 6 of the column hold mean1, mean2, sigma, alpha, power and the base sample
        ' size.
        startIndex = 0
        endIndex = 0

        mean1 = table(1, column)
        mean2 = table(2, column)
        sigma = table(3, column)
        alpha = table(4, column)
        power = table(5, column)
        ' Scales and truncates toward zero, then clamps to 1 so the 1/n terms stay finite: 25 *
        ' 0.5 gives 12, and 0.4 gives 1.
        n = Fix(table(6, column) * nScale)
        If n < 1 Then n = 1
        ' stdErr must be set before ComputeEffectBounds, which multiplies the critical value by
        ' it.
        stdErr = ModelEvaluator.ComputeRatio(sigma, n, settings.PopN) * Math.Sqrt(1 / n)
        beta = 1 - power
        ComputeEffectBounds(alpha, quantileProb, n, df, limit, lowerLimit,
            upperLimit, stdErr, settings)
        result1 = AppGlobals.MinDoubleLimit
        result2 = AppGlobals.MinDoubleLimit
    End Sub

End Module
End Namespace
