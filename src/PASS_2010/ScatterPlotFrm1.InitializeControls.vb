' Loads the scatter-plot options form from the current _plot model in one pass. When AutoFit is
' False it first attaches selection, item-check and shared button handlers. It then looks up
' string-table text for labels and combo lists and walks the tabs in turn: titles, axes, extra
' lines, symbols, data lines, borders, sunray, legend, data-oriented options, reference lines and
' grid lines. Each model value is passed to a helper along with the control that shows it. Order
' matters in several places: shared lookups must be assigned before the calls that read them,
' extra-line text is set before BuildExtraLines and RebuildLegendLabels, and the axis scale and
' control-state calls come last.
Namespace PASS_2010
Partial Public NotInheritable Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads _plot, SymbolButtons, SymbolIndexMap, _currentTitle and AppGlobals directly, so all of
    ''' them must be set up before this runs. No member is checked for Nothing first.
    ''' </summary>
    Private Sub InitializeForm()
        Dim titleList1, titleList2, titleList3 As String
        Dim axisListX, axisListY As String
        Dim scaleList, logBaseList, logFormatList As String
        Dim minList, maxList, crossesList, extraLineList As String
        Dim decimalsList, legendLabelList, rangeList As String
        Dim groupColorList, groupTextList, labelColorList, widthSourceList, symbolColorList As String
        Dim orderList, symSizeList, vertSpacingList, groupSquaresList, showSymbolsList As String
        ' labelOrderList, like titleTextList below, is assigned only inside a Select Case on
        ' ModeSwitch. It stays Nothing if ModeSwitch matches neither listed case.
        Dim symbolSquaresList, labelOrderList, entryDirectionList, numColumnsList, activeList As String
        Dim titleTextList As String
        ' Loop counter for the symbol buttons. It runs from 1 through _plot.NumSyms, so index 0 of
        ' SymbolButtons and Symbols.Group is never touched here.
        Dim symbolIndex As Integer

        ' Handlers are attached only when AutoFit is False; with AutoFit True, the selection
        ' changes made later in this method fire none of them. AddHandler does not check for an
        ' existing subscription, so running this block twice would deliver each event twice.
        If Not AutoFit Then
            ' Each of the seven checked lists sends SelectedIndexChanged to its own loader, so
            ' each list drives a separate detail area.
            AddHandler Me.CheckedListBox6.SelectedIndexChanged, AddressOf LoadExtraSymbol
            AddHandler Me.CheckedListBox7.SelectedIndexChanged, AddressOf OnCommentSelected
            AddHandler Me.CheckedListBox5.SelectedIndexChanged, AddressOf OnLineSelected
            AddHandler Me.CheckedListBox3.SelectedIndexChanged, AddressOf LoadVertLabel
            AddHandler Me.CheckedListBox1.SelectedIndexChanged, AddressOf LoadTextLabel
            AddHandler Me.CheckedListBox4.SelectedIndexChanged, AddressOf OnLegendGroupSelected
            AddHandler Me.CheckedListBox2.SelectedIndexChanged, AddressOf LoadSymbolLabel
            ' All seven lists share OnLegendItemCheck, so any list-specific behaviour there has to
            ' come from the sender argument.
            AddHandler Me.CheckedListBox3.ItemCheck, AddressOf OnLegendItemCheck
            AddHandler Me.CheckedListBox1.ItemCheck, AddressOf OnLegendItemCheck
            AddHandler Me.CheckedListBox4.ItemCheck, AddressOf OnLegendItemCheck
            AddHandler Me.CheckedListBox2.ItemCheck, AddressOf OnLegendItemCheck
            AddHandler Me.CheckedListBox5.ItemCheck, AddressOf OnLegendItemCheck
            AddHandler Me.CheckedListBox6.ItemCheck, AddressOf OnLegendItemCheck
            AddHandler Me.CheckedListBox7.ItemCheck, AddressOf OnLegendItemCheck
            ' These six buttons share HandleOptionButtonClick instead of going through
            ' WireButtonClick like the rest of the form's buttons.
            AddHandler Me.ButtonNcSlot21.Click, AddressOf HandleOptionButtonClick
            AddHandler Me.Button38.Click, AddressOf HandleOptionButtonClick
            AddHandler Me.ButtonNcSlot61.Click, AddressOf HandleOptionButtonClick
            AddHandler Me.Button40.Click, AddressOf HandleOptionButtonClick
            AddHandler Me.ButtonNcSlot39.Click, AddressOf HandleOptionButtonClick
            AddHandler Me.Button422.Click, AddressOf HandleOptionButtonClick
        End If

        ' _labels is filled from slot 1 to 11; slot 0 is not assigned here.
        _labels(1) = Charting.StringTable5.GetResourceId(282207)
        _labels(2) = Charting.StringTable5.GetResourceId(282236)
        _labels(3) = Charting.StringTable5.GetResourceId(282253)
        _labels(4) = Charting.StringTable5.GetResourceId(282278)
        _labels(5) = Charting.StringTable5.GetResourceId(50617)
        _labels(6) = Charting.StringTable5.GetResourceId(282303)
        _labels(7) = Charting.StringTable5.GetResourceId(50663)
        _labels(8) = Charting.StringTable5.GetResourceId(50690)
        _labels(9) = Charting.StringTable5.GetResourceId(282314)
        _labels(10) = Charting.StringTable5.GetResourceId(282341)
        _labels(11) = Charting.StringTable5.GetResourceId(282354)

        ' CheckBox33 gets a value binding with no panel, unlike the title and axis checkboxes,
        ' which pair each check with a panel.
        BindCheckToValue(Me.CheckBox33, _plot.Symbols.ShowSymbols)

        '-----------------------------------------------
        'Title Frame
        '-----------------------------------------------

        'Top - 1
        BindCheckToPanel(Me.CheckBoxNc16, Me.Panel07, _plot.Labs.TitleTop1.Active)
        ' Three title lookups are fetched once and shared: Top1 and Left1 use titleList1, Top2 and
        ' Left2 use titleList2, and both Bottom and both Right titles use titleList3.
        titleList1 = Charting.StringTable5.GetResourceId(67297)
        titleList2 = Charting.StringTable5.GetResourceId(67507)
        titleList3 = Charting.StringTable5.GetResourceId(67671)
        SetComboBoxText(Me.ComboBoxSlot4, titleList1, _plot.Labs.TitleTop1.Text)

        'Top - 2
        BindCheckToPanel(Me.CheckBoxNc17, Me.Panel06, _plot.Labs.TitleTop2.Active)
        SetComboBoxText(Me.ComboBoxSlot1, titleList2, _plot.Labs.TitleTop2.Text)

        'Bottom - 1
        BindCheckToPanel(Me.CheckBoxSlot3, Me.Panel05, _plot.Labs.TitleBottom1.Active)
        SetComboBoxText(Me.ComboBoxNc07, titleList3, _plot.Labs.TitleBottom1.Text)

        'Bottom - 2
        BindCheckToPanel(Me.CheckBoxSlot2, Me.Panel042, _plot.Labs.TitleBottom2.Active)
        SetComboBoxText(Me.ComboBoxNc06, titleList3, _plot.Labs.TitleBottom2.Text)

        'Left - 1
        BindCheckToPanel(Me.TrendCheckBox, Me.Panel03, _plot.Labs.TitleLeft1.Active)
        SetComboBoxText(Me.MarkerBox, titleList1, _plot.Labs.TitleLeft1.Text)

        'Left - 2
        BindCheckToPanel(Me.LabelCheckBox, Me.Panel022, _plot.Labs.TitleLeft2.Active)
        SetComboBoxText(Me.ColorBox, titleList2, _plot.Labs.TitleLeft2.Text)

        'Right - 1
        BindCheckToPanel(Me.GridCheckBox, Me.Panel09, _plot.Labs.TitleRight1.Active)
        SetComboBoxText(Me.SeriesBox, titleList3, _plot.Labs.TitleRight1.Text)

        'Right - 2
        BindCheckToPanel(Me.LegendCheckBox, Me.Panel08, _plot.Labs.TitleRight2.Active)
        SetComboBoxText(Me.XAxisBox, titleList3, _plot.Labs.TitleRight2.Text)

        ' WireButtonClick receives only the control. Unlike the bind and set helpers, it is given
        ' no _plot value.
        WireButtonClick(Me.ButtonNc04)
        WireButtonClick(Me.ButtonNc06)
        WireButtonClick(Me.ButtonSlot5)
        WireButtonClick(Me.ButtonNc05)
        WireButtonClick(Me.PrintButtonAlt)
        WireButtonClick(Me.CancelButton)
        WireButtonClick(Me.RefreshButtonAlt)
        WireButtonClick(Me.ExportButtonAlt)
        WireButtonClick(Me.NextButton)
        WireButtonClick(Me.PrintButton)
        WireButtonClick(Me.RefreshButton)
        WireButtonClick(Me.ClearButton)
        WireButtonClick(Me.UndoButton)
        WireButtonClick(Me.ZoomButton)
        WireButtonClick(Me.YAxisBox)
        WireButtonClick(Me.HelpButton)

        '-----------------------------------------------
        'Axis Frame
        '-----------------------------------------------

        '  Labels Tab
        '------------
        BindCheckToPanel(Me.CheckBoxNC5, Me.PanelNC12, _plot.AxisLeft.Label.Active)
        BindCheckToPanel(Me.CheckBoxNC4, Me.PreviewPanel, _plot.AxisRight.Label.Active)
        BindCheckToPanel(Me.CheckBox13, Me.FooterPanel2, _plot.AxisTop.Label.Active)
        BindCheckToPanel(Me.CheckBoxNC3, Me.DetailPanel, _plot.AxisBottom.Label.Active)
        ' The Left and Right axis labels share axisListY, and the Top and Bottom labels share
        ' axisListX.
        axisListX = Charting.StringTable5.GetResourceId(67734)
        axisListY = Charting.StringTable5.GetResourceId(67797)
        SetComboBoxText(Me.ComboBoxNC1, axisListY, _plot.AxisLeft.Label.Text)
        SetComboBoxText(Me.SeriesComboBox, axisListY, _plot.AxisRight.Label.Text)
        SetComboBoxText(Me.ComboBoxNC2, axisListX, _plot.AxisTop.Label.Text)
        SetComboBoxText(Me.ScaleComboBox, axisListX, _plot.AxisBottom.Label.Text)

        WireButtonClick(Me.ButtonNC1)
        WireButtonClick(Me.ResetButton)
        WireButtonClick(Me.HelpButtonAlt)
        WireButtonClick(Me.RedoButton)
        WireButtonClick(Me.UndoButtonAlt)
        WireButtonClick(Me.DefaultButton)
        WireButtonClick(Me.ButtonNC2)
        WireButtonClick(Me.ApplyButtonAlt)
        WireButtonClick(Me.PrimaryButton)
        WireButtonClick(Me.ZoomButtonAlt)
        WireButtonClick(Me.SaveButtonAlt)
        WireButtonClick(Me.CloseButton2)
        WireButtonClick(Me.ButtonNcSlot43)

        FillCommentList(0)
        ' commentIndex is fixed at 1, so the text, position, rotation and shift controls start on
        ' the first comment. FillCommentList(0) has already run at this point.
        Dim commentIndex As Integer = 1
        ' The leading 0 passed to SetTextBoxValue is used for the comment, extra-symbol and
        ' reference-line boxes, while the legend text boxes pass 1.
        SetTextBoxValue(0, Me.TextBoxNcSlot45, _plot.Labs.Comments(commentIndex).Text)
        SetTextBoxValue(0, Me.TextBoxNcSlot49, _plot.Labs.Comments(commentIndex).LocationV)
        SetTextBoxValue(0, Me.TextBoxNcSlot47, _plot.Labs.Comments(commentIndex).LocationH)
        SetSpinBoxValue(Me.SpinBoxNcSlot51, _plot.Labs.Comments(commentIndex).Rotation)
        SetSpinBoxValue(Me.SpinBoxNcSlot55, _plot.Labs.Comments(commentIndex).ShiftV)
        SetSpinBoxValue(Me.SpinBoxNcSlot57, _plot.Labs.Comments(commentIndex).ShiftH)

        scaleList = Charting.StringTable5.GetResourceId(282367)
        logBaseList = Charting.StringTable5.GetResourceId(282388)
        logFormatList = Charting.StringTable5.GetResourceId(282461)
        ' Scale is reduced by one to become a zero-based list index: a Scale of 1 selects item 0
        ' and a Scale of 3 selects item 2. LogFormat and LogBaseId below are passed unshifted.
        ' Only the top and left axes get these combos.
        SetComboBoxSelectedIndex(Me.ComboBox52, scaleList, _plot.AxisTop.Scale - 1)
        SetComboBoxSelectedIndex(Me.ComboBox76Alt, scaleList, _plot.AxisLeft.Scale - 1)
        SetComboBoxSelectedIndex(Me.ComboBox60, logFormatList, _plot.AxisTop.LogFormat)
        SetComboBoxSelectedIndex(Me.ComboBox84Alt, logFormatList, _plot.AxisLeft.LogFormat)
        SetComboBoxSelectedIndex(Me.ComboBox58, logBaseList, _plot.AxisTop.LogBaseId)
        SetComboBoxSelectedIndex(Me.ComboBox82Alt, logBaseList, _plot.AxisLeft.LogBaseId)

        '   Range Tab
        '------------

        'Minimum
        minList = Charting.StringTable5.GetResourceId(68194)
        ' minList and maxList are reused. They first hold the hold-value lists for these four
        ' combos and are then reassigned to the line lists below, so these calls must come before
        ' that reassignment. The Range tab covers only the bottom and left axes.
        SetComboBoxText(Me.ComboBox66, minList, _plot.AxisBottom.Ref.MinHold)
        SetComboBoxText(Me.ComboBox70, minList, _plot.AxisLeft.Ref.MinHold)

        'Maximum
        maxList = Charting.StringTable5.GetResourceId(68269)
        SetComboBoxText(Me.ComboBox64, maxList, _plot.AxisBottom.Ref.MaxHold)
        SetComboBoxText(Me.ComboBox68, maxList, _plot.AxisLeft.Ref.MaxHold)

        'Line
        minList = Charting.StringTable5.GetResourceId(68346)
        ' minList now holds the line lookup, so ComboBox74 and ComboBox78 receive a different list
        ' from the one ComboBox66 and ComboBox70 received.
        SetComboBoxText(Me.ComboBox74, minList, _plot.AxisBottom.Ref.MinLineStr)
        SetComboBoxText(Me.ComboBox78, minList, _plot.AxisLeft.Ref.MinLineStr)
        maxList = Charting.StringTable5.GetResourceId(68431)
        SetComboBoxText(Me.ComboBox72, maxList, _plot.AxisBottom.Ref.MaxLineStr)
        SetComboBoxText(Me.ComboBox76, maxList, _plot.AxisLeft.Ref.MaxLineStr)

        '  Format Tab
        '------------
        crossesList = Charting.StringTable5.GetResourceId(68518)
        ' One crossing list is shared by the combos of all four axes.
        SetComboBoxText(Me.ComboBox80, crossesList, _plot.AxisLeft.CrossesAxis)
        SetComboBoxText(Me.ComboBox82, crossesList, _plot.AxisRight.CrossesAxis)
        SetComboBoxText(Me.ComboBox86, crossesList, _plot.AxisBottom.CrossesAxis)
        SetComboBoxText(Me.ComboBox84, crossesList, _plot.AxisTop.CrossesAxis)

        '---------------------------
        'Extra Lines
        '---------------------------
        extraLineList = Charting.StringTable5.GetResourceId(68573)
        ' The four extra-line texts are shown before BuildExtraLines runs on the same Line1Hort,
        ' Line2Hort, Line1Vert and Line2Vert objects. The YAxis combo shows Line1Hort and the
        ' XAxis combo shows Line1Vert.
        SetComboBoxText(Me.YAxisComboBox, extraLineList, _plot.Line1Hort.Txt)
        SetComboBoxText(Me.ComboBox88, extraLineList, _plot.Line2Hort.Txt)
        SetComboBoxText(Me.XAxisComboBox, extraLineList, _plot.Line1Vert.Txt)
        SetComboBoxText(Me.ComboBox90, extraLineList, _plot.Line2Vert.Txt)
        ' BuildExtraLines receives NumExtraLines, ExtraLines and ExtraLineAddEnds together with
        ' the four line objects. RebuildLegendLabels follows directly, so the legend labels are
        ' rebuilt after the extra lines, not before.
        Charting.AxisTextDrawing.BuildExtraLines(_plot.NumExtraLines, _plot.ExtraLines, _plot.ExtraLineAddEnds, _
                                     _plot.Line1Hort, _plot.Line2Hort, _
                                     _plot.Line1Vert, _plot.Line2Vert)
        RebuildLegendLabels()

        '---------------------------
        'Axes Lines  Tab
        '---------------------------
        BindCheckToPanel(Me.CheckBoxNC7, Me.PanelNC13, _plot.AxisLeft.Line.Active)
        ' Each axis line gets a check/panel pair here and its style split button just below; both
        ' read the same Axis*.Line object.
        BindCheckToPanel(Me.CheckBoxNC6, Me.FilterPanel, _plot.AxisRight.Line.Active)
        BindCheckToPanel(Me.CheckBox6, Me.Panel172, _plot.AxisTop.Line.Active)
        BindCheckToPanel(Me.CheckBox5, Me.Panel16, _plot.AxisBottom.Line.Active)
        InitLineGroupsButton(Me.SplitButton1, _plot.AxisLeft.Line)
        InitLineGroupsButton(Me.ExportSplitButton, _plot.AxisRight.Line)
        InitLineGroupsButton(Me.PrintSplitButton, _plot.AxisTop.Line)
        InitLineGroupsButton(Me.SplitButton2, _plot.AxisBottom.Line)
        WireButtonClick(Me.Button30)
        WireButtonClick(Me.Button28Alt)

        '---------------------------
        'Axes References Tab
        '---------------------------
        BindCheckToPanel(Me.CheckBox4, Me.Panel1, _plot.AxisLeft.Ref.Active)
        ' Reference checks are bound for all four axes, although the Range tab above exposed hold
        ' values only for the bottom and left axes.
        BindCheckToPanel(Me.CheckBox3, Me.OptionsPanel2, _plot.AxisRight.Ref.Active)
        BindCheckToPanel(Me.CheckBox8, Me.ScatterPanel, _plot.AxisTop.Ref.Active)
        BindCheckToPanel(Me.CheckBox7, Me.HeaderPanel, _plot.AxisBottom.Ref.Active)
        WireButtonClick(Me.ButtonNC7)
        WireButtonClick(Me.DismissButton)
        WireButtonClick(Me.SaveButton)
        WireButtonClick(Me.ButtonNC8)

        '---------------------------
        'Axes Format Tab
        '---------------------------
        decimalsList = Charting.StringTable5.GetResourceId(68666)
        ' DecimalsIn is passed straight through as a zero-based index into decimalsList, one
        ' shared list for all four axes.
        SetComboBoxSelectedIndex(Me.ComboBoxNC3, decimalsList, _plot.AxisLeft.Ref.DecimalsIn)
        SetComboBoxSelectedIndex(Me.UnitComboBox, decimalsList, _plot.AxisRight.Ref.DecimalsIn)
        SetComboBoxSelectedIndex(Me.ChartTypeBox, decimalsList, _plot.AxisTop.Ref.DecimalsIn)
        SetComboBoxSelectedIndex(Me.ComboBoxNC4, decimalsList, _plot.AxisBottom.Ref.DecimalsIn)

        ' Major and minor tick checks are grouped as left/right first, then top/bottom, and each
        ' checkbox has its own panel.
        BindCheckToPanel(Me.CheckBox22, Me.Panel132, _plot.AxisLeft.TickMajor.Active)
        BindCheckToPanel(Me.CheckBox16, Me.Panel113, _plot.AxisRight.TickMajor.Active)
        BindCheckToPanel(Me.CheckBox2, Me.Panel123, _plot.AxisLeft.TickMinor.Active)
        BindCheckToPanel(Me.CheckBox1, Me.Panel102, _plot.AxisRight.TickMinor.Active)
        BindCheckToPanel(Me.CheckBox10, Me.Panel21, _plot.AxisTop.TickMajor.Active)
        BindCheckToPanel(Me.CheckBox9, Me.Panel193, _plot.AxisBottom.TickMajor.Active)
        BindCheckToPanel(Me.CheckBox12, Me.Panel202, _plot.AxisTop.TickMinor.Active)
        BindCheckToPanel(Me.CheckBox11, Me.Panel18, _plot.AxisBottom.TickMinor.Active)

        WireButtonClick(Me.ButtonNC5)
        WireButtonClick(Me.ButtonNC6)
        WireButtonClick(Me.ResetButton2)
        WireButtonClick(Me.ExportButton)
        WireButtonClick(Me.ButtonNC4)
        WireButtonClick(Me.ButtonNC3)
        WireButtonClick(Me.CloseButton)
        WireButtonClick(Me.ApplyButton)
        WireButtonClick(Me.Button22Alt)
        WireButtonClick(Me.Button24Alt)
        WireButtonClick(Me.Button50)
        WireButtonClick(Me.Button06)

        '-----------------------------------------------
        'Symbols Frame
        '-----------------------------------------------
        For symbolIndex = 1 To _plot.NumSyms
            ' SymbolButtons is indexed from 1 to NumSyms in step with Symbols.Group. If NumSyms is
            ' 0 the body never runs and no symbol button is initialised.
            InitSymbolButton(SymbolButtons(symbolIndex), _plot.Symbols.Group(symbolIndex))
        Next

        ' The extra-symbol position boxes start on entry 1 of ExtraSymbols.Ref, and the split
        ' button on ExtraSymbols.Group(1). FillExtraSymbolList(0) runs only after both are set.
        Dim extraSymbolIndex As Integer = 1
        SetTextBoxValue(0, Me.TextBoxNcSlot73, _plot.ExtraSymbols.Ref(extraSymbolIndex).LocationX)
        SetTextBoxValue(0, Me.TextBoxNcSlot69, _plot.ExtraSymbols.Ref(extraSymbolIndex).LocationY)
        InitSymbolButton(Me.SplitButtonSlot81, _plot.ExtraSymbols.Group(1))
        FillExtraSymbolList(0)

        '---------------------------
        'Data Lines
        '---------------------------
        BindCheckToPanel(Me.CheckBoxSlot23, Me.Panel4, _plot.DataLineLeft.Active)
        ' Left, right, top and bottom are bound for three families (data lines, data ticks and
        ' data bars), twelve check/panel pairs in all.
        BindCheckToPanel(Me.CheckBoxNC12, Me.Panel52, _plot.DataLineRight.Active)
        BindCheckToPanel(Me.CheckBoxSlot24, Me.Panel32, _plot.DataLineTop.Active)
        BindCheckToPanel(Me.CheckBoxNC22, Me.Panel29, _plot.DataLineBottom.Active)
        BindCheckToPanel(Me.CheckBoxSlot22, Me.Panel65, _plot.DataTickLeft.Active)
        BindCheckToPanel(Me.CheckBoxNC9, Me.Panel93, _plot.DataTickRight.Active)
        BindCheckToPanel(Me.CheckBoxNC8, Me.Panel85, _plot.DataTickTop.Active)
        BindCheckToPanel(Me.CheckBox1Alt, Me.Panel73, _plot.DataTickBottom.Active)
        BindCheckToPanel(Me.CheckBoxSlot18, Me.Panel12, _plot.DataBarLeft.Active)
        BindCheckToPanel(Me.CheckBoxSlot19, Me.Panel13, _plot.DataBarRight.Active)
        BindCheckToPanel(Me.CheckBoxSlot20, Me.Panel11, _plot.DataBarTop.Active)
        BindCheckToPanel(Me.CheckBoxSlot21, Me.Panel104, _plot.DataBarBottom.Active)

        WireButtonClick(Me.Button11Alt)
        WireButtonClick(Me.Button12Alt)
        WireButtonClick(Me.Button10Alt)
        WireButtonClick(Me.Button9Alt)
        WireButtonClick(Me.ButtonNC10)
        WireButtonClick(Me.Button45)
        WireButtonClick(Me.ButtonNC9)
        WireButtonClick(Me.Button33)
        WireButtonClick(Me.Button82)
        WireButtonClick(Me.Button6Alt)
        WireButtonClick(Me.Button72)
        WireButtonClick(Me.Button55)
        WireButtonClick(Me.Button28)
        WireButtonClick(Me.Button26)
        WireButtonClick(Me.Button62)
        WireButtonClick(Me.Button54)
        WireButtonClick(Me.Button4Alt)
        WireButtonClick(Me.Button3Alt)
        WireButtonClick(Me.Button34)
        WireButtonClick(Me.Button322)
        WireButtonClick(Me.Button48)
        WireButtonClick(Me.Button46)
        WireButtonClick(Me.Button60)
        WireButtonClick(Me.Button58)

        ' The four refresh helpers run with 0 before the border checkboxes are bound. The border
        ' section then pairs the Box, Dot, DTrace and Histo borders, each in vertical and
        ' horizontal form.
        RefreshHorizontalBorders(0)
        RefreshVerticalBorders(0)
        RefreshLegendOrderList(0)
        RefreshDataList(0)

        BindCheckToPanel(Me.CheckBoxSlot9, Me.Panel24, _plot.BorderBoxVert.Active)
        BindCheckToPanel(Me.CheckBoxSlot8, Me.Panel194, _plot.BorderBoxHort.Active)
        BindCheckToPanel(Me.CheckBoxSlot26, Me.Panel183, _plot.BorderDotVert.Active)
        BindCheckToPanel(Me.CheckBoxSlot25, Me.Panel173, _plot.BorderDotHort.Active)
        BindCheckToPanel(Me.CheckBox12Alt, Me.Panel44, _plot.BorderDTraceVert.Active)
        BindCheckToPanel(Me.CheckBox23, Me.Panel36, _plot.BorderDTraceHort.Active)
        BindCheckToPanel(Me.CheckBox36, Me.Panel163, _plot.BorderHistoVert.Active)
        BindCheckToPanel(Me.CheckBox45, Me.Panel153, _plot.BorderHistoHort.Active)

        '  PD Tab
        '------------
        BindCheckToPanel(Me.GridCheckBoxAlt, Me.LegendPanel, _plot.PD.ShowBackgroundFrame)
        ' The PD frame flag and the two PD fill flags each pair a check with its panel; the
        ' matching style buttons follow under the Line tab.
        BindCheckToPanel(Me.AutoScaleCheckBox, Me.ButtonsPanel, _plot.PD.ShowBackgroundFill)
        BindCheckToPanel(Me.EnableCheckBox, Me.DetailsPanel, _plot.PD.ShowInteriorFill)

        '   Line Tab
        '------------
        InitLineGroupsButton(Me.MainSplitButton, _plot.PD.BackgroundFrame)
        ' Both PD fills use InitFillSplitButton while the PD frame uses InitLineGroupsButton, so
        ' fill properties go to the fill helper and the frame goes to the line helper.
        InitFillSplitButton(Me.SplitButtonSlot7, _plot.PD.BackgroundFill)
        InitFillSplitButton(Me.SplitButtonSlot6, _plot.PD.InteriorFill)
        ' Transparencies, the four borders and the data height and width are each loaded into
        ' their own spin box.
        SetSpinBoxValue(Me.SpinBoxNC2, _plot.PD.BackgroundTransparency)
        SetSpinBoxValue(Me.SpinBoxNC1, _plot.PD.InteriorTransparency)
        SetSpinBoxValue(Me.XMinSpinBox, _plot.PD.BorderTop)
        SetSpinBoxValue(Me.XMaxSpinBox, _plot.PD.BorderBottom)
        SetSpinBoxValue(Me.YMaxSpinBox, _plot.PD.BorderLeft)
        SetSpinBoxValue(Me.YMinSpinBox, _plot.PD.BorderRight)
        SetSpinBoxValue(Me.TickSpinBox, _plot.PD.DataHeight)
        SetSpinBoxValue(Me.MaximumSpinBox, _plot.PD.DataWidth)

        '---------------------------
        'Sunray Tab
        '---------------------------
        BindCheckToPanel(Me.CheckBoxNc01, Me.FifthNcPanel, _plot.Sun.Active)
        ' The X, Y and Z bin counts and MaxPetals for the sunray are loaded into four separate
        ' spin boxes.
        SetSpinBoxValue(Me.SpinBox14, _plot.Sun.NumXBins)
        SetSpinBoxValue(Me.SpinBox2, _plot.Sun.NumYBins)
        SetSpinBoxValue(Me.SpinBox44, _plot.Sun.NumZBins)
        SetSpinBoxValue(Me.SpinBox33, _plot.Sun.MaxPetals)

        '   Line Tab
        '------------
        InitLineGroupsButton(Me.SplitButton111, _plot.Sun.Line)

        ' These five panels are disabled unconditionally, whatever the model holds. Other panel
        ' states in this method come from the bind helpers or from the width-source checks further
        ' down.
        Me.Panel15.Enabled = False
        Me.Panel103.Enabled = False
        Me.Panel112.Enabled = False
        Me.Panel6.Enabled = False
        Me.Panel23.Enabled = False

        ' The group, symbol-reference and vertical label lists are filled before CheckedListBox1
        ' is given a selection.
        FillGroupLabelList(0)
        FillSymbolRefList(0)
        FillVerticalLabelList(0)

        ' Setting SelectedIndex to 0 on an empty list throws ArgumentOutOfRangeException, so the
        ' selection is made only when items exist. With AutoFit False, the change from no
        ' selection to item 0 raises SelectedIndexChanged and so runs LoadTextLabel here, during
        ' initialisation.
        If Me.CheckedListBox1.Items.Count <= 0 Then
        Else
            Me.CheckedListBox1.SelectedIndex = 0
        End If

        WireButtonClick(Me.BrowseButton)
        WireButtonClick(Me.Button112)
        ' UpdateLegendPositionRadios runs before the Legend Frame section binds its own checks.
        UpdateLegendPositionRadios()

        '-----------------------------------------------
        'Legend Frame
        '-----------------------------------------------

        '  Top Lab Tab
        '------------
        BindCheckToPanel(Me.CheckBox17, Me.Panel052, _plot.Legend.Label.Active)
        ' Legend.Active gets a plain value binding with no panel, unlike the two label checks.
        BindCheckToPanel(Me.CheckBox07, Me.Panel062, _plot.Legend.Label2.Active)
        BindCheckToValue(Me.CheckBoxNc15, _plot.Legend.Active)

        '  Format Tab
        '------------
        BindCheckToPanel(Me.CheckBoxNC1, Me.PanelNC72, _plot.Legend.ShowFrame)
        BindCheckToPanel(Me.CheckBoxNC2, Me.PanelNC8, _plot.Legend.ShowFill)
        ' ShowGroups is the only flag here that is bound to two panels at once.
        BindCheckToPanels(Me.CheckBox04, Me.Panel02, Me.Panel74, _plot.Legend.ShowGroups)

        ' The NewColumn, ShowVertSpace and CustomTitle settings for all four legend label kinds
        ' are read from entry 1, for group and value labels from the label of their list's selected first row.
        BindCheckToValue(Me.CheckBox06, _plot.Legend.GLab(_plot.Legend.GroupOrder(1)).NewColumn)
        ' GroupOrder(1) and SymbolIndexMap(1) are looked up again on every group and value line of
        ' the legend section, so both maps must be filled before this method runs.
        BindCheckToValue(Me.CheckBox25, _plot.Legend.TLab(1).NewColumn)
        BindCheckToValue(Me.CheckBox02, _plot.Legend.VLab(SymbolIndexMap(1)).NewColumn)
        BindCheckToValue(Me.CheckBox03, _plot.Legend.SLab(1).NewColumn)

        BindCheckToPanel(Me.CheckBox35, Me.Panel210, _plot.Legend.GLab(_plot.Legend.GroupOrder(1)).ShowVertSpace)
        BindCheckToPanel(Me.CheckBox4Alt, Me.Panel35, _plot.Legend.TLab(1).ShowVertSpace)
        BindCheckToPanel(Me.CheckBox5Alt, Me.Panel43, _plot.Legend.VLab(SymbolIndexMap(1)).ShowVertSpace)
        BindCheckToPanel(Me.CheckBox62, Me.Panel53, _plot.Legend.SLab(1).ShowVertSpace)

        BindCheckToPanel(Me.CheckBox7Alt, Me.Panel83, _plot.Legend.GLab(_plot.Legend.GroupOrder(1)).CustomTitle)
        BindCheckToPanel(Me.CheckBox8Alt, Me.Panel92, _plot.Legend.TLab(1).CustomTitle)
        BindCheckToPanel(Me.CheckBox9Alt, Me.Panel10, _plot.Legend.VLab(SymbolIndexMap(1)).CustomTitle)
        BindCheckToPanel(Me.CheckBox24, Me.Panel110, _plot.Legend.SLab(1).CustomTitle)

        '   Label
        '-----------
        legendLabelList = Charting.StringTable5.GetResourceId(68721)
        ' Both legend labels share legendLabelList.
        SetComboBoxText(Me.ComboBoxNc05, legendLabelList, _plot.Legend.Label.Text)
        SetComboBoxText(Me.ComboBox12, legendLabelList, _plot.Legend.Label2.Text)

        '   Format Tab
        '------------
        InitFillSplitButton(Me.SplitButton23, _plot.Legend.Fill)
        InitLineGroupsButton(Me.SplitButton1Alt, _plot.Legend.Frame)

        WireButtonClick(Me.ButtonNc03)
        WireButtonClick(Me.Button2Alt)
        WireButtonClick(Me.Button14Alt)
        WireButtonClick(Me.ApplyButton2)
        WireButtonClick(Me.Button35)
        WireButtonClick(Me.Button23)
        WireButtonClick(Me.Button53)
        WireButtonClick(Me.Button73)
        WireButtonClick(Me.Button43)
        WireButtonClick(Me.Button64)
        WireButtonClick(Me.Button24)
        WireButtonClick(Me.Button63)
        WireButtonClick(Me.Button1Alt)
        WireButtonClick(Me.Button52)
        WireButtonClick(Me.Button42)
        WireButtonClick(Me.Button25)
        WireButtonClick(Me.Button32)
        WireButtonClick(Me.Button111)

        '-------------------------------
        'Data Oriented Options
        '-------------------------------
        SetSpinBoxValue(Me.MarginSpinBox, _plot.Ex.NumGroups)
        ' The group count and the points per group for the data-oriented options go to spin boxes.
        SetSpinBoxValue(Me.MarkerSizeSpinBox, _plot.Ex.NumPointsPerGroup)

        ' rangeList feeds all four range combos. The numeric XMin, XMax, YMin and YMax are turned
        ' into text with CStr, which formats by the current culture, so the decimal separator
        ' shown follows the machine's settings.
        rangeList = Charting.StringTable5.GetResourceId(68774)

        'X Minimum Range
        SetComboBoxText(Me.ColorComboBox, rangeList, CStr(_plot.Ex.XMin))

        'X Maximum Range
        SetComboBoxText(Me.SeriesComboBox2, rangeList, CStr(_plot.Ex.XMax))

        'Y Minimum Range
        SetComboBoxText(Me.StyleComboBox, rangeList, CStr(_plot.Ex.YMin))

        'Y Maximum Range
        SetComboBoxText(Me.FontComboBox, rangeList, CStr(_plot.Ex.YMax))

        'Integers Only
        BindCheckToValue(Me.ShowGridCheckBox, _plot.Ex.XIntsOnly)
        ' XIntsOnly and YIntsOnly get value-only bindings with no panel.
        BindCheckToValue(Me.ShowLegendCheckBox, _plot.Ex.YIntsOnly)

        WireButtonClick(Me.CloseButtonAlt)
        WireButtonClick(Me.Button44)
        WireButtonClick(Me.Button36)
        WireButtonClick(Me.Button65)
        WireButtonClick(Me.Button5Alt)
        WireButtonClick(Me.Button8Alt)
        WireButtonClick(Me.Button7Alt)
        WireButtonClick(Me.Button27)
        WireButtonClick(Me.Button110)

        '  Legend Tab
        '------------
        SetSpinBoxValue(Me.SpinBoxNC3, _plot.Legend.Transparency)

        ' Eleven list lookups are fetched up front, and some are shared: symSizeList feeds both
        ' symbol-size combos, labelColorList both the title and value colour sources, and
        ' widthSourceList both width sources.
        groupColorList = Charting.StringTable5.GetResourceId(68821)
        groupTextList = Charting.StringTable5.GetResourceId(68882)
        labelColorList = Charting.StringTable5.GetResourceId(69030)
        ' widthSourceList is the only lookup prefixed with _currentTitle; ComboBox32 and ComboBox1
        ' receive the combined string.
        widthSourceList = _currentTitle & Charting.StringTable5.GetResourceId(282490)
        symbolColorList = Charting.StringTable5.GetResourceId(69118)
        orderList = Charting.StringTable5.GetResourceId(69175)
        symSizeList = Charting.StringTable5.GetResourceId(69266)
        vertSpacingList = Charting.StringTable5.GetResourceId(69309)
        groupSquaresList = Charting.StringTable5.GetResourceId(69332)
        showSymbolsList = Charting.StringTable5.GetResourceId(69389)
        symbolSquaresList = Charting.StringTable5.GetResourceId(69432)

        ' The label-order lookup depends on ModeSwitch, with Off and On picking different entries.
        ' Any other value leaves labelOrderList as Nothing when it reaches ComboBox07.
        Select Case Charting.AppGlobals.ModeSwitch
            Case Charting.AppGlobals.SwitchState.Off
                labelOrderList = Charting.StringTable5.GetResourceId(69479)
            Case Charting.AppGlobals.SwitchState.On
                labelOrderList = Charting.StringTable5.GetResourceId(282517)
        End Select

        entryDirectionList = Charting.StringTable5.GetResourceId(69574)
        numColumnsList = Charting.StringTable5.GetResourceId(69607)

        ' Each SetComboBoxSelectedIndex call in this block passes the model value unchanged as a
        ' zero-based index, unlike the axis Scale above, which is reduced by one.
        SetComboBoxSelectedIndex(Me.ComboBox03, groupSquaresList, _plot.Legend.GLabDisplayAsSquares)
        SetComboBoxSelectedIndex(Me.ComboBox02, symSizeList, _plot.Legend.GLabUseActualSymSize)
        SetComboBoxSelectedIndex(Me.ComboBox04, symbolSquaresList, _plot.Legend.SLabDisplayAsSquares)
        SetComboBoxSelectedIndex(Me.ComboBox05, symSizeList, _plot.Legend.SLabUseActualSymSize)
        SetComboBoxSelectedIndex(Me.ComboBox07, labelOrderList, _plot.Legend.TLab(1).LabelOrder)
        SetTextBoxValue(1, Me.TextBox01, _plot.Legend.TLab(1).CombiningText)
        SetComboBoxSelectedIndex(Me.ComboBox08, numColumnsList, _plot.Legend.NumColumns)
        SetComboBoxSelectedIndex(Me.ComboBox09, entryDirectionList, _plot.Legend.EntryDirection)
        SetComboBoxSelectedIndex(Me.ComboBox01, vertSpacingList, _plot.Legend.VertSpacingType)
        SetComboBoxSelectedIndex(Me.ComboBox2, groupTextList, _plot.Legend.GLabTextSource)
        SetComboBoxSelectedIndex(Me.ComboBox4, labelColorList, _plot.Legend.TLabColorSource)
        SetComboBoxSelectedIndex(Me.ComboBox32, widthSourceList, _plot.Legend.TLabWidthSource)
        SetComboBoxSelectedIndex(Me.ComboBox13, groupColorList, _plot.Legend.GLabColorSource)
        SetComboBoxSelectedIndex(Me.ComboBox06, showSymbolsList, _plot.Legend.TLab(1).ShowSymbols)
        SetComboBoxSelectedIndex(Me.ComboBox22, labelColorList, _plot.Legend.VLabColorSource)
        SetComboBoxSelectedIndex(Me.ComboBox1, widthSourceList, _plot.Legend.VLabWidthSource)
        SetComboBoxSelectedIndex(Me.ComboBox3, symbolColorList, _plot.Legend.SLabColorSource)
        SetComboBoxSelectedIndex(Me.ComboBox23, orderList, _plot.Legend.Order)
        ' activeList is fetched just before its only use.
        activeList = Charting.StringTable5.GetResourceId(69718)
        SetComboBoxSelectedIndex(Me.ComboBox, activeList, _plot.Legend.ActiveOnlyIfMultiGroups)

        ' A width source of 0 disables Panel75, and any other value enables it; for example,
        ' TLabWidthSource = 2 leaves Panel75 enabled. The value-label block below applies the same
        ' rule to Panel212.
        If _plot.Legend.TLabWidthSource = 0 Then
            Me.Panel75.Enabled = False
        Else
            Me.Panel75.Enabled = True
        End If

        If _plot.Legend.VLabWidthSource = 0 Then
            Me.Panel212.Enabled = False
        Else
            Me.Panel212.Enabled = True
        End If

        '  Vertical Space
        '------------
        SetSpinBoxValue(Me.SpinBox13, _plot.Legend.GLab(_plot.Legend.GroupOrder(1)).VerticalSpace)
        ' Vertical spacing is read from the first entry of each label kind. The group and value
        ' entries are reached through GroupOrder(1) and SymbolIndexMap(1).
        SetSpinBoxValue(Me.SpinBox24, _plot.Legend.TLab(1).VerticalSpace)
        SetSpinBoxValue(Me.SpinBox32, _plot.Legend.VLab(SymbolIndexMap(1)).VerticalSpace)
        SetSpinBoxValue(Me.SpinBox42, _plot.Legend.SLab(1).VerticalSpace)

        '  Symbol Size
        '------------
        SetSpinBoxValue(Me.SpinBox12, _plot.Legend.GLab(0).SymbolSize)
        ' Two symbol sizes are loaded per kind: the index 0 entry goes to SpinBox12 or SpinBox07,
        ' and the first entry goes to IntervalSpinBox or SpinBox06. The group's first entry again
        ' goes through GroupOrder(1).
        SetSpinBoxValue(Me.IntervalSpinBox, _plot.Legend.GLab(_plot.Legend.GroupOrder(1)).SymbolSize)
        SetSpinBoxValue(Me.SpinBox07, _plot.Legend.SLab(0).SymbolSize)
        SetSpinBoxValue(Me.SpinBox06, _plot.Legend.SLab(1).SymbolSize)

        '------Title Tab
        SetSpinBoxValue(Me.SpinBox52, _plot.Legend.TLab(0).Width)
        ' Title width and length also come in pairs from index 0 and index 1, each loaded into its
        ' own spin box.
        SetSpinBoxValue(Me.SpinBox23, _plot.Legend.TLab(1).Width)
        SetSpinBoxValue(Me.SpinBox43, _plot.Legend.TLab(0).Length)
        SetSpinBoxValue(Me.SpinBox35, _plot.Legend.TLab(1).Length)

        '-----Value Tab
        SetSpinBoxValue(Me.SpinBox3, _plot.Legend.VLab(0).Width)
        ' The value label's index 0 entry is read directly, while its first entry is reached
        ' through SymbolIndexMap(1).
        SetSpinBoxValue(Me.SpinBox25, _plot.Legend.VLab(0).Length)
        SetSpinBoxValue(Me.SpinBox22, _plot.Legend.VLab(SymbolIndexMap(1)).Width)
        SetSpinBoxValue(Me.SpinBox1, _plot.Legend.VLab(SymbolIndexMap(1)).Length)

        '   Titles
        '------------
        SetTextBoxValue(1, Me.TextBox12, _plot.Legend.GLab(_plot.Legend.GroupOrder(1)).Title.Text)
        ' The title text boxes pass 1 as SetTextBoxValue's first argument, like the other legend
        ' text boxes.
        SetTextBoxValue(1, Me.TextBox2, _plot.Legend.TLab(1).Title.Text)
        SetTextBoxValue(1, Me.TextBox3, _plot.Legend.VLab(SymbolIndexMap(1)).Title.Text)
        SetTextBoxValue(1, Me.TextBox1, _plot.Legend.SLab(1).Title.Text)

        '   Text
        '------------
        SetTextBoxValue(1, Me.TextBoxNcSlot89, _plot.Legend.GLab(_plot.Legend.GroupOrder(1)).TxT.Text)

        ' This follows the same ModeSwitch pattern as labelOrderList, with On and Off listed in
        ' the other order; titleTextList stays Nothing if neither case matches.
        Select Case Charting.AppGlobals.ModeSwitch
            Case Charting.AppGlobals.SwitchState.On
                titleTextList = Charting.StringTable5.GetResourceId(281052)
            Case Charting.AppGlobals.SwitchState.Off
                titleTextList = Charting.StringTable5.GetResourceId(281298)
        End Select

        ' Only the title label's text goes to a combo box with a lookup list; the group, value and
        ' symbol texts go to plain text boxes.
        SetComboBoxText(Me.ComboBox5, titleTextList, _plot.Legend.TLab(1).TxT.Text)
        SetTextBoxValue(1, Me.TextBox13, _plot.Legend.VLab(SymbolIndexMap(1)).TxT.Text)
        SetTextBoxValue(1, Me.TextBox22, _plot.Legend.SLab(1).TxT.Text)

        '   Group Tab
        '------------
        BindCheckToPanel(Me.CheckBox26, Me.Panel45, _plot.Legend.GLab(_plot.Legend.GroupOrder(1)).CustomFont)
        ' The group-tab custom flags all target the label picked through GroupOrder(1), not
        ' GLab(1).
        BindCheckToPanel(Me.CheckBox15, Me.Panel54, _plot.Legend.GLab(_plot.Legend.GroupOrder(1)).CustomLabel)
        BindCheckToPanel(Me.CheckBox32, Me.Panel3, _plot.Legend.GLab(_plot.Legend.GroupOrder(1)).CustomLayout)
        BindCheckToPanel(Me.CheckBox01, Me.Panel01, _plot.Legend.GLab(_plot.Legend.GroupOrder(1)).CustomSize)

        '   Title Tab
        '-----------------
        BindCheckToPanel(Me.CheckBox34, Me.Panel04, _plot.Legend.TLab(1).ShowByGroups)
        ' The title-tab flags are read from TLab(1) only.
        BindCheckToPanel(Me.CheckBox52, Me.Panel9, _plot.Legend.TLab(1).CustomFont)
        BindCheckToPanel(Me.CheckBox43, Me.Panel8, _plot.Legend.TLab(1).CustomLayout)
        BindCheckToPanel(Me.CheckBox72, Me.Panel76, _plot.Legend.TLab(1).CustomWidth)
        BindCheckToPanel(Me.CheckBox6Alt, Me.Panel62, _plot.Legend.TLab(1).CustomLength)

        '   Value Tab
        '------------
        BindCheckToPanel(Me.CheckBox42, Me.Panel192, _plot.Legend.VLab(SymbolIndexMap(1)).CustomFont)
        ' The value-tab flags use SymbolIndexMap(1), so they follow the mapped entry rather than
        ' VLab(1).
        BindCheckToPanel(Me.CheckBox3Alt, Me.Panel182, _plot.Legend.VLab(SymbolIndexMap(1)).CustomLayout)
        BindCheckToPanel(Me.CheckBox2Alt, Me.Panel17, _plot.Legend.VLab(SymbolIndexMap(1)).CustomWidth)
        BindCheckToPanel(Me.CheckBox13Alt, Me.Panel162, _plot.Legend.VLab(SymbolIndexMap(1)).CustomLength)

        '  Symbol Tab
        '------------
        BindCheckToPanel(Me.CheckBox27, Me.Panel42, _plot.Legend.SLab(1).CustomFont)
        BindCheckToPanel(Me.CheckBox14, Me.Panel33, _plot.Legend.SLab(1).CustomLayout)
        BindCheckToPanel(Me.CheckBox05, Me.Panel032, _plot.Legend.SLab(1).CustomSize)

        'Margin Inside
        SetSpinBoxValue(Me.SpinBox05, _plot.Legend.MarginInsideLeft)
        ' Seven inside margins are loaded, including the gaps between columns, between symbol and
        ' text, and between row sections.
        SetSpinBoxValue(Me.SpinBox04, _plot.Legend.MarginInsideRight)
        SetSpinBoxValue(Me.SpinBox03, _plot.Legend.MarginInsideTop)
        SetSpinBoxValue(Me.SpinBox02, _plot.Legend.MarginInsideBottom)
        SetSpinBoxValue(Me.SpinBox01, _plot.Legend.MarginInsideBetweenColumns)
        SetSpinBoxValue(Me.SpinBox08, _plot.Legend.MarginInsideBetweenSymText)
        SetSpinBoxValue(Me.SpinBox53, _plot.Legend.MarginBetweenRowSections)

        '  Margin Outside
        SetSpinBoxValue(Me.WidthSpinBox, _plot.Legend.MarginLeft)
        SetSpinBoxValue(Me.SpinBox5, _plot.Legend.MarginRight)
        SetSpinBoxValue(Me.SpinBox6, _plot.Legend.MarginTop)
        SetSpinBoxValue(Me.SpinBox7, _plot.Legend.MarginBottom)

        'Spacing
        SetSpinBoxValue(Me.SpinBox34, _plot.Legend.SpacingAfter)
        SetSpinBoxValue(Me.SpinBox4, _plot.Legend.SpacingBefore)

        'Up/Down
        SetSpinBoxValue(Me.MinimumSpinBox, _plot.Legend.ShiftV)

        'Right/Left
        SetSpinBoxValue(Me.ScaleSpinBox, _plot.Legend.ShiftH)

        ' FillLegendCombo runs before ApplyLegendSelection, and both come after every legend value
        ' above has been loaded.
        FillLegendCombo()
        ApplyLegendSelection()

        WireButtonClick(Me.Button15Alt)
        WireButtonClick(Me.Button142)
        WireButtonClick(Me.Button16Alt)
        WireButtonClick(Me.Button17Alt)
        WireButtonClick(Me.Button13Alt)
        WireButtonClick(Me.Button22)
        WireButtonClick(Me.Button18Alt)
        WireButtonClick(Me.Button19Alt)

        '-----------------------------------------------
        'RefLine Frame
        '-----------------------------------------------
        BindCheckToPanel(Me.CheckBoxNc02, Me.PanelNC11, _plot.RegLine.Active)
        ' Eleven reference-line kinds each get a check/panel pair: RegLine, ResidLine, CLInd,
        ' CLMean, Poly, Lowess, MedSmooth, Spline, ConnLine, MeanLineVert and MeanLineHort.
        BindCheckToPanel(Me.CheckBoxNc10, Me.PanelNC10, _plot.ResidLine.Active)
        BindCheckToPanel(Me.CheckBoxNc09, Me.PanelNC9, _plot.CLInd.Active)
        BindCheckToPanel(Me.CheckBoxNc08, Me.PanelNC82, _plot.CLMean.Active)
        BindCheckToPanel(Me.CheckBoxNc07, Me.PanelNC7, _plot.Poly.Active)
        BindCheckToPanel(Me.CheckBoxNc06, Me.PanelNC6, _plot.Lowess.Active)
        BindCheckToPanel(Me.CheckBoxNc05, Me.PanelNC52, _plot.MedSmooth.Active)
        BindCheckToPanel(Me.CheckBoxNc04, Me.PanelNC4, _plot.Spline.Active)
        BindCheckToPanel(Me.CheckBoxNc03, Me.PanelNC3, _plot.ConnLine.Active)
        BindCheckToPanel(Me.CheckBoxSlot28, Me.PanelNC22, _plot.MeanLineVert.Active)
        BindCheckToPanel(Me.CheckBoxSlot27, Me.PanelNC1, _plot.MeanLineHort.Active)

        ' Twenty buttons of the reference-line frame are passed to WireButtonClick here.
        WireButtonClick(Me.Button2)
        WireButtonClick(Me.Button19)
        WireButtonClick(Me.Button14)
        WireButtonClick(Me.Button18)
        WireButtonClick(Me.Button16)
        WireButtonClick(Me.Button12)
        WireButtonClick(Me.Button10)
        WireButtonClick(Me.Button8)
        WireButtonClick(Me.Button6)
        WireButtonClick(Me.Button4)
        WireButtonClick(Me.Button3)
        WireButtonClick(Me.Button1)
        WireButtonClick(Me.Button13)
        WireButtonClick(Me.Button17)
        WireButtonClick(Me.Button15)
        WireButtonClick(Me.Button11)
        WireButtonClick(Me.Button9)
        WireButtonClick(Me.Button7)
        WireButtonClick(Me.Button5)
        WireButtonClick(Me.Button132)

        ' These four boxes are set to empty text instead of being read from the model.
        SetTextBoxValue(0, Me.TextBoxNcSlot17, "")
        SetTextBoxValue(0, Me.TextBoxNcSlot9, "")
        SetTextBoxValue(0, Me.TextBoxNcSlot13, "")
        SetTextBoxValue(0, Me.TextBoxNcSlot5, "")

        ' FillLineList(0) fills the list before the style button is set from Line(1), so the split
        ' button starts on the first reference line.
        FillLineList(0)
        InitLineGroupsButton(Me.SplitButtonSlot19, _plot.Line(1).Line)

        '---------------------------
        'Grid Lines
        '---------------------------
        BindCheckToPanel(Me.CheckBoxSlot14, Me.Panel152, _plot.AxisLeft.GridMajor.Active)
        ' The grid section binds the same Line1Vert, Line2Vert, Line1Hort and Line2Hort objects
        ' whose text filled the extra-line combos earlier; here only their Active flag and line
        ' style are set.
        BindCheckToPanel(Me.CheckBoxSlot16, Me.Panel14, _plot.AxisLeft.GridMinor.Active)
        BindCheckToPanel(Me.CheckBoxSlot15, Me.Panel27, _plot.Line1Vert.Active)
        BindCheckToPanel(Me.CheckBoxSlot13, Me.Panel26, _plot.Line2Vert.Active)
        BindCheckToPanel(Me.CheckBoxSlot10, Me.Panel232, _plot.AxisBottom.GridMajor.Active)
        BindCheckToPanel(Me.CheckBoxSlot11, Me.Panel222, _plot.AxisBottom.GridMinor.Active)
        BindCheckToPanel(Me.CheckBoxSlot12, Me.Panel252, _plot.Line1Hort.Active)
        BindCheckToPanel(Me.CheckBoxSlot17, Me.Panel28, _plot.Line2Hort.Active)

        ' Each style button takes the .Line member of the object whose Active flag was bound just
        ' above, in the same order.
        InitLineGroupsButton(Me.SplitButton6, _plot.AxisLeft.GridMajor.Line)
        InitLineGroupsButton(Me.SplitButton5, _plot.AxisLeft.GridMinor.Line)
        InitLineGroupsButton(Me.SplitButton4, _plot.Line1Vert.Line)
        InitLineGroupsButton(Me.SplitButton3, _plot.Line2Vert.Line)
        InitLineGroupsButton(Me.SplitButton10, _plot.AxisBottom.GridMajor.Line)
        InitLineGroupsButton(Me.SplitButton9, _plot.AxisBottom.GridMinor.Line)
        InitLineGroupsButton(Me.SplitButton8, _plot.Line1Hort.Line)
        InitLineGroupsButton(Me.SplitButton7, _plot.Line2Hort.Line)

        ' PointCount sets the panel state and the button icon together. A count of 0 calls
        ' SetPanelCollapsed(False) with the expand image, while any other count, for example 250,
        ' calls SetPanelCollapsed(True) with the collapse image. ResizeImage gets a factor of 1.0
        ' in both branches.
        Dim pointCount As Integer = Charting.AppGlobals.PointCount
        If pointCount = 0 Then
            SetPanelCollapsed(False)
            Me.NavButton.Image = Charting.ScreenLayoutHelper.ResizeImage(Charting.ImageResources.Panel_Expand_Dark, 1.0, True)
        Else
            SetPanelCollapsed(True)
            Me.NavButton.Image = Charting.ScreenLayoutHelper.ResizeImage(Charting.ImageResources.Panel_Collapse_Dark, 1.0, True)
        End If

        ' Axis scales are applied for 0 and then 1 only after every combo and spin box holds its
        ' value, and UpdateAxisControlStates runs last, after both scale calls.
        ApplyAxisScale(0)
        ApplyAxisScale(1)
        UpdateAxisControlStates()
    End Sub

End Class
End Namespace
