' Renders a histogram of the X values of a scatter-plot data set into a metafile on disk, all in
' one long procedure. Each row's X value is read and filtered against the bin limits, and the kept
' values are collected with their groups. Unique values, axis scales, bins, an optional density
' trace and the Y range are then computed in that order. A While loop with a GoTo back to its top
' allows the whole calculation to run once more when the left axis comes out too short for the
' tallest bar or curve. Layout follows (label substitution, axis labels, legend, plot area and the
' data-to-pixel maps), and then the items listed in hist.Order are drawn in sequence. Cancellation
' is checked between stages, and once labels have been substituted every cancel leaves through
' RestoreLabels.
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Namespace Charting
Partial Module HistogramLayout
		Public Sub RenderHistogram(ByRef plotIn As Charting2.ScatterPlotInType, ByRef hist As HistogramType, ByRef worker As System.ComponentModel.BackgroundWorker)

			Dim trace As Charting2.DensityTraceType
			Dim Calculate As Boolean
			Dim i As Integer


			' FileExists reports presence as a non-zero value, so any earlier metafile at this
			' path is removed before a new one is opened.
			If FileUtilities.FileExists(plotIn.SPL.MetaFileName) <> 0 Then
				FileUtilities.DeleteFileIfExists(plotIn.SPL.MetaFileName)
			End If

			' The histogram records the metafile path here, before any early return, so it holds
			' the path even when nothing gets drawn.
			hist.MFName = plotIn.SPL.MetaFileName
			Calculate = False
			' Both resources are disposed when the block ends, the metafile before its stream,
			' including when a GoTo or Exit Sub leaves the block.
			Using MfStream As New IO.FileStream(hist.MFName, IO.FileMode.Create), Mf As Metafile = AxisTextDrawing.LoadMetafile(MfStream)


				' Leaving here happens before any label is substituted, so skipping the restore
				' block is harmless.
				If IsNothing(Mf) Then Return
				Using g1 As Graphics = Graphics.FromImage(Mf)

					g1.SmoothingMode = SmoothingMode.AntiAlias


					g1.TextRenderingHint = CType(AppGlobals.RowCount, System.Drawing.Text.TextRenderingHint)


					' This runs before the loop, so a repeated pass through Top2 does not parse
					' the bin limits a second time.
					ParseBinLimits(hist.HP)


