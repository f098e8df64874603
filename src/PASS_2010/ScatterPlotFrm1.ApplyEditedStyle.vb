' Writes one style value from the form's editing buffers back into the matching part of the _plot
' chart model, then starts background work. GhostReset reads SelectedSymbolKind to pick the
' target. For targets picked from a list, it reads the current row of one of the form's list boxes
' and maps that row through an index array such as GroupOrder or SymbolIndexMap. Structured values
' go through AppHelpers.DeepClone and are cast to the target's Charting2 type, while codes 612 to
' 620 copy plain numbers. The buffer a code reads must already hold the intended value, because
' whatever it holds is written. Option Strict Off lets those numbers be assigned to the chart
' fields with implicit conversions checked at run time.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.collections.Generic
Imports Charting
Namespace PASS_2010
Partial Public NotInheritable Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each call writes to at most one target, or to one pair of targets for the grid, axis-pair
    ''' and 620 codes. The code in SelectedSymbolKind decides which buffer is read: _textLineData,
    ''' _fillData, _symbolData, _tickmarkData, _barSettings, the axis buffers, _metaSettings, the
    ''' line buffers, the border buffers or the _valueOffset fields. StartBackgroundWork is called
    ''' at the end whatever the code was.
    ''' </summary>
    Public Sub GhostReset() '30Apr08
        ' k, i and J are only loop counters in case 620. K1 and i1 hold the GlAB slot found
        ' through GroupOrder in cases 20, 21, 35 and 36.
        Dim i, k, i1, J, K1 As Integer
        ' A code that matches no Case writes nothing and falls through to StartBackgroundWork.
        ' This includes 0, negative values and anything above 620.
        Select Case SelectedSymbolKind
            Case 1
                ' Codes 1 to 8 write the eight title slots under _plot.Labs in the order Top1,
                ' Top2, Bottom1, Bottom2, Left1, Left2, Right1, Right2. Each one is filled from
                ' _textLineData. If DeepClone returns an object that is not a TextLineStructure,
                ' CType throws InvalidCastException, and StartBackgroundWork is then not reached.
                _plot.Labs.TitleTop1 = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 2
                _plot.Labs.TitleTop2 = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 3
                _plot.Labs.TitleBottom1 = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 4
                _plot.Labs.TitleBottom2 = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 5
                _plot.Labs.TitleLeft1 = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 6
                _plot.Labs.TitleLeft2 = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 7
                _plot.Labs.TitleRight1 = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 8
                _plot.Labs.TitleRight2 = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 9
                ' Code 117 writes this same Legend.Label target from the same buffer, so codes 9
                ' and 117 have the same effect.
                _plot.Legend.Label = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 10
                ' Codes 10 to 13 write each axis's Ref.Label and codes 14 to 17 write its plain
                ' Label. In the 100 block the order is swapped: 109 to 112 write Label and 113 to
                ' 116 write Ref.Label. For example, both 10 and 113 set AxisLeft.Ref.Label.
                _plot.AxisLeft.Ref.Label = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 11
                _plot.AxisRight.Ref.Label = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 12
                _plot.AxisTop.Ref.Label = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 13
                _plot.AxisBottom.Ref.Label = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 14
                _plot.AxisLeft.Label = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 15
                _plot.AxisRight.Label = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 16
                _plot.AxisTop.Label = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 17
                _plot.AxisBottom.Label = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 18, 19
                ' Codes 18 and 19 always write slot 0 of GLab and ignore any list selection. Cases
                ' 22/24, 26/28 and 30/32 do the same for TLab, VLab and SLab.
                _plot.Legend.GLab(0).TxT = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 20, 21
                ' SelectedIndex is zero-based, and the +1 turns it into a one-based position in
                ' GroupOrder, which gives the GLab slot. For example, choosing the third row gives
                ' SelectedIndex 2, so GroupOrder(3) is read. With no selection, a SelectedIndex of
                ' -1 becomes 0 and reads GroupOrder(0).
                K1 = _plot.Legend.GroupOrder(GetCheckedListBox4().SelectedIndex + 1)
                _plot.Legend.GLab(K1).TxT = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 22, 24
                ' Each legend label family has two kinds of code. One kind writes the TxT of slot
                ' 0. The other writes the TxT of the slot mapped from the selected list row. The
                ' map and list box differ by family: _indexesA with list box 1 for TLab,
                ' SymbolIndexMap with list box 3 for VLab, and ExtraSymbolIndexMap with list box 2
                ' for SLab.
                _plot.Legend.TLab(0).TxT = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 23, 25
                ' The +1 shifts the zero-based row into the one-based positions of _indexesA. An
                ' index outside the array or outside TLab throws IndexOutOfRangeException before
                ' any assignment happens.
                _plot.Legend.TLab(_indexesA(GetCheckedListBox1().SelectedIndex + 1)).TxT = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 26, 28
                _plot.Legend.VLab(0).TxT = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 27, 29
                _plot.Legend.VLab(SymbolIndexMap(GetCheckedListBox3().SelectedIndex + 1)).TxT = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 30, 32
                _plot.Legend.SLab(0).TxT = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 31, 33
                _plot.Legend.SLab(ExtraSymbolIndexMap(GetCheckedListBox2().SelectedIndex + 1)).TxT = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 34
                ' Code 118 writes this same Legend.Label2 from _textLineData, so codes 34 and 118
                ' are interchangeable.
                _plot.Legend.Label2 = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 35, 36
                ' Codes 35 to 42 mirror the list-driven TxT cases above, using the same list boxes
                ' and index maps. The difference is that they write the entry's Title instead of
                ' its TxT.
                i1 = _plot.Legend.GroupOrder(GetCheckedListBox4().SelectedIndex + 1)
                _plot.Legend.GLab(i1).Title = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 37, 38
                _plot.Legend.TLab(_indexesA(GetCheckedListBox1().SelectedIndex + 1)).Title = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 39, 40
                _plot.Legend.VLab(SymbolIndexMap(GetCheckedListBox3().SelectedIndex + 1)).Title = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 41, 42
                _plot.Legend.SLab(ExtraSymbolIndexMap(GetCheckedListBox2().SelectedIndex + 1)).Title = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 43
                ' Codes 43 to 45 take _fillData and write the legend fill, the plot background
                ' fill and the interior fill.
                _plot.Legend.Fill = CType(AppHelpers.DeepClone(_fillData), Charting2.FillStructure)
            Case 44
                _plot.PD.BackgroundFill = CType(AppHelpers.DeepClone(_fillData), Charting2.FillStructure)
            Case 45
                _plot.PD.InteriorFill = CType(AppHelpers.DeepClone(_fillData), Charting2.FillStructure)
            Case 46
                ' Codes 46 and 47 do not use any list box. They write Group(SelectedSymbolIndex)
                ' directly: 46 in ExtraSymbols and 47 in Symbols, both from _symbolData.
                _plot.ExtraSymbols.Group(SelectedSymbolIndex) = CType(AppHelpers.DeepClone(_symbolData), Charting2.SymbolStructure)
            Case 47
                _plot.Symbols.Group(SelectedSymbolIndex) = CType(AppHelpers.DeepClone(_symbolData), Charting2.SymbolStructure)
            Case 101
                ' Codes 101 to 118 reach the same title, axis and legend text targets as codes 1
                ' to 17 and 34, in a different order. This is why one buffer, _textLineData,
                ' serves both blocks.
                _plot.Labs.TitleTop1 = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 102
                _plot.Labs.TitleTop2 = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 103
                _plot.Labs.TitleBottom1 = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 104
                _plot.Labs.TitleBottom2 = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 105
                _plot.Labs.TitleLeft1 = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 106
                _plot.Labs.TitleLeft2 = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 107
                _plot.Labs.TitleRight1 = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 108
                _plot.Labs.TitleRight2 = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 109
                _plot.AxisLeft.Label = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 110
                _plot.AxisRight.Label = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 111
                _plot.AxisTop.Label = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 112
                _plot.AxisBottom.Label = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 113
                _plot.AxisLeft.Ref.Label = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 114
                _plot.AxisRight.Ref.Label = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 115
                _plot.AxisTop.Ref.Label = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 116
                _plot.AxisBottom.Ref.Label = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 117
                _plot.Legend.Label = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 118
                _plot.Legend.Label2 = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 201
                ' Codes 201 to 208 go side by side in the order left, right, top, bottom. The odd
                ' code of each pair writes TickMajor and the even code writes TickMinor. For
                ' example, 205 is AxisTop.TickMajor.
                _plot.AxisLeft.TickMajor = CType(AppHelpers.DeepClone(_tickmarkData), Charting2.TickmarkStructure)
            Case 202
                _plot.AxisLeft.TickMinor = CType(AppHelpers.DeepClone(_tickmarkData), Charting2.TickmarkStructure)
            Case 203
                _plot.AxisRight.TickMajor = CType(AppHelpers.DeepClone(_tickmarkData), Charting2.TickmarkStructure)
            Case 204
                _plot.AxisRight.TickMinor = CType(AppHelpers.DeepClone(_tickmarkData), Charting2.TickmarkStructure)
            Case 205
                _plot.AxisTop.TickMajor = CType(AppHelpers.DeepClone(_tickmarkData), Charting2.TickmarkStructure)
            Case 206
                _plot.AxisTop.TickMinor = CType(AppHelpers.DeepClone(_tickmarkData), Charting2.TickmarkStructure)
            Case 207
                _plot.AxisBottom.TickMajor = CType(AppHelpers.DeepClone(_tickmarkData), Charting2.TickmarkStructure)
            Case 208
                _plot.AxisBottom.TickMinor = CType(AppHelpers.DeepClone(_tickmarkData), Charting2.TickmarkStructure)
            Case 209
                ' Codes 209 to 212 and 213 to 216 use the same left, right, top, bottom order. The
                ' first group writes the data tick marks from _tickmarkData and the second writes
                ' the data bars from _barSettings.
                _plot.DataTickLeft = CType(AppHelpers.DeepClone(_tickmarkData), Charting2.TickmarkStructure)
            Case 210
                _plot.DataTickRight = CType(AppHelpers.DeepClone(_tickmarkData), Charting2.TickmarkStructure)
            Case 211
                _plot.DataTickTop = CType(AppHelpers.DeepClone(_tickmarkData), Charting2.TickmarkStructure)
            Case 212
                _plot.DataTickBottom = CType(AppHelpers.DeepClone(_tickmarkData), Charting2.TickmarkStructure)
            Case 213
                _plot.DataBarLeft = CType(AppHelpers.DeepClone(_barSettings), Charting2.BarType)
            Case 214
                _plot.DataBarRight = CType(AppHelpers.DeepClone(_barSettings), Charting2.BarType)
            Case 215
                _plot.DataBarTop = CType(AppHelpers.DeepClone(_barSettings), Charting2.BarType)
            Case 216
                _plot.DataBarBottom = CType(AppHelpers.DeepClone(_barSettings), Charting2.BarType)
            Case 217
                ' Code 217 replaces two whole axis records at once: AxisTop from _xAxisParams and
                ' AxisBottom from _yAxisParams. Any Line, Label, tick or grid settings written
                ' earlier to these axes by other codes are replaced along with the rest.
                _plot.AxisTop = CType(AppHelpers.DeepClone(_xAxisParams), Charting2.AxisParmsType)
                _plot.AxisBottom = CType(AppHelpers.DeepClone(_yAxisParams), Charting2.AxisParmsType)
            Case 218
                ' Code 218 does the same for the other pair. AxisLeft comes from _xAxisParams and
                ' AxisRight from _yAxisParams, so the meaning of the two buffers depends on which
                ' of 217 or 218 is used.
                _plot.AxisLeft = CType(AppHelpers.DeepClone(_xAxisParams), Charting2.AxisParmsType)
                _plot.AxisRight = CType(AppHelpers.DeepClone(_yAxisParams), Charting2.AxisParmsType)
            Case 219, 220
                ' Codes 219 and 220 both replace the whole Meta record from _metaSettings.
                _plot.Meta = CType(AppHelpers.DeepClone(_metaSettings), Charting2.MetaType)
            Case 301 'Axis
                ' _borderWidth picks the part to write. 0 writes Line from _lineGroupsData, 1
                ' writes LineAddEnds from _lineAddEnds, and any other value writes nothing. Every
                ' later 'Axis, '2Col and 'DLine case, 319, 320, 328, 329 and 601 to 611 follow the
                ' same rule.
                Select Case _borderWidth
                    Case 0 'left
                        _plot.AxisLeft.Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                    Case 1
                        _plot.AxisLeft.LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                End Select
            Case 302 'Axis
                Select Case _borderWidth
                    Case 0 'right
                        _plot.AxisRight.Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                    Case 1
                        _plot.AxisRight.LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                End Select
            Case 303 'Axis
                Select Case _borderWidth
                    Case 0 'top
                        _plot.AxisTop.Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                    Case 1
                        _plot.AxisTop.LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                End Select
            Case 304 'Axis
                Select Case _borderWidth
                    Case 0 'bottom
                        _plot.AxisBottom.Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                    Case 1
                        _plot.AxisBottom.LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                End Select
            Case 305 'Axis
                Select Case _borderWidth
                    Case 0
                        ' Codes 305 to 308 write one grid setting to two axes. 305 and 306 cover
                        ' the major and minor grid of left and right, and 307 and 308 cover bottom
                        ' and top. Each side gets its own DeepClone result from the same buffer.
                        _plot.AxisLeft.GridMajor.Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                        _plot.AxisRight.GridMajor.Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                    Case 1
                        _plot.AxisLeft.GridMajor.LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                        _plot.AxisRight.GridMajor.LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                End Select
            Case 306 'Axis
                Select Case _borderWidth
                    Case 0
                        _plot.AxisLeft.GridMinor.Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                        _plot.AxisRight.GridMinor.Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                    Case 1
                        _plot.AxisLeft.GridMinor.LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                        _plot.AxisRight.GridMinor.LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                End Select
            Case 307 'Axis
                Select Case _borderWidth
                    Case 0
                        _plot.AxisBottom.GridMajor.Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                        _plot.AxisTop.GridMajor.Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                    Case 1
                        _plot.AxisBottom.GridMajor.LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                        _plot.AxisTop.GridMajor.LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                End Select
            Case 308 'Axis
                Select Case _borderWidth
                    Case 0
                        _plot.AxisBottom.GridMinor.Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                        _plot.AxisTop.GridMinor.Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                    Case 1
                        _plot.AxisBottom.GridMinor.LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                        _plot.AxisTop.GridMinor.LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                End Select
            Case 309 '2Col
                Select Case _borderWidth
                    Case 0 'line
                        ' Codes 309 to 312 write Line1Vert, Line2Vert, Line1Hort and Line2Hort in
                        ' that order.
                        _plot.Line1Vert.Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                    Case 1 'addends
                        _plot.Line1Vert.LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                End Select
            Case 310 '2Col
                Select Case _borderWidth
                    Case 0 'line
                        _plot.Line2Vert.Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                    Case 1 'addends
                        _plot.Line2Vert.LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                End Select
            Case 311 '2Col
                Select Case _borderWidth
                    Case 0 'line
                        _plot.Line1Hort.Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                    Case 1 'addends
                        _plot.Line1Hort.LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                End Select
            Case 312 '2Col
                Select Case _borderWidth
                    Case 0 'line
                        _plot.Line2Hort.Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                    Case 1 'addends
                        _plot.Line2Hort.LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                End Select
            Case 313
                ' Codes 313 to 316 and 324 to 327 replace whole border records, each in a vertical
                ' then horizontal pair. Box and dot use _borderBoxPlot and _borderDotPlot, while
                ' histogram and trace use _borderHisto and _borderDTrace.
                _plot.BorderBoxVert = CType(AppHelpers.DeepClone(_borderBoxPlot), Charting2.BorderBoxPlotType)
            Case 314
                _plot.BorderBoxHort = CType(AppHelpers.DeepClone(_borderBoxPlot), Charting2.BorderBoxPlotType)
            Case 315
                _plot.BorderDotVert = CType(AppHelpers.DeepClone(_borderDotPlot), Charting2.BorderDotPlotType)
            Case 316
                _plot.BorderDotHort = CType(AppHelpers.DeepClone(_borderDotPlot), Charting2.BorderDotPlotType)
            Case 317 'DLine
                Select Case _borderWidth
                    Case 0 'line
                        ' The data line codes are 317 left, 318 right, 322 top and 323 bottom.
                        ' Codes 319 to 321 sit between them and write other targets.
                        _plot.DataLineLeft.Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                    Case 1 'addends
                        _plot.DataLineLeft.LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                End Select
            Case 318 'DLine
                Select Case _borderWidth
                    Case 0 'line
                        _plot.DataLineRight.Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                    Case 1 'addends
                        _plot.DataLineRight.LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                End Select
            Case 319
                Select Case _borderWidth
                    Case 0 'line
                        ' For the legend, _borderWidth 0 writes Frame and 1 writes FrameAddEnds
                        ' instead of Line and LineAddEnds.
                        _plot.Legend.Frame = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                    Case 1 'addends
                        _plot.Legend.FrameAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                End Select
            Case 320
                Select Case _borderWidth
                    Case 0 'line
                        ' _plot.Line is indexed directly by the one-based row of list box 5, with
                        ' no index map in between. For example, the first row writes Line(1). The
                        ' list box is read again in each branch.
                        _plot.Line(GetCheckedListBox5().SelectedIndex + 1).Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                    Case 1 'addends
                        _plot.Line(GetCheckedListBox5().SelectedIndex + 1).LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                End Select
            Case 321
                ' Code 321 writes the comment slot matching the selected row of list box 7 plus
                ' one.
                _plot.Labs.Comments(GetCheckedListBox7().SelectedIndex + 1) = CType(AppHelpers.DeepClone(_textLineData), Charting2.TextLineStructure)
            Case 322 'DLine
                Select Case _borderWidth
                    Case 0 'line
                        _plot.DataLineTop.Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                    Case 1 'addends
                        _plot.DataLineTop.LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                End Select
            Case 323 'DLine
                Select Case _borderWidth
                    Case 0 'line
                        _plot.DataLineBottom.Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                    Case 1 'addends
                        _plot.DataLineBottom.LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                End Select
            Case 324
                _plot.BorderHistoVert = CType(AppHelpers.DeepClone(_borderHisto), Charting2.BorderHistoType)
            Case 325
                _plot.BorderHistoHort = CType(AppHelpers.DeepClone(_borderHisto), Charting2.BorderHistoType)
            Case 326
                _plot.BorderDTraceVert = CType(AppHelpers.DeepClone(_borderDTrace), Charting2.BorderDTraceType)
            Case 327
                _plot.BorderDTraceHort = CType(AppHelpers.DeepClone(_borderDTrace), Charting2.BorderDTraceType)
            Case 328
                Select Case _borderWidth
                    Case 0 'line
                        ' Code 328 styles Sun. Code 329 writes BackgroundFrame and
                        ' BackgroundFrameAddEnds under PD, using the same _borderWidth switch.
                        _plot.Sun.Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                    Case 1 'addends
                        _plot.Sun.LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                End Select
            Case 329
                Select Case _borderWidth
                    Case 0 'line
                        _plot.PD.BackgroundFrame = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                    Case 1 'addends
                        _plot.PD.BackgroundFrameAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                End Select
            Case 601 'Fit
                Select Case _borderWidth
                    Case 0 'line
                        ' Codes 601 to 609 style the fitted and derived lines: RegLine, ResidLine,
                        ' Poly, CLInd, CLMean, Lowess, MedSmooth, Spline, ConnLine.
                        _plot.RegLine.Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                    Case 1 'addends
                        _plot.RegLine.LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                End Select
            Case 602 'Fit
                Select Case _borderWidth
                    Case 0 'line
                        _plot.ResidLine.Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                    Case 1 'addends
                        _plot.ResidLine.LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                End Select
            Case 603 'Fit
                Select Case _borderWidth
                    Case 0 'line
                        _plot.Poly.Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                    Case 1 'addends
                        _plot.Poly.LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                End Select
            Case 604 'Fit
                Select Case _borderWidth
                    Case 0 'line
                        _plot.CLInd.Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                    Case 1 'addends
                        _plot.CLInd.LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                End Select
            Case 605 'Fit
                Select Case _borderWidth
                    Case 0 'line
                        _plot.CLMean.Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                    Case 1 'addends
                        _plot.CLMean.LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                End Select
            Case 606 'Fit
                Select Case _borderWidth
                    Case 0 'line
                        _plot.Lowess.Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                    Case 1 'addends
                        _plot.Lowess.LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                End Select
            Case 607 'Fit
                Select Case _borderWidth
                    Case 0 'line
                        _plot.MedSmooth.Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                    Case 1 'addends
                        _plot.MedSmooth.LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                End Select
            Case 608 'Fit
                Select Case _borderWidth
                    Case 0 'line
                        _plot.Spline.Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                    Case 1 'addends
                        _plot.Spline.LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                End Select
            Case 609 'Fit
                Select Case _borderWidth
                    Case 0 'line
                        _plot.ConnLine.Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                    Case 1 'addends
                        _plot.ConnLine.LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                End Select
            Case 610
                Select Case _borderWidth
                    Case 0 'line
                        ' Codes 610 and 611 style the vertical and horizontal mean lines.
                        _plot.MeanLineVert.Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                    Case 1 'addends
                        _plot.MeanLineVert.LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                End Select
            Case 611
                Select Case _borderWidth
                    Case 0 'line
                        _plot.MeanLineHort.Line = CType(AppHelpers.DeepClone(_lineGroupsData), Charting2.LineGroupsStructure)
                    Case 1 'addends
                        _plot.MeanLineHort.LineAddEnds = CType(AppHelpers.DeepClone(_lineAddEnds), Charting2.LineAddEndsType)
                End Select
            Case 612 'Fit
                ' Codes 612 to 619 copy scalar settings rather than structures, so DeepClone is
                ' not used. Which _valueOffset field feeds which option differs by target, so each
                ' case has to be read on its own.
                _plot.RegLine.Option1 = _valueOffsetA
            Case 613 'Fit
                _plot.CLInd.NumCalcs = _valueOffsetA
                ' For both confidence lines, _valueOffsetA goes to NumCalcs and _scaleFactor goes
                ' to Alpha.
                _plot.CLInd.Alpha = _scaleFactor
            Case 614 'Fit
                _plot.CLMean.NumCalcs = _valueOffsetA
                _plot.CLMean.Alpha = _scaleFactor
            Case 615 'Fit
                _plot.Poly.Option1 = _valueOffsetA
                _plot.Poly.NumCalcs = _valueOffsetB
            Case 616 'Fit
                ' Lowess reverses the first two: _valueOffsetA goes to Option2 and _valueOffsetB
                ' goes to Option1. Then C goes to Option3 and D to NumCalcs.
                _plot.Lowess.Option2 = _valueOffsetA
                _plot.Lowess.Option1 = _valueOffsetB
                _plot.Lowess.Option3 = _valueOffsetC
                _plot.Lowess.NumCalcs = _valueOffsetD
            Case 617 'Fit
                _plot.MedSmooth.Option1 = _valueOffsetA
            Case 618 'Fit
                _plot.Spline.Option1 = _valueOffsetA
                _plot.Spline.NumCalcs = _valueOffsetB
            Case 619 'Fit
                _plot.ConnLine.Option1 = _valueOffsetA
            Case 620
                ' Code 620 first saves all three offsets into _maxValue, _step and _selectedIndex,
                ' whichever one is applied. _valueOffsetD then picks the single setting pushed to
                ' every symbol group.
                _maxValue = _valueOffsetA
                _step = _valueOffsetB
                _selectedIndex = _valueOffsetC
                ' The loops run from 1 to NumGroups, so an element at index 0 is not touched. If
                ' NumGroups is 0 or less, nothing changes. A D value other than 1, 2 or 3 applies
                ' nothing, though the three fields above are still updated.
                Select Case _valueOffsetD
                    Case 1
                        For k = 1 To _plot.Symbols.NumGroups
                            ' With D = 1 and A = 80, groups 1 to NumGroups each get PcntSize 80.
                            _plot.Symbols.Group(k).PcntSize = _valueOffsetA
                        Next
                    Case 2
                        For i = 1 To _plot.Symbols.NumGroups
                            ' With D = 2 and B = 3, every group from 1 to NumGroups gets
                            ' BorderWidth 3.
                            _plot.Symbols.Group(i).BorderWidth = _valueOffsetB
                        Next
                    Case 3
                        For J = 1 To _plot.Symbols.NumGroups
                            ' One value, _valueOffsetC, sets both the fill and the border color
                            ' transparency of each group.
                            _plot.Symbols.Group(J).FillTransparency = _valueOffsetC
                            _plot.Symbols.Group(J).BorderColorTransparency = _valueOffsetC
                        Next
                End Select
            ' Codes in these ranges match an empty Case and write nothing. Like unmatched codes,
            ' they still reach StartBackgroundWork.
            Case 48 To 100, 119 To 200, 221 To 300, 330 To 600
        End Select

        ' This runs after every Case, including the empty ones. It is skipped only if an earlier
        ' cast or index throws.
        StartBackgroundWork()
    End Sub
End Class
End Namespace
