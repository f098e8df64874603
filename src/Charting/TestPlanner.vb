' Estimates, by Monte Carlo, how often eight normality tests reject on samples drawn from a
' configured distribution, reporting each test's rejection rate with an interval. RunPowerAnalysis
' calls PopulateTestPlan once to store each test's threshold and active flag in
' AppGlobals.NormalityTests(0).NTest. It then draws a sample per trial and passes it to
' RunSimulation, which computes every statistic and sets the Tested and Rejected flags that are
' tallied. The order-statistic weights for the W statistic are cached in NormalityTests(0) by
' InitializeConstants and keyed on N, so ComputePValue only works after that cache holds the same
' N. LoadSimParameters, ComputeAlphaLevels and CopyDataToSim fill the simulation parameters from
' one column of a value grid.
Imports Microsoft.VisualBasic.CompilerServices

Namespace Charting
''' <summary>
''' All shared state lives in AppGlobals.NormalityTests(0): the per-test plan in NTest(1..8), plus
''' constants and the per-N weight vector A used by the W-statistic routines.
''' </summary>
Module TestPlanner
    ''' <summary>
    ''' Thresholds depend only on N and Alpha. Tests 2, 4 and 6 have fitted or tabulated values only
    ''' for an Alpha within 0.00001 of 0.05 or 0.1, so any other Alpha leaves them inactive. A test
    ''' is active only when NMin &lt;= N &lt;= NMax.
    ''' </summary>
    Public Sub PopulateTestPlan(ByRef N As Int32, ByRef Alpha As Double)

        ' PDF and ZEst receive the two fitted curves from ComputeCoefficients; ZLeft, RLeft,
        ' ZLeft2 and RLeft2 receive the four tabulated columns from LookupCriticalValues.
        Dim PDF, ZEst, ZLeft, RLeft, ZLeft2, RLeft2 As Double
        Dim ZA As Double
        Dim Top As Integer

        ' Top is the shared upper sample-size limit for every test except test 6.
        Top = 100000

        ' Builds the one-time constants and the weight vector A for this N before any threshold is
        ' set, so later statistic routines find the cache ready.
        InitializeConstants(N)

        ' Test 1 needs no ZAlpha, because RunSimulation decides it by comparing its
        ' ComputeProbability p-value with Alpha, so only the N range is checked here.
        With AppGlobals.NormalityTests(0).NTest(1)
            .NMin = 8
            .NMax = Top
            .Alpha = Alpha
            .Active = 0
            If N >= .NMin And N <= Top Then .Active = 1

        End With

        With AppGlobals.NormalityTests(0).NTest(2)
            .NMin = 3
            .NMax = Top
            .Alpha = Alpha
            .Active = 0
            If N >= .NMin And N <= Top Then
                If Math.Abs(.Alpha - 0.05) < 0.00001 Then
                    ZA = 0.9620759
                    ' Logistic-type curve in N that falls from near ZA toward the second constant.
                    ' For N=20: 20^-0.5946828 is about 0.1684, the divisor is about 1.2404, and
                    ' ZAlpha is about 0.9621 - 0.7696 = 0.1924.
                    .ZAlpha = ZA + (0.007437454 - ZA) / (1 + 1.427563 * Math.Exp(-0.5946828 * Math.Log(N)))
                    ' Rounds half up to three decimals for these positive values: 0.1924 + 0.0005
                    ' gives 192.9 after scaling, truncated to 0.192.
                    .ZAlpha = Int((.ZAlpha + 0.0005) * 1000) / 1000
                    ' Hand adjustments are applied after rounding. The N=5 and N=15 assignments
                    ' come last, so they override both the curve and the small-N bump.
                    If N <= 8 Then .ZAlpha = .ZAlpha + 0.001
                    If N = 5 Then .ZAlpha = 0.343
                    If N = 15 Then .ZAlpha = 0.219
                    .Active = 1
                ElseIf Math.Abs(.Alpha - 0.1) < 0.00001 Then
                    ZA = 0.918422
                    .ZAlpha = ZA + (0.007144087 - ZA) / (1 + 1.348171 * Math.Exp(-0.592512 * Math.Log(N)))
                    .ZAlpha = Int((.ZAlpha + 0.0005) * 1000) / 1000
                    ' At Alpha 0.1 the rounded curve is nudged up one thousandth for N of 7 or 8
                    ' and down one thousandth for N of 16, 20 or 40.
                    Select Case N
                        Case 7, 8
                            .ZAlpha = .ZAlpha + 0.001
                        Case 16, 20, 40
                            .ZAlpha = .ZAlpha - 0.001
                    End Select
                    .Active = 1
                End If
            End If

        End With

        With AppGlobals.NormalityTests(0).NTest(3)
            .NMin = 8
            .NMax = Top
            .Alpha = Alpha
            .Active = 0
            If N >= .NMin And N <= Top Then
                ' Two-sided normal cutoff |Φ⁻¹(Alpha/2)|, about 1.960 for Alpha 0.05;
                ' RunSimulation compares it with a late-bound Math result of Slots.Payload5.
                .ZAlpha = Math.Abs(SpecialFunctions2.NormalQuantileIterative(.Alpha / 2))
                .Active = 1
            End If

        End With

        With AppGlobals.NormalityTests(0).NTest(4)
            .NMin = 3
            .NMax = Top
            .Alpha = Alpha
            .Active = 0
            If N >= .NMin And N <= Top Then
                If Math.Abs(.Alpha - 0.05) < 0.00001 Then
                    ' ComputeCoefficients returns two fitted curves: Alpha 0.05 takes its third
                    ' output and Alpha 0.1 its second. For N=20 these come to about 1.357 and
                    ' 1.216; RunSimulation rejects when DispersionStat exceeds the chosen one.
                    ComputeCoefficients(CDbl(N), PDF, ZEst)
                    .ZAlpha = ZEst

                    .Active = 1
                ElseIf Math.Abs(.Alpha - 0.1) < 0.00001 Then
                    ComputeCoefficients(CDbl(N), PDF, ZEst)
                    .ZAlpha = PDF

                    .Active = 1
                End If
            End If

        End With

        With AppGlobals.NormalityTests(0).NTest(5)
            .NMin = 8
            .NMax = Top
            .Alpha = Alpha
            .Active = 0
            If N >= .NMin And N <= Top Then
                ' Upper-Alpha quantile of chi-square with 2 degrees of freedom, about 5.991 at
                ' Alpha 0.05; it is compared with a late-bound Math result of Slots.Payload7.
                .ZAlpha = SpecialFunctions2.ChiSquareQuantile(1 - .Alpha, 2)
                .Active = 1
            End If

        End With

        With AppGlobals.NormalityTests(0).NTest(6)
            .NMin = 3
            ' LookupCriticalValues tabulates N only up to 1000. The activation check below
            ' compares N with this NMax.
            .NMax = 1000
            .Alpha = Alpha
            .Active = 0
            If N >= .NMin And N <= .NMax Then
                If Math.Abs(.Alpha - 0.05) < 0.00001 Then
                    ' At Alpha 0.05 the first and fourth tabulated columns become the lower and
                    ' upper bounds; at 0.1 the second and third do. RunSimulation rejects when
                    ' range/SD falls outside [ZAlpha, ZAlpha2].
                    LookupCriticalValues(N, ZLeft, RLeft, ZLeft2, RLeft2)
                    .ZAlpha = ZLeft
                    .ZAlpha2 = RLeft2
                    .Active = 1
                ElseIf Math.Abs(.Alpha - 0.1) < 0.00001 Then
                    LookupCriticalValues(N, ZLeft, RLeft, ZLeft2, RLeft2)
                    .ZAlpha = RLeft
                    .ZAlpha2 = ZLeft2
                    .Active = 1

                End If

            End If
        End With

        With AppGlobals.NormalityTests(0).NTest(7)
            .NMin = 3
            .NMax = Top
            .Alpha = Alpha
            .Active = 0
            If N >= .NMin And N <= Top Then

                ' One-sided upper cutoff -Φ⁻¹(Alpha), about 1.645 at Alpha 0.05. RunSimulation
                ' uses it only when ComputeExactStatistic returns a nonzero fault code and
                ' compares it with the returned Z.
                .ZAlpha = -SpecialFunctions2.NormalQuantileIterative(.Alpha)
                .Active = 1
            End If

        End With

        With AppGlobals.NormalityTests(0).NTest(8)
            .NMin = 9
            .NMax = Top
            .Alpha = Alpha
            .Active = 0
            If N >= .NMin And N <= Top Then

                ' Same two-sided cutoff as test 3 but with NMin 9; it is compared with a
                ' late-bound Math result of Slots.Payload2.
                .ZAlpha = Math.Abs(SpecialFunctions2.NormalQuantileIterative(.Alpha / 2))
                .Active = 1
            End If

        End With


    End Sub
    ''' <summary>
    ''' Returns two curves of the form 10^(quadratic in log10(N-1)) + 0.982 through PDF and ZLeft.
    ''' Any N below 2 sets both to 1 without evaluating the curves.
    ''' </summary>
    Public Sub ComputeCoefficients(ByRef N As Double, ByRef PDF As Double, ByRef ZLeft As Double)

        Dim T As Double

        If N < 2 Then
            PDF = 1
            ZLeft = 1
            Exit Sub
        End If

        ' Dividing the natural log by ln 10 gives log10(N-1); for N=20, T is about 1.2788.
        T = Math.Log(N - 1) / 2.3025851
        ' For N=20 the exponent is about -0.6304, so PDF = 10^-0.6304 + 0.982, about 1.216.
        PDF = 0.6376 - 1.1535 * T + 0.1266 * T * T
        PDF = Math.Pow(10, PDF) + 0.982
        ' Only ZLeft switches coefficient sets, at N=50; PDF uses one curve for all N. For N=20
        ' the exponent is about -0.4256, giving ZLeft of about 1.357.
        If N < 50 Then
            ZLeft = 1.9065 - 2.5465 * T + 0.5652 * T * T
        Else
            ZLeft = 0.7824 - 1.1021 * T + 0.1021 * T * T
        End If
        ZLeft = Math.Pow(10, ZLeft) + 0.982


    End Sub
    ''' <summary>
    ''' Fills Slots with skewness and kurtosis statistics, their normal-scale transforms and
    ''' p-values, from central sums Sums(k) = Σ(x-mean)^k and moments Moments(k) = Sums(k)/N. Each
    ''' stage runs only when its N and variance guards pass; otherwise the Payload fields keep
    ''' whatever the caller set.
    ''' </summary>
    Public Sub ComputeBoundaries(ByRef N As Double, ByRef Sums() As Double, ByRef Moments() As Double, ByRef Slots As ModelData.ObjectSlots)
        ' Epsilon records the sample size; no other line shown reads it back.
        Slots.Epsilon = N
        If N > 2 Then
            Dim SkewSq, AParam, Beta1, StdB2, MeanB2, M2Sq, M2Cube, M2Fourth, NMinus1, NMinus2, NMinus3 As Double
            Dim NPlus1 As Double = N + 1
            NMinus1 = N - 1
            NMinus2 = N - 2
            NMinus3 = N - 3
            Dim NPlus3 As Double = N + 3
            Dim NPlus5 As Double = N + 5
            Dim NPlus7x9 As Double = (N + 7) * (N + 9)
            If Sums(2) > 0 Then
                ' Payload1 = √N·S3/S2^1.5 simplifies to m3/m2^1.5, the moment skewness. A zero or
                ' negative S2 skips this whole block.
                Slots.Payload1 = Sums(3) / (Sums(2) * Math.Sqrt(Sums(2))) * Math.Sqrt(N)
                ' Payload9 rescales the skewness by √(N(N-1))/(N-2), which is undefined at N=2 and
                ' explains the N > 2 guard.
                Slots.Payload9 = Slots.Payload1 / NMinus2 * Math.Sqrt(N * NMinus1)
                If N >= 8 Then
                    Dim AlphaS, Beta2, Delta, W2 As Double
                    ' Y is the skewness standardised by its reference spread; Beta2, W2, Delta and
                    ' AlphaS are the transform's shape constants and depend only on N, so a given
                    ' sample size always maps the same skewness to the same z.
                    Dim Y As Double = CDbl(Slots.Payload1 * Math.Sqrt(NPlus1 * NPlus3 / (6 * NMinus2)))
                    Beta2 = 3 * (N * (N + 27) - 70) * NPlus1 * NPlus3 / (NMinus2 * NPlus5 * NPlus7x9)
                    W2 = Math.Sqrt(2 * (Beta2 - 1)) - 1
                    Delta = 1 / Math.Sqrt(Math.Log(Math.Sqrt(W2)))
                    AlphaS = Math.Sqrt(2 / (W2 - 1))
                    Y /= AlphaS
                    ' Log(Y + √(Y²+1)) is the inverse hyperbolic sine, so Payload2 =
                    ' Delta·asinh(Y/AlphaS) is the skewness on an approximately standard-normal
                    ' scale, used by tests 5 and 8.
                    Slots.Payload2 = Delta * Math.Log(Y + Math.Sqrt(Y * Y + 1))
                    ' Payload3 becomes 2·(1 − Φ(v)), where v is the result of a Math member
                    ' invoked late-bound by a name read from StringTable5.
                    Slots.Payload3 = SpecialFunctions2.NormalCdf(CDbl(NewLateBinding.LateGet(Nothing, GetType(Math), StringTable5.GetResourceId(314095), New Object() {Slots.Payload2}, Nothing, Nothing, Nothing)))
                    Slots.Payload3 = 2 * (1 - Slots.Payload3)
                End If
            End If
            If N > 3 Then
                If Sums(2) > 0 Then
                    ' Payload4 = m4/m2² is the moment kurtosis; it reads Moments rather than Sums,
                    ' so the caller must fill both consistently.
                    Slots.Payload4 = Moments(4) / (Moments(2) * Moments(2))
                    ' Payload10 subtracts the reference mean 3(N-1)/(N+1) and rescales by
                    ' (N+1)(N-1)/((N-2)(N-3)); the N > 3 guard keeps N-3 nonzero.
                    Slots.Payload10 = Slots.Payload4 - 3 * NMinus1 / NPlus1
                    Slots.Payload10 = Slots.Payload10 / NMinus2 * NPlus1 / NMinus3 * NMinus1
                    SkewSq = CDbl(Slots.Payload1 * Slots.Payload1)
                    M2Sq = Moments(2) * Moments(2)
                    M2Cube = M2Sq * Moments(2)
                    M2Fourth = M2Cube * Moments(2)
                    ' This block runs only when the caller sets Tier to at least 8; RunSimulation
                    ' sets 8 before calling.
                    If Slots.Tier >= 8 Then
                        ' Payload11 combines moments 3 through 6 into one variance-type quantity,
                        ' then takes √(late-bound result / N).
                        Slots.Payload11 = Moments(6) / M2Cube - 6 * Slots.Payload4 + 9
                        Slots.Payload11 = Slots.Payload11 + SkewSq / 4 * (9 * Slots.Payload4 + 35) - 3 * Moments(5) * Moments(3) / M2Fourth
                        Slots.Payload11 = Math.Sqrt(CDbl(NewLateBinding.LateGet(Nothing, GetType(Math), StringTable5.GetResourceId(314095), New Object() {Slots.Payload11}, Nothing, Nothing, Nothing) / N))
                        ' Payload12 extends the same construction to moments up to 8, again
                        ' finishing with √(late-bound result / N).
                        Slots.Payload12 = Moments(8) / M2Fourth - 4 * Moments(6) / M2Cube * Moments(4) / M2Sq
                        Slots.Payload12 = Slots.Payload12 + 4 * Slots.Payload4 * Slots.Payload4 * Slots.Payload4 - Slots.Payload4 * Slots.Payload4 + 16 * SkewSq * Slots.Payload4
                        Slots.Payload12 = Math.Sqrt(CDbl(NewLateBinding.LateGet(Nothing, GetType(Math), StringTable5.GetResourceId(314095), New Object() {(Slots.Payload12 - 8 * Moments(5) * Moments(3) / M2Fourth + 16 * SkewSq) / N}, Nothing, Nothing, Nothing)))
                    End If
                    If N >= 8 Then
                        ' MeanB2 and VarB2 are the reference mean and variance of the kurtosis
                        ' statistic for this N; StdB2 is Payload4 standardised by them.
                        MeanB2 = 3 * NMinus1 / NPlus1
                        Dim VarB2 As Double = 24 * N * NMinus2 / NPlus1 / NPlus1 * NMinus3 / NPlus3 / NPlus5
                        StdB2 = CDbl((Slots.Payload4 - MeanB2) / Math.Sqrt(VarB2))
                        ' Beta1 is a shape measure of the kurtosis distribution that depends only
                        ' on N; AParam is derived from it and feeds the cube-root transform that
                        ' follows.
                        Beta1 = 6 * (N * (N - 5) + 2) / NPlus7x9
                        Beta1 *= Math.Sqrt(6 * NPlus3 * NPlus5 / NMinus2 / N / NMinus3)
                        AParam = 6 + 8 / Beta1 * (2 / Beta1 + Math.Sqrt(1 + 4 / (Beta1 * Beta1)))
                        ' Ratio inside the cube-root step; a StdB2 that makes the denominator zero
                        ' or negative drives the following late-bound calls.
                        Slots.Payload5 = (1 - 2 / AParam) / (1 + StdB2 * Math.Sqrt(2 / (AParam - 4)))
                        ' Combines two late-bound Math results of the ratio, the first raised to
                        ' AppGlobals.OneThird, before standardising into the kurtosis z.
                        Slots.Payload5 = NewLateBinding.LateGet(Nothing, GetType(Math), StringTable5.GetResourceId(314095), New Object() {Slots.Payload5}, Nothing, Nothing, Nothing) ^ AppGlobals.OneThird * NewLateBinding.LateGet(Nothing, GetType(Math), StringTable5.GetResourceId(1182839), New Object() {Slots.Payload5}, Nothing, Nothing, Nothing)
                        ' Payload5 is the kurtosis on an approximately standard-normal scale; test
                        ' 3 compares a late-bound result of it with its two-sided cutoff.
                        Slots.Payload5 = (1 - 2 / (9 * AParam) - Slots.Payload5) / Math.Sqrt(2 / (9 * AParam))
                        Slots.Payload6 = SpecialFunctions2.NormalCdf(CDbl(NewLateBinding.LateGet(Nothing, GetType(Math), StringTable5.GetResourceId(314095), New Object() {Slots.Payload5}, Nothing, Nothing, Nothing)))
                        Slots.Payload6 = 2 * (1 - Slots.Payload6)
                        ' Payload7 sums the squared kurtosis and skewness z-scores; Payload8 is
                        ' its upper-tail chi-square probability with 2 degrees of freedom.
                        ' Payload2 comes from the earlier block, which shares the N >= 8 guard.
                        Slots.Payload7 = Slots.Payload5 ^ 2 + Slots.Payload2 ^ 2
                        Slots.Payload8 = 1 - SpecialFunctions2.ChiSquareCdf(Slots.Payload7, 2)
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the residual standard deviation of a fitted line from running sums; a Count of zero
    ''' or less yields 0 rather than dividing.
    ''' </summary>
    Public Function ComputeResidualSD(ByRef Count As Double, ByRef N As Integer, ByRef SumSq As Double, ByRef Sum As Double,
            ByRef Variance As Double, ByRef Slope As Double, ByRef CrossSum As Double) As Double
        Dim Result As Double
        Dim Resid As Double
        If Count > 0 Then
            Dim NDbl As Double = N
            ' Expands the residual sum of squares from SumSq, Sum, Variance, Slope and CrossSum,
            ' then divides by Count.
            Resid = (SumSq - Sum * Sum + NDbl * NDbl * Variance * Slope * Slope - 2 * NDbl * Slope * CrossSum) / Count
            ' Rounding in the expansion can dip slightly below zero, so negatives are clamped
            ' before the square root.
            If Resid < 0 Then Resid = 0
        Else
            Resid = 0
        End If
        Result = Math.Sqrt(Math.Abs(Resid))
        Return Result
    End Function
    ''' <summary>
    ''' Returns four tabulated bounds for range/SD at sample size N: exact rows at listed N, and
    ''' straight-line interpolation between neighbouring rows elsewhere in 3..1000.
    ''' </summary>
    Public Sub LookupCriticalValues(ByRef N As Integer, ByRef ZLeft As Double, ByRef RLeft As Double,
            ByRef ZLeft2 As Double, ByRef RLeft2 As Double)

        Dim Y1Left, Y2Left, Y3Left, Y4Left, Y1Right, Y2Right, Y3Right, Y4Right As Double

        ' These defaults survive only for N outside 3..1000, since no Case matches there.
        ' PopulateTestPlan never calls with such N because test 6 has NMax 1000.
        ZLeft = 0
        RLeft = 0
        ZLeft2 = 44
        RLeft2 = 50

        Select Case N
            Case 3 : ZLeft = 1.745 : RLeft = 1.758 : ZLeft2 = 1.999 : RLeft2 = 2
            Case 4 : ZLeft = 1.93 : RLeft = 1.98 : ZLeft2 = 2.429 : RLeft2 = 2.439
            Case 5 : ZLeft = 2.09 : RLeft = 2.15 : ZLeft2 = 2.753 : RLeft2 = 2.782
            Case 6 : ZLeft = 2.22 : RLeft = 2.28 : ZLeft2 = 3.012 : RLeft2 = 3.056
            Case 7 : ZLeft = 2.33 : RLeft = 2.4 : ZLeft2 = 3.222 : RLeft2 = 3.282
            Case 8 : ZLeft = 2.43 : RLeft = 2.5 : ZLeft2 = 3.399 : RLeft2 = 3.471
            Case 9 : ZLeft = 2.51 : RLeft = 2.59 : ZLeft2 = 3.552 : RLeft2 = 3.634
            Case 10 : ZLeft = 2.59 : RLeft = 2.67 : ZLeft2 = 3.685 : RLeft2 = 3.777
            Case 11 : ZLeft = 2.66 : RLeft = 2.74 : ZLeft2 = 3.8 : RLeft2 = 3.903
            Case 12 : ZLeft = 2.72 : RLeft = 2.8 : ZLeft2 = 3.91 : RLeft2 = 4.02
            Case 13 : ZLeft = 2.78 : RLeft = 2.86 : ZLeft2 = 4 : RLeft2 = 4.12
            Case 14 : ZLeft = 2.83 : RLeft = 2.92 : ZLeft2 = 4.09 : RLeft2 = 4.21
            Case 15 : ZLeft = 2.88 : RLeft = 2.97 : ZLeft2 = 4.17 : RLeft2 = 4.29
            Case 16 : ZLeft = 2.93 : RLeft = 3.01 : ZLeft2 = 4.24 : RLeft2 = 4.37
            Case 17 : ZLeft = 2.97 : RLeft = 3.06 : ZLeft2 = 4.31 : RLeft2 = 4.44
            Case 18 : ZLeft = 3.01 : RLeft = 3.1 : ZLeft2 = 4.37 : RLeft2 = 4.51
            Case 19 : ZLeft = 3.05 : RLeft = 3.14 : ZLeft2 = 4.43 : RLeft2 = 4.57
            Case 20 : ZLeft = 3.09 : RLeft = 3.18 : ZLeft2 = 4.49 : RLeft2 = 4.63
            Case 21 To 24
                Y1Left = 3.09 : Y2Left = 3.18 : Y3Left = 4.49 : Y4Left = 4.63
                Y1Right = 3.24 : Y2Right = 3.34 : Y3Right = 4.71 : Y4Right = 4.87
                ' Linear interpolation across a 5-step gap: for N=22, ZLeft = 3.09 +
                ' (3.24-3.09)/5·2 = 3.15.
                ZLeft = Y1Left + (Y1Right - Y1Left) / 5 * (N - 20)
                RLeft = Y2Left + (Y2Right - Y2Left) / 5 * (N - 20)
                ZLeft2 = Y3Left + (Y3Right - Y3Left) / 5 * (N - 20)
                RLeft2 = Y4Left + (Y4Right - Y4Left) / 5 * (N - 20)
            Case 25 : ZLeft = 3.24 : RLeft = 3.34 : ZLeft2 = 4.71 : RLeft2 = 4.87
            Case 26 To 29
                Y1Left = 3.24 : Y2Left = 3.34 : Y3Left = 4.71 : Y4Left = 4.87
                Y1Right = 3.37 : Y2Right = 3.47 : Y3Right = 4.89 : Y4Right = 5.06
                ZLeft = Y1Left + (Y1Right - Y1Left) / 5 * (N - 25)
                RLeft = Y2Left + (Y2Right - Y2Left) / 5 * (N - 25)
                ZLeft2 = Y3Left + (Y3Right - Y3Left) / 5 * (N - 25)
                RLeft2 = Y4Left + (Y4Right - Y4Left) / 5 * (N - 25)
            Case 30 : ZLeft = 3.37 : RLeft = 3.47 : ZLeft2 = 4.89 : RLeft2 = 5.06
            Case 31 To 34
                Y1Left = 3.37 : Y2Left = 3.47 : Y3Left = 4.89 : Y4Left = 5.06
                Y1Right = 3.48 : Y2Right = 3.58 : Y3Right = 5.04 : Y4Right = 5.21
                ZLeft = Y1Left + (Y1Right - Y1Left) / 5 * (N - 30)
                RLeft = Y2Left + (Y2Right - Y2Left) / 5 * (N - 30)
                ZLeft2 = Y3Left + (Y3Right - Y3Left) / 5 * (N - 30)
                RLeft2 = Y4Left + (Y4Right - Y4Left) / 5 * (N - 30)
            Case 35 : ZLeft = 3.48 : RLeft = 3.58 : ZLeft2 = 5.04 : RLeft2 = 5.21
            Case 36 To 39
                Y1Left = 3.48 : Y2Left = 3.58 : Y3Left = 5.04 : Y4Left = 5.21
                Y1Right = 3.57 : Y2Right = 3.67 : Y3Right = 5.16 : Y4Right = 5.34
                ZLeft = Y1Left + (Y1Right - Y1Left) / 5 * (N - 35)
                RLeft = Y2Left + (Y2Right - Y2Left) / 5 * (N - 35)
                ZLeft2 = Y3Left + (Y3Right - Y3Left) / 5 * (N - 35)
                RLeft2 = Y4Left + (Y4Right - Y4Left) / 5 * (N - 35)
            Case 40 : ZLeft = 3.57 : RLeft = 3.67 : ZLeft2 = 5.16 : RLeft2 = 5.34
            Case 41 To 44
                Y1Left = 3.57 : Y2Left = 3.67 : Y3Left = 5.16 : Y4Left = 5.34
                Y1Right = 3.66 : Y2Right = 3.75 : Y3Right = 5.26 : Y4Right = 5.45
                ZLeft = Y1Left + (Y1Right - Y1Left) / 5 * (N - 40)
                RLeft = Y2Left + (Y2Right - Y2Left) / 5 * (N - 40)
                ZLeft2 = Y3Left + (Y3Right - Y3Left) / 5 * (N - 40)
                RLeft2 = Y4Left + (Y4Right - Y4Left) / 5 * (N - 40)
            Case 45 : ZLeft = 3.66 : RLeft = 3.75 : ZLeft2 = 5.26 : RLeft2 = 5.45
            Case 46 To 49
                Y1Left = 3.66 : Y2Left = 3.75 : Y3Left = 5.26 : Y4Left = 5.45
                Y1Right = 3.73 : Y2Right = 3.83 : Y3Right = 5.35 : Y4Right = 5.54
                ZLeft = Y1Left + (Y1Right - Y1Left) / 5 * (N - 45)
                RLeft = Y2Left + (Y2Right - Y2Left) / 5 * (N - 45)
                ZLeft2 = Y3Left + (Y3Right - Y3Left) / 5 * (N - 45)
                RLeft2 = Y4Left + (Y4Right - Y4Left) / 5 * (N - 45)
            Case 50 : ZLeft = 3.73 : RLeft = 3.83 : ZLeft2 = 5.35 : RLeft2 = 5.54
            Case 51 To 54
                Y1Left = 3.73 : Y2Left = 3.83 : Y3Left = 5.35 : Y4Left = 5.54
                Y1Right = 3.8 : Y2Right = 3.9 : Y3Right = 5.43 : Y4Right = 5.63
                ZLeft = Y1Left + (Y1Right - Y1Left) / 5 * (N - 50)
                RLeft = Y2Left + (Y2Right - Y2Left) / 5 * (N - 50)
                ZLeft2 = Y3Left + (Y3Right - Y3Left) / 5 * (N - 50)
                RLeft2 = Y4Left + (Y4Right - Y4Left) / 5 * (N - 50)
            Case 55 : ZLeft = 3.8 : RLeft = 3.9 : ZLeft2 = 5.43 : RLeft2 = 5.63
            Case 56 To 59
                Y1Left = 3.8 : Y2Left = 3.9 : Y3Left = 5.43 : Y4Left = 5.63
                Y1Right = 3.86 : Y2Right = 3.96 : Y3Right = 5.51 : Y4Right = 5.7
                ZLeft = Y1Left + (Y1Right - Y1Left) / 5 * (N - 55)
                RLeft = Y2Left + (Y2Right - Y2Left) / 5 * (N - 55)
                ZLeft2 = Y3Left + (Y3Right - Y3Left) / 5 * (N - 55)
                RLeft2 = Y4Left + (Y4Right - Y4Left) / 5 * (N - 55)
            Case 60 : ZLeft = 3.86 : RLeft = 3.96 : ZLeft2 = 5.51 : RLeft2 = 5.7
            Case 61 To 64
                Y1Left = 3.86 : Y2Left = 3.96 : Y3Left = 5.51 : Y4Left = 5.7
                Y1Right = 3.91 : Y2Right = 4.01 : Y3Right = 5.57 : Y4Right = 5.77
                ZLeft = Y1Left + (Y1Right - Y1Left) / 5 * (N - 60)
                RLeft = Y2Left + (Y2Right - Y2Left) / 5 * (N - 60)
                ZLeft2 = Y3Left + (Y3Right - Y3Left) / 5 * (N - 60)
                RLeft2 = Y4Left + (Y4Right - Y4Left) / 5 * (N - 60)
            Case 65 : ZLeft = 3.91 : RLeft = 4.01 : ZLeft2 = 5.57 : RLeft2 = 5.77
            Case 66 To 69
                Y1Left = 3.91 : Y2Left = 4.01 : Y3Left = 5.57 : Y4Left = 5.77
                Y1Right = 3.96 : Y2Right = 4.06 : Y3Right = 5.63 : Y4Right = 5.83
                ZLeft = Y1Left + (Y1Right - Y1Left) / 5 * (N - 65)
                RLeft = Y2Left + (Y2Right - Y2Left) / 5 * (N - 65)
                ZLeft2 = Y3Left + (Y3Right - Y3Left) / 5 * (N - 65)
                RLeft2 = Y4Left + (Y4Right - Y4Left) / 5 * (N - 65)
            Case 70 : ZLeft = 3.96 : RLeft = 4.06 : ZLeft2 = 5.63 : RLeft2 = 5.83
            Case 71 To 74
                Y1Left = 3.96 : Y2Left = 4.06 : Y3Left = 5.63 : Y4Left = 5.83
                Y1Right = 4.01 : Y2Right = 4.11 : Y3Right = 5.68 : Y4Right = 5.88
                ZLeft = Y1Left + (Y1Right - Y1Left) / 5 * (N - 70)
                RLeft = Y2Left + (Y2Right - Y2Left) / 5 * (N - 70)
                ZLeft2 = Y3Left + (Y3Right - Y3Left) / 5 * (N - 70)
                RLeft2 = Y4Left + (Y4Right - Y4Left) / 5 * (N - 70)
            Case 75 : ZLeft = 4.01 : RLeft = 4.11 : ZLeft2 = 5.68 : RLeft2 = 5.88
            Case 76 To 79
                Y1Left = 4.01 : Y2Left = 4.11 : Y3Left = 5.68 : Y4Left = 5.88
                Y1Right = 4.05 : Y2Right = 4.16 : Y3Right = 5.73 : Y4Right = 5.93
                ZLeft = Y1Left + (Y1Right - Y1Left) / 5 * (N - 75)
                RLeft = Y2Left + (Y2Right - Y2Left) / 5 * (N - 75)
                ZLeft2 = Y3Left + (Y3Right - Y3Left) / 5 * (N - 75)
                RLeft2 = Y4Left + (Y4Right - Y4Left) / 5 * (N - 75)
            Case 80 : ZLeft = 4.05 : RLeft = 4.16 : ZLeft2 = 5.73 : RLeft2 = 5.93
            Case 81 To 84
                Y1Left = 4.05 : Y2Left = 4.16 : Y3Left = 5.73 : Y4Left = 5.93
                Y1Right = 4.09 : Y2Right = 4.2 : Y3Right = 5.78 : Y4Right = 5.98
                ZLeft = Y1Left + (Y1Right - Y1Left) / 5 * (N - 80)
                RLeft = Y2Left + (Y2Right - Y2Left) / 5 * (N - 80)
                ZLeft2 = Y3Left + (Y3Right - Y3Left) / 5 * (N - 80)
                RLeft2 = Y4Left + (Y4Right - Y4Left) / 5 * (N - 80)
            Case 85 : ZLeft = 4.09 : RLeft = 4.2 : ZLeft2 = 5.78 : RLeft2 = 5.98
            Case 86 To 89
                Y1Left = 4.09 : Y2Left = 4.2 : Y3Left = 5.78 : Y4Left = 5.98
                Y1Right = 4.13 : Y2Right = 4.24 : Y3Right = 5.82 : Y4Right = 6.03
                ZLeft = Y1Left + (Y1Right - Y1Left) / 5 * (N - 85)
                RLeft = Y2Left + (Y2Right - Y2Left) / 5 * (N - 85)
                ZLeft2 = Y3Left + (Y3Right - Y3Left) / 5 * (N - 85)
                RLeft2 = Y4Left + (Y4Right - Y4Left) / 5 * (N - 85)
            Case 90 : ZLeft = 4.13 : RLeft = 4.24 : ZLeft2 = 5.82 : RLeft2 = 6.03
            Case 91 To 94
                Y1Left = 4.13 : Y2Left = 4.24 : Y3Left = 5.82 : Y4Left = 6.03
                Y1Right = 4.17 : Y2Right = 4.27 : Y3Right = 5.86 : Y4Right = 6.07
                ZLeft = Y1Left + (Y1Right - Y1Left) / 5 * (N - 90)
                RLeft = Y2Left + (Y2Right - Y2Left) / 5 * (N - 90)
                ZLeft2 = Y3Left + (Y3Right - Y3Left) / 5 * (N - 90)
                RLeft2 = Y4Left + (Y4Right - Y4Left) / 5 * (N - 90)
            Case 95 : ZLeft = 4.17 : RLeft = 4.27 : ZLeft2 = 5.86 : RLeft2 = 6.07
            Case 96 To 99
                Y1Left = 4.17 : Y2Left = 4.27 : Y3Left = 5.86 : Y4Left = 6.07
                Y1Right = 4.21 : Y2Right = 4.31 : Y3Right = 5.9 : Y4Right = 6.11
                ZLeft = Y1Left + (Y1Right - Y1Left) / 5 * (N - 95)
                RLeft = Y2Left + (Y2Right - Y2Left) / 5 * (N - 95)
                ZLeft2 = Y3Left + (Y3Right - Y3Left) / 5 * (N - 95)
                RLeft2 = Y4Left + (Y4Right - Y4Left) / 5 * (N - 95)
            Case 100 : ZLeft = 4.21 : RLeft = 4.31 : ZLeft2 = 5.9 : RLeft2 = 6.11
            Case 101 To 149
                Y1Left = 4.21 : Y2Left = 4.31 : Y3Left = 5.9 : Y4Left = 6.11
                Y1Right = 4.48 : Y2Right = 4.59 : Y3Right = 6.18 : Y4Right = 6.39
                ' From 100 to 200 the table steps by 50, so each slope divides by 50; N=125 gives
                ' ZLeft = 4.21 + 0.27/50·25 = 4.345.
                ZLeft = Y1Left + (Y1Right - Y1Left) / 50 * (N - 100)
                RLeft = Y2Left + (Y2Right - Y2Left) / 50 * (N - 100)
                ZLeft2 = Y3Left + (Y3Right - Y3Left) / 50 * (N - 100)
                RLeft2 = Y4Left + (Y4Right - Y4Left) / 50 * (N - 100)
            Case 150 : ZLeft = 4.48 : RLeft = 4.59 : ZLeft2 = 6.18 : RLeft2 = 6.39
            Case 151 To 199
                Y1Left = 4.48 : Y2Left = 4.59 : Y3Left = 6.18 : Y4Left = 6.39
                Y1Right = 4.68 : Y2Right = 4.78 : Y3Right = 6.39 : Y4Right = 6.6
                ZLeft = Y1Left + (Y1Right - Y1Left) / 50 * (N - 150)
                RLeft = Y2Left + (Y2Right - Y2Left) / 50 * (N - 150)
                ZLeft2 = Y3Left + (Y3Right - Y3Left) / 50 * (N - 150)
                RLeft2 = Y4Left + (Y4Right - Y4Left) / 50 * (N - 150)
            Case 200 : ZLeft = 4.68 : RLeft = 4.78 : ZLeft2 = 6.39 : RLeft2 = 6.6
            Case 201 To 499
                Y1Left = 4.68 : Y2Left = 4.78 : Y3Left = 6.39 : Y4Left = 6.6
                Y1Right = 5.25 : Y2Right = 5.37 : Y3Right = 6.94 : Y4Right = 7.15
                ' The 200 to 500 gap divides by 300: N=300 gives ZLeft = 4.68 + 0.57/300·100 =
                ' 4.87.
                ZLeft = Y1Left + (Y1Right - Y1Left) / 300 * (N - 200)
                RLeft = Y2Left + (Y2Right - Y2Left) / 300 * (N - 200)
                ZLeft2 = Y3Left + (Y3Right - Y3Left) / 300 * (N - 200)
                RLeft2 = Y4Left + (Y4Right - Y4Left) / 300 * (N - 200)
            Case 500 : ZLeft = 5.25 : RLeft = 5.37 : ZLeft2 = 6.94 : RLeft2 = 7.15
            Case 501 To 999
                Y1Left = 5.25 : Y2Left = 5.37 : Y3Left = 6.94 : Y4Left = 7.15
                Y1Right = 5.68 : Y2Right = 5.79 : Y3Right = 7.33 : Y4Right = 7.54
                ' The last gap runs from 500 to 1000, so N=750 gives ZLeft = 5.25 + 0.43/500·250 =
                ' 5.465.
                ZLeft = Y1Left + (Y1Right - Y1Left) / 500 * (N - 500)
                RLeft = Y2Left + (Y2Right - Y2Left) / 500 * (N - 500)
                ZLeft2 = Y3Left + (Y3Right - Y3Left) / 500 * (N - 500)
                RLeft2 = Y4Left + (Y4Right - Y4Left) / 500 * (N - 500)
            Case 1000 : ZLeft = 5.68 : RLeft = 5.79 : ZLeft2 = 7.33 : RLeft2 = 7.54
        End Select
    End Sub
    ''' <summary>
    ''' Keeps AppGlobals.NormalityTests(0) ready for the W statistic. Constant tables are loaded
    ''' once, guarded by CInit. The weight vector A is rebuilt only when N differs from the cached
    ''' .N, so repeated calls with the same N cost nothing.
    ''' </summary>
    Public Sub InitializeConstants(ByRef N As Integer)
        Dim A1, A2, NQ, Scale, Fac As Double
        Dim R, I1 As Integer
        Dim RootN, SumSqRoot, SumSq As Double

        With AppGlobals.NormalityTests(0)
            ' CInit flips to 1 before the tables are filled, so this block runs once per process.
            ' Index 0 of every array is left unused; callers read from index 1.
            If .CInit = 0 Then
                .CInit = 1
                .C1 = New Double(6) {}
                .C2 = New Double(6) {}
                .C3 = New Double(4) {}
                .C4 = New Double(4) {}
                .C5 = New Double(4) {}
                .C6 = New Double(3) {}
                .C7 = New Double(2) {}
                .C8 = New Double(2) {}
                .C9 = New Double(2) {}
                .G = New Double(2) {}
                .C1(1) = 0
                .C1(2) = 0.221157
                .C1(3) = -0.147981
                .C1(4) = -2.07119
                .C1(5) = 4.434685
                .C1(6) = -2.706056
                .C2(1) = 0
                .C2(2) = 0.042981
                .C2(3) = -0.293762
                .C2(4) = -1.752461
                .C2(5) = 5.682633
                .C2(6) = -3.582633
                .C3(1) = 0.544
                .C3(2) = -0.39978
                .C3(3) = 0.025054
                .C3(4) = -0.0006714
                .C4(1) = 1.3822
                .C4(2) = -0.77857
                .C4(3) = 0.062767
                .C4(4) = -0.0020322
                .C5(1) = -1.5861
                .C5(2) = -0.31082
                .C5(3) = -0.083751
                .C5(4) = 0.0038915
                .C6(1) = -0.4803
                .C6(2) = -0.082676
                .C6(3) = 0.0030302
                .C7(1) = 0.164
                .C7(2) = 0.533
                .C8(1) = 0.1736
                .C8(2) = 0.315
                .C9(1) = 0.256
                .C9(2) = -0.00635
                .G(1) = -2.273
                .G(2) = 0.459
                .Z90 = 1.28155156554461
                .Z95 = 1.64485362695148
                .Z99 = 2.32634787404087
                .Small = 1.0E-19
                .ACut2 = New Double(3) {}
                .ACut2(1) = 0.2
                .ACut2(2) = 0.34
                .ACut2(3) = 0.6
                .ACoef2 = New Double(4, 3) {}
                .ACoef2(1, 1) = -13.436
                .ACoef2(1, 2) = 101.14
                .ACoef2(1, 3) = -223.73
                .ACoef2(2, 1) = -8.318
                .ACoef2(2, 2) = 42.796
                .ACoef2(2, 3) = -59.938
                .ACoef2(3, 1) = 0.9177
                .ACoef2(3, 2) = -4.279
                .ACoef2(3, 3) = -1.38
                .ACoef2(4, 1) = 1.2937
                .ACoef2(4, 2) = -5.709
                .ACoef2(4, 3) = 0.0186
            End If

            ' Cache key: a new N rebuilds NDbl, LogN, N2 = floor(N/2) and A. Calling with the same
            ' N keeps the previous A.
            If N <> .N Then
                .N = N
                .NDbl = N
                .LogN = Math.Log(.NDbl)
                .N2 = CInt(Int(N / 2))
                ' A has N+1 slots, but only 1..N2 are filled: weights for the lower half of the
                ' ordered sample. The callers mirror them with the opposite sign onto the upper
                ' half, and the middle value of an odd N gets weight 0.
                .A = New Double(.N) {}
                If .N = 3 Then
                    ' For N=3 the single weight is √0.5 and no quantiles are computed.
                    .A(1) = Math.Sqrt(0.5)
                Else
                    NQ = .N + 0.25
                    SumSq = 0
                    For R = 1 To .N2
                        ' Normal scores at plotting positions (R-0.375)/(N+0.25); for N=4 these
                        ' are Φ⁻¹(0.147) and Φ⁻¹(0.382). Both are negative because R <= N2 keeps
                        ' the position below 0.5.
                        .A(R) = SpecialFunctions2.NormalQuantileIterative((R - 0.375) / NQ)
                        SumSq += .A(R) * .A(R)
                    Next
                    ' Doubling accounts for the mirrored upper half, so SumSq is the sum of
                    ' squares over all N scores.
                    SumSq *= 2
                    SumSqRoot = Math.Sqrt(SumSq)
                    RootN = 1 / Math.Sqrt(.N)
                    ' The first weight gets a fifth-degree polynomial correction in 1/√N from C1;
                    ' for N > 5 the second weight gets the same from C2.
                    A1 = EvaluatePolynomial(.C1, 6, RootN) - .A(1) / SumSqRoot
                    If .N > 5 Then
                        I1 = 3
                        A2 = -.A(2) / SumSqRoot + EvaluatePolynomial(.C2, 6, RootN)
                        Fac = 2 * (.A(1) * .A(1) + .A(2) * .A(2))
                        ' Scale is chosen so that twice the sum of squared weights equals 1: the
                        ' corrected leading weights take their share and the rest are shrunk to
                        ' fill the remainder.
                        Scale = Math.Sqrt(Math.Abs((SumSq - Fac) / (1 - 2 * (A1 * A1 + A2 * A2))))
                        .A(1) = A1
                        .A(2) = A2
                    Else
                        I1 = 2
                        Scale = Math.Sqrt((SumSq - 2 * .A(1) * .A(1)) / (1 - 2 * A1 * A1))
                        .A(1) = A1
                    End If
                    For R = I1 To .N2
                        ' Negation turns the negative lower-half scores into positive weights,
                        ' matching the sign of the corrected leading weights.
                        .A(R) = -.A(R) / Scale
                    Next
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Computes the W statistic and its upper-tail p-value PW for N values, with IFault reporting
    ''' why it stopped early. It does not call InitializeConstants, so .A must already hold the
    ''' weights for this same N.
    ''' </summary>
    Public Sub ComputePValue(ByRef N As Integer, ByRef X() As Double, ByRef W As Double, ByRef PW As Double, ByRef IFault As Integer)
        Dim AN, ASA, Factor, Delta, Gamma As Double
        Dim I As Integer

        W = 0
        PW = 1
        If N < 3 Then Return
        ' X is sorted through SortRoutines.SortDoubles; the order check in the loop below relies
        ' on an ascending 1-based array.
        SortRoutines.SortDoubles(N, X)
        PW = 1
        If W >= 0 Then W = 1
        AN = N
        IFault = 1

        Dim J As Integer
        Dim BF, M As Double
        Dim NCens As Integer = N - N
        IFault = 4
        If NCens < 0 Or NCens > 0 And N < 20 Then Return
        IFault = 5
        Delta = NCens / AN
        If Delta > 0.8 Then Return

        Dim Range, S, SA, SAX, SSA, SSASSX, SSX, SX, W1, XI, XSX, XX, LogW1 As Double
        Dim Z90F, Z95F, Z99F, ZBar, ZFM, ZSD As Double

        With AppGlobals.NormalityTests(0)
            If W >= 0 Then
                IFault = 6
                ' A range below .Small (all values nearly equal) returns with IFault 6 and PW 1,
                ' because dividing by the range would be meaningless.
                Range = X(N) - X(1)
                If Range < .Small Then Return
                IFault = 7
                XX = X(1) / Range
                SX = XX
                SA = -.A(1)
                J = N - 1
                ' J runs as N+1-I, so lower-half positions subtract A(I) and upper-half positions
                ' add the mirrored A(J), with the middle skipped. A decrease larger than .Small
                ' returns with IFault 7.
                For I = 2 To N
                    XI = X(I) / Range
                    If XX - XI > .Small Then Return
                    SX += XI
                    If I <> J Then
                        If I < J Then
                            SA -= .A(I)
                        Else
                            SA += .A(J)
                        End If
                    End If
                    XX = XI
                    J -= 1
                Next
                IFault = 0
                ' Samples above 50000 still get a result but are flagged with IFault 2.
                If N > 50000 Then IFault = 2
                SA /= N
                SX /= N
                SSA = 0
                SSX = 0
                SAX = 0
                ' Second pass: centred weights ASA and centred scaled data XSX build the sums of
                ' squares and the cross product.
                J = N
                For I = 1 To N
                    If I <> J Then
                        If I < J Then
                            ASA = -.A(I) - SA
                        Else
                            ASA = .A(J) - SA
                        End If
                    Else
                        ASA = -SA
                    End If
                    XSX = X(I) / Range - SX
                    SSA += ASA * ASA
                    SSX += XSX * XSX
                    SAX += ASA * XSX
                    J -= 1
                Next
                SSASSX = Math.Sqrt(SSA * SSX)
                ' The product of sum and difference equals SSA·SSX − SAX², so W1 = 1 −
                ' SAX²/(SSA·SSX) and W becomes the squared correlation between the weights and the
                ' ordered data.
                W1 = (SSASSX - SAX) * (SSASSX + SAX) / (SSA * SSX)
            Else
                W1 = 1 + W
                IFault = 0
            End If
            W = 1 - W1
            If N = 3 Then
                ' At N=3 the p-value has a closed form, (6/π)·(asin(√W) − π/3), and the function
                ' returns before the normalising transform.
                PW = 1.909859 * (Math.Asin(Math.Sqrt(W)) - 1.047198)
                Return
            End If
            LogW1 = Math.Log(W1)
            XX = Math.Log(AN)
            M = 0
            S = 1
            ' Small samples (N <= 11) transform log(1−W) against a bound Gamma that is linear in
            ' N, with M and S cubic in N. Larger samples use polynomials in log N directly.
            If N <= 11 Then
                Gamma = EvaluatePolynomial(.G, 2, AN)
                ' Past the bound the transform's log is undefined, so PW is set to the tiny .Small
                ' and returned immediately.
                If LogW1 >= Gamma Then
                    PW = .Small
                    Return
                End If
                LogW1 = -Math.Log(Gamma - LogW1)
                M = EvaluatePolynomial(.C3, 4, AN)
                S = Math.Exp(EvaluatePolynomial(.C4, 4, AN))
            Else
                M = EvaluatePolynomial(.C5, 4, XX)
                S = Math.Exp(EvaluatePolynomial(.C6, 3, XX))
            End If
            If NCens > 0 Then
                BF = -Math.Log(Delta)
                Factor = 1 + XX * 0.8378
                Z90F = .Z90 + Factor * Math.Pow(EvaluatePolynomial(.C7, 2, Math.Pow(0.556, XX)), BF)
                Z95F = .Z95 + Factor * Math.Pow(EvaluatePolynomial(.C8, 2, Math.Pow(0.622, XX)), BF)
                Z99F = .Z99 + Factor * Math.Pow(EvaluatePolynomial(.C9, 2, XX), BF)
                ZFM = (Z90F + Z95F + Z99F) / 3
                ZSD = (.Z90 * (Z90F - ZFM) + .Z95 * (Z95F - ZFM) + .Z99 * (Z99F - ZFM)) / 0.56268
                ZBar = ZFM - ZSD * 1.7509
                M += ZBar * S
                S *= ZSD
            End If
            ' Upper-tail normal probability of the standardised transformed value.
            PW = 1 - SpecialFunctions2.NormalCdf((LogW1 - M) / S)
        End With
    End Sub
    ''' <summary>
    ''' Evaluates the polynomial with coefficients C(1)..C(NOrd) at X, so NOrd is the coefficient
    ''' count, not the degree. Only counts 2, 3, 4 and 6 are handled; any other NOrd returns 0.
    ''' </summary>
    Public Function EvaluatePolynomial(ByRef C() As Double, ByRef NOrd As Integer, ByRef X As Double) As Double
        Dim Result As Double = 0
        Select Case NOrd
            Case 2
                Result = C(1) + X * C(2)
            Case 3
                Result = C(1) + X * C(2) + X * X * C(3)
            Case 4
                Result = C(1) + X * (C(2) + X * (C(3) + X * C(4)))
            Case 6
                Dim P As Double = C(5) + X * C(6)
                P = C(4) + X * P
                P = C(3) + X * P
                P = C(2) + X * P
                Result = C(1) + X * P
        End Select
        Return Result
    End Function
    ''' <summary>
    ''' Maps an adjusted goodness-of-fit statistic Z to a p-value with four exp-of-quadratic pieces.
    ''' K counts how many of the cutoffs 0.2, 0.34 and 0.6 Z reaches: Z &lt; 0.2 gives K=1, and Z
    ''' &gt;= 0.6 gives K=4. Example: Z=1.0 gives P = -4.3967 and a p-value of about 0.0123.
    ''' </summary>
    Public Function ComputeProbability(ByRef Z As Double) As Double
        Dim Result As Double
        Dim K As Integer = 4
        Dim I As Integer
        With AppGlobals.NormalityTests(0)
            For I = 1 To 3
                If Z < .ACut2(I) Then K -= 1
            Next
            Dim P As Double = .ACoef2(K, 1) + Z * (.ACoef2(K, 2) + Z * .ACoef2(K, 3))
            Dim Prob As Double
            ' A nonnegative exponent would give a probability above 1, so it is capped at 1.
            If P <= 0 Then
                Prob = Math.Exp(P)
            Else
                Prob = 1
            End If
            ' The two lowest pieces fit the lower tail, so their value is reflected: Z=0.1 gives
            ' exp(-5.559), about 0.0039, and a p-value of about 0.9961.
            If K < 3 Then Prob = 1 - Prob
            Result = Prob
        End With
        Return Result
    End Function
    ''' <summary>
    ''' From probability-transformed values U(1..N), ascending, computes the Cramér–von Mises sum,
    ''' Watson's statistic from it, and the Anderson–Darling statistic.
    ''' </summary>
    Public Sub ComputeStatistic(ByRef U() As Double, ByRef N As Integer, ByRef Mean As Double, ByRef SD As Double,
            ByRef CvM As Double, ByRef Watson As Double, ByRef AD As Double, ByRef IFault As Integer)
        Dim ADSum, Half As Double
        Dim I, K As Integer
        Dim One, AN, Tiny, Total, Two, TwoN As Double
        Dim Zero As Double = 0
        Dim Comp As Double

        Tiny = 1.0E-37
        Half = 0.5
        One = 1
        Two = 2
        AN = N
        TwoN = Two * AN
        Total = Zero
        For I = 1 To N
            ' CvM is accumulated onto whatever value the caller passes in, so it must arrive as 0
            ' for a correct sum.
            CvM = CvM + (U(I) - (Two * I - One) / TwoN) ^ 2
            Total += U(I)
        Next
        ' Watson's form subtracts N·(mean U − 0.5)² from the Cramér–von Mises sum.
        Watson = CvM - AN * (Total / AN - Half) ^ 2
        ADSum = Zero
        K = N
        For I = 1 To N
            ' Values below 1e-37 are clamped in the caller's array, and 1 − U(K) likewise, so the
            ' logarithm never sees zero.
            If U(I) < Tiny Then U(I) = Tiny
            Comp = One - U(K)
            If Comp < Tiny Then Comp = Tiny
            ' K runs from N downward, pairing the I-th smallest U with the I-th largest, weighted
            ' by 2I−1.
            ADSum += (Two * I - One) * Math.Log(U(I) * Comp)
            K -= 1
        Next
        ' Anderson–Darling: A² = −N − (1/N)·Σ(2I−1)·log(U(I)·(1−U(N+1−I))).
        AD = -ADSum / AN - AN
    End Sub
    ''' <summary>
    ''' Transforms the data through the fitted normal, gets the Anderson–Darling statistic from
    ''' ComputeStatistic, applies a small-sample factor, and converts it to Prob with
    ''' ComputeProbability. X must be ascending for the pairing in ComputeStatistic.
    ''' </summary>
    Public Sub ComputeTestStatistics(ByRef N As Integer, ByRef X() As Double, ByRef Mean As Double, ByRef SD As Double,
            ByRef AStat As Double, ByRef Prob As Double, ByRef IFault As Integer)
        Dim Dummy1, Watson, Dummy2, CvM As Double
        Dim I As Integer
        Dim U(N) As Double

        For I = 1 To N
            ' With SD of zero every U stays 0 and is later clamped to the tiny floor, giving a
            ' very large statistic.
            If SD > 0 Then
                U(I) = SpecialFunctions2.NormalCdf((X(I) - Mean) / SD)
            End If
        Next
        ComputeStatistic(U, N, Dummy1, Dummy2, CvM, Watson, AStat, IFault)
        ' Small-sample factor 1 + 0.75/N + 2.25/N²: for N=20 it is 1.043125.
        AStat = AStat * (1 + 0.75 / N + 2.25 / (CDbl(N) * N))
        Prob = ComputeProbability(AStat)
    End Sub
    ''' <summary>
    ''' Same W calculation as ComputePValue but without sorting, and it rebuilds the weight cache
    ''' itself. It returns either a p-value (IFault 0) or a normal score Z (IFault 1), which
    ''' RunSimulation uses to pick which threshold to apply.
    ''' </summary>
    Public Sub ComputeExactStatistic(ByRef N As Integer, ByRef X() As Double, ByRef W As Double, ByRef PW As Double,
            ByRef Z As Double, ByRef IFault As Integer)
        Dim W1 As Double

        W = 0
        PW = 1
        If N < 3 Then
            IFault = 0
            Return
        End If
        InitializeConstants(N)
        PW = 1
        ' W is now 1, so each early return below reports W=1 and PW=1 with IFault 0, which reads
        ' as "not rejected".
        If W >= 0 Then W = 1

        Dim ASA, Gamma As Double
        Dim I, J As Integer
        Dim M, Range, S, SA, SAX, SSA, SSASSX, SSX, SX, XI, XSX, XX, LogW1 As Double

        With AppGlobals.NormalityTests(0)
            If W >= 0 Then
                Range = X(N) - X(1)
                If Range < .Small Then
                    IFault = 0
                    Return
                End If
                XX = X(1) / Range
                SX = XX
                SA = -.A(1)
                J = N - 1
                For I = 2 To N
                    XI = X(I) / Range
                    If XX - XI > .Small Then
                        IFault = 0
                        Return
                    End If
                    SX += XI
                    If I <> J Then
                        If I < J Then
                            SA -= .A(I)
                        Else
                            SA += .A(J)
                        End If
                    End If
                    XX = XI
                    J -= 1
                Next
                SA /= N
                SX /= N
                SSA = 0
                SSX = 0
                SAX = 0
                J = N
                For I = 1 To N
                    If I <> J Then
                        If I < J Then
                            ASA = -.A(I) - SA
                        Else
                            ASA = .A(J) - SA
                        End If
                    Else
                        ASA = -SA
                    End If
                    XSX = X(I) / Range - SX
                    SSA += ASA * ASA
                    SSX += XSX * XSX
                    SAX += ASA * XSX
                    J -= 1
                Next
                SSASSX = Math.Sqrt(SSA * SSX)
                ' Skipping the division when either sum of squares is zero leaves W1 at 0.
                If SSA > 0 And SSX > 0 Then
                    W1 = (SSASSX - SAX) * (SSASSX + SAX) / (SSA * SSX)
                End If
            Else
                W1 = 1 + W
            End If
            W = 1 - W1
            If N = 3 Then
                IFault = 0
                PW = 1.909859 * (Math.Asin(Math.Sqrt(Math.Abs(W))) - 1.047198)
                Return
            End If
            If W1 > 0 Then
                LogW1 = Math.Log(W1)
            Else
                LogW1 = -99
            End If
            XX = .LogN
            M = 0
            S = 1
            If N <= 11 Then
                Gamma = EvaluatePolynomial(.G, 2, .NDbl)
                If LogW1 >= Gamma Then
                    IFault = 0
                    PW = .Small
                    Return
                End If
                LogW1 = -Math.Log(Gamma - LogW1)
                M = EvaluatePolynomial(.C3, 4, .NDbl)
                S = Math.Exp(EvaluatePolynomial(.C4, 4, .NDbl))
            Else
                M = EvaluatePolynomial(.C5, 4, XX)
                S = Math.Exp(EvaluatePolynomial(.C6, 3, XX))
            End If
            ' On this path PW stays at 1 and only Z carries the result, which is why RunSimulation
            ' compares Z with ZAlpha when IFault is not 0.
            IFault = 1
            If S > 0 Then
                Z = (LogW1 - M) / S
            Else
                Z = 0
            End If
        End With
    End Sub
    ''' <summary>
    ''' Runs one trial: computes summary values, sums and moments of X(1..N), then each active
    ''' test's statistic, and records Tested and Rejected per test index. Index 0 means "any test".
    ''' Thresholds must already be in place from PopulateTestPlan.
    ''' </summary>
    Public Sub RunSimulation(ByRef Mode As Integer, ByRef N As Integer, ByRef X() As Double, ByRef Tested() As Integer, ByRef Rejected() As Integer)
        Dim ADFault As Integer
        Dim Slots As ModelData.ObjectSlots
        Dim NoWeights() As Double = Nothing
        Dim Res As HeatMapPlotTypes.SimResult
        Dim SWFault As Integer
        Dim SWZ As Double

        ' ReDim without Preserve zeroes both arrays on each call, so flags from the previous trial
        ' never carry over.
        ReDim Tested(AppGlobals.NormalityTests(0).NumTests)
        ReDim Rejected(AppGlobals.NormalityTests(0).NumTests)
        ExpansionSolver.Reset(Slots)
        Res.NumRows = N

        Dim Diff, Dev, Frac As Double
        Dim K, I As Integer
        Dim Prev As Double
        Dim Moments() As Double
        Dim Median, Pw As Double
        Dim Index() As Integer
        Dim Sums() As Double
        Dim Sorted(N) As Double
        ReDim Index(N)
        Res.NumMissing = 0
        Res.Count = N
        Res.Sum = 0
        Dim Value, Cdf As Double
        ' The sorted copy leaves the caller's X untouched; Index is the identity order passed to
        ' the quantile routine.
        For I = 1 To N
            Sorted(I) = X(I)
            Res.Sum = Res.Sum + X(I)
            Index(I) = I
        Next
        SortRoutines.SortDoubles(N, Sorted)
        Res.Mean = Res.Sum / Res.Count
        Median = Interpolation.InterpolateQuantile(1, 0.5, N, Sorted, Index, 0, NoWeights)
        Res.Median = Median
        Res.Range = Sorted(N) - Sorted(1)
        ReDim Sums(8)
        ReDim Moments(8)
        Res.NumUnique = 0
        ' Very negative sentinel so that the first sorted value always counts as a new unique
        ' value.
        Prev = -1.432532E+297
        For I = 1 To N
            Value = Sorted(I)
            If Value <> Prev Then
                Res.NumUnique = Res.NumUnique + 1
                Prev = Value
            End If
            Dev = Value - Res.Mean
            Pw = Dev * Dev
            ' One pass builds Sums(k) = Σ(x−mean)^k for k = 2..8 by repeated multiplication;
            ' ComputeBoundaries needs up to the eighth.
            For K = 2 To 8
                Sums(K) = Sums(K) + Pw
                Pw *= Dev
            Next
        Next
        For K = 2 To 8
            ' Near-zero sums are set to 0 and their Moments entry is left at the 0 from ReDim, so
            ' a constant sample yields zero moments rather than rounding noise.
            If Math.Abs(Sums(K)) < AppGlobals.MinValue Then
                Sums(K) = 0
            ElseIf Res.Count > 0 Then
                Moments(K) = Sums(K) / Res.Count
            End If
        Next
        ' Sample variance with the N−1 divisor; StdDev feeds the normal transforms, the range
        ' ratio and the distance statistic below.
        Res.Variance = Sums(2) / (Res.Count - 1)
        If Res.Variance < AppGlobals.MinValue Then Res.Variance = 0
        Res.StdDev = Math.Sqrt(Res.Variance)
        ' These keep AppGlobals.MinDoubleLimit unless the corresponding computation below
        ' overwrites them.
        Res.DispersionStat = AppGlobals.MinDoubleLimit
        Res.ADStat = AppGlobals.MinDoubleLimit
        Res.ADProb = AppGlobals.MinDoubleLimit
        Res.SWStat = AppGlobals.MinDoubleLimit
        Res.SWProb = AppGlobals.MinDoubleLimit

        ' Test 4: the dispersion ratio around the median is rejected when it is above the fitted
        ' threshold.
        ComputeDispersion(N, Sorted, Res.Median, Res.DispersionStat)
        If AppGlobals.NormalityTests(0).NTest(4).Active <> 0 Then
            Tested(4) = 1
            If Res.DispersionStat > AppGlobals.NormalityTests(0).NTest(4).ZAlpha Then Rejected(4) = 1
        End If

        If N >= 3 Then
            ComputeExactStatistic(N, Sorted, Res.SWStat, Res.SWProb, SWZ, SWFault)
            If AppGlobals.NormalityTests(0).NTest(7).Active <> 0 Then
                Tested(7) = 1
                ' With fault code 0 the p-value is compared with Alpha; otherwise the returned
                ' normal score Z is compared with the one-sided cutoff.
                If SWFault = 0 Then
                    If Res.SWProb < AppGlobals.NormalityTests(0).NTest(7).Alpha Then Rejected(7) = 1
                Else
                    If SWZ > AppGlobals.NormalityTests(0).NTest(7).ZAlpha Then Rejected(7) = 1
                End If
            End If
        End If

        If N >= 8 Then
            ' The Anderson–Darling statistic and its p-value are computed only from N=8, matching
            ' test 1's NMin.
            ComputeTestStatistics(N, Sorted, Res.Mean, Res.StdDev, Res.ADStat, Res.ADProb, ADFault)
            If AppGlobals.NormalityTests(0).NTest(1).Active <> 0 Then
                Tested(1) = 1
                If Res.ADProb < AppGlobals.NormalityTests(0).NTest(1).Alpha Then Rejected(1) = 1
            End If
        End If

        ' Slots is reset again so that no field from earlier use carries into the moment
        ' statistics; Weight is set afterwards.
        ExpansionSolver.Reset(Slots)
        If Res.StdDev > 0 Then
            Slots.Weight = Res.Range / Res.StdDev
            If AppGlobals.NormalityTests(0).NTest(6).Active <> 0 Then
                Tested(6) = 1
                ' Test 6 rejects when range/SD falls outside the tabulated [ZAlpha, ZAlpha2] band
                ' in either direction.
                If Slots.Weight < AppGlobals.NormalityTests(0).NTest(6).ZAlpha Or Slots.Weight > AppGlobals.NormalityTests(0).NTest(6).ZAlpha2 Then Rejected(6) = 1
            End If
        End If

        ' Tier 8 enables the higher-moment block in ComputeBoundaries. Payload2=0 and Payload6=1
        ' stay in place when its N or variance guards skip those stages.
        Slots.Tier = 8
        Slots.Payload2 = 0.0
        Slots.Payload6 = 1.0
        ComputeBoundaries(Res.Count, Sums, Moments, Slots)

        If AppGlobals.NormalityTests(0).NTest(8).Active <> 0 Then
            Tested(8) = 1
            ' Test 8 compares a late-bound Math result of the skewness z (Payload2) with its
            ' two-sided cutoff.
            If NewLateBinding.LateGet(Nothing, GetType(Math), StringTable5.GetResourceId(314095), New Object() {Slots.Payload2}, Nothing, Nothing, Nothing) > AppGlobals.NormalityTests(0).NTest(8).ZAlpha Then Rejected(8) = 1
        End If

        If AppGlobals.NormalityTests(0).NTest(3).Active <> 0 Then
            Tested(3) = 1
            If NewLateBinding.LateGet(Nothing, GetType(Math), StringTable5.GetResourceId(314095), New Object() {Slots.Payload5}, Nothing, Nothing, Nothing) > AppGlobals.NormalityTests(0).NTest(3).ZAlpha Then Rejected(3) = 1
        End If

        If AppGlobals.NormalityTests(0).NTest(5).Active <> 0 Then
            Tested(5) = 1
            ' Test 5 compares a late-bound result of the combined skewness-and-kurtosis value
            ' (Payload7) with the chi-square cutoff.
            If NewLateBinding.LateGet(Nothing, GetType(Math), StringTable5.GetResourceId(314095), New Object() {Slots.Payload7}, Nothing, Nothing, Nothing) > AppGlobals.NormalityTests(0).NTest(5).ZAlpha Then Rejected(5) = 1
        End If

        If Res.StdDev > 0 Then
            Res.KSStat = 0
            For I = 1 To N
                Cdf = SpecialFunctions2.NormalCdf((Sorted(I) - Res.Mean) / Res.StdDev)
                Frac = I / Res.Count
                ' Largest gap between the empirical step function and the fitted normal CDF,
                ' checked on both sides of each step: |I/N − F| and F − (I−1)/N.
                Diff = Math.Max(Math.Abs(Frac - Cdf), Cdf - (I - 1) / Res.Count)
                If Diff > Res.KSStat Then Res.KSStat = Diff
            Next
        End If

        If AppGlobals.NormalityTests(0).NTest(2).Active <> 0 Then
            Tested(2) = 1
            ' Test 2 rejects when the distance exceeds the fitted threshold from PopulateTestPlan.
            If Res.KSStat > AppGlobals.NormalityTests(0).NTest(2).ZAlpha Then Rejected(2) = 1
        End If

        ' Index 0 becomes 1 when any test ran, and is rejected when any test that ran rejected.
        For K = 1 To AppGlobals.NormalityTests(0).NumTests
            If Tested(K) = 1 Then
                Tested(0) = 1
                If Rejected(K) = 1 Then Rejected(0) = 1
            End If
        Next
    End Sub
    ''' <summary>
    ''' Pushes current parameter values into the distribution description: any parameter or
    ''' component weight with a nonzero DType takes SimParms.X(DType). Weights are then normalised
    ''' through Sampler.
    ''' </summary>
    Public Sub CopyDataToSim(ByRef SimParms As SimulationMethods.PASSM1SimType, ByRef Data As SimulationMethods.SimDataType)
        Dim C, I, K, P As Integer

        For C = 1 To Data.NComps
            For I = 1 To Data.Comp(C).NDist
                For P = 1 To Data.Comp(C).Dist(I).NParms
                    K = Data.Comp(C).Dist(I).Parms(P).DType
                    If K <> 0 Then Data.Comp(C).Dist(I).Parms(P).D = SimParms.X(K)
                Next
            Next
            K = Data.Comp(C).Weight.DType
            If K <> 0 Then Data.Comp(C).Weight.D = SimParms.X(K)
        Next
        Sampler.NormalizeWeights(Data)
    End Sub
    ''' <summary>
    ''' Reads one column Col of Values into SimParms, using rows 1, 2, 4, 5 and 6 for the two means,
    ''' Alpha, Beta and N1. Rows 1–3 and 7–9 feed X(1..6) only where the matching TSim flag is
    ''' nonzero. It then derives the critical values and copies X into the distribution description.
    ''' </summary>
    Public Sub LoadSimParameters(ByRef Count1 As Integer, ByRef Count2 As Integer, ByRef Col As Integer,
            ByRef SimParms As SimulationMethods.PASSM1SimType, ByRef Values(,) As Double, ByRef TSim As SampleSizeTypes.PassTSimType)
        Count1 = 0
        Count2 = 0
        SimParms.Mean1 = Values(1, Col)
        SimParms.Mean2 = Values(2, Col)
        SimParms.D0 = SimParms.Mean2 - SimParms.Mean1
        SimParms.Alpha = Values(4, Col)
        SimParms.Beta = Values(5, Col)
        SimParms.N1 = Values(6, Col)
        ' N1 is floored at 1 so that the later degrees of freedom N1−1 stay nonnegative.
        If SimParms.N1 < 1 Then SimParms.N1 = 1
        ' X is resized to the parameter count, so any X entry whose flag is zero stays 0 and
        ' CopyDataToSim writes that 0 into parameters that refer to it.
        ReDim SimParms.X(TSim.Sim(1).P.LenParms)
        If TSim.Sim(1).P.P(1) <> 0 Then SimParms.X(1) = Values(1, Col)
        If TSim.Sim(1).P.P(2) <> 0 Then SimParms.X(2) = Values(2, Col)
        If TSim.Sim(1).P.P(3) <> 0 Then SimParms.X(3) = Values(3, Col)
        If TSim.Sim(1).P.P(4) <> 0 Then SimParms.X(4) = Values(7, Col)
        If TSim.Sim(1).P.P(5) <> 0 Then SimParms.X(5) = Values(8, Col)
        If TSim.Sim(1).P.P(6) <> 0 Then SimParms.X(6) = Values(9, Col)
        SimParms.Power = 1 - SimParms.Beta
        ComputeAlphaLevels(SimParms.Alpha, SimParms.Alpha1, SimParms.N1, SimParms.Xa, SimParms.CSLow, SimParms.CSHi, TSim)
        SimParms.Old1 = AppGlobals.MinDoubleLimit
        SimParms.Old2 = AppGlobals.MinDoubleLimit
        CopyDataToSim(SimParms, TSim.Sim(1))
        Values(1, Col) = SimParms.Mean1
        Values(2, Col) = SimParms.Mean2
    End Sub
    ''' <summary>
    ''' Chooses the tail probability Alpha1 by AltHypo (1 and 2 are one-sided, anything else
    ''' two-sided) and derives chi-square bounds with 2·N1 degrees of freedom and a t cutoff with
    ''' N1−1. CSHi is set only in the two-sided case.
    ''' </summary>
    Public Sub ComputeAlphaLevels(ByRef Alpha As Double, ByRef Alpha1 As Double, ByRef N1 As Double, ByRef Xa As Double,
            ByRef CSLow As Double, ByRef CSHi As Double, ByRef TSim As SampleSizeTypes.PassTSimType)
        Dim TDF As Double
        Dim DF As Double = N1 + N1
        Dim T As Double

        Select Case TSim.AltHypo
            Case 2
                Alpha1 = 1 - Alpha
                CSLow = SpecialFunctions2.ChiSquareQuantile(Alpha, DF)
            Case 1
                Alpha1 = Alpha
                CSLow = SpecialFunctions2.ChiSquareQuantile(1 - Alpha, DF)
            Case Else
                Alpha1 = Alpha / 2
                CSLow = SpecialFunctions2.ChiSquareQuantile(Alpha1, DF)
                CSHi = SpecialFunctions2.ChiSquareQuantile(1 - Alpha1, DF)
        End Select
        TDF = N1 - 1
        T = SpecialFunctions2.StudentTQuantile(Alpha1, TDF)
        Select Case TSim.AltHypo
            Case 1, 2
                Xa = T
            Case Else
                ' The two-sided case stores |t|: Alpha 0.05 with N1=10 gives Alpha1 0.025, t(9)
                ' about −2.262, and Xa 2.262.
                Xa = Math.Abs(T)
        End Select
    End Sub
    ''' <summary>
    ''' Drives the power simulation for sample size N1. It plans thresholds once, runs TSim.Sim(1).N
    ''' trials through RunSimulation, then turns each test's rejection count into power, beta and an
    ''' interval in SimParms.H.
    ''' </summary>
    Public Sub RunPowerAnalysis(ByRef SimParms As SimulationMethods.PASSM1SimType, ByRef TSim As SampleSizeTypes.PassTSimType, ByRef Panel As PASS_2010.PanelFrm)
        Dim Tested() As Integer = Nothing
        Dim Rejected() As Integer = Nothing
        Dim Sample() As Double = Nothing
        Dim Trial As Integer
        Dim N As Integer = CInt(SimParms.N1)
        Dim Counts(TSim.NumTests) As Integer
        Dim Hits(TSim.NumTests) As Object
        ReDim SimParms.H.BetaTrial(TSim.NumTests)
        ReDim SimParms.H.PowerTrial(TSim.NumTests)
        ReDim SimParms.H.SimCI(TSim.NumTests)
        ' Thresholds depend only on N and Alpha, so they are set once here rather than per trial.
        PopulateTestPlan(N, SimParms.Alpha)

        Dim K As Integer
        For Trial = 1 To TSim.Sim(1).N
            ' The progress note in the panel is refreshed every 10th trial, which limits UI work
            ' inside the loop.
            If Trial Mod 10 = 0 Then
                With Panel
                    RichTextFormatter.SetFormattedText(.RichTextBox_Notes, StringTable5.GetResourceId(1053069) & Trial & StringTable5.GetResourceId(101143) & TSim.Sim(1).N & StringTable5.GetResourceId(1053092) & N)
                End With
                AppHelpers.ShowErrorInReport()
            End If
            Sampler.FillMeanSamples(N, TSim.Sim(1), Sample)
            RunSimulation(0, N, Sample, Tested, Rejected)
            ' Counts(K) tallies trials where test K actually ran and Hits(K) the rejections, so
            ' the power of each test uses its own denominator.
            For K = 0 To TSim.NumTests
                If Tested(K) = 1 Then
                    Counts(K) += 1
                    If Rejected(K) = 1 Then Hits(K) = Hits(K) + 1
                End If
            Next
        Next

        For K = 0 To TSim.NumTests
            ' Tests whose NMin exceeds N get the MinDoubleLimit marker in every output. A test
            ' that qualifies on NMin but never ran (NMax or Alpha left it inactive) keeps the
            ' default values from the ReDim above.
            If AppGlobals.NormalityTests(0).NTest(K).NMin <= N Then
                If Counts(K) > 0 Then
                    ProportionIntervals.ComputeLimitsByCount(TSim.SimAlpha, Counts(K), Hits(K), SimParms.H.SimCI(K))
                    ' Power is hits over trials; for example 37 rejections in 200 trials gives
                    ' 0.185 and beta 0.815.
                    SimParms.H.PowerTrial(K) = CDbl(Hits(K)) / Counts(K)
                    SimParms.H.BetaTrial(K) = 1 - SimParms.H.PowerTrial(K)
                End If
            Else
                SimParms.H.PowerTrial(K) = AppGlobals.MinDoubleLimit
                SimParms.H.BetaTrial(K) = AppGlobals.MinDoubleLimit
                SimParms.H.SimCI(K).Lower = AppGlobals.MinDoubleLimit
                SimParms.H.SimCI(K).Upper = AppGlobals.MinDoubleLimit
                SimParms.H.SimCI(K).Value = AppGlobals.MinDoubleLimit
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns the ratio of the ordinary spread around Center to a robust biweight spread: Stat =
    ''' Σd² / ((N−1)·N·Σd²(1−u²)⁴ / (Σ(1−u²)(1−5u²))²). Stat is 0 for N &lt; 2, for zero MAD, and
    ''' for a non-positive denominator.
    ''' </summary>
    Public Sub ComputeDispersion(ByRef N As Integer, ByRef X() As Double, ByRef Center As Double, ByRef Stat As Double)
        Stat = 0
        If N < 2 Then Return

        Dim Mad, Den As Double
        Dim R As Integer
        Dim Num, Ratio, SumSq, A, B, Dev As Double
        Dim AbsDev(N) As Double
        Dim U As Double

        For R = 1 To N
            AbsDev(R) = Math.Abs(X(R) - Center)
        Next
        SortRoutines.SortDoubles(N, AbsDev)
        ' Median of the absolute deviations: for N=9 both indices are 5, and for N=10 they are 5
        ' and 6, averaged.
        Mad = (AbsDev(CInt(Int(0.5 * N + 0.75))) + AbsDev(CInt(Int(0.5 * N + 1)))) / 2
        ' A zero MAD would make every u infinite, so 0 is returned instead.
        If Mad = 0 Then Return
        ' Points farther than nine MADs from Center fall outside the biweight band and add only to
        ' SumSq.
        Mad = 9 * Mad
        Num = 0
        Den = 0
        SumSq = 0
        For R = 1 To N
            Dev = X(R) - Center
            U = Dev / Mad
            Dev *= Dev
            SumSq += Dev
            ' Inside the band, each point adds d²·(1−u²)⁴ to the numerator and (1−u²)(1−5u²) to
            ' the denominator, so the weight fades smoothly to zero at the band edge.
            If Math.Abs(U) < 1 Then
                U *= U
                B = 1 - 5 * U
                A = 1 - U
                Num += Dev * A * A * A * A
                Den += A * B
            End If
        Next
        If Den > 0 Then
            ' Ratio becomes N·Num/Den², the robust variance; scaling by N−1 and dividing SumSq by
            ' it gives the sample variance over the robust variance.
            Ratio = N / Den
            Ratio = Math.Abs(Ratio * (Num / Den))
            Stat = (N - 1.0) * Ratio
            If Stat > 0 Then
                Stat = SumSq / Stat
            Else
                Stat = 0
            End If
        Else
            Stat = 0
        End If
    End Sub

End Module
End Namespace