Top2:
					' The loop body runs once and ends at Exit While; it only runs again through
					' GoTo Top2, which the Calculate flag limits to a single repeat.
					While True


						AxisTextDrawing.LinkOppositeAxes(hist.AxisTop, hist.AxisLeft)
						AxisTextDrawing.LinkOppositeAxes(hist.AxisBottom, hist.AxisRight)


						ConfigureAxis(2, hist.AxisTop)
						ConfigureAxis(3, hist.AxisBottom)

						PlotHelpers2.LoadAxisSettings(0, hist.AxisLeft)
						PlotHelpers2.LoadAxisSettings(1, hist.AxisRight)

						hist.PD.NumGroups = plotIn.SPL.NumGroups

						' Group names are copied into the symbol groups using 1-based indexes, up
						' to the group count taken from the data set.
						For i = 1 To hist.PD.NumGroups

							hist.Symbols.Group(i).Text = plotIn.SPL.GroupName(i)

						Next



						Dim ValueCalc As Double
						Dim ValueOK As Boolean
						Dim NumData As Integer = 0


						Dim ii2, N1, N2 As Integer
						Dim PlotLowerBound, PlotUpperBound, DataMax, DataMin As Double
						Dim UniqueValues As Double()


						' Each raw X value is checked against the top axis scale setting and the
						' bottom axis plot limits before the bin limits are applied below.
						N1 = hist.AxisTop.Scale
						PlotLowerBound = hist.AxisBottom.Ref.MinPlot
						PlotUpperBound = hist.AxisBottom.Ref.MaxPlot
						' The extreme starting values mean the first accepted value replaces both.
						' A single kept value of 5 gives DataMin = DataMax = 5.
						DataMin = 1.0E+308
						DataMax = -1.0E+308
						' These arrays are declared anew on each pass and sized NumRows+1, with
						' index 0 unused. NumData never exceeds the row index, so it stays within
						' bounds.
						Dim DataTable(plotIn.SPL.NumRows) As Double
						Dim SortedTable(plotIn.SPL.NumRows) As Integer
						Dim SortedGroup(plotIn.SPL.NumRows) As Integer
						Dim GroupTable(plotIn.SPL.NumRows) As Integer
						Dim KeptRows(plotIn.SPL.NumRows) As Charting2.PlotArrayType


						' The filtered rows are packed to the front of each table. If only rows 1
						' and 3 pass, NumData ends at 2 and DataTable(2) holds row 3's value.
						For ii2 = 1 To plotIn.SPL.NumRows
							AxisTextDrawing.TryReadBoundedValue(plotIn.XYData(ii2).X, N1,
PlotLowerBound, PlotUpperBound, ValueCalc, ValueOK)


							' -1.7E+308 marks an unset limit, and for that value the comparison is
							' skipped. Rows rejected here affect neither the bins, the border plots nor DataMin and
							' DataMax.
							If hist.HP.BinIntMin = AppGlobals.MinDoubleLimit Then Else If ValueCalc < hist.HP.BinIntMin Then ValueOK = False
							If hist.HP.BinNumMin = AppGlobals.MinDoubleLimit Then Else If ValueCalc < hist.HP.BinNumMin Then ValueOK = False
							If hist.HP.BinNumMax = AppGlobals.MinDoubleLimit Then Else If ValueCalc > hist.HP.BinNumMax Then ValueOK = False
							If ValueOK Then

								NumData += 1

								DataTable(NumData) = ValueCalc
								GroupTable(NumData) = plotIn.XYData(ii2).Group
								' KeptRows keeps the whole accepted row, which the border plot
								' drawn by item 17 uses instead of the binned values.
								KeptRows(NumData) = plotIn.XYData(ii2)

								If ValueCalc > DataMax Then DataMax = ValueCalc
								If ValueCalc < DataMin Then DataMin = ValueCalc
							End If
						Next ii2


						' With no accepted values the metafile stays empty. This exit also comes
						' before label substitution, so no restore is needed.
						If NumData = 0 Then Return

						' The unique count is reset before extraction so that a repeated pass does
						' not start from the previous total.
						hist.HP.NumUniques = 0

						AppHelpers.ExtractUniqueSeries(NumData, DataTable,
hist.HP.NumUniques, UniqueValues)

						' U is rebuilt only when the distinct count is within MaxUniques. With
						' MaxUniques 20 and 25 distinct values, U is not reallocated and keeps
						' whatever it held before.
						If hist.HP.NumUniques <= hist.HP.MaxUniques Then

							ReDim hist.HP.U(hist.HP.NumUniques)


							For N2 = 1 To hist.HP.NumUniques

								hist.HP.U(N2) = UniqueValues(N2)

							Next N2

						End If


						' Both horizontal axes get the same data range, so top and bottom scale
						' from identical inputs.
						hist.AxisTop.Ref.DataMax = DataMax
						hist.AxisTop.Ref.DataMin = DataMin
						hist.AxisBottom.Ref.DataMax = DataMax
						hist.AxisBottom.Ref.DataMin = DataMin

						hist.PD.Xlogscale = hist.AxisTop.Scale


						' A nice scale is chosen first, then binning runs on those axes, and only
						' after that are the final axis limits computed.
						AxisTextDrawing.ApplyNiceScale(hist.AxisTop, hist.AxisBottom, DataMin, DataMax)


						ApplyBinning(NumData, hist.HP,
hist.AxisTop, hist.AxisBottom)


						PlotHelpers.ComputeAxisLimits(hist.AxisTop)
						PlotHelpers.ComputeAxisLimits(hist.AxisBottom)

						' These X limits feed the horizontal data-to-pixel fit that is computed
						' later in the layout.
						hist.Meta.XMax = hist.AxisTop.Ref.Maximum
						hist.Meta.XMin = hist.AxisTop.Ref.Minimum

						' SortedTable receives indexes into DataTable in sorted order, and
						' DataTable itself is left unsorted.
						SortRoutines.ArgSortDoubles(NumData, DataTable,
SortedTable)


						' SortedGroup lines each sorted position up with its group. If SortedTable
						' is 2,3,1, SortedGroup becomes GroupTable(2), GroupTable(3),
						' GroupTable(1).
						For N2 = 1 To NumData
							SortedGroup(N2) = GroupTable(SortedTable(N2))
						Next N2

						hist.HP.N = NumData

						hist.HP.NumGroups = plotIn.SPL.NumGroups

						' The bins are bounded by the horizontal axis edges held in Meta at this
						' point.
						hist.HP.Bound1 = hist.Meta.AxisLeft
						hist.HP.Bound2 = hist.Meta.AxisRight
						ComputeHistogramBins(hist.HP, DataTable,
SortedTable, SortedGroup)


						' The density trace is computed only when its fill or line is shown.
						' Otherwise XY is cut down to a single cell, and the Y-range code also
						' skips trace.MaxDensity.
						If hist.DTraceLine.ActiveFill + hist.DTraceLine.ActiveLine > 0 Then


							trace.DensityPercent = hist.DTraceLine.iOption2
							trace.NumDensities = hist.DTraceLine.NumCalcs

							trace.Wide = hist.HP.BinWidth

							trace.XMin = hist.AxisBottom.Ref.Minimum
							trace.XMax = hist.AxisBottom.Ref.Maximum

							' XY is reset before the computation so that no points from an earlier
							' pass remain.
							ReDim trace.XY(0, 0)

							ComputeDensityTrace(hist.HP, DataTable,
SortedTable, SortedGroup, trace)


						Else

							ReDim trace.XY(0, 0)

						End If

						' An explicit plot maximum caps the upper edge of each group's last bin. For
						' example, MaxPlot 100 and an upper edge of 105 give 100. The sentinel
						' value means no cap.
						For i = 0 To hist.HP.NumGroupsActive
							If hist.AxisTop.Ref.MaxPlot = AppGlobals.MinDoubleLimit Then Else If hist.AxisTop.Ref.MaxPlot < hist.HP.Bins(i, hist.HP.NumBins).Upper Then hist.HP.Bins(i, hist.HP.NumBins).Upper = hist.AxisTop.Ref.MaxPlot
						Next

						' ya is fixed at 0, so the vertical axis always starts at zero counts.
						Dim ya, yb As Double

						ya = 0

						' Both cases take the tallest of the bin count, the normal curve maximum
						' when that curve is shown, and the trace maximum when the trace is shown.
						' With MaxCount 12, MaxNormal 14.3 and the trace off, yb is 14.3.
						Select Case hist.HP.CumulativeScale


							Case 0
								If hist.Normal.ActiveLine + hist.Normal.ActiveFill > 0 Then
									yb = SpecialFunctions.Maximum(hist.HP.MaxCount, hist.HP.MaxNormal)
								Else
									yb = hist.HP.MaxCount
								End If
								If hist.DTraceLine.ActiveLine + hist.DTraceLine.ActiveFill <> 0 Then

									yb = SpecialFunctions.Maximum(yb, trace.MaxDensity)

								End If

							Case 1


								If hist.Normal.ActiveLine + hist.Normal.ActiveFill > 0 Then
									yb = SpecialFunctions.Maximum(hist.HP.MaxCount, hist.HP.MaxNormal)
								Else
									yb = hist.HP.MaxCount
								End If
								If hist.DTraceLine.ActiveLine + hist.DTraceLine.ActiveFill <> 0 Then

									yb = SpecialFunctions.Maximum(yb, trace.MaxDensity)

								End If


						End Select


						' Left and right axes get the same range, so the two share one vertical
						' scale.
						hist.AxisLeft.Ref.DataMax = yb

						hist.AxisLeft.Ref.DataMin = ya

						hist.AxisRight.Ref.DataMax = yb

						hist.AxisRight.Ref.DataMin = ya

						hist.PD.Ylogscale = hist.AxisLeft.Scale
						AxisTextDrawing.ApplyNiceScale(hist.AxisLeft, hist.AxisRight, ya, yb)


						PlotHelpers.ComputeAxisLimits(hist.AxisLeft)

						PlotHelpers.ComputeAxisLimits(hist.AxisRight)


						' On the first pass, an axis maximum below yb (for example a held maximum
						' of 10 against yb 14.3) clears both held maxima and repeats the whole
						' calculation. Because Calculate is set, the check is skipped on the
						' second pass.
						If Calculate Then
						Else

							If hist.AxisLeft.Ref.Maximum < yb Then

								hist.AxisLeft.Ref.MaxHold = ""
								hist.AxisRight.Ref.MaxHold = ""

								Calculate = True

								GoTo Top2

							End If

						End If

						' These Y limits feed the vertical data-to-pixel fit that is computed
						' later in the layout.
						hist.Meta.YMax = hist.AxisLeft.Ref.Maximum


						hist.Meta.YMin = hist.AxisLeft.Ref.Minimum


						' Cancelling at this point exits directly, because no label has been
						' substituted yet.
						If worker.CancellationPending Then
							Exit Sub
						Else

							SyncAxisFlags(hist)

							hist.PD.N = NumData

							' The Y axis title is chosen from the pair of cumulative mode (0 or 1)
							' and histogram scale (0 to 2), which gives six resource ids. Any
							' other values leave the existing title in place.
							Select Case hist.HP.CumulativeScale

								Case 0

									Select Case hist.HP.HistoScale

										Case 0
											plotIn.SPL.Labels.Y =
