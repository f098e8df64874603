' Renders a scatter plot into a metafile on disk and leaves the layout results, axis mappings and
' output path in sp. Rows from spIn are filtered into a point array, and the extents of that array
' drive axis scaling. Label text is then substituted, the axes, legend and plot area are laid out,
' data-to-pixel coefficients are computed, and the layers are drawn in the sequence given by
' sp.Order. Label substitution changes sp in place, so every exit after it must pass through
' RestoreLabels to put the text back. The BackgroundWorker is polled between stages and before
' each layer so that a cancel stops work early.
Imports System.Math
Imports Microsoft.VisualBasic.FileIO

Namespace Charting
Partial Module AxisTextDrawing
    ''' <summary>
    ''' Both structures are passed ByRef and sp is written throughout, so callers see the updated
    ''' axes, Meta coordinates, legend entries and MFName afterwards. spIn.XYData and
    ''' spIn.SPL.GroupName are read from index 1, so they need entries 1 to NumRows and 1 to
    ''' NumGroups.
    ''' </summary>
    Public Sub DrawScatterPlot(ByRef spIn As ScatterPlotInType, ByRef sp As ScatterPlotType, ByRef worker As System.ComponentModel.BackgroundWorker)

        Dim xScale, yScale, numIndexes, funcIndex As Integer
        Dim indexes(), numPoints As Integer
        Dim k, order, comment As Integer
        Dim plot() As PlotArrayType
        Dim xValue, yValue As Double, xMinPlot, xMaxPlot, yMinPlot, yMaxPlot As Double
        Dim dataMinTop, dataMaxTop, dataMinLeft, dataMaxLeft As Double
        Dim interiorLeft, interiorRight, interiorTop, interiorBottom As Integer
        Dim xValid, yValid, active As Boolean

        ' Removes any file left at the output path before a new stream is created on it.
        If FileUtilities.FileExists(spIn.SPL.MetaFileName) Then FileUtilities.DeleteFileIfExists(spIn.SPL.MetaFileName)
        sp.MFName = spIn.SPL.MetaFileName
        ' The stream and the metafile are both disposed when the Using ends, including when a GoTo
        ' to RestoreLabels leaves the block early.
        Using metaStream As New IO.FileStream(sp.MFName, IO.FileMode.Create), metaImage As Imaging.Metafile = LoadMetafile(metaStream)
            ' A failed load ends the method here, before any label has been substituted, so no
            ' restore is needed.
            If IsNothing(metaImage) Then Exit Sub
            ' Antialiasing set here applies to every shape drawn on this canvas below.
            Using canvas As Drawing.Graphics = Drawing.Graphics.FromImage(metaImage)
                canvas.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                canvas.TextRenderingHint = AppGlobals.RowCount
                LinkOppositeAxes(sp.AxisTop, sp.AxisLeft)
                LinkOppositeAxes(sp.AxisBottom, sp.AxisRight)
                ' Axis settings are loaded for all four sides after the opposite axes have been
                ' linked.
                PlotHelpers2.LoadAxisSettings(Axis.TOP, sp.AxisTop)
                PlotHelpers2.LoadAxisSettings(Axis.BOTTOM, sp.AxisBottom)
                PlotHelpers2.LoadAxisSettings(Axis.LEFT, sp.AxisLeft)
                PlotHelpers2.LoadAxisSettings(Axis.RIGHT, sp.AxisRight)

                sp.PD.NumGroups = spIn.SPL.NumGroups
                ' Group names are copied 1-based, so sp.Symbols.Group needs at least NumGroups + 1
                ' slots.
                For k = 1 To sp.PD.NumGroups
                    sp.Symbols.Group(k).Text = spIn.SPL.GroupName(k)
                Next k

                numPoints = 0
                ' plot gets indexes 0 to NumRows. Slot 0 stays unused and accepted points fill
                ' from 1, so the array cannot overflow even when every row is kept.
                ReDim plot(spIn.SPL.NumRows)
                ' Horizontal filtering uses the top axis scale with the bottom axis plot bounds.
                ' Vertical filtering uses the left axis for both.
                xScale = sp.AxisTop.Scale
                yScale = sp.AxisLeft.Scale
                xMinPlot = sp.AxisBottom.Ref.MinPlot
                yMinPlot = sp.AxisLeft.Ref.MinPlot
                xMaxPlot = sp.AxisBottom.Ref.MaxPlot
                yMaxPlot = sp.AxisLeft.Ref.MaxPlot
                ' These sentinels sit at the extremes of Double, so the first accepted value
                ' replaces both min and max. For example, a first point with x = 3.5 sets
                ' dataMinTop and dataMaxTop to 3.5.
                dataMinTop = 1.0E+308
                dataMaxTop = -1.0E+308
                dataMinLeft = 1.0E+308
                dataMaxLeft = -1.0E+308

                For k = 1 To spIn.SPL.NumRows

                    ' Each call returns the converted value and whether it passed the scale and
                    ' plot-bounds check for its axis.
                    TryReadBoundedValue(spIn.XYData(k).X, xScale, xMinPlot, xMaxPlot, xValue, xValid)
                    TryReadBoundedValue(spIn.XYData(k).Y, yScale, yMinPlot, yMaxPlot, yValue, yValid)

                    ' A row is kept only when both coordinates pass, which keeps x and y paired. A
                    ' row that fails either check is dropped and leaves no gap in plot.
                    If yValid And xValid Then
                        numPoints += 1
                        plot(numPoints).X = xValue
                        plot(numPoints).Y = yValue
                        ' The row's group travels with the point into the array the renderers
                        ' receive.
                        plot(numPoints).Group = spIn.XYData(k).Group

                        ' Extents are taken over accepted points only. x feeds the top/bottom pair
                        ' and y feeds the left/right pair.
                        If xValue > dataMaxTop Then dataMaxTop = xValue
                        If xValue < dataMinTop Then dataMinTop = xValue
                        If yValue > dataMaxLeft Then dataMaxLeft = yValue
                        If yValue < dataMinLeft Then dataMinLeft = yValue
                    End If
                Next

                ' With no accepted points the sentinels would remain, so a range of width 1 is
                ' built from the last values read instead. With NumRows = 0 those values are still
                ' the default 0, which gives 0 to 1 on both axes.
                Select Case numPoints
                    Case 0
                        dataMinTop = xValue
                        dataMaxTop = xValue + 1
                        dataMinLeft = yValue
                        dataMaxLeft = yValue + 1
                End Select

                ' Each opposite pair receives the same data range, so both axes in a direction
                ' scale alike.
                sp.AxisTop.Ref.DataMax = dataMaxTop
                sp.AxisTop.Ref.DataMin = dataMinTop
                sp.AxisBottom.Ref.DataMax = dataMaxTop
                sp.AxisBottom.Ref.DataMin = dataMinTop
                sp.AxisLeft.Ref.DataMax = dataMaxLeft
                sp.AxisLeft.Ref.DataMin = dataMinLeft
                sp.AxisRight.Ref.DataMax = dataMaxLeft
                sp.AxisRight.Ref.DataMin = dataMinLeft

                ' This cancel exit also comes before label substitution, so leaving directly is
                ' enough.
                If worker.CancellationPending Then Exit Sub

                ' Trims plot to indexes 0 to numPoints and keeps the accepted points. With 3 of 10
                ' rows kept, the array shrinks from 11 slots to 4.
                ReDim Preserve plot(numPoints)
                PlotHelpers2.SyncAxisVisibility(sp)
                ' The log-scale flags copy the top and left axis scales, the same ones used for
                ' filtering above.
                sp.PD.N = numPoints
                sp.PD.Xlogscale = sp.AxisTop.Scale
                sp.PD.Ylogscale = sp.AxisLeft.Scale

                ApplyNiceScale(sp.AxisTop, sp.AxisBottom, dataMinTop, dataMaxTop)
                ApplyNiceScale(sp.AxisLeft, sp.AxisRight, dataMinLeft, dataMaxLeft)

                ' These calls change label text in place inside sp, and each has a matching
                ' RestoreText at RestoreLabels. A label substituted here without a restore would
                ' stay substituted for the caller.
                PlotHelpers.ApplyLabelSubstitutions(sp.AxisTop.Label, spIn.SPL)
                PlotHelpers.ApplyLabelSubstitutions(sp.AxisBottom.Label, spIn.SPL)
                PlotHelpers.ApplyLabelSubstitutions(sp.AxisLeft.Label, spIn.SPL)
                PlotHelpers.ApplyLabelSubstitutions(sp.AxisRight.Label, spIn.SPL)
                PlotHelpers.ApplyLabelSubstitutions(sp.Labs.TitleTop1, spIn.SPL)
                PlotHelpers.ApplyLabelSubstitutions(sp.Labs.TitleTop2, spIn.SPL)
                PlotHelpers.ApplyLabelSubstitutions(sp.Labs.TitleBottom1, spIn.SPL)
                PlotHelpers.ApplyLabelSubstitutions(sp.Labs.TitleBottom2, spIn.SPL)
                PlotHelpers.ApplyLabelSubstitutions(sp.Labs.TitleLeft1, spIn.SPL)
                PlotHelpers.ApplyLabelSubstitutions(sp.Labs.TitleLeft2, spIn.SPL)
                PlotHelpers.ApplyLabelSubstitutions(sp.Labs.TitleRight1, spIn.SPL)
                PlotHelpers.ApplyLabelSubstitutions(sp.Labs.TitleRight2, spIn.SPL)
                For k = 1 To sp.Labs.NumComments
                    PlotHelpers.ApplyLabelSubstitutions(sp.Labs.Comments(k), spIn.SPL)
                Next k
                PlotHelpers.ApplyLabelSubstitutions(sp.Legend.Label, spIn.SPL)
                PlotHelpers.ApplyLabelSubstitutions(sp.Legend.Label2, spIn.SPL)

                ' From here on a cancel jumps to RestoreLabels instead of exiting, so the
                ' substituted text is undone.
                If worker.CancellationPending Then GoTo RestoreLabels

                ' Limits are computed after ApplyNiceScale and the substitutions. Meta then takes
                ' the x range from the top axis and the y range from the left axis.
                PlotHelpers.ComputeAxisLimits(sp.AxisLeft)
                PlotHelpers.ComputeAxisLimits(sp.AxisRight)
                PlotHelpers.ComputeAxisLimits(sp.AxisTop)
                PlotHelpers.ComputeAxisLimits(sp.AxisBottom)

                sp.Meta.XMax = sp.AxisTop.Ref.Maximum
                sp.Meta.XMin = sp.AxisTop.Ref.Minimum
                sp.Meta.YMax = sp.AxisLeft.Ref.Maximum
                sp.Meta.YMin = sp.AxisLeft.Ref.Minimum

                ' The canvas is passed so that label layout works against the metafile's Graphics.
                PlotHelpers2.LayoutAxisLabels(sp.AxisLeft, "", canvas)
                PlotHelpers2.LayoutAxisLabels(sp.AxisRight, "", canvas)
                PlotHelpers2.LayoutAxisLabels(sp.AxisBottom, "", canvas)
                PlotHelpers2.LayoutAxisLabels(sp.AxisTop, "", canvas)

                BuildExtraLines(sp.NumExtraLines, sp.ExtraLines, sp.ExtraLineAddEnds, sp.Line1Hort, sp.Line2Hort, sp.Line1Vert, sp.Line2Vert)

                LegendLayout.UpdateShowLegend(sp.PD.NumGroups, sp.Legend)

                ' The legend entries are drawn in two passes, numbered 1 and 2, on the same
                ' canvas.
                LegendLayout.LayoutLabels(1, sp.Legend, canvas)
                LegendLayout.DrawEntries(1, sp, canvas)
                ' ReDim without Preserve clears whatever the first pass stored and sizes Entry
                ' from the NumEntries it left behind. With NumEntries = 4 the array becomes
                ' indexes 0 to 14, and the second pass starts from empty entries.
                ReDim sp.Legend.Entry(sp.Legend.NumEntries + 10)
                LegendLayout.DrawEntries(2, sp, canvas)

                ' The legend is laid out against the data area width and height held in sp.PD.
                LegendLayout.LayoutLegend(sp.PD.DataWidth, sp.PD.DataHeight, sp.Legend)

                If worker.CancellationPending Then GoTo RestoreLabels

                ' Plot area layout fills the Meta edges and axis positions that the fills,
                ' mappings and drawing below depend on, so it must come first.
                PlotLayoutHelpers.LayoutPlotArea(sp, canvas)

                ' The background covers the whole image from 0,0 to RightEdge,Bottom. It is
                ' painted before the interior and axes so they draw over it.
                If sp.PD.ShowBackgroundFill <> 0 Then
                    PlotLayoutHelpers.FillPlotArea(sp.PD.BackgroundTransparency, sp.PD.BackgroundFill, 0, sp.Meta.RightEdge, 0, sp.Meta.Bottom, canvas)
                End If
                If sp.PD.ShowBackgroundFrame <> 0 Then
                    ' The frame's transparency is taken from its group 0 entry.
                    PlotLayoutHelpers.DrawRectangleOutline(sp.PD.BackgroundFrame.Group(0).Transparency, sp.PD.BackgroundFrame, 0, sp.Meta.RightEdge, 0, sp.Meta.Bottom, canvas)
                End If

                ' The interior rectangle is the axis box pushed outward by the extend amounts.
                ' Each side is computed from the Meta fields exactly as written here.
                interiorLeft = sp.Meta.AxisLeft - sp.Meta.ExtendXLeft
                interiorRight = sp.Meta.AxisRight + sp.Meta.ExtendXRight
                interiorTop = sp.Meta.AxisTop - sp.Meta.ExtendYBottom
                interiorBottom = sp.Meta.AxisBottom + sp.Meta.ExtendYTop
                If sp.PD.ShowInteriorFill <> 0 Then
                    PlotLayoutHelpers.FillPlotArea(sp.PD.InteriorTransparency, sp.PD.InteriorFill, interiorLeft, interiorRight, interiorTop, interiorBottom, canvas)
                End If

                ' The y mapping pairs YMin with AxisBottom and YMax with AxisTop, and the x
                ' mapping pairs XMin with AxisLeft and XMax with AxisRight. The results go into
                ' Meta and are then copied onto both axes of each pair, so every later call that
                ' draws through an axis uses the same coefficients.
                PlotLayoutHelpers.ComputeLinearFit(sp.Meta.YMin, sp.Meta.YMax, sp.Meta.AxisBottom, sp.Meta.AxisTop, sp.Meta.InterceptY, sp.Meta.SlopeY)
                PlotLayoutHelpers.ComputeLinearFit(sp.Meta.XMin, sp.Meta.XMax, sp.Meta.AxisLeft, sp.Meta.AxisRight, sp.Meta.InterceptX, sp.Meta.SlopeX)
                sp.AxisBottom.Intercept = sp.Meta.InterceptX
                sp.AxisBottom.Slope = sp.Meta.SlopeX
                sp.AxisTop.Intercept = sp.Meta.InterceptX
                sp.AxisTop.Slope = sp.Meta.SlopeX
                sp.AxisLeft.Intercept = sp.Meta.InterceptY
                sp.AxisLeft.Slope = sp.Meta.SlopeY
                sp.AxisRight.Intercept = sp.Meta.InterceptY
                sp.AxisRight.Slope = sp.Meta.SlopeY

                If worker.CancellationPending Then GoTo RestoreLabels

                ' All four axes get this call with -1 before the ordered layers begin.
                PlotHelpers.DrawAxisPart(-1, sp.AxisLeft, sp.Symbols, sp.Meta, canvas)
                PlotHelpers.DrawAxisPart(-1, sp.AxisRight, sp.Symbols, sp.Meta, canvas)
                PlotHelpers.DrawAxisPart(-1, sp.AxisTop, sp.Symbols, sp.Meta, canvas)
                PlotHelpers.DrawAxisPart(-1, sp.AxisBottom, sp.Symbols, sp.Meta, canvas)

                ' indexes translates the entries of sp.Order into drawing function codes.
                SelectIndexes(numIndexes, indexes)

                ' The loop is inclusive, so it runs NumOrder + 1 layers. Later layers paint over
                ' earlier ones, so sp.Order decides what ends up on top.
                For order = 0 To sp.NumOrder

                    ' This check runs before every layer, so a cancel stops between layers and
                    ' still restores labels.
                    If worker.CancellationPending Then GoTo RestoreLabels

                    funcIndex = indexes(sp.Order(order))

                    Select Case funcIndex

                        Case TotalFunctions.Box

                            ' ShowLegend is read here, after UpdateShowLegend and the layout calls
                            ' above have run.
                            If sp.Legend.ShowLegend Then LegendLayout.DrawLegend(sp, canvas)

                        Case TotalFunctions.Border

                            active = False

                            ' Active flags are summed as numbers. A nonzero sum across either the
                            ' vertical or the horizontal border set turns the layer on.
                            If sp.BorderDotVert.Active + sp.BorderBoxVert.Active + _
                            sp.BorderHistoVert.Active + sp.BorderDTraceVert.Active <> 0 Then active = True

                            If sp.BorderDotHort.Active + sp.BorderBoxHort.Active + _
                            sp.BorderHistoHort.Active + sp.BorderDTraceHort.Active <> 0 Then active = True

                            ' A single call draws the border graphics from the filtered point
                            ' array.
                            If active = True Then Call ChartRenderer.DrawScatterPlot(sp, plot, canvas)

                        ' This case covers both horizontal axes and draws labels for the top and
                        ' bottom axis independently, based on each one's Ref.Active.
                        Case TotalFunctions.Axis_Top

                            If sp.AxisTop.Ref.Active <> 0 Then
                                PlotLayoutHelpers.DrawAxisLabels(sp.AxisTop, canvas)
                            End If

                            If sp.AxisBottom.Ref.Active <> 0 Then
                                PlotLayoutHelpers.DrawAxisLabels(sp.AxisBottom, canvas)
                            End If

                        Case TotalFunctions.Axis_Line

                            ' Axis lines are drawn only when Line.Active equals exactly 1, unlike
                            ' the nonzero checks used for labels and ticks.
                            If sp.AxisTop.Line.Active = 1 Then
                                PlotHelpers.DrawAxisPart(FT.Axis_Line, sp.AxisTop, sp.Symbols, sp.Meta, canvas)
                            End If
                            If sp.AxisBottom.Line.Active = 1 Then
                                PlotHelpers.DrawAxisPart(FT.Axis_Line, sp.AxisBottom, sp.Symbols, sp.Meta, canvas)
                            End If

                        Case TotalFunctions.Axis_Major_Tick_Marks

                            ' One call per axis draws its ticks when either major or minor ticks
                            ' are on.
                            active = False
                            If sp.AxisTop.TickMajor.Active <> 0 Then active = True
                            If sp.AxisTop.TickMinor.Active <> 0 Then active = True

                            If active = True Then PlotHelpers.DrawAxisPart(FT.Axis_Major_Tick_Marks, sp.AxisTop, sp.Symbols, sp.Meta, canvas)

                            active = False
                            If sp.AxisBottom.TickMajor.Active <> 0 Then active = True
                            If sp.AxisBottom.TickMinor.Active <> 0 Then active = True

                            If active = True Then PlotHelpers.DrawAxisPart(FT.Axis_Major_Tick_Marks, sp.AxisBottom, sp.Symbols, sp.Meta, canvas)

                        Case TotalFunctions.Axis_Major_Grid_Lines

                            active = False
                            If sp.AxisTop.GridMajor.Active <> 0 Then active = True
                            If sp.AxisTop.GridMinor.Active <> 0 Then active = True

                            If active = True Then PlotHelpers.DrawAxisPart(FT.Axis_Grid_Lines, sp.AxisTop, sp.Symbols, sp.Meta, canvas)

                            active = False
                            If sp.AxisBottom.GridMajor.Active <> 0 Then active = True
                            If sp.AxisBottom.GridMinor.Active <> 0 Then active = True

                            If active = True Then PlotHelpers.DrawAxisPart(FT.Axis_Grid_Lines, sp.AxisBottom, sp.Symbols, sp.Meta, canvas)

                            ' Extra lines are drawn as part of the horizontal grid layer and
                            ' mapped through the left and top axes.
                            DrawExtraLines(FT.Axis_Numeric_Labelel, sp.Meta, sp.NumExtraLines, sp.ExtraLines, sp.ExtraLineAddEnds, sp.AxisLeft, sp.AxisTop, sp.Symbols, canvas)

                        Case TotalFunctions.Axis_Left

                            If sp.AxisLeft.Ref.Active <> 0 Then
                                PlotLayoutHelpers.DrawAxisLabels(sp.AxisLeft, canvas)
                            End If
                            If sp.AxisRight.Ref.Active <> 0 Then
                                PlotLayoutHelpers.DrawAxisLabels(sp.AxisRight, canvas)
                            End If

                        Case TotalFunctions.Axis_Left_Line

                            If sp.AxisLeft.Line.Active = 1 Then
                                PlotHelpers.DrawAxisPart(FT.Axis_Left_Line, sp.AxisLeft, sp.Symbols, sp.Meta, canvas)
                            End If
                            If sp.AxisRight.Line.Active = 1 Then
                                PlotHelpers.DrawAxisPart(FT.Axis_Left_Line, sp.AxisRight, sp.Symbols, sp.Meta, canvas)
                            End If

                        Case TotalFunctions.Axis_Left_Major_Tick_Marks

                            active = False
                            If sp.AxisLeft.TickMajor.Active <> 0 Then active = True
                            If sp.AxisLeft.TickMinor.Active <> 0 Then active = True

                            If active = True Then PlotHelpers.DrawAxisPart(FT.Axis_Left_Major_Tick_Marks, sp.AxisLeft, sp.Symbols, sp.Meta, canvas)

                            active = False
                            If sp.AxisRight.TickMajor.Active <> 0 Then active = True
                            If sp.AxisRight.TickMinor.Active <> 0 Then active = True

                            If active = True Then PlotHelpers.DrawAxisPart(FT.Axis_Left_Major_Tick_Marks, sp.AxisRight, sp.Symbols, sp.Meta, canvas)

                        Case TotalFunctions.Axis_Left_Major_Grid_Lines
                            active = False
                            If sp.AxisLeft.GridMajor.Active <> 0 Then active = True
                            If sp.AxisLeft.GridMinor.Active <> 0 Then active = True
                            PlotHelpers.DrawAxisPart(FT.Axis_Left_Major_Grid_Lines, sp.AxisLeft, sp.Symbols, sp.Meta, canvas)

                            active = False
                            If sp.AxisRight.GridMajor.Active <> 0 Then active = True
                            If sp.AxisRight.GridMinor.Active <> 0 Then active = True
                            PlotHelpers.DrawAxisPart(FT.Axis_Left_Major_Grid_Lines, sp.AxisRight, sp.Symbols, sp.Meta, canvas)

                            ' The vertical grid layer also draws extra lines, passing a different
                            ' function code.
                            DrawExtraLines(FT.Axis_Left_Numeric_Labelel, sp.Meta, sp.NumExtraLines, sp.ExtraLines, sp.ExtraLineAddEnds, sp.AxisLeft, sp.AxisTop, sp.Symbols, canvas)

                        Case TotalFunctions.Lines
                            ' Layers whose feature is empty or switched off are skipped with Exit
                            ' Select, and the loop moves on to the next order entry.
                            If sp.NumLines <= 0 Then Exit Select
                            DrawActiveLines(sp.NumLines, sp.Line, sp.Meta, sp.AxisLeft, sp.AxisTop, canvas)

                        Case TotalFunctions.External_Positions
                            If sp.ExtraSymbols.NumRefs <= 0 Then Exit Select

                            PlotHelpers.DrawExtraSymbols(sp, canvas)

                        Case TotalFunctions.Poly_Data_Point
                            ' Symbols are drawn only when ShowSymbols equals exactly 1.
                            If sp.Symbols.ShowSymbols <> 1 Then Exit Select
                            ' Render receives funcIndex to select the layer, together with the
                            ' same worker. Every data-driven layer below goes through this one
                            ' call.
                            PlotHelpers.Render(funcIndex, plot, sp, canvas, worker)
                        Case TotalFunctions.Data_Bars
                            ' Any one of the four sides being active enables a single Render call.
                            ' Data_Line and Data_Tick below follow the same pattern.
                            active = False
                            If sp.DataBarLeft.Active <> 0 Then active = True
                            If sp.DataBarRight.Active <> 0 Then active = True
                            If sp.DataBarTop.Active <> 0 Then active = True
                            If sp.DataBarBottom.Active <> 0 Then active = True

                            If active = True Then PlotHelpers.Render(funcIndex, plot, sp, canvas, worker)

                        Case TotalFunctions.Data_Line
                            active = False
                            If sp.DataLineLeft.Active <> 0 Then active = True
                            If sp.DataLineRight.Active <> 0 Then active = True
                            If sp.DataLineTop.Active <> 0 Then active = True
                            If sp.DataLineBottom.Active <> 0 Then active = True

                            If active = True Then PlotHelpers.Render(funcIndex, plot, sp, canvas, worker)
                        Case TotalFunctions.Data_Tick
                            active = False
                            If sp.DataTickLeft.Active <> 0 Then active = True
                            If sp.DataTickRight.Active <> 0 Then active = True
                            If sp.DataTickTop.Active <> 0 Then active = True
                            If sp.DataTickBottom.Active <> 0 Then active = True

                            If active = True Then PlotHelpers.Render(funcIndex, plot, sp, canvas, worker)

                        Case TotalFunctions.Residual_Line
                            If sp.ResidLine.Active = 0 Then Exit Select
                            PlotHelpers.Render(funcIndex, plot, sp, canvas, worker)

                        Case TotalFunctions.Regression_Line
                            If sp.RegLine.Active = 0 Then Exit Select
                            PlotHelpers.Render(funcIndex, plot, sp, canvas, worker)

                        Case TotalFunctions.Class_Mean
                            If sp.CLMean.Active = 0 Then Exit Select
                            PlotHelpers.Render(funcIndex, plot, sp, canvas, worker)
                        Case TotalFunctions.Class_Individual
                            If sp.CLInd.Active = 0 Then Exit Select
                            PlotHelpers.Render(funcIndex, plot, sp, canvas, worker)

                        Case TotalFunctions.Mean_Line_Vertical
                            If sp.MeanLineVert.Active = 0 Then Exit Select
                            PlotHelpers.Render(funcIndex, plot, sp, canvas, worker)

                        Case TotalFunctions.Mean_Line_Horiz
                            If sp.MeanLineHort.Active = 0 Then Exit Select
                            PlotHelpers.Render(funcIndex, plot, sp, canvas, worker)

                        Case TotalFunctions.Polygon
                            If sp.Poly.Active = 0 Then Exit Select
                            PlotHelpers.Render(funcIndex, plot, sp, canvas, worker)

                        Case TotalFunctions.LOWESS
                            If sp.Lowess.Active = 0 Then Exit Select
                            PlotHelpers.Render(funcIndex, plot, sp, canvas, worker)

                        Case TotalFunctions.Med_Smooth
                            If sp.MedSmooth.Active = 0 Then Exit Select
                            PlotHelpers.Render(funcIndex, plot, sp, canvas, worker)

                        Case TotalFunctions.SPLINE
                            If sp.Spline.Active = 0 Then Exit Select
                            PlotHelpers.Render(funcIndex, plot, sp, canvas, worker)

                        Case TotalFunctions.Connect_Points
                            If sp.ConnLine.Active = 0 Then Exit Select
                            PlotHelpers.Render(funcIndex, plot, sp, canvas, worker)

                        Case TotalFunctions.SUN_GRAPH
                            If sp.Sun.Active = 0 Then Exit Select
                            PlotHelpers.Render(funcIndex, plot, sp, canvas, worker)

                        Case TotalFunctions.Graph_Frame

                            ' Top and bottom titles receive the horizontal span from AxisLeft to
                            ' AxisRight plus PlotLeft and PlotRight. The mode argument is 2 for
                            ' top titles and 3 for bottom titles.
                            PlotHelpers.DrawScaledTextLine(sp.Meta.AxisLeft, sp.Meta.AxisRight, sp.Meta.PlotLeft, sp.Meta.PlotRight, sp.Meta.TitleTop1, 2, sp.Labs.TitleTop1, canvas)
                            PlotHelpers.DrawScaledTextLine(sp.Meta.AxisLeft, sp.Meta.AxisRight, sp.Meta.PlotLeft, sp.Meta.PlotRight, sp.Meta.TitleTop2, 2, sp.Labs.TitleTop2, canvas)
                            PlotHelpers.DrawScaledTextLine(sp.Meta.AxisLeft, sp.Meta.AxisRight, sp.Meta.PlotLeft, sp.Meta.PlotRight, sp.Meta.TitleBottom1, 3, sp.Labs.TitleBottom1, canvas)
                            PlotHelpers.DrawScaledTextLine(sp.Meta.AxisLeft, sp.Meta.AxisRight, sp.Meta.PlotLeft, sp.Meta.PlotRight, sp.Meta.TitleBottom2, 3, sp.Labs.TitleBottom2, canvas)

                            ' Side titles span the vertical range between AxisTop and AxisBottom,
                            ' with mode 0 on the left and 1 on the right.
                            PlotHelpers.DrawTextLine(sp.Meta.TitleLeft1, sp.Meta.AxisTop, sp.Meta.AxisBottom, 0, sp.Labs.TitleLeft1, canvas)
                            PlotHelpers.DrawTextLine(sp.Meta.TitleLeft2, sp.Meta.AxisTop, sp.Meta.AxisBottom, 0, sp.Labs.TitleLeft2, canvas)
                            PlotHelpers.DrawTextLine(sp.Meta.TitleRight1, sp.Meta.AxisTop, sp.Meta.AxisBottom, 1, sp.Labs.TitleRight1, canvas)
                            PlotHelpers.DrawTextLine(sp.Meta.TitleRight2, sp.Meta.AxisTop, sp.Meta.AxisBottom, 1, sp.Labs.TitleRight2, canvas)

                        Case TotalFunctions.Axis_Annotation_Text
                            ' Axis labels pass the axis span for both horizontal ranges, whereas
                            ' the titles also receive the plot edges.
                            PlotHelpers.DrawScaledTextLine(sp.Meta.AxisLeft, sp.Meta.AxisRight, sp.Meta.AxisLeft, sp.Meta.AxisRight, _
                            sp.Meta.AxisLabelTop, 2, sp.AxisTop.Label, canvas)

                            PlotHelpers.DrawScaledTextLine(sp.Meta.AxisLeft, sp.Meta.AxisRight, sp.Meta.AxisLeft, sp.Meta.AxisRight, _
                            sp.Meta.AxisLabelBottom, 3, sp.AxisBottom.Label, canvas)

                            PlotHelpers.DrawTextLine(sp.Meta.AxisLabelLeft, sp.Meta.AxisTop, sp.Meta.AxisBottom, 0, sp.AxisLeft.Label, canvas)
                            PlotHelpers.DrawTextLine(sp.Meta.AxisLabelRight, sp.Meta.AxisTop, sp.Meta.AxisBottom, 1, sp.AxisRight.Label, canvas)

                        Case TotalFunctions.Text_Comment

                            For comment = 1 To sp.Labs.NumComments
                                ' Comments go through this module's own DrawTextLine overload and
                                ' are positioned through the left and bottom axes and Meta.
                                DrawTextLine(sp.Labs.Comments(comment), sp.AxisLeft, sp.AxisBottom, sp.Meta, 1, canvas)
                            Next comment

                    End Select

                Next order

            End Using
        End Using

        ' These restores run after the drawing loop completes. A cancel after the substitutions
        ' branches here as well, so labels changed by ApplyLabelSubstitutions are restored on
        ' those paths too.
