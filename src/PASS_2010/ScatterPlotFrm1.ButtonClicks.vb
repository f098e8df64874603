' Routes each button click on the scatter-plot options form to its action, matched by the clicked
' button's Name. Most cases store a numeric code in SelectedSymbolKind and pass one part of the
' shared _plot structure, a resource string and SymbolColor to a PlotHelpers editor. Other cases
' add, remove or reorder lines, comments, extra symbols and legend entries directly in _plot, then
' refill the matching list. Buttons reached through Get/Set accessors are read into a local,
' passed to the helper and stored back through their setter. After the Select Case,
' StartBackgroundWork runs unless a case cleared redraw, so each change to _plot is complete
' before that work starts.
Imports Charting
Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

#Region " Controls Code "

    ''' <summary>
    ''' Select Case tests the clicked name against each case expression in turn, calling the Get
    ''' accessors as it goes, and runs only the first case that matches. If two buttons had the same
    ''' Name, both would run the earlier case.
    ''' </summary>
    Private Sub HandleOptionButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' redraw starts True. Only the legend group up/down cases set it False directly. The
        ' ReorderListBoxItems calls are also given the variable as an argument.
        Dim redraw As Boolean = True
        ' With AutoFit off the handler returns before it reads sender, so no edit is made and no
        ' background work starts.
        If Not AutoFit Then Exit Sub

        ' Each case has its own index variable. Each holds a one-based position from SelectedIndex
        ' + 1, or the map entry found at that position.
        Dim gLabTxtValNo, gLabTxtNo, tLabTxtNo, tLabTxtValNo, vLabTxtNo, vLabTxtValNo, sLabTxtNo, sLabTxtValNo As Integer
        Dim gLabTitleNo, gLabTitleValNo, tLabTitleNo, tLabTitleValNo, vLabTitleNo, vLabTitleValNo, sLabTitleNo, sLabTitleValNo As Integer
        Dim symbolsBackup As Charting2.SymbolGroupsStructure
        Dim symbolNo, labelCount, oldNumVLab As Integer
        Dim oldVLab() As Charting2.LegendGroupType
        Dim copyNo, labelNo, extraLineNo, lineIndex, commentIndex, addIndex, removeIndex, numGroups, newSelection, upPos, numSyms, downPos As Integer
        ' CType to Button throws InvalidCastException for any sender that isn't a Button, before
        ' any case runs.
        Dim buttonName As String = CType(sender, Button).Name
        Dim buttonTemp As Button
        Dim listTemp As ListBoxNC

        ' Each edit case stores a code in SelectedSymbolKind before it opens its editor: 101–118
        ' for the title and axis layout edits, 1–42 for title, axis and legend text, 201–220 for
        ' tick, bar, scale and extension edits, 313–327 for borders, data lines and comment text,
        ' and 601–620 for fitted lines and estimation settings. The add, remove, reorder and close
        ' cases leave it unchanged.
        Select Case buttonName
            Case GetPrintButton().Name
                SelectedSymbolKind = 101
                ' In the layout calls the first argument is 0 for left targets, 1 for right, 2 for
                ' top and for legend text, and 3 for bottom. The second argument is shared within
                ' a family, for example 3 for every reference-axis and legend label.
                PlotHelpers.EditTextLayout(2, 0, StringTable5.GetResourceId(62116), _plot.Labs.TitleTop1, SymbolColor)
            Case GetCancelButton().Name
                SelectedSymbolKind = 102
                PlotHelpers.EditTextLayout(2, 0, StringTable5.GetResourceId(62153), _plot.Labs.TitleTop2, SymbolColor)

            Case GetRefreshButton().Name
                SelectedSymbolKind = 103
                PlotHelpers.EditTextLayout(3, 0, StringTable5.GetResourceId(62190), _plot.Labs.TitleBottom1, SymbolColor)
            Case GetExportButton().Name
                SelectedSymbolKind = 104
                PlotHelpers.EditTextLayout(3, 0, StringTable5.GetResourceId(62233), _plot.Labs.TitleBottom2, SymbolColor)

            Case UndoButton.Name
                SelectedSymbolKind = 105
                PlotHelpers.EditTextLayout(0, 1, StringTable5.GetResourceId(62276), _plot.Labs.TitleLeft1, SymbolColor)
            Case ZoomButton.Name
                SelectedSymbolKind = 106
                PlotHelpers.EditTextLayout(0, 1, StringTable5.GetResourceId(62315), _plot.Labs.TitleLeft2, SymbolColor)

            Case YAxisBox.Name
                SelectedSymbolKind = 107
                PlotHelpers.EditTextLayout(1, 1, StringTable5.GetResourceId(62354), _plot.Labs.TitleRight1, SymbolColor)
            Case HelpButton.Name
                SelectedSymbolKind = 108
                PlotHelpers.EditTextLayout(1, 1, StringTable5.GetResourceId(62395), _plot.Labs.TitleRight2, SymbolColor)

            Case GetResetButton().Name
                SelectedSymbolKind = 109
                PlotHelpers.EditTextLayout(0, 2, StringTable5.GetResourceId(62436), _plot.AxisLeft.Label, SymbolColor)
            Case GetUndoButton().Name
                SelectedSymbolKind = 110
                PlotHelpers.EditTextLayout(1, 2, StringTable5.GetResourceId(62481), _plot.AxisRight.Label, SymbolColor)

            Case GetApplyButton().Name
                SelectedSymbolKind = 111
                PlotHelpers.EditTextLayout(2, 0, StringTable5.GetResourceId(62528), _plot.AxisTop.Label, SymbolColor)
            Case GetSaveButton().Name
                SelectedSymbolKind = 112
                PlotHelpers.EditTextLayout(3, 0, StringTable5.GetResourceId(62571), _plot.AxisBottom.Label, SymbolColor)

            Case GetHelpButton().Name
                SelectedSymbolKind = 113
                PlotHelpers.EditTextLayout(0, 3, StringTable5.GetResourceId(62620), _plot.AxisLeft.Ref.Label, SymbolColor)
            Case GetDefaultButton().Name
                SelectedSymbolKind = 114
                PlotHelpers.EditTextLayout(1, 3, StringTable5.GetResourceId(62675), _plot.AxisRight.Ref.Label, SymbolColor)

            Case PrimaryButton.Name
                SelectedSymbolKind = 115
                PlotHelpers.EditTextLayout(2, 3, StringTable5.GetResourceId(62732), _plot.AxisTop.Ref.Label, SymbolColor)
            Case GetCloseButton2().Name
                SelectedSymbolKind = 116
                PlotHelpers.EditTextLayout(3, 3, StringTable5.GetResourceId(62785), _plot.AxisBottom.Ref.Label, SymbolColor)

            Case GetBrowseButton().Name
                SelectedSymbolKind = 117
                PlotHelpers.EditTextLayout(2, 3, StringTable5.GetResourceId(62844), _plot.Legend.Label, SymbolColor)
            Case GetButton112().Name
                SelectedSymbolKind = 118
                PlotHelpers.EditTextLayout(2, 3, StringTable5.GetResourceId(62887), _plot.Legend.Label2, SymbolColor)

            ' The control is copied into buttonTemp, passed to EditTextLine, then stored back
            ' through its setter. The CType to ButtonNC throws InvalidCastException after the edit
            ' if the control is not a ButtonNC.
            Case GetButtonNc04().Name
                SelectedSymbolKind = 1
                buttonTemp = GetButtonNc04()
                PlotHelpers.EditTextLine(buttonTemp, _plot.Labs.TitleTop1, StringTable5.GetResourceId(62930), SymbolColor)
                SetButtonNc04(CType(buttonTemp, ButtonNC))
            Case GetButtonNc06().Name
                SelectedSymbolKind = 2
                buttonTemp = GetButtonNc06()
                PlotHelpers.EditTextLine(buttonTemp, _plot.Labs.TitleTop2, StringTable5.GetResourceId(62997), SymbolColor)
                SetButtonNc06(CType(buttonTemp, ButtonNC))

            Case GetButtonSlot5().Name
                SelectedSymbolKind = 3
                buttonTemp = GetButtonSlot5()
                PlotHelpers.EditTextLine(buttonTemp, _plot.Labs.TitleBottom1, StringTable5.GetResourceId(63064), SymbolColor)
                SetButtonSlot5(CType(buttonTemp, ButtonNC))
            Case GetButtonNc05().Name
                SelectedSymbolKind = 4
                buttonTemp = GetButtonNc05()
                PlotHelpers.EditTextLine(buttonTemp, _plot.Labs.TitleBottom2, StringTable5.GetResourceId(63137), SymbolColor)
                SetButtonNc05(CType(buttonTemp, ButtonNC))

            ' NextButton, PrintButton, RefreshButton and ClearButton are used as form fields
            ' directly, so they are passed as they are with no write-back.
            Case NextButton.Name
                SelectedSymbolKind = 5
                PlotHelpers.EditTextLine(NextButton, _plot.Labs.TitleLeft1, StringTable5.GetResourceId(63210), SymbolColor)
            Case PrintButton.Name
                SelectedSymbolKind = 6
                PlotHelpers.EditTextLine(PrintButton, _plot.Labs.TitleLeft2, StringTable5.GetResourceId(63279), SymbolColor)

            Case RefreshButton.Name
                SelectedSymbolKind = 7
                PlotHelpers.EditTextLine(RefreshButton, _plot.Labs.TitleRight1, StringTable5.GetResourceId(63348), SymbolColor)
            Case ClearButton.Name
                SelectedSymbolKind = 8
                PlotHelpers.EditTextLine(ClearButton, _plot.Labs.TitleRight2, StringTable5.GetResourceId(63419), SymbolColor)

            Case GetButtonNc03().Name
                SelectedSymbolKind = 9
                buttonTemp = GetButtonNc03()
                PlotHelpers.EditTextLine(buttonTemp, _plot.Legend.Label, StringTable5.GetResourceId(63490), SymbolColor)
                SetButtonNc03(CType(buttonTemp, ButtonNC))
            Case GetButton2().Name
                SelectedSymbolKind = 34
                buttonTemp = GetButton2()
                PlotHelpers.EditTextLine(buttonTemp, _plot.Legend.Label2, StringTable5.GetResourceId(63553), SymbolColor)
                SetButton2(CType(buttonTemp, ButtonNC))

            Case GetButtonNC7().Name
                SelectedSymbolKind = 10
                buttonTemp = GetButtonNC7()
                PlotHelpers.EditTextLine(buttonTemp, _plot.AxisLeft.Ref.Label, StringTable5.GetResourceId(63616), SymbolColor)
                SetButtonNC7(CType(buttonTemp, ButtonNC))
            Case GetDismissButton().Name
                SelectedSymbolKind = 11
                buttonTemp = GetDismissButton()
                PlotHelpers.EditTextLine(buttonTemp, _plot.AxisRight.Ref.Label, StringTable5.GetResourceId(63691), SymbolColor)
                SetDismissButton(CType(buttonTemp, ButtonNC))

            Case SaveButton.Name
                SelectedSymbolKind = 12
                PlotHelpers.EditTextLine(SaveButton, _plot.AxisTop.Ref.Label, StringTable5.GetResourceId(63768), SymbolColor)
            Case GetButtonNC8().Name
                SelectedSymbolKind = 13
                buttonTemp = GetButtonNC8()
                PlotHelpers.EditTextLine(buttonTemp, _plot.AxisBottom.Ref.Label, StringTable5.GetResourceId(63841), SymbolColor)
                SetButtonNC8(CType(buttonTemp, ButtonNC))

            Case GetButtonNC1().Name
                SelectedSymbolKind = 14
                buttonTemp = GetButtonNC1()
                PlotHelpers.EditTextLine(buttonTemp, _plot.AxisLeft.Label, StringTable5.GetResourceId(63920), SymbolColor)
                SetButtonNC1(CType(buttonTemp, ButtonNC))
            Case GetRedoButton().Name
                SelectedSymbolKind = 15
                buttonTemp = GetRedoButton()
                PlotHelpers.EditTextLine(buttonTemp, _plot.AxisRight.Label, StringTable5.GetResourceId(63995), SymbolColor)
                SetRedoButton(CType(buttonTemp, ButtonNC))

            Case GetButtonNC2().Name
                SelectedSymbolKind = 16
                buttonTemp = GetButtonNC2()
                PlotHelpers.EditTextLine(buttonTemp, _plot.AxisTop.Label, StringTable5.GetResourceId(64072), SymbolColor)
                SetButtonNC2(CType(buttonTemp, ButtonNC))
            Case GetZoomButton().Name
                SelectedSymbolKind = 17
                buttonTemp = GetZoomButton()
                PlotHelpers.EditTextLine(buttonTemp, _plot.AxisBottom.Label, StringTable5.GetResourceId(64145), SymbolColor)
                SetZoomButton(CType(buttonTemp, ButtonNC))

            Case GetButton14().Name
                SelectedSymbolKind = 18
                buttonTemp = GetButton14()
                ' This case and GetButton35 edit entry 0 of the group labels, whatever is selected
                ' in the list.
                PlotHelpers.EditTextLine(buttonTemp, _plot.Legend.GLab(0).TxT, StringTable5.GetResourceId(278743), SymbolColor)
                SetButton14(CType(buttonTemp, ButtonNC))

            Case GetButton35().Name
                SelectedSymbolKind = 19
                PlotHelpers.EditTextLayout(2, 3, StringTable5.GetResourceId(278824), _plot.Legend.GLab(0).TxT, SymbolColor)
            Case GetButton23().Name
                SelectedSymbolKind = 20
                ' GroupOrder maps a one-based list position to a group label index. Example: with
                ' the fourth row selected, SelectedIndex is 3, the position is 4, and if
                ' GroupOrder(4) is 2 the editor works on GLab(2) and the prompt text contains "2".
                ' With nothing selected, SelectedIndex is -1 and the lookup reads GroupOrder(0).
                gLabTxtValNo = _plot.Legend.GroupOrder(GetCheckedListBox4().SelectedIndex + 1)
                PlotHelpers.EditTextLayout(2, 3, StringTable5.GetResourceId(278875) & gLabTxtValNo.ToString() & StringTable5.GetResourceId(64761), _plot.Legend.GLab(gLabTxtValNo).TxT, SymbolColor)
            Case ApplyButton2.Name
                SelectedSymbolKind = 21
                gLabTxtNo = _plot.Legend.GroupOrder(GetCheckedListBox4().SelectedIndex + 1)
                ' Same lookup as the case above. The line editor gets a different trailing
                ' resource string than the layout editor.
                PlotHelpers.EditTextLine(ApplyButton2, _plot.Legend.GLab(gLabTxtNo).TxT, StringTable5.GetResourceId(278875) & gLabTxtNo.ToString() & StringTable5.GetResourceId(64643), SymbolColor)

            Case GetButton53().Name
                SelectedSymbolKind = 22
                buttonTemp = GetButton53()
                ' _currentTitle is inserted into the prompt between two resource strings. The
                ' label edited is entry 0 of TLab.
                PlotHelpers.EditTextLine(buttonTemp, _plot.Legend.TLab(0).TxT, StringTable5.GetResourceId(278902) & _currentTitle & StringTable5.GetResourceId(64643), SymbolColor)
                SetButton53(CType(buttonTemp, ButtonNC))

            Case GetButton73().Name
                SelectedSymbolKind = 23
                ' _indexesA serves the TLab entries the way GroupOrder serves the group labels.
                ' _labels supplies the text placed in the prompt for the mapped index.
                tLabTxtNo = _indexesA(GetCheckedListBox1().SelectedIndex + 1)
                buttonTemp = GetButton73()
                PlotHelpers.EditTextLine(buttonTemp, _plot.Legend.TLab(tLabTxtNo).TxT, StringTable5.GetResourceId(278902) & _currentTitle & StringTable5.GetResourceId(147461) & _labels(tLabTxtNo) & StringTable5.GetResourceId(64362), SymbolColor)
                SetButton73(CType(buttonTemp, ButtonNC))

            Case GetButton43().Name
                SelectedSymbolKind = 24
                ' Layout counterpart of code 22: entry 0 of TLab, with _currentTitle in the
                ' prompt.
                PlotHelpers.EditTextLayout(2, 3, StringTable5.GetResourceId(278902) & _currentTitle & StringTable5.GetResourceId(64761), _plot.Legend.TLab(0).TxT, SymbolColor)
            Case GetButton64().Name
                SelectedSymbolKind = 25
                tLabTxtValNo = _indexesA(GetCheckedListBox1().SelectedIndex + 1)
                PlotHelpers.EditTextLayout(2, 3, StringTable5.GetResourceId(278902) & _currentTitle & StringTable5.GetResourceId(147461) & _labels(tLabTxtValNo) & StringTable5.GetResourceId(64486), _plot.Legend.TLab(tLabTxtValNo).TxT, SymbolColor)

            Case GetButton24().Name
                SelectedSymbolKind = 26
                buttonTemp = GetButton24()
                PlotHelpers.EditTextLine(buttonTemp, _plot.Legend.VLab(0).TxT, StringTable5.GetResourceId(64515), SymbolColor)
                SetButton24(CType(buttonTemp, ButtonNC))
            Case GetButton63().Name
                SelectedSymbolKind = 27
                ' SymbolIndexMap turns the position selected in GetCheckedListBox3 into a VLab
                ' index. The same index is also written into the prompt.
                vLabTxtNo = SymbolIndexMap(GetCheckedListBox3().SelectedIndex + 1)
                buttonTemp = GetButton63()
                PlotHelpers.EditTextLine(buttonTemp, _plot.Legend.VLab(vLabTxtNo).TxT, StringTable5.GetResourceId(64606) & vLabTxtNo.ToString() & StringTable5.GetResourceId(64643), SymbolColor)
                SetButton63(CType(buttonTemp, ButtonNC))

            Case GetButton1().Name
                SelectedSymbolKind = 28
                ' Layout edit of VLab entry 0, which needs no selection.
                PlotHelpers.EditTextLayout(2, 3, StringTable5.GetResourceId(64700), _plot.Legend.VLab(0).TxT, SymbolColor)
            Case GetButton52().Name
                SelectedSymbolKind = 29
                vLabTxtValNo = SymbolIndexMap(GetCheckedListBox3().SelectedIndex + 1)
                PlotHelpers.EditTextLayout(2, 3, StringTable5.GetResourceId(64606) & vLabTxtValNo.ToString() & StringTable5.GetResourceId(64761), _plot.Legend.VLab(vLabTxtValNo).TxT, SymbolColor)
            Case GetButton42().Name
                SelectedSymbolKind = 30
                buttonTemp = GetButton42()
                PlotHelpers.EditTextLine(buttonTemp, _plot.Legend.SLab(0).TxT, StringTable5.GetResourceId(278917), SymbolColor)
                SetButton42(CType(buttonTemp, ButtonNC))
            Case GetButton25().Name
                SelectedSymbolKind = 31
                ' ExtraSymbolIndexMap turns the position selected in GetCheckedListBox2 into an
                ' SLab index.
                sLabTxtNo = ExtraSymbolIndexMap(GetCheckedListBox2().SelectedIndex + 1)
                buttonTemp = GetButton25()
                PlotHelpers.EditTextLine(buttonTemp, _plot.Legend.SLab(sLabTxtNo).TxT, StringTable5.GetResourceId(279012) & sLabTxtNo.ToString() & StringTable5.GetResourceId(64643), SymbolColor)
                SetButton25(CType(buttonTemp, ButtonNC))
            Case GetButton32().Name
                SelectedSymbolKind = 32
                PlotHelpers.EditTextLayout(2, 3, StringTable5.GetResourceId(279053), _plot.Legend.SLab(0).TxT, SymbolColor)
            Case GetButton111().Name
                SelectedSymbolKind = 33
                sLabTxtValNo = ExtraSymbolIndexMap(GetCheckedListBox2().SelectedIndex + 1)
                PlotHelpers.EditTextLayout(2, 3, StringTable5.GetResourceId(279012) & sLabTxtValNo.ToString() & StringTable5.GetResourceId(64761), _plot.Legend.SLab(sLabTxtValNo).TxT, SymbolColor)

            Case GetButton44().Name
                SelectedSymbolKind = 35
                ' Codes 35–42 use the same four maps as codes 20–33, but they edit each entry's
                ' Title instead of its TxT.
                gLabTitleNo = _plot.Legend.GroupOrder(GetCheckedListBox4().SelectedIndex + 1)
                buttonTemp = GetButton44()
                PlotHelpers.EditTextLine(buttonTemp, _plot.Legend.GLab(gLabTitleNo).Title, StringTable5.GetResourceId(279118), SymbolColor)
                SetButton44(CType(buttonTemp, ButtonNC))
            Case GetButton36().Name
                SelectedSymbolKind = 36
                gLabTitleValNo = _plot.Legend.GroupOrder(GetCheckedListBox4().SelectedIndex + 1)
                PlotHelpers.EditTextLayout(2, 3, StringTable5.GetResourceId(278875) & gLabTitleValNo.ToString() & StringTable5.GetResourceId(64932), _plot.Legend.GLab(gLabTitleValNo).Title, SymbolColor)
            Case GetButton65().Name
                SelectedSymbolKind = 37
                tLabTitleNo = _indexesA(GetCheckedListBox1().SelectedIndex + 1)
                buttonTemp = GetButton65()
                PlotHelpers.EditTextLine(buttonTemp, _plot.Legend.TLab(tLabTitleNo).Title, StringTable5.GetResourceId(64788), SymbolColor)
                SetButton65(CType(buttonTemp, ButtonNC))

            Case GetButton5().Name
                SelectedSymbolKind = 38
                tLabTitleValNo = _indexesA(GetCheckedListBox1().SelectedIndex + 1)
                ' The prompt combines _currentTitle, a resource string and the mapped TLab index.
                PlotHelpers.EditTextLayout(2, 3, StringTable5.GetResourceId(278902) & _currentTitle & StringTable5.GetResourceId(80413) & tLabTitleValNo.ToString() & StringTable5.GetResourceId(64932), _plot.Legend.TLab(tLabTitleValNo).Title, SymbolColor)
            Case GetButton8().Name
                SelectedSymbolKind = 39
                vLabTitleNo = SymbolIndexMap(GetCheckedListBox3().SelectedIndex + 1)
                buttonTemp = GetButton8()
                PlotHelpers.EditTextLine(buttonTemp, _plot.Legend.VLab(vLabTitleNo).Title, StringTable5.GetResourceId(64959), SymbolColor)
                SetButton8(CType(buttonTemp, ButtonNC))
            Case GetButton7().Name
                SelectedSymbolKind = 40
                vLabTitleValNo = SymbolIndexMap(GetCheckedListBox3().SelectedIndex + 1)
                PlotHelpers.EditTextLayout(2, 3, StringTable5.GetResourceId(65052) & vLabTitleValNo.ToString() & StringTable5.GetResourceId(64932), _plot.Legend.VLab(vLabTitleValNo).Title, SymbolColor)
            Case GetButton27().Name
                SelectedSymbolKind = 41
                sLabTitleNo = ExtraSymbolIndexMap(GetCheckedListBox2().SelectedIndex + 1)
                buttonTemp = GetButton8()
                PlotHelpers.EditTextLine(GetButton27(), _plot.Legend.SLab(sLabTitleNo).Title, StringTable5.GetResourceId(64959), SymbolColor)
                SetButton8(CType(buttonTemp, ButtonNC))
            Case GetButton110().Name
                SelectedSymbolKind = 42
                sLabTitleValNo = ExtraSymbolIndexMap(GetCheckedListBox2().SelectedIndex + 1)
                PlotHelpers.EditTextLayout(2, 3, StringTable5.GetResourceId(279012) & sLabTitleValNo.ToString() & StringTable5.GetResourceId(64932), _plot.Legend.SLab(sLabTitleValNo).Title, SymbolColor)

            Case GetButtonNC5().Name
                SelectedSymbolKind = 201
                buttonTemp = GetButtonNC5()
                ' A first argument of 0 pairs the axis line with its TickMajor or TickMinor
                ' settings. A first argument of 1, used below, pairs it with the DataTick settings
                ' for that side. The sixth argument is 0 for the left and right axes and 1 for top
                ' and bottom.
                PlotHelpers.EditTickmarks(0, buttonTemp, _plot.AxisLeft.Line, _plot.AxisLeft.TickMajor, StringTable5.GetResourceId(65079), 0, SymbolColor)
                SetButtonNC5(CType(buttonTemp, ButtonNC))
            Case GetButtonNC6().Name
                SelectedSymbolKind = 202
                buttonTemp = GetButtonNC6()
                PlotHelpers.EditTickmarks(0, buttonTemp, _plot.AxisLeft.Line, _plot.AxisLeft.TickMinor, StringTable5.GetResourceId(65128), 0, SymbolColor)
                SetButtonNC6(CType(buttonTemp, ButtonNC))
            ' ResetButton2, ExportButton, CloseButton and ApplyButton are form fields, so no
            ' setter call follows.
            Case ResetButton2.Name
                SelectedSymbolKind = 203
                PlotHelpers.EditTickmarks(0, ResetButton2, _plot.AxisRight.Line, _plot.AxisRight.TickMajor, StringTable5.GetResourceId(65177), 0, SymbolColor)
            Case ExportButton.Name
                SelectedSymbolKind = 204
                PlotHelpers.EditTickmarks(0, ExportButton, _plot.AxisRight.Line, _plot.AxisRight.TickMinor, StringTable5.GetResourceId(65228), 0, SymbolColor)
            Case GetButtonNC4().Name
                SelectedSymbolKind = 205
                buttonTemp = GetButtonNC4()
                PlotHelpers.EditTickmarks(0, buttonTemp, _plot.AxisTop.Line, _plot.AxisTop.TickMajor, StringTable5.GetResourceId(65279), 1, SymbolColor)
                SetButtonNC4(CType(buttonTemp, ButtonNC))
            Case GetButtonNC3().Name
                SelectedSymbolKind = 206
                buttonTemp = GetButtonNC3()
                PlotHelpers.EditTickmarks(0, buttonTemp, _plot.AxisTop.Line, _plot.AxisTop.TickMinor, StringTable5.GetResourceId(65326), 1, SymbolColor)
                SetButtonNC3(CType(buttonTemp, ButtonNC))
            Case CloseButton.Name
                SelectedSymbolKind = 207
                PlotHelpers.EditTickmarks(0, CloseButton, _plot.AxisBottom.Line, _plot.AxisBottom.TickMajor, StringTable5.GetResourceId(65373), 1, SymbolColor)
            Case ApplyButton.Name
                SelectedSymbolKind = 208
                PlotHelpers.EditTickmarks(0, ApplyButton, _plot.AxisBottom.Line, _plot.AxisBottom.TickMinor, StringTable5.GetResourceId(65426), 1, SymbolColor)
            Case GetButtonNC10().Name
                SelectedSymbolKind = 209
                buttonTemp = GetButtonNC10()
                ' Codes 209–212 edit the DataTick structure for each side together with that
                ' side's axis line.
                PlotHelpers.EditTickmarks(1, buttonTemp, _plot.AxisLeft.Line, _plot.DataTickLeft, StringTable5.GetResourceId(279199), 0, SymbolColor)
                SetButtonNC10(CType(buttonTemp, ButtonNC))
            Case GetButton45().Name
                SelectedSymbolKind = 210
                buttonTemp = GetButton45()
                PlotHelpers.EditTickmarks(1, buttonTemp, _plot.AxisRight.Line, _plot.DataTickRight, StringTable5.GetResourceId(279246), 0, SymbolColor)
                SetButton45(CType(buttonTemp, ButtonNC))
            Case GetButtonNC9().Name
                SelectedSymbolKind = 211
                buttonTemp = GetButtonNC9()
                PlotHelpers.EditTickmarks(1, buttonTemp, _plot.AxisTop.Line, _plot.DataTickTop, StringTable5.GetResourceId(279295), 1, SymbolColor)
                SetButtonNC9(CType(buttonTemp, ButtonNC))
            Case GetButton33().Name
                SelectedSymbolKind = 212
                buttonTemp = GetButton33()
                PlotHelpers.EditTickmarks(1, buttonTemp, _plot.AxisBottom.Line, _plot.DataTickBottom, StringTable5.GetResourceId(279340), 1, SymbolColor)
                SetButton33(CType(buttonTemp, ButtonNC))
            Case GetButton11().Name
                SelectedSymbolKind = 213
                buttonTemp = GetButton11()
                ' Codes 213–216 give each side's DataBar structure its own button. All four calls
                ' pass 0 as the first argument.
                PlotHelpers.EditBar(0, buttonTemp, _plot.DataBarLeft, StringTable5.GetResourceId(279391), SymbolColor)
                SetButton11(CType(buttonTemp, ButtonNC))
            Case GetButton12().Name
                SelectedSymbolKind = 214
                buttonTemp = GetButton12()
                PlotHelpers.EditBar(0, buttonTemp, _plot.DataBarRight, StringTable5.GetResourceId(279430), SymbolColor)
                SetButton122(CType(buttonTemp, ButtonNC))
            Case GetButton10().Name
                SelectedSymbolKind = 215
                buttonTemp = GetButton10()
                PlotHelpers.EditBar(0, buttonTemp, _plot.DataBarTop, StringTable5.GetResourceId(279471), SymbolColor)
                SetButton10(CType(buttonTemp, ButtonNC))
            Case GetButton9().Name
                SelectedSymbolKind = 216
                buttonTemp = GetButton9()
                PlotHelpers.EditBar(0, buttonTemp, _plot.DataBarBottom, StringTable5.GetResourceId(279508), SymbolColor)
                SetButton9(CType(buttonTemp, ButtonNC))
            ' Either of two buttons opens the same editor, which edits the top and bottom axes
            ' together with TopAxisMarksEnabled and HorizontalMinorTicks.
            Case ReadButton22().Name, ReadButton50().Name
                SelectedSymbolKind = 217
                PlotHelpers.EditAxisScale(_plot.AxisTop, _plot.AxisBottom, TopAxisMarksEnabled, HorizontalMinorTicks, StringTable5.GetResourceId(65479), SymbolColor)
            ' The vertical counterpart: left and right axes together, with LeftAxisMarksEnabled
            ' and VerticalMinorTicks.
            Case ReadButton24().Name, GetButton06().Name
                SelectedSymbolKind = 218
                PlotHelpers.EditAxisScale(_plot.AxisLeft, _plot.AxisRight, LeftAxisMarksEnabled, VerticalMinorTicks, StringTable5.GetResourceId(65544), SymbolColor)
            ' Both extension buttons open the same editor on _plot.Meta with the same resource
            ' string. Only the recorded code, 219 or 220, differs.
            Case ReadButton30().Name
                SelectedSymbolKind = 219
                PlotHelpers.EditAxisExtension(_plot.Meta, StringTable5.GetResourceId(65609), SymbolColor)
            Case ReadButton28().Name
                SelectedSymbolKind = 220
                PlotHelpers.EditAxisExtension(_plot.Meta, StringTable5.GetResourceId(65609), SymbolColor)
            Case GetButton142().Name
                SelectedSymbolKind = 313
                ' Border edits come in vertical and horizontal pairs for the box, dot, histogram
                ' and DTrace structures. The button is fetched inline because nothing is stored
                ' back.
                PlotHelpers.EditBorderBoxPlot(StringTable5.GetResourceId(279551), GetButton142(), _plot.BorderBoxVert, SymbolColor)
            Case GetButton15().Name
                SelectedSymbolKind = 314
                PlotHelpers.EditBorderBoxPlot(StringTable5.GetResourceId(65634), GetButton15(), _plot.BorderBoxHort, SymbolColor)
            Case GetButton17().Name
                SelectedSymbolKind = 315
                PlotHelpers.EditBorderDotPlot(StringTable5.GetResourceId(279582), GetButton17(), _plot.BorderDotVert, SymbolColor)
            Case GetButton16().Name
                SelectedSymbolKind = 316
                PlotHelpers.EditBorderDotPlot(StringTable5.GetResourceId(65665), GetButton16(), _plot.BorderDotHort, SymbolColor)
            Case GetButton82().Name
                SelectedSymbolKind = 317
                ' Line format editors receive the line, its LineAddEnds settings and the whole
                ' Symbols structure.
                PlotHelpers.EditLineFormat(StringTable5.GetResourceId(279613), _plot.DataLineLeft.Line, _plot.DataLineLeft.LineAddEnds, _plot.Symbols, SymbolColor)
            Case GetButton6().Name
                SelectedSymbolKind = 318
                PlotHelpers.EditLineFormat(StringTable5.GetResourceId(279668), _plot.DataLineRight.Line, _plot.DataLineRight.LineAddEnds, _plot.Symbols, SymbolColor)
            Case GetButtonNcSlot43().Name
                SelectedSymbolKind = 321
                buttonTemp = GetButtonNcSlot43()
                ' The comment edited is the one at the selected position in GetCheckedListBox7.
                ' With no selection this reaches Comments(0).
                PlotHelpers.EditTextLine(buttonTemp, _plot.Labs.Comments(GetCheckedListBox7().SelectedIndex + 1), StringTable5.GetResourceId(279725), SymbolColor)
                SetButtonNcSlot44(CType(buttonTemp, ButtonNC))
            Case GetButton72().Name
                SelectedSymbolKind = 322
                PlotHelpers.EditLineFormat(StringTable5.GetResourceId(279784), _plot.DataLineTop.Line, _plot.DataLineTop.LineAddEnds, _plot.Symbols, SymbolColor)
            Case GetButton55().Name
                SelectedSymbolKind = 323
                PlotHelpers.EditLineFormat(StringTable5.GetResourceId(279837), _plot.DataLineBottom.Line, _plot.DataLineBottom.LineAddEnds, _plot.Symbols, SymbolColor)
            Case GetButton19().Name
                SelectedSymbolKind = 324
                PlotHelpers.EditBorderHisto(StringTable5.GetResourceId(279896), GetButton19(), _plot.BorderHistoVert, SymbolColor)
            Case GetButton18().Name
                SelectedSymbolKind = 325
                PlotHelpers.EditBorderHisto(StringTable5.GetResourceId(279929), GetButton18(), _plot.BorderHistoHort, SymbolColor)
            Case GetButton22().Name
                SelectedSymbolKind = 326
                PlotHelpers.EditBorderDTrace(StringTable5.GetResourceId(279962), GetButton22(), _plot.BorderDTraceVert, SymbolColor)
            Case GetButton13().Name
                SelectedSymbolKind = 327
                PlotHelpers.EditBorderDTrace(StringTable5.GetResourceId(280003), GetButton13(), _plot.BorderDTraceHort, SymbolColor)
            Case Button2.Name
                SelectedSymbolKind = 601
                ' Codes 601–611 are the line format edits for the regression, residual,
                ' polynomial, confidence, smoothing, connecting and mean lines.
                PlotHelpers.EditLineFormat(StringTable5.GetResourceId(280044), _plot.RegLine.Line, _plot.RegLine.LineAddEnds, _plot.Symbols, SymbolColor)
            Case Button19.Name
                SelectedSymbolKind = 602
                PlotHelpers.EditLineFormat(StringTable5.GetResourceId(280111), _plot.ResidLine.Line, _plot.ResidLine.LineAddEnds, _plot.Symbols, SymbolColor)
            Case Button14.Name
                SelectedSymbolKind = 603
                PlotHelpers.EditLineFormat(StringTable5.GetResourceId(280160), _plot.Poly.Line, _plot.Poly.LineAddEnds, _plot.Symbols, SymbolColor)
            Case Button18.Name
                SelectedSymbolKind = 604
                PlotHelpers.EditLineFormat(StringTable5.GetResourceId(280221), _plot.CLInd.Line, _plot.CLInd.LineAddEnds, _plot.Symbols, SymbolColor)
            Case Button16.Name
                SelectedSymbolKind = 605
                PlotHelpers.EditLineFormat(StringTable5.GetResourceId(280292), _plot.CLMean.Line, _plot.CLMean.LineAddEnds, _plot.Symbols, SymbolColor)
            Case Button12.Name
                SelectedSymbolKind = 606
                PlotHelpers.EditLineFormat(StringTable5.GetResourceId(280363), _plot.Lowess.Line, _plot.Lowess.LineAddEnds, _plot.Symbols, SymbolColor)
            Case Button10.Name
                SelectedSymbolKind = 607
                PlotHelpers.EditLineFormat(StringTable5.GetResourceId(280426), _plot.MedSmooth.Line, _plot.MedSmooth.LineAddEnds, _plot.Symbols, SymbolColor)
            Case Button8.Name
                SelectedSymbolKind = 608
                PlotHelpers.EditLineFormat(StringTable5.GetResourceId(280491), _plot.Spline.Line, _plot.Spline.LineAddEnds, _plot.Symbols, SymbolColor)
            Case Button6.Name
                SelectedSymbolKind = 609
                PlotHelpers.EditLineFormat(StringTable5.GetResourceId(280526), _plot.ConnLine.Line, _plot.ConnLine.LineAddEnds, _plot.Symbols, SymbolColor)
            Case Button4.Name
                SelectedSymbolKind = 610
                PlotHelpers.EditLineFormat(StringTable5.GetResourceId(280579), _plot.MeanLineVert.Line, _plot.MeanLineVert.LineAddEnds, _plot.Symbols, SymbolColor)
            Case Button3.Name
                SelectedSymbolKind = 611
                PlotHelpers.EditLineFormat(StringTable5.GetResourceId(280624), _plot.MeanLineHort.Line, _plot.MeanLineHort.LineAddEnds, _plot.Symbols, SymbolColor)
            Case Button1.Name
                SelectedSymbolKind = 612
                ' The first argument selects the estimation editor. The next slots take up to four
                ' integer settings and one Double, with 0 or 0.0 where a line type has no such
                ' setting. Only the two confidence bands pass Alpha.
                PlotHelpers.EditEstimation(0, _plot.RegLine.Option1, 0, 0, 0, 0.0, SymbolColor)
            Case Button17.Name
                SelectedSymbolKind = 613
                PlotHelpers.EditEstimation(3, _plot.CLInd.NumCalcs, 0, 0, 0, _plot.CLInd.Alpha, SymbolColor)
            Case Button15.Name
                SelectedSymbolKind = 614
                PlotHelpers.EditEstimation(2, _plot.CLMean.NumCalcs, 0, 0, 0, _plot.CLMean.Alpha, SymbolColor)
            Case Button13.Name
                SelectedSymbolKind = 615
                PlotHelpers.EditEstimation(6, _plot.Poly.Option1, _plot.Poly.NumCalcs, 0, 0, 0.0, SymbolColor)
            Case Button11.Name
                SelectedSymbolKind = 616
                ' Lowess passes its settings in the order Option2, Option1, Option3, NumCalcs, not
                ' in field-name order.
                PlotHelpers.EditEstimation(5, _plot.Lowess.Option2, _plot.Lowess.Option1, _plot.Lowess.Option3, _plot.Lowess.NumCalcs, 0.0, SymbolColor)
            Case Button9.Name
                SelectedSymbolKind = 617
                PlotHelpers.EditEstimation(7, _plot.MedSmooth.Option1, 0, 0, 0, 0.0, SymbolColor)
            Case Button7.Name
                SelectedSymbolKind = 618
                PlotHelpers.EditEstimation(4, _plot.Spline.Option1, _plot.Spline.NumCalcs, 0, 0, 0.0, SymbolColor)
            Case Button5.Name
                SelectedSymbolKind = 619
                PlotHelpers.EditEstimation(8, _plot.ConnLine.Option1, 0, 0, 0, 0.0, SymbolColor)
            Case GetButton132().Name
                SelectedSymbolKind = 620
                ' The symbol groups are cloned first so the code below can put them back if the
                ' edit is not kept.
                symbolsBackup = AppHelpers.DeepClone(_plot.Symbols)
                ' _currentPage is set to 0 before the editor call and tested after it. This code
                ' treats a value still at 0 as an edit to throw away.
                _currentPage = 0
                PlotHelpers.EditEstimation(11, _maxValue, _step, _selectedIndex, _currentPage, 0.0, SymbolColor)
                If _currentPage = 0 Then
                    ' Discard path: the three settings return to 100, 1 and 0, and _plot.Symbols
                    ' is replaced with a DeepClone of the backup.
                    _maxValue = 100
                    _step = 1
                    _selectedIndex = 0
                    _plot.Symbols = AppHelpers.DeepClone(symbolsBackup)
                Else
                    ' Keep path: redraw the image of each of the 100 symbol buttons, indexes 1 to
                    ' 100, from the symbol group at the same index.
                    For symbolNo = 1 To 100
                        AxisTextDrawing.DrawSymbolByShape(3, _plot.Symbols.Group(symbolNo), SymbolButtons(symbolNo).Image)
                    Next symbolNo
                End If
            Case GetButtonNcSlot21().Name
                ' Appending a line: NumLines grows by one and ReDim Preserve extends the array to
                ' that upper bound, keeping the existing entries. Example: 3 lines become 4, and
                ' Line(4) is the new slot.
                _plot.NumLines = _plot.NumLines + 1
                ReDim Preserve _plot.Line(_plot.NumLines)
                Dim newLineNo As Integer = _plot.NumLines
                _plot.Line(newLineNo).Active = 1
                ' The new line spans the reference ranges, X from the top axis minimum to its
                ' maximum and Y from the left axis minimum to its maximum, stored as strings.
                _plot.Line(newLineNo).X1 = CStr(_plot.AxisTop.Ref.Minimum)
                _plot.Line(newLineNo).X2 = CStr(_plot.AxisTop.Ref.Maximum)
                _plot.Line(newLineNo).Y1 = CStr(_plot.AxisLeft.Ref.Minimum)
                _plot.Line(newLineNo).Y2 = CStr(_plot.AxisLeft.Ref.Maximum)
                ' The new line's format comes through DeepClone from the line that was last before
                ' this one.
                _plot.Line(newLineNo).Line = AppHelpers.DeepClone(_plot.Line(_plot.NumLines - 1).Line)
                ' VLab holds line labels at 0..NumLines followed by extra-line labels. Inserting a
                ' line label therefore means saving the old array and rebuilding it.
                oldNumVLab = _plot.Legend.NumVLab
                ReDim oldVLab(oldNumVLab)
                For copyNo = 0 To _plot.Legend.NumVLab
                    oldVLab(copyNo) = AppHelpers.DeepClone(_plot.Legend.VLab(copyNo))
                Next copyNo
                ' Example: NumLines was 3 and is now 4, with 2 extra lines. The old VLab was 0..5,
                ' and the new NumVLab is 6. Entries 0..3 are copied, entry 4 is new, and the old
                ' entries 4 and 5 move to 5 and 6.
                _plot.Legend.NumVLab = _plot.NumLines + _plot.NumExtraLines
                ReDim _plot.Legend.VLab(_plot.Legend.NumVLab)
                labelCount = 0
                For labelNo = 0 To _plot.NumLines
                    If labelNo < _plot.NumLines Then
                        _plot.Legend.VLab(labelNo) = AppHelpers.DeepClone(oldVLab(labelNo))
                    Else
                        ' Only the slot at the new line's index gets a freshly configured legend
                        ' group.
                        PlotHelpers.ConfigureLegendGroup(3, _plot.NumLines, _plot.Legend.VLab(labelNo))
                    End If
                    labelCount = labelCount + 1
                Next labelNo
                ' Each extra-line label moves up one place, from old index extraLineNo + NumLines
                ' − 1 to extraLineNo + NumLines.
                For extraLineNo = 1 To _plot.NumExtraLines
                    _plot.Legend.VLab(extraLineNo + _plot.NumLines) = AppHelpers.DeepClone(oldVLab(extraLineNo + _plot.NumLines - 1))
                Next extraLineNo
                ' Both lists are refilled with NumLines − 1, the zero-based position of the
                ' appended line.
                FillLineList(_plot.NumLines - 1)
                FillVerticalLabelList(_plot.NumLines - 1)
            Case GetButton38().Name
                lineIndex = GetCheckedListBox5().SelectedIndex + 1
                ' Removal needs a selected line and more than one line, so the last remaining line
                ' cannot be removed.
                If (_plot.NumLines > 1) And (lineIndex > 0) Then
                    ' The line and its VLab entry are removed at the same index, keeping line
                    ' labels aligned with their lines.
                    AxisTextDrawing.RemoveAt(_plot.NumLines, lineIndex, _plot.Line)
                    AxisTextDrawing.RemoveAt(_plot.Legend.NumVLab, lineIndex, _plot.Legend.VLab)
                    FillLineList(_plot.NumLines - 1)
                    FillVerticalLabelList(_plot.NumLines - 1)
                End If
            Case GetButtonNcSlot39().Name
                ' Appending a comment works like appending a line. Example: 2 comments become 3,
                ' and Comments(3) starts as a DeepClone of Comments(2).
                _plot.Labs.NumComments = _plot.Labs.NumComments + 1
                ReDim Preserve _plot.Labs.Comments(_plot.Labs.NumComments)
                _plot.Labs.Comments(_plot.Labs.NumComments) = AppHelpers.DeepClone(_plot.Labs.Comments(_plot.Labs.NumComments - 1))
                Dim newCommentNo As Integer = _plot.Labs.NumComments
                _plot.Labs.Comments(newCommentNo).Active = 1
                ' The copy keeps the previous comment's formatting, but its offsets, rotation and
                ' locations are reset, and it is marked active.
                _plot.Labs.Comments(newCommentNo).ShiftV = 0
                _plot.Labs.Comments(newCommentNo).ShiftH = 0
                _plot.Labs.Comments(newCommentNo).Rotation = 0
                _plot.Labs.Comments(newCommentNo).LocationV = ""
                _plot.Labs.Comments(newCommentNo).LocationH = ""
                ' The default text is a resource string followed by the new count, for example "3"
                ' for the third comment.
                _plot.Labs.Comments(newCommentNo).Text = StringTable5.GetResourceId(65749) & _plot.Labs.NumComments.ToString()
                FillCommentList(_plot.Labs.NumComments - 1)
            Case GetButton422().Name
                commentIndex = GetCheckedListBox7().SelectedIndex + 1
                ' Same guard as line removal: a selection is needed and at least one comment must
                ' remain.
                If (_plot.Labs.NumComments > 1) And (commentIndex > 0) Then
                    AxisTextDrawing.RemoveAt(_plot.Labs.NumComments, commentIndex, _plot.Labs.Comments)
                    ' The list is refilled at the removed comment's zero-based position.
                    FillCommentList(commentIndex - 1)
                End If
            Case GetButtonNcSlot61().Name
                ' addIndex is the one-based position selected in GetCheckedListBox6. It is used
                ' only to pick the list selection after the refill.
                addIndex = GetCheckedListBox6().SelectedIndex + 1
                ' Groups and references grow together. Group and Value are extended to NumGroups
                ' and Ref to NumRefs, and the new Value slot gets the default value from ReDim
                ' Preserve.
                _plot.ExtraSymbols.NumGroups = _plot.ExtraSymbols.NumGroups + 1
                _plot.ExtraSymbols.NumRefs = _plot.ExtraSymbols.NumRefs + 1
                ReDim Preserve _plot.ExtraSymbols.Group(_plot.ExtraSymbols.NumGroups)
                ReDim Preserve _plot.ExtraSymbols.Value(_plot.ExtraSymbols.NumGroups)
                ReDim Preserve _plot.ExtraSymbols.Ref(_plot.ExtraSymbols.NumRefs)
                ' The new group's settings are a DeepClone of the group before it.
                _plot.ExtraSymbols.Group(_plot.ExtraSymbols.NumGroups) = AppHelpers.DeepClone(_plot.ExtraSymbols.Group(_plot.ExtraSymbols.NumGroups - 1))
                Dim newRefNo As Integer = _plot.ExtraSymbols.NumRefs
                _plot.ExtraSymbols.Ref(newRefNo).Active = 1
                _plot.ExtraSymbols.Ref(newRefNo).LocationX = ""
                _plot.ExtraSymbols.Ref(newRefNo).LocationY = ""
                ' NumSLab is kept equal to NumRefs, and the new SLab entry is configured for the
                ' new reference index.
                _plot.Legend.NumSLab = _plot.ExtraSymbols.NumRefs
                ReDim Preserve _plot.Legend.SLab(_plot.ExtraSymbols.NumRefs)
                PlotHelpers.ConfigureLegendGroup(4, _plot.ExtraSymbols.NumRefs, _plot.Legend.SLab(_plot.ExtraSymbols.NumRefs))
                FillExtraSymbolList(addIndex)
                FillSymbolRefList(_plot.ExtraSymbols.NumRefs)
            Case GetButton40().Name
                removeIndex = GetCheckedListBox6().SelectedIndex + 1
                numGroups = _plot.ExtraSymbols.NumGroups
                newSelection = removeIndex
                ' The selection after removal is clamped to numGroups − 1. Example: with 4 groups
                ' and the fourth selected, the selection becomes 3.
                If newSelection > numGroups - 1 Then
                    newSelection = numGroups - 1
                End If
                If (numGroups > 1) And (removeIndex > 0) Then
                    ' NumSLab is set equal to NumRefs before the removals so the SLab array is cut
                    ' from the same count as Ref.
                    _plot.Legend.NumSLab = _plot.ExtraSymbols.NumRefs
                    AxisTextDrawing.RemoveAt(_plot.ExtraSymbols.NumGroups, removeIndex, _plot.ExtraSymbols.Group)
                    AxisTextDrawing.RemoveAt(_plot.ExtraSymbols.NumRefs, removeIndex, _plot.ExtraSymbols.Ref)
                    ' Value is cut using the local numGroups taken before the first RemoveAt, so
                    ' it starts from the same count as Group.
                    AxisTextDrawing.RemoveAt(numGroups, removeIndex, _plot.ExtraSymbols.Value)
                    AxisTextDrawing.RemoveAt(_plot.Legend.NumSLab, removeIndex, _plot.Legend.SLab)
                    FillExtraSymbolList(newSelection)
                    FillSymbolRefList(newSelection)
                End If
            Case GetButton28().Name
                ' Moving a legend group up needs a position of 2 or more. Example: upPos 3 swaps
                ' GroupOrder(3) with GroupOrder(2), then refills with 1, the zero-based index of
                ' position 2 where the entry now sits.
                upPos = GetCheckedListBox4().SelectedIndex + 1
                Select Case upPos
                    Case 0, 1
                        ' Nothing moved, so the background work is skipped.
                        redraw = False
                    Case Else
                        SpecialFunctions.SwapIntValues(_plot.Legend.GroupOrder(upPos), _plot.Legend.GroupOrder(upPos - 1))
                        FillGroupLabelList(upPos - 2)
                End Select
            Case GetButton26().Name
                numSyms = _plot.NumSyms
                ' Example: downPos 2 swaps GroupOrder(2) with GroupOrder(3), then refills with 2,
                ' the zero-based index of position 3.
                downPos = GetCheckedListBox4().SelectedIndex + 1
                Select Case downPos
                    ' Position 0 (no selection) or the last position, NumSyms, cannot move down and
                    ' clears redraw.
                    Case 0, numSyms
                        redraw = False
                    Case Else
                        SpecialFunctions.SwapIntValues(_plot.Legend.GroupOrder(downPos), _plot.Legend.GroupOrder(downPos + 1))
                        FillGroupLabelList(downPos)
                End Select
            Case GetButton62().Name
                listTemp = GetListBox2()
                ' Each list is read into listTemp, reordered together with its order array, and
                ' stored back through a setter. Buttons come in pairs passing 0 or 1 as the first
                ' argument, with a count of 3 for the border and legend entry orders.
                PlotHelpers.ReorderListBoxItems(0, 3, _plot.BorderOrderHort, listTemp, redraw)
                SetListBox2(listTemp)
            Case GetButton54().Name
                listTemp = GetListBox2()
                PlotHelpers.ReorderListBoxItems(1, 3, _plot.BorderOrderHort, listTemp, redraw)
                SetListBox2(listTemp)
            Case GetButton4().Name
                listTemp = GetListBox1()
                PlotHelpers.ReorderListBoxItems(0, 3, _plot.BorderOrderVert, listTemp, redraw)
                SetListBox1(listTemp)
            Case GetButton3().Name
                listTemp = GetListBox1()
                PlotHelpers.ReorderListBoxItems(1, 3, _plot.BorderOrderVert, listTemp, redraw)
                SetListBox1(listTemp)
            ' The legend entry order uses the same pattern with _plot.Legend.EntryOrder.
            Case GetButton34().Name
                listTemp = GetListBox36()
                PlotHelpers.ReorderListBoxItems(0, 3, _plot.Legend.EntryOrder, listTemp, redraw)
                SetListBox37(listTemp)
            Case GetButton322().Name
                listTemp = GetListBox36()
                PlotHelpers.ReorderListBoxItems(1, 3, _plot.Legend.EntryOrder, listTemp, redraw)
                SetListBox37(listTemp)
            Case GetButton48().Name
                listTemp = GetListBox50()
                ' _plot.Order has four buttons, passing first arguments 0 to 3, and uses NumOrder
                ' as its count.
                PlotHelpers.ReorderListBoxItems(0, _plot.NumOrder, _plot.Order, listTemp, redraw)
                SetListBox51(listTemp)
            Case GetButton46().Name
                listTemp = GetListBox50()
                PlotHelpers.ReorderListBoxItems(1, _plot.NumOrder, _plot.Order, listTemp, redraw)
                SetListBox51(listTemp)
            Case GetButton60().Name
                listTemp = GetListBox50()
                PlotHelpers.ReorderListBoxItems(2, _plot.NumOrder, _plot.Order, listTemp, redraw)
                SetListBox51(listTemp)
            Case GetButton58().Name
                listTemp = GetListBox50()
                PlotHelpers.ReorderListBoxItems(3, _plot.NumOrder, _plot.Order, listTemp, redraw)
                SetListBox51(listTemp)
            Case GetCloseButton().Name
                ' Only _activeTab changes. SelectedSymbolKind is left as it was, and redraw stays
                ' True.
                _activeTab = 1
            Case Else
                ' An unmatched name clears SelectedSymbolKind, but redraw stays True, so the
                ' background work still starts.
                SelectedSymbolKind = 0
        End Select

        ' This runs after every case except those that cleared redraw, so each change to _plot is
        ' finished before the work begins.
        If redraw Then
            StartBackgroundWork()
        End If
    End Sub
#End Region 'Controls Code

End Class
End Namespace