StringTable5.GetResourceId(322021)

										Case 1
											plotIn.SPL.Labels.Y =
StringTable5.GetResourceId(322040)


										Case 2
											plotIn.SPL.Labels.Y =
StringTable5.GetResourceId(322099)

									End Select


								Case 1

									Select Case hist.HP.HistoScale

										Case 0
											plotIn.SPL.Labels.Y =
StringTable5.GetResourceId(322152)

										Case 1
											plotIn.SPL.Labels.Y =
StringTable5.GetResourceId(322193)

										Case 2
											plotIn.SPL.Labels.Y =
StringTable5.GetResourceId(322274)

									End Select


							End Select


							' Substitution changes these labels in place. Each label treated here,
							' including every comment and both legend labels, has a matching
							' RestoreText call at RestoreLabels.
							PlotHelpers.ApplyLabelSubstitutions(hist.AxisTop.Label, plotIn.SPL)
							PlotHelpers.ApplyLabelSubstitutions(hist.AxisBottom.Label, plotIn.SPL)
							PlotHelpers.ApplyLabelSubstitutions(hist.AxisLeft.Label, plotIn.SPL)
							PlotHelpers.ApplyLabelSubstitutions(hist.AxisRight.Label, plotIn.SPL)
							PlotHelpers.ApplyLabelSubstitutions(hist.Labs.TitleTop1, plotIn.SPL)
							PlotHelpers.ApplyLabelSubstitutions(hist.Labs.TitleTop2, plotIn.SPL)
							PlotHelpers.ApplyLabelSubstitutions(hist.Labs.TitleBottom1, plotIn.SPL)
							PlotHelpers.ApplyLabelSubstitutions(hist.Labs.TitleBottom2, plotIn.SPL)
							PlotHelpers.ApplyLabelSubstitutions(hist.Labs.TitleLeft1, plotIn.SPL)
							PlotHelpers.ApplyLabelSubstitutions(hist.Labs.TitleLeft2, plotIn.SPL)
							PlotHelpers.ApplyLabelSubstitutions(hist.Labs.TitleRight1, plotIn.SPL)
							PlotHelpers.ApplyLabelSubstitutions(hist.Labs.TitleRight2, plotIn.SPL)

							For i = 1 To hist.Labs.NumComments

								PlotHelpers.ApplyLabelSubstitutions(hist.Labs.Comments(i), plotIn.SPL)

							Next

							PlotHelpers.ApplyLabelSubstitutions(hist.Legend.Label, plotIn.SPL)
							PlotHelpers.ApplyLabelSubstitutions(hist.Legend.Label2, plotIn.SPL)


							' From here on a cancel jumps to RestoreLabels instead of exiting,
							' because the labels now hold substituted text.
							If (worker.CancellationPending = True) Then

								GoTo RestoreLabels

							Else

								' The vertical axes are laid out by the shared helper. The
								' horizontal axes use this module's overload, which also receives
								' the bin data.
								PlotHelpers2.LayoutAxisLabels(hist.AxisLeft, "", g1)

								PlotHelpers2.LayoutAxisLabels(hist.AxisRight, "", g1)

								LayoutAxisLabels(hist.AxisBottom, hist.HP, "", g1)
								LayoutAxisLabels(hist.AxisTop, hist.HP, "", g1)

								AxisTextDrawing.BuildExtraLines(hist.NumExtraLines, hist.ExtraLines,
hist.ExtraLineAddEnds, hist.Line1Hort, hist.Line2Hort, hist.Line1Vert, hist.Line2Vert)

								LegendLayout.UpdateShowLegend(hist.PD.NumGroups, hist.Legend)

								LegendLayout.LayoutLabels(1, hist.Legend, g1)

								' Mode 1 runs before the Entry array is reallocated from
								' NumEntries with 10 spare slots, and mode 2 runs after it. The
								' reallocation discards the earlier entries.
								DrawLegendEntries(1, hist, g1)

								hist.Legend.Entry = New Charting2.LegendEntryStructure(hist.Legend.NumEntries + 10) {}

								DrawLegendEntries(2,
hist, g1)


								' The legend is placed within the data width and height once its
								' entries exist.
								LegendLayout.LayoutLegend(hist.PD.DataWidth,
hist.PD.DataHeight, hist.Legend)

								If (worker.CancellationPending = True) Then

									GoTo RestoreLabels

								Else

									' LayoutPlotArea sets the Meta edges and axis positions that
									' every drawing call below relies on.
									LayoutPlotArea(hist, g1)

									If hist.PD.ShowBackgroundFill <> 0 Then

										' The background fill covers the whole image, from 0 to
										' RightEdge across and from 0 to Bottom down.
										PlotLayoutHelpers.FillPlotArea(hist.PD.BackgroundTransparency, hist.PD.BackgroundFill,
0, hist.Meta.RightEdge,
0, hist.Meta.Bottom, g1)

									End If


									If hist.PD.ShowBackgroundFrame <> 0 Then

										PlotLayoutHelpers.DrawRectangleOutline(hist.PD.BackgroundFrame.Group(0).Transparency, hist.PD.BackgroundFrame,
0, hist.Meta.RightEdge,
0, hist.Meta.Bottom, g1)

									End If


									' The interior rectangle is the axis box widened by the Extend
									' amounts. For example, AxisLeft 80 and ExtendXLeft 5 give
									' XLeft 75.
									Dim XLeft, XRight, YTop, YBottom As Integer


									XLeft = hist.Meta.AxisLeft - hist.Meta.ExtendXLeft

									XRight = hist.Meta.AxisRight + hist.Meta.ExtendXRight

									YTop = hist.Meta.AxisTop - hist.Meta.ExtendYBottom

									YBottom = hist.Meta.AxisBottom + hist.Meta.ExtendYTop

									If hist.PD.ShowInteriorFill <> 0 Then

										PlotLayoutHelpers.FillPlotArea(hist.PD.InteriorTransparency, hist.PD.InteriorFill,
XLeft, XRight, YTop, YBottom, g1)

									End If


									' YMin is paired with AxisBottom and YMax with AxisTop, so
									' values increase upward. With YMin 0, YMax 20, AxisBottom 400
									' and AxisTop 100, the line through (0,400) and (20,100) has
									' slope -15 and intercept 400.
									PlotLayoutHelpers.ComputeLinearFit(hist.Meta.YMin, hist.Meta.YMax, hist.Meta.AxisBottom, hist.Meta.AxisTop, hist.Meta.InterceptY, hist.Meta.SlopeY)

									' XMin maps to AxisLeft and XMax to AxisRight, which gives the
									' horizontal map shared by the top and bottom axes.
									PlotLayoutHelpers.ComputeLinearFit(hist.Meta.XMin, hist.Meta.XMax, hist.Meta.AxisLeft, hist.Meta.AxisRight, hist.Meta.InterceptX, hist.Meta.SlopeX)

									' Top and bottom axes share the X mapping, and left and right
									' share the Y mapping. These must be set before DrawAxisPart
									' and the drawing items below use them.
									hist.AxisBottom.Intercept = hist.Meta.InterceptX

									hist.AxisBottom.Slope = hist.Meta.SlopeX
									hist.AxisTop.Intercept = hist.Meta.InterceptX

									hist.AxisTop.Slope = hist.Meta.SlopeX
									hist.AxisLeft.Intercept = hist.Meta.InterceptY

									hist.AxisLeft.Slope = hist.Meta.SlopeY
									hist.AxisRight.Intercept = hist.Meta.InterceptY

									hist.AxisRight.Slope = hist.Meta.SlopeY


									' Cancellation is checked again before any axis or plot item
									' is drawn.
									If (worker.CancellationPending = True) Then

										GoTo RestoreLabels

									Else

										' Code -1 prepares all four axes before the ordered items.
										' Each item then calls DrawAxisPart again with its own
										' code.
										PlotHelpers.DrawAxisPart(-1,
hist.AxisLeft, hist.Symbols, hist.Meta, g1)

										PlotHelpers.DrawAxisPart(-1,
hist.AxisRight, hist.Symbols, hist.Meta, g1)

										PlotHelpers.DrawAxisPart(-1,
hist.AxisTop, hist.Symbols, hist.Meta, g1)

										PlotHelpers.DrawAxisPart(-1,
hist.AxisBottom, hist.Symbols, hist.Meta, g1)

										Dim ItemNum As Integer

										' hist.Order lists drawing codes from index 0 to NumOrder,
										' and later items paint over earlier ones. A code with no
										' Case below draws nothing, and cancellation is checked
										' before each item.
										For ItemNum = 0 To hist.NumOrder


											If worker.CancellationPending Then
												GoTo RestoreLabels
											End If

											Select Case hist.Order(ItemNum)

												Case 18
													If hist.Legend.ShowLegend <> 0 Then
														DrawLegend(hist, g1)
													End If

												' The border plot is drawn from the kept raw rows
												' only when the dot or box border is active.
												Case 17
													Dim iii As Boolean = False


													If hist.BorderDotHort.Active +
