Namespace Charting
Module SpecialFunctions3


    Public Function EstimateBoundaryRoot(ByRef d As Double, ByRef e As Double, ByRef g As Double, ByRef i As Double) As Double
        Dim j As PassStructures.SampleParams
        Dim o As Double
        ' The full interval 0 to 1 has the closed form Phi(d / Sqrt(1 + e^2)), so no integration
        ' is needed.
        If (g <= 0 And i >= 1) Then
            o = d / Math.Sqrt(1 + e * e)

            Return SpecialFunctions2.NormalCdf(o)
        End If

        j.RelTolerance = 0.00000000001
        j.MaxLevels = 14
        j.Alpha = d
        j.Beta = e
        j.DensityType = 2
        ' Probabilities of 0 or 1 have no finite quantile, so they are clamped to -7 or 7.
        If g <= 0 Then
            j.Low = -7
        ElseIf g >= 1 Then
            j.Low = 7
        Else
            j.Low = SpecialFunctions2.NormalQuantileIterative(g)
        End If
        If i <= 0 Then
            j.High = -7
        ElseIf i >= 1 Then
            j.High = 7
        Else
            j.High = SpecialFunctions2.NormalQuantileIterative(i)
        End If
        ' Reversed limits are swapped so the integration always runs from lower to upper.
        If j.High < j.Low Then
            SpecialFunctions.SwapDoubleRefs(j.Low, j.High)
        End If

        If j.Low = j.High Then
            o = 0.0#
        Else
            o = ExactOddsMath.IntegrateDensity(j)

        End If
        Return o

    End Function
    ''' <summary>
    ''' Inverse of MapQuantileToSegment under the same o &gt; 0 and i &lt; o test, and the identity
    ''' otherwise.
    ''' </summary>
    Public Function InterpolateInverseSegment(ByRef d As Double, ByRef e As Double, ByRef g As Double) As Double

        Dim i, o As Double
        o = g - e
        If o > 0 Then
            i = o * (e + g) / 2
            If i < o Then
                Return (1 + (d - i) / (o - i)) / 2
            Else
                Return d
            End If
        Else
            Return d
        End If

    End Function
    Public Function MapQuantileToSegment(ByRef d As Double, ByRef e As Double, ByRef g As Double) As Double

        Dim i, o As Double
        o = g - e
        If o > 0 Then
            ' i = (g^2 - e^2)/2. For e = 0.2 and g = 0.6, o = 0.4 and i = 0.16, so d = 0.5 maps to
            ' 0.16 and d = 1 maps to 0.4.
            i = o * (e + g) / 2
            If i < o Then
                Return i + (((d + d) - 1) * (o - i))
            Else
                Return d
            End If
        Else
            Return d
        End If

    End Function
    Public Function ComputeRationalApprox(ByRef d As Double, ByRef e As Double, ByRef g As Double, ByRef i As Double) As Double

        Dim a, o, j, z As Double
        a = (g + i) / 2.0#
        o = (d + e) / 2.0#
        j = a * o
        z = 1.0# - (0.90520890893089# * o) + (0.00585821254137483# * a) - (0.0677021907016825# * j)

        ' A zero denominator yields 0 rather than a division error.
        If z <> 0.0# Then
            Return ((0.00640037882102472# - (0.0078528224530577# * o) + (0.984734967007914# * a) - (0.949129195607902# * j)) / z)
        Else
            Return 0.0#
        End If

    End Function
    Public Function SolveIntegralWithPanel(ByRef d As Double, ByRef e As Double, ByRef g As Double, ByRef i As Double, ByRef j As PASS_2010.PanelFrm) As Double
        Dim o(4) As Double
        ' The full 0 to 1 range has a closed form. Otherwise a root is searched on [0, 100] to
        ' 1E-8 in at most 100 steps.
        If g = 0.0# And i = 1.0# Then
            Return (SpecialFunctions2.NormalQuantileIterative(d) * Math.Sqrt(1.0# + (e * e)))
        Else
            ' The argument array is read from index 1, and element 0 is left unused.
            o(1) = d
            o(2) = e
            o(3) = g
            o(4) = i

            Return ExactOddsMath.BrentRootWithLogging(1, 0, 0.0#, 100.0#, 0.00000001, o, 100, j)
        End If

    End Function
    Public Function ComputeSwitchedRoot(ByRef d As Integer, ByRef e As Double, ByRef g As Double, ByRef i As Double, ByRef j As Double, ByRef o As Double, ByRef r As Integer, ByRef x As PASS_2010.PanelFrm) As Double

        ' Out-of-range input returns -1.7E+308, and callers treat a result of 0 or less as
        ' unusable.
        If (g <= 0.0# Or e <= 0.0# Or e >= 1.0#) Then
            Return -1.7E+308
        End If
        Dim v As Double
        Select Case d
            Case 0
                Dim y, bb As Double
                y = e / (2.0# - e)
                bb = 2.0# * e * e / (1.0# + e)
                ' For e = 0.5 and g = 10 this is Sqrt(0.03333 + 0.33333 - 0.275), about 0.3028.
                Return Math.Sqrt(((y / g) + bb - e * e * (1.0# + (1.0# / g))))
            Case 1
                Dim w, bc, bv As Double
                v = SolveIntegralWithPanel(e, i, j, o, x)
                ComputeGaussianMoments(v, i, g, j, o, w, bc, bv)
                Return Math.Sqrt(bv)
        End Select
        ' Any d other than 0 or 1 gives 0.
        Return 0.0#

    End Function

    Public Sub ComputeCovarianceTerms(ByRef d As Integer, ByRef e As Double, ByRef g As Double, ByRef i As Double, ByRef j As Double, ByRef o As Double, ByRef r As Double, ByRef x As Double, ByRef y As Double, ByRef [as] As Double, ByRef br As Double, ByRef bs As PASS_2010.PanelFrm)
        Dim v, bz, zd, zb, za, yz As Double
        Dim w, yy, yw, yx, bb, bc, bd, bf As Double
        If d = 0 Then

            yz = e / (2.0# - e)
            za = 2.0# * e * e / (1.0# + e)
            zb = yz / o + za - e * e * (1 + 1 / o)

            yz = i / (2.0# - i)
            za = 2.0# * i * i / (1.0# + i)
            zd = yz / o + za - i * i * (1 + 1 / o)

            bz = ComputeRationalApprox(e, i, y, [as])
            ' Abs keeps the root real when one variance term is negative.
            v = bz * Math.Sqrt(Math.Abs(zb * zd))
        Else

            v = SolveIntegralWithPanel(e, g, r, x, bs)
            w = SolveIntegralWithPanel(i, j, r, x, bs)

            bb = y * y
            bc = [as] * [as]
            ComputeGaussianMoments(v, g, o, r, x, yy, bd, zb)

            ComputeGaussianMoments(w, j, o, r, x, yw, bf, zd)

            yx = yy * yw * (y + (([as] * g * j) / o) + (bb * v * w / 2.0#))
            yx = yx + (bd * bf * (g * j * (bc + (o * bb)) / (o + o)))
            yx = yx + (yy * bf * (bb * v * j / 2.0#))
            v = yx + (yw * bd * (bb * w * g / 2.0#))
        End If

        ' Variance of a difference: both variances minus twice the covariance v.
        br = zb + zd - v - v

    End Sub

    Public Function ComputeBoundedSqrt(ByRef d As Integer, ByRef e As Double, ByRef g As Double, ByRef i As Double, ByRef j As Double, ByRef o As Double, ByRef r As Double, ByRef x As Double, ByRef y As Double, ByRef [as] As Double, ByRef br As Integer, ByRef bs As PASS_2010.PanelFrm) As Double
        If (i <= 0 Or e <= 0 Or e >= 1 Or g <= 0 Or g >= 1 Or r <= -1 Or r >= 1 Or x <= -1 Or x >= 1) Then
            Return -1.7E+308
        End If
        Dim bt As Double
        ' Arguments are reordered. This routine's i, required positive, becomes the callee's o,
        ' which it divides by.
        ComputeCovarianceTerms(d, e, j, g, o, i, y, [as], r, x, bt, bs)
        Return Math.Sqrt(bt)
    End Function

    Public Sub ComputeNormalTailTerms(ByRef d As Double, ByRef e As Double, ByRef g As Double, ByRef i As Double, ByRef j As Double, ByRef o As Double)
        ' The endpoints 0 and 1 are set directly because their normal quantiles are infinite.
        If i = 0.0# Then
            j = 0.0#
            o = 0.0#

            Exit Sub
        ElseIf i = 1.0# Then
            j = 1.0#
            o = 0.0#

            Exit Sub
        Else
            Dim r As Double
            r = ((SpecialFunctions2.NormalQuantileIterative(i) + d * e / g) * Math.Sqrt(g))
            j = SpecialFunctions2.NormalCdf(r)
            ' The exponential is left without the 1/Sqrt(2 pi) factor, which the caller applies.
            o = Math.Exp(-(r * r) / 2.0#)

        End If

    End Sub

    Public Sub ComputeGaussianMoments(ByRef d As Double, ByRef e As Double, ByRef g As Double, ByRef i As Double, ByRef j As Double, ByRef o As Double, ByRef r As Double, ByRef x As Double)

        Dim y, [as], br, bs, bt As Double
        ' bt is 2 pi.
        bt = 6.28318530717958
        [as] = e * e
        y = d * d
        bs = 1.0# + [as]
        br = Math.Exp(-y / (bs + bs))

        '
        '        CHECK FOR NORMAL DISTRIBUTION
        '
        If i = 0.0# And j = 1.0# Then

            o = br / Math.Sqrt(bt * bs)
            r = -br * d * e / Math.Sqrt(bt * bs * bs * bs)
        Else
            Dim bu, bv, bw, bx, by, bz, ca As Double
            ComputeNormalTailTerms(d, e, bs, i, bu, bw)
            ComputeNormalTailTerms(d, e, bs, j, bv, bx)
            ca = bv - bu
            by = bw - bx
            bz = bt * bs
            o = br / Math.Sqrt(bz) * ca
            r = br * ((by / bz) - d * e / Math.Sqrt(bz * bs * bs) * ca)

        End If
        ' g is a divisor here, so it must be nonzero.
        x = o * o * (1.0# + ([as] / g) + (y / 2.0#))
        x = x + (r * r * ([as] * (1.0# + g) / (g + g)))


    End Sub


End Module
End Namespace
