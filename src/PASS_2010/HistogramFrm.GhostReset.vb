' Restores one saved style setting onto the histogram being edited. GhostReset reads a numeric
' code from _intField3 and, for the matching element, assigns it a DeepClone of the form's held
' structure of the right kind: text line, fill, symbol, line group, line ends, tick mark, axis,
' border or meta. Some codes also use _intField11, _intField12 or the current selection of a list
' box to pick the target. Once the Select is done, StartBackgroundWork is called. Option Strict
' Off lets the untyped results of DeepClone be assigned straight to the typed histogram members.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math
Namespace PASS_2010
Partial Public NotInheritable Class HistogramFrm
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets exactly one histogram member, or a fixed pair of them, from the matching held
    ''' structure, then calls StartBackgroundWork. The caller must first set _intField3, and for
    ''' some codes _intField11, _intField12 or a list-box selection, and must fill the held
    ''' structure that the code reads.
    ''' </summary>
    Public Sub GhostReset()
        ' _intField3 decides which element is restored. Codes that are listed with no statement,
        ' and codes that are not listed at all (such as 35, 36, 46, 313, 315 or anything above
        ' 611), change nothing. Execution still reaches StartBackgroundWork.
        Select Case _intField3
            ' Codes 1 to 8 and 101 to 108 write the same eight title lines from
            ' _textLineStructure, so either range can be used to restore a title.
            Case 1 : _histogram.Labs.TitleTop1 = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 2 : _histogram.Labs.TitleTop2 = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 3 : _histogram.Labs.TitleBottom1 = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 4 : _histogram.Labs.TitleBottom2 = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 5 : _histogram.Labs.TitleLeft1 = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 6 : _histogram.Labs.TitleLeft2 = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 7 : _histogram.Labs.TitleRight1 = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 8 : _histogram.Labs.TitleRight2 = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 9 : _histogram.Legend.Label = Charting.AppHelpers.DeepClone(_textLineStructure)
            ' In the low range, codes 10 to 13 target the axes' Ref.Label and codes 14 to 17 their
            ' own Label. The 100 range swaps this: code 10 writes AxisLeft.Ref.Label, while code
            ' 109 writes AxisLeft.Label.
            Case 10 : _histogram.AxisLeft.Ref.Label = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 11 : _histogram.AxisRight.Ref.Label = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 12 : _histogram.AxisTop.Ref.Label = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 13 : _histogram.AxisBottom.Ref.Label = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 14 : _histogram.AxisLeft.Label = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 15 : _histogram.AxisRight.Label = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 16 : _histogram.AxisTop.Label = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 17 : _histogram.AxisBottom.Label = Charting.AppHelpers.DeepClone(_textLineStructure)
            ' Each code pair writes the same target. Index 0 of TLab, VLab and SLab is written
            ' directly, while the odd partner code resolves an index from a list box.
            Case 22, 24 : _histogram.Legend.TLab(0).TxT = Charting.AppHelpers.DeepClone(_textLineStructure)
            ' The list box's SelectedIndex plus one is mapped through _tLabIndexes to get the TLab
            ' slot. For example, selected row 2 reads _tLabIndexes(3). When nothing is selected,
            ' SelectedIndex is -1, so _tLabIndexes(0) is used.
            Case 23, 25 : _histogram.Legend.TLab(_tLabIndexes(CType(GetCheckedListBox1(), ListBox).SelectedIndex + 1)).TxT = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 26, 28 : _histogram.Legend.VLab(0).TxT = Charting.AppHelpers.DeepClone(_textLineStructure)
            ' Same lookup as codes 23 and 25, but it uses the list box from GetCheckedListBox12
            ' and the _verticalLabelIndexes table, and writes VLab.
            Case 27, 29 : _histogram.Legend.VLab(_verticalLabelIndexes(CType(GetCheckedListBox12(), ListBox).SelectedIndex + 1)).TxT = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 30, 32 : _histogram.Legend.SLab(0).TxT = Charting.AppHelpers.DeepClone(_textLineStructure)
            ' SLab has no selected-row path. Codes 31 and 33, like 41 and 42 below, make no
            ' change.
            Case 31, 33
            Case 34 : _histogram.Legend.Label2 = Charting.AppHelpers.DeepClone(_textLineStructure)
            ' Codes 37 to 40 restore a label's Title rather than its TxT. They reuse the same
            ' index lookups as codes 23/25 and 27/29, so the list-box selection must match the
            ' label being edited.
            Case 37, 38 : _histogram.Legend.TLab(_tLabIndexes(CType(GetCheckedListBox1(), ListBox).SelectedIndex + 1)).Title = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 39, 40 : _histogram.Legend.VLab(_verticalLabelIndexes(CType(GetCheckedListBox12(), ListBox).SelectedIndex + 1)).Title = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 41, 42
            ' Codes 43 to 45, 48 and 54 to 56 all read _fillStructure, so it must hold the fill
            ' for whichever element the code names.
            Case 43 : _histogram.Legend.Fill = Charting.AppHelpers.DeepClone(_fillStructure)
            Case 44 : _histogram.PD.BackgroundFill = Charting.AppHelpers.DeepClone(_fillStructure)
            Case 45 : _histogram.PD.InteriorFill = Charting.AppHelpers.DeepClone(_fillStructure)
            ' _intField12 selects the symbol group to replace. It is used directly as the index,
            ' with no list-box mapping.
            Case 47 : _histogram.Symbols.Group(_intField12) = Charting.AppHelpers.DeepClone(_symbolStructure)
            Case 48 : _histogram.HP.Histo.Fill = Charting.AppHelpers.DeepClone(_fillStructure)
            Case 49
                Select Case _intField11
                    Case 0 : _histogram.HP.Histo.Line = Charting.AppHelpers.DeepClone(_lineGroupsStructure)
                    Case 1 : _histogram.HP.Histo.LineAddEnds = Charting.AppHelpers.DeepClone(_lineAddEndsType)
                End Select
            Case 50
                Select Case _intField11
                    Case 0 : _histogram.DTraceLine.Line = Charting.AppHelpers.DeepClone(_lineGroupsStructure)
                    Case 1 : _histogram.DTraceLine.LineAddEnds = Charting.AppHelpers.DeepClone(_lineAddEndsType)
                End Select
            Case 51
                Select Case _intField11
                    Case 0 : _histogram.FreqPoly.Line = Charting.AppHelpers.DeepClone(_lineGroupsStructure)
                    Case 1 : _histogram.FreqPoly.LineAddEnds = Charting.AppHelpers.DeepClone(_lineAddEndsType)
                End Select
            Case 52
                Select Case _intField11
                    Case 0 : _histogram.Normal.Line = Charting.AppHelpers.DeepClone(_lineGroupsStructure)
                    Case 1 : _histogram.Normal.LineAddEnds = Charting.AppHelpers.DeepClone(_lineAddEndsType)
                End Select
            Case 53
                Select Case _intField11
                    Case 0 : _histogram.MeanLineHort.Line = Charting.AppHelpers.DeepClone(_lineGroupsStructure)
                    Case 1 : _histogram.MeanLineHort.LineAddEnds = Charting.AppHelpers.DeepClone(_lineAddEndsType)
                End Select
            Case 54 : _histogram.DTraceLine.Fill = Charting.AppHelpers.DeepClone(_fillStructure)
            Case 55 : _histogram.FreqPoly.Fill = Charting.AppHelpers.DeepClone(_fillStructure)
            Case 56 : _histogram.Normal.Fill = Charting.AppHelpers.DeepClone(_fillStructure)
            ' Codes 57 to 100 form a range with no statement, so they leave the histogram as it
            ' is.
            Case 57 To 100
            Case 101 : _histogram.Labs.TitleTop1 = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 102 : _histogram.Labs.TitleTop2 = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 103 : _histogram.Labs.TitleBottom1 = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 104 : _histogram.Labs.TitleBottom2 = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 105 : _histogram.Labs.TitleLeft1 = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 106 : _histogram.Labs.TitleLeft2 = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 107 : _histogram.Labs.TitleRight1 = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 108 : _histogram.Labs.TitleRight2 = Charting.AppHelpers.DeepClone(_textLineStructure)
            ' Codes 109 to 116 are the reverse of 10 to 17: 109 to 112 set the axes' own Label and
            ' 113 to 116 set Ref.Label. Codes 117 and 118 match 9 and 34.
            Case 109 : _histogram.AxisLeft.Label = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 110 : _histogram.AxisRight.Label = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 111 : _histogram.AxisTop.Label = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 112 : _histogram.AxisBottom.Label = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 113 : _histogram.AxisLeft.Ref.Label = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 114 : _histogram.AxisRight.Ref.Label = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 115 : _histogram.AxisTop.Ref.Label = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 116 : _histogram.AxisBottom.Ref.Label = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 117 : _histogram.Legend.Label = Charting.AppHelpers.DeepClone(_textLineStructure)
            Case 118 : _histogram.Legend.Label2 = Charting.AppHelpers.DeepClone(_textLineStructure)
            ' Codes 119 to 200 form an empty range.
            Case 119 To 200
            ' Codes 201 to 208 step through the axes in the order left, right, top, bottom. Odd
            ' codes write TickMajor and even codes write TickMinor. For example, 205 sets
            ' AxisTop.TickMajor.
            Case 201 : _histogram.AxisLeft.TickMajor = Charting.AppHelpers.DeepClone(_tickmarkStructure)
            Case 202 : _histogram.AxisLeft.TickMinor = Charting.AppHelpers.DeepClone(_tickmarkStructure)
            Case 203 : _histogram.AxisRight.TickMajor = Charting.AppHelpers.DeepClone(_tickmarkStructure)
            Case 204 : _histogram.AxisRight.TickMinor = Charting.AppHelpers.DeepClone(_tickmarkStructure)
            Case 205 : _histogram.AxisTop.TickMajor = Charting.AppHelpers.DeepClone(_tickmarkStructure)
            Case 206 : _histogram.AxisTop.TickMinor = Charting.AppHelpers.DeepClone(_tickmarkStructure)
            Case 207 : _histogram.AxisBottom.TickMajor = Charting.AppHelpers.DeepClone(_tickmarkStructure)
            Case 208 : _histogram.AxisBottom.TickMinor = Charting.AppHelpers.DeepClone(_tickmarkStructure)
            ' Codes 209 to 216 form an empty range.
            Case 209 To 216
            ' Code 217 replaces the whole top and bottom axes. _axisParmsX goes to the top and
            ' _axisParmsY to the bottom, so both fields must hold those axes, not a left/right
            ' pair.
            Case 217
                _histogram.AxisTop = Charting.AppHelpers.DeepClone(_axisParmsX)
                _histogram.AxisBottom = Charting.AppHelpers.DeepClone(_axisParmsY)
                ' Only code 217 restores these four bin-label skip settings, which it copies
                ' straight from _intField7 to _intField10. Code 218 leaves them as they are.
                _histogram.HP.BinBndSkipCount = _intField7
                _histogram.HP.BinBndSkipType = _intField8
                _histogram.HP.BinMidSkipCount = _intField9
                _histogram.HP.BinMidSkipType = _intField10
            ' Code 218 fills the left axis from _axisParmsX and the right axis from _axisParmsY,
            ' using the same field order as code 217.
            Case 218
                _histogram.AxisLeft = Charting.AppHelpers.DeepClone(_axisParmsX)
                _histogram.AxisRight = Charting.AppHelpers.DeepClone(_axisParmsY)
            ' Codes 219 and 220 both replace the entire Meta block from _metaType.
            Case 219, 220 : _histogram.Meta = Charting.AppHelpers.DeepClone(_metaType)
            Case 301
                ' _intField11 picks the part: 0 copies the line style and 1 copies LineAddEnds.
                ' Any other value leaves the axis unchanged. Cases 49 to 53, 302 to 312, 319, 320,
                ' 329 and 611 follow the same rule.
                Select Case _intField11
                    Case 0 : _histogram.AxisLeft.Line = Charting.AppHelpers.DeepClone(_lineGroupsStructure)
                    Case 1 : _histogram.AxisLeft.LineAddEnds = Charting.AppHelpers.DeepClone(_lineAddEndsType)
                End Select
            Case 302
                Select Case _intField11
                    Case 0 : _histogram.AxisRight.Line = Charting.AppHelpers.DeepClone(_lineGroupsStructure)
                    Case 1 : _histogram.AxisRight.LineAddEnds = Charting.AppHelpers.DeepClone(_lineAddEndsType)
                End Select
            Case 303
                Select Case _intField11
                    Case 0 : _histogram.AxisTop.Line = Charting.AppHelpers.DeepClone(_lineGroupsStructure)
                    Case 1 : _histogram.AxisTop.LineAddEnds = Charting.AppHelpers.DeepClone(_lineAddEndsType)
                End Select
            Case 304
                Select Case _intField11
                    Case 0 : _histogram.AxisBottom.Line = Charting.AppHelpers.DeepClone(_lineGroupsStructure)
                    Case 1 : _histogram.AxisBottom.LineAddEnds = Charting.AppHelpers.DeepClone(_lineAddEndsType)
                End Select
            Case 305
                Select Case _intField11
                    ' Codes 305 to 308 write the same clone source to both axes of a pair. Codes
                    ' 305 and 306 cover left and right, and 307 and 308 cover bottom and top, so
                    ' the paired grids always end up styled alike.
                    Case 0
                        _histogram.AxisLeft.GridMajor.Line = Charting.AppHelpers.DeepClone(_lineGroupsStructure)
                        _histogram.AxisRight.GridMajor.Line = Charting.AppHelpers.DeepClone(_lineGroupsStructure)
                    Case 1
                        _histogram.AxisLeft.GridMajor.LineAddEnds = Charting.AppHelpers.DeepClone(_lineAddEndsType)
                        _histogram.AxisRight.GridMajor.LineAddEnds = Charting.AppHelpers.DeepClone(_lineAddEndsType)
                End Select
            Case 306
                Select Case _intField11
                    Case 0
                        _histogram.AxisLeft.GridMinor.Line = Charting.AppHelpers.DeepClone(_lineGroupsStructure)
                        _histogram.AxisRight.GridMinor.Line = Charting.AppHelpers.DeepClone(_lineGroupsStructure)
                    Case 1
                        _histogram.AxisLeft.GridMinor.LineAddEnds = Charting.AppHelpers.DeepClone(_lineAddEndsType)
                        _histogram.AxisRight.GridMinor.LineAddEnds = Charting.AppHelpers.DeepClone(_lineAddEndsType)
                End Select
            Case 307
                Select Case _intField11
                    Case 0
                        _histogram.AxisBottom.GridMajor.Line = Charting.AppHelpers.DeepClone(_lineGroupsStructure)
                        _histogram.AxisTop.GridMajor.Line = Charting.AppHelpers.DeepClone(_lineGroupsStructure)
                    Case 1
                        _histogram.AxisBottom.GridMajor.LineAddEnds = Charting.AppHelpers.DeepClone(_lineAddEndsType)
                        _histogram.AxisTop.GridMajor.LineAddEnds = Charting.AppHelpers.DeepClone(_lineAddEndsType)
                End Select
            Case 308
                Select Case _intField11
                    Case 0
                        _histogram.AxisBottom.GridMinor.Line = Charting.AppHelpers.DeepClone(_lineGroupsStructure)
                        _histogram.AxisTop.GridMinor.Line = Charting.AppHelpers.DeepClone(_lineGroupsStructure)
                    Case 1
                        _histogram.AxisBottom.GridMinor.LineAddEnds = Charting.AppHelpers.DeepClone(_lineAddEndsType)
                        _histogram.AxisTop.GridMinor.LineAddEnds = Charting.AppHelpers.DeepClone(_lineAddEndsType)
                End Select
            Case 309
                Select Case _intField11
                    ' Codes 309 to 312 each restore one of the four reference lines: vertical 1
                    ' and 2, then horizontal 1 and 2.
                    Case 0 : _histogram.Line1Vert.Line = Charting.AppHelpers.DeepClone(_lineGroupsStructure)
                    Case 1 : _histogram.Line1Vert.LineAddEnds = Charting.AppHelpers.DeepClone(_lineAddEndsType)
                End Select
            Case 310
                Select Case _intField11
                    Case 0 : _histogram.Line2Vert.Line = Charting.AppHelpers.DeepClone(_lineGroupsStructure)
                    Case 1 : _histogram.Line2Vert.LineAddEnds = Charting.AppHelpers.DeepClone(_lineAddEndsType)
                End Select
            Case 311
                Select Case _intField11
                    Case 0 : _histogram.Line1Hort.Line = Charting.AppHelpers.DeepClone(_lineGroupsStructure)
                    Case 1 : _histogram.Line1Hort.LineAddEnds = Charting.AppHelpers.DeepClone(_lineAddEndsType)
                End Select
            Case 312
                Select Case _intField11
                    Case 0 : _histogram.Line2Hort.Line = Charting.AppHelpers.DeepClone(_lineGroupsStructure)
                    Case 1 : _histogram.Line2Hort.LineAddEnds = Charting.AppHelpers.DeepClone(_lineAddEndsType)
                End Select
            ' Only the horizontal box and dot borders have codes, 314 and 316. Codes 313, 315, 317
            ' and 318 leave every border unchanged.
            Case 314 : _histogram.BorderBoxHort = Charting.AppHelpers.DeepClone(_borderBoxPlotType)
            Case 316 : _histogram.BorderDotHort = Charting.AppHelpers.DeepClone(_borderDotPlotType)
            Case 317
            Case 318
            Case 319
                Select Case _intField11
                    Case 0 : _histogram.Legend.Frame = Charting.AppHelpers.DeepClone(_lineGroupsStructure)
                    Case 1 : _histogram.Legend.FrameAddEnds = Charting.AppHelpers.DeepClone(_lineAddEndsType)
                End Select
            Case 320
                Select Case _intField11
                    ' The line index is the SelectedIndex of the list box from GetCheckedList1
                    ' plus one, with no index table. Selected row 0 therefore writes Line(1).
                    Case 0 : _histogram.Line(CType(GetCheckedList1(), ListBox).SelectedIndex + 1).Line = Charting.AppHelpers.DeepClone(_lineGroupsStructure)
                    Case 1 : _histogram.Line(CType(GetCheckedList1(), ListBox).SelectedIndex + 1).LineAddEnds = Charting.AppHelpers.DeepClone(_lineAddEndsType)
                End Select
            ' Comment lines use the same index rule as code 320, but with the list from
            ' GetCheckedList2. The whole entry is replaced by _textLineStructure.
            Case 321 : _histogram.Labs.Comments(CType(GetCheckedList2(), ListBox).SelectedIndex + 1) = Charting.AppHelpers.DeepClone(_textLineStructure)
            ' Codes 322 to 328 form an empty range.
            Case 322 To 328
            Case 329
                Select Case _intField11
                    ' Code 329 restores the background frame. It follows the same _intField11
                    ' choice as the axis lines.
                    Case 0 : _histogram.PD.BackgroundFrame = Charting.AppHelpers.DeepClone(_lineGroupsStructure)
                    Case 1 : _histogram.PD.BackgroundFrameAddEnds = Charting.AppHelpers.DeepClone(_lineAddEndsType)
                End Select
            ' Codes 330 to 380 are each listed with no statement, so none of them changes
            ' anything. Their order, such as 373 before 372, has no effect because each value
            ' matches only one case.
            Case 330
            Case 331
            Case 332
            Case 333
            Case 334
            Case 335
            Case 336
            Case 337
            Case 338
            Case 339
            Case 340
            Case 341
            Case 342
            Case 343
            Case 344
            Case 345
            Case 346
            Case 347
            Case 348
            Case 349
            Case 350
            Case 351
            Case 352
            Case 353
            Case 354
            Case 355
            Case 356
            Case 357
            Case 358
            Case 359
            Case 360
            Case 361
            Case 362
            Case 363
            Case 364
            Case 365
            Case 366
            Case 367
            Case 368
            Case 369
            Case 370
            Case 371
            Case 373
            Case 372
            Case 374
            Case 375
            Case 376
            Case 377
            Case 378
            Case 379
            Case 380
            ' Codes 381 to 599 form two empty ranges.
            Case 381 To 399
            Case 400 To 599
            ' Codes 601, 603 and 604 copy only the line style and ignore _intField11. Codes 50 to
            ' 52 use _intField11 to choose between Line and LineAddEnds for the same elements.
            Case 601 : _histogram.DTraceLine.Line = Charting.AppHelpers.DeepClone(_lineGroupsStructure)
            ' Code 602 and codes 605 to 610 make no change.
            Case 602
            Case 603 : _histogram.FreqPoly.Line = Charting.AppHelpers.DeepClone(_lineGroupsStructure)
            Case 604 : _histogram.Normal.Line = Charting.AppHelpers.DeepClone(_lineGroupsStructure)
            Case 605 To 609
            Case 610
            Case 611
                Select Case _intField11
                    ' Same effect as code 53.
                    Case 0 : _histogram.MeanLineHort.Line = Charting.AppHelpers.DeepClone(_lineGroupsStructure)
                    Case 1 : _histogram.MeanLineHort.LineAddEnds = Charting.AppHelpers.DeepClone(_lineAddEndsType)
                End Select
        End Select
        ' This runs after every code, even ones that changed nothing, so every call to GhostReset
        ' starts the background work once.
        StartBackgroundWork()
    End Sub

End Class
End Namespace
