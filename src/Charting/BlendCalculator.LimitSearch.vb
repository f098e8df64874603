' Finds interval limits for a difference-type statistic held in a TermStatistics record and
' unpacks per-column summary inputs for standard-error and effect-size calculations. ComputeLimits
' brackets each limit on either side of the point estimate in EI.Limits.Value and hands the
' bracket to ExactOddsMath.BrentRoot. SearchBounds instead scans a grid that it narrows
' repeatedly, one pass for the lower side and one for the upper side, and writes progress text to
' the panel as it goes. The remaining routines copy one column of a Values table into ByRef
' outputs, clamp the counts, and derive an SE or an interval half-width from them.
Imports System.Math
Imports PASS_2010

Namespace Charting
    Partial Module BlendCalculator

        ''' <summary>
        ''' i = 0 uses root function 17 bracketed by ±AppGlobals.NearOne; any other i uses function
        ''' 18 bracketed by the limits already stored in EI.Limits, so those must be filled in
        ''' first. Each bracket stops Epsilon10 short of Limits.Value so that neither search can
        ''' land on the estimate itself.
        ''' </summary>
        Public Sub ComputeLimits(ByRef i As Integer, ByRef EI As LinearModelTypes.TermStatistics, ByRef RH As PanelFrm)

            ' Slots 1 to 7 are passed to BrentRoot as the function's parameters, and slot 0 is
            ' left at zero. UpdateCellTotals runs before the copy, so UL holds the parameters as
            ' it leaves them.
            Dim UL(7) As Double
            Dim XREF1 As Double = AppGlobals.Epsilon12
            Dim ITREF1 As Integer = 500
            Dim TL, TU As Double

            ExactOddsMath.UpdateCellTotals(EI.Parameters)
            UL(1) = EI.Parameters.Kappa
            UL(2) = EI.Parameters.Lambda
            UL(3) = EI.Parameters.Nu
            UL(4) = EI.Parameters.Xi
            UL(5) = EI.Flag
            UL(6) = EI.Gain
            UL(7) = EI.Sigma1

            If i = 0 Then
                TL = -AppGlobals.NearOne
                TU = EI.Limits.Value - AppGlobals.Epsilon10
                EI.Limits.Lower = ExactOddsMath.BrentRoot(17, 0, TL, TU, XREF1, UL, ITREF1)
                TL = EI.Limits.Value + AppGlobals.Epsilon10
                TU = AppGlobals.NearOne
                EI.Limits.Upper = ExactOddsMath.BrentRoot(17, 0, TL, TU, XREF1, UL, ITREF1)

            ElseIf EI.Parameters.Kappa = 0 Then
                ' With both Kappa and Lambda zero, no root search runs and all three limits get
                ' fixed constants.
                If EI.Parameters.Lambda = 0 Then
                    EI.Limits.Lower = 0
                    EI.Limits.Upper = AppGlobals.LargeValue1
                    EI.Limits.Value = AppGlobals.LargeValue2
                Else
                    ' With Kappa zero, the estimate and the lower limit are pinned at 0, and only
                    ' the upper limit is searched between just above 0 and the old Upper.
                    EI.Limits.Lower = 0
                    EI.Limits.Value = 0
                    TL = EI.Limits.Value + AppGlobals.Epsilon10
                    TU = EI.Limits.Upper
                    EI.Limits.Upper = ExactOddsMath.BrentRoot(18, 0, TL, TU, XREF1, UL, ITREF1)
                End If

            ElseIf EI.Parameters.Lambda = 0 Then
                ' The lower root is sought below the old Value before Value is replaced, so the
                ' bracket uses the estimate as it stood on entry. After that, Value and Upper are
                ' both set to LargeValue1.
                TL = EI.Limits.Lower
                TU = EI.Limits.Value - AppGlobals.Epsilon10
                EI.Limits.Lower = ExactOddsMath.BrentRoot(18, 0, TL, TU, XREF1, UL, ITREF1)

                EI.Limits.Value = AppGlobals.LargeValue1
                EI.Limits.Upper = AppGlobals.LargeValue1

            Else
                TL = EI.Limits.Lower
                TU = EI.Limits.Value - AppGlobals.Epsilon10
                EI.Limits.Lower = ExactOddsMath.BrentRoot(18, 0, TL, TU, XREF1, UL, ITREF1)

                TL = EI.Limits.Value + AppGlobals.Epsilon10
                TU = EI.Limits.Upper
                EI.Limits.Upper = ExactOddsMath.BrentRoot(18, 0, TL, TU, XREF1, UL, ITREF1)
            End If

        End Sub

        ''' <summary>
        ''' Pass 1 (Side 0) scans upward from -NearOne toward the estimate Epsilon - Zeta, and pass
        ''' 2 (Side 1) scans downward from NearOne toward it. Both passes share the SCAN block, and
        ''' the GoTo labels store the winning Trial as Lower and then as Upper.
        ''' </summary>
        Public Sub SearchBounds(ByRef EI As LinearModelTypes.TermStatistics, ByRef RH As PanelFrm)

            Dim MinPoint, MinValue As Double
            Dim Trial As Double
            Dim Points() As Double
            Dim EndPoint, RangeA, StartPoint, RangeB As Double
            Dim Pass, Iter As Integer
            Dim StepSize As Double
            Dim Counter, NumPoints, K, Cell As Integer
            Dim Result As Double
            Dim Found As Integer
            ' This sizes the arrays to hold NumCells points for each of the NumLevels2 levels,
            ' because Points and Values keep growing across every level of a pass.
            Dim MaxPoints As Integer = (EI.NumCells + 4) * EI.NumLevels2

            EI.Parameters.Count = 0
            EI.Segment = 0
            EI.Count = 0
            ExactOddsMath.UpdateCellTotals(EI.Parameters)

            Dim Best2, Best1, UpperLim, LowerLim, LowArg, HighArg As Double
            Dim Values() As Double
            Dim Side As Integer = 0

            RangeB = -AppGlobals.NearOne
            RangeA = EI.Parameters.Epsilon - EI.Parameters.Zeta
            EI.Limits.Value = RangeA
            Pass = 1
            GoTo SCAN

LOWER_FOUND:
            EI.Limits.Lower = Result
            RangeB = EI.Parameters.Epsilon - EI.Parameters.Zeta
            RangeA = AppGlobals.NearOne
            Side = 1
            Pass = 2
            GoTo SCAN

UPPER_FOUND:
            EI.Limits.Upper = Result
            Return

' Points, Values, Best1 and Result are reset only here, once per pass, so each level's candidates
' are compared against all earlier levels of that pass. Result starts at -1 or 1 and keeps that
' value if no trial qualifies.
SCAN:
            ReDim Points(MaxPoints)
            ReDim Values(MaxPoints)
            NumPoints = 0
            Best1 = 0
            If Side = 0 Then
                Result = -1
            Else
                Result = 1
            End If

            For Iter = 1 To EI.NumLevels2
                If Side = 0 Then
                    StartPoint = SpecialFunctions.Minimum(RangeA, RangeB)
                    EndPoint = SpecialFunctions.Maximum(RangeA, RangeB)
                    ' The grid spans the current range in NumCells - 1 steps. For example, -1 to
                    ' 0.2 with NumCells 7 gives a step of 0.2 and trials -1, -0.8, …, 0.2. On Side
                    ' 1 the step is negative, so the walk runs from the top down.
                    StepSize = Abs(EndPoint - StartPoint) / (EI.NumCells - 1)
                Else
                    EndPoint = SpecialFunctions.Minimum(RangeA, RangeB)
                    StartPoint = SpecialFunctions.Maximum(RangeA, RangeB)
                    StepSize = -Abs(EndPoint - StartPoint) / (EI.NumCells - 1)
                End If

                Counter = 0
                Found = 0
                Trial = StartPoint - StepSize

                For Cell = 1 To EI.NumCells
                    Trial += StepSize
                    Counter += 1
                    RichTextFormatter.SetFormattedText(RH.RichTextBox_Notes, StringTable5.GetResourceId(1018656) & CStr(Side) & StringTable5.GetResourceId(1018669) & CStr(Iter) & StringTable5.GetResourceId(1018682) & CStr(Counter))
                    If Counter Mod 20 = 0 Then
                        AppHelpers.ShowErrorInReport()
                    End If

                    ' These bounds keep both p and p + Trial inside [0, 1]. Trial -0.3 gives [0.3,
                    ' 1], and Trial 0.4 gives [0, 0.6].
                    LowerLim = SpecialFunctions.Maximum(0.0, -Trial)
                    UpperLim = SpecialFunctions.Minimum(1.0, 1.0 - Trial)
                    If Side = 0 Then
                        LowArg = LowerLim
                        HighArg = UpperLim
                    Else
                        LowArg = LowerLim
                        HighArg = UpperLim
                    End If

                    ProportionIntervals.MinimizeBrent(Trial, EI, LowArg, HighArg, MinPoint, MinValue)
                    NumPoints += 1
                    Points(NumPoints) = Trial
                    Values(NumPoints) = MinValue

                    ' A near-zero minimum after a qualifying point has been found pulls RangeA in
                    ' to this trial. A minimum above Sigma1 ends this level's walk early, so later
                    ' grid points are not evaluated.
                    If MinValue < 0.00000001 Then
                        If Found = 1 Then
                            RangeA = Trial
                        End If
                    Else
                        If Not (MinValue <= EI.Sigma1) Then
                            Exit For
                        End If
                        If MinValue > Best1 Then
                            Found = 1
                            Result = Trial
                            Best1 = MinValue
                            EI.Threshold = Trial
                            EI.SkewValue = Best1
                        End If
                    End If
                Next

                ' Side 0 narrows to the interval from 2 steps below the best point up to the first
                ' point whose value exceeded Sigma1 (1 if none did). The best point is the one
                ' with the largest value at or below Sigma1 among points up to that cutoff.
                If Side = 0 Then
                    RangeA = 1
                    For K = 1 To NumPoints
                        If Values(K) > EI.Sigma1 AndAlso RangeA > Points(K) Then
                            RangeA = Points(K)
                        End If
                    Next

                    Best2 = 0
                    For K = 1 To NumPoints
                        If Points(K) <= RangeA AndAlso Values(K) <= EI.Sigma1 AndAlso Values(K) > Best2 Then
                            Best2 = Values(K)
                            Result = Points(K)
                        End If
                    Next
                    RangeB = Result - 2 * StepSize
                Else
                    ' This mirrors Side 0. Because StepSize is negative here, Result - 2*StepSize
                    ' lies two steps above the best point, and the lower end becomes the highest
                    ' point that exceeded Sigma1 (-1 if none did).
                    RangeB = -1
                    For K = 1 To NumPoints
                        If Values(K) > EI.Sigma1 AndAlso RangeB < Points(K) Then
                            RangeB = Points(K)
                        End If
                    Next

                    Best2 = 0
                    For K = 1 To NumPoints
                        If Points(K) >= RangeB AndAlso Values(K) <= EI.Sigma1 AndAlso Values(K) > Best2 Then
                            Best2 = Values(K)
                            Result = Points(K)
                        End If
                    Next
                    RangeA = Result - 2 * StepSize
                End If

                AppHelpers.ShowErrorInReport()
            Next

            ' Pass 1 leads to LOWER_FOUND, which sets up pass 2 and jumps back to SCAN. Pass 2
            ' leads to UPPER_FOUND, which returns.
            Select Case Pass
                Case 1
                    GoTo LOWER_FOUND
                Case 2
                    GoTo UPPER_FOUND
            End Select

        End Sub

        ''' <summary>
        ''' Rows 1 to 8 of column Col hold the two means, the two SDs, two pass-through values and
        ''' the two size inputs.
        ''' </summary>
        Public Sub ComputeStandardErrors(ByRef ErrFlag As Integer, ByRef WarnFlag As Integer, ByRef Col As Integer, ByRef Result1 As Double, ByRef Result2 As Double, ByRef Mean1 As Double, ByRef Mean2 As Double, ByRef SD1 As Double, ByRef SD2 As Double, ByRef Value5 As Double, ByRef Value6 As Double, ByRef N1 As Double, ByRef N2 As Double, ByRef Values(,) As Double, ByRef NScale As Double, ByRef SE As Double, ByRef Value6Out As Double, ByRef Extra1 As Double, ByRef Extra2 As Double, ByRef Extra3 As Double, ByRef Extra4 As Double, ByRef Options As SolverOptions)

            ErrFlag = 0
            WarnFlag = 0
            Mean1 = Values(1, Col)
            Mean2 = Values(2, Col)
            SD1 = Values(3, Col)
            SD2 = Values(4, Col)
            Value5 = Values(5, Col)
            Value6 = Values(6, Col)

            ' N1 is truncated after scaling and clamped to at least 1.
            N1 = Fix(Values(7, Col) * NScale)
            If N1 < 1 Then
                N1 = 1
            End If

            ' When Options.Width is nonzero, N2 is a ratio applied to N1 and rounded up, since
            ' Abs(Int(-x)) is the ceiling for positive x. For example, N1 40 with ratio 1.26 gives
            ' Int(-50.4) = -51, so N2 is 51.
            If Options.Width = 0 Then
                N2 = Fix(Values(8, Col) * NScale)
            Else
                N2 = Abs(Int(-N1 * Values(8, Col)))
            End If
            If N2 < 1 Then
                N2 = 1
            End If

            ' Offset 1 uses the pooled SD, and any other value uses the unpooled form. With n 10
            ' and 10 and SDs 2 and 4, pooled = sqrt((36 + 144) / 18) = 3.162, so SE = 3.162 ×
            ' sqrt(0.2) = 1.414. The unpooled form gives sqrt(0.4 + 1.6) = 1.414 as well, because
            ' the two sizes are equal.
            If Options.Offset = 1 Then
                Dim PooledSD As Double = Sqrt(((N1 - 1) * SD1 * SD1 + (N2 - 1) * SD2 * SD2) / (N1 + N2 - 2))
                SE = PooledSD * Sqrt(1 / N1 + 1 / N2)
            Else
                SE = Sqrt(SD1 * SD1 / N1 + SD2 * SD2 / N2)
            End If

            Value6Out = Value6
            Result1 = AppGlobals.MinDoubleLimit
            Result2 = AppGlobals.MinDoubleLimit

        End Sub

        ''' <summary>
        ''' The t quantile has N - 2 degrees of freedom. It is one-sided (1 - Alpha) when
        ''' Settings.Maximum is 1 and two-sided (1 - Alpha/2) otherwise.
        ''' </summary>
        Public Sub ComputeEffectInterval(ByRef Factor As Double, ByRef SD As Double, ByRef Value As Double, ByRef Result As Double, ByRef N As Double, ByRef Alpha As Double, ByRef Margin1 As Double, ByRef Margin2 As Double, ByRef Table(,) As Double, ByRef Settings As PassStructures.ReportSettings)

            Dim Prob As Double
            Dim DF As Double = N - 2
            Dim TValue As Double

            If Settings.Maximum = 1 Then
                Prob = 1 - Alpha
            Else
                Prob = 1 - Alpha / 2
            End If

            TValue = SpecialFunctions2.StudentTQuantile(Prob, DF)

            Select Case Settings.Position
                Case 0
                    ' For example, Value 5, Factor 1, SD 3 and N 10 give (25 - 9) × 9/8 = 18, so
                    ' Result is 4.243. A negative radicand sets Result to 0 and the margins to 0
                    ' and 1, then returns before the t-based margins below.
                    Result = (Value * Value - Factor * Factor * SD * SD) * ((N - 1) / (N - 2))
                    If Result >= 0 Then
                        Result = Sqrt(Result)
                    Else
                        Result = 0
                        Margin1 = 0
                        Margin2 = 1
                        Return
                    End If
                Case 1
                    If Value > 0 Then
                        ' For example, Value 0.6, Factor 1, SD 2 and N 10 give 2 × sqrt(1/0.36 -
                        ' 1) × sqrt(9/8) = 2.828. A Value of zero or less gives 0.
                        Result = Factor * SD * Sqrt(1 / Value / Value - 1) * Sqrt((N - 1) / (N - 2))
                    Else
                        Result = 0
                    End If
                Case Else
                    Result = Value
            End Select

            ' Both margins are equal and equal TValue × Result / (SD × sqrt(N - 1)). A nonpositive
            ' Result sets both margins to 1.
            If Result > 0 Then
                Margin1 = TValue * (Result / (SD * Sqrt(N - 1)))
                Margin2 = TValue * (Result / (SD * Sqrt(N - 1)))
            Else
                Margin1 = 1
                Margin2 = 1
            End If

        End Sub

        ''' <summary>
        ''' Count is clamped to at least 1, and row 5 is returned as its complement 1 - x. The flags
        ''' and both results are reset just as in ComputeStandardErrors.
        ''' </summary>
        Public Sub ExtractParameters(ByRef ErrFlag As Integer, ByRef WarnFlag As Integer, ByRef Col As Integer, ByRef Result1 As Double, ByRef Result2 As Double, ByRef Value1 As Double, ByRef Value2 As Double, ByRef Value3 As Double, ByRef Count As Double, ByRef Complement5 As Double, ByRef Value6 As Double, ByRef Values(,) As Double, ByRef Value6Out As Double, ByRef Settings As PassStructures.ReportSettings)

            ErrFlag = 0
            WarnFlag = 0
            Value1 = Values(1, Col)
            Value2 = Values(2, Col)
            Value3 = Values(3, Col)
            Count = Values(4, Col)
            If Count < 1 Then
                Count = 1
            End If
            Complement5 = 1 - Values(5, Col)
            Value6 = Values(6, Col)
            Value6Out = Value6
            Result1 = AppGlobals.MinDoubleLimit
            Result2 = AppGlobals.MinDoubleLimit

        End Sub

    End Module
End Namespace
