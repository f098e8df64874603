' Turns the text settings held on a PassRndBlkType record into the numeric arrays a
' randomized-block repeated-measures calculation reads: time points in D.Tm, per-time standard
' deviations in D.SArray, per-term means, and a time-by-time covariance matrix in D.Vc.
' ComputeTimePoints fills D.Tm. FillStartValues, the time-based forms of ParseTermSpecification
' and the VCType 2 path of ComputeVarianceComponents all read D.Tm, so the time points must be in
' place before those run. ComputeRangeProbability builds a correlation matrix for a given rho and
' decay and reduces it to an epsilon, which ParseSpecification inverts by bracketing and
' bisection. Bad input is reported by setting D.ErrMsg and leaving the routine, not by raising.
Imports Microsoft.VisualBasic.CompilerServices

Namespace Charting
Module RandomBlockCalculator

    ''' <summary>
    ''' Chooses one of three forms by the prefix of D.TMetric. One prefix gives first and last
    ''' values with evenly spaced points between them. A second gives a start, a step and optional
    ''' grouping. Any other text is read as an explicit list. Only indexes 1..NTm of D.Tm are
    ''' filled; index 0 stays 0.
    ''' </summary>
    Public Sub ComputeTimePoints(ByRef D As SampleSizeTypes.PassRndBlkType)
        Dim Increment As Double
        Dim GroupShift As Double
        Dim GroupSize As Integer
        Dim Values() As Double
        ' The number of time points always equals Levels(3). ReDim discards any earlier contents,
        ' so an early error exit leaves D.Tm all zeros.
        D.NTm = D.Levels(3)
        ReDim D.Tm(D.NTm)
        Dim LastValue As Double
        Dim I, Count, Length, NumItems As Integer
        Dim Metric As String
        Dim FirstValue As Double
        Dim Items(1) As String

        ' Trimming and upper-casing let the prefix tests match regardless of case or surrounding
        ' spaces.
        Metric = UCase(Trim(D.TMetric))
        If Left(Metric, 5) = StringTable5.GetResourceId(318571) Then
            Length = Len(Metric)
            ' A bare prefix carries no endpoints, so it is treated as an error rather than
            ' defaulted.
            If Length <= 5 Then
                D.ErrMsg = StringTable5.GetResourceId(318452)
                Exit Sub
            End If
            Metric = Trim(Right(Metric, Len(Metric) - 5))
            ' NormalizeAndSplit returns the token count and fills Items from index 1. Exactly two
            ' tokens, first and last, are accepted.
            NumItems = TextUtilities.NormalizeAndSplit(Metric, Items)
            If NumItems <> 2 Then
                D.ErrMsg = StringTable5.GetResourceId(318300)
                Exit Sub
            End If
            ' A non-numeric endpoint silently becomes 0 instead of raising an error.
            If IsNumeric(Items(1)) Then
                FirstValue = SpecialFunctions.ToDoubleSafe(Items(1))
            Else
                FirstValue = 0.0
            End If
            If IsNumeric(Items(2)) Then
                LastValue = SpecialFunctions.ToDoubleSafe(Items(2))
            Else
                LastValue = 0.0
            End If
            ' With a single time point, Increment stays 0 and only FirstValue is stored. Example:
            ' first 0, last 12 and NTm 4 give Increment 4 and points 0, 4, 8, 12.
            If D.NTm >= 2 Then
                Increment = (LastValue - FirstValue) / (D.NTm - 1)
            End If
            Count = 0
            For I = 1 To D.NTm
                If I = 1 Then
                    D.Tm(I) = FirstValue
                Else
                    D.Tm(I) = D.Tm(I - 1) + Increment
                End If
                Count = Count + 1
            Next I

        ElseIf Left(Metric, 4) = StringTable5.GetResourceId(318582) Then
            ' This start/step form never sets ErrMsg. Any token count other than 2 or 4 falls back
            ' to start 0, step 1 and no grouping.
            Length = Len(Metric)
            ' A bare prefix yields the points 0, 1, 2, … because GroupShift is 0.
            If Length <= 4 Then
                FirstValue = 0.0
                Increment = 1.0
                GroupShift = 0.0
                GroupSize = 0
            Else
                Metric = Trim(Right(Metric, Len(Metric) - 4))
                NumItems = TextUtilities.NormalizeAndSplit(Metric, Items)
                ' Two tokens give start and step, and the step keeps its sign. Four tokens also
                ' give GroupShift and GroupSize; in that form step, shift and size are taken as
                ' absolute values.
                Select Case NumItems
                    Case 2
                        If IsNumeric(Items(1)) Then
                            FirstValue = SpecialFunctions.ToDoubleSafe(Items(1))
                        Else
                            FirstValue = 0.0
                        End If
                        If IsNumeric(Items(2)) Then
                            Increment = SpecialFunctions.ToDoubleSafe(Items(2))
                        Else
                            Increment = 1.0
                        End If
                    Case 4
                        If IsNumeric(Items(1)) Then
                            FirstValue = SpecialFunctions.ToDoubleSafe(Items(1))
                        Else
                            FirstValue = 0.0
                        End If
                        If IsNumeric(Items(2)) Then
                            Increment = SpecialFunctions.AbsoluteNumericValue(Items(2))
                        Else
                            Increment = 1.0
                        End If
                        If IsNumeric(Items(3)) Then
                            GroupShift = SpecialFunctions.AbsoluteNumericValue(Items(3))
                        Else
                            GroupShift = 0.0
                        End If
                        If IsNumeric(Items(4)) Then
                            ' The value is already non-negative, so Int acts as a floor before
                            ' CInt. For example, 2.7 becomes a group size of 2.
                            GroupSize = CInt(Int(SpecialFunctions.AbsoluteNumericValue(Items(4))))
                        Else
                            GroupSize = 0
                        End If
                    Case Else
                        FirstValue = 0.0
                        Increment = 1.0
                        GroupShift = 0.0
                        GroupSize = 0
                End Select
            End If
            ' Count tracks the position within the current group. Once it exceeds GroupSize, it
            ' restarts at 1 and the point gains GroupShift. Because later points build on earlier
            ' ones, each shift carries forward. Example: start 0, step 1, shift 10, size 2 and NTm
            ' 5 give 0, 1, 12, 13, 24. With GroupSize 0, every point, including the first, gets
            ' the shift.
            Count = 0
            For I = 1 To D.NTm
                If I = 1 Then
                    D.Tm(I) = FirstValue
                Else
                    D.Tm(I) = D.Tm(I - 1) + Increment
                End If
                Count = Count + 1
                If Count > GroupSize Then
                    Count = 1
                    D.Tm(I) = D.Tm(I) + GroupShift
                End If
            Next I

        Else
            ' Explicit list: ParseNumericSeries returns the count and fills Values from index 1.
            ' If there are fewer values than time points, Count is capped so the last value
            ' repeats. For example, "3 1 2" with NTm 4 gives 3, 1, 2, 2 before sorting. Sorting
            ' means the order of the user's entries does not matter to later code.
            NumItems = TextUtilities.ParseNumericSeries(0, Metric, Values)
            Count = 0
            For I = 1 To D.NTm
                Count = Count + 1
                If Count > NumItems Then
                    Count = NumItems
                End If
                D.Tm(I) = Values(Count)
            Next I
            SortRoutines.SortDoubles(D.NTm, D.Tm)
        End If
    End Sub

    ''' <summary>
    ''' Fills D.SArray(1..NTm) with one standard deviation per time point, chosen by D.SType. Type 0
    ''' uses one constant. Type 1 uses a list. Type 2 interpolates linearly in time between a first
    ''' and a last value. Any other type uses a percentage of the time means. Stored values are made
    ''' non-negative.
    ''' </summary>
    Public Sub FillStartValues(ByRef D As SampleSizeTypes.PassRndBlkType)
        Dim Values() As Double
        Dim Intercept, Slope As Double
        Dim J, Index, NumValues As Integer
        Dim FirstSpec As String = UCase(Trim(D.S1In))
        Dim LastSpec As String = UCase(Trim(D.S2In))
        D.NTm = D.Levels(3)
        ReDim D.SArray(D.NTm)

        Select Case D.SType
            Case 0
                ' A non-numeric constant gives 0 for every time point.
                If IsNumeric(FirstSpec) Then
                    D.SArray(1) = SpecialFunctions.AbsoluteNumericValue(FirstSpec)
                Else
                    D.SArray(1) = 0.0
                End If
                For J = 2 To D.NTm
                    D.SArray(J) = D.SArray(1)
                Next J

            Case 1
                ' Index advances only when a value is stored. Once J passes the end of the list,
                ' Index is held at NumValues, so the last value repeats. An empty list leaves
                ' SArray all zeros.
                NumValues = TextUtilities.ParseNumericSeries(0, FirstSpec, Values)
                If NumValues > 0 Then
                    Index = 0
                    For J = 1 To D.NTm
                        If J > NumValues OrElse (Len(Values(J)) > 0 AndAlso IsNumeric(Values(J))) Then
                            Index = Index + 1
                            If Index > NumValues Then
                                Index = NumValues
                            End If
                            D.SArray(J) = Math.Abs(Values(Index))
                        End If
                    Next J
                End If

            Case 2
                If IsNumeric(FirstSpec) Then
                    D.SArray(1) = SpecialFunctions.AbsoluteNumericValue(FirstSpec)
                Else
                    D.SArray(1) = 0.0
                End If
                If IsNumeric(LastSpec) Then
                    D.SArray(D.NTm) = SpecialFunctions.AbsoluteNumericValue(LastSpec)
                Else
                    D.SArray(D.NTm) = 0.0
                End If
                ' Type 2 reads D.Tm, so the time points must already be computed. If the first and
                ' last times are equal, the slope stays 0 and every interior point equals
                ' SArray(1). Example: Tm runs from 0 to 10, the first SD is 2 and the last is 4.
                ' Then the slope is (2-4)/(0-10) = 0.2, the intercept is 2, and Tm = 5 gives 3.
                Slope = D.Tm(1) - D.Tm(D.NTm)
                If Slope <> 0.0 Then
                    Slope = (D.SArray(1) - D.SArray(D.NTm)) / Slope
                End If
                Intercept = D.SArray(1) - Slope * D.Tm(1)
                For J = 2 To D.NTm - 1
                    D.SArray(J) = Math.Abs(Intercept + Slope * D.Tm(J))
                Next J

            Case Else
                ' The first entry is read as a percentage, so 20 becomes 0.2 and each SD is |mean
                ' × 0.2|. MeansIn(3) = 0 takes the means from Term(3).Means. MeansIn(3) = 1 takes
                ' the row means that ComputeMeans leaves in Means(J, 0). Any other value leaves
                ' SArray at zeros.
                D.SFirst = SpecialFunctions.ToDoubleSafe(FirstSpec) / 100.0
                If D.MeansIn(3) = 0 Then
                    For J = 1 To D.NTm
                        D.SArray(J) = Math.Abs(D.Term(3).Means(J) * D.SFirst)
                    Next J
                ElseIf D.MeansIn(3) = 1 Then
                    For J = 1 To D.NTm
                        D.SArray(J) = Math.Abs(D.Means(J, 0) * D.SFirst)
                    Next J
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Builds a Size×Size correlation matrix, with Size = |NumLevels|. It returns Epsilon, and
    ''' OffDiagonalSum as the sum of all entries minus Levels. Rho outside [-1, 1] or Decay outside
    ''' [0, 1] returns the 9999 sentinels without computing. Corr is an Object array, so its
    ''' arithmetic is late-bound.
    ''' </summary>
    Public Sub ComputeRangeProbability(ByRef NumLevels As Integer, ByRef Levels As Double, ByRef Decay As Double, ByRef Rho As Double, ByRef Epsilon As Double, ByRef OffDiagonalSum As Double)
        Dim Row() As Object
        Dim Denominator As Double
        Dim I, Lag, J As Integer
        Dim Size As Integer = Math.Abs(NumLevels)

        OffDiagonalSum = 0.0
        If Rho < -1.0 Or Rho > 1.0 Or Decay < 0.0 Or Decay > 1.0 Then
            OffDiagonalSum = 9999.0
            Epsilon = 9999.0
            Exit Sub
        End If
        ReDim Row(Size)
        Dim DiagMean, RowMean, GrandMean, Numerator As Double
        Dim Corr(Size, Size) As Object
        Dim DiagSum, RowSum, RowMeanSq, TotalSum, SumSquares As Double

        ' A positive NumLevels selects a decay family. Decay 0 is compound symmetry, with rho
        ' everywhere. Decay 1 is rho^lag. Values in between use |rho|^(1 - d + d·lag). Example:
        ' rho 0.5, d 0.5 and lag 3 give an exponent of 2 and a correlation of 0.25.
        If NumLevels > 0 Then
            For I = 1 To Size
                Corr(I, I) = 1.0
                For J = I + 1 To Size
                    If Decay = 0.0 Then
                        Corr(I, J) = Rho
                    ElseIf Decay = 1.0 Then
                        ' A negative rho raised to an integer lag alternates in sign with the lag,
                        ' unlike the intermediate branch.
                        Corr(I, J) = Rho ^ Math.Abs(J - I)
                    Else
                        ' The power is taken on |Rho| because a negative base with a fractional
                        ' exponent gives NaN. The sign is then restored, so every off-diagonal
                        ' entry shares rho's sign.
                        Corr(I, J) = Math.Abs(Rho) ^ (1.0 - Decay + Decay * Math.Abs(J - I))
                        If Rho < 0.0 Then
                            Corr(I, J) = -Corr(I, J)
                        End If
                    End If
                    Corr(J, I) = Corr(I, J)
                Next J
            Next I
        Else
            ' A negative NumLevels selects a banded matrix. Lag 1 holds Rho, lag 2 holds Decay
            ' (reused as a second correlation), and larger lags hold 0.
            For I = 1 To Size
                Corr(I, I) = 1.0
                For J = I + 1 To Size
                    Lag = Math.Abs(I - J)
                    Select Case Lag
                        Case 1
                            Corr(I, J) = Rho
                        Case 2
                            Corr(I, J) = Decay
                        Case Else
                            Corr(I, J) = 0.0
                    End Select
                    Corr(J, I) = Corr(I, J)
                Next J
            Next I
        End If

        TotalSum = 0.0
        SumSquares = 0.0
        DiagSum = 0.0
        RowMeanSq = 0.0
        For I = 1 To Size
            DiagSum = DiagSum + Corr(I, I)
            RowSum = 0.0
            For J = 1 To Size
                SumSquares = SumSquares + Corr(I, J) * Corr(I, J)
                TotalSum = TotalSum + Corr(I, J)
                RowSum = RowSum + Corr(I, J)
            Next J
            ' Row means and the later averages divide by Levels, not Size. Callers pass Levels
            ' equal to NumLevels, so both describe the same dimension.
            RowMean = RowSum / Levels
            RowMeanSq += RowMean * RowMean
        Next I

        OffDiagonalSum = TotalSum - Levels
        GrandMean = TotalSum / Levels / Levels
        DiagMean = DiagSum / Levels
        ' Epsilon = (k·(mean diagonal − grand mean))² / ((k−1)·(Σc² − 2k·Σ rowmean² + k²·grand²)),
        ' which is the Greenhouse–Geisser form. Check with k = 2 and rho = 0.5: the numerator is
        ' 0.25 and the denominator is 2.5 − 4.5 + 2.25 = 0.25, so epsilon is 1, as compound
        ' symmetry gives.
        Numerator = Levels * (DiagMean - GrandMean)
        Numerator *= Numerator
        Denominator = (Levels - 1.0) * (SumSquares - 2.0 * Levels * RowMeanSq + Levels * Levels * GrandMean * GrandMean)
        If Denominator <> 0.0 Then
            Epsilon = Numerator / Denominator
        Else
            ' A zero denominator, as with an identity matrix, is treated as full sphericity.
            Epsilon = 1.0
        End If
        Array.Clear(Corr, 0, Corr.Length)
    End Sub

    ''' <summary>
    ''' Converts Spec into an Epsilon clamped to [1/(k−1), 1]. When Mode is 1 and the text did not
    ''' already give a rho, it also searches for the decay-1 Rho whose matrix reproduces that
    ''' epsilon.
    ''' </summary>
    Public Sub ParseSpecification(ByRef Mode As Integer, ByRef Spec As Object, ByRef NumLevels As Integer, ByRef Epsilon As Double, ByRef Rho As Double)
        Dim Achieved, OffDiagonalSum As Double
        Dim FunctionName As String = StringTable5.GetResourceId(305328)
        Dim Decay As Double
        Dim Iteration As Integer
        Dim Levels, PrevValue, PrevRho, LowRho, MaxEpsilon, MinEpsilon As Double
        Dim Solved As Integer
        Dim Text As String
        Dim HighRho As Double

        ' A Microsoft.VisualBasic.Strings function, named by a resource string, is called through
        ' late binding. The CopyBack flag writes any ByRef change back into Spec.
        Dim Args() As Object = New Object() {Spec}
        Dim CopyBack() As Boolean = New Boolean() {True}
        Dim Result As Object = NewLateBinding.LateGet(Nothing, GetType(Strings), FunctionName, Args, Nothing, Nothing, CopyBack)
        If CopyBack(0) Then
            Spec = Args(0)
        End If
        Text = Trim(CStr(Result))
        FormattingHelpers.RemoveFirst(Text, StringTable5.GetResourceId(80413))
        Levels = NumLevels
        MaxEpsilon = 1.0
        ' Example: with 4 levels, the range is 1/3 to 1, and the midpoint keyword gives 2/3.
        MinEpsilon = 1.0 / (Levels - 1.0)
        Solved = 0

        If Text = StringTable5.GetResourceId(1424144) Then
            Epsilon = MinEpsilon
        ElseIf Text = StringTable5.GetResourceId(1424159) Then
            Epsilon = (MinEpsilon + MaxEpsilon) / 2.0
        ElseIf Left(Text, 3) = StringTable5.GetResourceId(1424176) Then
            FormattingHelpers.RemoveFirst(Text, StringTable5.GetResourceId(310750))
            FormattingHelpers.RemoveFirst(Text, StringTable5.GetResourceId(1424183))
            FormattingHelpers.RemoveFirst(Text, StringTable5.GetResourceId(310747))
            FormattingHelpers.RemoveFirst(Text, StringTable5.GetResourceId(55889))
            FormattingHelpers.RemoveFirst(Text, StringTable5.GetResourceId(55617))
            If IsNumeric(Text) Then
                Rho = SpecialFunctions.ToDoubleSafe(Text)
                ComputeRangeProbability(NumLevels, Levels, 1.0, Rho, Epsilon, OffDiagonalSum)
                Solved = 1
            Else
                Epsilon = 1.0
            End If
        Else
            If IsNumeric(Text) Then
                Epsilon = SpecialFunctions.ToDoubleSafe(Text)
            Else
                Epsilon = 1.0
            End If
        End If

        ' Clamping also covers numbers typed directly, so an epsilon of 0 with 4 levels becomes
        ' 1/3.
        If Epsilon < MinEpsilon Then
            Epsilon = MinEpsilon
        End If
        If Epsilon > MaxEpsilon Then
            Epsilon = MaxEpsilon
        End If
        Text = ""

        ' Decay is fixed at 1, so the search is over the rho^lag family. The Rho parameter itself
        ' is the For loop variable, so the caller's Rho is overwritten even if no bracket is
        ' found.
        If Solved = 0 And Mode = 1 Then
            Decay = 1.0
            ComputeRangeProbability(NumLevels, Levels, Decay, 0.999999, Achieved, OffDiagonalSum)
            PrevRho = 1.0
            PrevValue = Achieved
            HighRho = 1.0
            LowRho = -0.79
            ' Rho is sampled downward in steps of 0.2, looking for the first adjacent pair whose
            ' epsilons enclose the target. Both branches handle either direction of change. If no
            ' pair encloses it, the bounds stay at 1 and −0.79.
            For Rho = 0.8 To -1.1 Step -0.2
                ComputeRangeProbability(NumLevels, Levels, Decay, Rho, Achieved, OffDiagonalSum)
                If Achieved <= PrevValue Then
                    If Achieved <= Epsilon And Epsilon <= PrevValue Then
                        LowRho = PrevRho
                        HighRho = Rho
                        Exit For
                    End If
                    PrevRho = Rho
                    PrevValue = Achieved
                Else
                    If PrevValue <= Epsilon And Epsilon <= Achieved Then
                        LowRho = Rho
                        HighRho = PrevRho
                        Exit For
                    End If
                    PrevRho = Rho
                    PrevValue = Achieved
                End If
            Next Rho

            ' Bisection keeps LowRho on the side whose epsilon exceeds the target. It stops after
            ' 50 halvings or once the achieved epsilon is within 1e-7, and the final midpoint is
            ' left in Rho.
            For Iteration = 1 To 50
                Rho = (LowRho + HighRho) / 2.0
                ComputeRangeProbability(NumLevels, Levels, Decay, Rho, Achieved, OffDiagonalSum)
                If Achieved > Epsilon Then
                    LowRho = Rho
                Else
                    HighRho = Rho
                End If
                If Math.Abs(Epsilon - Achieved) < 0.0000001 Then
                    Exit For
                End If
            Next Iteration
        End If
    End Sub

    ''' <summary>
    ''' Builds D.Vc, the NTm×NTm covariance across time points, according to D.VCType. At the end it
    ''' derives SigmaB and SigmaW from whatever MSB and MSW then hold.
    ''' </summary>
    Public Sub ComputeVarianceComponents(ByRef D As SampleSizeTypes.PassRndBlkType, ByRef EventProc As PASS_2010.PanelFrm)
        Dim Levels1, WilksAlpha, CVar, CCovar, VarI, Numt, Denom, DF As Double
        Dim L As Object
        Dim I As Integer
        Dim J As Object
        Dim MaxLevels3 As Double
        Dim NTm3, Status As Integer
        Dim G1, A, Epsilon As Double
        Dim Mnt As Double
        Dim K, Col, MaxVar As Integer
        Dim CorrRho, TimeDiff As Double
        Dim VCValue() As SpreadDefaults.ValueType
        Dim SVC(,) As Object
        Dim EigenVector(,) As Double
        Dim TermValue() As Object

        Select Case D.VCType
            Case 0
                D.MSB = D.MSBin
                D.MSW = D.MSWin
                ' Type 0 computes the intraclass correlation from the between and within mean
                ' squares, and Sigma is the total variance. Example: MSB 10, MSW 2 and Levels3 5
                ' give rho = 8/18 ≈ 0.444 and Sigma = 2/0.556 = 3.6, so the off-diagonal entries
                ' are 1.6.
                D.Rho = (D.MSB - D.MSW) / (D.MSB + D.MSW * (D.Levels3 - 1))
                If D.Rho < 1.0 Then
                    D.Sigma = D.MSW / (1.0 - D.Rho)
                Else
                    D.Sigma = D.MSB / (1.0 + (D.Levels3 - 1))
                End If
                ReDim D.Vc(D.NTm, D.NTm)
                For I = 1 To D.NTm
                    For J = 1 To D.NTm
                        If I = J Then
                            D.Vc(I, J) = D.Sigma
                        Else
                            D.Vc(I, J) = D.Rho * D.Sigma
                        End If
                    Next J
                Next I
                D.G1 = 0.0
                ' A compound-symmetric matrix is spherical, so the working epsilon is 1.
                D.ECalc = 1.0

            Case 1
                D.G1 = 0.0
                ' Type 1 takes the user's epsilon directly and uses the mean squares as entered.
                D.ECalc = D.Epsilon
                D.MSB = D.MSBin
                D.MSW = D.MSWin
                ReDim D.Vc(D.NTm, D.NTm)
                For K = 1 To I
                    For L = 1 To I
                        D.Vc(K, L) = 0.0
                    Next L
                Next K

            Case 2
                ' Type 2 reads D.Tm in FillStartValues and in the lag loop, so the time points
                ' must already be computed.
                FillStartValues(D)
                NTm3 = D.NTm - 1
                MaxLevels3 = D.Levels3 - 1
                ReDim D.Vc(D.NTm, D.NTm)
                ReDim SVC(NTm3, NTm3)
                D.VarBar = 0.0
                D.CovBar = 0.0
                For K = 1 To D.NTm
                    ' The diagonal holds standard deviations at first, so that each off-diagonal
                    ' becomes sd_k · sd_l · correlation. Only afterwards is the diagonal squared
                    ' into variances. Reversing this order would scale the covariances by
                    ' variances.
                    D.Vc(K, K) = D.SArray(K)
                Next K
                For K = 1 To D.NTm
                    For L = K + 1 To D.NTm
                        TimeDiff = Math.Abs(D.Tm(K) - D.Tm(L))
                        ' Pairs closer than MaxTimeDiff get Rho^((1 − A(1 − lag))^V). Pairs
                        ' farther apart get the constant Rho2. Example: A = 1 and V = 1 give
                        ' Rho^lag, while A = 0 gives Rho for every near pair.
                        If TimeDiff < D.MaxTimeDiff Then
                            Mnt = (1.0 - D.A * (1.0 - TimeDiff)) ^ D.V
                            CorrRho = D.Rho ^ Mnt
                        Else
                            CorrRho = D.Rho2
                        End If
                        D.Vc(K, L) = D.Vc(K, K) * D.Vc(L, L) * CorrRho
                        D.Vc(L, K) = D.Vc(K, L)
                    Next L
                Next K
                For K = 1 To D.NTm
                    D.Vc(K, K) = D.Vc(K, K) * D.Vc(K, K)
                Next K
                PassPowerCalc.ComputeRandomEffectsEigen(D, NTm3, MaxLevels3, Levels1, A, Epsilon, WilksAlpha, CVar, CCovar, VarI, Numt, Denom, DF, G1)

            Case Else
                ' Any other type reads the matrix from the spreadsheet, using the columns listed
                ' in D.VCVarsIn.
                ComputeTimePoints(D)
                CellRangeParser.CollectColumnIndexes(1, (D.VCVarsIn), D.NumVCVars, D.VCVars, EventProc.Spreadsheet)
                If D.NumVCVars > 0 Then
                    ReDim VCValue(D.NumVCVars)
                    MaxVar = 0
                    For K = 1 To D.NumVCVars
                        VCValue(K).VarNo = D.VCVars(K)
                        If MaxVar < D.VCVars(K) Then
                            MaxVar = D.VCVars(K)
                        End If
                    Next K

                    ReDim D.VCinMat(D.NumVCVars, D.NumVCVars)
                    ReDim TermValue(MaxVar)
                    For I = 1 To D.NumVCVars
                        StatTransferBridge.FillRecordValues(I, D.NumVCVars, VCValue, TermValue, Status, EventProc.Spreadsheet)
                        For J = 1 To D.NumVCVars
                            D.VCinMat(I, J) = TermValue(VCValue(J).VarNo)
                            If I = J Then
                                D.VCinMat(I, I) = Math.Abs(D.VCinMat(I, I))
                            End If
                        Next J
                    Next I

                    ' fill up Vc
                    ReDim D.Vc(D.NTm, D.NTm)
                    ' Time points beyond the entered matrix reuse its last row and column. For
                    ' example, a 3×3 input with 5 time points copies row 3's values into rows 4
                    ' and 5.
                    For I = 1 To D.NTm
                        If I <= D.NumVCVars Then
                            K = I
                        Else
                            K = D.NumVCVars
                        End If
                        For J = I To D.NTm
                            If J <= D.NumVCVars Then
                                Col = J
                            Else
                                Col = D.NumVCVars
                            End If
                            ' A cell equal to MinDoubleLimit counts as empty. The mirrored cell is
                            ' used instead, so entering one triangle is enough. If both cells are
                            ' empty, the covariance is 0.
                            If D.VCinMat(K, Col) <> AppGlobals.MinDoubleLimit Then
                                D.Vc(I, J) = D.VCinMat(K, Col)
                                D.Vc(J, I) = D.VCinMat(K, Col)
                            ElseIf D.VCinMat(Col, K) <> AppGlobals.MinDoubleLimit Then
                                D.Vc(I, J) = D.VCinMat(Col, K)
                                D.Vc(J, I) = D.VCinMat(Col, K)
                            Else
                                D.Vc(I, J) = 0.0
                                D.Vc(J, I) = 0.0
                            End If
                        Next J
                    Next I

                    ReDim D.Eigen(D.NTm)
                    ReDim EigenVector(D.NTm, D.NTm)
                    MatrixOps.ComputeEigenDecomposition(D.NTm, 1, D.Vc, D.Eigen, EigenVector)
                    ' A negative eigenvalue means the matrix cannot be a covariance. The routine
                    ' flags VCEigenNeg and exits before SigmaB and SigmaW are updated.
                    For K = 1 To D.NTm
                        If D.Eigen(K) < 0.0 Then
                            D.VCEigenNeg = 1
                            Exit Sub
                        End If
                    Next K
                    PassPowerCalc.ComputeRandomEffectsEigen(D, NTm3, MaxLevels3, Levels1, A, Epsilon, WilksAlpha, CVar, CCovar, VarI, Numt, Denom, DF, G1)
                End If
        End Select

        ' The absolute values keep the square roots real when a mean square is negative.
        D.SigmaB = Math.Sqrt(Math.Abs(D.MSB / D.Levels3))
        D.SigmaW = Math.Sqrt(Math.Abs(D.MSW))
    End Sub

    ''' <summary>
    ''' Sets the means of term TermNum, or its SigmaM, from the text in row 0 of
    ''' Columns(ColumnIndex). The form is chosen by prefix. Each branch that builds Means first
    ''' resets Levels(4) to Levels(1) × Levels(3) when TermNum is 4.
    ''' </summary>
    Public Sub ParseTermSpecification(ByRef TermNum As Integer, ByRef ColumnIndex As Integer, ByRef D As SampleSizeTypes.PassRndBlkType, ByRef Columns() As PassStructures.WorksheetData)
        Dim Intercept, Slope, Offset As Double
        Dim Flag As Integer
        Dim Increment, High, TermMean As Double
        Dim Items() As String
        Dim TermSS, Low As Double
        Dim RangeType As Integer
        Dim TermSd As Double

        ' MeansIn(1) = 1 is set by ComputeMeans when means come from spreadsheet columns, so typed
        ' term specifications are ignored.
        If D.MeansIn(1) = 1 Then
            Exit Sub
        End If

        Dim I, N, FormType, NumItems As Integer
        Dim Span As Double
        Dim Original As String = UCase(Trim(CStr(Columns(ColumnIndex).Values(0))))
        Dim Factor As Double
        Dim Spec As String = UCase(Trim(Original))

        If Left(Spec, 5) = StringTable5.GetResourceId(1424186) Then
            Spec = Trim(Right(Spec, Len(Spec) - 5))
            NumItems = TextUtilities.NormalizeAndSplit(Spec, Items)
            ' The first token picks the curve, which is evaluated at D.Tm(I). Type 1 is a + b·t
            ' with 3 tokens. Type 2 is a·e^(bt) + c and type 3 is a·t·e^(bt) + c, each with 4
            ' tokens. An unknown type falls through to the error after the Select. Non-numeric
            ' coefficients stay 0.
            FormType = CInt(SpecialFunctions.ToDoubleSafe(Items(1)))
            Select Case FormType
                Case 1
                    If NumItems <> 3 Then
                        D.ErrMsg = StringTable5.GetResourceId(1424197)
                        Exit Sub
                    End If
                    If IsNumeric(Items(2)) Then
                        Intercept = SpecialFunctions.ToDoubleSafe(Items(2))
                    End If
                    If IsNumeric(Items(3)) Then
                        Slope = SpecialFunctions.ToDoubleSafe(Items(3))
                    End If
                    If TermNum = 4 Then
                        D.Levels(4) = D.Levels(1) * D.Levels(3)
                    End If
                    ReDim D.Term(TermNum).Means(D.Levels(TermNum))
                    For I = 1 To D.Levels(TermNum)
                        D.Term(TermNum).Means(I) = Intercept + Slope * D.Tm(I)
                    Next I
                    PassPowerCalc.ComputeTermMeanSd(TermMean, I, D, TermSS, TermSd, TermNum)
                    Exit Sub

                Case 2
                    If NumItems <> 4 Then
                        D.ErrMsg = StringTable5.GetResourceId(1424274)
                        Exit Sub
                    End If
                    If IsNumeric(Items(2)) Then
                        Intercept = SpecialFunctions.ToDoubleSafe(Items(2))
                    End If
                    If IsNumeric(Items(3)) Then
                        Slope = SpecialFunctions.ToDoubleSafe(Items(3))
                    End If
                    If IsNumeric(Items(4)) Then
                        Offset = SpecialFunctions.ToDoubleSafe(Items(4))
                    End If
                    If TermNum = 4 Then
                        D.Levels(4) = D.Levels(1) * D.Levels(3)
                    End If
                    ReDim D.Term(TermNum).Means(D.Levels(TermNum))
                    For I = 1 To D.Levels(TermNum)
                        D.Term(TermNum).Means(I) = Intercept * Math.Exp(Slope * D.Tm(I)) + Offset
                    Next I
                    PassPowerCalc.ComputeTermMeanSd(TermMean, I, D, TermSS, TermSd, TermNum)
                    Exit Sub

                Case 3
                    If NumItems <> 4 Then
                        D.ErrMsg = StringTable5.GetResourceId(1424274)
                        Exit Sub
                    End If
                    If IsNumeric(Items(2)) Then
                        Intercept = SpecialFunctions.ToDoubleSafe(Items(2))
                    End If
                    If IsNumeric(Items(3)) Then
                        Slope = SpecialFunctions.ToDoubleSafe(Items(3))
                    End If
                    If IsNumeric(Items(4)) Then
                        Offset = SpecialFunctions.ToDoubleSafe(Items(4))
                    End If
                    If TermNum = 4 Then
                        D.Levels(4) = D.Levels(1) * D.Levels(3)
                    End If
                    ReDim D.Term(TermNum).Means(D.Levels(TermNum))
                    For I = 1 To D.Levels(TermNum)
                        D.Term(TermNum).Means(I) = Intercept * D.Tm(I) * Math.Exp(Slope * D.Tm(I)) + Offset
                    Next I
                    PassPowerCalc.ComputeTermMeanSd(TermMean, I, D, TermSS, TermSd, TermNum)
                    Exit Sub
            End Select
            D.ErrMsg = StringTable5.GetResourceId(1424351)
            Exit Sub

        ElseIf Left(Spec, 6) = StringTable5.GetResourceId(1424410) Then
            ' SigmaM for this term becomes a percentage of SigmaM(1), so "50" halves it.
            ' Non-numeric text means 100%.
            Spec = Trim(Right(Spec, Len(Spec) - 6))
            If IsNumeric(Spec) Then
                Factor = SpecialFunctions.AbsoluteNumericValue(Spec) / 100.0
            Else
                Factor = 1.0
            End If
            D.SigmaM(TermNum) = D.SigmaM(1) * Factor
            Exit Sub

        ElseIf Left(Spec, 5) = StringTable5.GetResourceId(1424423) Then
            ' This form works the same way, but relative to SigmaM(3).
            Spec = Trim(Right(Spec, Len(Spec) - 5))
            If IsNumeric(Spec) Then
                Factor = SpecialFunctions.AbsoluteNumericValue(Spec) / 100.0
            Else
                Factor = 1.0
            End If
            D.SigmaM(TermNum) = D.SigmaM(3) * Factor
            Exit Sub

        ElseIf Left(Spec, 9) = StringTable5.GetResourceId(318281) Then
            ' ParseRangeHeader sets RangeType, Low, High and ErrMsg. A RangeType of −1 means it
            ' failed, and other unmatched types do nothing here.
            TextUtilities.ParseRangeHeader(Spec, RangeType, Low, High, D.ErrMsg)
            If RangeType = -1 Then
                Exit Sub
            End If
            If RangeType = 3 Then
                ' For the time term, means are linear in time and pinned to Low at Tm(1) and High
                ' at Tm(N). Example: Low 10, High 20 and Tm 0, 1, 4 give a slope of 2.5 and a
                ' middle mean of 12.5.
                If TermNum = 3 Then
                    N = D.Levels(TermNum)
                    Slope = D.Tm(N) - D.Tm(1)
                    If Slope <> 0.0 Then
                        Slope = (High - Low) / Slope
                    Else
                        Slope = 0.0
                    End If
                    Intercept = High - Slope * D.Tm(N)
                    ReDim D.Term(TermNum).Means(N)
                    For I = 1 To N
                        If I = 1 Then
                            D.Term(TermNum).Means(I) = Low
                        ElseIf I = N Then
                            D.Term(TermNum).Means(I) = High
                        Else
                            D.Term(TermNum).Means(I) = Intercept + Slope * D.Tm(I)
                        End If
                    Next I
                Else
                    If TermNum = 4 Then
                        D.Levels(4) = D.Levels(1) * D.Levels(3)
                    End If
                    ' Other terms are evenly spaced by index, and the end points are set to
                    ' exactly Low and High. Example: 10 to 20 over 3 levels gives 10, 15, 20. A
                    ' single level gets Low.
                    Span = D.Levels(TermNum) - 1.0
                    If Span > 0.0 Then
                        Increment = (High - Low) / Span
                    Else
                        Increment = 0.0
                    End If
                    ReDim D.Term(TermNum).Means(D.Levels(TermNum))
                    For I = 1 To D.Levels(TermNum)
                        If I = 1 Then
                            D.Term(TermNum).Means(I) = Low
                        ElseIf I = D.Levels(TermNum) Then
                            D.Term(TermNum).Means(I) = High
                        Else
                            D.Term(TermNum).Means(I) = Low + (I - 1.0) * Increment
                        End If
                    Next I
                End If
                PassPowerCalc.ComputeTermMeanSd(TermMean, I, D, TermSS, TermSd, TermNum)
                Exit Sub
            End If

        ElseIf Left(Spec, 5) = StringTable5.GetResourceId(318571) Then
            TextUtilities.ParseRangeHeader(Spec, RangeType, Low, High, D.ErrMsg)
            If RangeType = -1 Then
                Exit Sub
            End If
            If RangeType = 1 Then
                If TermNum = 4 Then
                    D.Levels(4) = D.Levels(1) * D.Levels(3)
                End If
                Span = D.Levels(TermNum) - 1.0
                If Span > 0.0 Then
                    Increment = (High - Low) / Span
                Else
                    Increment = 0.0
                End If
                ReDim D.Term(TermNum).Means(D.Levels(TermNum))
                For I = 1 To D.Levels(TermNum)
                    If I = 1 Then
                        D.Term(TermNum).Means(I) = Low
                    ElseIf I = D.Levels(TermNum) Then
                        D.Term(TermNum).Means(I) = High
                    Else
                        D.Term(TermNum).Means(I) = Low + (I - 1.0) * Increment
                    End If
                Next I
                PassPowerCalc.ComputeTermMeanSd(TermMean, I, D, TermSS, TermSd, TermNum)
                Exit Sub
            End If

        ElseIf Left(Spec, 4) = StringTable5.GetResourceId(318582) Then
            ' In this form the fourth output is a step, not an upper bound. Example: start 5 and
            ' step 2 give 5, 7, 9, ….
            TextUtilities.ParseRangeHeader(Spec, RangeType, Low, Increment, D.ErrMsg)
            If RangeType = -1 Then
                Exit Sub
            End If
            If RangeType = 2 Then
                If TermNum = 4 Then
                    D.Levels(4) = D.Levels(1) * D.Levels(3)
                End If
                ReDim D.Term(TermNum).Means(D.Levels(TermNum))
                For I = 1 To D.Levels(TermNum)
                    D.Term(TermNum).Means(I) = Low + (I - 1.0) * Increment
                Next I
                PassPowerCalc.ComputeTermMeanSd(TermMean, I, D, TermSS, TermSd, TermNum)
                Exit Sub
            End If
            Exit Sub

        Else
            ' Text containing this marker sets the term's SigmaM directly, not its means. A
            ' conversion failure (Flag 1) gives 0, and non-numeric text gives 1. MeansIn = 2
            ' records that form.
            If InStr(Original, StringTable5.GetResourceId(320817)) <> 0 Then
                FormattingHelpers.RemoveFirst(Original, StringTable5.GetResourceId(320817))
                Original = Trim(Original)
                If IsNumeric(Original) Then
                    SpecialFunctions.ToDoubleOrZero(Original, D.SigmaM(TermNum), Flag)
                    If Flag = 1 Then
                        D.SigmaM(TermNum) = 0.0
                    End If
                    D.SigmaM(TermNum) = Math.Abs(D.SigmaM(TermNum))
                Else
                    D.SigmaM(TermNum) = 1.0
                End If
                D.MeansIn(TermNum) = 2
            Else
                If TermNum = 4 Then
                    D.Levels(4) = D.Levels(1) * D.Levels(3)
                End If
                ReDim D.Term(TermNum).Means(D.Levels(TermNum))
                ' Explicit list: missing entries repeat the last given mean. With no tokens,
                ' Means(0) is read, which ReDim has left at 0.
                NumItems = TextUtilities.NormalizeAndSplit(Spec, Items)
                For I = 1 To D.Levels(TermNum)
                    If I <= NumItems Then
                        If IsNumeric(Items(I)) Then
                            D.Term(TermNum).Means(I) = SpecialFunctions.ToDoubleSafe(Items(I))
                        Else
                            D.Term(TermNum).Means(I) = 0.0
                        End If
                    Else
                        D.Term(TermNum).Means(I) = D.Term(TermNum).Means(NumItems)
                    End If
                Next I
                PassPowerCalc.ComputeTermMeanSd(TermMean, I, D, TermSS, TermSd, TermNum)
            End If
        End If
    End Sub

    Public Sub ComputeMeans(ByRef D As SampleSizeTypes.PassRndBlkType, EventProc As PASS_2010.PanelFrm)
        Dim NumVars, Status As Integer
        Dim VarCols() As Integer
        Dim K, I, J As Integer
        Dim Length As Integer = Len(Trim(D.MeanVarsIn))

        If Length = 0 Then
            Exit Sub
        End If
        ' The flags are set before parsing. This is what makes ParseTermSpecification skip typed
        ' means, even if no columns resolve.
        D.MeansIn(1) = 1
        D.MeansIn(3) = 1
        Dim MaxVar As Integer
        Dim Values() As SpreadDefaults.ValueType
        Dim RowValues() As Object

        CellRangeParser.CollectColumnIndexes(1, D.MeanVarsIn, NumVars, VarCols, EventProc.Spreadsheet)
        If NumVars > 0 Then
            ReDim Values(NumVars)
            MaxVar = 0
            For K = 1 To NumVars
                Values(K).VarNo = VarCols(K)
                If MaxVar < VarCols(K) Then
                    MaxVar = VarCols(K)
                End If
            Next K

            ' ReDim zeroes the array, which the accumulating sums in row 0 and column 0 depend on.
            ' Means(0, 0) collects the grand total.
            ReDim D.Means(D.Levels(3), D.Levels(1))
            ReDim D.Term(1).Means(D.Levels(1))
            ReDim D.Term(3).Means(D.Levels(3))
            ReDim RowValues(MaxVar)
            For J = 1 To D.Levels(3)
                StatTransferBridge.FillRecordValues(J, NumVars, Values, RowValues, Status, EventProc.Spreadsheet)
                For I = 1 To D.Levels(1)
                    If I <= NumVars Then
                        D.Means(J, I) = RowValues(Values(I).VarNo)
                        ' Empty cells, marked by MinDoubleLimit, count as 0. Levels beyond NumVars
                        ' stay 0 but are still counted in the divisors.
                        If D.Means(J, I) = AppGlobals.MinDoubleLimit Then
                            D.Means(J, I) = 0.0
                        End If
                        D.Means(J, 0) = D.Means(J, 0) + D.Means(J, I)
                        D.Means(0, I) = D.Means(0, I) + D.Means(J, I)
                        D.Means(0, 0) = D.Means(0, 0) + D.Means(J, I)
                    End If
                Next I
            Next J

            For J = 1 To D.Levels(3)
                D.Means(J, 0) = D.Means(J, 0) / D.Levels1
                D.Term(3).Means(J) = D.Means(J, 0)
            Next J
            For I = 1 To D.Levels(1)
                D.Means(0, I) = D.Means(0, I) / D.Levels3
                D.Term(1).Means(I) = D.Means(0, I)
            Next I
            D.Means(0, 0) = D.Means(0, 0) / D.Levels1 / D.Levels3

            ' Each SigmaM is a population standard deviation: the row means, the column means, and
            ' the interaction residual m − row − column + grand. Example: rows (1, 3) and (5, 7)
            ' give row means 2 and 6, column means 3 and 5, and grand mean 4. So SigmaM(3) = 2,
            ' SigmaM(1) = 1 and SigmaM(4) = 0.
            D.SigmaM(3) = 0.0
            D.SigmaM(1) = 0.0
            D.SigmaM(4) = 0.0
            For J = 1 To D.Levels(3)
                D.SigmaM(3) = D.SigmaM(3) + (D.Means(J, 0) - D.Means(0, 0)) ^ 2
            Next J
            D.SigmaM(3) = Math.Sqrt(D.SigmaM(3) / D.Levels3)
            For I = 1 To D.Levels(1)
                D.SigmaM(1) = D.SigmaM(1) + (D.Means(0, I) - D.Means(0, 0)) ^ 2
            Next I
            D.SigmaM(1) = Math.Sqrt(D.SigmaM(1) / D.Levels1)
            For J = 1 To D.Levels(3)
                For I = 1 To D.Levels(1)
                    D.SigmaM(4) = D.SigmaM(4) + (D.Means(J, I) - D.Means(J, 0) - D.Means(0, I) + D.Means(0, 0)) ^ 2
                Next I
            Next J
            D.SigmaM(4) = Math.Sqrt(D.SigmaM(4) / D.Levels1 / D.Levels3)
        End If
    End Sub

    ''' <summary>
    ''' The body is empty, so a call neither reads nor changes its arguments.
    ''' </summary>
    Public Sub DoNothing(ByRef Count As Integer, ByRef Value1 As Double, ByRef Value2 As Double, ByRef Value3 As Double, ByRef Value4 As Double, ByRef Value5 As Double, ByRef Value6 As Double)
    End Sub

End Module
End Namespace
