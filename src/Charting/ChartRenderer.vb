' Draws the marginal plots along the edges of a scatter plot: dot plots, density traces,
' histograms and box plots, each either vertical (a strip beside the plot, values running up the Y
' axis) or horizontal (a strip above or below, values along X). DrawScatterPlot puts the point
' coordinates through the axis scale, argsorts them, and builds group arrays in sorted order. It
' copies the point count, data range and pixel bounds into each active margin record, then hands
' the arrays to the drawers. Every drawer maps values linearly from XMin..XMax onto
' Bound1..Bound2, and all data arrays are 1-based. DrawHistogram gets its bins from
' ComputeHistogramBins and DrawBoxPlot its quartiles and fences from ComputeFiveNumberSummary. The
' remaining routines are shared helpers and the default settings of each margin record.
Imports System.Math
Imports System.Drawing.Drawing2D

Namespace Charting
Partial Friend Module ChartRenderer

    ''' <summary>
    ''' Only margins whose Active is 1 or 2 are drawn. The vertical margins share XX/XSort/XGroup,
    ''' built from the points' Y values on the left axis, and the horizontal ones share
    ''' YY/YSort/YGroup, built from the X values on the top axis. The naming is reversed because
    ''' every drawer calls its data X. Before each drawer is called, its record gets N, NumGroups,
    ''' XMin/XMax and Bound1/Bound2, which the drawer reads to place its marks.
    ''' </summary>
    Public Sub DrawScatterPlot(ByRef scatterIn As ScatterPlotType, ByVal PArray() As PlotArrayType, ByRef g As Graphics)
        ' Mono cannot pass a record this large by value, so it comes by reference and is copied.
        Dim Scatter As ScatterPlotType = scatterIn

        ' XSort(I) is the index in XX of the I-th smallest value, as filled by ArgSortDoubles.
        ' Slot 0 is unused, like the slot 0 of every array here.
        Dim XSort() As Integer
        Dim XX() As Double
        Dim YY() As Double
        Dim YSort() As Integer
        ' XGroup is aligned with the sort order, not with XX: XGroup(I) is the group of the point
        ' at XX(XSort(I)).
        Dim XGroup() As Integer
        Dim YGroup() As Integer


        '*    Memory allocation for plotting

        If (Scatter.BorderDotVert.Active + Scatter.BorderBoxVert.Active + Scatter.BorderHistoVert.Active + Scatter.BorderDTraceVert.Active) <> 0 Then

            ' Arrays get N + 1 slots so the loops can run 1..N. They are allocated only when at
            ' least one vertical margin has a nonzero Active flag.
            ReDim XX(Scatter.PD.N)
            ReDim XSort(Scatter.PD.N)
            ReDim XGroup(Scatter.PD.N)

            '***************************** OPTIONS:  VERTICAL PLOTTING, SORTING AND GROUPING ****************************************************

            '*       transform X
            Dim ii As Integer

            For ii = 1 To Scatter.PD.N
                ' The vertical margins show Y values, so each PArray Y goes through the left
                ' axis's scale and log base. The margin then sorts, bins and summarises the same
                ' scaled values that the axis maps onto the plot.
                XX(ii) = AxisTextDrawing.ConvertToScaledValue(PArray(ii).Y, Scatter.AxisLeft.Scale, Scatter.AxisLeft.LogBaseId)
            Next ii


            '*         SORT X INTO ARRAY XSORT
            Call SortRoutines.ArgSortDoubles(Scatter.PD.N, XX, XSort)


            '*         GROUP DATA for X
            Dim i2 As Integer
            ' Reading the group through XSort keeps XGroup in step with X(SortNum(I)) in the
            ' drawers. The box plot's outlier loops rely on this when they walk from the largest
            ' value down and stop early.
            For i2 = 1 To Scatter.PD.N
                XGroup(i2) = PArray(XSort(i2)).Group
            Next i2
        End If


        ' Horizontal margins repeat the vertical preparation on the points' X values, scaled by
        ' the top axis.
        If (Scatter.BorderDotHort.Active + Scatter.BorderBoxHort.Active + Scatter.BorderHistoHort.Active + Scatter.BorderDTraceHort.Active) <> 0 Then

            '***************************** OPTIONS:  HORIZONTAL PLOTTING, SORTING AND GROUPING ****************************************************

            ReDim YY(Scatter.PD.N)
            ReDim YSort(Scatter.PD.N)
            ReDim YGroup(Scatter.PD.N)


            '*       transform Y
            Dim ii As Integer

            For ii = 1 To Scatter.PD.N
                ' AxisTop's scale and log base are used here because the horizontal margins lie
                ' along the X axis.
                YY(ii) = AxisTextDrawing.ConvertToScaledValue(PArray(ii).X, Scatter.AxisTop.Scale, Scatter.AxisTop.LogBaseId)
                YGroup(ii) = PArray(ii).Group
            Next ii

            '*       SORT Y INTO ARRAY YSORT
            Call SortRoutines.ArgSortDoubles(Scatter.PD.N, YY, YSort)


            '*         GROUP DATA for Y
            Dim i2 As Integer

            ' Groups are reordered to follow YSort, so YGroup(I) belongs to the I-th smallest YY
            ' value, as the drawers expect.
            For i2 = 1 To Scatter.PD.N
                YGroup(i2) = PArray(YSort(i2)).Group
            Next i2

        End If


        ' Active values 1 and 2 both draw the margin; any other value leaves it off.
        Select Case Scatter.BorderDotVert.Active
            Case 1, 2 'if active

                ' N is refreshed from the current point count on every call. Each drawer loops to
                ' N and exits early on too few points: fewer than 1 for dot plots and histograms,
                ' fewer than 2 for box plots.
                Scatter.BorderDotVert.N = Scatter.PD.N

                ' XMin and XMax are the data range the margin maps onto Bound1..Bound2. Using the
                ' range the points are drawn on (Meta, set before the axes' tick setup may move
                ' their records' ends) keeps margin and scatter on one scale.
                Scatter.BorderDotVert.XMin = Scatter.Meta.YMin
                Scatter.BorderDotVert.XMax = Scatter.Meta.YMax


                ' For a vertical margin Bound1 is the plot's top pixel and Bound2 its bottom. The
                ' drawers map XMin to Bound2 and XMax to Bound1, so larger values sit higher, as
                ' on the scatter.
                Scatter.BorderDotVert.Bound1 = Scatter.Meta.AxisTop
                Scatter.BorderDotVert.Bound2 = Scatter.Meta.AxisBottom
                ' Receives the Y-based arrays, because a vertical dot plot marks the Y values.
                Call DrawDotPlot(Scatter.BorderDotVert, Scatter.Meta, XX, XSort, XGroup, Scatter.Symbols, g)


        End Select


        Select Case Scatter.BorderDotHort.Active
            Case 1, 2 'if active

                Scatter.BorderDotHort.N = Scatter.PD.N

                ' Horizontal margins take the X data range from Meta, for the same reason the
                ' vertical ones take its Y range.
                Scatter.BorderDotHort.XMin = Scatter.Meta.XMin
                Scatter.BorderDotHort.XMax = Scatter.Meta.XMax


                ' Horizontal margins run from the left plot edge (Bound1, at XMin) to the right
                ' edge (Bound2, at XMax).
                Scatter.BorderDotHort.Bound1 = Scatter.Meta.AxisLeft
                Scatter.BorderDotHort.Bound2 = Scatter.Meta.AxisRight


                Call DrawDotPlot(Scatter.BorderDotHort, Scatter.Meta, YY, YSort, YGroup, Scatter.Symbols, g)


        End Select


        '*    PLOT DATA Vertically -  FOR DENSITY TRACE DISPLAY

        Select Case Scatter.BorderDTraceVert.Active
            Case 1, 2
                'if active

                Scatter.BorderDTraceVert.N = Scatter.PD.N
                ' NumGroups tells the density trace how many groups to draw. The data arrays
                ' already carry each point's group.
                Scatter.BorderDTraceVert.NumGroups = Scatter.PD.NumGroups

                Scatter.BorderDTraceVert.XMin = Scatter.Meta.YMin
                Scatter.BorderDTraceVert.XMax = Scatter.Meta.YMax


                Scatter.BorderDTraceVert.Bound1 = Scatter.Meta.AxisTop
                Scatter.BorderDTraceVert.Bound2 = Scatter.Meta.AxisBottom
                Call PlotDTrace(Scatter.BorderDTraceVert, Scatter.Meta, XX, XSort, XGroup, Scatter.Symbols, g)


        End Select

        '*    PLOT DATA HORIZONTALLY -  FOR DENSITY TRACE DISPLAY
        Select Case Scatter.BorderDTraceHort.Active
            Case 1, 2
                'if active

                Scatter.BorderDTraceHort.N = Scatter.PD.N
                Scatter.BorderDTraceHort.NumGroups = Scatter.PD.NumGroups

                Scatter.BorderDTraceHort.XMin = Scatter.Meta.XMin
                Scatter.BorderDTraceHort.XMax = Scatter.Meta.XMax


                Scatter.BorderDTraceHort.Bound1 = Scatter.Meta.AxisLeft
                Scatter.BorderDTraceHort.Bound2 = Scatter.Meta.AxisRight
                ' Takes the X-based arrays, sorted by the top axis's scaled values.
                Call PlotDTrace(Scatter.BorderDTraceHort, Scatter.Meta, YY, YSort, YGroup, Scatter.Symbols, g)

        End Select

        '*    PLOT HISTO DATA Vertically -  FOR Histogram DISPLAY

        Select Case Scatter.BorderHistoVert.Active
            Case 1, 2

                Scatter.BorderHistoVert.N = Scatter.PD.N
                ' ComputeHistogramBins, called from DrawHistogram, copies NumGroups into
                ' NumGroupsActive, except for the pooled HistoType 2, where it uses 0.
                Scatter.BorderHistoVert.NumGroups = Scatter.PD.NumGroups

                Scatter.BorderHistoVert.XMin = Scatter.Meta.YMin
                Scatter.BorderHistoVert.XMax = Scatter.Meta.YMax


                Scatter.BorderHistoVert.Bound1 = Scatter.Meta.AxisTop
                Scatter.BorderHistoVert.Bound2 = Scatter.Meta.AxisBottom


                ' DrawHistogram gets the vertical arrays. It receives BorderHistoVert by value, so
                ' bin counts and edges it works out are not written back here.
                Call DrawHistogram(Scatter.BorderHistoVert, Scatter.Meta, XX, XSort, XGroup, Scatter.Symbols, g)


        End Select

        '*    PLOT HISTO DATA HORIZONTALLY -  FOR Histogram DISPLAY

        Select Case Scatter.BorderHistoHort.Active
            Case 1, 2
                'if active

                Scatter.BorderHistoHort.N = Scatter.PD.N
                Scatter.BorderHistoHort.NumGroups = Scatter.PD.NumGroups

                Scatter.BorderHistoHort.XMin = Scatter.Meta.XMin
                Scatter.BorderHistoHort.XMax = Scatter.Meta.XMax


                Scatter.BorderHistoHort.Bound1 = Scatter.Meta.AxisLeft
                Scatter.BorderHistoHort.Bound2 = Scatter.Meta.AxisRight

                Call DrawHistogram(Scatter.BorderHistoHort, Scatter.Meta, YY, YSort, YGroup, Scatter.Symbols, g)

        End Select

        '*    PLOT BOX DATA Vertically
        Select Case Scatter.BorderBoxVert.Active
            Case 1, 2 'if active

                Scatter.BorderBoxVert.N = Scatter.PD.N
                ' DrawBoxPlot uses NumGroups as the number of boxes when GroupType is 0; GroupType
                ' 1 pools everything into one box.
                Scatter.BorderBoxVert.NumGroups = Scatter.PD.NumGroups

                Scatter.BorderBoxVert.XMin = Scatter.Meta.YMin
                Scatter.BorderBoxVert.XMax = Scatter.Meta.YMax


                Scatter.BorderBoxVert.Bound1 = Scatter.Meta.AxisTop
                Scatter.BorderBoxVert.Bound2 = Scatter.Meta.AxisBottom


                ' Box plots need at least two points; with fewer, DrawBoxPlot returns before
                ' drawing anything.
                Call DrawBoxPlot(Scatter.BorderBoxVert, Scatter.Meta, XX, XSort, XGroup, Scatter.Symbols, g)

        End Select

        '*    PLOT BOX DATA HORIZONTALLY
        Select Case Scatter.BorderBoxHort.Active

            Case 1, 2 'if active

                Scatter.BorderBoxHort.N = Scatter.PD.N
                Scatter.BorderBoxHort.NumGroups = Scatter.PD.NumGroups

                Scatter.BorderBoxHort.XMin = Scatter.Meta.XMin
                Scatter.BorderBoxHort.XMax = Scatter.Meta.XMax


                Scatter.BorderBoxHort.Bound1 = Scatter.Meta.AxisLeft
                Scatter.BorderBoxHort.Bound2 = Scatter.Meta.AxisRight


                Call DrawBoxPlot(Scatter.BorderBoxHort, Scatter.Meta, YY, YSort, YGroup, Scatter.Symbols, g)

        End Select
    End Sub

    ''' <summary>
    ''' ComputeHistogramBins counts the points into bins and fills this local BorderHist with
    ''' NumBins, BinWidth, MaxCount and NumGroupsActive. The bars are then drawn with the value axis
    ''' along the strip and counts across it. VertHort 0 lays bars horizontally in a vertical strip,
    ''' and VertHort 1 turns that around. HistoType 0 overlays each group's bars from the base and
    ''' outlines each group with a stepped polyline. Types 1 and 2 stack the groups by cumulative
    ''' counts, with type 2 drawn as one pooled slot.
    ''' </summary>
    Public Sub DrawHistogram(ByVal BorderHist As BorderHistoType, ByVal Meta As MetaType, ByVal X As Double(), ByVal SortNum As Integer(), ByVal GroupId As Integer(), ByVal Symbols As SymbolGroupsStructure, ByRef g As Graphics)

        ' BinData(group, bin) is dimensioned (NumGroupsActive, NumBins + 1) by
        ' ComputeHistogramBins. Bins 1..NumBins are drawn. Bin 0 collects values outside
        ' XMin..XMax and is never drawn.
        Dim BinData(,) As ChartHelpers.BinDataType
        Dim barleft As Integer = 0
        Dim barright As Integer = 0
        Dim HistBase As Integer = 0
        Dim bartop As Integer = 0
        Dim barbottom As Integer = 0
        Dim PrevBar As Integer = 0
        Dim FramePos As Integer = 0

        ' These extend the plot fill and outer frame past the axis ends by Meta's extensions along
        ' the value axis only. They stay 0 across the strip.
        Dim ExtX1 As Object
        Dim ExtX2 As Object
        Dim ExtY1 As Object
        Dim ExtY2 As Object

        Dim BinIdx As Integer
        Dim TTk1 As Double
        Dim FBinDelta As Double
        Dim FHtDelta As Double
        Dim DeltaLimit As Integer
        Dim BinLen As Integer
        Dim GroupCnt As Integer
        Dim Edge1 As Integer
        Dim Edge2 As Integer
        Dim MaxPts As Integer
        Dim BarX(,) As Integer
        Dim BarY(,) As Integer
        Dim GRPORDER() As Integer
        Dim NUMBP() As Integer
        Dim ji As Integer
        Dim GrpCntIdx As Integer
        Dim NoIdx As Integer
        Dim FLastHtBar As Integer
        Dim Polygon() As Point
        Dim GrCntIdx As Integer
        Dim CntGroup As Integer
        Dim ColorGroup As Integer
        Dim FillTemp As FillStructure
        Dim LineTemp As LineGroupsStructure
        Dim FramePen As Pen
        Dim CalcLineStyle As Integer
        Dim FHTBarHalfWidth As Integer

        If BorderHist.N < 1 Then Exit Sub

        ' BorderHist is passed by reference, so the bin settings it computes are in place before
        ' any scaling below reads MaxCount or NumBins.
        Call ComputeHistogramBins(BorderHist, X, SortNum, GroupId, BinData)


        '*    Perform initial scaling
        TTk1 = Math.Abs(BorderHist.XMax - BorderHist.XMin)
        ' A zero data range would make the value scale infinite. Setting it to 1 keeps every bar
        ' edge finite.
        If TTk1 = 0 Then
            TTk1 = 1
        End If


        Select Case BorderHist.VertHort

            Case 0
#Region "Vertical Plot Case Histogram"
                ExtX1 = 0
                ExtX2 = 0
                ExtY1 = -Meta.ExtendYBottom
                ExtY2 = Meta.ExtendYTop

                ' In the vertical case the value axis runs from Bound1 (top) to Bound2 (bottom),
                ' and the count axis spans LeftOrTop to LeftOrTop + Width. The strip width is at
                ' least 1 pixel.
                BorderHist.TopEdge = BorderHist.Bound1
                BorderHist.BottomEdge = BorderHist.Bound2
                BorderHist.LeftEdge = BorderHist.LeftOrTop
                BorderHist.RightEdge = BorderHist.LeftOrTop + SpecialFunctions.Maximum(BorderHist.Width, 1)

                If BorderHist.ShowPlotFill Then
                    PlotLayoutHelpers.FillPlotArea(BorderHist.PlotFillTransparency, BorderHist.PlotFill, BorderHist.LeftEdge + ExtX1, BorderHist.RightEdge + ExtX2, BorderHist.TopEdge + ExtY1, BorderHist.BottomEdge + ExtY2, g)
                End If

                '*    This part of the code gets relevant scaling information
                DeltaLimit = Abs(BorderHist.TopEdge - BorderHist.BottomEdge)
                BinLen = Abs(BorderHist.RightEdge - BorderHist.LeftEdge)
                ' FHtDelta is pixels per data unit along the value axis. Example: 400 pixels for
                ' XMin 0 to XMax 20 gives 20. A bin from 5 to 10 then has bartop = BottomEdge -
                ' 200 and barbottom = BottomEdge - 100.
                FHtDelta = DeltaLimit / TTk1

                If BorderHist.MaxCount > 0 Then
                    ' Dividing by 1.1 × MaxCount leaves headroom: the tallest bar fills about 91%
                    ' of the strip. Example: a 100-pixel strip with MaxCount 20 gives 100 / 22 ≈
                    ' 4.55 pixels per count, so 20 counts take about 91 pixels.
                    FBinDelta = BinLen / (BorderHist.MaxCount * 1.1)
                Else
                    ' With no counts at all the scale is 0, so every bar has zero length and
                    ' nothing divides by zero.
                    FBinDelta = 0
                End If

                ' GroupCnt is the first group slot drawn. It is 0 for the single pooled slot
                ' (NumGroupsActive 0) and 1 when groups are drawn separately.
                GroupCnt = 1
                If BorderHist.NumGroupsActive = 0 Then GroupCnt = 0

                ' The bar bases are inset from each strip edge by half the histogram frame's line
                ' width, so the frame line stroked at the base stays inside the strip.
                Edge1 = CInt(BorderHist.LeftEdge + BorderHist.HistoFrame.Group(0).Style.Width / 2)
                Edge2 = CInt(BorderHist.RightEdge - BorderHist.HistoFrame.Group(0).Style.Width / 2)


                Select Case BorderHist.HistoType ' to correct for orientation and implement different histogram types

                    Case 0

#Region "Overlay Histogram"

                        ' Each group's bars keep two corners per bin. Slot BinIdx holds (barleft,
                        ' bartop) and slot BinIdx + NumBins holds (barright, barbottom), so 2 ×
                        ' NumBins slots are needed. The outline pass below reads them back.
                        MaxPts = BorderHist.NumBins * 2
                        ReDim BarX(BorderHist.NumGroupsActive, MaxPts)
                        ReDim BarY(BorderHist.NumGroupsActive, MaxPts)

                        For BinIdx = 1 To BorderHist.NumBins

                            ' The order is worked out again for every bin. GRPORDER(k) names the
                            ' group filled at step k, in the order ArgSortInts gives for this
                            ' bin's counts. Groups filled later paint over those filled earlier
                            ' where the bars overlap.
                            ReDim NUMBP(BorderHist.NumGroupsActive)
                            ReDim GRPORDER(BorderHist.NumGroupsActive)

                            If GroupCnt = 0 Then
                                ' With the pooled slot only, the single group drawn is slot 0.
                                GRPORDER(0) = 0
                            Else
                                For ji = GroupCnt To BorderHist.NumGroupsActive
                                    NUMBP(ji) = CInt(BinData(ji, BinIdx).Count)
                                Next ji
                                Call SortRoutines.ArgSortInts(1, BorderHist.NumGroupsActive, NUMBP, GRPORDER)
                            End If

                            For GrpCntIdx = GroupCnt To BorderHist.NumGroupsActive
                                NoIdx = GRPORDER(GrpCntIdx)

                                ' bartop is the pixel of the bin's Upper value and barbottom that
                                ' of its Lower. Upper values lie higher on screen, so bartop <
                                ' barbottom.
                                bartop = CInt(BorderHist.BottomEdge - (BinData(NoIdx, BinIdx).Upper - BorderHist.XMin) * FHtDelta)
                                barbottom = CInt(BorderHist.BottomEdge - (BinData(NoIdx, BinIdx).Lower - BorderHist.XMin) * FHtDelta)

                                Select Case BorderHist.Faces

                                    ' The bar's base is at the left edge (Edge1) when Faces equals
                                    ' Position and at the right edge (Edge2) otherwise, and the
                                    ' bar grows Count × FBinDelta pixels away from it. Example:
                                    ' Faces 0, Position 0, Count 4 and FBinDelta 4.5 put barleft
                                    ' 18 pixels right of Edge1, with barright on Edge1.
                                    Case 0
                                        Select Case BorderHist.Position

                                            Case 0
                                                barleft = CInt(Edge1 + BinData(NoIdx, BinIdx).Count * FBinDelta)
                                                barright = Edge1 + 0
                                                HistBase = Edge1

                                            Case 1
                                                barleft = Edge2 - 0
                                                barright = CInt(Edge2 - BinData(NoIdx, BinIdx).Count * FBinDelta)
                                                HistBase = Edge2

                                        End Select

                                    Case 1
                                        Select Case BorderHist.Position

                                            Case 0
                                                HistBase = Edge2
                                                barleft = Edge2 - 0
                                                barright = CInt(Edge2 - BinData(NoIdx, BinIdx).Count * FBinDelta)

                                            Case 1
                                                barleft = CInt(Edge1 + BinData(NoIdx, BinIdx).Count * FBinDelta)
                                                barright = Edge1 + 0
                                                HistBase = Edge1

                                        End Select
                                End Select

                                ' Stored for the outline pass, which needs only the count end of
                                ' each bar and its two value-axis edges.
                                BarX(NoIdx, BinIdx) = barleft
                                BarY(NoIdx, BinIdx) = bartop
                                BarX(NoIdx, BinIdx + BorderHist.NumBins) = barright
                                BarY(NoIdx, BinIdx + BorderHist.NumBins) = barbottom


                                If BorderHist.ShowHistoFill Then
                                    Select Case BorderHist.FillColorSource

                                        Case 0

                                            PlotLayoutHelpers.FillPlotArea(BorderHist.HistoFillTransparency, BorderHist.HistoFill, barleft, barright, bartop, barbottom, g)


                                        Case 1

                                            ' With FillColorSource 1 each group's bar takes the
                                            ' fill of its own symbol group, NoIdx.
                                            FillTemp = AppHelpers.DeepClone(Symbols.Group(NoIdx).Fill)
                                            Call PlotLayoutHelpers.FillPlotArea(BorderHist.HistoFillTransparency, FillTemp, barleft, barright, bartop, barbottom, g)

                                    End Select

                                End If


                            Next GrpCntIdx

                        Next BinIdx

                        '"*    Plot the frame around the overlayed histograms

                        MaxPts = BorderHist.NumBins * 4
                        ' One outline per group, traced across all its bins. A polygon point array
                        ' of 4 × NumBins + 1 slots is enough: the trace adds at most three points
                        ' per bin, plus one for a single bin.
                        For GrCntIdx = GroupCnt To BorderHist.NumGroupsActive

                            ' FLastHtBar is the index of the last point written, -1 while the
                            ' polygon is empty. AddPolygonPoint raises it by one for each point it
                            ' keeps.
                            FLastHtBar = -1
                            ReDim Polygon(MaxPts)

                            For BinIdx = 1 To BorderHist.NumBins

                                ' The names are reused across: bartop now holds the pixel of the
                                ' bin's Lower value and barbottom that of its Upper value. Walking
                                ' bins 1..NumBins therefore traces the outline from the bottom of
                                ' the strip upward.
                                bartop = BarY(GrCntIdx, BinIdx + BorderHist.NumBins)
                                barbottom = BarY(GrCntIdx, BinIdx)

                                ' Picks the bar's count end, the side away from the base. For
                                ' Faces equal to Position that is barleft, stored in slot BinIdx;
                                ' otherwise it is barright, in slot BinIdx + NumBins. barleft and
                                ' barright are set equal because only that one x is needed.
                                Select Case BorderHist.Position

                                    Case 0

                                        Select Case BorderHist.Faces

                                            Case 0
                                                barleft = BarX(GrCntIdx, BinIdx)
                                                barright = BarX(GrCntIdx, BinIdx)
                                            Case 1
                                                barleft = BarX(GrCntIdx, BinIdx + BorderHist.NumBins)
                                                barright = BarX(GrCntIdx, BinIdx + BorderHist.NumBins)

                                        End Select

                                    Case 1
                                        Select Case BorderHist.Faces

                                            Case 0

                                                barleft = BarX(GrCntIdx, BinIdx + BorderHist.NumBins)
                                                barright = BarX(GrCntIdx, BinIdx + BorderHist.NumBins)

                                            Case 1

                                                barleft = BarX(GrCntIdx, BinIdx)
                                                barright = BarX(GrCntIdx, BinIdx)

                                        End Select
                                End Select

                                ' The trace runs from the base at the first bin's lower edge, out
                                ' to its count end, and along that end to its upper edge. HistBase
                                ' keeps the base set in the fill loop; it depends only on Faces
                                ' and Position, so it is right for every group.
                                If BinIdx = 1 Then
                                    'start at the base line
                                    AddPolygonPoint(FLastHtBar, HistBase, bartop, Polygon)
                                    AddPolygonPoint(FLastHtBar, barleft, bartop, Polygon)
                                    AddPolygonPoint(FLastHtBar, barright, barbottom, Polygon)
                                    ' A single bin is the last one too, and returns to the base line.
                                    If BinIdx = BorderHist.NumBins Then AddPolygonPoint(FLastHtBar, HistBase, barbottom, Polygon)

                                ElseIf BinIdx = BorderHist.NumBins Then

                                    'last bar returns to the base line
                                    AddPolygonPoint(FLastHtBar, barleft, bartop, Polygon)
                                    AddPolygonPoint(FLastHtBar, barright, barbottom, Polygon)
                                    AddPolygonPoint(FLastHtBar, HistBase, barbottom, Polygon)

                                Else
                                    'step from the previous bar
                                    AddPolygonPoint(FLastHtBar, PrevBar, bartop, Polygon)
                                    ' The trace steps sideways from the previous bar's count end
                                    ' to this bar's, at the shared bin boundary. When the boundary
                                    ' rounds to the same pixel for both bins, the first of these
                                    ' points repeats the last one and AddPolygonPoint drops it.
                                    AddPolygonPoint(FLastHtBar, barleft, bartop, Polygon)
                                    AddPolygonPoint(FLastHtBar, barright, barbottom, Polygon)

                                End If

                                'Set boundary position for next run
                                PrevBar = barleft

                            Next BinIdx

                            ' At least two points are needed to draw a line; the frame only when shown.
                            If FLastHtBar > 0 AndAlso BorderHist.ShowHistoFrame <> 0 Then
                                ' The polygon is trimmed to the FLastHtBar + 1 points actually
                                ' used before drawing.
                                ReDim Preserve Polygon(FLastHtBar)

                                ' The frame settings are copied so that LineColorSource 1 can
                                ' recolour one group's outline without changing
                                ' BorderHist.HistoFrame for the next group.
                                LineTemp = AppHelpers.DeepClone(BorderHist.HistoFrame)
                                If BorderHist.LineColorSource = 1 Then
                                    LineTemp.Group(0).Fill = AppHelpers.DeepClone(Symbols.Group(GrCntIdx).Fill)
                                End If

                                ' A new pen is made for each group's outline, passed to
                                ' PlotHelpers.DrawLineSegment and DrawClippedPolyline, and
                                ' disposed once the outline is drawn.
                                FramePen = New Pen(System.Drawing.Color.Black, 1)
                                PlotHelpers.DrawLineSegment(0, BorderHist.LeftEdge, BorderHist.RightEdge, BorderHist.TopEdge, BorderHist.BottomEdge, LineTemp, Symbols, FramePen)
                                PlotHelpers.DrawClippedPolyline(BorderHist.VertHort, HistBase, FLastHtBar, Polygon, FramePen, g)
                                FramePen.Dispose()
                            End If

                        Next GrCntIdx

#End Region

                    ' Each group's bar spans from GroupCumBefore to GroupCum counts, so groups
                    ' stack outward from the base. Example: counts 3 for group 1 and 2 for group 2
                    ' in one bin give group 1 the span 0..3 and group 2 the span 3..5. HistoType 2
                    ' has only the pooled slot 0.
                    Case 1, 2

#Region "Normal And Cumulative Histograms"

                        For CntGroup = GroupCnt To BorderHist.NumGroupsActive

                            ColorGroup = CntGroup
                            ' The pooled histogram takes group 1's colours for both fill and
                            ' frame.
                            If BorderHist.HistoType = 2 Then ColorGroup = 1

                            For BinIdx = 1 To BorderHist.NumBins

                                bartop = CInt(BorderHist.BottomEdge - (BinData(CntGroup, BinIdx).Upper - BorderHist.XMin) * FHtDelta)
                                barbottom = CInt(BorderHist.BottomEdge - (BinData(CntGroup, BinIdx).Lower - BorderHist.XMin) * FHtDelta)


                                Select Case BorderHist.Faces

                                    Case 0
                                        Select Case BorderHist.Position

                                            Case 0
                                                ' The same base rule as the overlay bars: the base
                                                ' is at Edge1 when Faces equals Position. GroupCum
                                                ' sets the far end and GroupCumBefore the near end.
                                                barleft = CInt(Edge1 + BinData(CntGroup, BinIdx).GroupCum * FBinDelta)
                                                barright = CInt(Edge1 + BinData(CntGroup, BinIdx).GroupCumBefore * FBinDelta)

                                            Case 1
                                                barleft = CInt(Edge2 - BinData(CntGroup, BinIdx).GroupCumBefore * FBinDelta)
                                                barright = CInt(Edge2 - BinData(CntGroup, BinIdx).GroupCum * FBinDelta)

                                        End Select

                                    Case 1

                                        Select Case BorderHist.Position

                                            Case 0
                                                barleft = CInt(Edge2 - BinData(CntGroup, BinIdx).GroupCumBefore * FBinDelta)
                                                barright = CInt(Edge2 - BinData(CntGroup, BinIdx).GroupCum * FBinDelta)

                                            Case 1
                                                barleft = CInt(Edge1 + BinData(CntGroup, BinIdx).GroupCum * FBinDelta)
                                                barright = CInt(Edge1 + BinData(CntGroup, BinIdx).GroupCumBefore * FBinDelta)

                                        End Select

                                End Select


                                If BorderHist.ShowHistoFill Then


                                    Select Case BorderHist.FillColorSource

                                        Case 0
                                            'Use the fill color from the HistoFill template
                                            PlotLayoutHelpers.FillPlotArea(BorderHist.HistoFillTransparency, BorderHist.HistoFill, barleft, barright, bartop, barbottom, g)
                                        Case 1
                                            'Use the fill color from the group definition
                                            FillTemp = AppHelpers.DeepClone(Symbols.Group(ColorGroup).Fill)
                                            Call PlotLayoutHelpers.FillPlotArea(BorderHist.HistoFillTransparency, FillTemp, barleft, barright, bartop, barbottom, g)

                                    End Select

                                End If


                                ' A group with nothing in the bin gets no frame, as the overlaid bars' outline
                                ' draws none along the base.
                                If BorderHist.ShowHistoFrame AndAlso BinData(CntGroup, BinIdx).GroupCum > BinData(CntGroup, BinIdx).GroupCumBefore Then
                                    ' The frame-side code depends only on orientation, Position
                                    ' and Faces, so it is the same for every bar. The codes are
                                    ' listed with GetFrameSide below.
                                    CalcLineStyle = GetFrameSide(BorderHist.VertHort, BorderHist.Position, BorderHist.Faces)


                                    Select Case BorderHist.LineColorSource

                                        Case 0
                                            ' The frame's transparency always comes from
                                            ' HistoFrame's first group, even when the colour comes
                                            ' from the symbol group.
                                            PlotLayoutHelpers.DrawSymbolShape(BorderHist.HistoFrame.Group(0).Transparency, BorderHist.HistoFrame, barleft, barright, bartop, barbottom, CalcLineStyle, g)

                                        Case 1
                                            LineTemp = AppHelpers.DeepClone(BorderHist.HistoFrame)
                                            LineTemp.Group(0).Fill = AppHelpers.DeepClone(Symbols.Group(ColorGroup).Fill)
                                            PlotLayoutHelpers.DrawSymbolShape(BorderHist.HistoFrame.Group(0).Transparency, LineTemp, barleft, barright, bartop, barbottom, CalcLineStyle, g)


                                    End Select

                                End If
                            Next BinIdx
                        Next CntGroup

#End Region

                End Select

                '"*    Plot the frame around the histogram

                If BorderHist.ShowPlotFrame Then

                    ' ShowFrameBaseOnly 0 draws the full strip rectangle, including the extensions
                    ' along the value axis. A value of 1 draws only the line along the bars' base.
                    Select Case BorderHist.ShowFrameBaseOnly

                        Case 0
                            PlotLayoutHelpers.DrawRectangleOutline(BorderHist.PlotFrame.Group(0).Transparency, BorderHist.PlotFrame, BorderHist.LeftEdge + ExtX1, BorderHist.RightEdge + ExtX2, BorderHist.TopEdge + ExtY1, BorderHist.BottomEdge + ExtY2, g)

                        Case 1

                            FramePos = BorderHist.LeftEdge

                            ' The base line is lengthened by half the histogram frame's line width
                            ' at each end, along the value axis.
                            FHTBarHalfWidth = CInt(BorderHist.HistoFrame.Group(0).Style.Width / 2)


                            ' FramePos is the strip edge at the bars' base: LeftEdge when Faces
                            ' equals Position, otherwise RightEdge. This is the same rule the bars
                            ' use.
                            Select Case BorderHist.Position

                                Case 0

                                    Select Case BorderHist.Faces

                                        Case 0
                                            FramePos = BorderHist.LeftEdge

                                        Case 1
                                            FramePos = BorderHist.RightEdge

                                    End Select

                                Case 1

                                    Select Case BorderHist.Faces


                                        Case 0

                                            FramePos = BorderHist.RightEdge

                                        Case 1
                                            FramePos = BorderHist.LeftEdge


                                    End Select
                            End Select

                            PlotHelpers2.DrawLineSegment(1, FramePos + ExtX1, BorderHist.TopEdge + ExtY1 - FHTBarHalfWidth, FramePos + ExtX2, BorderHist.BottomEdge + ExtY2 + FHTBarHalfWidth, BorderHist.PlotFrame, Symbols, g)

                    End Select
                End If
#End Region

            ' The horizontal case swaps the axes. Values run left to right from Bound1 (at XMin)
            ' to Bound2, and the count axis spans LeftOrTop down to LeftOrTop + Width, at least 1
            ' pixel.
            Case 1

#Region "Horizontal Plot Case"
                BorderHist.TopEdge = BorderHist.LeftOrTop
                BorderHist.BottomEdge = BorderHist.LeftOrTop + SpecialFunctions.Maximum(BorderHist.Width, 1)
                BorderHist.LeftEdge = BorderHist.Bound1
                BorderHist.RightEdge = BorderHist.Bound2
                ExtX1 = -Meta.ExtendXLeft
                ExtX2 = Meta.ExtendXRight
                ExtY1 = 0
                ExtY2 = 0


                '*    Fill extensions beyond top of axis
                If BorderHist.ShowPlotFill Then

                    PlotLayoutHelpers.FillPlotArea(BorderHist.PlotFillTransparency, BorderHist.PlotFill, BorderHist.LeftEdge + ExtX1, BorderHist.RightEdge + ExtX2, BorderHist.TopEdge + ExtY1, BorderHist.BottomEdge + ExtY2, g)

                End If


                '*    Determine axis
                DeltaLimit = Abs(BorderHist.TopEdge - BorderHist.BottomEdge)
                BinLen = Abs(BorderHist.RightEdge - BorderHist.LeftEdge)
                If BorderHist.MaxCount > 0 Then
                    ' Counts are now scaled to the strip height, with the same 10% headroom as the
                    ' vertical case.
                    FBinDelta = DeltaLimit / (BorderHist.MaxCount * 1.1)
                Else
                    FBinDelta = 0
                End If
                ' Pixels per data unit now come from the strip's width along the value axis.
                FHtDelta = BinLen / TTk1


                ' Bar bases are inset by half the frame line width, as in the vertical case.
                Edge1 = CInt(BorderHist.TopEdge + BorderHist.HistoFrame.Group(0).Style.Width / 2)
                Edge2 = CInt(BorderHist.BottomEdge - BorderHist.HistoFrame.Group(0).Style.Width / 2)

                GroupCnt = 1
                If BorderHist.NumGroupsActive = 0 Then GroupCnt = 0

                Select Case BorderHist.HistoType
                    Case 0 ' to correct for orientation and implement different histogram types

#Region "Overlay Histogram"

                        MaxPts = BorderHist.NumBins * 2
                        ReDim BarX(BorderHist.NumGroupsActive, MaxPts)
                        ReDim BarY(BorderHist.NumGroupsActive, MaxPts)

                        For BinIdx = 1 To BorderHist.NumBins

                            ReDim NUMBP(BorderHist.NumGroupsActive)
                            ReDim GRPORDER(BorderHist.NumGroupsActive)

                            If GroupCnt = 0 Then
                                GRPORDER(0) = 0
                            Else
                                For ji = GroupCnt To BorderHist.NumGroupsActive
                                    NUMBP(ji) = CInt(BinData(ji, BinIdx).Count)
                                Next ji
                                Call SortRoutines.ArgSortInts(1, BorderHist.NumGroupsActive, NUMBP, GRPORDER)
                            End If

                            For GrpCntIdx = GroupCnt To BorderHist.NumGroupsActive

                                NoIdx = GRPORDER(GrpCntIdx)
                                ' barleft is the pixel of the bin's Upper value, so it lies to the
                                ' right of barright, the pixel of Lower. Example: FHtDelta 20 with
                                ' a bin from 5 to 10 gives barleft = LeftEdge + 200 and barright =
                                ' LeftEdge + 100.
                                barleft = CInt(BorderHist.LeftEdge + (BinData(NoIdx, BinIdx).Upper - BorderHist.XMin) * FHtDelta)
                                barright = CInt(BorderHist.LeftEdge + (BinData(NoIdx, BinIdx).Lower - BorderHist.XMin) * FHtDelta)
                                Select Case BorderHist.Faces

                                    Case 0
                                        Select Case BorderHist.Position

                                            Case 0
                                                ' The base is at the top edge (Edge1) when Faces
                                                ' equals Position, with bars growing down, and at
                                                ' the bottom edge (Edge2) otherwise, with bars
                                                ' growing up.
                                                bartop = CInt(Edge1 + BinData(NoIdx, BinIdx).Count * FBinDelta)
                                                barbottom = Edge1 + 0
                                                HistBase = Edge1

                                            Case 1
                                                bartop = Edge2 - 0
                                                barbottom = CInt(Edge2 - BinData(NoIdx, BinIdx).Count * FBinDelta)
                                                HistBase = Edge2
                                        End Select


                                    Case 1
                                        Select Case BorderHist.Position

                                            Case 0
                                                bartop = Edge2 - 0
                                                barbottom = CInt(Edge2 - BinData(NoIdx, BinIdx).Count * FBinDelta)
                                                HistBase = Edge2

                                            Case 1
                                                bartop = Edge1 + 0
                                                barbottom = CInt(Edge1 + BinData(NoIdx, BinIdx).Count * FBinDelta)
                                                HistBase = Edge1

                                        End Select
                                End Select

                                ' The corners are stored as in the vertical case: (barleft,
                                ' bartop) in slot BinIdx and (barright, barbottom) in slot BinIdx
                                ' + NumBins.
                                BarX(NoIdx, BinIdx) = barleft
                                BarY(NoIdx, BinIdx) = bartop
                                BarX(NoIdx, BinIdx + BorderHist.NumBins) = barright
                                BarY(NoIdx, BinIdx + BorderHist.NumBins) = barbottom


                                If BorderHist.ShowHistoFill Then


                                    Select Case BorderHist.FillColorSource

                                        Case 0
                                            'Use the fill color from the HistoFill template
                                            PlotLayoutHelpers.FillPlotArea(BorderHist.HistoFillTransparency, BorderHist.HistoFill, barleft, barright, bartop, barbottom, g)
                                        Case 1
                                            'Use the fill color from the group definition
                                            FillTemp = AppHelpers.DeepClone(Symbols.Group(NoIdx).Fill)
                                            Call PlotLayoutHelpers.FillPlotArea(BorderHist.HistoFillTransparency, FillTemp, barleft, barright, bartop, barbottom, g)

                                    End Select
                                End If

                            Next GrpCntIdx

                        Next BinIdx

                        '"*    Plot the frame around the overlayed histograms

                        MaxPts = BorderHist.NumBins * 4
                        For GrCntIdx = GroupCnt To BorderHist.NumGroupsActive

                            FLastHtBar = -1
                            ReDim Polygon(MaxPts)

                            For BinIdx = 1 To BorderHist.NumBins

                                ' Here barleft takes the pixel of the bin's Lower value and
                                ' barright that of its Upper value, so the outline is traced left
                                ' to right.
                                barleft = BarX(GrCntIdx, BinIdx + BorderHist.NumBins)
                                barright = BarX(GrCntIdx, BinIdx)

                                ' bartop and barbottom are both set to the bar's count end. For
                                ' Position 0 it sits in slot BinIdx when Faces is 0, otherwise in
                                ' slot BinIdx + NumBins. For Position 1 the count end was stored
                                ' as barbottom for both Faces values, so both branches read slot
                                ' BinIdx + NumBins.
                                Select Case BorderHist.Position

                                    Case 0

                                        Select Case BorderHist.Faces
                                            Case 0
                                                bartop = BarY(GrCntIdx, BinIdx)
                                                barbottom = BarY(GrCntIdx, BinIdx)
                                            Case 1
                                                bartop = BarY(GrCntIdx, BinIdx + BorderHist.NumBins)
                                                barbottom = BarY(GrCntIdx, BinIdx + BorderHist.NumBins)
                                        End Select

                                    Case 1
                                        Select Case BorderHist.Faces
                                            Case 0
                                                bartop = BarY(GrCntIdx, BinIdx + BorderHist.NumBins)
                                                barbottom = BarY(GrCntIdx, BinIdx + BorderHist.NumBins)
                                            Case 1
                                                bartop = BarY(GrCntIdx, BinIdx + BorderHist.NumBins)
                                                barbottom = BarY(GrCntIdx, BinIdx + BorderHist.NumBins)
                                        End Select

                                End Select

                                If BinIdx = 1 Then
                                    'start at the base line
                                    AddPolygonPoint(FLastHtBar, barleft, HistBase, Polygon)
                                    AddPolygonPoint(FLastHtBar, barleft, bartop, Polygon)
                                    AddPolygonPoint(FLastHtBar, barright, barbottom, Polygon)
                                    ' A single bin is the last one too, and returns to the base line.
                                    If BinIdx = BorderHist.NumBins Then AddPolygonPoint(FLastHtBar, barright, HistBase, Polygon)

                                ElseIf BinIdx = BorderHist.NumBins Then

                                    'last bar returns to the base line
                                    AddPolygonPoint(FLastHtBar, barleft, bartop, Polygon)
                                    AddPolygonPoint(FLastHtBar, barright, barbottom, Polygon)
                                    AddPolygonPoint(FLastHtBar, barright, HistBase, Polygon)

                                Else
                                    'step from the previous bar
                                    AddPolygonPoint(FLastHtBar, barleft, PrevBar, Polygon)
                                    AddPolygonPoint(FLastHtBar, barleft, bartop, Polygon)
                                    AddPolygonPoint(FLastHtBar, barright, barbottom, Polygon)

                                End If

                                'Set boundary position for next run
                                PrevBar = bartop

                            Next BinIdx

                            ' As in the vertical case, a line needs at least two points, and the
                            ' outline is drawn only when ShowHistoFrame is on.
                            If FLastHtBar > 0 AndAlso BorderHist.ShowHistoFrame <> 0 Then

                                ReDim Preserve Polygon(FLastHtBar)

                                LineTemp = AppHelpers.DeepClone(BorderHist.HistoFrame)
                                If BorderHist.LineColorSource = 1 Then
                                    LineTemp.Group(0).Fill = AppHelpers.DeepClone(Symbols.Group(GrCntIdx).Fill)
                                End If

                                FramePen = New Pen(System.Drawing.Color.Black, 1)
                                PlotHelpers.DrawLineSegment(0, BorderHist.LeftEdge, BorderHist.RightEdge, BorderHist.TopEdge, BorderHist.BottomEdge, LineTemp, Symbols, FramePen)
                                PlotHelpers.DrawClippedPolyline(BorderHist.VertHort, HistBase, FLastHtBar, Polygon, FramePen, g)
                                FramePen.Dispose()

                            End If

                        Next GrCntIdx

#End Region

                    Case 1, 2
#Region "Normal Plotting and Cumulative Bar"

                        ' Stacked bars as in the vertical case, with GroupCumBefore..GroupCum now
                        ' measured down from the top edge or up from the bottom edge.
                        For CntGroup = GroupCnt To BorderHist.NumGroupsActive

                            ColorGroup = CntGroup
                            If BorderHist.HistoType = 2 Then ColorGroup = 1

                            For BinIdx = 1 To BorderHist.NumBins

                                barleft = CInt(BorderHist.LeftEdge + (BinData(CntGroup, BinIdx).Upper - BorderHist.XMin) * FHtDelta)
                                barright = CInt(BorderHist.LeftEdge + (BinData(CntGroup, BinIdx).Lower - BorderHist.XMin) * FHtDelta)


                                Select Case BorderHist.Faces

                                    Case 0

                                        Select Case BorderHist.Position

                                            Case 0
                                                ' The base is at Edge1 (top) when Faces equals
                                                ' Position, so the group's span runs from Edge1 +
                                                ' GroupCumBefore × FBinDelta down to Edge1 +
                                                ' GroupCum × FBinDelta.
                                                bartop = CInt(Edge1 + BinData(CntGroup, BinIdx).GroupCum * FBinDelta)
                                                barbottom = CInt(Edge1 + BinData(CntGroup, BinIdx).GroupCumBefore * FBinDelta)

                                            Case 1
                                                bartop = CInt(Edge2 - BinData(CntGroup, BinIdx).GroupCumBefore * FBinDelta)
                                                barbottom = CInt(Edge2 - BinData(CntGroup, BinIdx).GroupCum * FBinDelta)

                                        End Select

                                    Case 1

                                        Select Case BorderHist.Position

                                            Case 0
                                                bartop = CInt(Edge2 - BinData(CntGroup, BinIdx).GroupCumBefore * FBinDelta)
                                                barbottom = CInt(Edge2 - BinData(CntGroup, BinIdx).GroupCum * FBinDelta)

                                            Case 1
                                                bartop = CInt(Edge1 + BinData(CntGroup, BinIdx).GroupCumBefore * FBinDelta)
                                                barbottom = CInt(Edge1 + BinData(CntGroup, BinIdx).GroupCum * FBinDelta)

                                        End Select

                                End Select


                                If BorderHist.ShowHistoFill Then


                                    Select Case BorderHist.FillColorSource

                                        Case 0
                                            PlotLayoutHelpers.FillPlotArea(BorderHist.HistoFillTransparency, BorderHist.HistoFill, barleft, barright, bartop, barbottom, g)

                                        Case 1  'pull from group colors

                                            FillTemp = AppHelpers.DeepClone(Symbols.Group(ColorGroup).Fill)
                                            Call PlotLayoutHelpers.FillPlotArea(BorderHist.HistoFillTransparency, FillTemp, barleft, barright, bartop, barbottom, g)


                                    End Select

                                End If

                                ' Bins where the group adds no count get no frame, as in the
                                ' vertical case.
                                If BorderHist.ShowHistoFrame AndAlso BinData(CntGroup, BinIdx).GroupCum > BinData(CntGroup, BinIdx).GroupCumBefore Then

                                    CalcLineStyle = GetFrameSide(BorderHist.VertHort, BorderHist.Position, BorderHist.Faces)
                                    Select Case BorderHist.LineColorSource

                                        Case 0
                                            PlotLayoutHelpers.DrawSymbolShape(BorderHist.HistoFrame.Group(0).Transparency, BorderHist.HistoFrame, barleft, barright, bartop, barbottom, CalcLineStyle, g)

                                        Case 1

                                            LineTemp = AppHelpers.DeepClone(BorderHist.HistoFrame)
                                            LineTemp.Group(0).Fill = AppHelpers.DeepClone(Symbols.Group(ColorGroup).Fill)
                                            Call PlotLayoutHelpers.DrawSymbolShape(BorderHist.HistoFrame.Group(0).Transparency, LineTemp, barleft, barright, bartop, barbottom, CalcLineStyle, g)


                                    End Select

                                End If
                            Next BinIdx
                        Next CntGroup


#End Region

                End Select


                '"*    Plot the frame around the histogram

                If BorderHist.ShowPlotFrame Then

                    Select Case BorderHist.ShowFrameBaseOnly

                        Case 0
                            PlotLayoutHelpers.DrawRectangleOutline(BorderHist.PlotFrame.Group(0).Transparency, BorderHist.PlotFrame, BorderHist.LeftEdge + ExtX1, BorderHist.RightEdge + ExtX2, BorderHist.TopEdge + ExtY1, BorderHist.BottomEdge + ExtY2, g)

                        Case 1

                            Dim Fbox As Integer

                            ' The base line reaches half the histogram frame's line width past the
                            ' left and right strip edges, plus the plot's X extensions.
                            Fbox = CInt(BorderHist.HistoFrame.Group(0).Style.Width / 2)

                            ' FramePos is the strip's edge at the bars' base: TopEdge when Faces
                            ' equals Position, otherwise BottomEdge.
                            Select Case BorderHist.Position

                                Case 0

                                    Select Case BorderHist.Faces
                                        Case 0
                                            FramePos = BorderHist.TopEdge
                                        Case 1
                                            FramePos = BorderHist.BottomEdge

                                    End Select

                                Case 1
                                    Select Case BorderHist.Faces

                                        Case 0
                                            FramePos = BorderHist.BottomEdge

                                        Case 1
                                            FramePos = BorderHist.TopEdge

                                    End Select

                            End Select

                            PlotHelpers2.DrawLineSegment(0, BorderHist.LeftEdge - Fbox + ExtX1, FramePos + ExtY1, BorderHist.RightEdge + Fbox + ExtX2, FramePos + ExtY2, _
                                       BorderHist.PlotFrame, Symbols, g)

                    End Select

                End If
#End Region
        End Select
    End Sub

    ''' <summary>
    ''' Draws one mark per point at its value's position along the strip. DotStyle 0 scatters dots
    ''' across the strip in five tracts, style 1 puts them on the strip's centre line, and style 2
    ''' draws a line across the strip. Points are visited in sorted order. With DotColorSource 1
    ''' each mark takes its group's fill, or group 1's when the data are pooled; otherwise every
    ''' mark uses DotFill.
    ''' </summary>
    Public Sub DrawDotPlot(ByVal BorderDot As BorderDotPlotType, ByVal Meta As MetaType, ByVal X As Double(), ByVal SortNum As Integer(), ByVal GroupId As Integer(), ByVal Symbols As SymbolGroupsStructure, ByRef g As Graphics)

        Dim SolidBrush1 As Brush = Nothing
        ' For tracts 1 to 5 these give the start (TractDeltas) and end (CurveDeltas) as fractions
        ' of the strip: 0 to 0.2, 0.2 to 0.4, and so on up to 0.8 to 1. Slot 0 is only the
        ' starting state.
        Dim TractDeltas() As Double = {0.0#, 0.0#, 0.2, 0.4, 0.6, 0.8}
        Dim CurveDeltas() As Double = {0.0#, 0.2, 0.4, 0.6, 0.8, 1.0#}
        ' NextTract maps each tract to the next one. From 0 the walk goes 3, 2, 4, 1, 5 and back
        ' to 3. Points next to each other in sort order, which have nearby values, therefore land
        ' in different tracts instead of piling up.
        Dim NextTract() As Integer = {3, 5, 4, 2, 1, 3}
        Dim DotFill As FillStructure
        Dim DotSize As Integer
        Dim HalfSize As Integer
        Dim ExtX1 As Object
        Dim ExtX2 As Object
        Dim ExtY1 As Object
        Dim ExtY2 As Object
        Dim FAxisLinear As Double
        Dim FHTBarHalfWidth As Integer
        Dim DotFillColor As Pen
        Dim Alpha As Integer
        Dim FSize As Double
        Dim IDX As Integer
        Dim FEdgeStart As Integer
        Dim FEdgeEnd As Integer
        Dim FCenterSquare As Integer
        Dim TractIdx As Integer
        Dim TractWidth As Integer
        Dim DataPos As Integer
        Dim ScatterPos As Integer

        If BorderDot.N < 1 Then Exit Sub

        '*   Initialize on Y-Axis and PopHeight on Y
        FSize = Abs(BorderDot.XMax - BorderDot.XMin)
        ' A zero data range would divide by zero below. With a range of 1 every point maps to
        ' Bound1 or Bound2 plus its offset.
        If FSize <= 0 Then
            FSize = 1       ' Prevent divide by 0
        End If

        ' Pixels per data unit. Example: bounds 50 and 450 with XMin 0 and XMax 8 give 50. In the
        ' vertical case a value of 2 lands at DataPos = 450 - 2 × 50 = 350.
        FAxisLinear = Abs(BorderDot.Bound2 - BorderDot.Bound1) / FSize

        Select Case BorderDot.DotSize
            Case 0
                ' A dot size of 0 is drawn as 1 pixel.
                DotSize = 1      ' Lowerbound
            Case Else
                DotSize = BorderDot.DotSize
        End Select

        Alpha = AxisTextDrawing.TransparencyToAlpha(BorderDot.DotTransparency)
        PlotHelpers.CreateFillBrush(Alpha, 1, BorderDot.DotFill, SolidBrush1)
        DotFillColor = New Pen(SolidBrush1, DotSize)

        HalfSize = BorderDot.DotSize / 2
        ' Lines (style 2) span the strip edge to edge, so they get no half-dot offset.
        If BorderDot.DotStyle = 2 Then HalfSize = 0

        ' With a frame shown, the dot area is inset by about half the frame line width, so the
        ' marks keep clear of the frame.
        If BorderDot.ShowFrame Then
            BorderDot.FrameWidth = BorderDot.Frame.Group(0).Style.Width
            FHTBarHalfWidth = (BorderDot.FrameWidth + 1 / 2) / 2
        Else
            BorderDot.FrameWidth = 0
            FHTBarHalfWidth = 0
        End If

        ' Each mark starts from the template fill. With DotColorSource 1 it is replaced for each
        ' point below.
        DotFill = AppHelpers.DeepClone(BorderDot.DotFill)

        With BorderDot

            Select Case BorderDot.VertHort

                Case 0

#Region "Dot Vertical Plotting Case"

                    ExtX1 = 0
                    ExtX2 = 0
                    ExtY1 = -Meta.ExtendYBottom
                    ExtY2 = Meta.ExtendYTop

                    '*    Initialize for vertical plotting first
                    If .ShowFill Then
                        PlotLayoutHelpers.FillPlotArea(.FillTransparency, .Fill, .LeftOrTop + ExtX1, .LeftOrTop + .Width + ExtX2, .Bound1 + ExtY1, .Bound2 + ExtY2, g)
                    End If

                    BorderDot.BottomEdge = BorderDot.Bound2
                    BorderDot.RightEdge = BorderDot.LeftOrTop + SpecialFunctions.Maximum(BorderDot.Width - 2 * BorderDot.Space, 1)
                    TractIdx = 0

                    ' FEdgeStart and FEdgeEnd bound the area the marks may use: the strip minus
                    ' the frame inset and Space on each side.
                    FEdgeStart = BorderDot.LeftOrTop + FHTBarHalfWidth + BorderDot.Space
                    FEdgeEnd = BorderDot.LeftOrTop + BorderDot.Width - FHTBarHalfWidth - BorderDot.Space + 1 ' Correct for BorderDot.Width and integer divide errors
                    ' FCenterSquare is the middle of the usable area, where style 1 centres its
                    ' dots.
                    FCenterSquare = (FEdgeStart + FEdgeEnd) / 2


                    Select Case BorderDot.DotStyle

                        Case 0

                            ' One dot's width is taken off the usable width, so a dot placed at
                            ' the far end of the last tract still ends inside FEdgeEnd. The width
                            ' is at least 1.
                            TractWidth = SpecialFunctions.Maximum(Abs(FEdgeEnd - FEdgeStart) - DotSize, 1)
                            For IDX = 1 To 5
                                ' The fractions are turned into pixel offsets once per call.
                                ' Example: TractWidth 10 makes tract 3 run from 4 to 6 pixels.
                                ' Slot 0 stays 0.
                                TractDeltas(IDX) = TractDeltas(IDX) * TractWidth
                                CurveDeltas(IDX) = CurveDeltas(IDX) * TractWidth
                            Next IDX


                        Case 1 'square case


                        Case 2 'line case

                    End Select


                    For IDX = 1 To BorderDot.N

                        If IDX Mod 5000 = 0 Then AppHelpers.ShowErrorInReport()

                        ' Larger values sit higher: XMin maps to Bound2 at the bottom and XMax to
                        ' Bound1.
                        DataPos = CInt(BorderDot.Bound2 - (X(SortNum(IDX)) - BorderDot.XMin) * FAxisLinear)

                        Select Case BorderDot.GroupType

                            Case 0

                                ' GroupId(IDX) belongs to the IDX-th smallest value, the same
                                ' point as X(SortNum(IDX)), so each dot gets its own group's
                                ' colour.
                                If BorderDot.DotColorSource = 1 Then
                                    'Color the dot by the parent group color
                                    DotFill = AppHelpers.DeepClone(Symbols.Group(GroupId(IDX)).Fill)
                                End If

                            ' Pooled data: every dot takes group 1's fill, as pooled border
                            ' histograms take group 1's colours.
                            Case 1
                                If BorderDot.DotColorSource = 1 Then
                                    'Color all dots by the first group
                                    DotFill = AppHelpers.DeepClone(Symbols.Group(1).Fill)
                                End If

                        End Select

                        '*      'Plot Dot Data Based on the Dot Style
                        Select Case BorderDot.DotStyle

                            Case 0

                                ' The tract advances once per point, whatever the point's group.
                                TractIdx = NextTract(TractIdx)
                                ' The offset is a value drawn by PlotMath.RandomBetween between
                                ' the tract's start and end pixels. Adding HalfSize to FEdgeStart
                                ' lets the dot's left side, half a size left of its centre in
                                ' DrawDotSymbol, start at about FEdgeStart.
                                ScatterPos = CInt((FEdgeStart + HalfSize) + PlotMath.RandomBetween(TractDeltas(TractIdx), CurveDeltas(TractIdx)))
                                ' DrawDotSymbol puts the dot's top half a size below the Y it is
                                ' given, so passing DataPos - DotSize centres the dot on DataPos.
                                ' Example: DotSize 4 and DataPos 350 give Y 346, a top at 348, and
                                ' a dot from 348 to 352.
                                DrawDotSymbol(ScatterPos, DataPos - DotSize, DotSize, Alpha, DotFill, g)

                            Case 1

                                DrawDotSymbol(FCenterSquare, DataPos - DotSize, DotSize, Alpha, DotFill, g)

                            Case 2

                                ' Style 2 draws a line DotSize wide across the usable width at the
                                ' value's height.
                                PlotHelpers2.DrawBoundedLine(FEdgeStart, DataPos, FEdgeEnd, DataPos, DotSize, Alpha, DotFill, g)


                        End Select


                    Next IDX

                    If BorderDot.ShowFrame Then

                        BorderDot.FrameWidth = BorderDot.Frame.Group(0).Style.Width
                        ' The frame outlines the whole strip, including the Y extensions.
                        PlotLayoutHelpers.DrawRectangleOutline(BorderDot.Frame.Group(0).Transparency, BorderDot.Frame, BorderDot.LeftOrTop + ExtX1, BorderDot.LeftOrTop + BorderDot.Width + ExtX2, BorderDot.Bound1 + ExtY1, BorderDot.Bound2 + ExtY2, g)

                    End If

#End Region

                Case 1

#Region "Dot Horizontal Plot Case"


                    ' The horizontal case swaps the axes. The extensions are now along X, and the
                    ' strip runs down from LeftOrTop for Width pixels.
                    ExtX1 = -Meta.ExtendXLeft
                    ExtX2 = Meta.ExtendXRight
                    ExtY1 = 0
                    ExtY2 = 0

                    If .ShowFill Then
                        PlotLayoutHelpers.FillPlotArea(.FillTransparency, .Fill, .Bound1 + ExtX1, .Bound2 + ExtX2, .LeftOrTop + ExtY1, .LeftOrTop + .Width + ExtY2, g)

                    End If

                    '"*   Initialize for horizontal plotting first
                    FEdgeEnd = BorderDot.LeftOrTop + BorderDot.Width - FHTBarHalfWidth - BorderDot.Space - 1 + HalfSize
                    FEdgeStart = BorderDot.LeftOrTop + FHTBarHalfWidth + BorderDot.Space - HalfSize
                    ' With the half-size shift in DrawDotSymbol, this top position centres the dot
                    ' on the strip's middle: top = LeftOrTop + Width/2 - DotSize + DotSize/2.
                    FCenterSquare = BorderDot.LeftOrTop + (BorderDot.Width) / 2 - DotSize
                    TractIdx = 0

                    Select Case BorderDot.DotStyle

                        Case 0

                            ' The usable height for scattered dots is the strip width minus both
                            ' insets and one dot, and at least 1.
                            TractWidth = SpecialFunctions.Maximum(Abs(BorderDot.Width - 2 * (FHTBarHalfWidth + BorderDot.Space) - DotSize), 1)
                            For IDX = 1 To 5
                                TractDeltas(IDX) = TractDeltas(IDX) * TractWidth
                                CurveDeltas(IDX) = CurveDeltas(IDX) * TractWidth
                            Next IDX

                        Case 1

                        Case 2

                    End Select

                    For IDX = 1 To BorderDot.N

                        If IDX Mod 5000 = 0 Then AppHelpers.ShowErrorInReport()
                        ' Values increase to the right from Bound1, at XMin.
                        DataPos = CInt(BorderDot.Bound1 + (X(SortNum(IDX)) - BorderDot.XMin) * FAxisLinear)

                        Select Case BorderDot.GroupType

                            Case 0
                                If BorderDot.DotColorSource = 1 Then
                                    'Color the dot by the parent group color
                                    DotFill = AppHelpers.DeepClone(Symbols.Group(GroupId(IDX)).Fill)
                                End If

                            Case 1

                                If BorderDot.DotColorSource = 1 Then
                                    DotFill = AppHelpers.DeepClone(Symbols.Group(1).Fill)
                                End If

                        End Select

                        Select Case BorderDot.DotStyle

                            Case 0

                                TractIdx = NextTract(TractIdx)
                                ScatterPos = CInt(FEdgeStart + PlotMath.RandomBetween(TractDeltas(TractIdx), CurveDeltas(TractIdx)))
                                ' Here DataPos is the dot's centre X and ScatterPos its Y.
                                DrawDotSymbol(DataPos, ScatterPos, DotSize, Alpha, DotFill, g)

                            Case 1
                                DrawDotSymbol(DataPos, FCenterSquare, DotSize, Alpha, DotFill, g)

                            Case 2

                                ' The line spans the usable height at the value's X position.
                                Call PlotHelpers2.DrawBoundedLine(DataPos, FEdgeEnd, DataPos, FEdgeStart, DotSize, Alpha, DotFill, g)

                        End Select

                    Next IDX

                    If BorderDot.ShowFrame Then

                        PlotLayoutHelpers.DrawRectangleOutline(BorderDot.Frame.Group(0).Transparency, BorderDot.Frame, BorderDot.Bound1 + ExtX1, BorderDot.Bound2 + ExtX2, BorderDot.LeftOrTop + ExtY1, BorderDot.LeftOrTop + BorderDot.Width + ExtY2, g)

                    End If

#End Region

            End Select

        End With
    End Sub

    ''' <summary>
    ''' Computes a five-number summary per group (or one for the pooled data) and draws a box from
    ''' Q25 to Q75. Whiskers run to the adjacent values and end in caps, and a line marks the
    ''' median. Optional markers show outliers and severe outliers. Boxes are laid side by side
    ''' FDelta pixels apart across the strip, in group order. The vertical and horizontal cases
    ''' differ only in which screen axis carries the values.
    ''' </summary>
    Public Sub DrawBoxPlot(ByVal BorderBox As BorderBoxPlotType, ByVal Meta As MetaType, ByVal X As Double(), ByVal SortNum As Integer(), ByVal GroupId As Integer(), ByVal Symbols As SymbolGroupsStructure, ByRef g As Graphics)

        Dim ExtX1 As Object = Nothing
        Dim ExtX2 As Object = Nothing
        Dim ExtY1 As Object = Nothing
        Dim ExtY2 As Object = Nothing
        Dim FrameLeft As Integer = 0
        Dim FrameRight As Integer = 0
        Dim FrameTop As Integer = 0
        Dim FrameBottom As Integer = 0
        Dim FenceSymbols As SymbolGroupsStructure
        Dim MedianSymbols As SymbolGroupsStructure

        Dim GrCnt As Integer
        Dim Grp As Integer
        Dim I As Integer
        Dim TTk1 As Double
        Dim ystep As Double
        Dim FDelta As Integer
        Dim BaseLine As Integer
        Dim Left1 As Integer
        Dim Right1 As Integer
        Dim FenceStart As Integer
        Dim FenceEnd As Integer
        Dim BoxMid As Integer
        Dim PosQ75 As Integer
        Dim PosQ25 As Integer
        Dim PosQ50 As Integer
        Dim PosUpper As Integer
        Dim PosLower As Integer
        Dim FillTemp As FillStructure
        Dim LineTemp As LineGroupsStructure
        Dim Alpha As Integer
        Dim DotColor As Color
        Dim SolidBrush1 As Brush
        Dim DotSize As Integer
        Dim HalfDot As Integer
        Dim DotPos As Integer
        Dim DataPos As Integer

        ' Quartiles need at least two points; with fewer, nothing is drawn, not even the panel.
        If BorderBox.N < 2 Then Exit Sub

        ' GroupType 0 gives one box per group, in slots 1..NumGroups. GroupType 1 pools all points
        ' into slot 0. ComputeFiveNumberSummary reads GroupStart and NumGroupsActive from this
        ' record to know which slots to fill.
        Select Case BorderBox.GroupType

            Case 0
                BorderBox.NumGroupsActive = BorderBox.NumGroups
                BorderBox.GroupStart = 1
            Case 1
                BorderBox.NumGroupsActive = 0
                BorderBox.GroupStart = 0
        End Select


        ' Slot 0 is unused when groups are drawn separately.
        Dim FiveNumSum(BorderBox.NumGroupsActive) As FiveNumberSummaryType

        For GrCnt = BorderBox.GroupStart To BorderBox.NumGroupsActive
            ' ComputeFiveNumberSummary reads Percentile, InnerFence and OuterFence from each slot,
            ' so they must be set before the call. Example with the default multipliers 1.5 and 3:
            ' Q25 2 and Q75 6 give IQR 4, an inner upper fence of about 12 and an UpperSevere of
            ' about 18.
            FiveNumSum(GrCnt).Percentile = 1
            FiveNumSum(GrCnt).InnerFence = BorderBox.MultInnerFence
            FiveNumSum(GrCnt).OuterFence = BorderBox.MultOuterFence
        Next GrCnt

        Call ComputeFiveNumberSummary(BorderBox, X, SortNum, GroupId, FiveNumSum)


        '*    Perform initial scaling
        TTk1 = Math.Abs(BorderBox.XMax - BorderBox.XMin)
        ' A zero data range would make the scale infinite, so it is set to 1.
        If TTk1 <= 0 Then
            TTk1 = 1
        End If

        Select Case BorderBox.VertHort

            Case 0 'VERTICAL PLOT CASE
                BorderBox.TopEdge = BorderBox.Bound1
                BorderBox.BottomEdge = BorderBox.Bound2
                BorderBox.LeftEdge = BorderBox.BoxLeftOrTop
                BorderBox.RightEdge = BorderBox.BoxLeftOrTop + SpecialFunctions.Maximum(BorderBox.BoxWidth, 1)

                ExtX1 = 0
                ExtX2 = 0
                ExtY1 = -Meta.ExtendYBottom
                ExtY2 = Meta.ExtendYTop
                ' The box spans Left1..Right1. The whisker caps run from 5% to 95% of its width,
                ' and the whisker stem runs down BoxMid. Example: BoxLeftOrTop 100 and BoxWidth 18
                ' give caps from 101 to 117 and the stem at 109.
                Left1 = BorderBox.BoxLeftOrTop
                Right1 = BorderBox.BoxLeftOrTop + BorderBox.BoxWidth
                FenceStart = CInt(BorderBox.BoxLeftOrTop + BorderBox.BoxWidth * 0.05)
                FenceEnd = CInt(BorderBox.BoxLeftOrTop + BorderBox.BoxWidth * 0.95)
                BoxMid = CInt(BorderBox.BoxLeftOrTop + BorderBox.BoxWidth / 2)

                ' Pixels per data unit along the value axis.
                ystep = Abs(BorderBox.Bound1 - BorderBox.Bound2) / TTk1
                BorderBox.FrameWidth = BorderBox.BoxFrame.Group(0).Style.Width

                BaseLine = BorderBox.BottomEdge
                ' FDelta is the step from one box to the next. Example: width 18, MarginBetween 10
                ' and a frame 1 pixel wide give a 29-pixel step.
                FDelta = BorderBox.BoxWidth + BorderBox.MarginBetween + BorderBox.FrameWidth

                ' The panel fill and outer frame use the frame extent across the strip, which can
                ' be wider than the boxes.
                FrameLeft = BorderBox.FrameLeftOrTop
                FrameRight = BorderBox.FrameRightOrBottom
                FrameTop = BorderBox.TopEdge
                FrameBottom = BorderBox.BottomEdge

                If BorderBox.ShowPlotFill Then PlotLayoutHelpers.FillPlotArea(BorderBox.PlotFillTransparency, BorderBox.PlotFill, FrameLeft + ExtX1, FrameRight + ExtX2, FrameTop + ExtY1, FrameBottom + ExtY2, g)

                For GrCnt = BorderBox.GroupStart To BorderBox.NumGroupsActive

                    ' Grp picks the colour group. The pooled box takes group 1's colours.
                    Grp = GrCnt
                    If BorderBox.GroupType = 1 Then Grp = 1

                    ' Larger values sit higher: BaseLine is the bottom edge, at XMin.
                    PosQ75 = CInt(BaseLine - (FiveNumSum(GrCnt).Q75 - BorderBox.XMin) * ystep)
                    PosQ25 = CInt(BaseLine - (FiveNumSum(GrCnt).Q25 - BorderBox.XMin) * ystep)
                    PosQ50 = CInt(BaseLine - (FiveNumSum(GrCnt).Q50 - BorderBox.XMin) * ystep)
                    PosUpper = CInt(BaseLine - (FiveNumSum(GrCnt).UpperAdjacent - BorderBox.XMin) * ystep)
                    PosLower = CInt(BaseLine - (FiveNumSum(GrCnt).LowerAdjacent - BorderBox.XMin) * ystep)

                    ' The shift happens before the empty-group check below, so every box after the
                    ' first moves one FDelta further across, whether or not it is drawn.
                    If GrCnt > BorderBox.GroupStart Then
                        Left1 = Left1 + FDelta
                        FenceStart = FenceStart + FDelta
                        Right1 = Right1 + FDelta
                        FenceEnd = FenceEnd + FDelta
                        BoxMid = BoxMid + FDelta
                    End If
                    ' A group with no points in the plot keeps its place empty (its summary reads slot 0).
                    If BorderBox.GroupType = 0 AndAlso Array.IndexOf(GroupId, GrCnt, 1, BorderBox.N) < 0 Then Continue For

                    '"*        Plot BOX BAR

                    If BorderBox.ShowBoxFill Then


                        ' The filled box spans the quartiles, from PosQ75 at the top to PosQ25 at
                        ' the bottom.
                        Select Case BorderBox.BoxFillColorSource

                            Case 0
                                'Use the fill color from the BoxFill template

                                PlotLayoutHelpers.FillPlotArea(BorderBox.BoxFillTransparency, BorderBox.BoxFill, Left1, Right1, PosQ75, PosQ25, g)


                            Case 1

                                'Uses the group color for the box fill
                                FillTemp = AppHelpers.DeepClone(Symbols.Group(Grp).Fill)

                                PlotLayoutHelpers.FillPlotArea(BorderBox.BoxFillTransparency, FillTemp, Left1, Right1, PosQ75, PosQ25, g)


                        End Select
                    End If


                    If BorderBox.ShowFence Then

                        Select Case BorderBox.FenceColorSource

                            Case 0
                                ' The whisker stems join the box ends to the adjacent values, and
                                ' the two caps cross the stems at PosUpper and PosLower.
                                PlotHelpers2.DrawLineSegment(5, BoxMid, PosQ75, BoxMid, PosUpper, BorderBox.Fence, FenceSymbols, g)
                                PlotHelpers2.DrawLineSegment(5, BoxMid, PosQ25, BoxMid, PosLower, BorderBox.Fence, FenceSymbols, g)
                                PlotHelpers2.DrawLineSegment(3, FenceStart, PosUpper, FenceEnd, PosUpper, BorderBox.Fence, FenceSymbols, g)
                                PlotHelpers2.DrawLineSegment(3, FenceStart, PosLower, FenceEnd, PosLower, BorderBox.Fence, FenceSymbols, g)

                            Case 1

                                LineTemp = AppHelpers.DeepClone(BorderBox.Fence)
                                LineTemp.Group(0).Fill = AppHelpers.DeepClone(Symbols.Group(Grp).Fill)

                                PlotHelpers2.DrawLineSegment(5, BoxMid, PosQ75, BoxMid, PosUpper, LineTemp, FenceSymbols, g)
                                PlotHelpers2.DrawLineSegment(5, BoxMid, PosQ25, BoxMid, PosLower, LineTemp, FenceSymbols, g)
                                PlotHelpers2.DrawLineSegment(3, FenceStart, PosUpper, FenceEnd, PosUpper, LineTemp, FenceSymbols, g)
                                PlotHelpers2.DrawLineSegment(3, FenceStart, PosLower, FenceEnd, PosLower, LineTemp, FenceSymbols, g)

                        End Select


                    End If

                    If BorderBox.ShowMedian Then

                        Select Case BorderBox.MedianColorSource

                            Case 0

                                ' The median line spans the full box width.
                                PlotHelpers2.DrawLineSegment(3, Left1, PosQ50, Right1, PosQ50, BorderBox.Median, MedianSymbols, g)

                            Case 1

                                LineTemp = AppHelpers.DeepClone(BorderBox.Median)
                                LineTemp.Group(0).Fill = AppHelpers.DeepClone(Symbols.Group(Grp).Fill)

                                PlotHelpers2.DrawLineSegment(3, Left1, PosQ50, Right1, PosQ50, LineTemp, MedianSymbols, g)

                        End Select
                    End If


                    If BorderBox.ShowBoxFrame Then

                        BorderBox.FrameWidth = BorderBox.BoxFrame.Group(0).Style.Width
                        Select Case BorderBox.BoxFrameColorSource

                            Case 0

                                PlotLayoutHelpers.DrawRectangleOutline(BorderBox.BoxFrame.Group(0).Transparency, BorderBox.BoxFrame, Left1, Right1, PosQ75, PosQ25, g)

                            Case 1

                                LineTemp = AppHelpers.DeepClone(BorderBox.BoxFrame)
                                LineTemp.Group(0).Fill = AppHelpers.DeepClone(Symbols.Group(Grp).Fill)

                                PlotLayoutHelpers.DrawRectangleOutline(BorderBox.BoxFrame.Group(0).Transparency, LineTemp, Left1, Right1, PosQ75, PosQ25, g)


                        End Select

                    End If

                    If BorderBox.ShowOutliers Then

                        ' Ordinary outliers are drawn with their own colour, size and
                        ' transparency. A size of 0 is drawn as 1.
                        Alpha = AxisTextDrawing.TransparencyToAlpha(BorderBox.OutTransparency)
                        DotColor = Color.FromArgb(Alpha, Color.FromArgb(BorderBox.OutColor))
                        SolidBrush1 = New SolidBrush(DotColor)

                        If BorderBox.OutSize = 0 Then
                            DotSize = 1
                        Else
                            DotSize = BorderBox.OutSize
                        End If

                        HalfDot = CInt(DotSize / 2)
                        ' Offsetting by half a dot centres the marker on the whisker stem. DataPos
                        ' below is offset by the same amount along the value axis.
                        DotPos = BoxMid - HalfDot

                        ' GroupId(I) and X(SortNum(I)) both refer to the I-th smallest value. This
                        ' loop therefore walks the group (every point for the pooled box, slot 0)
                        ' from its largest value downward, past the severe outliers, and stops at
                        ' the first group member at or below the adjacent value.
                        For I = BorderBox.N To 1 Step -1
                            If GroupId(I) = GrCnt Or GrCnt = 0 Then

                                ' Only values strictly between UpperAdjacent and UpperSevere are
                                ' drawn here. Values at or past UpperSevere are skipped without
                                ' ending the loop, and are left to the severe pass.
                                If (X(SortNum(I)) > FiveNumSum(GrCnt).UpperAdjacent) And (X(SortNum(I)) < FiveNumSum(GrCnt).UpperSevere) Then

                                    DataPos = CInt((BaseLine - HalfDot) - (X(SortNum(I)) - BorderBox.XMin) * ystep)
                                    Call PlotHelpers2.FillMarker(DotPos, DataPos, DotSize, SolidBrush1, g)

                                ElseIf X(SortNum(I)) <= FiveNumSum(GrCnt).UpperAdjacent Then

                                    Exit For

                                End If
                            End If

                        Next I

                        'Plot Points below lower fence

                        For I = 1 To BorderBox.N

                            If GroupId(I) = GrCnt Or GrCnt = 0 Then

                                ' Going up from the smallest value, points between LowerSevere and
                                ' LowerAdjacent are drawn. The first group member at or above
                                ' LowerAdjacent ends the loop, since all later ones are larger.
                                If (X(SortNum(I)) < FiveNumSum(GrCnt).LowerAdjacent) And (X(SortNum(I)) > FiveNumSum(GrCnt).LowerSevere) Then
                                    DataPos = CInt((BaseLine - HalfDot) - (X(SortNum(I)) - BorderBox.XMin) * ystep)
                                    Call PlotHelpers2.FillMarker(DotPos, DataPos, DotSize, SolidBrush1, g)

                                ElseIf X(SortNum(I)) >= FiveNumSum(GrCnt).LowerAdjacent Then
                                    Exit For

                                End If
                            End If

                        Next I

                    End If
                    ' Severe outliers are values at or beyond the outer fences, outside the box: an
                    ' interquartile range of 0 puts the fences on the quartiles.
                    If BorderBox.ShowOutliersSev Then

                        'Set color of outliers

                        Alpha = AxisTextDrawing.TransparencyToAlpha(BorderBox.OutTransparencySev)
                        DotColor = Color.FromArgb(Alpha, Color.FromArgb(BorderBox.OutColorSev))
                        SolidBrush1 = New SolidBrush(DotColor)

                        If BorderBox.OutSizeSev = 0 Then
                            DotSize = 1
                        Else
                            DotSize = BorderBox.OutSizeSev
                        End If

                        HalfDot = CInt(DotSize / 2)
                        DotPos = BoxMid - HalfDot

                        For I = BorderBox.N To 1 Step -1

                            If GroupId(I) = GrCnt Or GrCnt = 0 Then


                                ' Going down from the largest value, the first group member below
                                ' UpperSevere, or at or below Q75, ends the loop. Example: with
                                ' UpperSevere 18, the values 25, 19 and 17 draw 25 and 19 and stop
                                ' at 17.
                                If X(SortNum(I)) >= FiveNumSum(GrCnt).UpperSevere And X(SortNum(I)) > FiveNumSum(GrCnt).Q75 Then


                                    DataPos = CInt((BaseLine - HalfDot) - (X(SortNum(I)) - BorderBox.XMin) * ystep)

                                    Call PlotHelpers2.FillMarker(DotPos, DataPos, DotSize, SolidBrush1, g)

                                Else

                                    Exit For
                                End If
                            End If

                        Next I


                        For I = 1 To BorderBox.N


                            If GroupId(I) = GrCnt Or GrCnt = 0 Then

                                ' Mirror of the upper severe pass: going up from the smallest
                                ' value, members at or below LowerSevere and below Q25 are drawn
                                ' until the first one that fails the test.
                                If X(SortNum(I)) <= FiveNumSum(GrCnt).LowerSevere And X(SortNum(I)) < FiveNumSum(GrCnt).Q25 Then

                                    DataPos = CInt((BaseLine - HalfDot) - (X(SortNum(I)) - BorderBox.XMin) * ystep)

                                    Call PlotHelpers2.FillMarker(DotPos, DataPos, DotSize, SolidBrush1, g)

                                Else

                                    Exit For

                                End If
                            End If


                        Next I

                    End If
                Next GrCnt


                '*ADJUST PROCEDURE FOR HORIZONTAL AXIS

            Case 1

                ' The horizontal case swaps the axes. Values run right from Bound1, and the boxes
                ' are stacked down the strip from BoxLeftOrTop.
                BorderBox.LeftEdge = BorderBox.Bound1
                BorderBox.RightEdge = BorderBox.Bound2
                BorderBox.TopEdge = BorderBox.BoxLeftOrTop
                BorderBox.BottomEdge = BorderBox.BoxLeftOrTop + SpecialFunctions.Maximum(BorderBox.BoxWidth, 1)

                ExtX1 = -Meta.ExtendXLeft
                ExtX2 = Meta.ExtendXRight
                ExtY1 = 0
                ExtY2 = 0

                Left1 = BorderBox.BoxLeftOrTop
                Right1 = BorderBox.BoxLeftOrTop + BorderBox.BoxWidth

                FenceStart = CInt(BorderBox.BoxLeftOrTop + BorderBox.BoxWidth * 0.05)
                FenceEnd = CInt(BorderBox.BoxLeftOrTop + BorderBox.BoxWidth * 0.95)
                BoxMid = CInt((Left1 + Right1) / 2)

                ystep = Abs(BorderBox.Bound1 - BorderBox.Bound2) / TTk1

                BorderBox.FrameWidth = BorderBox.BoxFrame.Group(0).Style.Width

                ' BaseLine is now the left edge, so positions grow rightward with the value.
                BaseLine = BorderBox.LeftEdge
                FDelta = BorderBox.BoxWidth + BorderBox.MarginBetween + BorderBox.FrameWidth

                ' The panel runs the full value axis horizontally and spans the frame extent down
                ' the strip.
                FrameLeft = BorderBox.LeftEdge
                FrameRight = BorderBox.RightEdge
                FrameTop = BorderBox.FrameLeftOrTop
                FrameBottom = BorderBox.FrameRightOrBottom

                If BorderBox.ShowPlotFill Then PlotLayoutHelpers.FillPlotArea(BorderBox.PlotFillTransparency, _
                   BorderBox.PlotFill, FrameLeft + ExtX1, FrameRight + ExtX2, FrameTop + ExtY1, FrameBottom + ExtY2, g)

                For GrCnt = BorderBox.GroupStart To BorderBox.NumGroupsActive
                    Grp = GrCnt

                    If BorderBox.GroupType = 1 Then Grp = 1

                    PosQ75 = CInt(BaseLine + (FiveNumSum(GrCnt).Q75 - BorderBox.XMin) * ystep)
                    PosQ25 = CInt(BaseLine + (FiveNumSum(GrCnt).Q25 - BorderBox.XMin) * ystep)
                    PosQ50 = CInt(BaseLine + (FiveNumSum(GrCnt).Q50 - BorderBox.XMin) * ystep)
                    PosUpper = CInt(BaseLine + (FiveNumSum(GrCnt).UpperAdjacent - BorderBox.XMin) * ystep)
                    PosLower = CInt(BaseLine + (FiveNumSum(GrCnt).LowerAdjacent - BorderBox.XMin) * ystep)

                    If GrCnt > BorderBox.GroupStart Then
                        Left1 = Left1 + FDelta
                        FenceStart = FenceStart + FDelta
                        Right1 = Right1 + FDelta
                        FenceEnd = FenceEnd + FDelta
                        BoxMid = BoxMid + FDelta
                    End If
                    ' A group with no points in the plot keeps its place empty (its summary reads slot 0).
                    If BorderBox.GroupType = 0 AndAlso Array.IndexOf(GroupId, GrCnt, 1, BorderBox.N) < 0 Then Continue For

                    '*        Plot BOX BAR

                    If BorderBox.ShowBoxFill Then


                        Select Case BorderBox.BoxFillColorSource

                            Case 0
                                ' The fill's left and right are the quartile pixels, and its top
                                ' and bottom are Left1 and Right1, which in this case are
                                ' positions down the strip.
                                PlotLayoutHelpers.FillPlotArea(BorderBox.BoxFillTransparency, BorderBox.BoxFill, PosQ75, PosQ25, Left1, Right1, g)


                            Case 1

                                FillTemp = AppHelpers.DeepClone(Symbols.Group(Grp).Fill)

                                PlotLayoutHelpers.FillPlotArea(BorderBox.BoxFillTransparency, FillTemp, PosQ75, PosQ25, Left1, Right1, g)


                        End Select

                    End If


                    If BorderBox.ShowFence Then

                        Select Case BorderBox.FenceColorSource

                            Case 0
                                ' The whiskers are transposed: the stems run along BoxMid
                                ' horizontally, and the caps are vertical at PosUpper and
                                ' PosLower.
                                PlotHelpers2.DrawLineSegment(5, PosQ75, BoxMid, PosUpper, BoxMid, BorderBox.Fence, FenceSymbols, g)
                                PlotHelpers2.DrawLineSegment(5, PosQ25, BoxMid, PosLower, BoxMid, BorderBox.Fence, FenceSymbols, g)
                                PlotHelpers2.DrawLineSegment(3, PosUpper, FenceStart, PosUpper, FenceEnd, BorderBox.Fence, FenceSymbols, g)
                                PlotHelpers2.DrawLineSegment(3, PosLower, FenceStart, PosLower, FenceEnd, BorderBox.Fence, FenceSymbols, g)

                            Case 1

                                LineTemp = AppHelpers.DeepClone(BorderBox.Fence)
                                LineTemp.Group(0).Fill = AppHelpers.DeepClone(Symbols.Group(Grp).Fill)

                                PlotHelpers2.DrawLineSegment(5, PosQ75, BoxMid, PosUpper, BoxMid, LineTemp, FenceSymbols, g)
                                PlotHelpers2.DrawLineSegment(5, PosQ25, BoxMid, PosLower, BoxMid, LineTemp, FenceSymbols, g)
                                PlotHelpers2.DrawLineSegment(3, PosUpper, FenceStart, PosUpper, FenceEnd, LineTemp, FenceSymbols, g)
                                PlotHelpers2.DrawLineSegment(3, PosLower, FenceStart, PosLower, FenceEnd, LineTemp, FenceSymbols, g)

                        End Select


                    End If

                    If BorderBox.ShowMedian Then

                        Select Case BorderBox.MedianColorSource

                            Case 0

                                PlotHelpers2.DrawLineSegment(3, PosQ50, Left1, PosQ50, Right1, BorderBox.Median, MedianSymbols, g)

                            Case 1

                                LineTemp = AppHelpers.DeepClone(BorderBox.Median)
                                LineTemp.Group(0).Fill = AppHelpers.DeepClone(Symbols.Group(Grp).Fill)

                                PlotHelpers2.DrawLineSegment(3, PosQ50, Left1, PosQ50, Right1, LineTemp, MedianSymbols, g)

                        End Select

                    End If

                    If BorderBox.ShowBoxFrame Then


                        BorderBox.FrameWidth = BorderBox.BoxFrame.Group(0).Style.Width

                        Select Case BorderBox.BoxFrameColorSource

                            Case 0

                                PlotLayoutHelpers.DrawRectangleOutline(BorderBox.BoxFrame.Group(0).Transparency, BorderBox.BoxFrame, PosQ75, PosQ25, Left1, Right1, g)


                            Case 1

                                LineTemp = AppHelpers.DeepClone(BorderBox.BoxFrame)
                                LineTemp.Group(0).Fill = AppHelpers.DeepClone(Symbols.Group(Grp).Fill)

                                PlotLayoutHelpers.DrawRectangleOutline(BorderBox.BoxFrame.Group(0).Transparency, LineTemp, PosQ75, PosQ25, Left1, Right1, g)

                        End Select
                    End If


                    If BorderBox.ShowOutliers Then


                        Alpha = AxisTextDrawing.TransparencyToAlpha(BorderBox.OutTransparency)
                        DotColor = Color.FromArgb(Alpha, Color.FromArgb(BorderBox.OutColor))
                        SolidBrush1 = New SolidBrush(DotColor)


                        If BorderBox.OutSize = 0 Then
                            DotSize = 1
                        Else
                            DotSize = BorderBox.OutSize
                        End If

                        HalfDot = CInt(DotSize / 2)
                        DotPos = BoxMid - HalfDot

                        For I = BorderBox.N To 1 Step -1

                            If GroupId(I) = GrCnt Or GrCnt = 0 Then

                                If (X(SortNum(I)) > FiveNumSum(GrCnt).UpperAdjacent) And (X(SortNum(I)) < FiveNumSum(GrCnt).UpperSevere) Then

                                    DataPos = CInt((BaseLine - HalfDot) + (X(SortNum(I)) - BorderBox.XMin) * ystep)
                                    ' The marker's X is the value position and its Y is centred on
                                    ' the stem.
                                    Call PlotHelpers2.FillMarker(DataPos, DotPos, DotSize, SolidBrush1, g)

                                ElseIf X(SortNum(I)) <= FiveNumSum(GrCnt).UpperAdjacent Then
                                    Exit For

                                End If

                            End If

                        Next I

                        'Plot Points below lower fence

                        For I = 1 To BorderBox.N


                            If GroupId(I) = GrCnt Or GrCnt = 0 Then

                                If (X(SortNum(I)) < FiveNumSum(GrCnt).LowerAdjacent) And (X(SortNum(I)) > FiveNumSum(GrCnt).LowerSevere) Then

                                    DataPos = CInt((BaseLine - HalfDot) + (X(SortNum(I)) - BorderBox.XMin) * ystep)
                                    Call PlotHelpers2.FillMarker(DataPos, DotPos, DotSize, SolidBrush1, g)

                                ElseIf X(SortNum(I)) >= FiveNumSum(GrCnt).LowerAdjacent Then
                                    Exit For
                                End If
                            End If

                        Next I

                    End If


                    If BorderBox.ShowOutliersSev Then


                        Alpha = AxisTextDrawing.TransparencyToAlpha(BorderBox.OutTransparencySev)
                        DotColor = Color.FromArgb(Alpha, Color.FromArgb(BorderBox.OutColorSev))
                        SolidBrush1 = New SolidBrush(DotColor)

                        If BorderBox.OutSizeSev = 0 Then
                            DotSize = 1
                        Else
                            DotSize = BorderBox.OutSizeSev
                        End If

                        HalfDot = CInt(DotSize / 2)
                        DotPos = BoxMid - HalfDot

                        For I = BorderBox.N To 1 Step -1

                            If GroupId(I) = GrCnt Or GrCnt = 0 Then

                                ' The same early stop as the vertical severe pass, going down from
                                ' the largest value.
                                If X(SortNum(I)) >= FiveNumSum(GrCnt).UpperSevere And X(SortNum(I)) > FiveNumSum(GrCnt).Q75 Then

                                    DataPos = CInt((BaseLine - HalfDot) + (X(SortNum(I)) - BorderBox.XMin) * ystep)
                                    Call PlotHelpers2.FillMarker(DataPos, DotPos, DotSize, SolidBrush1, g)

                                Else
                                    Exit For
                                End If
                            End If

                        Next I


                        For I = 1 To BorderBox.N

                            If GroupId(I) = GrCnt Or GrCnt = 0 Then
                                If X(SortNum(I)) <= FiveNumSum(GrCnt).LowerSevere And X(SortNum(I)) < FiveNumSum(GrCnt).Q25 Then
                                    DataPos = CInt((BaseLine - HalfDot) + (X(SortNum(I)) - BorderBox.XMin) * ystep)

                                    Call PlotHelpers2.FillMarker(DataPos, DotPos, DotSize, SolidBrush1, g)

                                Else
                                    Exit For
                                End If
                            End If

                        Next I

                    End If


                Next GrCnt


        End Select

        ' The outer frame is drawn last, over the panel, with the frame bounds of whichever
        ' orientation ran.
        If BorderBox.ShowPlotFrame Then
            PlotLayoutHelpers.DrawRectangleOutline(BorderBox.PlotFrame.Group(0).Transparency, BorderBox.PlotFrame, FrameLeft + ExtX1, FrameRight + ExtX2, FrameTop + ExtY1, FrameBottom + ExtY2, g)
        End If

    End Sub

    ''' <summary>
    ''' Returns the frame-side code for stacked histogram bars. For vertical strips it is 1 when
    ''' Faces equals Position (base on the left) and 0 otherwise. For horizontal strips it is 3 when
    ''' they are equal (base at the top) and 2 otherwise. Any other input leaves the code at 0.
    ''' </summary>
    Public Function GetFrameSide(ByVal VertHort As Integer, ByVal Position As Integer, ByVal Faces As Integer) As Integer

        Dim LineStyle As Integer

        Select Case VertHort

            Case 0
                Select Case Position
                    Case 0
                        Select Case Faces
                            Case 0
                                LineStyle = 1
                            Case 1
                                LineStyle = 0
                        End Select

                    Case 1
                        Select Case Faces
                            Case 0
                                LineStyle = 0
                            Case 1
                                LineStyle = 1
                        End Select
                End Select

            Case 1
                Select Case Position
                    Case 0
                        Select Case Faces
                            Case 0
                                LineStyle = 3
                            Case 1
                                LineStyle = 2
                        End Select

                    Case 1
                        Select Case Faces
                            Case 0
                                LineStyle = 2
                            Case 1
                                LineStyle = 3
                        End Select
                End Select

        End Select

        Return LineStyle
    End Function

    ''' <summary>
    ''' Fills one dot whose left side is half a diameter left of XPos and whose top is half a
    ''' diameter below YPos. The fill's bounds are set to the dot's box before the brush is made, so
    ''' a gradient is laid over the dot itself.
    ''' </summary>
    Public Sub DrawDotSymbol(ByVal XPos As Integer, ByVal YPos As Integer, ByVal DotDiameter As Integer, ByVal Alpha As Integer, ByVal Fill As FillStructure, ByRef g As Graphics)

        Dim DotFill As FillStructure
        Dim UseGradient As Integer
        Dim DotSize As Single
        Dim DotBrush As Brush
        Dim OldMode As Integer
        Dim DotLeft As Single
        Dim DotTop As Single

        DotFill = AppHelpers.DeepClone(Fill)
        DotBrush = New SolidBrush(Color.Black)
        ' The fill is a private copy, so changing its bounds and colour-bar flag here does not
        ' change the caller's fill.
        DotFill.IsColorBar = False

        DotSize = DotDiameter
        ' Diameters of 0 or less are drawn 1 pixel wide.
        If DotSize <= 0 Then DotSize = 1

        DotLeft = XPos - DotSize / 2
        DotTop = YPos + DotSize / 2

        DotFill.Bounds.Height = DotSize
        DotFill.Bounds.Width = DotSize
        DotFill.Bounds.X = DotLeft
        DotFill.Bounds.Y = DotTop

        UseGradient = 1
        ' The gradient flag is turned off only for the one brush type and gradient type
        ' combination tested here.
        If DotFill.BrushType = 2 AndAlso DotFill.GradientType = 7 Then UseGradient = 0

        PlotHelpers.CreateFillBrush(Alpha, UseGradient, DotFill, DotBrush)

        ' The graphics smoothing mode is saved here and restored after the fill, so the caller's
        ' drawing mode is unchanged.
        OldMode = g.SmoothingMode
        ' Dots over 2 pixels are anti-aliased ellipses. Smaller ones are unsmoothed squares of the
        ' same size.
        If DotDiameter > 2 Then
            g.SmoothingMode = SmoothingMode.AntiAlias
            g.FillEllipse(DotBrush, DotLeft, DotTop, DotSize, DotSize)
        Else
            g.SmoothingMode = SmoothingMode.None
            g.FillRectangle(DotBrush, DotLeft, DotTop, DotSize, DotSize)
        End If
        g.SmoothingMode = OldMode

    End Sub

    ''' <summary>
    ''' Appends a point to Polygon unless it equals the last point kept. NumPts is the index of the
    ''' last point, -1 when the polygon is empty. The caller must size Polygon for the most points
    ''' it can add; the histogram outlines add at most 3 × NumBins + 1 into 4 × NumBins + 1 slots.
    ''' </summary>
    Public Sub AddPolygonPoint(ByRef NumPts As Integer, ByVal XPos As Integer, ByVal YPos As Integer, ByRef Polygon() As Point)

        Dim SamePoint As Boolean = False

        If NumPts > -1 Then
            If Polygon(NumPts).X = XPos AndAlso Polygon(NumPts).Y = YPos Then SamePoint = True
        End If

        If Not SamePoint Then
            NumPts = NumPts + 1
            Polygon(NumPts).X = XPos
            Polygon(NumPts).Y = YPos
        End If

    End Sub

    ''' <summary>
    ''' Fills a box-plot margin record with its starting settings. The margin starts off (Active 0),
    ''' and fence multipliers of 1.5 and 3 feed the inner and outer fences in
    ''' ComputeFiveNumberSummary.
    ''' </summary>
    Public Sub InitBoxPlotDefaults(ByVal VertHort As Integer, ByRef BoxPlot As BorderBoxPlotType)

        Dim FenceStyle As Integer
        Dim MedianStyle As Integer

        ' The fence and median line styles are swapped between vertical and horizontal strips. The
        ' plot frame uses the fence style.
        Select Case VertHort
            Case 1
                FenceStyle = 0
                MedianStyle = 1
            Case 0
                FenceStyle = 1
                MedianStyle = 0
        End Select

        BoxPlot.Version = 0
        BoxPlot.Position = 1
        BoxPlot.Active = 0
        BoxPlot.VertHort = VertHort
        PlotHelpers.InitGroupsWithColor(1, FenceStyle, 0, 0, 1, 1, Color.Black, BoxPlot.Fence)
        PlotHelpers.InitAddEnds(0, 0, 0, BoxPlot.FenceAddEnds)
        PlotHelpers.SetColorToWhiteGradient(BoxPlot.BoxFill, Color.LightSalmon)
        BoxPlot.FenceColorSource = 1
        BoxPlot.BoxFillColorSource = 1
        BoxPlot.BoxFrameColorSource = 0
        BoxPlot.GroupType = 0
        BoxPlot.MedianColorSource = 0
        BoxPlot.BoxFillTransparency = 0
        PlotHelpers.InitGroupsWithColor(1, 2, 0, 0, 1, 1, Color.Black, BoxPlot.BoxFrame)
        PlotHelpers.InitAddEnds(0, 0, 0, BoxPlot.BoxFrameAddEnds)
        BoxPlot.MarginInside = 10
        BoxPlot.MarginOutside = 10
        BoxPlot.MarginBetween = 10
        ' With these defaults a point is an outlier beyond 1.5 interquartile ranges past a
        ' quartile, and severe at 3.
        BoxPlot.MultInnerFence = 1.5
        BoxPlot.MultOuterFence = 3.0#
        PlotHelpers.InitGroupsWithColor(1, MedianStyle, 0, 0, 1, 1, Color.Black, BoxPlot.Median)
        PlotHelpers.InitAddEnds(0, 0, 0, BoxPlot.MedianAddEnds)
        PlotHelpers.InitGroupsWithColor(1, FenceStyle, 0, 0, 1, 2, Color.Black, BoxPlot.PlotFrame)
        PlotHelpers.InitAddEnds(0, 0, 0, BoxPlot.PlotFrameAddEnds)
        PlotHelpers.SetColorToWhiteGradient(BoxPlot.PlotFill, Color.White)
        BoxPlot.PlotFillTransparency = 0
        BoxPlot.ShowFence = 1
        BoxPlot.ShowBoxFill = 1
        BoxPlot.ShowBoxFrame = 1
        ' Outlier markers start hidden, while the box, whiskers, median, panel fill and frame
        ' start shown.
        BoxPlot.ShowOutliers = 0
        BoxPlot.ShowOutliersSev = 0
        BoxPlot.ShowPlotFill = 1
        BoxPlot.ShowPlotFrame = 1
        BoxPlot.ShowMedian = 1
        BoxPlot.OutColor = Color.Black.ToArgb()
        BoxPlot.OutSize = 8
        BoxPlot.OutTransparency = 0
        BoxPlot.OutColorSev = Color.Black.ToArgb()
        BoxPlot.OutSizeSev = 8
        BoxPlot.OutTransparencySev = 0
        BoxPlot.BoxWidth = 18

    End Sub

    ''' <summary>
    ''' Fills a dot-plot margin record with its starting settings: off, scattered dots (style 0) 4
    ''' pixels wide, coloured by group, in a 20-pixel strip with 5 pixels of Space on each side.
    ''' </summary>
    Public Sub InitDotPlotDefaults(ByVal VertHort As Integer, ByRef DotPlot As BorderDotPlotType)

        Dim FrameStyle As Integer

        ' Frame style differs by orientation, as in the other default routines.
        Select Case VertHort
            Case 1
                FrameStyle = 0
            Case 0
                FrameStyle = 1
        End Select

        DotPlot.Version = 0
        DotPlot.Active = 0
        DotPlot.Position = 1
        DotPlot.VertHort = VertHort
        DotPlot.DotColorSource = 1
        DotPlot.DotTransparency = 0
        DotPlot.DotSize = 4
        DotPlot.DotStyle = 0
        DotPlot.GroupType = 0
        PlotHelpers.InitGroupsWithColor(1, FrameStyle, 0, 0, 1, 1, Color.Blue, DotPlot.Frame)
        PlotHelpers.InitAddEnds(0, 0, 0, DotPlot.FrameAddEnds)
        PlotHelpers.SetColorToWhiteGradient(DotPlot.Fill, Color.White)
        PlotHelpers.SetColorToWhiteGradient(DotPlot.DotFill, Color.Black)
        DotPlot.FillTransparency = 0
        DotPlot.MarginInside = 10
        DotPlot.MarginOutside = 10
        DotPlot.ShowFill = 1
        DotPlot.ShowFrame = 1
        DotPlot.Space = 5
        DotPlot.Width = 20

    End Sub

    ''' <summary>
    ''' Fills a density-trace margin record with its starting settings: off, a 100-pixel strip, fill
    ''' and line coloured by group, with a fill transparency of 70.
    ''' </summary>
    Public Sub InitDensityTraceDefaults(ByVal VertHort As Integer, ByRef DTrace As BorderDTraceType)

        Dim FrameStyle As Integer

        Select Case VertHort
            Case 1
                FrameStyle = 0
            Case 0
                FrameStyle = 1
        End Select

        DTrace.Version = 0
        DTrace.Position = 1
        DTrace.Active = 0
        DTrace.VertHort = VertHort
        DTrace.Faces = 1
        PlotHelpers.InitGroupsWithColor(1, FrameStyle, 0, 0, 1, 2, Color.Black, DTrace.DTFrame)
        PlotHelpers.InitAddEnds(0, 0, 0, DTrace.DTFrameAddEnds)
        PlotHelpers.InitGroupsWithColor(1, FrameStyle, 0, 0, 1, 2, Color.Black, DTrace.PlotFrame)
        PlotHelpers.InitAddEnds(0, 0, 0, DTrace.PlotFrameAddEnds)
        PlotHelpers.SetColorToWhiteGradient(DTrace.DTFill, Color.Orange)
        PlotHelpers.SetColorToWhiteGradient(DTrace.PlotFill, Color.White)
        DTrace.DTFillTransparency = 70
        DTrace.DTraceType = 0
        DTrace.FillColorSource = 1
        DTrace.LineColorSource = 1
        DTrace.PlotFillTransparency = 0
        DTrace.PolygonFillType = 1
        DTrace.MarginInside = 10
        DTrace.MarginOutside = 10
        DTrace.NumCalcs = 50
        DTrace.PcntData = 30
        DTrace.ShowFrameBaseOnly = 0
        DTrace.ShowDTFrame = 1
        DTrace.ShowDTFill = 1
        DTrace.ShowPlotFill = 1
        DTrace.ShowPlotFrame = 1
        DTrace.Width = 100

    End Sub

    ''' <summary>
    ''' Fills a histogram margin record with its starting settings: off, an overlay histogram
    ''' (HistoType 0) coloured by group, in a 100-pixel strip.
    ''' </summary>
    Public Sub InitHistogramDefaults(ByVal VertHort As Integer, ByRef Histo As BorderHistoType)

        Dim FrameStyle As Integer

        Select Case VertHort
            Case 1
                FrameStyle = 0
            Case 0
                FrameStyle = 1
        End Select

        Histo.Version = 0
        Histo.Position = 1
        Histo.Active = 0
        Histo.VertHort = VertHort
        Histo.Faces = 1
        Histo.FillColorSource = 1
        Histo.LineColorSource = 1
        PlotHelpers.InitGroupsWithColor(1, FrameStyle, 0, 0, 1, 2, Color.Black, Histo.HistoFrame)
        PlotHelpers.InitAddEnds(0, 0, 0, Histo.HistoFrameAddEnds)
        PlotHelpers.InitGroupsWithColor(1, FrameStyle, 0, 0, 1, 2, Color.Black, Histo.PlotFrame)
        PlotHelpers.InitAddEnds(0, 0, 0, Histo.PlotFrameAddEnds)
        PlotHelpers.SetColorToWhiteGradient(Histo.HistoFill, Color.LightSalmon)
        PlotHelpers.SetColorToWhiteGradient(Histo.PlotFill, Color.White)
        Histo.HistoFillTransparency = 70
        Histo.HistoType = 0
        Histo.PlotFillTransparency = 0
        Histo.MarginInside = 10
        Histo.MarginOutside = 10
        ' NumBars holds text. ComputeHistogramBins uses it as a bin count, clamped to 1..5000,
        ' when it is numeric, and otherwise chooses the count from the number of points.
        Histo.NumBars = StringTable5.GetResourceId(9067)
        Histo.ShowFrameBaseOnly = 0
        Histo.ShowHistoFill = 1
        Histo.ShowHistoFrame = 1
        Histo.ShowPlotFill = 1
        Histo.ShowPlotFrame = 1
        Histo.Width = 100

    End Sub

    ''' <summary>
    ''' Widens a running pixel bounding box to include (XPos, YPos). While NotFirst is 0 the point
    ''' seeds all four limits and NotFirst is set to 1, so the caller resets NotFirst to 0 to start
    ''' a new box.
    ''' </summary>
    Public Sub UpdateXYMinMax(ByVal XPos As Integer, ByVal YPos As Integer, ByRef MinMax As XYMinMaxType)

        If MinMax.NotFirst = 0 Then
            MinMax.XMin = XPos
            MinMax.XMax = XPos
            MinMax.YMin = YPos
            MinMax.YMax = YPos
            MinMax.NotFirst = 1
        Else
            If XPos < MinMax.XMin Then MinMax.XMin = XPos
            If XPos > MinMax.XMax Then MinMax.XMax = XPos
            If YPos < MinMax.YMin Then MinMax.YMin = YPos
            If YPos > MinMax.YMax Then MinMax.YMax = YPos
        End If

    End Sub
End Module
End Namespace
