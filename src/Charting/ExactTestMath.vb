' Computes the probability that a sample proportion lands within a margin of a given proportion,
' and loads one row of criteria for a search. The probability comes from exact binomial counts
' when there is no population size, and from a normal approximation with a finite population
' correction when there is one. Any invalid input yields the MinDoubleLimit sentinel instead of a
' probability.
Namespace Charting
    Module ExactTestMath
        Public Sub ComputeExactPValue(ByRef margin As Double, ByRef result As Double, ByRef sampleSize As Double, ByRef proportion As Double, ByRef settings As PassStructures.ReportSettings)
            Dim tolerance As Double = 0.00000000000001
            Dim correction As Double
            Dim invalid As Integer
            Dim lowerP As Double, upperP As Double, lowerProb As Double, upperProb As Double
            Dim lowerCount As Double, upperCount As Double, zScore As Double, area As Double

            lowerP = SpecialFunctions.AddExact(proportion, -margin)
            upperP = SpecialFunctions.AddExact(proportion, margin)
            invalid = 0
            ' The limits must stay strictly inside (0, 1) by the tolerance, and the sample needs
            ' more than one observation; otherwise the sentinel is returned.
            If lowerP <= tolerance Then invalid = 1
            If 1 - upperP <= tolerance Then invalid = 1
            If sampleSize <= 1 Then invalid = 1
            If invalid = 1 Then
                result = AppGlobals.MinDoubleLimit
                Exit Sub
            End If

            If settings.PopulationSize = 0 Then
                'Exact binomial probability between the limits
                upperCount = sampleSize * upperP
                ' Int floors the limits to whole counts: n = 100 with limits 0.4 and 0.6 gives
                ' counts 40 and 60.
                upperCount = Int(upperCount)
                lowerCount = sampleSize * lowerP
                lowerCount = Int(lowerCount)
                upperProb = TailProbability.RegularizedBeta(0, upperCount, sampleSize, proportion)
                lowerProb = TailProbability.RegularizedBeta(0, lowerCount, sampleSize, proportion)
                result = upperProb - lowerProb
            Else
                'Normal approximation with finite population correction
                correction = (settings.PopulationSize - sampleSize) / settings.PopulationSize
                If correction > 0 Then
                    ' Example: N = 1000 and n = 100 give a correction of 0.9, and p = 0.5 with a
                    ' margin of 0.05 gives z = 0.05 / sqrt(0.25 * 0.9 / 100) ≈ 1.054.
                    zScore = margin / Math.Sqrt(Math.Abs(proportion * (1 - proportion) * correction / sampleSize))
                    area = SpecialFunctions2.NormalCdf(zScore)
                    result = area + area - 1
                Else
                    ' A sample at least as large as the population leaves no positive correction.
                    result = AppGlobals.MinDoubleLimit
                End If
            End If
        End Sub

        Public Sub LoadCriteriaRow(ByRef finished As Integer, ByRef iteration As Integer, ByRef row As Integer, ByRef old1 As Double, ByRef old2 As Double,
                                   ByRef p0 As Double, ByRef p1 As Double, ByRef sampleSize As Double, ByRef alpha As Double, ByRef criteria As Double(,))
            finished = 0
            iteration = 0
            p0 = criteria(1, row)
            p1 = criteria(2, row)
            sampleSize = criteria(3, row)
            alpha = criteria(4, row)
            ' Sample size is held at 1 or more, and alpha at 0.0001 to 0.9999.
            If sampleSize < 1 Then sampleSize = 1
            If alpha >= 1 Then alpha = 0.9999
            If alpha <= 0 Then alpha = 0.0001
            old1 = AppGlobals.MinDoubleLimit
            old2 = AppGlobals.MinDoubleLimit
        End Sub

    End Module
End Namespace
