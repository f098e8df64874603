' Computes rank-based and multiple-comparison test statistics: a Wilcoxon signed-rank test with an
' alternative sign (binomial) test, lookups of tabled count probabilities, a one-way ANOVA F
' ratio, a tie-corrected Kruskal-Wallis statistic, and critical values of studentized-range style
' comparisons found by numerical integration. The comparison path runs from
' ComputeBoundsProbability to ComputeDistributionCoefficients. That routine resets the
' module-level McState through InitializeTables and fills the error degrees of freedom and
' coefficients, then ComputeConfidenceBounds gives a starting bracket and SolveRoot refines it by
' calling IntegrateDensity, ComputeIntegrand and ComplementProbabilities. Every integration
' routine reads McState, so InitializeTables and the coefficient setup must run before
' IntegrateDensity or ComputeIntegrand is called. Arguments are passed ByRef throughout, and some
' routines, SolveRoot in particular, overwrite the caller's variables.
Option Strict Off
Option Explicit On
Namespace Charting
Module RankTests
    ''' <summary>
    ''' Shared state for the comparison routines. InitializeTables sets its tolerances, limits and
    ''' quadrature node and weight tables, ComputeDistributionCoefficients adds the error degrees of
    ''' freedom, their half, its log-gamma and the A and C coefficients, and IntegrateDensity,
    ''' ComputeIntegrand and ComputeConfidenceBounds read those values. Being a single module-level
    ''' value it holds one configuration at a time, and each ComputeDistributionCoefficients call
    ''' replaces what an earlier one stored.
    ''' </summary>
    Private McState As SampleSizeTypes.MCProbType
    ''' <summary>
    ''' Replaces the caller's whole result with a freshly constructed WilcoxonType, so counts and
    ''' probabilities from a previous run are cleared before the next one.
    ''' </summary>
    Public Sub ResetWilcoxonResult(ByRef Test As SampleSizeTypes.WilcoxonType)
        Test = New SampleSizeTypes.WilcoxonType
    End Sub
    ''' <summary>
    ''' Compares each of the M values ck(1..M) with the reference Diff, classifies the differences
    ''' as below, above or equal, and then N chooses the test. N = 0 ranks the absolute differences
    ''' with mid-ranks for ties, forms the signed-rank sum with exact or normal-approximation tail
    ''' probabilities and returns. Any other N skips ranking and fills the binomial sign-test
    ''' probabilities instead. All results go into Test, whose AltHypo and HypoProb the caller must
    ''' set beforehand; arrays are 1-based, so ck needs an upper bound of at least M.
    ''' </summary>
    Public Sub ComputeWilcoxonTest(ByRef N As Integer, ByRef M As Integer, ByRef ck As Double(), ByRef Diff As Double, ByRef Test As SampleSizeTypes.WilcoxonType)
        '------------------------------------------------------------------
        'Purpose   : To carry out Wilcoxon's Signed Rank Test
        '         This version applies the " half-mean-rank" approach
        '         rather than assuming zeros represent smallest differences
        '------------------------------------------------------------------
        Dim H As Integer, I0 As Integer
        Dim Dif As Double
        Dim IStart As Integer
        Dim J0 As Double
        Dim ct As Integer
        Dim Stdray As Double
        Dim m0 As Integer
        Dim prevc As Double
        Dim y As Double
        Dim Variance As Double
        Dim Ranks() As Double
        Dim Rank() As Double
        Dim AscRanks() As Integer
        Dim Sign() As Integer

        ' Index 0 of every work array stays unused; the counts are reset here because Test may
        ' still hold values from an earlier call.
        IStart = 1
        ReDim Ranks(M)
        ReDim AscRanks(M)
        ReDim Sign(M)
        Test.NumZeros = 0
        Test.Numuppers = 0
        Test.Numlowers = 0
        For H = IStart To M
            Dif = SpecialFunctions.AddExact(ck(H), -Diff)
            ' Sign codes are 1 for a value below Diff, 2 for above and 0 for an exact match; the
            ' signed-rank sum later adds only code 2, and code 0 marks zero differences whose tied
            ' runs are kept out of the tie correction.
            Select Case System.Math.Sign(Dif)
                Case -1
                    Sign(H) = 1
                    Test.Numlowers = Test.Numlowers + 1
                Case 1
                    Sign(H) = 2
                    Test.Numuppers = Test.Numuppers + 1
                Case Else
                    Sign(H) = 0
                    Test.NumZeros = Test.NumZeros + 1
            End Select
            ' Zero differences keep absolute value 0, so they sort first and take the lowest
            ' ranks; the mean and variance formulas later remove the share those zero ranks would
            ' contribute.
            Ranks(H) = System.Math.Abs(Dif)
        Next H
        Select Case N
            Case 0
                ' AscRanks is then read as the indices of Ranks in ascending order of absolute
                ' difference, so sorted position H is also the provisional rank H.
                SortRoutines.ArgSortDoubles(M, Ranks, AscRanks)
                AppHelpers.ShowErrorInReport()
                ReDim Rank(M)
                ' The previous-value marker starts one below the smallest absolute difference, so
                ' the first sorted item can never match it and always opens a new run.
                prevc = Ranks(AscRanks(1)) - 1
                Test.Multiplicity = 0.0
                Test.NumTieSets = 0
                ' Assigns mid-ranks to runs of equal absolute differences: J0 counts the current
                ' run and Stdray sums its positions, and when the run ends each member gets Stdray
                ' / J0. Example: sorted values 0.5, 1.2, 1.2, 3.0 sit at positions 1 to 4; the run
                ' of 1.2 has Stdray 2 + 3 = 5 and J0 2, so both get 2.5, and as a run of non-zero
                ' differences it adds 2 * (2 * 2 - 1) = 6 to Multiplicity and one tie set.
                For H = IStart To M
                    I0 = AscRanks(H)
                    Rank(I0) = H
                    Select Case Ranks(I0)
                        ' An exact match with the previous value extends the run; averaging waits
                        ' until a different value arrives or the data run out.
                        Case prevc
                            'counter
                            J0 = J0 + 1
                            'sum
                            Stdray = Stdray + H
                            'last item
                            Select Case H
                                ' On the final sorted item an open run has no later value to close
                                ' it, so it is averaged here; the run includes the current
                                ' position, hence offsets 0 to J0 - 1.
                                Case M
                                    Select Case J0
                                        Case Is > 1
                                            Stdray = Stdray / J0
                                            For ct = 0 To J0 - 1
                                                Rank(AscRanks(H - ct)) = Stdray
                                            Next ct
                                            ' Only runs of non-zero differences enter the tie
                                            ' correction; all members of a run share one absolute
                                            ' value, so either all of them or none are zero
                                            ' differences and the current item's sign code decides
                                            ' for the run.
                                            Select Case Sign(I0)
                                                Case 0
                                                Case Else
                                                    Test.NumTieSets = Test.NumTieSets + 1
                                                    Test.Multiplicity = Test.Multiplicity + _
                                                        (J0 * (J0 * J0 - 1))
                                            End Select
                                    End Select
                            End Select
                        ' A new value closes the previous run, whose members sit at positions H -
                        ' 1 back to H - J0; m0 holds the sign code of the item just before this
                        ' one, so runs of zero differences again skip the multiplicity and tie-set
                        ' counts.
                        Case Else
                            Select Case J0
                                Case Is > 1
                                    Stdray = Stdray / J0
                                    For ct = 1 To J0
                                        Rank(AscRanks(H - ct)) = Stdray
                                    Next ct
                                    Select Case m0
                                        Case 0
                                        Case Else
                                            Test.Multiplicity = Test.Multiplicity + _
                                                (J0 * (J0 * J0 - 1))
                                            Test.NumTieSets = Test.NumTieSets + 1
                                    End Select
                                Case Else
                            End Select
                            ' The current item opens a new run of length 1 with position sum H;
                            ' runs that stay at length 1 keep the rank H set above.
                            J0 = 1
                            prevc = Ranks(I0)
                            Stdray = H
                    End Select
                    'previous
                    m0 = Sign(I0)
                Next H
                ' A final tied run has already been averaged inside the loop; if no tie set was
                ' counted by then, NumTieSets is raised to 1, which also happens when that run
                ' consists of zero differences.
                Select Case J0
                    Case Is > 1
                        'deal with last item(s)
                        If Test.NumTieSets = 0 Then Test.NumTieSets = 1
                End Select
                'Find positive differences
                Test.SumRanks = 0.0
                ' SumRanks is the signed-rank statistic, the sum of the mid-ranks of differences
                ' above Diff; zeros occupy the lowest ranks, so every positive difference is
                ' ranked above them.
                For H = IStart To M
                    Select Case Sign(H)
                        Case 2
                            Test.SumRanks = Test.SumRanks + Rank(H)
                    End Select
                Next H
                'find sum of ranks of those differences which are
                'greater than zero
                y = M
                ' Null mean of SumRanks when the z zeros hold the lowest ranks and are then
                ' dropped: (M(M + 1) - z(z + 1)) / 4. Example: M = 10 with z = 2 gives (110 - 6) /
                ' 4 = 26.
                Test.MeanRanks = (y * (y + 1) - Test.NumZeros * (Test.NumZeros + 1.0)) / 4.0
                ' Variance numerator with the zeros removed, M(M + 1)(2M + 1) - z(z + 1)(2z + 1);
                ' the next step subtracts half the tie multiplicity and divides by 24. Example: M
                ' = 4 with no zeros or ties gives 4 * 5 * 9 / 24 = 7.5, a standard deviation near
                ' 2.74.
                Variance = y * (y + 1) * (y + y + 1) - Test.NumZeros * (Test.NumZeros + 1.0) * (Test.NumZeros + Test.NumZeros + 1.0)
                Variance = (Variance - (Test.Multiplicity / 2.0)) / 24
                ' Abs keeps Sqrt defined if the tie subtraction leaves the variance slightly
                ' negative.
                Test.StddevRanks = System.Math.Sqrt(System.Math.Abs(Variance))
                ' Fewer than 38 values use the exact signed-rank distribution of M and SumRanks;
                ' 38 or more use a continuity-corrected normal approximation.
                Select Case M
                    Case Is < 38
                        '----------------------
                        'Use exact probabilities
                        '----------------------
                        Select Case Test.AltHypo
                            ' AltHypo 2 fills only the lower tail and 1 only the upper tail; any
                            ' other value computes both and reports the two-sided probability as
                            ' twice the smaller tail.
                            Case 2
                                Test.ZccProb.Lower = SpecialFunctions2.WilcoxonSignedRankProbability(0, M, Test.SumRanks)
                            Case 1
                                Test.ZccProb.Upper = SpecialFunctions2.WilcoxonSignedRankProbability(1, M, Test.SumRanks)
                            Case Else
                                Test.ZccProb.Lower = SpecialFunctions2.WilcoxonSignedRankProbability(0, M, Test.SumRanks)
                                Test.ZccProb.Upper = SpecialFunctions2.WilcoxonSignedRankProbability(1, M, Test.SumRanks)
                                ' Example: Lower 0.03 and Upper 0.98 give Both = 2 * 0.03 = 0.06.
                                Select Case Test.ZccProb.Lower
                                    Case Is < Test.ZccProb.Upper
                                        Test.ZccProb.Both = 2 * Test.ZccProb.Lower
                                    Case Else
                                        Test.ZccProb.Both = 2 * Test.ZccProb.Upper
                                End Select
                        End Select
                        ' Returning here keeps the sign-test block at the end from running when N
                        ' = 0.
                        Exit Sub
                    Case Else
                        '----------------------
                        'Use approximations
                        '----------------------
                        Select Case Test.AltHypo
                            'From Zar: Page 472. [If no ties then corrammount = 0]
                            Case 2
                                ' A zero standard deviation, for instance when every difference is
                                ' zero, gives z = 0 instead of a division by zero.
                                Select Case Test.StddevRanks
                                    Case Is > 0.0
                                        ' The lower-tail z adds 0.5 as continuity correction.
                                        ' Example: M = 38 with no zeros or ties gives mean 370.5
                                        ' and standard deviation about 68.95, so SumRanks 300
                                        ' yields z = (300 - 370.5 + 0.5) / 68.95, about -1.02, and
                                        ' Lower is NormalCdf of that.
                                        Test.zcc.Lower = (Test.SumRanks - Test.MeanRanks + 0.5) / Test.StddevRanks
                                    Case Else
                                        Test.zcc.Lower = 0
                                End Select
                                Test.ZccProb.Lower = SpecialFunctions2.NormalCdf(Test.zcc.Lower)
                            Case 1
                                Select Case Test.StddevRanks
                                    Case Is > 0.0
                                        ' The upper-tail z subtracts 0.5 instead, and its
                                        ' probability is the upper normal tail, 1 minus NormalCdf.
                                        Test.zcc.Upper = (Test.SumRanks - Test.MeanRanks - 0.5) / Test.StddevRanks
                                    Case Else
                                        Test.zcc.Upper = 0
                                End Select
                                Test.ZccProb.Upper = 1 - SpecialFunctions2.NormalCdf(Test.zcc.Upper)
                            Case Else
                                Select Case Test.StddevRanks
                                    Case Is > 0.0
                                        ' The two-sided z is minus the absolute distance from the
                                        ' mean, moved 0.5 toward zero, so doubling its lower-tail
                                        ' probability gives the two-sided value; afterwards the
                                        ' stored z is replaced by its absolute value.
                                        Test.zcc.Both = (-Math.Abs(Test.SumRanks - Test.MeanRanks) + 0.5) / Test.StddevRanks
                                    Case Else
                                        Test.zcc.Both = 0
                                End Select
                                Test.ZccProb.Both = 2 * SpecialFunctions2.NormalCdf(Test.zcc.Both)
                                Test.zcc.Both = Math.Abs(Test.zcc.Both)
                        End Select
                        Exit Sub
                End Select
        End Select
        'coding for binomial test
        Dim mFR As Double
        ' Sign test: zero differences are dropped, so mFR counts only values strictly below or
        ' above Diff; with none of those, every binomial field keeps its earlier value.
        mFR = Test.Numlowers + Test.Numuppers
        Select Case mFR
            Case Is <= 0
            Case Else
                ' Lower is TailProbability.RegularizedBeta at the count below Diff out of mFR with
                ' Test.HypoProb, and Upper is one minus the same function one count lower, or 1
                ' when no value lies below Diff. Example: 3 below and 7 above give mFR 10, Lower
                ' evaluated at 3 and Upper from the value at 2.
                Test.BinomProb.Lower = TailProbability.RegularizedBeta(0, Test.Numlowers, mFR, Test.HypoProb)
                Select Case Test.Numlowers
                    Case Is > 0
                        Test.BinomProb.Upper = 1 - TailProbability.RegularizedBeta(0, Test.Numlowers - 1, mFR, Test.HypoProb)
                    Case Else
                        Test.BinomProb.Upper = 1
                End Select
                ' The two-sided value is twice the smaller tail, capped at 1 just below; example
                ' Lower 0.7 and Upper 0.6 give 1.2, stored as 1.
                Select Case Test.BinomProb.Lower
                    Case Is < Test.BinomProb.Upper
                        Test.BinomProb.Both = Test.BinomProb.Lower + Test.BinomProb.Lower
                    Case Else
                        Test.BinomProb.Both = Test.BinomProb.Upper + Test.BinomProb.Upper
                End Select
                'force this value to 1 if > 1
                Select Case Test.BinomProb.Both
                    Case Is > 1
                        Test.BinomProb.Both = 1
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Returns a tabled probability for count x in a sample of size n, reading row Table - 1 of
    ''' AppGlobals.MatrixA. When n + 1 exceeds AppGlobals.SampleIndex,
    ''' TailProbability.InitializeTables is called with size 2n + 2 first; above size 1000 the
    ''' tables are bypassed and TailProbability.RegularizedBeta is evaluated with
    ''' AppGlobals.MeanValue or DeviationValue. Any x of n or more returns 1 without lookup.
    ''' </summary>
    Public Function LookupExactProbability(ByRef x As Integer, ByRef n As Integer, ByRef Table As Integer) As Double
        Dim UseTable As Integer
        Dim TableSize As Integer
        Dim TableIndex As Integer
        Dim Prob As Double

        UseTable = 1
        If n + 1 > AppGlobals.SampleIndex Then
            TableSize = n + n + 2
            ' 2n + 2 above 1000 means any n of 500 or more bypasses the tables.
            If TableSize > 1000 Then
                UseTable = 0
            Else
                TailProbability.InitializeTables(TableSize)
            End If
        End If
        If x < n Then
            If UseTable = 1 Then
                ' Entries for sample size n start at n(n + 1) / 2, a triangular layout; example n
                ' = 3, x = 1 reads column 6 + 1 = 7. The product n(n + 1) is always even, so the
                ' division is exact.
                TableIndex = n * (n + 1) / 2 + x
                LookupExactProbability = AppGlobals.MatrixA(Table - 1, TableIndex)
            Else
                ' Table 1 uses AppGlobals.MeanValue as the probability parameter and any other
                ' Table uses AppGlobals.DeviationValue.
                If Table = 1 Then
                    Prob = AppGlobals.MeanValue
                Else
                    Prob = AppGlobals.DeviationValue
                End If
                LookupExactProbability = TailProbability.RegularizedBeta(0, CDbl(x), CDbl(n), Prob)
            End If
        Else
            LookupExactProbability = 1
        End If
    End Function
    ''' <summary>
    ''' Same table sizing and fallback choice as LookupExactProbability, but reads
    ''' AppGlobals.MatrixB and has no x &lt; n cutoff; the computed fallback is the difference of
    ''' the function at x and at x - 1, or the value at x alone when x is 0.
    ''' </summary>
    Public Function LookupApproxProbability(ByRef x As Integer, ByRef n As Integer, ByRef Table As Integer) As Double
        Dim UseTable As Integer
        Dim TableSize As Integer
        Dim TableIndex As Integer
        Dim Prob As Double

        UseTable = 1
        If n + 1 > AppGlobals.SampleIndex Then
            TableSize = n + n + 2
            If TableSize > 1000 Then
                UseTable = 0
            Else
                TailProbability.InitializeTables(TableSize)
            End If
        End If
        If UseTable = 1 Then
            TableIndex = n * (n + 1) / 2 + x
            LookupApproxProbability = AppGlobals.MatrixB(Table - 1, TableIndex)
        Else
            If Table = 1 Then
                Prob = AppGlobals.MeanValue
            Else
                Prob = AppGlobals.DeviationValue
            End If
            If x > 0 Then
                LookupApproxProbability = TailProbability.RegularizedBeta(0, CDbl(x), CDbl(n), Prob) - TailProbability.RegularizedBeta(0, x - 1.0, CDbl(n), Prob)
            Else
                LookupApproxProbability = TailProbability.RegularizedBeta(0, CDbl(x), CDbl(n), Prob)
            End If
        End If
    End Function
    ''' <summary>
    ''' Computes the one-way ANOVA F ratio of between-group to within-group mean squares for k
    ''' groups, group g holding n(g) values in x(g, 1..n(g)); index 0 of the work arrays collects
    ''' totals. Example: groups {1, 3} and {5, 7} have means 2 and 6 around a grand mean of 4, a
    ''' between sum of squares of 16 over 1 degree of freedom and a within sum of 4 over 2, so
    ''' LSDiff = 16 / 2 = 8.
    ''' </summary>
    Public Sub ComputeAnovaStatistic(ByRef k As Integer, ByRef x As Double(,), ByRef n As Double(), ByRef LSDiff As Double)
        'Purpose   : To calculate the ratio of the between group and the
        '             within group mean squares
        '------------------------------------------------------------------
        Dim G1 As Integer, J As Integer
        Dim s As Double, S1 As Double
        Dim tx(k) As Double
        Dim NI(k) As Integer
        Dim p As Double, X1Var As Double
        Dim Check As Double

        For G1 = 1 To k
            ' Group sizes pass through CShort, so each must fit a 16-bit integer; NI(0)
            ' accumulates the total count.
            NI(G1) = CShort(n(G1))
            NI(0) = NI(0) + NI(G1)
            For J = 1 To NI(G1)
                tx(G1) = tx(G1) + x(G1, J)
            Next J
        Next G1

        ' tx(0) gathers the grand sum from the group sums before each group sum is turned into a
        ' mean, so these two statements must stay in this order.
        For G1 = 1 To k
            tx(0) = tx(0) + tx(G1)
            tx(G1) = tx(G1) / n(G1)
        Next G1
        tx(0) = tx(0) / NI(0)
        X1Var = 0
        S1 = 0
        For G1 = 1 To k
            Check = CType(tx(G1) - tx(0), Double)
            ' The between-group sum weights each squared deviation of a group mean from the grand
            ' mean by the group size; the inner loop accumulates the within-group sum of squares.
            S1 = S1 + NI(G1) * Check * Check
            For J = 1 To NI(G1)
                Check = CType(x(G1, J) - tx(G1), Double)
                X1Var = X1Var + Check * Check
            Next J
        Next G1
        ' Degrees of freedom are k - 1 between groups and total count minus k within; when the
        ' within mean square is not positive, as when each group's values are all identical,
        ' LSDiff is 0.
        s = S1 / (k - 1)
        p = X1Var / (NI(0) - k)
        Select Case p
            Case Is > 0
                LSDiff = s / p
            Case Else
                LSDiff = 0#
        End Select
    End Sub
    ''' <summary>
    ''' Computes the Kruskal-Wallis statistic for k groups: all values are pooled, ranked with
    ''' mid-ranks for ties, summed per group, compared with the expected rank sum n(j)(N + 1) / 2,
    ''' and divided by the tie correction 1 - sum(t^3 - t) / (N^3 - N). Example: groups {1, 2} and
    ''' {3, 4} give rank sums 3 and 7 against an expected 5 each, so 12 / (4 * 5) * (4 / 2 + 4 / 2)
    ''' = 2.4 with no ties.
    ''' </summary>
    Public Sub ComputeKruskalWallis(ByRef k As Integer, ByRef x As Double(,), ByRef n As Double(), ByRef LSDiff As Double)
        'Purpose   : To calculate the Kruskal-Wallis statistic on the pooled
        '             ranks, corrected for ties
        '------------------------------------------------------------------
        Dim J As Integer
        Dim ni(k) As Integer
        Dim Kt As Integer, K1 As Integer, I2 As Integer, J2 As Integer
        Dim Groupn() As Double
        Dim AscRanks() As Integer
        Dim mi As Double, Mid2() As Integer, Rank() As Double
        Dim M As Integer, Chk As Double, counter As Integer
        Dim ZZ As Integer, EndZ As Integer
        Dim TempN() As Object
        Dim fn As Double
        Dim Mult As Double

        For J = 1 To k
            ni(J) = CInt(n(J))
            ni(0) = ni(0) + n(J)
        Next J
        MatrixOps.ReorderByIndex(k, ni, x)
        ReDim Groupn(ni(0))
        ReDim AscRanks(ni(0))
        ReDim Mid2(ni(0))

        ' Pools every group into Groupn in group order, starting AscRanks as the identity
        ' permutation and recording each pooled item's group number in Mid2 for the per-group rank
        ' sums.
        EndZ = 0
        For J = 1 To k
            For J2 = 1 To ni(J)
                EndZ = EndZ + 1
                Groupn(EndZ) = x(J, J2)
                AscRanks(EndZ) = EndZ
                Mid2(EndZ) = J
            Next J2
        Next J
        SortRoutines.ArgSortDoubles(EndZ, Groupn, AscRanks)
        ' After sorting, the tie marker starts one below the smallest value so the first item
        ' always opens a new run.
        Chk = Groupn(AscRanks(1)) - 1

        ReDim Rank(EndZ)
        Mult = 0#
        M = 0
        ' Same mid-rank procedure as the signed-rank test: counter and mi track run length and
        ' position sum, a run closed by a new value covers positions Kt - 1 back to Kt - counter,
        ' and the final run is closed at Kt = EndZ. Every tied run adds t(t^2 - 1) to Mult, with
        ' no run excluded.
        For Kt = 1 To EndZ
            I2 = AscRanks(Kt)
            Rank(I2) = Kt
            Select Case Groupn(I2) = Chk
                Case True
                    counter = counter + 1
                    mi = mi + Kt
                    Select Case Kt = EndZ
                        Case True
                            Select Case counter
                                Case Is > 1
                                    mi = mi / counter
                                    For ZZ = 0 To counter - 1
                                        Rank(AscRanks(Kt - ZZ)) = mi
                                    Next ZZ
                                    M = M + 1
                                    Mult = Mult + counter * (counter * counter - 1.0)
                            End Select
                    End Select
                Case Else
                    Select Case counter
                        Case Is > 1
                            mi = mi / counter
                            For ZZ = 1 To counter
                                Rank(AscRanks(Kt - ZZ)) = mi
                            Next ZZ
                            Mult = Mult + counter * (counter * counter - 1.0)
                            M = M + 1
                    End Select
                    counter = 1
                    Chk = Groupn(I2)
                    mi = Kt
            End Select
        Next Kt

        ' TempN is an Object array, so each element starts as Nothing and accumulates its group's
        ' rank sum through late-bound addition.
        ReDim TempN(k)
        LSDiff = 0#
        K1 = EndZ + 1
        ' fn = N(N^2 - 1) equals Mult only when all N values fall in one tied run.
        fn = EndZ * (EndZ * EndZ - 1.0)
        For J = 1 To EndZ
            TempN(Mid2(J)) = TempN(Mid2(J)) + Rank(J)
        Next J
        For J = 1 To k
            ' K1 is N + 1, so n(j) * K1 / 2 is the expected rank sum of group j; the summed
            ' squared excesses over n(j) are scaled by 12 / (N(N + 1)) next.
            LSDiff = LSDiff + ((TempN(J) - n(J) * K1 / 2) ^ 2) / n(J)
        Next J
        LSDiff = LSDiff * 12 / EndZ / K1

        ' The tie correction divides by 1 - Mult / fn; when every value is tied that divisor would
        ' be zero, and LSDiff is set to 0 instead.
        Select Case Math.Abs(Mult - fn) > 0.0001
            Case True
                LSDiff = LSDiff / (1 - Mult / fn)
            Case Else
                LSDiff = 0#
        End Select

    End Sub
    ''' <summary>
    ''' Finds the critical value t at which the integrated comparison probability equals Alpha, for
    ''' n groups with sizes ni(1..n). iF 1 covers all pairs with coefficient 1/Sqr2 for every
    ''' comparison; iF 2 or more compares each of the first n - 1 groups with group n using
    ''' sqrt(ni(q) / (ni(q) + ni(n))). It fills McState, takes a starting bracket from
    ''' ComputeConfidenceBounds and refines it with SolveRoot.
    ''' </summary>
    Public Sub ComputeDistributionCoefficients(ByRef [iF] As Integer, ByRef n As Integer, ByRef Alpha As Double, ByRef ni As Integer(), ByRef t As Double)
        Dim nMAX As Integer
        Dim qq As Integer, q As Integer, lo As Integer, up As Integer, lat As Double, pat As Double, p As Double
        Dim DF1 As Integer

        'Purpose   : To calculate tabled studentized range values using the
        '            Lund and Lund algorithm
        '------------------------------------------------------------------
        InitializeTables()

        DF1 = n - 1
        ' lo is the integrand kind later passed to SolveRoot, up the bracket variant used by
        ' ComputeConfidenceBounds, and nMAX the comparison count that divides the tail probability
        ' there; example n = 4 gives 6 comparisons for iF = 1 and 3 otherwise.
        Select Case [iF]
            Case 1
                lo = 1
                up = 2
                nMAX = n * (n - 1) / 2
            Case 2
                lo = 2
                up = 1
                nMAX = n - 1
            Case Else
                'I can see no reason why iF = 3 and iF = 4 are separated in the original pascal code.
                lo = 4
                up = 2
                nMAX = n - 1
        End Select
        InitializeTables()

        '------------------------------------------------------------------
        McState.DFerror = 0
        ' Error degrees of freedom are the sum of ni(q) - 1 over all n groups; example sizes 5, 5,
        ' 6 give 4 + 4 + 5 = 13, so DFError2 is 6.5 and LGDFE its log-gamma, both reused by
        ' IntegrateDensity.
        For qq = 1 To n
            McState.DFerror = McState.DFerror + (ni(qq) - 1)
        Next qq
        McState.DFError2 = (McState.DFerror) / 2
        McState.LGDFE = SpecialFunctions.LogGamma(McState.DFError2)

        ' Only entries 1 to n - 1 of A and C are filled; ComputeIntegrand reads A(1) and C(1) for
        ' kind 1 and entries 1 to n - 1 otherwise. With one factor C = 1 / sqrt(1 - A^2); example
        ' ni(q) = ni(n) gives A = sqrt(0.5) and C = sqrt(2).
        For qq = 1 To DF1

            Select Case [iF]
                Case Is > 1
                    McState.Fact1(qq) = Math.Sqrt((ni(qq)) / (ni(qq) + ni(n)))
                Case Else
                    McState.Fact1(qq) = 1 / McState.Sqr2
            End Select
            McState.A(qq) = McState.Fact1(qq)

            ' IFact 2 adds a second coefficient B taken from Fact2 and makes SolveRoot use
            ' integrand kind 3; InitializeTables sets IFact to 1.
            Select Case McState.IFact
                Case 2

                    McState.B(qq) = McState.Fact2(qq)
                    McState.C(qq) = 1 / Math.Sqrt(1 - McState.A(qq) * McState.A(qq) - McState.B(qq) * McState.B(qq))
                Case Else
                    McState.C(qq) = 1 / Math.Sqrt(1 - McState.A(qq) * McState.A(qq))
            End Select

        Next qq

        ' lat and pat are locals, so the bracket changes SolveRoot makes stay inside this routine;
        ' q and qq receive SolveRoot's status code and last iteration number.
        ComputeConfidenceBounds(nMAX, [iF], up, Alpha, lat, pat)
        Select Case McState.IFact
            Case 2
                SolveRoot(3, n, Alpha, lat, pat, p, q, qq)
                t = p
            Case Else
                SolveRoot(lo, n, Alpha, lat, pat, p, q, qq)
                t = p
        End Select
    End Sub
    ''' <summary>
    ''' Resets the per-call settings and clears the coefficient arrays (indices 0 to 100) on every
    ''' call. Precision 0 makes ComplementProbabilities use the approximate normal distribution,
    ''' DFErrorMax 1000 is the degrees-of-freedom level above which integration over the error
    ''' variable is skipped, CCEps and DEps are SolveRoot's residual and bracket tolerances, and
    ''' MaxIters is its iteration limit.
    ''' </summary>
    Public Sub InitializeTables()
        Dim qq As Integer

        McState.IFact = 1
        McState.Precision = 0
        McState.DFErrorMax = 1000
        McState.CCEps = 0.00002
        McState.DEps = 0.0005
        McState.MaxIters = 9
        McState.Sqr2 = AppGlobals.SqrtTwo
        McState.PD = 48
        McState.NDim = 100
        ReDim McState.A(McState.NDim)
        ReDim McState.B(McState.NDim)
        ReDim McState.C(McState.NDim)
        ReDim McState.Fact1(McState.NDim)
        ReDim McState.Fact2(McState.NDim)
        ' InitFlag persists in McState, so the 48-point Hermite and Legendre tables and the AH and
        ' Bh arrays are filled on the first call only and kept for later ones.
        Select Case McState.InitFlag
            Case 1
            Case Else
                McState.InitFlag = 1
                'Hermite Polynomials and their Weights
                ReDim McState.Ph(McState.PD)
                ReDim McState.Wh(McState.PD)
                ReDim McState.WhLn(McState.PD)
                ReDim McState.ZH(McState.PD)
                ReDim McState.Pl(McState.PD)
                ReDim McState.Wl(McState.PD)
                ReDim McState.AH(7)
                ReDim McState.Bh(12)
                McState.Ph(1) = 8.97531508193169
                McState.Ph(2) = 8.31075219070478
                McState.Ph(3) = 7.75929551976577
                McState.Ph(4) = 7.26604655416435
                McState.Ph(5) = 6.81006457807414
                McState.Ph(6) = 6.38056409618641
                McState.Ph(7) = 5.97107222501355
                McState.Ph(8) = 5.57731698122373
                McState.Ph(9) = 5.19628771879236
                McState.Ph(10) = 4.82575722813321
                McState.Ph(11) = 4.46401454693446
                McState.Ph(12) = 4.10970460356059
                McState.Ph(13) = 3.76172649022836
                McState.Ph(14) = 3.41916596936388
                McState.Ph(15) = 3.08124898864511
                McState.Ph(16) = 2.74730862482238
                McState.Ph(17) = 2.41676090487322
                McState.Ph(18) = 2.08908666094428
                McState.Ph(19) = 1.7638175798953
                McState.Ph(20) = 1.44052522013757
                McState.Ph(21) = 1.11881215240216
                McState.Ph(22) = 0.798304627778562
                McState.Ph(23) = 0.478646337594496
                McState.Ph(24) = 0.159492935848862

                McState.Wh(1) = 7.935551460774E-36
                McState.Wh(2) = 5.98461269331388E-31
                McState.Wh(3) = 3.68503608015067E-27
                McState.Wh(4) = 5.56457746890228E-24
                McState.Wh(5) = 3.18838732350514E-21
                McState.Wh(6) = 8.73015960118668E-19
                McState.Wh(7) = 1.31515962265841E-16
                McState.Wh(8) = 1.19758986547918E-14
                McState.Wh(9) = 7.04693258154589E-13
                McState.Wh(10) = 2.81529653783817E-11
                McState.Wh(11) = 7.93046749516538E-10
                McState.Wh(12) = 1.62251413589577E-08
                McState.Wh(13) = 2.46865899366975E-07
                McState.Wh(14) = 2.84725869173485E-06
                McState.Wh(15) = 2.52859902774849E-05
                McState.Wh(16) = 0.000175150431801173
                McState.Wh(17) = 0.000956392319819415
                McState.Wh(18) = 0.00415300491197755
                McState.Wh(19) = 0.0144449615749811
                McState.Wh(20) = 0.0404796769846038
                McState.Wh(21) = 0.0918222970792852
                McState.Wh(22) = 0.169204471945641
                McState.Wh(23) = 0.253961542664759
                McState.Wh(24) = 0.311001030377963

                ' Only 24 positive nodes are listed; this loop mirrors them into entries 25 to 48
                ' as negatives with equal weights, scales every node by Sqr2 into ZH and stores
                ' the log weights in WhLn.
                For qq = 1 To 24
                    McState.Ph(qq + 24) = -McState.Ph(qq)
                    McState.Wh(qq + 24) = McState.Wh(qq)
                    McState.ZH(qq) = McState.Sqr2 * McState.Ph(qq)
                    McState.ZH(qq + 24) = -McState.ZH(qq)
                    McState.WhLn(qq) = Math.Log(McState.Wh(qq))
                    McState.WhLn(qq + 24) = McState.WhLn(qq)
                Next qq
                'Legendre Polynomials and their Weights
                McState.Pl(1) = 0.998771007252426
                McState.Pl(2) = 0.993530172266351
                McState.Pl(3) = 0.984124583722827
                McState.Pl(4) = 0.970591592546247
                McState.Pl(5) = 0.952987703160431
                McState.Pl(6) = 0.931386690706554
                McState.Pl(7) = 0.90587913671557
                McState.Pl(8) = 0.876572020274248
                McState.Pl(9) = 0.843588261624393
                McState.Pl(10) = 0.807066204029443
                McState.Pl(11) = 0.76715903251574
                McState.Pl(12) = 0.724034130923815
                McState.Pl(13) = 0.677872379632664
                McState.Pl(14) = 0.628867396776514
                McState.Pl(15) = 0.577224726083973
                McState.Pl(16) = 0.523160974722233
                McState.Pl(17) = 0.466902904750958
                McState.Pl(18) = 0.408686481990717
                McState.Pl(19) = 0.348755886292161
                McState.Pl(20) = 0.287362487355456
                McState.Pl(21) = 0.224763790394689
                McState.Pl(22) = 0.161222356068892
                McState.Pl(23) = 0.0970046992094627
                McState.Pl(24) = 0.0323801709628694

                McState.Wl(1) = 0.00315334605230584
                McState.Wl(2) = 0.00732755390127626
                McState.Wl(3) = 0.0114772345792345
                McState.Wl(4) = 0.0155793157229438
                McState.Wl(5) = 0.0196161604573555
                McState.Wl(6) = 0.0235707608393244
                McState.Wl(7) = 0.0274265097083569
                McState.Wl(8) = 0.0311672278327981
                McState.Wl(9) = 0.0347772225647704
                McState.Wl(10) = 0.0382413510658307
                McState.Wl(11) = 0.0415450829434647
                McState.Wl(12) = 0.0446745608566943
                McState.Wl(13) = 0.0476166584924905
                McState.Wl(14) = 0.0503590355538545
                McState.Wl(15) = 0.0528901894851937
                McState.Wl(16) = 0.0551995036999842
                McState.Wl(17) = 0.0572772921004032
                McState.Wl(18) = 0.0591148396983956
                McState.Wl(19) = 0.0607044391658939
                McState.Wl(20) = 0.0620394231598927
                McState.Wl(21) = 0.063114192286254
                McState.Wl(22) = 0.0639242385846482
                McState.Wl(23) = 0.0644661644359501
                McState.Wl(24) = 0.0647376968126839

                ' The Legendre nodes are mirrored the same way, giving 48 nodes on (-1, 1) for
                ' IntegrateDensity.
                For qq = 1 To 24
                    McState.Pl(qq + 24) = -McState.Pl(qq)
                    McState.Wl(qq + 24) = McState.Wl(qq)
                Next qq
                McState.AH(1) = 0.398942280444
                McState.AH(2) = 0.399903438504
                McState.AH(3) = 5.75885480458
                McState.AH(4) = 29.8213557808
                McState.AH(5) = 2.62433121679
                McState.AH(6) = 48.6959930692
                McState.AH(7) = 5.92885724438
                McState.Bh(1) = 0.398942280385
                McState.Bh(2) = 0.000000038052
                McState.Bh(3) = 1.00000615302
                McState.Bh(4) = 0.000398064794
                McState.Bh(5) = 1.98615381364
                McState.Bh(6) = 0.151679116635
                McState.Bh(7) = 5.29330324926
                McState.Bh(8) = 4.8385912808
                McState.Bh(9) = 15.1508972451
                McState.Bh(10) = 0.742380924027
                McState.Bh(11) = 30.789933034
                McState.Bh(12) = 3.99019417011
        End Select
    End Sub
    ''' <summary>
    ''' Sets the starting bracket LAT and PAT for SolveRoot, from normal quantiles when
    ''' McState.DFerror exceeds DFErrorMax and from absolute Student t quantiles otherwise, with LAT
    ''' using the tail probability divided across the cm comparisons. TestKind 1 with cy 1 leaves
    ''' both values as they were.
    ''' </summary>
    Public Sub ComputeConfidenceBounds(ByRef cm As Integer, ByRef TestKind As Integer, ByRef cy As Integer, ByRef Alpha As Double, ByRef LAT As Double, ByRef PAT As Double)
        Dim r As Double
        'COMPUTE APPROXIMATE VALUES FOR LOWER
        'AND UPPER QUANTILES
        Select Case TestKind
            Case 1
                Select Case cy
                    Case 1
                    Case Else
                        If McState.DFerror > McState.DFErrorMax Then
                            PAT = SpecialFunctions2.NormalQuantileIterative(0.5 + 0.5 * Alpha)
                            ' Exp(Log(Alpha) / cm) is Alpha^(1/cm); example Alpha 0.95 with cm 3
                            ' gives about 0.983, so LAT lies further out than PAT.
                            LAT = SpecialFunctions2.NormalQuantileIterative(0.5 + 0.5 * Math.Exp(Math.Log(Alpha) / cm))
                        Else
                            ' ComputeAbsHalfError halves its argument, so PAT is the absolute t
                            ' quantile at (1 - Alpha) / 2 and LAT the one at (1 - Alpha^(1/cm)) /
                            ' 2.
                            PAT = ComputeAbsHalfError(1 - Alpha, McState.DFerror)
                            LAT = ComputeAbsHalfError(1 - Math.Exp(Math.Log(Alpha) / cm), McState.DFerror)
                        End If
                End Select
            Case Else
                Select Case cy
                    Case 1
                        If McState.DFerror > McState.DFErrorMax Then
                            PAT = SpecialFunctions2.NormalQuantileIterative(Alpha)
                            LAT = SpecialFunctions2.NormalQuantileIterative(1 - (1 - Alpha) / cm)
                        Else
                            ' r = 2(1 - Alpha) is halved inside ComputeAbsHalfError, so PAT uses 1
                            ' - Alpha and LAT (1 - Alpha) / cm; example Alpha 0.95 with cm 4 gives
                            ' 0.05 and 0.0125.
                            r = 2 - Alpha - Alpha
                            PAT = ComputeAbsHalfError(r, McState.DFerror)
                            r = r / cm
                            LAT = ComputeAbsHalfError(r, McState.DFerror)
                        End If
                    Case Else
                        If McState.DFerror > McState.DFErrorMax Then
                            PAT = SpecialFunctions2.NormalQuantileIterative(Alpha)
                            LAT = SpecialFunctions2.NormalQuantileIterative(1 - 0.5 * (1 - Alpha) / cm)
                        Else
                            ' Here the halving gives (1 - Alpha) / 2 for PAT and (1 - Alpha) /
                            ' (2cm) for LAT; example Alpha 0.95 with cm 4 gives 0.025 and 0.00625.
                            r = 1 - Alpha
                            PAT = ComputeAbsHalfError(r, McState.DFerror)
                            r = r / cm
                            LAT = ComputeAbsHalfError(r, McState.DFerror)
                        End If
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Finds p with IntegrateDensity(ck, n, p) equal to Alpha by regula falsi between Lat and Pat,
    ''' overwriting the caller's Lat and Pat as the bracket moves. PSign is 3 or 4 when Lat or Pat
    ''' already matches within CCEps, 1 when a later estimate does, 2 when the bracket half-width
    ''' reaches DEps, 3 after MaxIters steps, and -1 after ten failed sign checks, in which case p
    ''' is not assigned. PBrack holds the last iteration number.
    ''' </summary>
    Public Sub SolveRoot(ByRef ck As Integer, ByRef n As Integer, ByRef Alpha As Double, ByRef Lat As Double, ByRef Pat As Double, ByRef p As Double, ByRef PSign As Integer, ByRef PBrack As Integer)
        'Purpose : Solve pdf(x;N,r,a) = alpha by regula falsi
        '          with p in (lat,pat) to calculate the proper endpoint
        '          q for p and alpha
        '-------------------------------------------------------------------
        PSign = 0
        PBrack = 0
        Dim fp As Double
        Dim pn As Double, G1 As Double, Gp1 As Double, SP1 As Double
        Dim J As Integer
        Dim Mh As Integer
        Dim Itr As Double

        Dim fi As Double
        ' Itr = -1 is passed as IntegrateDensity's upper limit; a negative value there makes it
        ' integrate up to the high chi-square quantile rather than a finite cutoff.
        Itr = -1
        Mh = 0
        Do While True
            fi = IntegrateDensity(ck, n, Lat, Itr) - Alpha
            Select Case Math.Abs(fi) <= McState.CCEps
                Case True
                    p = Lat
                    PSign = 3
                    Exit Sub
                Case Else
            End Select
            Gp1 = 1
            ' G1 holds the sign of the residual at Lat as plus or minus 1 and later decides which
            ' endpoint a new estimate replaces.
            G1 = SpecialFunctions.CopySign(Gp1, fi)
            SP1 = IntegrateDensity(ck, n, Pat, Itr) - Alpha
            Select Case Math.Abs(SP1) <= McState.CCEps
                Case True
                    p = Pat
                    PSign = 4
                    Exit Sub
                Case Else
            End Select
            ' With n = 2 the bracket sign check below is skipped and iteration starts at once.
            Select Case n
                Case 2
                    Exit Do
            End Select
            ' Residuals of one sign mean the root is not bracketed, so Lat is raised and Pat
            ' lowered by 1 percent and both are evaluated again; the tenth time this happens the
            ' routine returns with PSign -1.
            Select Case (G1 * SP1) > 0 'Same sign
                Case True
                    PSign = -1
                    Mh = Mh + 1
                    Select Case Mh >= 10
                        Case True
                            Exit Sub
                    End Select
                    Lat = Lat * 1.01
                    Pat = Pat * 0.99
                Case Else
                    Exit Do
            End Select
        Loop
        ' Iteration starts from Lat and its residual; each step first checks the last residual and
        ' then the bracket width before moving.
        p = Lat
        pn = fi
        For J = 1 To McState.MaxIters
            Select Case (Math.Abs(pn) <= McState.CCEps)
                Case True
                    PSign = 1
                    Exit Sub
                Case Else
            End Select
            Select Case Math.Abs(Pat - Lat) / 2 <= McState.DEps
                Case True
                    PSign = 2
                    Exit Sub
                Case Else
            End Select
            ' The new estimate is where the line through (Lat, fi) and (Pat, SP1) crosses zero;
            ' example Lat 2, fi -0.1, Pat 4, SP1 0.3 give p = (-0.4 - 0.6) / (-0.4) = 2.5.
            p = (fi * Pat - SP1 * Lat) / (fi - SP1) 'linear interp.
            Gp1 = 1
            ' fp keeps the sign of the previous residual so that two successive estimates on the
            ' same side can be detected.
            fp = SpecialFunctions.CopySign(Gp1, pn)
            pn = IntegrateDensity(ck, n, p, Itr) - Alpha
            PBrack = J 'Save Bracket Sign
            ' The estimate replaces the endpoint whose residual shares its sign; when it lands on
            ' the same side twice running, the other endpoint's stored residual is halved, which
            ' shifts the next line toward that endpoint so a fixed endpoint cannot stall progress.
            Select Case (G1 * pn) >= 0
                Case True
                    Lat = p
                    fi = pn
                    Select Case (pn * fp) > 0
                        Case True
                            SP1 = SP1 / 2
                    End Select
                Case Else
                    Pat = p
                    SP1 = pn
                    Select Case (pn * fp) > 0
                        Case True
                            fi = fi / 2
                    End Select
            End Select
        Next J
        PSign = 3
    End Sub
    ''' <summary>
    ''' Returns the probability for integrand kind n, r groups and point a, averaged over the error
    ''' estimate. Above DFErrorMax degrees of freedom the error scale is taken as exact (argument
    ''' 1.0); otherwise a 48-point Gauss-Legendre rule integrates over u = sqrt(chi-square / 2) from
    ''' its 0.000005 quantile up to p, or up to its 0.999995 quantile when p is negative, so a
    ''' non-negative p truncates the integral.
    ''' </summary>
    Public Function IntegrateDensity(ByRef n As Integer, ByRef r As Integer, ByRef a As Double, ByRef p As Double) As Double
        Dim LowerQ As Double, HalfDF As Double, LogTerm As Double, LogGammaDF As Double, HalfWidth As Double
        Dim I As Integer
        Dim Term As Double, Result As Double
        Dim LowerProb As Double = 0.000005
        Dim UpperProb As Double = 0.999995
        Dim Node As Double
        Dim SqrtDF As Double = Math.Sqrt(McState.DFerror)
        Dim Scaled As Double, Total As Double, UpperQ As Double, Density As Double, Width As Double

        If McState.DFerror > McState.DFErrorMax Then
            Result = ComputeIntegrand(n, r, a, 1.0)
        Else
            HalfDF = McState.DFError2
            LogGammaDF = McState.LGDFE
            LowerQ = Math.Sqrt(0.5 * SpecialFunctions2.ChiSquareQuantile(LowerProb, McState.DFerror))
            If p >= 0 Then
                UpperQ = p
            Else
                UpperQ = Math.Sqrt(0.5 * SpecialFunctions2.ChiSquareQuantile(UpperProb, McState.DFerror))
            End If
            Width = UpperQ - LowerQ
            HalfWidth = 0.5 * Width
            Total = 0
            For I = 1 To McState.PD
                ' Each Legendre node is mapped from (-1, 1) onto (LowerQ, UpperQ), and Scaled =
                ' Sqr2 * Node / sqrt(df) rescales it onto the sqrt(chi-square / df) scale used by
                ' ComputeIntegrand.
                Node = HalfWidth * (1 + McState.Pl(I)) + LowerQ
                Scaled = McState.Sqr2 * Node / SqrtDF
                Density = ComputeIntegrand(n, r, a, Scaled)
                ' LogTerm is the log of u^(df - 1) e^(-u^2) / Gamma(df / 2); multiplying by Width,
                ' twice the half-width the Legendre rule needs, supplies the factor 2 in the
                ' density of u, 2u^(df - 1) e^(-u^2) / Gamma(df / 2).
                LogTerm = (McState.DFerror - 1) * Math.Log(Node) - Node * Node - LogGammaDF
                Term = Density * Math.Exp(LogTerm) * Width * McState.Wl(I)
                Total = Total + Term
            Next I
            Result = Total
        End If
        IntegrateDensity = Result
    End Function
    ''' <summary>
    ''' Evaluates integrand kind ck for n groups at A_Renamed times the scale p by Hermite
    ''' quadrature over a normal variable, using the coefficients and node tables in McState. Each
    ''' kind gathers normal upper-tail probabilities at many limits in one ComplementProbabilities
    ''' call and combines them per node; dividing the weighted sum by sqrt(pi), or by pi for the
    ''' two-dimensional kind 3, turns Hermite weights into an average. Unknown kinds return 0.
    ''' </summary>
    Public Function ComputeIntegrand(ByRef ck As Integer, ByRef n As Integer, ByRef A_Renamed As Double, ByRef p As Double) As Double
        Dim M1 As Double, dK2 As Double, LBin As Double, Mxl As Double, CF12 As Double
        Dim n1 As Integer, n2 As Integer, n3 As Integer, n4 As Integer
        Dim I2 As Double
        Dim B() As Double, ArbSum() As Double
        Dim AlphaSigma() As Object
        Dim AlphaProduct() As Object
        Dim LExpt As Integer
        Dim NPts As Integer, NTot As Integer, NLast As Integer
        'PURPOSE
        '  Compute the required probability density function.

        'PARAMETERS
        '   CK     -  PDF which is required (1 to 4)
        '   A      -  Parameter A(or alpha) of the PDF
        '   P      -  Argument P of the PDF

        Select Case ck
            ' Kind 1 uses one coefficient pair for all groups: entries 1 to PD hold the unshifted
            ' limits and PD + 1 to 2PD the limits shifted by dK2, and the difference of their tail
            ' probabilities raised to n - 1 is weighted, summed and multiplied by n.
            Case 1
                LExpt = n - 1
                dK2 = A_Renamed * p
                ReDim B(2 * McState.PD)
                ReDim ArbSum(2 * McState.PD)
                For n1 = 1 To McState.PD
                    LBin = McState.A(1) * McState.ZH(n1)
                    B(n1) = -LBin * McState.C(1)
                    B(n1 + McState.PD) = -(LBin - dK2) * McState.C(1)
                Next n1
                n2 = McState.PD + McState.PD
                ComplementProbabilities(n2, B, ArbSum, McState.Precision)
                Mxl = 0
                For n1 = 1 To McState.PD
                    Mxl = Mxl + ((ArbSum(n1) - ArbSum(n1 + McState.PD)) ^ LExpt * McState.Wh(n1))
                Next n1
                Mxl = n * Mxl
                CF12 = Mxl / Math.Sqrt(AppGlobals.PiValue)
            ' Kind 2 multiplies, for each node, one upper-tail probability per comparison with
            ' that comparison's A(n3) and C(n3); AlphaSigma starts at 1 so the product builds up
            ' over the n - 1 comparisons.
            Case 2
                ReDim B(McState.PD)
                ReDim ArbSum(McState.PD + McState.PD)
                ReDim AlphaSigma(McState.PD)
                LExpt = n - 1
                dK2 = A_Renamed * p
                For n2 = 1 To McState.PD
                    AlphaSigma(n2) = 1.0
                Next n2

                For n3 = 1 To LExpt
                    For n1 = 1 To McState.PD
                        LBin = McState.A(n3) * McState.ZH(n1)
                        B(n1) = -(LBin + dK2) * McState.C(n3)
                    Next n1
                    ComplementProbabilities(McState.PD, B, ArbSum, McState.Precision)
                    For n1 = 1 To McState.PD
                        AlphaSigma(n1) = AlphaSigma(n1) * ArbSum(n1)
                    Next n1
                Next n3
                Mxl = 0
                For n1 = 1 To McState.PD
                    Mxl = Mxl + AlphaSigma(n1) * McState.Wh(n1)
                Next n1
                CF12 = Mxl / Math.Sqrt(AppGlobals.PiValue)

            ' Kind 3 uses a 24 by 24 grid of 576 Hermite points with coefficients A and B for two
            ' normal variables; the two halves of B hold limits shifted by minus and plus dK2, and
            ' each point is weighted by the product of both node weights.
            Case 3
                NPts = 576
                NTot = NPts + NPts
                NLast = NPts - 1
                ReDim B(NTot)
                ReDim AlphaSigma(NPts)
                ReDim ArbSum(NTot)
                LExpt = n - 1
                dK2 = A_Renamed * p
                For n1 = 1 To NPts
                    AlphaSigma(n1) = 1.0
                Next n1
                For n3 = 1 To LExpt
                    For n1 = 0 To NLast
                        ' Point n1 maps to node n2 = n1 Mod 24 + 1 and row n4 = n1 \ 24 + 1;
                        ' example n1 = 25 gives n2 = 2 and n4 = 2, and n1 = 575 gives 24 and 24.
                        n2 = n1 Mod 24 + 1
                        n4 = ((n1 + 1) - n2) / 24 + 1
                        M1 = McState.A(n3) * McState.ZH(n2)
                        I2 = McState.B(n3) * McState.ZH(n4)
                        B(n1 + 1) = -(M1 + I2 + dK2) * McState.C(n3)
                        B(n1 + NPts + 1) = -(M1 + I2 - dK2) * McState.C(n3)
                    Next n1
                    ComplementProbabilities(NTot, B, ArbSum, McState.Precision)
                    For n1 = 1 To NPts
                        AlphaSigma(n1) = AlphaSigma(n1) * (ArbSum(n1) - ArbSum(n1 + NPts))
                    Next n1
                Next n3
                Mxl = 0
                For n1 = 0 To NLast
                    n2 = n1 Mod 24 + 1
                    n4 = ((n1 + 1) - n2) / 24 + 1
                    Mxl = Mxl + (AlphaSigma(n1 + 1) * McState.Wh(n2) * McState.Wh(n4))
                Next n1
                CF12 = Mxl / AppGlobals.PiValue

            ' Kind 4 is like kind 2, but each comparison contributes the probability between
            ' limits shifted by plus and minus dK2, as in kind 1.
            Case 4
                ReDim B(McState.PD + McState.PD)
                ReDim ArbSum(McState.PD + McState.PD)
                ReDim AlphaProduct(McState.PD)
                LExpt = n - 1
                dK2 = A_Renamed * p
                For n1 = 1 To McState.PD
                    AlphaProduct(n1) = 1.0
                Next n1
                For n3 = 1 To LExpt
                    For n1 = 1 To McState.PD
                        LBin = McState.A(n3) * McState.ZH(n1)
                        B(n1) = -(LBin + dK2) * McState.C(n3)
                        B(n1 + McState.PD) = -(LBin - dK2) * McState.C(n3)
                    Next n1
                    n2 = McState.PD + McState.PD
                    ComplementProbabilities(n2, B, ArbSum, McState.Precision)
                    For n1 = 1 To McState.PD
                        AlphaProduct(n1) = AlphaProduct(n1) * (ArbSum(n1) - ArbSum(n1 + McState.PD))
                    Next n1
                Next n3
                Mxl = 0
                For n1 = 1 To McState.PD
                    Mxl = Mxl + (AlphaProduct(n1) * McState.Wh(n1))
                Next n1
                CF12 = Mxl / Math.Sqrt(AppGlobals.PiValue)

            Case Else
                CF12 = 0

        End Select

        ComputeIntegrand = CF12

    End Function
    ''' <summary>
    ''' Writes pj(i) = 1 minus the normal distribution function at X(i) for i = 1 to CF27; IM 0, the
    ''' Precision InitializeTables sets, selects NormalCdfApproximation and any other value
    ''' NormalCdf. Both arrays must reach index CF27, and pj(0) is left untouched.
    ''' </summary>
    Public Sub ComplementProbabilities(ByRef CF27 As Integer, ByRef X As Double(), ByRef pj As Double(), ByRef IM As Integer)
        'PURPOSE
        '   Compute upper tail probabilities for Hermite integrals

        'PARAMETERS
        '   CF27 -  Number of abscissae.
        '   X    -  Vector X of upper limits of integration.
        '   P    -  Array of integral probabilities to be returned.
        '   IM   -  0 uses the approximate normal distribution
        Dim I1 As Integer
        Select Case IM
            Case 0
                For I1 = 1 To CF27
                    pj(I1) = 1 - SpecialFunctions2.NormalCdfApproximation(X(I1))
                Next I1
            Case Else
                For I1 = 1 To CF27
                    pj(I1) = 1 - SpecialFunctions2.NormalCdf(X(I1))
                Next I1
        End Select
    End Sub
    ''' <summary>
    ''' Halves u and returns the absolute Student t quantile at that probability with n degrees of
    ''' freedom, so the result is never negative; example u = 0.1 looks up the 0.05 quantile.
    ''' </summary>
    Public Function ComputeAbsHalfError(ByRef u As Double, ByRef n As Double) As Double
        'Purpose   : To find the absolute Student's t quantile for half of u
        '------------------------------------------------------------------
        Dim p As Double
        Dim d As Double

        d = u / 2
        p = Math.Abs(SpecialFunctions2.StudentTQuantile(d, n))
        ComputeAbsHalfError = p
    End Function
    ''' <summary>
    ''' Derives the probability p for comparison kind k (1 all pairs, 2 each group in turn as
    ''' reference, others each group against group n) from a critical value s found at level 1 -
    ''' Alpha. v / 2 sets the scale, pairwise size terms fix the integration limit Minp, and when
    ''' Minp / s is 40 or more p is set to 1 - Alpha without integrating. p is finally clamped to 0
    ''' .. 1 - Alpha.
    ''' </summary>
    Public Sub ComputeBoundsProbability(ByRef k As Integer, ByRef n As Integer, ByRef Alpha As Double, ByRef ni As Integer(), ByRef v As Double, ByRef p As Double)
        'Purpose   : To derive and calculate the equivalent studentized
        '             range multiple comparison test
        '------------------------------------------------------------------
        Dim Factor As Double
        Dim qi() As Double
        Dim cmi() As Integer
        Dim I2 As Integer
        Dim NI1 As Integer, J As Integer
        Dim CV As Double, MinCV As Double
        Dim cts As Double
        Dim I As Integer, G1 As Integer
        Dim s As Double, sigu As Double, Minp As Double

        Factor = CType(v / 2, Double)

        Select Case k
            Case 1
                ComputeDistributionCoefficients(k, n, 1 - Alpha, ni, s)

                ' MinCV is the smallest 1/ni(I) + 1/ni(J) over all pairs, reached by the two
                ' largest groups; example sizes 4, 5, 10 give 1/5 + 1/10 = 0.3.
                MinCV = 1 / ni(1) + 1 / ni(2)
                For I = 1 To (n - 1)
                    For J = I + 1 To n
                        CV = 1 / ni(I) + 1 / ni(J)
                        Select Case CV < MinCV
                            Case True
                                MinCV = CV
                        End Select
                    Next J
                Next I

                ' Minp = sqrt(DFerror / 2 / MinCV) * v / 2 / s becomes the upper integration limit
                ' passed to IntegrateDensity; DFerror here is the value
                ' ComputeDistributionCoefficients has just stored.
                Minp = Math.Sqrt(McState.DFerror * 0.5 / MinCV) * Factor / s

                Select Case (Minp / s)
                    Case Is < 40
                        p = IntegrateDensity(1, n, s, Minp)
                    Case Else
                        p = 1 - Alpha
                End Select
            Case 2
                ReDim qi(n)
                ReDim cmi(n)
                ' Each group G1 in turn moves to the last slot of cmi, the others keeping their
                ' order, and becomes the reference group for ComputeDistributionCoefficients; a
                ' group whose size matches an earlier group's reuses that group's critical value
                ' instead of recomputing it.
                For G1 = 1 To n
                    NI1 = 0
                    For I2 = 1 To n
                        Select Case G1 = I2
                            Case True
                                cmi(n) = ni(I2)
                            Case Else
                                NI1 = NI1 + 1
                                cmi(NI1) = ni(I2)
                        End Select
                    Next I2
                    NI1 = 0
                    For I2 = 1 To G1 - 1
                        Select Case cmi(n) = ni(I2)
                            Case True
                                NI1 = I2
                                Exit For
                        End Select
                    Next I2
                    Select Case NI1
                        Case 0
                            ' cmi is a reordering of ni, so the DFerror these calls store equals
                            ' the one for ni, and the value read after the loop does not depend on
                            ' which group came last.
                            ComputeDistributionCoefficients(k, n, 1 - Alpha, cmi, s)
                            qi(G1) = s
                        Case Else
                            qi(G1) = qi(NI1)
                    End Select
                Next G1

                ' Minp starts at the absolute value of AppGlobals.MinDoubleLimit and drops to the
                ' smallest sigu / sqrt(1/ni(G1) + 1/ni(I2)) / qi(G1) over ordered pairs, each pair
                ' using its first group's critical value; s becomes the mean critical value.
                sigu = Factor * Math.Sqrt(McState.DFerror * 0.5)
                Minp = Math.Abs(AppGlobals.MinDoubleLimit)
                s = 0
                For G1 = 1 To n
                    s = s + qi(G1)
                    For I2 = 1 To n
                        Select Case G1 = I2
                            Case False
                                CV = Math.Sqrt(1 / ni(G1) + 1 / ni(I2))
                                cts = sigu / CV / qi(G1)
                                Select Case cts < Minp
                                    Case True
                                        Minp = cts
                                End Select
                        End Select
                    Next I2
                Next G1

                s = s / n
                Select Case (Minp / s) < 40
                    Case True
                        p = IntegrateDensity(2, n, s, Minp)
                    Case Else
                        p = 1 - Alpha
                End Select
            ' Groups 1 to n - 1 are paired only with group n; example sizes 4, 6, 8 give MinCV =
            ' 1/6 + 1/8.
            Case Else
                ComputeDistributionCoefficients(k, n, 1 - Alpha, ni, s)
                MinCV = 1 / ni(1) + 1 / ni(n)
                For I = 2 To n - 1
                    CV = 1 / ni(I) + 1 / ni(n)
                    Select Case CV < MinCV
                        Case True
                            MinCV = CV
                    End Select
                Next I
                Minp = Math.Sqrt(McState.DFerror * 0.5 / MinCV) * Factor / s
                Select Case (Minp / s) < 40
                    Case True
                        p = IntegrateDensity(4, n, s, Minp)
                    Case Else
                        p = 1 - Alpha
                End Select
        End Select

        '------------------------------------------------------------------
        Select Case p < 0
            Case True
                p = 0
        End Select
        Select Case p > 1 - Alpha
            Case True
                p = 1 - Alpha
        End Select
    End Sub
    ''' <summary>
    ''' Returns 1 when x_tar lies outside the open interval (0, 1). Otherwise it packs g_par, v and
    ''' x_tar into args(1..3) and returns ExactOddsMath.BrentRoot called with, in order, 2, 0, a_tol
    ''' (1e-30), u_bnd (1e6), r_tol (1e-15), args and crit_iters (100).
    ''' </summary>
    Public Function ComputeProbabilityBound(ByRef v As Integer, ByRef g_par As Double, ByRef x_tar As Double) As Double
        'Purpose     : Inversion of Incomplete Gamma I(x;g)
        'Note        : r_tol := Precision (Relative)
        '            : crit_iters := Max. Number of iterations
        Dim u_bnd As Double
        Dim r_tol, a_tol As Double
        Dim args(3) As Double
        Dim crit_iters As Integer

        If x_tar >= 1 Or x_tar <= 0 Then
            GoTo Label0
        End If
        args(1) = g_par
        args(2) = v
        args(3) = x_tar

        crit_iters = 100
        r_tol = 1.0E-15
        a_tol = 1.0E-30
        u_bnd = 1000000.0

        ComputeProbabilityBound = ExactOddsMath.BrentRoot(2, 0, a_tol, u_bnd, r_tol, args, crit_iters)
        Exit Function
Label0:
        ComputeProbabilityBound = 1
    End Function
End Module
End Namespace
