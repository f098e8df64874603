' Turns axis limits into grouped scatter-plot rows, supplies the chart's title strings and the
' positions of those titles to use, and hands a prepared plot to the drawing routine.
' BuildScatterPlotData fills rows group by group, each row getting one X and one Y value from
' ComputeAxisStep. When AppGlobals.ModeSwitch is On, it also reorders each finished group's X
' values and Y values. The same switch in SelectIndexes picks which positions of the 31-entry
' table from FillStringTable are used. PreparePlot puts cloned parameters and data into one input
' structure, reads settings from the same string, and calls DrawScatterPlot.
Namespace Charting
Partial Module AxisTextDrawing

    ''' <summary>
    ''' Rows and group names are 1-based; ReDim to NumRows leaves index 0 unused. For example, 3
    ''' groups of 4 points give NumRows 12 and an array of 0..12, with rows 1-4 in group 1, 5-8 in
    ''' group 2 and 9-12 in group 3.
    ''' </summary>
    Public Sub BuildScatterPlotData(ByRef limits As Charting2.DataLimitsType, _
                           ByRef plotIn As Charting2.ScatterPlotInType)

        Dim i As Integer
        Dim j As Integer
        Dim isGetPlotRadius As Integer
        Dim MyInteger3 As Integer

        plotIn.SPL.NumGroups = limits.NumGroups
        plotIn.SPL.NumRows = limits.NumGroups * limits.NumPointsPerGroup
        ReDim plotIn.XYData(plotIn.SPL.NumRows)

        Dim z1 As Double
        Dim z2 As Double
        Dim w1 As Double
        Dim w2 As Double
        Dim MyInteger1 As Integer
        Dim MyInteger2 As Integer

        z1 = limits.XMin
        z2 = limits.XMax
        w1 = limits.YMin
        w2 = limits.YMax
        MyInteger1 = limits.XIntsOnly
        MyInteger2 = limits.YIntsOnly

        ' GroupName is sized to NumGroups, so it is also read from index 1 and slot 0 stays empty.
        ReDim plotIn.SPL.GroupName(limits.NumGroups)
        Dim RowIndex As Integer
        RowIndex = 0
        For i = 1 To limits.NumGroups
            plotIn.SPL.GroupName(i) = gs_VarGroup + i.ToString
            For j = 1 To limits.NumPointsPerGroup
                RowIndex = RowIndex + 1

                ' This records the first row of the current group, so the sorting block below can
                ' address that group's rows as j + MyInteger3 - 1. For group 2 of 4 points,
                ' MyInteger3 is 5 and the rows are 5..8.
                If j = 1 Then MyInteger3 = RowIndex
                With plotIn.XYData(RowIndex)
                    .Group = i
                    ' X and Y each come from their own ComputeAxisStep call, using that axis's
                    ' limits and its ints-only flag.
                    .X = ComputeAxisStep(z1, z2, MyInteger1)
                    .Y = ComputeAxisStep(w1, w2, MyInteger2)
                End With

            Next j

            ' The switch is checked after each group is filled, so the reordering touches only
            ' that group's rows and never the rows of earlier or later groups.
            Select Case AppGlobals.ModeSwitch

                Case AppGlobals.SwitchState.[Off]

                    'do nothing

                Case AppGlobals.SwitchState.[On]

                    Dim t_Dble1() As Double
                    Dim t_Dble2() As Double

                    ' The temporary arrays are filled from index 1 to match the 1-based j loop.
                    ReDim t_Dble1(limits.NumPointsPerGroup)
                    ReDim t_Dble2(limits.NumPointsPerGroup)

                    For j = 1 To limits.NumPointsPerGroup
                        isGetPlotRadius = j + MyInteger3 - 1
                        With plotIn.XYData(isGetPlotRadius)
                            t_Dble1(j) = .X
                            t_Dble2(j) = .Y
                        End With
                    Next j

                    ' X and Y are sorted as separate columns and written back by position. This
                    ' means a row's final X and Y need not come from the same generated point, and
                    ' the original pairing is lost.
                    Call SortRoutines.SortDoubles(limits.NumPointsPerGroup, t_Dble1)
                    Call SortRoutines.SortDoubles(limits.NumPointsPerGroup, t_Dble2)

                    For j = 1 To limits.NumPointsPerGroup
                        isGetPlotRadius = j + MyInteger3 - 1
                        With plotIn.XYData(isGetPlotRadius)
                            .X = t_Dble1(j)
                            .Y = t_Dble2(j)
                        End With
                    Next j

            End Select

        Next i

    End Sub

    ''' <summary>
    ''' ReDim replaces any array passed in with 31 empty slots, 0..30. The slot numbers matter
    ''' because SelectIndexes refers to these titles by position.
    ''' </summary>
    Public Sub FillStringTable(ByRef titles() As String)

        ReDim titles(30)

        titles(0) = gs_ChartTitle_0
        titles(1) = gs_ScatterPlotTitle_1
        titles(2) = gs_SortOrder_2
        titles(3) = gs_SortOrder_3
        titles(4) = gs_SortOrder_4
        titles(5) = gs_SortOrder_5
        titles(6) = gs_SortOrder_6
        titles(7) = gs_SortOrder_7
        titles(8) = gs_SortOrder_8
        titles(9) = gs_SortOrder_9
        titles(10) = gs_SortOrder_10
        titles(11) = gs_DotSizeRowTitle_1
        titles(12) = gs_DotSizeRowTitle_2
        titles(13) = gs_DotSizeRowTitle_3
        titles(14) = gs_DotSizeRowTitle_4
        titles(15) = gs_DotSizeTitle_1
        titles(16) = gs_DotSizeTitle_2
        titles(17) = gs_DotSizeTitle_3
        titles(18) = gs_DotSizeTitle_4
        titles(19) = gs_GraphTitle_0
        titles(20) = gs_DotSizeRowTitle_5
        titles(21) = gs_DotSizeRowTitle_6
        titles(22) = gs_DotSizeRowTitle_7
        titles(23) = gs_DotSizeTitle_5
        titles(24) = gs_DotSizeTitle_6
        titles(25) = gs_DotSizeTitle_7
        titles(26) = gs_DotSizeTitle_8
        titles(27) = gs_DotSizeTitle_9
        titles(28) = gs_DotSizeTitle_10
        titles(29) = gs_ChartTitle_2
        titles(30) = gs_AgglomerativeClustering_1

    End Sub

    ''' <summary>
    ''' Off selects all 31 positions, so lastIndex is 30. On selects 21 positions and skips 10,
    ''' 15-18, 22-25 and 29, so lastIndex is 20. Any other switch value leaves indexes as it was
    ''' passed in.
    ''' </summary>
    Public Sub SelectIndexes(ByRef lastIndex As Integer, ByRef indexes() As Integer)

        Select Case AppGlobals.ModeSwitch
            Case AppGlobals.SwitchState.[Off]
                indexes = New Integer() {0, _
                                   1, _
                                   2, _
                                   3, _
                                   4, _
                                   5, _
                                   6, _
                                   7, _
                                   8, _
                                   9, _
                                   10, _
                                   11, _
                                   12, _
                                   13, _
                                   14, _
                                   15, _
                                   16, _
                                   17, _
                                   18, _
                                   19, _
                                   20, _
                                   21, _
                                   22, _
                                   23, _
                                   24, _
                                   25, _
                                   26, _
                                   27, _
                                   28, _
                                   29, _
                                   30}

            Case AppGlobals.SwitchState.[On]
                indexes = New Integer() {0, _
                                   1, _
                                   2, _
                                   3, _
                                   4, _
                                   5, _
                                   6, _
                                   7, _
                                   8, _
                                   9, _
                                   11, _
                                   12, _
                                   13, _
                                   14, _
                                   19, _
                                   20, _
                                   21, _
                                   26, _
                                   27, _
                                   28, _
                                   30}

        End Select

        lastIndex = indexes.Length - 1

    End Sub

    ''' <summary>
    ''' The settings read at 203 come from the same inString that is stored in plotIn.InString, so
    ''' both describe one plot.
    ''' </summary>
    Public Sub PreparePlot(ByRef inParms As Charting2.SpInParmsType, _
                            ByRef plotData() As Charting2.PlotArrayType, _
                            ByRef inString As String)

        Dim plotIn As New Charting2.ScatterPlotInType
        Dim plotSettings As New Charting2.ScatterPlotType

        With plotIn
            .SPL = AppHelpers.DeepClone(inParms)
            .XYData = AppHelpers.DeepClone(plotData)
            .InString = inString
        End With

        Call PlotParameterReader.ReadScatterPlotSettings(inString, plotSettings)

        ' A new worker is created for each call and passed straight to DrawScatterPlot; this
        ' method never calls RunWorkerAsync on it.
        Dim worker As New System.ComponentModel.BackgroundWorker
        Call DrawScatterPlot(plotIn, plotSettings, worker)

    End Sub

End Module
End Namespace