hist.BorderBoxHort.Active <> 0 Then

														iii = True
													End If


													If iii Then

														DrawHistogramBorders(hist, KeptRows, g1)
													End If


												' Code 5 draws the tick labels of the top and bottom
												' axes, each only if that axis is active.
												Case 5


													If hist.AxisTop.Ref.Active <> 0 Then

														PlotLayoutHelpers.DrawAxisLabels(hist.AxisTop,
g1)

													End If


													If hist.AxisBottom.Ref.Active <> 0 Then
														PlotLayoutHelpers.DrawAxisLabels(hist.AxisBottom,
g1)
													End If


												' An axis line is drawn only when its Active value
												' is exactly 1; any other non-zero value skips it.
												Case 4


													If hist.AxisTop.Line.Active = 1 Then

														PlotHelpers.DrawAxisPart(4,
hist.AxisTop, hist.Symbols, hist.Meta, g1)

													End If


													If hist.AxisBottom.Line.Active = 1 Then

														PlotHelpers.DrawAxisPart(4,
hist.AxisBottom, hist.Symbols, hist.Meta, g1)

													End If

												' Ticks are drawn for an axis when either its major
												' or its minor ticks are active. The flag is reset
												' between the top and bottom axes.
												Case 6
													Dim xSpinesH As Boolean = False


													If hist.AxisTop.TickMajor.Active <> 0 Then

														xSpinesH = True
													End If


													If hist.AxisTop.TickMinor.Active <> 0 Then

														xSpinesH = True
													End If


													If xSpinesH Then

														PlotHelpers.DrawAxisPart(6,
hist.AxisTop, hist.Symbols, hist.Meta, g1)

													End If

													xSpinesH = False


													If hist.AxisBottom.TickMajor.Active <> 0 Then

														xSpinesH = True
													End If


													If hist.AxisBottom.TickMinor.Active <> 0 Then

														xSpinesH = True
													End If

													If xSpinesH Then

														PlotHelpers.DrawAxisPart(6,
hist.AxisBottom, hist.Symbols, hist.Meta, g1)

													End If

												' After the top and bottom grids, the extra lines
												' for mode 3 are drawn using the left and top axis
												' mappings.
												Case 2
													Dim gggg As Boolean = False


													If hist.AxisTop.GridMajor.Active <> 0 Then

														gggg = True
													End If


													If hist.AxisTop.GridMinor.Active <> 0 Then

														gggg = True
													End If


													If gggg Then

														PlotHelpers.DrawAxisPart(2,
hist.AxisTop, hist.Symbols, hist.Meta, g1)

													End If

													gggg = False


													If hist.AxisBottom.GridMajor.Active <> 0 Then

														gggg = True
													End If


													If hist.AxisBottom.GridMinor.Active <> 0 Then

														gggg = True
													End If


													If gggg Then

														PlotHelpers.DrawAxisPart(2,
hist.AxisBottom, hist.Symbols, hist.Meta, g1)

													End If

													AxisTextDrawing.DrawExtraLines(3, hist.Meta,
hist.NumExtraLines, hist.ExtraLines, hist.ExtraLineAddEnds, hist.AxisLeft, hist.AxisTop, hist.Symbols, g1)

												' Code 8 draws the tick labels of the left and right
												' axes, each only if that axis is active.
												Case 8


													If hist.AxisLeft.Ref.Active <> 0 Then
														PlotLayoutHelpers.DrawAxisLabels(hist.AxisLeft,
g1)
													End If


													If hist.AxisRight.Ref.Active <> 0 Then
														PlotLayoutHelpers.DrawAxisLabels(hist.AxisRight,
g1)
													End If

												Case 7


													If hist.AxisLeft.Line.Active = 1 Then

														PlotHelpers.DrawAxisPart(7,
hist.AxisLeft, hist.Symbols, hist.Meta, g1)

													End If


													If hist.AxisRight.Line.Active = 1 Then

														PlotHelpers.DrawAxisPart(7,
hist.AxisRight, hist.Symbols, hist.Meta, g1)

													End If

												Case 9
													Dim VertSpinesLeft As Boolean = False


													If hist.AxisLeft.TickMajor.Active <> 0 Then

														VertSpinesLeft = True
													End If


													If hist.AxisLeft.TickMinor.Active <> 0 Then

														VertSpinesLeft = True
													End If


													If VertSpinesLeft Then

														PlotHelpers.DrawAxisPart(9,
hist.AxisLeft, hist.Symbols, hist.Meta, g1)

													End If

													VertSpinesLeft = False


													If hist.AxisRight.TickMajor.Active <> 0 Then

														VertSpinesLeft = True
													End If


													If hist.AxisRight.TickMinor.Active <> 0 Then

														VertSpinesLeft = True
													End If


													If VertSpinesLeft Then

														PlotHelpers.DrawAxisPart(9,
hist.AxisRight, hist.Symbols, hist.Meta, g1)

													End If

												' After the left and right grids, the extra lines
												' for mode 5 are drawn over them.
												Case 3
													Dim ggg As Boolean = False


													If hist.AxisLeft.GridMajor.Active <> 0 Then

														ggg = True
													End If


													If hist.AxisLeft.GridMinor.Active <> 0 Then

														ggg = True
													End If

													If ggg Then

														PlotHelpers.DrawAxisPart(3,
hist.AxisLeft, hist.Symbols, hist.Meta, g1)

													End If

													ggg = False


													If hist.AxisRight.GridMajor.Active <> 0 Then

														ggg = True
													End If


													If hist.AxisRight.GridMinor.Active <> 0 Then

														ggg = True
													End If

													If ggg Then

														PlotHelpers.DrawAxisPart(3,
hist.AxisRight, hist.Symbols, hist.Meta, g1)

													End If

													AxisTextDrawing.DrawExtraLines(5, hist.Meta,
hist.NumExtraLines, hist.ExtraLines, hist.ExtraLineAddEnds, hist.AxisLeft, hist.AxisTop, hist.Symbols, g1)

												Case 15

													If hist.NumLines <= 0 Then
													Else
														AxisTextDrawing.DrawActiveLines(hist.NumLines, hist.Line, hist.Meta, hist.AxisLeft, hist.AxisTop, g1)
													End If

												' Bars are drawn from the unsorted values together
												' with the sorted index and group tables built
												' above.
												Case 10
													DrawHistogram(hist.HP, hist.Meta, DataTable, SortedTable, SortedGroup, hist.Symbols, g1)


												' The trace is drawn only under the same
												' fill-or-line condition that decided whether it was
												' computed.
												Case 11
													If hist.DTraceLine.ActiveFill + hist.DTraceLine.ActiveLine <= 0 Then
													Else
														DrawDensityTrace(hist.DTraceLine, hist.HP, hist.Meta, trace, g1)
													End If


												Case 12
													If hist.FreqPoly.ActiveFill + hist.FreqPoly.ActiveLine <= 0 Then
													Else
														DrawFreqPolygon(hist.FreqPoly, hist.HP, hist.Meta, g1)
													End If

												Case 13

													If hist.Normal.ActiveFill + hist.Normal.ActiveLine <= 0 Then
													Else
														DrawNormalCurve(hist.Normal, hist.HP, hist.Meta, g1)
													End If


												Case 14
													If hist.MeanLineHort.ActiveLine = 0 Then
													Else
														DrawGroupMeans(hist.MeanLineHort, hist.HP, hist.Meta, g1)
													End If


												' Code 0 draws the titles. The top and bottom titles
												' are placed using both the axis span and the plot
												' span, while the left and right titles run along
												' the vertical axis span, with 0 and 1 selecting the
												' side.
												Case 0
													PlotHelpers.DrawScaledTextLine(
hist.Meta.AxisLeft, hist.Meta.AxisRight, hist.Meta.PlotLeft, hist.Meta.PlotRight,
hist.Meta.TitleTop1, 2,
hist.Labs.TitleTop1, g1)

													PlotHelpers.DrawScaledTextLine(
hist.Meta.AxisLeft, hist.Meta.AxisRight, hist.Meta.PlotLeft, hist.Meta.PlotRight,
hist.Meta.TitleTop2, 2,
hist.Labs.TitleTop2, g1)

													PlotHelpers.DrawScaledTextLine(
hist.Meta.AxisLeft, hist.Meta.AxisRight, hist.Meta.PlotLeft, hist.Meta.PlotRight,
hist.Meta.TitleBottom1, 3,
hist.Labs.TitleBottom1, g1)

													PlotHelpers.DrawScaledTextLine(
hist.Meta.AxisLeft, hist.Meta.AxisRight, hist.Meta.PlotLeft, hist.Meta.PlotRight,
hist.Meta.TitleBottom2, 3,
hist.Labs.TitleBottom2, g1)

													PlotHelpers.DrawTextLine(
hist.Meta.TitleLeft1,
hist.Meta.AxisTop, hist.Meta.AxisBottom,
0, hist.Labs.TitleLeft1, g1)

													PlotHelpers.DrawTextLine(
hist.Meta.TitleLeft2,
hist.Meta.AxisTop, hist.Meta.AxisBottom,
0, hist.Labs.TitleLeft2, g1)

													PlotHelpers.DrawTextLine(
hist.Meta.TitleRight1,
hist.Meta.AxisTop, hist.Meta.AxisBottom,
1, hist.Labs.TitleRight1, g1)

													PlotHelpers.DrawTextLine(
hist.Meta.TitleRight2,
hist.Meta.AxisTop, hist.Meta.AxisBottom,
1, hist.Labs.TitleRight2, g1)


												' Code 1 draws the four axis titles. The top and
												' bottom titles are placed against the axis span
												' only.
												Case 1
													PlotHelpers.DrawScaledTextLine(
hist.Meta.AxisLeft, hist.Meta.AxisRight,
hist.Meta.AxisLeft, hist.Meta.AxisRight,
hist.Meta.AxisLabelTop, 2,
hist.AxisTop.Label, g1)

													PlotHelpers.DrawScaledTextLine(
hist.Meta.AxisLeft, hist.Meta.AxisRight,
hist.Meta.AxisLeft, hist.Meta.AxisRight,
hist.Meta.AxisLabelBottom, 3,
hist.AxisBottom.Label, g1)

													PlotHelpers.DrawTextLine(
hist.Meta.AxisLabelLeft,
hist.Meta.AxisTop, hist.Meta.AxisBottom,
0, hist.AxisLeft.Label, g1)

													PlotHelpers.DrawTextLine(
hist.Meta.AxisLabelRight,
hist.Meta.AxisTop, hist.Meta.AxisBottom,
1, hist.AxisRight.Label, g1)


												' Each comment is drawn through the left and bottom
												' axes, so its position follows the vertical and
												' horizontal data maps.
												Case 16

													For i = 1 To hist.Labs.NumComments


														AxisTextDrawing.DrawTextLine(hist.Labs.Comments(i),
hist.AxisLeft, hist.AxisBottom, hist.Meta, 1, g1)


													Next i
											End Select
										Next ItemNum
									End If
								End If
							End If
						End If

						' A normal pass ends the loop here and continues to RestoreLabels once the
						' metafile has been closed.
						Exit While
					End While
				End Using
			End Using

			' Labels are restored after the metafile has been closed, also when a cancel after the
			' substitutions branches here.
