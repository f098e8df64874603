' Scales value by the finite-population correction sqrt(1 - sampleSize/populationSize). A
' populationSize of 0 returns value unchanged, and one not above sampleSize returns 0. For
' example, inputs 2, 25 and 100 give 2·sqrt(0.75) ≈ 1.732.
Namespace Charting
Partial Module ModelEvaluator
    Function ComputeRatio _
    (ByRef value As Double, _
     ByRef sampleSize As Double, _
     ByRef populationSize As Double) _
    As Double

        Dim result As Double


        If populationSize = 0.0# Then
            result = value
            GoTo L002d
        End If

        If populationSize > sampleSize Then
            result = value * System.Math.Sqrt(1.0# - sampleSize / populationSize)
            GoTo L002d
        End If

        result = 0.0#

L002d:
        ComputeRatio = result
    End Function
End Module
End Namespace
