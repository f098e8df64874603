' Turns a significance level into a critical distance from zero. It picks a tail probability from
' settings.Alternative, takes a normal or Student t quantile for it, and scales that quantile by
' standardError. Alternatives 1 and 2 produce a single criticalValue, and any other value splits
' alpha in half and produces a symmetric lowerBound/upperBound pair.
Namespace Charting
Partial Module ModelEvaluator
    Sub ComputeProjection _
    (ByRef alpha As Double, _
     ByRef tailProbability As Double, _
     ByRef sampleSize As Double, _
     ByRef degreesOfFreedom As Double, _
     ByRef criticalValue As Double, _
     ByRef lowerBound As Double, _
     ByRef upperBound As Double, _
     ByRef standardError As Double, _
     ByRef settings As PassStructures.ReportSettings)

        Dim quantile As Double


        Select Case settings.Alternative

            Case 1
                tailProbability = alpha
            Case 2
                tailProbability = 1.0# - alpha

            Case Else
                tailProbability = alpha / 2.0#
        End Select


        If settings.UseNormal Then
            quantile = SpecialFunctions2.NormalQuantileIterative(tailProbability)
        Else
            ' degreesOfFreedom is written only on this branch; when UseNormal is set, the caller's
            ' value is left as it was.
            degreesOfFreedom = sampleSize - 1.0#
            quantile = SpecialFunctions2.StudentTQuantile(tailProbability, degreesOfFreedom)
        End If


        Select Case settings.Alternative

            Case 1, 2
                criticalValue = quantile * standardError
            Case Else
                upperBound = quantile * standardError
                lowerBound = -quantile * standardError
                ' A negative quantile makes the raw lowerBound exceed upperBound, so this swap
                ' keeps lowerBound ≤ upperBound.
                If lowerBound > upperBound Then
                    SpecialFunctions.SwapDoubleValues(lowerBound, upperBound)
                End If
        End Select
    End Sub
End Module
End Namespace