RestoreLabels:
			' Restoring on normal completion as well means the next render starts from the
			' unsubstituted label text.
			PlotHelpers.RestoreText(hist.AxisTop.Label)
			PlotHelpers.RestoreText(hist.AxisBottom.Label)
			PlotHelpers.RestoreText(hist.AxisLeft.Label)
			PlotHelpers.RestoreText(hist.AxisRight.Label)
			PlotHelpers.RestoreText(hist.Labs.TitleTop1)
			PlotHelpers.RestoreText(hist.Labs.TitleTop2)
			PlotHelpers.RestoreText(hist.Labs.TitleBottom1)
			PlotHelpers.RestoreText(hist.Labs.TitleBottom2)
			PlotHelpers.RestoreText(hist.Labs.TitleLeft1)
			PlotHelpers.RestoreText(hist.Labs.TitleLeft2)
			PlotHelpers.RestoreText(hist.Labs.TitleRight1)
			PlotHelpers.RestoreText(hist.Labs.TitleRight2)

			For i = 1 To hist.Labs.NumComments

				PlotHelpers.RestoreText(hist.Labs.Comments(i))

			Next

			PlotHelpers.RestoreText(hist.Legend.Label)
			PlotHelpers.RestoreText(hist.Legend.Label2)

		End Sub
End Module
End Namespace
