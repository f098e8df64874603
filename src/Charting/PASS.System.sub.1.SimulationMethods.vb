' Simulation helpers that compare groups, compute one-sample statistics and hold simulation
' records. ComputePairwiseStatistics tests every pair of groups by one of three methods and adds
' the outcomes, checked against a known TrueDiff table, into counters in Detail(Method).
' ComputeEffectEstimate produces a t statistic or a sum-based ratio, and
' ComputeRandomizationPValue calls it once on the observed data and once per resampled replicate.
' ComputeMeanSdBounds repeats the t form against two limits. Arrays are 1-based throughout, with
' element 0 unused or holding a total, and the Serializable structures carry inputs and results
' between runs.
Namespace Charting
    Module SimulationMethods

        ''' <summary>
        ''' Tests each pair G1 &lt; G2 of groups 1..NGroups with the method chosen by Method. Each
        ''' pair is recorded in Sig as 1 (significant), 0 (not significant) or -1 (not testable),
        ''' and the results are added into Detail(Method). Data(I, K) is observation K of group I,
        ''' and N(I) is that group's count stored as a Double. Detail's counters are only ever
        ''' incremented, so they accumulate over calls and must start cleared.
        ''' </summary>
        Public Sub ComputePairwiseStatistics(ByRef Method As Integer, ByRef Alpha As Double, ByRef NGroups As Integer, ByRef Data As Double(,), ByRef N As Double(), ByRef CritValue As Double(), ByRef PairCrit As Double(,), ByRef TrueDiff As Integer(,), ByRef Detail As SampleSizeTypes.MCSimDetailType())
            Dim Dist(,) As Double
            Dim Sig(,) As Integer
            Dim Tally(,) As Integer
            Dim Df, DenB, DenA As Double
            Dim I, G1, G2, T, S, K As Integer
            Dim Counts() As Integer
            Dim Means() As Double
            Dim MSE, SizeRatio, Crit, VarRatio As Double
            Dim Vars() As Double
            Dim VarSum, SE, SS, Stat, Dev As Double
            Select Case Method
                Case 0
                    ReDim Means(NGroups)
                    ReDim Counts(NGroups)
                    For I = 1 To NGroups
                        ' CShort turns the Double count into a whole number with rounding.
                        ' Counts(0) accumulates the total number of observations, which the MSE
                        ' denominator needs.
                        Counts(I) = CShort(N(I))
                        Counts(0) = Counts(0) + Counts(I)
                        For K = 1 To Counts(I)
                            Means(I) = Means(I) + Data(I, K)
                        Next K
                    Next I
                    For I = 1 To NGroups
                        ' Divides by N(I) rather than Counts(I). An empty group gives 0/0, which
                        ' is NaN in Double arithmetic, but such groups are kept out of the pair
                        ' tests by the N > 0 condition.
                        Means(I) = Means(I) / N(I)
                    Next I
                    SS = 0
                    For I = 1 To NGroups
                        For K = 1 To Counts(I)
                            Dev = Data(I, K) - Means(I)
                            SS = SS + Dev * Dev
                        Next K
                    Next I
                    ' Pooled within-group variance on Counts(0) - NGroups degrees of freedom; for
                    ' example, three groups of five divide SS by 12.
                    MSE = SS / (Counts(0) - NGroups)
                    ReDim Sig(NGroups, NGroups)
                    For G1 = 1 To NGroups - 1
                        For G2 = G1 + 1 To NGroups
                            ' NCount counts tested pairs, and PCount counts those whose statistic
                            ' did not exceed the critical value. Pairs with no positive MSE or
                            ' with an empty group get -1.
                            If MSE > 0 And N(G1) > 0 And N(G2) > 0 Then
                                Detail(Method).NCount(G1, G2) = Detail(Method).NCount(G1, G2) + 1
                                ' Halving MSE puts the difference on the studentized-range scale
                                ' of the Tukey-Kramer form, so CritValue(Method) is compared on
                                ' that scale. For example, means 10 and 12 with MSE 4 and five per
                                ' group give 2 / sqrt(0.8) = 2.236.
                                Stat = Math.Abs((Means(G1) - Means(G2)) / Math.Sqrt(MSE / 2 * (1 / N(G1) + 1 / N(G2))))
                                If Stat <= CritValue(Method) Then
                                    Detail(Method).PCount(G1, G2) = Detail(Method).PCount(G1, G2) + 1
                                Else
                                    Sig(G1, G2) = 1
                                End If
                            Else
                                Sig(G1, G2) = -1
                            End If
                            ' Sig is kept symmetric, although the tally below reads only the G1 <
                            ' G2 half.
                            Sig(G2, G1) = Sig(G1, G2)
                        Next G2
                    Next G1
                Case 1
                    ' Takes the statistic directly from the Dist matrix that
                    ' ComputePairwiseDistances fills, and compares it with CritValue(Method)
                    ' without further scaling.
                    ModelAnalysis.ComputePairwiseDistances(0, NGroups, Data, N, Dist)
                    ReDim Sig(NGroups, NGroups)
                    For G1 = 1 To NGroups - 1
                        For G2 = G1 + 1 To NGroups
                            If N(G1) > 0 And N(G2) > 0 Then
                                Detail(Method).NCount(G1, G2) = Detail(Method).NCount(G1, G2) + 1
                                Stat = Dist(G1, G2)
                                If Stat <= CritValue(Method) Then
                                    Detail(Method).PCount(G1, G2) = Detail(Method).PCount(G1, G2) + 1
                                Else
                                    Sig(G1, G2) = 1
                                End If
                            Else
                                Sig(G1, G2) = -1
                            End If
                            Sig(G2, G1) = Sig(G1, G2)
                        Next G2
                    Next G1
                Case 2
                    ReDim Means(NGroups)
                    ReDim Counts(NGroups)
                    ReDim Vars(NGroups)
                    For I = 1 To NGroups
                        Counts(I) = CShort(N(I))
                        Counts(0) = Counts(0) + Counts(I)
                        For K = 1 To Counts(I)
                            Means(I) = Means(I) + Data(I, K)
                        Next K
                    Next I
                    For I = 1 To NGroups
                        Means(I) = Means(I) / N(I)
                    Next I
                    For I = 1 To NGroups
                        For K = 1 To Counts(I)
                            Dev = Data(I, K) - Means(I)
                            Vars(I) = Vars(I) + Dev * Dev
                        Next K
                        ' Sample variance with n - 1. A group of one keeps its raw sum of squares,
                        ' which is zero, and is excluded from the pair tests by the N > 1
                        ' condition.
                        If N(I) > 1 Then
                            Vars(I) = Vars(I) / (N(I) - 1)
                        End If
                    Next I
                    ReDim Sig(NGroups, NGroups)
                    For G1 = 1 To NGroups - 1
                        For G2 = G1 + 1 To NGroups
                            If N(G1) > 1 And N(G2) > 1 Then
                                Detail(Method).NCount(G1, G2) = Detail(Method).NCount(G1, G2) + 1
                                SizeRatio = N(G1) / N(G2)
                                VarRatio = Vars(G1) / N(G1) / (Vars(G2) / N(G2))
                                VarSum = Vars(G1) / N(G1) + Vars(G2) / N(G2)
                                ' SE uses half the summed variances of the means, matching the
                                ' studentized-range form of case 0; Abs only keeps the square
                                ' root's argument non-negative.
                                SE = Math.Sqrt(Math.Abs(VarSum / 2))
                                Stat = Math.Abs((Means(G1) - Means(G2)) / SE)
                                ' When group sizes or variances of the means are close enough, the
                                ' precomputed PairCrit(G1, G2) is used. The windows are tried in
                                ' order and the first match wins. For example, N 10 and 10 give
                                ' SizeRatio 1 and take the first branch whatever the variances.
                                If 0.9 <= SizeRatio And SizeRatio <= 1.11111111111 Then
                                    Crit = PairCrit(G1, G2)
                                ElseIf 0.9 <= VarRatio And VarRatio <= 1.11111111111 Then
                                    Crit = PairCrit(G1, G2)
                                ElseIf 0.8 <= SizeRatio And SizeRatio <= 1.2 And 0.5 <= VarRatio And VarRatio <= 2 Then
                                    Crit = PairCrit(G1, G2)
                                ElseIf 0.6666667 <= SizeRatio And SizeRatio <= 1.5 And 0.75 <= VarRatio And VarRatio <= 1.333333333333 Then
                                    Crit = PairCrit(G1, G2)
                                Else
                                    ' Otherwise the degrees of freedom come from the
                                    ' Welch-Satterthwaite formula. For example, variances 4 and 1
                                    ' with N 10 and 20 give means variances 0.4 and 0.05, so
                                    ' SizeRatio is 0.5 and VarRatio is 8 and no window matches.
                                    ' DenB is then 16/900 + 1/7600 = 0.017909, DenA is 0.45
                                    ' squared = 0.2025, and Df is about 11.31.
                                    DenA = Vars(G1) * Vars(G1) / (N(G1) * N(G1) * (N(G1) - 1))
                                    DenB = Vars(G2) * Vars(G2) / (N(G2) * N(G2) * (N(G2) - 1))
                                    DenB = DenA + DenB
                                    DenA = VarSum * VarSum
                                    If DenB > 0 Then
                                        Df = DenA / DenB
                                    Else
                                        Df = N(G1) + N(G2) - 2
                                    End If
                                    ' The critical value is computed by BrentInverseSolve from the
                                    ' level 1 - Alpha, the number of groups and Df.
                                    Crit = SpecialFunctions2.BrentInverseSolve(1 - Alpha, NGroups, Df)
                                End If
                                If Stat <= Crit Then
                                    Detail(Method).PCount(G1, G2) = Detail(Method).PCount(G1, G2) + 1
                                Else
                                    Sig(G1, G2) = 1
                                End If
                            Else
                                Sig(G1, G2) = -1
                            End If
                            Sig(G2, G1) = Sig(G1, G2)
                        Next G2
                    Next G1
            End Select

            ' Tally is a 2x2 table indexed by true status and declared status, so every TrueDiff
            ' entry must be 0 or 1.
            ReDim Tally(1, 1)
            For G1 = 1 To NGroups - 1
                For G2 = G1 + 1 To NGroups
                    T = TrueDiff(G1, G2)
                    S = Sig(G1, G2)
                    ' Untestable pairs (-1) are left out of every count.
                    If S < 0 Then
                    Else
                        Tally(T, S) = Tally(T, S) + 1
                    End If
                Next G2
            Next G1
            ' Cnt accumulates the 2x2 table over calls, with rows for the true status and columns
            ' for the declared status.
            Detail(Method).Cnt(0, 0) = Detail(Method).Cnt(0, 0) + Tally(0, 0)
            Detail(Method).Cnt(1, 1) = Detail(Method).Cnt(1, 1) + Tally(1, 1)
            Detail(Method).Cnt(0, 1) = Detail(Method).Cnt(0, 1) + Tally(0, 1)
            Detail(Method).Cnt(1, 0) = Detail(Method).Cnt(1, 0) + Tally(1, 0)
            ' Per-call indicators: Pairs(0) counts calls that detect at least one true difference,
            ' Pairs(1) calls that miss none, Pairs(2) calls that declare any pair significant, and
            ' Pairs(3) every call, which serves as the denominator. For example, TrueDiff 1, 1, 0
            ' with Sig 1, 0, 0 for pairs (1,2), (1,3), (2,3) give Tally(1,1)=1, Tally(1,0)=1 and
            ' Tally(0,0)=1. Pairs(0), Pairs(2) and Pairs(3) then rise, but Pairs(1) does not.
            If Tally(1, 1) > 0 Then
                Detail(Method).Pairs(0) = Detail(Method).Pairs(0) + 1
            End If
            If Tally(1, 0) = 0 Then
                Detail(Method).Pairs(1) = Detail(Method).Pairs(1) + 1
            End If
            If Tally(0, 1) > 0 Or Tally(1, 1) > 0 Then
                Detail(Method).Pairs(2) = Detail(Method).Pairs(2) + 1
            End If
            Detail(Method).Pairs(3) = Detail(Method).Pairs(3) + 1
        End Sub

        ''' <summary>
        ''' Handles only Opt 0; other values leave ZLow and ZHigh unchanged. It computes the
        ''' standard error of the mean and expresses the mean's distance from each limit in SE
        ''' units. For example, Data 1, 2, 3 give mean 2, variance 1 and SE 0.577, so LowLimit 1
        ''' gives ZLow 1.732.
        ''' </summary>
        Public Sub ComputeMeanSdBounds(ByRef Opt As Integer, ByRef N As Integer, ByRef LowLimit As Double, ByRef HighLimit As Double, ByRef Data As Double(), ByRef ZLow As Double, ByRef ZHigh As Double)
            Dim Dev As Double
            Dim I As Integer
            Dim Mean, SE, Sum, NN As Double
            Select Case Opt
                Case 0
                    Sum = 0
                    For I = 1 To N
                        Sum = Sum + Data(I)
                    Next I
                    NN = N
                    Mean = Sum / NN
                    SE = 0
                    For I = 1 To N
                        Dev = Data(I) - Mean
                        SE = SE + Dev * Dev
                    Next I
                    ' With N = 1 this is 0/0, so SE becomes NaN, the SE > 0 test fails and both
                    ' outputs are set to zero, just as for constant data.
                    SE = SE / (NN - 1)
                    SE = Math.Sqrt(SE / NN)
                    If SE > 0 Then
                        ZLow = (Mean - LowLimit) / SE
                        ZHigh = (Mean - HighLimit) / SE
                    Else
                        ZLow = 0
                        ZHigh = 0
                    End If
            End Select
        End Sub

        ''' <summary>
        ''' The observed statistic is ComputeEffectEstimate's Opt 0 value against NullValue. Each of
        ''' the Reps replicates recomputes it on data reordered through the indices from
        ''' FillRandomIndices, but centred on the sample mean instead of NullValue.
        ''' </summary>
        Public Sub ComputeRandomizationPValue(ByRef N As Integer, ByRef Reps As Integer, ByRef Tail As Integer, ByRef NullValue As Double, ByRef Data As Double(), ByRef PValue As Double)
            Dim Perm() As Integer
            Dim StatPerm, StatObs, Extra As Double
            Dim R, I As Integer
            Dim Mean As Double
            Dim Count As Integer
            Dim Sum As Double
            ' Shuffled is sized N + 1 so that indices 1..N match Data; it is reused across
            ' replicates and fully overwritten each time.
            Dim Shuffled(N) As Double
            Sum = 0
            For I = 1 To N
                Sum = Sum + Data(I)
            Next I
            Mean = Sum / N
            ComputeEffectEstimate(0, N, NullValue, Data, StatObs, Extra)
            Count = 0
            For R = 1 To Reps
                AppHelpers.FillRandomIndices(N, Perm)
                For I = 1 To N
                    Shuffled(I) = Data(Perm(I))
                Next I
                ComputeEffectEstimate(0, N, Mean, Shuffled, StatPerm, Extra)
                ' Tail 2 counts replicates whose statistic exceeds the observed one, and Tail 1
                ' counts those below it. Any other value compares absolute values. Ties are never
                ' counted because every comparison is strict.
                Select Case Tail
                    Case 2
                        If StatObs < StatPerm Then Count = Count + 1
                    Case 1
                        If StatObs > StatPerm Then Count = Count + 1
                    Case Else
                        If Math.Abs(StatObs) < Math.Abs(StatPerm) Then Count = Count + 1
                End Select
            Next R
            ' Adding one to both counts keeps the p-value above zero. With Reps 999 and no
            ' exceedances it is 0.001, and when every replicate exceeds it is 1.
            PValue = (1.0 + Count) / (Reps + 1.0)
        End Sub

        ''' <summary>
        ''' Returns in Stat one of three statistics chosen by Opt. Scale is written only by Opt 2,
        ''' and an Opt outside 0..2 leaves Stat unchanged.
        ''' </summary>
        Public Sub ComputeEffectEstimate(ByRef Opt As Integer, ByRef N As Integer, ByRef Target As Double, ByRef Data As Double(), ByRef Stat As Double, ByRef Scale As Double)
            Dim Fit2, Sum As Double
            Dim Dev As Double
            Dim I As Integer
            Dim Mean, SE, NN As Double
            Select Case Opt
                Case 0
                    Sum = 0
                    For I = 1 To N
                        Sum = Sum + Data(I)
                    Next I
                    NN = N
                    Mean = Sum / NN
                    SE = 0
                    For I = 1 To N
                        Dev = Data(I) - Mean
                        SE = SE + Dev * Dev
                    Next I
                    SE = SE / (NN - 1)
                    SE = Math.Sqrt(SE / NN)
                    If SE > 0 Then
                        ' One-sample t statistic. When SE is not positive, including the NaN case
                        ' from N = 1, Stat is set to zero instead.
                        Stat = (Mean - Target) / SE
                    Else
                        Stat = 0
                    End If
                Case 1
                    Sum = 0
                    For I = 1 To N
                        Sum = Sum + Data(I)
                    Next I
                    ' A non-positive Target is replaced by 0.0001 to keep the division finite; for
                    ' example, Sum 5 with Target 2 gives Stat 5.
                    If Target > 0 Then
                        Stat = 2 * Sum / Target
                    Else
                        Stat = 2 * Sum / 0.0001
                    End If
                Case 2
                    ' Sum and Scale are handed to FitSeriesParameters with the fixed arguments 20
                    ' and 0.01, and the statistic uses whatever values they hold after the call.
                    ' The expression evaluates left to right, giving (2 * Sum / Target) times
                    ' Scale.
                    DistributionFit.FitSeriesParameters(N, 20, 0.01, Sum, Data, Scale, Fit2)
                    Stat = 2 * Sum / Target * Scale
            End Select
        End Sub

        ''' <summary>
        ''' Holds per-trial alpha, beta and power arrays with a status table, simulation output and
        ''' confidence limits. Serializable allows binary serialization, which also requires every
        ''' nested field type to be serializable. Assigning a structure copies its array references,
        ''' not the arrays, so copies share their trial data.
        ''' </summary>
        <Serializable()>
        Public Structure BetaHoldType
            Dim AlphaTrial() As Double
            Dim BetaTrial() As Double
            Dim PowerTrial() As Double
            Dim Status(,) As Integer
            Dim Sim As SampleSizeTypes.MCSimOutType
            Dim SimCI() As ConfidenceTypes.ConLimType
        End Structure

        ''' <summary>
        ''' Same fields as BetaHoldType, but with three-dimensional trial arrays.
        ''' </summary>
        <Serializable()>
        Public Structure BetaHoldTypeb
            Dim AlphaTrial(,,) As Double
            Dim BetaTrial(,,) As Double
            Dim PowerTrial(,,) As Double
            Dim Status(,) As Integer
            Dim Sim As SampleSizeTypes.MCSimOutType
            Dim SimCI() As ConfidenceTypes.ConLimType
        End Structure

        ''' <summary>
        ''' Variant with two-dimensional trial arrays, a one-dimensional Status and MCSimOutTypec as
        ''' the simulation output.
        ''' </summary>
        <Serializable()>
        Public Structure BetaHoldTypec
            Dim AlphaTrial(,) As Double
            Dim BetaTrial(,) As Double
            Dim PowerTrial(,) As Double
            Dim Status() As Integer
            Dim Sim As SampleSizeTypes.MCSimOutTypec
            Dim SimCI() As ConfidenceTypes.ConLimType
        End Structure

        ''' <summary>
        ''' Wraps a single BetaHoldType in Hold; the two structures that follow do the same for the
        ''' b and c variants.
        ''' </summary>
        <Serializable()>
        Public Structure BetaHold1Type
            Dim Hold As BetaHoldType
        End Structure

        <Serializable()>
        Public Structure BetaHold1Typeb
            Dim Hold As BetaHoldTypeb
        End Structure

        <Serializable()>
        Public Structure BetaHold1Typec
            Dim Hold As BetaHoldTypec
        End Structure

        <Serializable()>
        Public Structure CauchyType
            Dim Init As Integer
            Dim Alpha0 As Double
            Dim Beta0 As Double
            Dim Gamma As Double
            Dim Weight2 As Double
            Dim AlphaCorrected As Double
            Dim BetaCorrected As Double
            Dim HazardRate As Double
            Dim Probability As Double
        End Structure

        ''' <summary>
        ''' One simulation's parameters and results, with its trial storage in H. Array fields such
        ''' as X, N, Q, Mn0 and Mn1 stay Nothing until allocated, because structure fields start at
        ''' their defaults.
        ''' </summary>
        <Serializable()>
        Public Structure PASSM1SimType
            Dim X() As Double
            Dim Alpha As Double
            Dim Alpha1 As Double
            Dim Corr As Double
            Dim CSLow As Double
            Dim CSHi As Double
            Dim FRatio0 As Double
            Dim CS0 As Double
            Dim Df1 As Double
            Dim Df2 As Double
            Dim H As BetaHoldType
            Dim Beta As Double
            Dim Power As Double
            Dim D0 As Double
            Dim EqLower As Double
            Dim EqUpper As Double
            Dim EqType As Integer
            Dim Mean1 As Double
            Dim Mean2 As Double
            Dim MeanA0 As Double
            Dim MeanA1 As Double
            Dim MeanB0 As Double
            Dim MeanB1 As Double
            Dim Mn0() As Double
            Dim Mn1() As Double
            Dim N1 As Double
            Dim N2 As Double
            Dim N() As Double
            Dim MaxN As Double
            Dim NumQs As Integer
            Dim Q() As Double
            Dim Xa As Double
            Dim Xg As Double
            Dim Za As Double
            Dim Old1 As Double
            Dim Old2 As Double
            Dim NIM As Double
        End Structure

        ''' <summary>
        ''' Same fields as PASSM1SimType, except that H is a BetaHoldTypeb and there is no NIM
        ''' field.
        ''' </summary>
        <Serializable()>
        Public Structure PASSM1SimTypeb
            Dim X() As Double
            Dim Alpha As Double
            Dim Alpha1 As Double
            Dim Corr As Double
            Dim CSLow As Double
            Dim CSHi As Double
            Dim FRatio0 As Double
            Dim CS0 As Double
            Dim Df1 As Double
            Dim Df2 As Double
            Dim H As BetaHoldTypeb
            Dim Beta As Double
            Dim Power As Double
            Dim D0 As Double
            Dim EqLower As Double
            Dim EqUpper As Double
            Dim EqType As Integer
            Dim Mean1 As Double
            Dim Mean2 As Double
            Dim MeanA0 As Double
            Dim MeanA1 As Double
            Dim MeanB0 As Double
            Dim MeanB1 As Double
            Dim Mn0() As Double
            Dim Mn1() As Double
            Dim N1 As Double
            Dim N2 As Double
            Dim N() As Double
            Dim MaxN As Double
            Dim NumQs As Integer
            Dim Q() As Double
            Dim Xa As Double
            Dim Xg As Double
            Dim Za As Double
            Dim Old1 As Double
            Dim Old2 As Double
        End Structure

        ''' <summary>
        ''' Same fields as PASSM1SimType, except that H is a BetaHoldTypec and there is no NIM
        ''' field.
        ''' </summary>
        <Serializable()>
        Public Structure PASSM1SimTypec
            Dim X() As Double
            Dim Alpha As Double
            Dim Alpha1 As Double
            Dim Corr As Double
            Dim CSLow As Double
            Dim CSHi As Double
            Dim FRatio0 As Double
            Dim CS0 As Double
            Dim Df1 As Double
            Dim Df2 As Double
            Dim H As BetaHoldTypec
            Dim Beta As Double
            Dim Power As Double
            Dim D0 As Double
            Dim EqLower As Double
            Dim EqUpper As Double
            Dim EqType As Integer
            Dim Mean1 As Double
            Dim Mean2 As Double
            Dim MeanA0 As Double
            Dim MeanA1 As Double
            Dim MeanB0 As Double
            Dim MeanB1 As Double
            Dim Mn0() As Double
            Dim Mn1() As Double
            Dim N1 As Double
            Dim N2 As Double
            Dim N() As Double
            Dim MaxN As Double
            Dim NumQs As Integer
            Dim Q() As Double
            Dim Xa As Double
            Dim Xg As Double
            Dim Za As Double
            Dim Old1 As Double
            Dim Old2 As Double
        End Structure

        ''' <summary>
        ''' Has every PASSM1SimType field in the same order, followed by the extra fields from
        ''' NTotal onward.
        ''' </summary>
        <Serializable()>
        Public Structure PASSSurv2SimType
            Dim X() As Double
            Dim Alpha As Double
            Dim Alpha1 As Double
            Dim Corr As Double
            Dim CSLow As Double
            Dim CSHi As Double
            Dim FRatio0 As Double
            Dim CS0 As Double
            Dim Df1 As Double
            Dim Df2 As Double
            Dim H As BetaHoldType
            Dim Beta As Double
            Dim Power As Double
            Dim D0 As Double
            Dim EqLower As Double
            Dim EqUpper As Double
            Dim EqType As Integer
            Dim Mean1 As Double
            Dim Mean2 As Double
            Dim MeanA0 As Double
            Dim MeanA1 As Double
            Dim MeanB0 As Double
            Dim MeanB1 As Double
            Dim Mn0() As Double
            Dim Mn1() As Double
            Dim N1 As Double
            Dim N2 As Double
            Dim N() As Double
            Dim MaxN As Double
            Dim NumQs As Integer
            Dim Q() As Double
            Dim Xa As Double
            Dim Xg As Double
            Dim Za As Double
            Dim Old1 As Double
            Dim Old2 As Double
            Dim NIM As Double
            Dim NTotal As Double
            Dim Prop1 As Double
            Dim Prop2 As Double
            Dim Loss1 As Double
            Dim Loss2 As Double
            Dim Accrued As Double
            Dim AccrualTime As Double
            Dim TotalTime As Double
            Dim NCRate1 As Double
            Dim NCHazRate1 As Double
            Dim NCRate2 As Double
            Dim NCHazRate2 As Double
        End Structure

        ''' <summary>
        ''' Groups a label, a count, an array of SimDistType entries, a weight and a probability.
        ''' Dist stays Nothing until allocated.
        ''' </summary>
        <Serializable()>
        Public Structure SimCompType
            Dim Label8 As String
            Dim NDist As Integer
            Dim Dist() As SimDistType
            Dim Weight As TextNumberType
            Dim Prob As Double
        End Structure

        ''' <summary>
        ''' Settings and running totals for one simulated data set. Comp holds its SimCompType
        ''' components, and P holds the parameter bookkeeping.
        ''' </summary>
        <Serializable()>
        Public Structure SimDataType
            Dim NBS As Integer
            Dim ForcePositive As Integer
            Dim ForceInteger As Integer
            Dim ForceLog As Integer
            Dim ForceSQR As Integer
            Dim ForceExp As Integer
            Dim UseMult As Integer
            Dim P As SimParmsType
            Dim Comp() As SimCompType
            Dim Mdl As String
            Dim MdlTitle As String
            Dim Mdl1 As String
            Dim Mdl2 As String
            Dim Mean As Double
            Dim MeanData As Double
            Dim MeanT As Double
            Dim Sm As Double
            Dim SdT As Double
            Dim SST As Double
            Dim SumT As Double
            Dim CntT As Double
            Dim SDData As Double
            Dim Label As String
            Dim N As Integer
            Dim Ni As Integer
            Dim NCnt As Integer
            Dim NG As Integer
            Dim NComps As Integer
            Dim NStorage As Integer
            Dim CorrInc As Double
            Dim MaxIters As Integer
            Dim NMaster As Integer
        End Structure

        ''' <summary>
        ''' One distribution entry with a coefficient, type code, option and a Parms array of
        ''' TextNumberType values.
        ''' </summary>
        <Serializable()>
        Public Structure SimDistType
            Dim Coef As Double
            Dim disttype As Integer
            Dim NParms As Integer
            Dim opt As Integer
            Dim Parms() As TextNumberType
            Dim Label9 As String
        End Structure

        <Serializable()>
        Public Structure SimParmsType
            Dim LenParms As Integer
            Dim NUsed As Integer
            Dim P() As Integer
            Dim Parms As String
            Dim Used() As Integer
        End Structure

        ''' <summary>
        ''' Pairs an integer DType with a Double D. It is used for SimCompType.Weight and for each
        ''' SimDistType.Parms entry.
        ''' </summary>
        <Serializable()>
        Public Structure TextNumberType
            Dim DType As Integer
            Dim D As Double
        End Structure
    End Module

End Namespace
