' Computes a probability and its complement for one evaluation step from two means, a standard
' deviation and a sample size. A noncentrality shift is built first: on the t path it comes from
' the mean difference, and on the normal path it is zero. Each margin is then turned into a
' standardized statistic and passed either to the normal CDF or to tabulated interpolation keyed
' by degrees of freedom and noncentrality. settings.Alternative selects whether probability is the
' CDF value (2), its complement (1), or the mass between lowerMargin and upperMargin (any other
' value).
Namespace Charting
Partial Module ModelEvaluator
    Sub ComputeStep _
    (ByRef mean1 As Double, _
     ByRef mean2 As Double, _
     ByRef degreesOfFreedom As Double, _
     ByRef sampleSize As Double, _
     ByRef noncentrality As Double, _
     ByRef stdDev As Double, _
     ByRef testStatistic As Double, _
     ByRef margin As Double, _
     ByRef lowerMargin As Double, _
     ByRef upperMargin As Double, _
     ByRef scale As Double, _
     ByRef probability As Double, _
     ByRef complement As Double, _
     ByRef lowerLimit As Double, _
     ByRef upperLimit As Double, _
     ByRef settings As PassStructures.ReportSettings)

        Dim ratio As Double
        Dim plcU As Double
        Dim plcV As Double


        ' Working copies leave mean1 and mean2 untouched. Equal means get an offset of 1e-8·stdDev
        ' so the difference is not exactly zero; when stdDev is 0 the difference stays zero.
        plcU = mean1
        plcV = mean2
        If plcU - plcV = 0.0# Then
            plcV = plcU + 0.00000001 * stdDev
        End If

        Select Case settings.UseNormal

            ' Case 0 is UseNormal = False. For example, a mean difference of 1 with stdDev 2,
            ' sampleSize 16 and PopulationSize 0 gives ratio 2 and noncentrality 1 / (2 · 0.25) =
            ' 2.
            Case 0
                degreesOfFreedom = sampleSize - 1.0#
                ratio = ComputeRatio(stdDev, sampleSize, settings.PopulationSize)
                If ratio > 0.0# Then
                    noncentrality = (plcU - plcV) / (ratio * System.Math.Sqrt(1.0# / sampleSize))
                Else
                    noncentrality = (plcU - plcV) / System.Math.Sqrt(sampleSize) * 100.0#
                End If

            Case Else
                noncentrality = 0.0#

        End Select

        Select Case settings.Alternative

            Case 2

                ' A non-positive scale replaces the division with a fixed multiplier of 1000.
                If scale > 0.0# Then
                    testStatistic = (margin - (plcU - plcV)) / scale + noncentrality
                Else
                    testStatistic = (margin - (plcU - plcV)) * 1000.0# + noncentrality
                End If


                ' For alternative 2, probability is the CDF at the statistic and complement is
                ' what remains; case 1 below assigns the two the other way round.
                If settings.UseNormal Then
                    probability = SpecialFunctions2.NormalCdf(testStatistic)
                Else
                    probability = SpecialFunctions2.InterpolateTabulated(testStatistic, degreesOfFreedom, noncentrality)
                End If

                complement = 1.0# - probability

            Case 1

                If scale > 0.0# Then
                    testStatistic = (margin - (plcU - plcV)) / scale + noncentrality
                Else
                    testStatistic = (margin - (plcU - plcV)) * 1000.0# + noncentrality
                End If


                If settings.UseNormal Then
                    complement = SpecialFunctions2.NormalCdf(testStatistic)
                Else
                    complement = SpecialFunctions2.InterpolateTabulated(testStatistic, degreesOfFreedom, noncentrality)
                End If

                probability = 1.0# - complement

            Case Else
                If scale > 0.0# Then
                    upperLimit = (upperMargin - (plcU - plcV)) / scale + noncentrality
                    lowerLimit = (lowerMargin - (plcU - plcV)) / scale + noncentrality
                Else
                    upperLimit = (upperMargin - (plcU - plcV)) * 1000.0# + noncentrality
                    lowerLimit = (lowerMargin - (plcU - plcV)) * 1000.0# + noncentrality
                End If


                ' Ordering the limits keeps toP - fromP non-negative whenever the CDF is
                ' non-decreasing.
                If upperLimit < lowerLimit Then
                    SpecialFunctions.SwapDoubleValues(upperLimit, lowerLimit)
                End If


                Dim fromP As Double
                Dim toP As Double
                If settings.UseNormal Then
                    fromP = SpecialFunctions2.NormalCdf(lowerLimit)
                    toP = SpecialFunctions2.NormalCdf(upperLimit)
                Else
                    fromP = SpecialFunctions2.InterpolateTabulated(lowerLimit, degreesOfFreedom, noncentrality)
                    toP = SpecialFunctions2.InterpolateTabulated(upperLimit, degreesOfFreedom, noncentrality)
                End If

                probability = toP - fromP
                complement = 1.0# - probability

        End Select
    End Sub
End Module
End Namespace
