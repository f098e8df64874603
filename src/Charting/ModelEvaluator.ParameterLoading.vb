' Loads one column of a parameter table into the evaluator's working variables. It then derives
' the sample size, standard error and beta, and calls ComputeProjection to fill the critical value
' or bounds. Rows 1 to 6 of parameters hold mean1, mean2, stdDev, alpha, power and the base sample
' size, in that order.
Namespace Charting
Partial Module ModelEvaluator
    Sub LoadModelParameters _
    (ByRef errorCode As Integer, _
     ByRef stepCount As Integer, _
     ByRef column As Integer, _
     ByRef result1 As Double, _
     ByRef result2 As Double, _
     ByRef mean1 As Double, _
     ByRef mean2 As Double, _
     ByRef stdDev As Double, _
     ByRef alpha As Double, _
     ByRef power As Double, _
     ByRef sampleSize As Double, _
     ByRef parameters(,) As Double, _
     ByRef sampleFactor As Double, _
     ByRef standardError As Double, _
     ByRef beta As Double, _
     ByRef degreesOfFreedom As Double, _
     ByRef criticalValue As Double, _
     ByRef lowerBound As Double, _
     ByRef upperBound As Double, _
     ByRef settings As PassStructures.ReportSettings)

        Dim tailProbability As Double

        errorCode = 0
        stepCount = 0
        mean1 = parameters(1, column)
        mean2 = parameters(2, column)
        stdDev = parameters(3, column)
        alpha = parameters(4, column)
        power = parameters(5, column)
        ' The scaled size is truncated toward zero; for example, 10.7 with sampleFactor 1 gives
        ' 10.
        sampleSize = Fix(parameters(6, column) * sampleFactor)


        ' Clamping to 1 keeps Sqrt(1/sampleSize) finite; a scaled size of 0.4 truncates to 0 and
        ' becomes 1.
        If sampleSize < 1.0# Then
            sampleSize = 1.0#
        End If

        standardError = ComputeRatio(stdDev, sampleSize, settings.PopulationSize) * System.Math.Sqrt(1.0# / sampleSize)
        beta = 1.0# - power


        ' tailProbability is local, so only the values ComputeProjection writes through the other
        ' arguments reach the caller.
        ComputeProjection(alpha, tailProbability, sampleSize, degreesOfFreedom, criticalValue, lowerBound, upperBound, standardError, settings)

        result1 = AppGlobals.MinDoubleLimit
        result2 = AppGlobals.MinDoubleLimit
    End Sub
End Module
End Namespace
