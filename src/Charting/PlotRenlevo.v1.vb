' Lays out histograms: it picks a default bin count from the number of points, collects the
' distinct values of a data column, hands axis settings to the histogram form, sets its axis
' flags, and serializes a histogram's settings into one delimited string. ComputeHistogramBins is
' the core routine. It fills the HistoParmsType passed to it with bin counts and edges, per-group
' means and standard deviations, scale factors, normal-curve heights, stacking offsets and the
' tallest bar, all in that one structure. The routines share no module state: each works on its
' arguments, and ApplyAxisParams also writes to the default HistogramFrm instance. Data arrays are
' read from index 1.
Imports VB = Microsoft.VisualBasic

Namespace Charting
Partial Module HistogramLayout
    ''' <summary>
    ''' Takes the larger of floor(log2 n + 1) and floor(k log10 n), with k = 3 above 50 points and 5
    ''' up to 50. Above 500 points the result grows by half, and it never drops below 2. Reading the
    ''' two helpers as base-2 and base-10 logarithms: n = 20 gives 5 against 6, so 6; n = 100 gives
    ''' 7 against 6, so 7; n = 1000 gives 10 against 9, so 10, then 15.
    ''' </summary>
    Function ComputeBinCount(ByVal n As Integer) As Integer
        '=============================================================
        ' choose a default number of bins from the number of points
        '=============================================================
        Dim CP1 As Double
        Dim CP2 As Double
        CP1 = Int(SpecialFunctions.SafeLogBase(n, 2) + 1)
        ' The log10 factor drops from 5 to 3 past 50 points, so the result can fall there: 50
        ' points gives 8, while 51 gives 5 against the log2 term of 6, so 6.
        If n > 50 Then
            CP2 = Int(3 * SpecialFunctions.SafeLog10(n))
        Else
            CP2 = Int(5 * SpecialFunctions.SafeLog10(n))
        End If
        If (CP1 > CP2) Then
            ComputeBinCount = CP1
        Else
            ComputeBinCount = CP2
        End If
        If n > 500 Then
            ComputeBinCount = Int(ComputeBinCount * 1.5)
        End If
        ' The floor of 2 here differs from the in-line copy of this rule in ComputeHistogramBins,
        ' which allows a single bin.
        If ComputeBinCount <= 2 Then
            ComputeBinCount = 2
        End If
    End Function


    ''' <summary>
    ''' Copies the values that are not the MinDoubleLimit marker into a working array and orders
    ''' them through the index array from ArgSortDoubles. It keeps the first value of each run of
    ''' equal values, so UniqueData(1..NumUnique) comes out in that sort order. n caps the search:
    ''' once a value beyond the n-th distinct one turns up, NumUnique becomes n + 1 and the routine
    ''' stops, so a result of n + 1 means more than n distinct values.
    ''' </summary>
    Sub CollectDistinctValues(ByVal n As Integer, ByVal size As Integer, data() As Double, ByRef NumUnique As Integer, ByRef UniqueData() As Double)
        '=============================================================
        ' take an array of size data points, determine the unique points in it
        ' and return those points.
        '=============================================================
        Dim Ind() As Integer
        Dim dTemp() As Double
        Dim i, ii, idx As Integer
        Dim Current, ThisOne As Double
        ' For an empty input, or one made only of markers, NumUnique is 0 and UniqueData is left
        ' as the caller passed it.
        If (size < 1) Then
            NumUnique = 0
            Exit Sub
        End If
        ReDim dTemp(size)
        ii = 0
        For i = 1 To size
            If (data(i) <> AppGlobals.MinDoubleLimit) Then
                ii = ii + 1
                dTemp(ii) = data(i)
            End If
        Next
        If (ii = 0) Then
            NumUnique = 0
            Exit Sub
        End If
        ' Ind(k) is the position in dTemp of the k-th value in sorted order. Duplicates are found
        ' only by comparing each value with the one before it in that order, so equal values must
        ' come out next to each other.
        Call SortRoutines.ArgSortDoubles(ii, dTemp, Ind)
        ReDim UniqueData(ii)
        idx = Ind(1)
        Current = dTemp(idx)
        NumUnique = 1
        UniqueData(NumUnique) = dTemp(idx)
        For i = 2 To ii
            idx = Ind(i)
            ThisOne = dTemp(idx)
            If (ThisOne <> Current) Then
                NumUnique = NumUnique + 1
                ' Example with n = 2 and values 1, 2, 3, 3: the third distinct value makes
                ' NumUnique 3 and the array is cut to indices 0 to 3. Entry 3 then holds the 0
                ' from the ReDim, not the value 3.
                If (NumUnique > n) Then
                    NumUnique = n + 1
                    ReDim Preserve UniqueData(NumUnique)
                    Exit Sub
                End If
                Current = ThisOne
                UniqueData(NumUnique) = ThisOne
            End If
        Next
        If (NumUnique > 0) Then
            ReDim Preserve UniqueData(NumUnique)
        End If
        dTemp = Nothing
    End Sub


    ''' <summary>
    ''' Pairs the bottom axis's line and reference states with the left and right show flags, and
    ''' the left axis's states with the bottom and top show flags. PlotHelpers2.SetLabelOffsets does
    ''' the actual setting.
    ''' </summary>
    Sub SyncAxisFlags(ByRef h As HistogramType)
        '=============================================================
        'when we have a horizzintal axis, turn vertical ones to 
        ' off by default, and vice versa
        '=============================================================
        PlotHelpers2.SetLabelOffsets(h.AxisBottom.Line.Active, h.AxisBottom.Ref.Active, _
                h.Meta.ShowAxisLeft, h.Meta.ShowAxisRight)
        PlotHelpers2.SetLabelOffsets(h.AxisLeft.Line.Active, h.AxisLeft.Ref.Active, _
                h.Meta.ShowAxisBottom, h.Meta.ShowAxisTop)
    End Sub


    ''' <summary>
    ''' Does nothing unless including is True and AxisCode is 9. Otherwise it writes the label and
    ''' type settings to the default HistogramFrm instance and sends Grid to _axisParmsX and Ref to
    ''' _axisParmsY through AppHelpers.DeepClone. GhostReset runs last, after every field is set.
    ''' </summary>
    Sub ApplyAxisParams(ByVal including As Boolean, ByVal AxisCode As Integer, _
            ByVal labelNum As Integer, ByVal readyToLabel As Integer, _
            ByVal axisType As Integer, ByVal isCat As Integer, _
            ByVal Grid As Charting2.AxisParmsType, ByVal Ref As Charting2.AxisParmsType)
        '=============================================================
        ' pass the axis settings on to the histogram form
        '=============================================================

        If (including = False) Then Exit Sub
        If (AxisCode <> 9) Then Exit Sub
        With My.Forms.HistogramFrm
            ._intField11 = 0
            ._axisParmsX = AppHelpers.DeepClone(Grid)
            ._axisParmsY = AppHelpers.DeepClone(Ref)
            ._intField7 = labelNum
            ._intField8 = readyToLabel
            ._intField9 = axisType
            ._intField10 = isCat
            .GhostReset()
        End With
    End Sub


    ''' <summary>
    ''' Each point i takes its value from data(GroupStart(i)) and its group from GroupCtrl(i). Bin 0
    ''' of each group collects values outside MinX to MaxX; bins 1 to NumBins are the plotted ones.
    ''' Counts are then scaled, optionally made cumulative and, for stacked types, summed across
    ''' groups, while MaxCount and MaxCountX track the tallest bar.
    ''' </summary>
    Sub ComputeHistogramBins(ByRef h As HistoParmsType, ByVal data() As Double, _
                   ByVal GroupStart() As Integer, ByVal GroupCtrl() As Integer)
        '=============================================================
        'compute the bin width and other stats
        '=============================================================
        Dim g, i As Integer
        Dim iBin As Integer
        Dim FirstGroup, GroupID As Integer
        Dim Xp, MaxX, MinX As Double
        Dim tWidth As Double
        Dim CP1, CP2 As Double
        Dim dBin, Mean As Double
        GroupID = 0
        ' With no points the routine returns before resetting anything, so MaxCount and the arrays
        ' keep their earlier values.
        If (h.N <= 0) Then Exit Sub
        h.MaxCount = 0
        h.MaxNormal = 0
        h.MaxCountX = 0
        MaxX = h.XMax
        MinX = h.XMin
        tWidth = MaxX - MinX
        h.NumGroupsActive = h.NumGroups
        FirstGroup = 1
        ' Type 2 pools every point into group 0: with NumGroupsActive at 0, each GroupID below is
        ' 0 whatever GroupCtrl holds. Other types use groups 1 to NumGroups and leave row 0 of
        ' each array unused.
        If (h.HistoType = 2) Then
            h.NumGroupsActive = 0
            FirstGroup = 0
        End If
        ' A BinType outside 0 to 2, or a Likert scale under type 0, keeps whatever NumBins h
        ' already holds.
        Select Case h.BinType
            Case 0
                If (h.LikertScale = 1) Then Exit Select
                CP1 = Int(SpecialFunctions.SafeLogBase(h.N, 2) + 1)
                If h.N > 50 Then
                    CP2 = Int(3 * SpecialFunctions.SafeLog10(h.N))
                Else
                    CP2 = Int(5 * SpecialFunctions.SafeLog10(h.N))
                End If
                If (CP1 > CP2) Then
                    h.NumBins = CP1
                Else
                    h.NumBins = CP2
                End If
                If h.N > 500 Then
                    h.NumBins = Int(h.NumBins * 1.5)
                End If
                ' This copy of the ComputeBinCount rule lets the count go down to 1, not 2.
                If h.NumBins <= 1 Then
                    h.NumBins = 1
                End If
            Case 1
                h.NumBins = h.BinCountIn
            Case 2
                ' ComputeBins may move XMax, so the top and the width are read again. MinX keeps
                ' the XMin read before the call.
                Call ComputeBins(h)
                MaxX = h.XMax
                tWidth = h.XMax - h.XMin
        End Select
        h.BinWidth = (tWidth / (h.NumBins))
        ' Column 0 takes the out-of-range values, and the range 0 to NumBins + 1 leaves one spare
        ' column past the last plotted bin.
        ReDim h.Bins(h.NumGroupsActive, h.NumBins + 1)
        ReDim h.Means(h.NumGroupsActive), h.StdDevs(h.NumGroupsActive)
        ' When XMax is not above XMin, the width falls back to 0.05.
        If (h.BinWidth <= 0.0) Then
            h.BinWidth = 0.05
        End If
        ' MaxX is rebuilt from the bins so the exact-edge test below matches the last bin's upper
        ' edge, also after the fallback: XMin = XMax = 5 with 4 bins gives a top of 5.2.
        MaxX = MinX + h.NumBins * h.BinWidth
        For g = FirstGroup To h.NumGroupsActive
            Dim Sum1, Sum2 As Double
            Sum1 = 0
            Sum2 = 0
            For i = 1 To h.N
                If (h.NumGroupsActive = 0) Then
                    GroupID = 0
                Else
                    GroupID = GroupCtrl(i)
                End If
                If (GroupID = g) Then
                    Dim jBin As Integer
                    ' Sum1 and Sum2 take every point of the group, in range or not. So the mean
                    ' and deviation include values that land in bin 0, while TotalCount later
                    ' leaves them out.
                    Xp = data(GroupStart(i))
                    Sum1 = Sum1 + Xp
                    Sum2 = Sum2 + 1
                    ' Bin index is the ceiling of the offset in bin widths, so each bin holds
                    ' values above its lower edge up to and including its upper edge. With MinX 0
                    ' and width 2, 3 goes to bin 2 and 4 stays in bin 2. An offset within rounding
                    ' error of a whole number of widths is taken as whole, so an edge value is not
                    ' pushed a bin up: 5E-10 of a width (0.3 on bins 0.1 wide), and 2E-16 of the
                    ' values' size more, as far from 0 their rounding grows with them (1E7 + 0.2 on
                    ' bins 0.2 wide from 1E7 came out 1.0000000149 widths); 1E-15 took 1.7E9 +
                    ' 0.001002 (a time to the microsecond) on bins 0.001 wide as whole too.
                    dBin = (Xp - MinX) / h.BinWidth
                    If Math.Abs(dBin - Math.Round(dBin)) < 0.0000000005 + 2.0E-16 * (Math.Abs(Xp) + Math.Abs(MinX)) / h.BinWidth Then dBin = Math.Round(dBin)
                    ' A value taken as on the first edge from above it goes to the first bin, as the first edge does.
                    If dBin = 0 And Xp > MinX Then dBin = 1
                    ' A fractional offset is raised by one and truncated below, giving its
                    ' ceiling; a whole offset stays as it is. With MinX 0, width 2 and 5 bins
                    ' (MaxX 10), -1 gives -0.5, then 0.5, then bin 0. The value 11 gives 5.5, then
                    ' 6.5, then 6, which is past 5, so it also goes to bin 0.
                    If (Int(dBin) <> dBin) Then
                        dBin = dBin + 1
                    End If
                    If (dBin > h.NumBins + 1) Then
                        dBin = 0
                    End If
                    If (dBin < 0) Then
                        dBin = 0
                    End If
                    dBin = Int(dBin)
                    ' Exact edges are pinned whatever rounding gave: MaxX goes to the last bin and
                    ' MinX to the first.
                    If (Xp = MaxX) Then
                        dBin = h.NumBins
                    End If
                    If (Xp = MinX) Then
                        dBin = 1
                    End If
                    If (dBin < 0) Then
                        dBin = 0
                    End If
                    If (dBin > h.NumBins) Then
                        dBin = 0
                    End If
                    jBin = dBin
                    h.Bins(GroupID, jBin).Count = h.Bins(GroupID, jBin).Count + 1
                End If
            Next
            ' The mean and the sample standard deviation (dividing by count - 1) need at least two
            ' points. With fewer, both get the MinDoubleLimit marker.
            If (Sum2 >= 2.0) Then
                h.Means(g) = Sum1 / Sum2
                Sum1 = 0
                Mean = h.Means(g)
                For i = 1 To h.N
                    If (h.NumGroupsActive = 0) Then
                        GroupID = 0
                    Else
                        GroupID = GroupCtrl(i)
                    End If
                    If (GroupID = g) Then
                        Xp = data(GroupStart(i))
                        Sum1 = Sum1 + (Xp - Mean) * (Xp - Mean)
                    End If
                Next
                h.StdDevs(g) = Math.Sqrt(Sum1 / (Sum2 - 1))
            Else
                h.Means(g) = AppGlobals.MinDoubleLimit
                h.StdDevs(g) = AppGlobals.MinDoubleLimit
            End If
        Next
        ' ReDim gives zeros, so TotalCount starts empty on each call, as the Bins counts did from
        ' their ReDim above.
        ReDim h.TotalCount(h.NumGroupsActive)
        For GroupID = FirstGroup To h.NumGroupsActive
            ' Edges come from MinX and the width, not from the data: with MinX 0 and width 2, bin
            ' 3 spans 4 to 6 with midpoint 5. TotalCount sums bins 1 to NumBins only.
            For iBin = 1 To h.NumBins
                h.Bins(GroupID, iBin).Lower = _
                     MinX + h.BinWidth * (iBin - 1)
                h.Bins(GroupID, iBin).Upper = _
                    MinX + h.BinWidth * iBin
                h.Bins(GroupID, iBin).Midpoint = _
                    (h.Bins(GroupID, iBin).Lower + _
                    h.Bins(GroupID, iBin).Upper) / 2.0
                h.TotalCount(GroupID) = h.TotalCount(GroupID) + h.Bins(GroupID, iBin).Count
            Next
        Next
        ReDim h.ScaleFactor(h.NumGroupsActive), h.ScaleC(h.NumGroupsActive)
        h.MaxNormal = 0
        ' Stacked groups (type 1) are scaled by the count of all groups, so each stack stands as
        ' the pooled bar does; other types by each group's own count.
        Dim stackTotal As Integer = h.TotalCount.Sum()
        For GroupID = FirstGroup To h.NumGroupsActive
            ' HistoScale 1 turns counts into fractions, 2 into percentages, and 0 keeps raw
            ' counts. With 40 points in a group and HistoScale 2, the factor is 2.5, so a bin of 8
            ' shows 20.
            Select Case h.HistoScale
                Case 1
                    h.ScaleFactor(GroupID) = (1 / If(h.HistoType = 1, stackTotal, h.TotalCount(GroupID)))
                Case 2
                    h.ScaleFactor(GroupID) = (100 / If(h.HistoType = 1, stackTotal, h.TotalCount(GroupID)))
                Case 0
                    h.ScaleFactor(GroupID) = 1
            End Select
            ' A group with no points in the bins keeps the factor 1, as its bars stay untouched.
            If h.TotalCount(GroupID) = 0 Then h.ScaleFactor(GroupID) = 1
            If (h.StdDevs(GroupID) > 0) Then
                ' 0.39894227636383106 is 1 / sqrt(2 pi), so ScaleC is the peak of a normal curve
                ' with the group's standard deviation, fitted to TotalCount points in bins
                ' BinWidth wide. For example, 100 points, width 1 and SD 2 give about 19.9.
                ' MaxNormal keeps the largest such peak after scaling.
                h.ScaleC(GroupID) = 0.39894227636383106 * h.TotalCount(GroupID) * h.BinWidth / h.StdDevs(GroupID)
                Xp = (h.ScaleC(GroupID) * h.ScaleFactor(GroupID))
                If (Xp > h.MaxNormal) Then
                    h.MaxNormal = Xp
                End If
            Else
                ' A group with one point or zero spread has no normal curve.
                h.ScaleC(GroupID) = 1
            End If
        Next
        For GroupID = FirstGroup To h.NumGroupsActive
            ' A group with no in-range points is skipped, which leaves its bins at 0 and out of
            ' MaxCount.
            If (h.TotalCount(GroupID) <= 0) Then

            Else
                ' Scaling comes before the running sum, and bin iBin - 1 has already been scaled
                ' and summed in this pass, so cumulative counts build on scaled values: scaled 2,
                ' 3, 5 become 2, 5, 10. Bin 0 is neither scaled nor added in.
                For iBin = 1 To h.NumBins
                    h.Bins(GroupID, iBin).Count = _
                            h.Bins(GroupID, iBin).Count * h.ScaleFactor(GroupID)
                    If (h.CumulativeScale = 1) Then
                        If (iBin > 1) Then
                            h.Bins(GroupID, iBin).Count = h.Bins(GroupID, iBin).Count + h.Bins(GroupID, iBin - 1).Count
                        End If
                    End If
                    If (h.MaxCount < h.Bins(GroupID, iBin).Count) Then
                        h.MaxCount = h.Bins(GroupID, iBin).Count
                        h.MaxCountX = h.Bins(GroupID, iBin).Midpoint
                    End If
                Next
            End If
        Next
        ' MaxCount was already set from the bin counts above; here it can only rise, and for
        ' stacked types it can reach the height of a whole stack.
        Select Case h.HistoType
            Case 0
                For iBin = 1 To h.NumBins
                    For GroupID = FirstGroup To h.NumGroupsActive
                        ' Each overlaid bar spans GroupCumBefore (0) to GroupCum in the interior-lines drawing.
                        h.Bins(GroupID, iBin).GroupCum = h.Bins(GroupID, iBin).Count
                        If (h.MaxCount < h.Bins(GroupID, iBin).Count) Then
                            h.MaxCount = h.Bins(GroupID, iBin).Count
                            h.MaxCountX = h.Bins(GroupID, iBin).Midpoint
                        End If
                    Next
                Next
            Case 1, 2
                ' Stacked types put each group's segment on top of the group before it in the same
                ' bin. Counts of 3 and 4 in groups 1 and 2 give segments 0 to 3 and 3 to 7, and
                ' MaxCount can reach 7. For type 2, the single group 0 just gets its own count.
                For iBin = 1 To h.NumBins
                    For GroupID = FirstGroup To h.NumGroupsActive
                        If (GroupID = FirstGroup) Then
                            h.Bins(GroupID, iBin).GroupCum = h.Bins(GroupID, iBin).Count
                        Else
                            h.Bins(GroupID, iBin).GroupCum = h.Bins(GroupID - 1, iBin).GroupCum + h.Bins(GroupID, iBin).Count
                        End If
                        h.Bins(GroupID, iBin).GroupCumBefore = h.Bins(GroupID, iBin).GroupCum - h.Bins(GroupID, iBin).Count
                        If (h.MaxCount < h.Bins(GroupID, iBin).GroupCum) Then
                            h.MaxCount = h.Bins(GroupID, iBin).GroupCum
                            h.MaxCountX = h.Bins(GroupID, iBin).Midpoint
                        End If
                    Next
                Next
        End Select
    End Sub


    ''' <summary>
    ''' Joins the histogram's settings with the resource string Q in a fixed order, so adding or
    ''' moving one field shifts every field after it. NumLines and NumOrder are written near the
    ''' front, before the runs of Line entries and Order entries whose lengths they set.
    ''' BorderOrderHort always adds two entries.
    ''' </summary>
    Function BuildDescription(ByRef h As HistogramType) As String
        Dim Flag As Integer = 0
        Dim s, Q As String
        Q = StringTable5.GetResourceId(322010)
        s = h.Version.ToString
        s = s + Q + h.GroupType.ToString
        s = s + Q + h.NumItems.ToString
        s = s + Q + h.NumLines.ToString
        s = s + Q + h.NumOrder.ToString
        s = s + Q + h.NumSyms.ToString
        s = s + Q + h.NumSymRefs.ToString
        s = s + Q + PlotParameterReader.SerializeAxisParms(h.AxisTop)
        s = s + Q + PlotParameterReader.SerializeAxisParms(h.AxisBottom)
        s = s + Q + PlotParameterReader.SerializeAxisParms(h.AxisLeft)
        s = s + Q + PlotParameterReader.SerializeAxisParms(h.AxisRight)
        s = s + Q + PlotParameterReader.SerializeBorderBoxPlot(h.BorderBoxHort)
        s = s + Q + PlotParameterReader.SerializeBorderDotPlot(h.BorderDotHort)
        For i As Integer = 0 To 1
            s = s + Q + h.BorderOrderHort(i).ToString
        Next
        s = s + Q + BuildLineFillString(h.DTraceLine)
        s = s + Q + BuildLineFillString(h.FreqPoly)
        s = s + Q + SerializeHistoParams(h.HP)
        For i As Integer = 1 To h.NumLines
            s = s + Q + PlotParameterReader.SerializeActiveLine(h.Line(i))
        Next
        s = s + Q + PlotParameterReader.DescribeLine1(h.Line1Hort)
        s = s + Q + PlotParameterReader.DescribeLine1(h.Line1Vert)
        s = s + Q + PlotParameterReader.DescribeLine1(h.Line2Hort)
        s = s + Q + PlotParameterReader.DescribeLine1(h.Line2Vert)
        s = s + Q + PlotParameterReader.DescribeTitles(h.Labs)
        s = s + Q + BuildLegendString(h.Legend)
        s = s + Q + BuildLineFillString(h.MeanLineHort)
        s = s + Q + PlotParameterReader.DescribeMeta(h.Meta)
        s = s + Q + BuildLineFillString(h.Normal)
        ' Order runs from 0, so NumOrder + 1 entries are written.
        For i As Integer = 0 To h.NumOrder
            s = s + Q + h.Order(i).ToString
        Next
        s = s + Q + PlotParameterReader.DescribePlotData(h.PD)
        s = s + Q + PlotParameterReader.SerializeSymbolGroups(h.Symbols)
        s = s + Q + h.Xfactor.ToString
        s = s + Q + h.Yfactor.ToString
        s = s + Q + PlotParameterReader.SerializeDataLimits(h.Ex)
        BuildDescription = s
    End Function


End Module
End Namespace