RestoreLabels:
        ' These restores match the substitution set one to one: four axis labels, eight titles,
        ' each comment and both legend labels. NumComments must be the same here as when
        ' substitution ran, or some comments are not restored.
        PlotHelpers.RestoreText(sp.AxisTop.Label)
        PlotHelpers.RestoreText(sp.AxisBottom.Label)
        PlotHelpers.RestoreText(sp.AxisLeft.Label)
        PlotHelpers.RestoreText(sp.AxisRight.Label)
        PlotHelpers.RestoreText(sp.Labs.TitleTop1)
        PlotHelpers.RestoreText(sp.Labs.TitleTop2)
        PlotHelpers.RestoreText(sp.Labs.TitleBottom1)
        PlotHelpers.RestoreText(sp.Labs.TitleBottom2)
        PlotHelpers.RestoreText(sp.Labs.TitleLeft1)
        PlotHelpers.RestoreText(sp.Labs.TitleLeft2)
        PlotHelpers.RestoreText(sp.Labs.TitleRight1)
        PlotHelpers.RestoreText(sp.Labs.TitleRight2)
        For k = 1 To sp.Labs.NumComments
            PlotHelpers.RestoreText(sp.Labs.Comments(k))
        Next k
        PlotHelpers.RestoreText(sp.Legend.Label)
        PlotHelpers.RestoreText(sp.Legend.Label2)

    End Sub
End Module
End Namespace
