' Two-sample counterpart of the single-column chart arithmetic. LoadSecondStageRow reads means,
' two sigmas, alpha, power and two sample sizes from a table column, forms stdErr and calls
' ComputeSecondStageBounds for the critical limits. ComputeTwoSampleBounds then combines those
' limits and stdErr with a design code that selects the shift and degrees of freedom, producing
' prob and complement. All three branch on AltHypo and SigmasKnown, so limits and probabilities
' only line up when the same settings are passed throughout.
Namespace Charting
Module PassMatTwoStageMath

    Public Sub ComputeTwoSampleBounds(ByRef design As Integer, ByRef mean1 As Double, ByRef mean2 As Double, ByRef df As Double, _
                    ByRef n1 As Double, ByRef n2 As Double, ByRef shift As Double, ByRef sigma1 As Double, ByRef sigma2 As Double, _
                    ByRef testStat As Double, ByRef limit As Double, ByRef lowerLimit As Double, ByRef upperLimit As Double, _
                    ByRef stdErr As Double, ByRef prob As Double, ByRef complement As Double, ByRef lowerStat As Double, ByRef upperStat As Double, _
                    ByRef settings As SampleSizeTypes.PassMATtest2Type)
        Dim mubar1, mubar2 As Double

        mubar1 = mean1
        mubar2 = mean2

        'set minimum effect size
        If mubar1 - mubar2 = 0 Then
            ' Equal means are separated by Epsilon10 times the sigma sum so the shift is not
            ' exactly zero when a sigma is non-zero.
            mubar2 = mubar1 + AppGlobals.Epsilon10 * (sigma1 + sigma2)
        End If

        'set noncentrality
        Select Case design
            Case 1
                shift = 0
            Case 2
                shift = 0
            Case 3
                df = n1 + n2 - 2
                shift = (mubar1 - mubar2) / (sigma1 * Math.Sqrt(1 / n1 + 1 / n2))
            Case Else
                Dim fx0, fy0, fx, fy As Double
                fx0 = sigma1 * sigma1 / n1
                fy0 = sigma2 * sigma2 / n2
                fx = fx0 + fy0
                fy = Math.Sqrt(fx)
                shift = (mubar1 - mubar2) / fy
                ' df = fx^2 / (fx0^2/(n1+1) + fy0^2/(n2+1)) - 2; with both sigmas 1 and n1 = n2 =
                ' 10, fx0 = fy0 = 0.1, fx = 0.2, and df = 0.04/0.0018182 - 2 = 20.
                df = fx / (fx0 * fx0 / (n1 + 1) + fy0 * fy0 / (n2 + 1)) * fx - 2
        End Select

        ' Here case 1 stores the CDF as prob and case 2 as complement, the reverse of the
        ' single-column module. stdErr is divided with no fallback, so it must be non-zero.
        Select Case settings.AltHypo
            Case 1
                testStat = (limit - (mubar1 - mubar2)) / stdErr + shift
                If settings.SigmasKnown Then 'is z
                    prob = SpecialFunctions2.NormalCdf(testStat)
                Else
                    prob = SpecialFunctions2.InterpolateTabulated(testStat, df, shift)
                End If
                complement = 1 - prob
            Case 2
                testStat = (limit - (mubar1 - mubar2)) / stdErr + shift
                If settings.SigmasKnown Then
                    complement = SpecialFunctions2.NormalCdf(testStat)
                Else
                    complement = SpecialFunctions2.InterpolateTabulated(testStat, df, shift)
                End If
                prob = 1 - complement
            Case Else
                ' two-tailed test #
                upperStat = (upperLimit - (mubar1 - mubar2)) / stdErr + shift
                lowerStat = (lowerLimit - (mubar1 - mubar2)) / stdErr + shift
                ' Keeps upperStat at or above lowerStat so the CDF difference is not negative.
                If upperStat < lowerStat Then SpecialFunctions.SwapDoubleValues(upperStat, lowerStat)
                Dim lowerProb, upperProb As Double
                If settings.SigmasKnown Then
                    lowerProb = SpecialFunctions2.NormalCdf(lowerStat)
                    upperProb = SpecialFunctions2.NormalCdf(upperStat)
                Else
                    lowerProb = SpecialFunctions2.InterpolateTabulated(lowerStat, df, shift)
                    upperProb = SpecialFunctions2.InterpolateTabulated(upperStat, df, shift)
                End If
                prob = upperProb - lowerProb
                complement = 1 - prob
        End Select
    End Sub

    Public Sub ComputeSecondStageBounds(ByRef alpha As Double,
         ByRef quantileProb As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef df As Double, ByRef limit As Double,
         ByRef lowerLimit As Double, ByRef upperLimit As Double, ByRef sigma1 As Double, ByRef sigma2 As Double,
         ByRef stdErr As Double, ByRef settings As SampleSizeTypes.PassMATtest2Type)
        ' Case 1 takes 1 - alpha, case 2 alpha, and the two-sided case alpha / 2, matching the
        ' prob and complement split in ComputeTwoSampleBounds.
        Select Case settings.AltHypo
            Case 1
                quantileProb = 1 - alpha

            Case 2
                quantileProb = alpha

            Case Else
                'two-tailed test #
                quantileProb = alpha / 2
        End Select
        Dim hx, r1, r2 As Double
        Dim nu As Double
        If settings.SigmasKnown <> 0 Then
            nu = SpecialFunctions2.NormalQuantileIterative(quantileProb)
        Else
            ' df is written only when sigmas are unknown; the unequal case reuses the adjusted
            ' formula from ComputeTwoSampleBounds.
            If settings.SigmasEqual <> 0 Then
                df = n1 + n2 - 2 ' df
            Else
                r1 = sigma1 * sigma1 / n1
                r2 = sigma2 * sigma2 / n2
                hx = r1 + r2
                df = hx / (r1 * r1 / (n1 + 1) + r2 * r2 / (n2 + 1)) * hx - 2
            End If
            nu = PassPowerCalc.InverseCorrelation(quantileProb,
                df)
        End If
        Select Case settings.AltHypo
            Case 1, 2
                limit = nu * stdErr
            Case Else
                upperLimit = nu * stdErr
                lowerLimit = -nu * stdErr
                ' If nu is negative the signed limits come out reversed, and the swap puts them
                ' back in order.
                If lowerLimit > upperLimit Then SpecialFunctions.SwapDoubleValues(lowerLimit, upperLimit)

        End Select
    End Sub

    Public Sub LoadSecondStageRow(ByRef startIndex As Integer, ByRef endIndex As Integer, ByRef column As Integer, ByRef result1 As Double,
        ByRef result2 As Double, ByRef mean1 As Double, ByRef mean2 As Double, ByRef sigma1 As Double, ByRef sigma2 As Double,
        ByRef alpha As Double, ByRef power As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef table(,) As Double, ByRef nScale As Double,
        ByRef stdErr As Double, ByRef beta As Double, ByRef df As Double, ByRef limit As Double, ByRef lowerLimit As Double, ByRef upperLimit As Double, ByRef settings As SampleSizeTypes.PassMATtest2Type)

        Dim quantileProb As Double
        startIndex = 0
        endIndex = 0
        ' Rows 1 to 8 of the column hold mean1, mean2, sigma1, sigma2, alpha, power, n1, and
        ' either n2 or an n2-to-n1 ratio.
        mean1 = table(1, column)
        mean2 = table(2, column)
        sigma1 = table(3, column)
        sigma2 = table(4, column)
        alpha = table(5, column)
        power = table(6, column)
        n1 = Fix(table(7, column) * nScale)
        If n1 < 1 Then n1 = 1
        If settings.UseR = 0 Then
            n2 = Fix(table(8, column) * nScale)
        Else
            ' With UseR set, row 8 is a ratio, and |Int(-n1*r)| rounds n1*r up with no further
            ' nScale: n1 = 12, r = 1.1 gives Int(-13.2) = -14, so n2 = 14.
            n2 = Math.Abs(Int(-n1 * table(8, column)))
        End If
        If n2 < 1 Then n2 = 1
        ' With equal sigmas only sigma1 enters the pooled standard error. stdErr must be set
        ' before ComputeSecondStageBounds scales the critical value by it.
        If settings.SigmasEqual Then
            stdErr = sigma1 * Math.Sqrt(1 / n1 + 1 / n2)
        Else
            stdErr = Math.Sqrt(sigma1 * sigma1 / n1 + sigma2 * sigma2 / n2)
        End If

        beta = 1 - power
        ComputeSecondStageBounds(alpha, quantileProb, n1, n2, df, limit,
            lowerLimit, upperLimit, sigma1,
            sigma2, stdErr, settings)

        result1 = AppGlobals.MinDoubleLimit
        result2 = AppGlobals.MinDoubleLimit
    End Sub

End Module
End Namespace
