' Computes areas under a binormal curve limited to the range fpr1 to fpr2, recovers the alpha that
' gives a chosen area, and derives standard deviations for one area or for the difference of two.
' SolveIntegralWithPanel turns an area into alpha. ComputeGaussianMoments takes that alpha to the
' derivatives of the area with respect to alpha and beta and to a variance, and
' ComputeNormalTailTerms supplies its endpoint terms. MapQuantileToSegment and
' InterpolateInverseSegment rescale an area between the 0.5-to-1 scale and the range's own scale.
' dataType 0 skips the alpha and beta path and uses closed forms in the area alone.
Namespace Charting
Module SpecialFunctions3


    Public Function EstimateBoundaryRoot(ByRef alpha As Double, ByRef beta As Double, ByRef fpr1 As Double, ByRef fpr2 As Double) As Double
        Dim params As PassStructures.SampleParams
        Dim area As Double
        ' The full interval 0 to 1 has the closed form Phi(alpha / Sqrt(1 + beta^2)), so no integration
        ' is needed.
        If (fpr1 <= 0 And fpr2 >= 1) Then
            area = alpha / Math.Sqrt(1 + beta * beta)

            Return SpecialFunctions2.NormalCdf(area)
        End If

        params.RelTolerance = 0.00000000001
        params.MaxLevels = 14
        params.Alpha = alpha
        params.Beta = beta
        params.DensityType = 2
        ' Endpoints at or beyond 0 or 1 are set to -7 or 7 on the quantile scale, because the
        ' quantile there would not be finite.
        If fpr1 <= 0 Then
            params.Low = -7
        ElseIf fpr1 >= 1 Then
            params.Low = 7
        Else
            params.Low = SpecialFunctions2.NormalQuantileIterative(fpr1)
        End If
        If fpr2 <= 0 Then
            params.High = -7
        ElseIf fpr2 >= 1 Then
            params.High = 7
        Else
            params.High = SpecialFunctions2.NormalQuantileIterative(fpr2)
        End If
        ' The quantile rises with its argument, so High < Low happens only when fpr2 < fpr1. The
        ' swap lets the integral always run from the lower limit to the upper one.
        If params.High < params.Low Then
            SpecialFunctions.SwapDoubleRefs(params.Low, params.High)
        End If

        ' Equal limits give zero without integrating. Examples are fpr1 = fpr2, or both endpoints
        ' at or below 0, which both become -7.
        If params.Low = params.High Then
            area = 0.0#
        Else
            area = ExactOddsMath.IntegrateDensity(params)

        End If
        Return area

    End Function
    ''' <summary>
    ''' Inverse of MapQuantileToSegment under the same maxArea &gt; 0 and minArea &lt; maxArea test, and the identity
    ''' otherwise.
    ''' </summary>
    Public Function InterpolateInverseSegment(ByRef area As Double, ByRef fpr1 As Double, ByRef fpr2 As Double) As Double

        Dim minArea, maxArea As Double
        maxArea = fpr2 - fpr1
        ' Solves MapQuantileToSegment's line for area. With fpr1 = 0.2 and fpr2 = 0.6, an input of
        ' 0.16 gives (1 + 0)/2 = 0.5, and an input of 0.4 gives (1 + 1)/2 = 1.
        If maxArea > 0 Then
            minArea = maxArea * (fpr1 + fpr2) / 2
            If minArea < maxArea Then
                Return (1 + (area - minArea) / (maxArea - minArea)) / 2
            Else
                Return area
            End If
        Else
            Return area
        End If

    End Function
    Public Function MapQuantileToSegment(ByRef area As Double, ByRef fpr1 As Double, ByRef fpr2 As Double) As Double

        Dim minArea, maxArea As Double
        maxArea = fpr2 - fpr1
        If maxArea > 0 Then
            ' minArea = (fpr2^2 - fpr1^2)/2. For fpr1 = 0.2 and fpr2 = 0.6, maxArea = 0.4 and minArea = 0.16, so area = 0.5 maps to
            ' 0.16 and area = 1 maps to 0.4.
            minArea = maxArea * (fpr1 + fpr2) / 2
            ' Given maxArea > 0, this test holds exactly when fpr1 + fpr2 < 2. When fpr2 <= fpr1,
            ' area is returned unchanged.
            If minArea < maxArea Then
                Return minArea + (((area + area) - 1) * (maxArea - minArea))
            Else
                Return area
            End If
        Else
            Return area
        End If

    End Function
    Public Function ComputeRationalApprox(ByRef area0 As Double, ByRef area1 As Double, ByRef corrP As Double, ByRef corrN As Double) As Double

        Dim meanCorrelation, meanArea, product, denominator As Double
        ' Rational form in the mean of the two correlations and the mean of the two areas. With
        ' both correlations 0 and both areas 0.5, this is 0.002474 / 0.5474, about 0.0045. A zero
        ' denominator returns 0 instead of dividing.
        meanCorrelation = (corrP + corrN) / 2.0#
        meanArea = (area0 + area1) / 2.0#
        product = meanCorrelation * meanArea
        denominator = 1.0# - (0.90520890893089# * meanArea) + (0.00585821254137483# * meanCorrelation) - (0.0677021907016825# * product)

        If denominator <> 0.0# Then
            Return ((0.00640037882102472# - (0.0078528224530577# * meanArea) + (0.984734967007914# * meanCorrelation) - (0.949129195607902# * product)) / denominator)
        Else
            Return 0.0#
        End If

    End Function
    Public Function SolveIntegralWithPanel(ByRef area As Double, ByRef beta As Double, ByRef fpr1 As Double, ByRef fpr2 As Double, ByRef panel As PASS_2010.PanelFrm) As Double
        Dim args(4) As Double
        ' The full range inverts the closed form, so area 0.5 gives alpha 0. Any other range puts
        ' area, beta, fpr1 and fpr2 in args slots 1 to 4 and hands them to the root finder, with
        ' bounds 0 and 100, tolerance 1E-8 and 100 iterations. Slot 0 is left unset.
        If fpr1 = 0.0# And fpr2 = 1.0# Then
            Return (SpecialFunctions2.NormalQuantileIterative(area) * Math.Sqrt(1.0# + (beta * beta)))
        Else
            args(1) = area
            args(2) = beta
            args(3) = fpr1
            args(4) = fpr2

            Return ExactOddsMath.BrentRootWithLogging(1, 0, 0.0#, 100.0#, 0.00000001, args, 100, panel)
        End If

    End Function
    Public Function ComputeSwitchedRoot(ByRef dataType As Integer, ByRef area As Double, ByRef ratio As Double, ByRef beta As Double, ByRef fpr1 As Double, ByRef fpr2 As Double, ByRef maxIters As Integer, ByRef panel As PASS_2010.PanelFrm) As Double

        ' Invalid input returns MinDoubleLimit. EvaluateSearchLimit treats a nonpositive null
        ' result from here as unusable and sets beta to 1.
        If (ratio <= 0.0# Or area <= 0.0# Or area >= 1.0#) Then
            Return AppGlobals.MinDoubleLimit
        End If
        Dim alpha As Double
        Select Case dataType
            Case 0
                Dim q1, q2 As Double
                q1 = area / (2.0# - area)
                q2 = 2.0# * area * area / (1.0# + area)
                ' For area = 0.5 and ratio = 10 this is Sqrt(0.03333 + 0.33333 - 0.275), about 0.3028.
                Return Math.Sqrt(((q1 / ratio) + q2 - area * area * (1.0# + (1.0# / ratio))))
            Case 1
                Dim dAreadA, dAreadB, variance As Double
                ' First finds the alpha that reproduces area, then takes only the variance. The
                ' two derivatives are discarded.
                alpha = SolveIntegralWithPanel(area, beta, fpr1, fpr2, panel)
                ComputeGaussianMoments(alpha, beta, ratio, fpr1, fpr2, dAreadA, dAreadB, variance)
                Return Math.Sqrt(variance)
        End Select
        ' Any dataType other than 0 or 1 gives 0.
        Return 0.0#

    End Function

    Public Sub ComputeCovarianceTerms(ByRef dataType As Integer, ByRef area0 As Double, ByRef b1 As Double, ByRef area1 As Double, ByRef b2 As Double, ByRef ratio As Double, ByRef fpr1 As Double, ByRef fpr2 As Double, ByRef corrP As Double, ByRef corrN As Double, ByRef variance As Double, ByRef panel As PASS_2010.PanelFrm)
        Dim v, correlation, variance1, variance0, q2, q1 As Double
        Dim alpha1, dArea0dA, dArea1dA, covariance, corrPSquared, corrNSquared, dArea0dB, dArea1dB As Double
        ' Each area's variance uses the same closed form as ComputeSwitchedRoot. The covariance is
        ' the approximated correlation times the square root of the product of the two variances.
        ' Abs keeps that square root real.
        If dataType = 0 Then

            q1 = area0 / (2.0# - area0)
            q2 = 2.0# * area0 * area0 / (1.0# + area0)
            variance0 = q1 / ratio + q2 - area0 * area0 * (1 + 1 / ratio)

            q1 = area1 / (2.0# - area1)
            q2 = 2.0# * area1 * area1 / (1.0# + area1)
            variance1 = q1 / ratio + q2 - area1 * area1 * (1 + 1 / ratio)

            correlation = ComputeRationalApprox(area0, area1, corrP, corrN)
            v = correlation * Math.Sqrt(Math.Abs(variance0 * variance1))
        Else

            ' v holds the alpha for area0 until it is overwritten with the covariance at the end
            ' of this branch.
            v = SolveIntegralWithPanel(area0, b1, fpr1, fpr2, panel)
            alpha1 = SolveIntegralWithPanel(area1, b2, fpr1, fpr2, panel)

            corrPSquared = corrP * corrP
            corrNSquared = corrN * corrN
            ComputeGaussianMoments(v, b1, ratio, fpr1, fpr2, dArea0dA, dArea0dB, variance0)

            ComputeGaussianMoments(alpha1, b2, ratio, fpr1, fpr2, dArea1dA, dArea1dB, variance1)

            ' Sums the derivative products of the two areas, each weighted by a covariance term of
            ' the two (alpha, beta) estimates. The terms are built from corrP, corrN, ratio and
            ' the two alphas and betas.
            covariance = dArea0dA * dArea1dA * (corrP + ((corrN * b1 * b2) / ratio) + (corrPSquared * v * alpha1 / 2.0#))
            covariance = covariance + (dArea0dB * dArea1dB * (b1 * b2 * (corrNSquared + (ratio * corrPSquared)) / (ratio + ratio)))
            covariance = covariance + (dArea0dA * dArea1dB * (corrPSquared * v * b2 / 2.0#))
            v = covariance + (dArea1dA * dArea0dB * (corrPSquared * alpha1 * b1 / 2.0#))
        End If

        ' Variance of the difference is variance0 + variance1 - 2 times the covariance.
        variance = variance0 + variance1 - v - v

    End Sub

    Public Function ComputeBoundedSqrt(ByRef dataType As Integer, ByRef area0 As Double, ByRef area1 As Double, ByRef ratio As Double, ByRef b1 As Double, ByRef b2 As Double, ByRef corrP As Double, ByRef corrN As Double, ByRef fpr1 As Double, ByRef fpr2 As Double, ByRef maxIters As Integer, ByRef panel As PASS_2010.PanelFrm) As Double
        ' Both areas must lie strictly between 0 and 1, and both correlations strictly between -1
        ' and 1. Otherwise the sentinel is returned and no integral is solved.
        If (ratio <= 0 Or area0 <= 0 Or area0 >= 1 Or area1 <= 0 Or area1 >= 1 Or corrP <= -1 Or corrP >= 1 Or corrN <= -1 Or corrN >= 1) Then
            Return AppGlobals.MinDoubleLimit
        End If
        Dim variance As Double
        ' Arguments are reordered. This routine's ratio, required positive, is passed on as the callee's ratio,
        ' which it divides by.
        ComputeCovarianceTerms(dataType, area0, b1, area1, b2, ratio, fpr1, fpr2, corrP, corrN, variance, panel)
        Return Math.Sqrt(variance)
    End Function

    Public Sub ComputeNormalTailTerms(ByRef alpha As Double, ByRef beta As Double, ByRef onePlusBetaSquared As Double, ByRef limit As Double, ByRef cdf As Double, ByRef density As Double)
        ' Endpoints 0 and 1 take the limiting values, so no infinite quantile is formed. The cdf
        ' becomes 0 or 1, and the density becomes 0.
        If limit = 0.0# Then
            cdf = 0.0#
            density = 0.0#

            Exit Sub
        ElseIf limit = 1.0# Then
            cdf = 1.0#
            density = 0.0#

            Exit Sub
        Else
            Dim z As Double
            z = ((SpecialFunctions2.NormalQuantileIterative(limit) + alpha * beta / onePlusBetaSquared) * Math.Sqrt(onePlusBetaSquared))
            cdf = SpecialFunctions2.NormalCdf(z)
            ' This density lacks the 1/Sqrt(2 pi) factor. ComputeGaussianMoments divides by
            ' scaledVariance, which contains twoPi.
            density = Math.Exp(-(z * z) / 2.0#)

        End If

    End Sub

    Public Sub ComputeGaussianMoments(ByRef alpha As Double, ByRef beta As Double, ByRef ratio As Double, ByRef fpr1 As Double, ByRef fpr2 As Double, ByRef dAreadA As Double, ByRef dAreadB As Double, ByRef variance As Double)

        Dim alphaSquared, betaSquared, expTerm, onePlusBetaSquared, twoPi As Double
        ' twoPi is 2 pi.
        twoPi = AppGlobals.TwoPiValue
        betaSquared = beta * beta
        alphaSquared = alpha * alpha
        onePlusBetaSquared = 1.0# + betaSquared
        expTerm = Math.Exp(-alphaSquared / (onePlusBetaSquared + onePlusBetaSquared))

        '
        '        CHECK FOR NORMAL DISTRIBUTION
        '
        If fpr1 = 0.0# And fpr2 = 1.0# Then

            dAreadA = expTerm / Math.Sqrt(twoPi * onePlusBetaSquared)
            dAreadB = -expTerm * alpha * beta / Math.Sqrt(twoPi * onePlusBetaSquared * onePlusBetaSquared * onePlusBetaSquared)
        Else
            ' For a partial range, the derivatives are scaled by the normal mass between the two
            ' adjusted endpoints, and dAreadB also gains the difference of the endpoint densities.
            Dim lowerCdf, upperCdf, lowerDensity, upperDensity, densityDifference, scaledVariance, cdfDifference As Double
            ComputeNormalTailTerms(alpha, beta, onePlusBetaSquared, fpr1, lowerCdf, lowerDensity)
            ComputeNormalTailTerms(alpha, beta, onePlusBetaSquared, fpr2, upperCdf, upperDensity)
            cdfDifference = upperCdf - lowerCdf
            densityDifference = lowerDensity - upperDensity
            scaledVariance = twoPi * onePlusBetaSquared
            dAreadA = expTerm / Math.Sqrt(scaledVariance) * cdfDifference
            dAreadB = expTerm * ((densityDifference / scaledVariance) - alpha * beta / Math.Sqrt(scaledVariance * onePlusBetaSquared * onePlusBetaSquared) * cdfDifference)

        End If
        ' ratio is a divisor here, so it must be nonzero.
        variance = dAreadA * dAreadA * (1.0# + (betaSquared / ratio) + (alphaSquared / 2.0#))
        variance = variance + (dAreadB * dAreadB * (betaSquared * (1.0# + ratio) / (ratio + ratio)))


    End Sub


End Module
End Namespace
