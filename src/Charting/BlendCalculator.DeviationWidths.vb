' Computes interval widths and tail probabilities from a sample size, a standard deviation or
' variance, and a confidence or precision level, using quantile and CDF routines from
' SpecialFunctions2. Each routine writes its answer into the ByRef result argument rather than
' returning it. Most routines use inputs.Factor to choose a form: 0 splits the tail area over both
' sides, 1 and other values give one-sided forms. The D and E routines first compute the same
' width as B and C, then scale it by a factor derived from power. ExtractMatrixParameters unpacks
' one column of a parameter array into separate variables.
Namespace Charting
Partial Module BlendCalculator

    ''' <summary>
    ''' Gives a mean-type half width of quantile times ratio over the square root of n. With
    ''' inputs.Start 0 the quantile comes from Student t with n-1 degrees of freedom, and otherwise
    ''' from the normal distribution. For example, a quantile of 1.96, a ratio of 10 and n of 25
    ''' give 1.96*10/5 = 3.92.
    ''' </summary>
    Public Sub CalculateCoefficientA(ByRef result As Double, ByRef confidence As Double, ByRef n As Double, ByRef sd As Double, ByRef inputs As Inputs)
        Dim df As Double, ratio As Double, quantile As Double

        Select Case inputs.Start
            Case 0
                df = n - 1
                ratio = ModelEvaluator.ComputeRatio(sd, n, inputs.Ratio)
                Select Case inputs.Factor
                    Case 0
                        ' In the two-sided case the tail is halved, so confidence 0.95 asks for
                        ' the 0.975 quantile.
                        quantile = SpecialFunctions2.StudentTQuantile(1 - (1 - confidence) / 2, df)
                    Case Else
                        quantile = SpecialFunctions2.StudentTQuantile(confidence, df)
                End Select
            ' df is left unset on this branch because the normal quantile takes no degrees of
            ' freedom.
            Case Else
                ratio = ModelEvaluator.ComputeRatio(sd, n, inputs.Ratio)
                Select Case inputs.Factor
                    Case 0
                        quantile = SpecialFunctions2.NormalQuantileIterative(1 - (1 - confidence) / 2)
                    Case Else
                        quantile = SpecialFunctions2.NormalQuantileIterative(confidence)
                End Select
        End Select

        result = quantile * ratio / System.Math.Sqrt(n)
    End Sub

    ''' <summary>
    ''' Works on the chi-square interval for a standard deviation, whose limits are s*sqrt(df/chi)
    ''' at the two tail quantiles. Factor 0 gives the distance from the lower limit to the upper
    ''' limit. Factor 1 gives the upper limit minus s, and other values give s minus the lower
    ''' limit.
    ''' </summary>
    Public Sub CalculateCoefficientB(ByRef result As Double, ByRef confidence As Double, ByRef n As Double, ByRef sd As Double, ByRef inputs As Inputs)
        Dim df As Double = n - 1
        Dim s As Double = sd
        Dim chiOne As Double, chiUpper As Double, chiLower As Double

        Select Case inputs.Factor
            Case 0
                chiUpper = SpecialFunctions2.ChiSquareQuantile(1 - (1 - confidence) / 2, df)
                chiLower = SpecialFunctions2.ChiSquareQuantile((1 - confidence) / 2, df)
                ' For example, with s = 2 and df = 9, the chi-square quantiles are about 2.70 and
                ' 19.02, so the result is 2*3*(0.609-0.229), or about 2.28.
                result = s * System.Math.Sqrt(df) * (1 / System.Math.Sqrt(chiLower) - 1 / System.Math.Sqrt(chiUpper))
            Case 1
                ' The small lower-tail quantile at 1-confidence yields the upper limit, which is
                ' why s is subtracted after it.
                chiOne = SpecialFunctions2.ChiSquareQuantile(1 - confidence, df)
                result = s * System.Math.Sqrt(df) * (1 / System.Math.Sqrt(chiOne)) - s
            Case Else
                chiOne = SpecialFunctions2.ChiSquareQuantile(confidence, df)
                result = s - s * System.Math.Sqrt(df) * (1 / System.Math.Sqrt(chiOne))
        End Select
    End Sub

    ''' <summary>
    ''' Uses the same three forms as CalculateCoefficientB but for a variance, with limits v*df/chi,
    ''' so no square roots are taken.
    ''' </summary>
    Public Sub CalculateCoefficientC(ByRef result As Double, ByRef confidence As Double, ByRef n As Double, ByRef variance As Double, ByRef inputs As Inputs)
        Dim df As Double = n - 1
        Dim v As Double = variance
        Dim chiOne As Double, chiUpper As Double, chiLower As Double

        Select Case inputs.Factor
            Case 0
                chiUpper = SpecialFunctions2.ChiSquareQuantile(1 - (1 - confidence) / 2, df)
                chiLower = SpecialFunctions2.ChiSquareQuantile((1 - confidence) / 2, df)
                result = v * df * (1 / chiLower - 1 / chiUpper)
            Case 1
                chiOne = SpecialFunctions2.ChiSquareQuantile(1 - confidence, df)
                result = v * df * (1 / chiOne) - v
            Case Else
                chiOne = SpecialFunctions2.ChiSquareQuantile(confidence, df)
                result = v - v * df * (1 / chiOne)
        End Select
    End Sub

    ''' <summary>
    ''' Computes the width from CalculateCoefficientB and then scales it by a factor that depends on
    ''' power.
    ''' </summary>
    Public Sub CalculateCoefficientD(ByRef result As Double, ByRef confidence As Double, ByRef n As Double, ByRef sd As Double, ByRef power As Double, ByRef inputs As Inputs)
        Dim df As Double = n - 1
        Dim s As Double = sd
        Dim chiOne As Double, chiUpper As Double, chiLower As Double

        Select Case inputs.Factor
            Case 0
                chiUpper = SpecialFunctions2.ChiSquareQuantile(1 - (1 - confidence) / 2, df)
                chiLower = SpecialFunctions2.ChiSquareQuantile((1 - confidence) / 2, df)
                result = s * System.Math.Sqrt(df) * (1 / System.Math.Sqrt(chiLower) - 1 / System.Math.Sqrt(chiUpper))
            Case 1
                chiOne = SpecialFunctions2.ChiSquareQuantile(1 - confidence, df)
                result = s * System.Math.Sqrt(df) * (1 / System.Math.Sqrt(chiOne)) - s
            Case Else
                chiOne = SpecialFunctions2.ChiSquareQuantile(confidence, df)
                result = s - s * System.Math.Sqrt(df) * (1 / System.Math.Sqrt(chiOne))
        End Select

        ' Sequence 0 takes its factor from SolveInverseRatio with Weight-1 as an extra
        ' degrees-of-freedom argument. Other values use the chi-square quantile at power divided
        ' by df. The square root keeps the factor on the standard-deviation scale.
        Select Case inputs.Sequence
            Case 0
                result = result * System.Math.Sqrt(SpecialFunctions2.SolveInverseRatio(power, df, inputs.Weight - 1))
            Case Else
                result = result * System.Math.Sqrt(SpecialFunctions2.ChiSquareQuantile(power, df) / df)
        End Select
    End Sub

    ''' <summary>
    ''' Mirrors CalculateCoefficientD on the variance scale, so the power factor is applied without
    ''' a square root.
    ''' </summary>
    Public Sub CalculateCoefficientE(ByRef result As Double, ByRef confidence As Double, ByRef n As Double, ByRef variance As Double, ByRef power As Double, ByRef inputs As Inputs)
        Dim df As Double = n - 1
        Dim v As Double = variance
        Dim chiOne As Double, chiUpper As Double, chiLower As Double

        Select Case inputs.Factor
            Case 0
                chiUpper = SpecialFunctions2.ChiSquareQuantile(1 - (1 - confidence) / 2, df)
                chiLower = SpecialFunctions2.ChiSquareQuantile((1 - confidence) / 2, df)
                result = v * df * (1 / chiLower - 1 / chiUpper)
            Case 1
                chiOne = SpecialFunctions2.ChiSquareQuantile(1 - confidence, df)
                result = v * df * (1 / chiOne) - v
            Case Else
                chiOne = SpecialFunctions2.ChiSquareQuantile(confidence, df)
                result = v - v * df * (1 / chiOne)
        End Select

        Select Case inputs.Sequence
            Case 0
                result = result * SpecialFunctions2.SolveInverseRatio(power, df, inputs.Weight - 1)
            Case Else
                result = result * SpecialFunctions2.ChiSquareQuantile(power, df) / df
        End Select
    End Sub

    ''' <summary>
    ''' Gives the chance that a sample standard deviation strays from the true one by more than the
    ''' relative precision, using df*(1±p)^2 as chi-square cut-offs. For example, with df = 9 and p
    ''' = 0.5 the cut-offs are 20.25 and 2.25. Factor 0 adds the areas above the upper cut-off and
    ''' below the lower one.
    ''' </summary>
    Public Sub CalculateProbabilityStdDev(ByRef result As Double, ByRef precision As Double, ByRef n As Double, ByRef sd As Double, ByRef inputs As Inputs)
        Dim df As Double = n - 1
        Dim upperArea As Double, lowerArea As Double

        Select Case inputs.Factor
            Case 0
                upperArea = 1 - SpecialFunctions2.ChiSquareCdf(df * (1 + precision) * (1 + precision), df)
                lowerArea = SpecialFunctions2.ChiSquareCdf(df * (1 - precision) * (1 - precision), df)
                result = upperArea + lowerArea
            Case 1
                result = 1 - SpecialFunctions2.ChiSquareCdf(df * (1 + precision) * (1 + precision), df)
            Case Else
                result = SpecialFunctions2.ChiSquareCdf(df * (1 - precision) * (1 - precision), df)
        End Select
    End Sub

    ''' <summary>
    ''' Gives the variance form of CalculateProbabilityStdDev, so its cut-offs are df*(1±p) without
    ''' squaring: df = 9 and p = 0.5 give 13.5 and 4.5.
    ''' </summary>
    Public Sub CalculateProbabilityVariance(ByRef result As Double, ByRef precision As Double, ByRef n As Double, ByRef variance As Double, ByRef inputs As Inputs)
        Dim df As Double = n - 1
        Dim upperArea As Double, lowerArea As Double

        Select Case inputs.Factor
            Case 0
                upperArea = 1 - SpecialFunctions2.ChiSquareCdf(df * (1 + precision), df)
                lowerArea = SpecialFunctions2.ChiSquareCdf(df * (1 - precision), df)
                result = upperArea + lowerArea
            Case 1
                result = 1 - SpecialFunctions2.ChiSquareCdf(df * (1 + precision), df)
            Case Else
                result = SpecialFunctions2.ChiSquareCdf(df * (1 - precision), df)
        End Select
    End Sub

    ''' <summary>
    ''' Copies rows 1 to 5 of column n from ptarray into mean, s2, cr, ta and tb. It resets idf and
    ''' ia to zero and sets alpha and beta to AppGlobals.MinDoubleLimit.
    ''' </summary>
    Public Sub ExtractMatrixParameters(ByRef idf As Integer, ByRef ia As Integer, ByRef n As Integer, ByRef alpha As Double, ByRef beta As Double, ByRef mean As Double, ByRef s2 As Double, ByRef cr As Double, ByRef ta As Double, ByRef tb As Double, ByRef ptarray(,) As Double)


        idf = 0
        ia = 0


        mean = ptarray(1, n)
        s2 = ptarray(2, n)
        cr = ptarray(3, n)
        ta = ptarray(4, n)
        tb = ptarray(5, n)

        ' cr is kept at 1 or above, so any later use of it never sees a value below 1.
        If cr < 1 Then cr = 1
        alpha = AppGlobals.MinDoubleLimit
        beta = AppGlobals.MinDoubleLimit


    End Sub

End Module
End Namespace
