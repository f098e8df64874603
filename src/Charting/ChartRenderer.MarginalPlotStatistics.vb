Imports System.Math

Namespace Charting
Partial Friend Module ChartRenderer

    '******************************************************************************
    '
    '*  This subroutine calculates the five number summary for each group
    '
    '*  INPUT:
    '*    BoxPlot          - box plot settings (N, GroupType, GroupStart,
    '*                       NumGroupsActive)
    '*    X()              - data for plotting
    '*    SortNum()        - sort order of the data
    '*    GroupId()        - group identification for each sorted data point
    '*
    '*    GroupType        - 0 = process the groups one by one
    '*                       1 = pool all data into a single group
    '
    '*  OUTPUT:
    '*   FiveNumSum:
    '*      Q25 - 25 percentile
    '*      Q50 - 50 percentile
    '*      Q75 - 75 percentile
    '*      UpperAdjacent
    '*      LowerAdjacent
    '*      UpperSevere
    '*      LowerSevere
    '
    '******************************************************************************

    Public Sub ComputeFiveNumberSummary(ByVal BoxPlot As BorderBoxPlotType, ByVal X() As Double, ByVal SortNum() As Integer, ByVal GroupId() As Integer, ByRef FiveNumSum() As FiveNumberSummaryType)

        Dim NG As Integer
        Dim GrCnt As Integer
        Dim NumPop As Integer
        Dim IDX As Integer
        Dim IQR As Double
        Dim FENCEU As Double
        Dim FENCEL As Double
        Dim Ep As Double
        Dim HalfPop As Integer
        Dim QuarterPop As Integer
        Dim StartIdx As Integer

        NG = BoxPlot.N
        If NG < 1 Then Exit Sub

        ' SortIDX(1) to SortIDX(NumPop) hold the X indexes of the current group's values, in
        ' SortNum's order.
        Dim SortIDX(NG) As Integer

        For GrCnt = BoxPlot.GroupStart To BoxPlot.NumGroupsActive

            NumPop = 0

            Select Case BoxPlot.GroupType

                Case 0 'Process the data groups in order from low to high
                    For IDX = 1 To NG
                        ' GroupId follows SortNum's rank order, so the group's values stay sorted.
                        If GroupId(IDX) = GrCnt Then
                            NumPop = NumPop + 1
                            SortIDX(NumPop) = SortNum(IDX)
                        End If
                    Next IDX

                Case 1 'Concatenate all data into a single group
                    NumPop = NG
                    For IDX = 1 To NG
                        SortIDX(IDX) = SortNum(IDX)
                    Next IDX

            End Select

            FiveNumSum(GrCnt).Q75 = Interpolation.InterpolateQuantile(FiveNumSum(GrCnt).Percentile, 0.75, NumPop, X, SortIDX)
            FiveNumSum(GrCnt).Q50 = Interpolation.InterpolateQuantile(FiveNumSum(GrCnt).Percentile, 0.5, NumPop, X, SortIDX)
            FiveNumSum(GrCnt).Q25 = Interpolation.InterpolateQuantile(FiveNumSum(GrCnt).Percentile, 0.25, NumPop, X, SortIDX)

            ' An IQR of 0 puts every fence on the quartiles.
            IQR = FiveNumSum(GrCnt).Q75 - FiveNumSum(GrCnt).Q25
            ' Ep keeps a value on a fence on its side (inside the inner fences, severe on the outer
            ' ones) when the quartiles' rounding moves the fence past it: 1.4 + 1.5 * 0.8 comes out
            ' 2.5999999999999996, below a value of 2.6.
            Ep = IQR * 0.000000001
            FENCEU = FiveNumSum(GrCnt).Q75 + FiveNumSum(GrCnt).InnerFence * IQR + Ep
            FiveNumSum(GrCnt).UpperSevere = FiveNumSum(GrCnt).Q75 + FiveNumSum(GrCnt).OuterFence * IQR - Ep
            FENCEL = FiveNumSum(GrCnt).Q25 - FiveNumSum(GrCnt).InnerFence * IQR - Ep
            FiveNumSum(GrCnt).LowerSevere = FiveNumSum(GrCnt).Q25 - FiveNumSum(GrCnt).OuterFence * IQR + Ep

            ' The searches start near the upper and lower quartile ranks. Example: NumPop 20 gives
            ' HalfPop 10, QuarterPop 5, an upper start of 13 and a lower start of 7. CInt rounds
            ' halves to even, so NumPop 5 gives HalfPop 2.
            HalfPop = CInt(SpecialFunctions.Maximum(NumPop / 2, 1.0#))
            QuarterPop = CInt(SpecialFunctions.Maximum(HalfPop / 2, 1.0#))
            StartIdx = SpecialFunctions.Maximum(HalfPop + QuarterPop - 2, 1)

            '*    Upper adjacent value: largest point inside the upper inner fence
            FiveNumSum(GrCnt).UpperAdjacent = X(SortIDX(NumPop))
            ' Looks for the last value at or below FENCEU whose successor lies above it. If no
            ' such pair is found, the maximum set just above stays.
            For IDX = StartIdx To NumPop - 1
                If IDX Mod 5000 = 0 Then AppHelpers.ShowErrorInReport()
                If X(SortIDX(IDX)) <= FENCEU AndAlso FENCEU < X(SortIDX(IDX + 1)) Then
                    FiveNumSum(GrCnt).UpperAdjacent = X(SortIDX(IDX))
                    Exit For
                End If
            Next IDX

            ' Keeps the whisker from ending inside the box when the interpolated Q75 exceeds every
            ' value inside the fence.
            If FiveNumSum(GrCnt).UpperAdjacent < FiveNumSum(GrCnt).Q75 Then
                FiveNumSum(GrCnt).UpperAdjacent = FiveNumSum(GrCnt).Q75
            End If

            '*    Lower adjacent value: smallest point inside the lower inner fence
            StartIdx = SpecialFunctions.Minimum(SpecialFunctions.Maximum(HalfPop - QuarterPop + 2, 1), NumPop)
            FiveNumSum(GrCnt).LowerAdjacent = X(SortIDX(1))
            ' Mirrors the upper search, walking down to the first value at or above FENCEL whose
            ' predecessor lies below it. If none is found, the minimum stays.
            For IDX = StartIdx To 2 Step -1
                If X(SortIDX(IDX)) >= FENCEL AndAlso FENCEL > X(SortIDX(IDX - 1)) Then
                    FiveNumSum(GrCnt).LowerAdjacent = X(SortIDX(IDX))
                    Exit For
                End If
            Next IDX

            ' The same clamp against Q25.
            If FiveNumSum(GrCnt).LowerAdjacent > FiveNumSum(GrCnt).Q25 Then
                FiveNumSum(GrCnt).LowerAdjacent = FiveNumSum(GrCnt).Q25
            End If

        Next GrCnt

    End Sub

    ''' <summary>
    ''' Estimates a smoothed density per group at NumDensities evenly spaced points from XMin to
    ''' XMax, using a raised-cosine window. Values holds each grid point and Partner its estimate.
    ''' </summary>
    Public Sub ComputeDensityTrace(ByVal N As Integer, ByVal NumGroups As Integer, ByVal X() As Double, ByVal SortNum() As Integer, ByVal GroupId() As Integer, ByRef Density(,) As LinearModelTypes.PairedValues, ByRef DTrace As DensityTraceType)

        Dim II As Double = 0
        Dim JJ As Integer
        Dim LJK As Integer
        Dim K2 As Integer
        Dim NROW As Integer
        Dim NUMPOP As Integer
        Dim NLEFT As Integer
        Dim NRIGHT As Integer
        Dim NB As Integer
        Dim CENTER As Double
        Dim U1 As Double
        Dim UX As Double
        Dim SX As Double
        Dim D8 As Double
        Dim R9 As Double
        Dim _GD As Double
        Dim GD As Double
        Dim GDL As Double
        Dim TwoPi As Double
        Dim WideScale As Double
        Dim LowEst As Double
        Dim HighEst As Double
        Dim V As Double
        Dim sum1, ROW, ROW1, ROW2 As Integer
        Dim U22() As Double
        Dim U21() As Double

        DTrace.TraceDone = 0
        ' Reallocated first, so an early exit leaves every estimate at 0 with TraceDone still 0.
        ReDim Density(NumGroups, DTrace.NumDensities)

        Dim ARRAYX(N) As Integer

        If N < 2 Then Exit Sub

        R9 = DTrace.XMin
        D8 = DTrace.XMax
        SX = D8 - R9

        If SX = 0 Then Exit Sub
        ' Grid spacing. Example: a range of 0 to 98 with 50 points gives 2.
        CENTER = SX / (DTrace.NumDensities - 1)

        DTrace.MaxDensity = 0
        DTrace.DSum = 0
        TwoPi = AppGlobals.TwoPiValue


        ' Row 0 pools all the data and is used only when there are no groups.
        K2 = 1
        If NumGroups = 0 Then K2 = 0


        For NROW = K2 To NumGroups
            '*    TRANSFER THE SORTED DATA OF THE GROUP INTO ARRAYX
            NUMPOP = 0
            If NROW = 0 Then
                NUMPOP = N
                For LJK = 1 To N
                    ARRAYX(LJK) = SortNum(LJK)
                Next LJK
            Else
                For JJ = 1 To N
                    If GroupId(JJ) = NROW Then
                        NUMPOP = NUMPOP + 1
                        ARRAYX(NUMPOP) = SortNum(JJ)
                    End If
                Next JJ
            End If

            ' Window width as a percentage of the range. Example: 30 percent of a 0 to 100 range
            ' gives 30.
            If DTrace.DensityPercent > 0.0# Then
                '*    CONVERT PERCENT INTO WINDOW SIZE
                _GD = SX * DTrace.DensityPercent / 100.0#
            Else
                'SMOOTHING FACTOR ESTIMATION USING NORMAL SCALE ESTIMATOR
                'NLEFT IS THE INDEX OF THE UPPER QUARTILE POINT
                NLEFT = CInt(SpecialFunctions.Minimum(SpecialFunctions.Maximum(0.75 * (NUMPOP + 1), 1.0#), CDbl(NUMPOP)))
                'NRIGHT IS THE INDEX OF THE LOWER QUARTILE POINT
                NRIGHT = CInt(SpecialFunctions.Minimum(SpecialFunctions.Maximum(0.25 * (NUMPOP + 1), 1.0#), CDbl(NUMPOP)))
                GDL = SpecialFunctions.Maximum(X(ARRAYX(NLEFT)) - X(ARRAYX(NRIGHT)), 1.0#)
                ' The spread between the quartile points, at least 1, times 0.67 and NUMPOP^0.2.
                ' Example: 32 points with a spread of 10 give 0.67 × 10 × 2 = 13.4.
                _GD = 0.67 * GDL * NUMPOP ^ 0.2
            End If

            ' Only points within half a window of a grid point count toward it.
            GD = _GD / 2.0#

            ReDim U22(DTrace.NumDensities)
            ReDim U21(DTrace.NumDensities)

            For NB = 1 To DTrace.NumDensities
                'get center point for the data
                If NB = 1 Then
                    II = R9
                Else
                    II = II + CENTER
                End If
                Density(NROW, NB).Values = II
                U22(NB) = II - GD 'lower range factor
                U21(NB) = II + GD 'upper range factor
            Next NB

            ' ROW and ROW1 only move forward, because both the grid and the data ascend. The range
            ' test below drops any point the window edges overshoot.
            ROW1 = 1
            ROW = 1
            For ROW2 = 1 To DTrace.NumDensities
                'set up a sliding interval
                Do While U22(ROW2) > X(ARRAYX(ROW))
                    ROW = ROW + 1
                    If ROW > NUMPOP Then
                        ROW = NUMPOP
                        Exit Do
                    End If
                Loop

                Do While U21(ROW2) >= X(ARRAYX(ROW1)) And ROW1 < NUMPOP
                    ROW1 = ROW1 + 1
                    If ROW1 > NUMPOP Then
                        ROW1 = NUMPOP
                        Exit Do
                    End If
                Loop

                For sum1 = ROW To ROW1

                    V = X(ARRAYX(sum1))
                    If V >= U22(ROW2) AndAlso V <= U21(ROW2) Then

                        U1 = (Density(NROW, ROW2).Values - V) / _GD
                        ' 1 + cos(2π·U1) is 2 at the grid point and 0 half a window away. Example:
                        ' U1 of 0.25 gives 1.
                        If Math.Abs(U1) < 0.5 Then
                            UX = 1.0# + Math.Cos(TwoPi * U1)
                        Else
                            UX = 0.0#
                        End If

                        Density(NROW, ROW2).Partner = Density(NROW, ROW2).Partner + UX 'cumulative estimate for the density trace

                    End If

                Next sum1

                If DTrace.Wide = -1 Then
                    'calculate max density for the group of data
                    If DTrace.MaxDensity < Density(NROW, ROW2).Partner Then
                        DTrace.MaxDensity = Density(NROW, ROW2).Partner
                        DTrace.MaxXDensity = Density(NROW, ROW2).Values
                    End If

                ElseIf ROW2 = 1 Then
                    DTrace.DSum = 0.0#

                Else
                    'area calculation
                    LowEst = Density(NROW, ROW2 - 1).Partner
                    HighEst = Density(NROW, ROW2).Partner

                    If LowEst > HighEst Then SpecialFunctions.SwapDoubleValues(LowEst, HighEst)

                    ' Trapezoid area between neighbouring grid points: CENTER times their mean.
                    ' Example: estimates 2 and 4 with CENTER 0.5 add 1.5.
                    DTrace.DSum = DTrace.DSum + CENTER * ((HighEst - LowEst) / 2 + LowEst)
                End If

            Next ROW2

            If DTrace.Wide <> -1 Then
                If DTrace.DSum > 0.0# Then
                    ' Scales the curve so its area equals NUMPOP times Wide. Afterwards DSum holds
                    ' the plain sum of the scaled estimates, not the area.
                    WideScale = NUMPOP / DTrace.DSum * DTrace.Wide
                Else
                    WideScale = 0.0#
                End If
                DTrace.DSum = 0.0#
                For LJK = 1 To DTrace.NumDensities
                    Density(NROW, LJK).Partner = Density(NROW, LJK).Partner * WideScale
                    DTrace.DSum = DTrace.DSum + Density(NROW, LJK).Partner
                    If DTrace.MaxDensity < Density(NROW, LJK).Partner Then 'get max density in the density trace array
                        DTrace.MaxDensity = Density(NROW, LJK).Partner
                        DTrace.MaxXDensity = Density(NROW, LJK).Values
                    End If
                Next LJK

            ElseIf DTrace.MaxDensity > 0 Then
                '*  SCALE ESTIMATES INTO A RANGE FROM 0 TO 1
                For LJK = 1 To DTrace.NumDensities
                    ' MaxDensity is not reset between groups, so each group is divided by the
                    ' largest raw estimate seen so far, including earlier groups' estimates.
                    Density(NROW, LJK).Partner = Density(NROW, LJK).Partner / DTrace.MaxDensity
                Next LJK
            End If

        Next NROW

        ' Set only after every group is finished.
        DTrace.TraceDone = -1

    End Sub

    ''' <summary>
    ''' Sets NumBins, BinWidth, NumGroupsActive and MaxCount, and fills BinData with each group's
    ''' bin counts and limits. For stacked types it also fills the running totals.
    ''' </summary>
    Public Sub ComputeHistogramBins(ByRef BorderHist As BorderHistoType, ByVal X() As Double, ByVal SortNum() As Integer, ByVal GroupId() As Integer, ByRef BinData(,) As ChartHelpers.BinDataType)

        Dim BinNo As Integer
        Dim BinPos As Double
        Dim GrStart As Integer
        Dim Grp As Integer = 0
        Dim XHigh As Double
        Dim XLow As Double
        Dim XRange As Double
        Dim XValue As Double
        Dim NumBars As Double
        Dim Sturges As Double
        Dim LogBins As Double
        Dim GrCnt As Integer
        Dim IDX As Integer
        Dim BinIdx As Integer

        If BorderHist.N < 1 Then Exit Sub

        BorderHist.MaxCount = 0
        BorderHist.MaxCountX = 0.0#
        XHigh = BorderHist.XMax
        XLow = BorderHist.XMin
        XRange = XHigh - XLow
        BorderHist.NumGroupsActive = BorderHist.NumGroups
        GrStart = 1
        ' Type 2 pools every point into group 0.
        If BorderHist.HistoType = 2 Then
            BorderHist.NumGroupsActive = 0
            GrStart = 0
        End If

        ' A numeric NumBars is made positive and held to 1 to 5000. Example: "-12" gives 12 and
        ' "0.4" gives 1.
        If IsNumeric(BorderHist.NumBars) Then
            NumBars = Math.Abs(CDbl(BorderHist.NumBars))
            If NumBars < 1 Then NumBars = 1
            If NumBars > 5000 Then NumBars = 5000
            BorderHist.NumBins = CInt(NumBars)
        Else
            ' Otherwise the larger of the log2 and log10 rules is used. Example: 20 points give 6
            ' and 100 give 7; 1000 give 10, which is raised by half to 15 because there are more
            ' than 500 points.
            Sturges = Int(SpecialFunctions.SafeLogBase(BorderHist.N, 2) + 1)
            ' Rounded before Int, as 5 x log10(10) comes out 4.999999999999991, which gave 10
            ' points 4 bars.
            If BorderHist.N > 50 Then
                LogBins = Int(Math.Round(3 * SpecialFunctions.SafeLog10(BorderHist.N), 9))
            Else
                LogBins = Int(Math.Round(5 * SpecialFunctions.SafeLog10(BorderHist.N), 9))
            End If

            If Sturges > LogBins Then
                BorderHist.NumBins = CInt(Sturges)
            Else
                BorderHist.NumBins = CInt(LogBins)
            End If

            If BorderHist.N > 500 Then BorderHist.NumBins = CInt(Int(BorderHist.NumBins * 1.5))
            If BorderHist.NumBins <= 1 Then BorderHist.NumBins = 1
        End If

        BorderHist.BinWidth = XRange / BorderHist.NumBins
        ' Column 0 collects values outside every bin; drawing starts at bin 1.
        ReDim BinData(BorderHist.NumGroupsActive, BorderHist.NumBins + 1)
        ' A zero range leaves BinWidth at 0, so 0.05 keeps the division below finite.
        If BorderHist.BinWidth <= 0 Then BorderHist.BinWidth = 0.05

        ' Recomputed from the bins so that a value exactly at the top compares equal and goes to
        ' the last bin.
        XHigh = XLow + BorderHist.NumBins * BorderHist.BinWidth

        '*    Count the data points of each group in the bins
        For GrCnt = GrStart To BorderHist.NumGroupsActive
            For IDX = 1 To BorderHist.N

                If BorderHist.NumGroupsActive = 0 Then
                    Grp = 0
                Else
                    Grp = GroupId(IDX)
                End If

                If Grp = GrCnt Then
                    XValue = X(SortNum(IDX))
                    BinPos = (XValue - XLow) / BorderHist.BinWidth
                    If Math.Abs(BinPos - Math.Round(BinPos)) < 0.0000000005 + 2.0E-16 * (Math.Abs(XValue) + Math.Abs(XLow)) / BorderHist.BinWidth Then BinPos = Math.Round(BinPos)
                    ' Rounds up, so bin k covers (Lower, Upper] and a value on a boundary goes to
                    ' the lower bin. Example: XLow 0 and width 10 put 25 in bin 3 and 20 in bin 2.
                    ' An offset within rounding error of a whole number of widths (5E-10 of a width,
                    ' and 2E-16 of the values' size more, as far from 0 their rounding grows with
                    ' them) is taken as whole first, which keeps 0.3 on bins 0.1 wide, and 1E7 + 0.2
                    ' on bins 0.2 wide from 1E7, on their boundary.
                    ' A value taken as on the first edge from above it goes to the first bin, as the first edge does.
                    If BinPos = 0 And XValue > XLow Then BinPos = 1
                    If Int(BinPos) <> BinPos Then BinPos = BinPos + 1
                    If BinPos > BorderHist.NumBins + 1 Then BinPos = 0
                    If BinPos < 0 Then BinPos = 0
                    BinPos = Int(BinPos)
                    If XValue = XHigh Then BinPos = BorderHist.NumBins
                    ' The lowest value would otherwise round to bin 0.
                    If XValue = XLow Then BinPos = 1
                    If BinPos < 0 Then BinPos = 0
                    If BinPos > BorderHist.NumBins Then BinPos = 0
                    BinNo = CInt(BinPos)
                    BinData(Grp, BinNo).Count = BinData(Grp, BinNo).Count + 1
                End If

            Next IDX
        Next GrCnt

        '*    Bin limits
        For Grp = GrStart To BorderHist.NumGroupsActive
            For BinIdx = 1 To BorderHist.NumBins
                BinData(Grp, BinIdx).Lower = XLow + BorderHist.BinWidth * (BinIdx - 1)
                BinData(Grp, BinIdx).Upper = XLow + BorderHist.BinWidth * BinIdx
                BinData(Grp, BinIdx).Midpoint = (BinData(Grp, BinIdx).Lower + BinData(Grp, BinIdx).Upper) / 2
            Next BinIdx
        Next Grp

        Select Case BorderHist.HistoType

            Case 0
                ' Overlay: the largest single count sets the scale.
                For BinIdx = 1 To BorderHist.NumBins
                    For Grp = GrStart To BorderHist.NumGroupsActive
                        If BorderHist.MaxCount < BinData(Grp, BinIdx).Count Then
                            BorderHist.MaxCount = CInt(BinData(Grp, BinIdx).Count)
                            BorderHist.MaxCountX = BinData(Grp, BinIdx).Midpoint
                        End If
                    Next Grp
                Next BinIdx

            Case 1, 2
                For BinIdx = 1 To BorderHist.NumBins
                    For Grp = GrStart To BorderHist.NumGroupsActive
                        ' Stacked: GroupCum runs over the groups within a bin, and the largest
                        ' stack total sets the scale. Example: counts 3 and 5 give GroupCum 3 and
                        ' 8 and GroupCumBefore 0 and 3.
                        If Grp = GrStart Then
                            BinData(Grp, BinIdx).GroupCum = BinData(Grp, BinIdx).Count
                        Else
                            BinData(Grp, BinIdx).GroupCum = BinData(Grp - 1, BinIdx).GroupCum + BinData(Grp, BinIdx).Count
                        End If
                        BinData(Grp, BinIdx).GroupCumBefore = BinData(Grp, BinIdx).GroupCum - BinData(Grp, BinIdx).Count
                        If BorderHist.MaxCount < BinData(Grp, BinIdx).GroupCum Then
                            BorderHist.MaxCount = CInt(BinData(Grp, BinIdx).GroupCum)
                            BorderHist.MaxCountX = BinData(Grp, BinIdx).Midpoint
                        End If
                    Next Grp
                Next BinIdx

        End Select

    End Sub
End Module
End Namespace
