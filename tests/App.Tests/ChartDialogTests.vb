Imports System.Windows.Forms
Imports Charting

Public Class ChartDialogTests

    Public Sub New()
        LicenseChecker.InitializeTables()
        PlotHelpers.InitializeSymbolTables()
        PlotParameterReader.InitializeFills()
        PlotParameterReader.InitializeGradients()
        PlotParameterReader.ApplyDefaultStyles()
        AppGlobals.AnalysisData.ScaleFactorX = 1
        AppGlobals.AnalysisData.ScaleFactorY = 1
        If AppGlobals.KeyList Is Nothing Then ReDim AppGlobals.KeyList(999999)
        If AppGlobals.UnitList Is Nothing Then ReDim AppGlobals.UnitList(999999)
    End Sub

    ' The line-format dialog as the scatter-plot editor opens it (PlotHelpers.EditLineFormat): a
    ' line extension changed in it comes back to the chart's line settings when OK is pressed,
    ' and not when Cancel is pressed.
    <Fact>
    Public Sub LineFormatDialogHandsTheChangeBackOnOkOnly()
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        Dim start As Double = plot.RegLine.LineAddEnds.AddToStart

        EditLineFormatPressing(plot, start + 1, False)
        Assert.Equal(start, plot.RegLine.LineAddEnds.AddToStart)
        EditLineFormatPressing(plot, start + 1, True)
        Assert.Equal(start + 1, plot.RegLine.LineAddEnds.AddToStart)
    End Sub

    ' The symbol dialog's save button opens SaveSymbolFrm on the dialog's symbol; its OK keeps the
    ' symbol in the first saved-symbol slot, the one the settings file writes and the symbol
    ' presets offer after the built-in ones (PlotHelpers.ApplySymbolStyle 61).
    <Fact>
    Public Sub SavedSymbolGoesToTheSavedSymbolList()
        PlotParameterReader.PopulateSymbolTables()
        AppGlobals.SourceName = IO.Path.Combine(IO.Path.GetTempPath(), "symbol-dialog-test.ini")
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        Dim dialog As PASS_2010.SymbolFrm = MyServices.Forms.SymbolFrm
        Try
            dialog._symbol = plot.Symbols.Group(1)
            dialog._symbol.FillTransparency = 37
            dialog.Show()
            Dim saveDialog As PASS_2010.SaveSymbolFrm = My.Forms.SaveSymbolFrm
            AddHandler saveDialog.Shown, Sub() saveDialog.OkButton.PerformClick()
            dialog.Btn_Save.PerformClick()
            Dim saved As Charting2.SymbolStructure
            PlotHelpers.ApplySymbolStyle(61, saved)
            Assert.Equal(37, saved.FillTransparency)
        Finally
            dialog.Dispose()
        End Try
    End Sub

    ' The shape dialog as the symbol dialog opens it (PlotHelpers.EditShape): a text typed in it
    ' comes back to the symbol's shape when OK is pressed, and not when Cancel is pressed.
    <Fact>
    Public Sub ShapeDialogHandsTheChangeBackOnOkOnly()
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        Dim shape As Charting2.ShapeStructure = plot.Symbols.Group(1).Shape
        Dim start As String = shape.Text

        For Each ok As Boolean In {False, True}
            Dim dialog As PASS_2010.ShapeFrm = My.Forms.ShapeFrm
            AddHandler dialog.Shown, Sub()
                                         dialog.NotesTextBox.Text = start & "A"
                                         If ok Then dialog.Btn_OK.PerformClick() Else dialog.Btn_Cancel.PerformClick()
                                         dialog.BeginInvoke(New MethodInvoker(Sub() If dialog.Visible Then dialog.Close()))
                                     End Sub
            PlotHelpers.EditShape(New Button, shape, "", 16)
            Assert.Equal(If(ok, start & "A", start), shape.Text)
        Next
    End Sub

    ' The box-plot dialog's outlier colour button opens the colour chooser (PlotHelpers.ChooseColor);
    ' a colour picked there shows in the dialog's settings while the chooser is open, and the
    ' chooser's Cancel puts the colour back.
    <Fact>
    Public Sub BoxPlotOutlierColourShowsWhilePicked()
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        Dim start As Integer = plot.BorderBoxVert.OutColor
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim dialog As PASS_2010.BorderBoxFrm = My.Forms.BorderBoxFrm
        Dim chooser As PASS_2010.ColorChooserFrm = MyServices.Forms.GetColorChooserForm()
        Dim picked, shown As Integer
        AddHandler chooser.Shown, Sub()
                                      GetType(PASS_2010.ColorChooserFrm).GetMethod("OnBasicColorClick2", flags).Invoke(chooser, {chooser.BasicColorsPB(3), EventArgs.Empty})
                                      picked = chooser.BasicColorsPB(3).BackColor.ToArgb()
                                      shown = dialog.PlotType.OutColor
                                      chooser.CancelButton.PerformClick()
                                  End Sub
        AddHandler dialog.Shown, Sub()
                                     GetType(PASS_2010.BorderBoxFrm).GetMethod("CustomSetPopupBoxFrame", flags).Invoke(dialog, {dialog.SplitButton5, EventArgs.Empty})
                                     dialog.NcButton1.PerformClick()
                                     dialog.BeginInvoke(New MethodInvoker(Sub() If dialog.Visible Then dialog.Close()))
                                 End Sub
        PlotHelpers.EditBorderBoxPlot("", New Button, plot.BorderBoxVert, 0)
        Assert.NotEqual(start, picked)
        Assert.Equal(picked, shown)
        Assert.Equal(start, plot.BorderBoxVert.OutColor)
    End Sub

    ' The colour chooser (PlotHelpers.ChooseColor) opens with its channel boxes in hue, saturation
    ' and luminosity; a click on its RGB option (SolidRadioButton) shows the colour's red, green and
    ' blue there, so a blue raised by one hands back that colour, not one read from the HSL values.
    <Fact>
    Public Sub ColourChooserRgbOptionEditsRedGreenAndBlue()
        AppGlobals.SourceName = IO.Path.Combine(IO.Path.GetTempPath(), "colour-mode-test.ini")
        Dim chooser As PASS_2010.ColorChooserFrm = MyServices.Forms.GetColorChooserForm()
        ' Once it shows, the custom page is opened, RGB chosen, blue raised as typed (focused box), OK.
        AddHandler chooser.Shown, Sub() chooser.BeginInvoke(New MethodInvoker(
            Sub()
                chooser.TabControl1.SelectedIndex = 1
                chooser.SolidRadioButton.PerformClick()
                chooser.BlueSpinBox.Focus()
                chooser.BlueSpinBox.Value += 1
                chooser.ConfirmButton.PerformClick()
            End Sub))
        Dim chosen As Drawing.Color = Drawing.Color.FromArgb(255, 0, 0)
        PlotHelpers.ChooseColor(New Button, chosen, 0)
        Assert.Equal(Drawing.Color.FromArgb(255, 0, 1).ToArgb, chosen.ToArgb)
    End Sub

    ' The fill dialog as PlotHelpers.EditFill opens it: a saved fill picked from its style presets
    ' (cell 81, the first saved fill) comes in at its own gradient angle, whatever angle the box
    ' showed before, and OK hands that angle back.
    <Fact>
    Public Sub FillPresetKeepsItsAngle()
        AppGlobals.SourceName = IO.Path.Combine(IO.Path.GetTempPath(), "fill-preset-test.ini")
        Dim savedPreset As Charting2.FillStructure = AppGlobals.ChartSettings.ExtraFills(1)
        Dim preset As Charting2.FillStructure = CType(AppHelpers.DeepClone(AppGlobals.ChartSettings.Fills(1)), Charting2.FillStructure)
        preset.Angle = 30
        AppGlobals.ChartSettings.ExtraFills(1) = preset
        Dim fill As Charting2.FillStructure = CType(AppHelpers.DeepClone(AppGlobals.ChartSettings.Fills(1)), Charting2.FillStructure)
        Dim dialog As PASS_2010.FillColorFrm = MyServices.Forms.GetFillColorForm()
        AddHandler dialog.Shown, Sub() dialog.BeginInvoke(New MethodInvoker(
            Sub()
                dialog.FirstSpinBox.Value = 90
                GetType(Controls.PopupGridButton).GetMethod("OnCellPicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dialog.StyleDropDownButton, {81})
                dialog.ThirdButton.PerformClick()
            End Sub))
        Try
            PlotHelpers.EditFill(New Controls.SplitButton, fill, 0)
        Finally
            AppGlobals.ChartSettings.ExtraFills(1) = savedPreset
        End Try
        Assert.Equal(30, fill.Angle)
    End Sub

    ' The scatter-plot editor's box for the bottom axis's reference line (CheckBox7) sets that
    ' setting and enables its panel (HeaderPanel, as the editor's init binds them). The editor's
    ' Load stops at hidden texts before it is ready, so the test sets its ready flag, marks a
    ' redraw as running (none starts) and calls the box's change handler as the wired event does.
    <Fact>
    Public Sub ScatterEditorReferenceLineBoxSetsItsSetting()
        Dim editor As New PASS_2010.ScatterPlotFrm1
        Try
            Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            Dim editorType = GetType(PASS_2010.ScatterPlotFrm1)
            editorType.GetField("AutoFit", flags).SetValue(editor, True)
            editorType.GetField("_busyState", flags).SetValue(editor, 1)
            editor.CheckBox7.Checked = False
            editorType.GetMethod("this_CheckedChanged", flags).Invoke(editor, {editor.CheckBox7, EventArgs.Empty})
            Assert.False(editor.HeaderPanel.Enabled)
            editor.CheckBox7.Checked = True
            editorType.GetMethod("this_CheckedChanged", flags).Invoke(editor, {editor.CheckBox7, EventArgs.Empty})
            Assert.True(editor.HeaderPanel.Enabled)
            Dim plot As Charting2.ScatterPlotType = editorType.GetField("_plot", flags).GetValue(editor)
            Assert.Equal(1, plot.AxisBottom.Ref.Active)
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' A line style picked from a scatter-plot editor's line button (ApplyLineFormat, the buttons'
    ' ButtonClicked as the init code binds them) restyles the line that button serves: the left
    ' axis button (SplitButton1) takes the picked preset onto the left axis line.
    <Fact>
    Public Sub ScatterEditorLineStylePickReachesItsLine()
        AppGlobals.SourceName = IO.Path.Combine(IO.Path.GetTempPath(), "scatter-line-pick-test.ini")
        Dim editor As New PASS_2010.ScatterPlotFrm1
        Try
            Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            Dim editorType = GetType(PASS_2010.ScatterPlotFrm1)
            Dim plot As Charting2.ScatterPlotType
            PlotHelpers.ApplyDefaults(plot)
            editorType.GetField("_plot", flags).SetValue(editor, plot)
            editorType.GetField("AutoFit", flags).SetValue(editor, True)
            editorType.GetField("_busyState", flags).SetValue(editor, 1)
            PlotParameterReader.DrawLegend()
            Dim preset As Charting2.LineFormatStructure = AppGlobals.ColumnSettings.PrimaryFormats(7)
            GetType(Controls.PopupGridButton).GetField("_selectedIndex", flags).SetValue(editor.SplitButton1, 6)
            editorType.GetMethod("ApplyLineFormat", flags).Invoke(editor, {editor.SplitButton1, EventArgs.Empty})
            plot = editorType.GetField("_plot", flags).GetValue(editor)
            Dim line As Charting2.LineFormatStructure = plot.AxisLeft.Line.Group(plot.AxisLeft.Line.Grp)
            Assert.Equal(preset.Style.Width, line.Style.Width)
            Assert.Equal(preset.Fill.SolidColor.ToArgb, line.Fill.SolidColor.ToArgb)
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' A fill picked from the histogram editor's background, frequency-polygon or legend fill button
    ' (OnSeriesSelected, the buttons' ButtonClicked as the init code binds them) becomes that part's
    ' fill in the histogram settings.
    <Fact>
    Public Sub HistogramEditorFillPickReachesItsPart()
        AppGlobals.SourceName = IO.Path.Combine(IO.Path.GetTempPath(), "histogram-fill-pick-test.ini")
        Dim editor As New PASS_2010.HistogramFrm
        Try
            Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            Dim editorType = GetType(PASS_2010.HistogramFrm)
            Dim histogram As HistogramLayout.HistogramType
            HistogramLayout.ApplyHistogramDefaults(1, histogram)
            editorType.GetField("_histogram", flags).SetValue(editor, histogram)
            Dim preset As Integer = AppGlobals.ChartSettings.Fills(5).SolidColor.ToArgb
            For Each button As Controls.SplitButton In {editor.SplitButton13Get, editor.SplitButton1Get, editor.SplitButton42Get}
                GetType(Controls.PopupGridButton).GetField("_selectedIndex", flags).SetValue(button, 4)
                editorType.GetMethod("OnSeriesSelected", flags).Invoke(editor, {button, EventArgs.Empty})
            Next
            histogram = editorType.GetField("_histogram", flags).GetValue(editor)
            Assert.Equal(preset, histogram.PD.BackgroundFill.SolidColor.ToArgb)
            Assert.Equal(preset, histogram.FreqPoly.Fill.SolidColor.ToArgb)
            Assert.Equal(preset, histogram.Legend.Fill.SolidColor.ToArgb)
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' The histogram editor set up as its Load does (SetUpHistogramControls, which also selects the
    ' first legend label and loads its settings): a text typed into the second bottom title's box
    ' becomes that title's text.
    <Fact>
    Public Sub HistogramEditorBottomTitleTextReachesItsTitle()
        AppGlobals.SourceName = IO.Path.Combine(IO.Path.GetTempPath(), "histogram-title-test.ini")
        Dim editor As New PASS_2010.HistogramFrm
        Try
            Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            Dim editorType = GetType(PASS_2010.HistogramFrm)
            Dim histogram As HistogramLayout.HistogramType
            HistogramLayout.ApplyHistogramDefaults(1, histogram)
            editorType.GetField("_histogram", flags).SetValue(editor, histogram)
            Dim bottomTitle As Controls.ComboBoxNC = editor.ComboBox33
            editorType.GetMethod("SetUpHistogramControls", flags).Invoke(editor, Nothing)
            editorType.GetField("_isReady", flags).SetValue(editor, True)
            editorType.GetField("WorkerState", flags).SetValue(editor, 1)
            bottomTitle.Text = "Second bottom title"
            editorType.GetMethod("ComboBoxSelectionChanged", flags).Invoke(editor, {bottomTitle, EventArgs.Empty})
            histogram = editorType.GetField("_histogram", flags).GetValue(editor)
            Assert.Equal("Second bottom title", histogram.Labs.TitleBottom2.Text)
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' Opens the dialog through EditLineFormat, sets the start extension once it shows, then
    ' presses OK or Cancel; a dialog still open after that is closed, so the test fails, not hangs.
    Private Sub EditLineFormatPressing(ByRef plot As Charting2.ScatterPlotType, ByVal extension As Double, ByVal ok As Boolean)
        Dim dialog As PASS_2010.LineFormatFrm = MyServices.Forms.GetLineFormatForm()
        AddHandler dialog.Shown, Sub()
                                     dialog.StartSpinBox.Value = CDec(extension)
                                     If ok Then dialog.Btn_OK.PerformClick() Else dialog.Btn_Cancel.PerformClick()
                                     dialog.BeginInvoke(New MethodInvoker(Sub() If dialog.Visible Then dialog.Close()))
                                 End Sub
        PlotHelpers.EditLineFormat("", plot.RegLine.Line, plot.RegLine.LineAddEnds, plot.Symbols, 14)
    End Sub

End Class
