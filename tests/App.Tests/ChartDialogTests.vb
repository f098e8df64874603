Imports System.Windows.Forms
Imports Charting

Public Class ChartDialogTests
    Inherits WithOwnFolder

    Public Sub New()
        LicenseChecker.InitializeTables()
        PlotHelpers.InitializeSymbolTables()
        PlotParameterReader.InitializeFills()
        PlotParameterReader.InitializeGradients()
        PlotParameterReader.ApplyDefaultStyles()
        AppGlobals.AnalysisData.ScaleFactorX = 1
        AppGlobals.AnalysisData.ScaleFactorY = 1
        EmptyHelpTables()
    End Sub

    ' The line-format dialog as the scatter-plot editor opens it (PlotHelpers.EditLineFormat): a
    ' line extension changed in it comes back to the chart's line settings when OK is pressed,
    ' and not when Cancel is pressed. The line is shortened at its start (a negative extension, which
    ' the line-style dialog's extension boxes allow down to -100).
    <Fact>
    Public Sub LineFormatDialogHandsTheChangeBackOnOkOnly()
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        plot.RegLine.LineAddEnds.AddToStart = -20
        Dim start As Double = plot.RegLine.LineAddEnds.AddToStart

        EditLineFormatPressing(plot, start + 1, False)
        Assert.Equal(start, plot.RegLine.LineAddEnds.AddToStart)
        EditLineFormatPressing(plot, start + 1, True)
        Assert.Equal(start + 1, plot.RegLine.LineAddEnds.AddToStart)
    End Sub

    ' The line-format dialog opened on a line with extended ends (EditLineFormat; its Load shows the
    ' bottom strip when LineAddEnds is active) shows its start and end extension boxes whole.
    <Fact>
    Public Sub LineFormatDialogShowsItsExtensionBoxesWhole()
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        plot.RegLine.LineAddEnds.Active = 1
        Dim shown, cut As New List(Of String)
        Dim dialog As PASS_2010.LineFormatFrm = MyServices.Forms.GetLineFormatForm()
        AddHandler dialog.Shown, Sub()
                                     For Each box As Control In {dialog.StartSpinBox, dialog.EndSpinBox}.Where(Function(b) b.Visible)
                                         shown.Add(box.Name)
                                         If Not dialog.BottomPanel.ClientRectangle.Contains(box.Bounds) Then cut.Add(box.Name)
                                     Next
                                     dialog.Btn_Cancel.PerformClick()
                                     dialog.BeginInvoke(New MethodInvoker(Sub() If dialog.Visible Then dialog.Close()))
                                 End Sub
        PlotHelpers.EditLineFormat("", plot.RegLine.Line, plot.RegLine.LineAddEnds, plot.Symbols, 14)
        Assert.Equal(2, shown.Count)
        Assert.Empty(cut)
    End Sub

    ' The line-format dialog's button column (the preset mode above OK above Cancel) is walked by Tab
    ' from top to bottom.
    <Fact>
    Public Sub LineFormatDialogTabsDownItsButtonColumn()
        Using dialog As PASS_2010.LineFormatFrm = MyServices.Forms.GetLineFormatForm()
            Dim tops As List(Of Integer) = dialog.MainSplitter.Panel2.Controls.Cast(Of Control)().OrderBy(Function(c) c.TabIndex).Select(Function(c) c.Top).ToList()
            Assert.Equal(tops.OrderBy(Function(t) t), tops)
        End Using
    End Sub

    ' The line-format dialog's default-line button (group 0, OnCustomGroupButtonClicked) opens the
    ' line-style dialog on the lines and their extensions; a start extension set there and taken
    ' with OK shows in the line-format dialog's own start box, and the chart gets it on OK.
    <Fact>
    Public Sub LineFormatDialogShowsTheExtensionTheDefaultLineDialogSet()
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        PlotParameterReader.DrawLegend()
        Dim shown As Decimal = -1
        Dim dialog As PASS_2010.LineFormatFrm = MyServices.Forms.GetLineFormatForm()
        AddHandler dialog.Shown, Sub()
                                     Dim lineStyle As PASS_2010.LineDefaultStyleFrm = My.Forms.LineDefaultStyleFrm
                                     AddHandler lineStyle.Shown, Sub()
                                                                     lineStyle.AddStartSpin.Value = 15
                                                                     lineStyle.OkButton.PerformClick()
                                                                 End Sub
                                     CallHidden(dialog, "OnCustomGroupButtonClicked", dialog.Btn_Sym0, EventArgs.Empty)
                                     shown = dialog.StartSpinBox.Value
                                     dialog.Btn_OK.PerformClick()
                                     dialog.BeginInvoke(New MethodInvoker(Sub() If dialog.Visible Then dialog.Close()))
                                 End Sub
        PlotHelpers.EditLineFormat("", plot.MeanLineVert.Line, plot.MeanLineVert.LineAddEnds, plot.Symbols, 14)
        Assert.Equal(15D, shown)
        Assert.Equal(15.0, plot.MeanLineVert.LineAddEnds.AddToStart)
    End Sub

    ' A group button of the line-format dialog (EditLineFormat) opens its line grid, whose custom button opens the
    ' group's line dialog (OnCustomGroupButtonClicked): group 2's the line-detail dialog.
    <Fact>
    Public Sub LineFormatGroupButtonOpensTheGroupsLineDialog()
        PlotParameterReader.InitializeMarkers()
        PlotParameterReader.DrawLegend()
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        Dim opened As Boolean
        Dim dialog As PASS_2010.LineFormatFrm = MyServices.Forms.GetLineFormatForm()
        Dim detail As PASS_2010.LineDetailFrm = My.Forms.LineDetailFrm
        AddHandler detail.Shown, Sub()
                                     opened = True
                                     detail.Close()
                                 End Sub
        ' The dialog joins its group buttons when its timer first ticks after Load.
        Dim afterLoad As New Timer With {.Interval = 300}
        AddHandler afterLoad.Tick, Sub()
                                       afterLoad.Stop()
                                       dialog.Btn_Sym2.PerformClick()
                                       ' A user can press only what the open grid shows.
                                       Dim custom As Button = CType(GetHidden(dialog.Btn_Sym2.DDWT, "_customButton"), Button)
                                       If custom.Parent IsNot Nothing Then custom.PerformClick()
                                       dialog.Btn_Cancel.PerformClick()
                                   End Sub
        AddHandler dialog.Shown, Sub() afterLoad.Start()
        PlotHelpers.EditLineFormat("", plot.RegLine.Line, plot.RegLine.LineAddEnds, plot.Symbols, 14)
        afterLoad.Dispose()
        Assert.True(opened)
    End Sub

    ' The chart editors' line, fill and symbol buttons, as their set-up binds them (the histogram's
    ' SetUpHistogramControls, the scatter editor's InitLineGroupsButton and InitSymbolButton), open
    ' their grid, whose custom button opens the part's dialog (ShowSelectedLine, ApplyLineFormat2,
    ' ApplySymbolImage): the histogram's line button, the scatter editor's left axis line and first
    ' symbol group buttons.
    <Fact>
    Public Sub ChartEditorButtonGridsOpenThePartsDialog()
        PlotParameterReader.PopulateSymbolTables()
        Dim histogramEditor As New PASS_2010.HistogramFrm
        Dim scatterEditor As New PASS_2010.ScatterPlotFrm1
        Try
            Dim histogram As HistogramLayout.HistogramType
            HistogramLayout.ApplyHistogramDefaults(1, histogram)
            SetUpHistogramEditor(histogramEditor, histogram)
            ' The scatter editor's Load files its symbol buttons and stops at hidden texts before it binds them.
            Try
                CallHidden(scatterEditor, "RefreshPlot", scatterEditor, EventArgs.Empty)
            Catch ex As Reflection.TargetInvocationException
            End Try
            Dim plot As Charting2.ScatterPlotType = GetHidden(scatterEditor, "_plot")
            Dim symbolButton As Controls.SplitButton = CType(GetHidden(scatterEditor, "SymbolButtons"), Controls.SplitButton())(1)
            CallHidden(scatterEditor, "InitLineGroupsButton", scatterEditor.SplitButton1, plot.AxisLeft.Line)
            CallHidden(scatterEditor, "InitSymbolButton", symbolButton, plot.Symbols.Group(1))
            MakeScatterEditorReady(scatterEditor)
            Dim unopened As New List(Of String)
            For Each button As Controls.SplitButton In {histogramEditor.DrawLineFrameBtn, scatterEditor.SplitButton1, symbolButton}
                Dim opened As Integer = ModalForms.CountClosedWhile(Sub()
                                                                       Click(button)
                                                                       ' A user can press only what the open grid shows.
                                                                       Dim custom As Button = CType(GetHidden(button.DDWT, "_customButton"), Button)
                                                                       If custom.Parent IsNot Nothing Then Click(custom)
                                                                   End Sub)
                If opened <> 1 Then unopened.Add(button.Name)
            Next
            Assert.Empty(unopened)
        Finally
            histogramEditor.Dispose()
            scatterEditor.Dispose()
        End Try
    End Sub

    ' A line button's preset grid (PlotHelpers.ConfigureButtonMode) draws every line preset, and
    ' the presets use dash patterns up to 21 (PlotParameterReader.DrawLegend).
    <Fact>
    Public Sub LinePresetGridDrawsEveryPreset()
        PlotParameterReader.InitializeMarkers()
        PlotParameterReader.DrawLegend()
        Dim button As New Controls.DropDownButton
        PlotHelpers.ConfigureButtonMode(0, button)
        Assert.NotNull(button.DDWT.B(AppGlobals.ColumnSettings.PrimaryCount).Image)
    End Sub

    ' The symbol dialog's save button opens SaveSymbolFrm on the dialog's symbol, with the keyboard on its grid's
    ' selected slot, where its keys start (it opened on OK, so the first Tab stayed there); its OK keeps the
    ' symbol in the first saved-symbol slot, the one the settings file writes and the symbol
    ' presets offer after the built-in ones (PlotHelpers.ApplySymbolStyle 61).
    <Fact>
    Public Sub SavedSymbolGoesToTheSavedSymbolList()
        PlotParameterReader.PopulateSymbolTables()
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        Dim dialog As PASS_2010.SymbolFrm = MyServices.Forms.SymbolFrm
        Try
            dialog._symbol = plot.Symbols.Group(1)
            dialog._symbol.FillTransparency = 37
            dialog.Show()
            Dim saveDialog As PASS_2010.SaveSymbolFrm = My.Forms.SaveSymbolFrm
            Dim focused As String = Nothing
            AddHandler saveDialog.Shown, Sub()
                                             focused = saveDialog.ActiveControl.Name
                                             saveDialog.OkButton.PerformClick()
                                         End Sub
            dialog.Btn_Save.PerformClick()
            Assert.Equal("SavedColor1", focused)
            Dim saved As Charting2.SymbolStructure
            PlotHelpers.ApplySymbolStyle(61, saved)
            Assert.Equal(37, saved.FillTransparency)
        Finally
            dialog.Dispose()
        End Try
    End Sub

    ' The symbol dialog (AxisTextDrawing.EditSymbol) draws its shape button from the symbol's shape alone, as for a
    ' symbol with an opaque fill, also for a hollow symbol (fill transparency 100), whose button was left empty.
    <Fact>
    Public Sub SymbolDialogShapeButtonShowsTheShapeOfAHollowSymbol()
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        Dim inked As New List(Of Integer)
        For Each transparency As Integer In {0, 100}
            Dim symbol As Charting2.SymbolStructure = plot.Symbols.Group(1)
            symbol.FillTransparency = transparency
            Dim dialog As PASS_2010.SymbolFrm = MyServices.Forms.SymbolFrm
            AddHandler dialog.Shown, Sub()
                                         Using icon As New Drawing.Bitmap(dialog.Btn_Shape0.Image)
                                             inked.Add(Enumerable.Range(0, icon.Width * icon.Height).Count(Function(i) icon.GetPixel(i Mod icon.Width, i \ icon.Width).A > 0))
                                         End Using
                                         dialog.CancelBtn.PerformClick()
                                     End Sub
            AxisTextDrawing.EditSymbol(symbol, "", 16)
        Next
        Assert.True(inked(0) > 0)
        Assert.Equal(inked(0), inked(1))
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

    ' The shape dialog opened on a drawn shape (the default symbol's, type 0) and closed with OK
    ' unchanged hands the same shape back: filling its text box on Load does not make it a text
    ' symbol (Value -999).
    <Fact>
    Public Sub ShapeDialogOkWithoutChangeKeepsTheShape()
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        Dim shape As Charting2.ShapeStructure = plot.Symbols.Group(1).Shape
        Dim start As Integer = shape.Value
        Dim dialog As PASS_2010.ShapeFrm = My.Forms.ShapeFrm
        AddHandler dialog.Shown, Sub() dialog.Btn_OK.PerformClick()
        PlotHelpers.EditShape(New Button, shape, "", 16)
        Assert.Equal(start, shape.Value)
        Assert.NotEqual(-999, start)
    End Sub

    ' The symbol dialog (AxisTextDrawing.EditSymbol) on a text symbol: a shape picked from its shape button's grid
    ' is of the shape dialog's first type, as the shape dialog's own picks and the symbol presets are, so the shape
    ' dialog opened then on it and closed with OK unchanged hands the picked shape back (it opened on the text type,
    ' which turned the symbol back into the text).
    <Fact>
    Public Sub SymbolGridShapeStaysThroughTheShapeDialog()
        PlotParameterReader.BuildCharacterMap()
        PlotParameterReader.PopulateSymbolTables()
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        Dim symbol As Charting2.SymbolStructure = plot.Symbols.Group(1)
        symbol.Shape.ShapeType = 3 : symbol.Shape.Value = -999 : symbol.Shape.Text = "A"
        symbol.Shape.FontName = New Drawing.Text.InstalledFontCollection().Families(0).Name
        Dim dialog As PASS_2010.SymbolFrm = MyServices.Forms.SymbolFrm
        AddHandler dialog.Shown, Sub()
                                     PickCell(dialog.Btn_Shape0, 2)
                                     Dim shapeDialog As PASS_2010.ShapeFrm = My.Forms.ShapeFrm
                                     AddHandler shapeDialog.Shown, Sub() shapeDialog.Btn_OK.PerformClick()
                                     GetType(Controls.PopupGridButton).GetMethod("OnCustomPicked", HiddenMember).Invoke(dialog.Btn_Shape0, Nothing)
                                     dialog.OkBtn.PerformClick()
                                 End Sub
        AxisTextDrawing.EditSymbol(symbol, "", 16)
        Assert.Equal(AppGlobals.LayoutSettings.Codes(2), symbol.Shape.Value)
    End Sub

    ' The shape dialog as the symbol dialog opens it (PlotHelpers.EditShape) shows its after preview, which each pick
    ' draws into (HandleSymbolClick, the text box), within its panel with each of its four shape types: type 0 hides
    ' the inputs' panel and type 3 the symbol grid's.
    <Fact>
    Public Sub ShapeDialogShowsItsPreviewWithEveryShapeType()
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        Dim shown As New List(Of Boolean)
        Dim dialog As PASS_2010.ShapeFrm = My.Forms.ShapeFrm
        AddHandler dialog.Shown, Sub()
                                     Dim buttons = CType(GetHidden(dialog, "Buttons"), Controls.ButtonOrange())
                                     For Each typeButton In buttons
                                         CallHidden(dialog, "OnButtonMouseDown", typeButton, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
                                         Dim preview = dialog.PictureBox02
                                         shown.Add(preview.Visible AndAlso preview.Parent.ClientRectangle.Contains(preview.Bounds))
                                     Next
                                     dialog.Btn_Cancel.PerformClick()
                                 End Sub
        PlotHelpers.EditShape(New Button, plot.Symbols.Group(1).Shape, "", 16)
        Assert.Equal({True, True, True, True}, shown)
    End Sub

    ' Keys typed in the symbol dialog's character-set box pick a set: OK writes the box's SelectedIndex to
    ' the symbol, which typed text not among the sets left at -1 (the box then showed nothing on reopening).
    <Fact>
    Public Sub ShapeDialogCharacterSetTakesNoTypedText()
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        Dim shape = plot.Symbols.Group(1).Shape
        shape.ShapeType = 1 : shape.CharacterSet = 2
        Dim dialog As PASS_2010.ShapeFrm = My.Forms.ShapeFrm
        AddHandler dialog.Shown, Sub()
                                     For Each typed As Char In "7x"
                                         Dim message As Message = Message.Create(dialog.ScaleComboBox.Handle, &H102, New IntPtr(AscW(typed)), IntPtr.Zero)
                                         GetType(ComboBox).GetMethod("WndProc", HiddenMember).Invoke(dialog.ScaleComboBox, {message})
                                     Next
                                     dialog.Btn_OK.PerformClick()
                                 End Sub
        PlotHelpers.EditShape(New Button, shape, "", 16)
        Assert.InRange(shape.CharacterSet, 0, 10)
    End Sub

    ' The symbol dialog opened from the histogram editor (HistogramFrm.OnSymbolSelected: edit code
    ' 47, the symbol's number, AxisTextDrawing.EditSymbol with the editor's number 9) shows a
    ' change in the editor's chart while it is open, as it does in the scatter-plot editor (14).
    <Fact>
    Public Sub HistogramSymbolChangeShowsWhileTheSymbolDialogIsOpen()
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        Dim editor As PASS_2010.HistogramFrm = My.Forms.HistogramFrm
        Try
            Dim histogram As HistogramLayout.HistogramType = GetHidden(editor, "_histogram")
            histogram.Symbols = CType(AppHelpers.DeepClone(plot.Symbols), Charting2.SymbolGroupsStructure)
            SetHidden(editor, "_histogram", histogram)
            SetHidden(editor, "_intField3", 47)
            SetHidden(editor, "_intField12", 1)
            Dim symbol As Charting2.SymbolStructure = plot.Symbols.Group(1)
            Dim shown As Double
            Dim dialog As PASS_2010.SymbolFrm = MyServices.Forms.SymbolFrm
            AddHandler dialog.Shown, Sub()
                                         dialog.Spin_Size0.Value += 37
                                         Dim live As HistogramLayout.HistogramType = GetHidden(editor, "_histogram")
                                         shown = live.Symbols.Group(1).PcntSize
                                         dialog.CancelBtn.PerformClick()
                                     End Sub
            AxisTextDrawing.EditSymbol(symbol, "", 9)
            Assert.Equal(symbol.PcntSize + 37, shown)
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' The default-line dialog as the chart editors open it (PlotHelpers.EditDefaultLineStyle with
    ' the chart's symbols) on a line whose fill comes from its symbol (FillType 2): it draws its
    ' preview from those symbols, and a width changed in it comes back on OK.
    <Fact>
    Public Sub DefaultLineDialogEditsALineFilledFromItsSymbol()
        PlotParameterReader.DrawLegend()
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        Dim lines As Charting2.LineGroupsStructure = plot.RegLine.Line
        lines.Grp = 0
        lines.Group(0).FillType = 2
        Dim start As Integer = lines.Group(0).Style.Width
        Dim dialog As PASS_2010.LineDefaultStyleFrm = My.Forms.LineDefaultStyleFrm
        AddHandler dialog.Shown, Sub()
                                     dialog.WidthSpin.Value += 1
                                     dialog.OkButton.PerformClick()
                                 End Sub
        PlotHelpers.EditDefaultLineStyle("", New Controls.SplitButton, lines, plot.RegLine.LineAddEnds, plot.Symbols, 0)
        Assert.Equal(start + 1, lines.Group(0).Style.Width)
    End Sub

    ' The line save dialog (SaveLineFrm, the default-line dialog's Save this style) opens with the keyboard on its
    ' grid's selected slot, where its keys start (Tab from there goes to OK): it opened on OK, so the first Tab stayed.
    <Fact>
    Public Sub LineSaveDialogOpensWithTheKeysOnItsGrid()
        PlotParameterReader.DrawLegend()
        Using dialog As New PASS_2010.SaveLineFrm
            dialog._lineFormat = AppGlobals.ColumnSettings.TertiaryFormats(1)
            Assert.Equal("PicBox1", FocusedAsShown(dialog))
        End Using
    End Sub

    ' The line-detail dialog (PlotHelpers.EditLineDetail, as the line-format dialog opens it for a
    ' group): after a preset is picked its transparency box shows the preset's transparency, so a
    ' step up from there hands back the preset's value plus one, not the old value plus one.
    <Fact>
    Public Sub LineDetailPresetShowsItsTransparency()
        PlotParameterReader.DrawLegend()
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        Dim lines As Charting2.LineGroupsStructure = plot.RegLine.Line
        lines.Grp = 1
        lines.Group(1).TransparencyType = 0
        lines.Group(1).Transparency = 35
        Dim preset As Charting2.LineFormatStructure = CType(AppHelpers.DeepClone(lines.Group(1)), Charting2.LineFormatStructure)
        PlotHelpers.ApplyLineFormatStyle(5, preset)
        Dim dialog As PASS_2010.LineDetailFrm = My.Forms.LineDetailFrm
        AddHandler dialog.Shown, Sub()
                                     PickCell(dialog.DropDownButton, 5)
                                     dialog.TransparencySpin.Value += 1
                                     dialog.Button2.PerformClick()
                                 End Sub
        PlotHelpers.EditLineDetail("", New Controls.SplitButton, lines, plot.Symbols, 0)
        Assert.NotEqual(35, preset.Transparency)
        Assert.Equal(preset.Transparency + 1, lines.Group(1).Transparency)
    End Sub

    ' The box-plot dialog's outlier colour button opens the colour chooser (PlotHelpers.ChooseColor);
    ' a colour picked there shows in the dialog's settings while the chooser is open, and the
    ' chooser's Cancel puts the colour back.
    <Fact>
    Public Sub BoxPlotOutlierColourShowsWhilePicked()
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        Dim start As Integer = plot.BorderBoxVert.OutColor
        Dim dialog As PASS_2010.BorderBoxFrm = My.Forms.BorderBoxFrm
        Dim chooser As PASS_2010.ColorChooserFrm = MyServices.Forms.GetColorChooserForm()
        Dim picked, shown As Integer
        AddHandler chooser.Shown, Sub()
                                      CallHidden(chooser, "OnBasicColorClick2", chooser.BasicColorsPB(3), EventArgs.Empty)
                                      picked = chooser.BasicColorsPB(3).BackColor.ToArgb()
                                      shown = dialog.PlotType.OutColor
                                      chooser.CancelButton.PerformClick()
                                  End Sub
        AddHandler dialog.Shown, Sub()
                                     CallHidden(dialog, "CustomSetPopupBoxFrame", dialog.SplitButton5, EventArgs.Empty)
                                     dialog.NcButton1.PerformClick()
                                     dialog.BeginInvoke(New MethodInvoker(Sub() If dialog.Visible Then dialog.Close()))
                                 End Sub
        PlotHelpers.EditBorderBoxPlot("", New Button, plot.BorderBoxVert, 0)
        Assert.NotEqual(start, picked)
        Assert.Equal(picked, shown)
        Assert.Equal(start, plot.BorderBoxVert.OutColor)
    End Sub

    ' The box-plot dialog's two margin boxes follow the side the plot is moved to, as in the other
    ' border dialogs: a lying box plot moved to the top has its outside margin (above it) in the left box.
    <Fact>
    Public Sub BoxPlotDialogMarginBoxesFollowThePosition()
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        plot.BorderBoxHort.VertHort = 1
        plot.BorderBoxHort.Position = 1
        Dim dialog As PASS_2010.BorderBoxFrm = My.Forms.BorderBoxFrm
        Dim outsideLeft As Boolean
        AddHandler dialog.Shown, Sub()
                                     dialog.DropDownPosition.SelectedIndex = 0
                                     outsideLeft = dialog.NcSpinBox5.Left < dialog.NcSpinBox6.Left
                                     dialog.BeginInvoke(New MethodInvoker(Sub() dialog.Close()))
                                 End Sub
        PlotHelpers.EditBorderBoxPlot("", New Button, plot.BorderBoxHort, 0)
        Assert.True(outsideLeft)
    End Sub

    ' The border histogram dialog's Load gives its two captions texts longer than their places, reaching
    ' over the margin boxes ArrangeControls puts at 175/187 and 295/299: a point in either box is the box's.
    <Fact>
    Public Sub BorderHistoMarginBoxesAreNotUnderTheirCaptions()
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        plot.BorderHistoVert.VertHort = 0
        ' The position list holds one item (hidden text), so the Load runs with position 0.
        plot.BorderHistoVert.Position = 0
        Dim dialog As PASS_2010.BorderHistoFrm = My.Forms.BorderHistoFrm
        ' Untagged, the boxes show no notes: the notes box is looked up by a hidden name, and focus throws.
        For Each control In Descendants(dialog)
            control.Tag = Nothing
        Next
        Dim atRight As Control = Nothing, atLeft As Control = Nothing
        AddHandler dialog.Shown, Sub()
                                     Dim right = dialog.SpinBoxNc1, left = dialog.SpinBoxNc2
                                     atRight = dialog.PanelNc11.GetChildAtPoint(New Drawing.Point(right.Left + right.Width \ 2, right.Top + right.Height \ 2))
                                     atLeft = dialog.PanelNc11.GetChildAtPoint(New Drawing.Point(left.Left + left.Width \ 2, left.Top + left.Height \ 2))
                                     dialog.BeginInvoke(New MethodInvoker(Sub() dialog.Close()))
                                 End Sub
        PlotHelpers.EditBorderHisto("", New Button, plot.BorderHistoVert, 0)
        Assert.Same(dialog.SpinBoxNc1, atRight)
        Assert.Same(dialog.SpinBoxNc2, atLeft)
    End Sub

    ' The border dot dialog's Load gives its offset and position captions texts longer than their places,
    ' reaching over the margin boxes PositionChange puts at 175 and 288: the outside box's middle and the
    ' inside box's left edge are the boxes'; at the start's 96-DPI scale (0.824) the width box's caption, in
    ' Mono's wider font, runs over the box's left edge too.
    <Fact>
    Public Sub BorderDotMarginBoxesAreNotUnderTheirCaptions()
        AppGlobals.AnalysisData.ScaleFactorX = 0.824
        AppGlobals.AnalysisData.ScaleFactorY = 0.824
        AppGlobals.AnalysisData.ScalingActive = True
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        plot.BorderDotVert.DotStyle = 0 : plot.BorderDotVert.Position = 0 : plot.BorderDotVert.GroupType = 0
        Dim dialog As PASS_2010.BorderDotFrm = My.Forms.BorderDotFrm
        For Each control In Descendants(dialog)
            control.Tag = Nothing
        Next
        Dim atOutside As Control = Nothing, atInside As Control = Nothing, atWidth As Control = Nothing
        AddHandler dialog.Shown, Sub()
                                     Dim outside = dialog.Spin_MarginOutside, inside = dialog.Spin_MarginInside, width = dialog.Spin_Width
                                     atOutside = dialog.PanelNC7.GetChildAtPoint(New Drawing.Point(outside.Left + outside.Width \ 2, outside.Top + outside.Height \ 2))
                                     atInside = dialog.PanelNC7.GetChildAtPoint(New Drawing.Point(inside.Left, inside.Top + inside.Height \ 2))
                                     atWidth = dialog.PanelNC7.GetChildAtPoint(New Drawing.Point(width.Left + 2, width.Top + width.Height \ 2))
                                     dialog.BeginInvoke(New MethodInvoker(Sub() dialog.Close()))
                                 End Sub
        Try
            PlotHelpers.EditBorderDotPlot("", New Button, plot.BorderDotVert, 0)
        Finally
            AppGlobals.AnalysisData.ScalingActive = False
            AppGlobals.AnalysisData.ScaleFactorX = 1
            AppGlobals.AnalysisData.ScaleFactorY = 1
        End Try
        Assert.Same(dialog.Spin_MarginOutside, atOutside)
        Assert.Same(dialog.Spin_MarginInside, atInside)
        Assert.Same(dialog.Spin_Width, atWidth)
    End Sub

    ' The border density trace dialog, as the scatter-plot editor's border trace buttons open it
    ' (PlotHelpers.EditBorderDTrace), hands a width changed in it back to the trace's settings on OK (ButtonNC1).
    <Fact>
    Public Sub BorderDTraceDialogHandsTheChangeBackOnOk()
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        Dim dialog As PASS_2010.BorderDTraceFrm = My.Forms.BorderDTraceFrm
        Dim width As Integer = plot.BorderDTraceVert.Width + 1
        PressOkOnShown(dialog, Sub() dialog.SpinBoxNC7.Value = width, dialog.ButtonNC1)
        PlotHelpers.EditBorderDTrace("", New Button, plot.BorderDTraceVert, 0)
        Assert.Equal(width, plot.BorderDTraceVert.Width)
    End Sub

    ' The border box plot, dot plot and histogram dialogs, as the scatter-plot editor's border buttons open them
    ' (PlotHelpers.EditBorderBoxPlot, EditBorderDotPlot, EditBorderHisto), hand a width changed in them back to the
    ' border plot's settings on OK (their lists of one item, hidden texts, set as their other tests set them).
    <Fact>
    Public Sub BorderBoxDotAndHistogramDialogsHandTheChangeBackOnOk()
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        plot.BorderBoxHort.VertHort = 1 : plot.BorderBoxHort.Position = 1
        plot.BorderDotVert.DotStyle = 0 : plot.BorderDotVert.Position = 0 : plot.BorderDotVert.GroupType = 0
        plot.BorderHistoVert.VertHort = 0 : plot.BorderHistoVert.Position = 0
        Dim widths() As Integer = {plot.BorderBoxHort.BoxWidth + 1, plot.BorderDotVert.Width + 1, plot.BorderHistoVert.Width + 1}
        Dim box As PASS_2010.BorderBoxFrm = My.Forms.BorderBoxFrm
        PressOkOnShown(box, Sub() box.NcSpinBox1.Value = widths(0), box.NcButton1)
        PlotHelpers.EditBorderBoxPlot("", New Button, plot.BorderBoxHort, 0)
        Dim dots As PASS_2010.BorderDotFrm = My.Forms.BorderDotFrm
        PressOkOnShown(dots, Sub() dots.Spin_Width.Value = widths(1), dots.OkBtn)
        PlotHelpers.EditBorderDotPlot("", New Button, plot.BorderDotVert, 0)
        Dim histogram As PASS_2010.BorderHistoFrm = My.Forms.BorderHistoFrm
        PressOkOnShown(histogram, Sub() histogram.SpinBoxNc4.Value = widths(2), histogram.ButtonNc1)
        PlotHelpers.EditBorderHisto("", New Button, plot.BorderHistoVert, 0)
        Assert.Equal(widths, {plot.BorderBoxHort.BoxWidth, plot.BorderDotVert.Width, plot.BorderHistoVert.Width})
    End Sub

    ' The data bar dialog, as the scatter-plot editor's data bar buttons open it (PlotHelpers.EditBar), hands a width
    ' changed in it back to the bar's settings on OK.
    <Fact>
    Public Sub BarDialogHandsTheChangeBackOnOk()
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        Dim dialog As PASS_2010.BarsFrm = MyServices.Forms.GetBarsForm()
        Dim width As Integer = plot.DataBarLeft.Width + 1
        PressOkOnShown(dialog, Sub() dialog.Spin_Width.Value = width, dialog.OkBtn)
        PlotHelpers.EditBar(0, New Button, plot.DataBarLeft, "", 0)
        Assert.Equal(width, plot.DataBarLeft.Width)
    End Sub

    ' The text layout dialog, as the chart editors' title and label layout buttons open it (PlotHelpers.EditTextLayout),
    ' hands a margin changed in it back to the title's settings on OK.
    <Fact>
    Public Sub TextLayoutDialogHandsTheChangeBackOnOk()
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        ' The alignment list holds one item (hidden text), so the Load runs with alignment 0.
        plot.Labs.TitleTop1.HortAlign = 0
        Dim dialog As PASS_2010.TextLayoutFrm = My.Forms.TextLayoutFrm
        Dim margin As Integer = plot.Labs.TitleTop1.MarginAbove + 1
        PressOkOnShown(dialog, Sub() dialog.MarginAboveSpinBox.Value = margin, dialog.OkButton)
        PlotHelpers.EditTextLayout(2, 0, "", plot.Labs.TitleTop1, 0)
        Assert.Equal(margin, plot.Labs.TitleTop1.MarginAbove)
    End Sub

    ' Has the dialog make the change once it shows and press its OK button; its controls are untagged, as the notes box
    ' that a tagged control's focus looks up has a hidden name.
    Private Shared Sub PressOkOnShown(ByVal dialog As Form, ByVal change As Action, ByVal ok As Button)
        For Each control In Descendants(dialog)
            control.Tag = Nothing
        Next
        AddHandler dialog.Shown, Sub() dialog.BeginInvoke(Sub()
                                                               change()
                                                               ok.PerformClick()
                                                           End Sub)
    End Sub

    ' The dot-plot dialog's fill button opens the fill dialog (PlotHelpers.EditFill); a fill picked
    ' there shows in the dot plot's settings while the fill dialog is open, and the fill dialog's
    ' Cancel puts the fill back.
    <Fact>
    Public Sub DotPlotFillShowsWhilePicked()
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        ' Lists split at a hidden separator hold one item, so the stored indexes stay at 0.
        plot.BorderDotVert.DotStyle = 0 : plot.BorderDotVert.Position = 0 : plot.BorderDotVert.GroupType = 0
        Dim start As Integer = plot.BorderDotVert.Fill.SolidColor.ToArgb
        Dim dialog As PASS_2010.BorderDotFrm = My.Forms.BorderDotFrm
        Dim fillDialog As PASS_2010.FillColorFrm = MyServices.Forms.GetFillColorForm()
        Dim picked, shown As Integer
        AddHandler fillDialog.Shown, Sub()
                                         PickCell(fillDialog.StyleDropDownButton, 5)
                                         ' The fill dialog hands its fill on at its refresh timer's tick.
                                         CallHidden(fillDialog, "OnPositionValueChanged", fillDialog, EventArgs.Empty)
                                         picked = CType(GetHidden(fillDialog, "_fill"), Charting2.FillStructure).SolidColor.ToArgb
                                         shown = dialog._plotSettings.Fill.SolidColor.ToArgb
                                         fillDialog.FourthButton.PerformClick()
                                     End Sub
        AddHandler dialog.Shown, Sub()
                                     CallHidden(dialog, "PrevNext_ButtonClicked", dialog.Btn_Fill, EventArgs.Empty)
                                     dialog.OkBtn.PerformClick()
                                     dialog.BeginInvoke(New MethodInvoker(Sub() If dialog.Visible Then dialog.Close()))
                                 End Sub
        PlotHelpers.EditBorderDotPlot("", New Button, plot.BorderDotVert, 14)
        Assert.NotEqual(start, picked)
        Assert.Equal(picked, shown)
        Assert.Equal(start, plot.BorderDotVert.Fill.SolidColor.ToArgb)
    End Sub

    ' The colour chooser (PlotHelpers.ChooseColor) opens with its channel boxes in hue, saturation
    ' and luminosity; a click on its RGB option (SolidRadioButton) shows the colour's red, green and
    ' blue there, so a blue raised by one hands back that colour, not one read from the HSL values.
    <Fact>
    Public Sub ColourChooserRgbOptionEditsRedGreenAndBlue()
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

    ' A hue typed in the colour chooser's first box (PlotHelpers.ChooseColor) and taken with Enter
    ' (ProcessCmdKey) comes back as the OK button hands it back: the hue of (200, 100, 50) typed as
    ' 85 gives (50, 200, 50).
    <Fact>
    Public Sub ColourChooserEnterTakesTheHueTypedInItsBox()
        Dim chooser As PASS_2010.ColorChooserFrm = MyServices.Forms.GetColorChooserForm()
        AddHandler chooser.Shown, Sub() chooser.BeginInvoke(New MethodInvoker(
            Sub()
                chooser.TabControl1.SelectedIndex = 1
                chooser.RedSpinBox.Focus()
                chooser.RedSpinBox.Controls.OfType(Of TextBox)().First().Text = "85"
                CallHidden(chooser, "ProcessCmdKey", New Message, Keys.Enter)
            End Sub))
        Dim chosen As Drawing.Color = Drawing.Color.FromArgb(200, 100, 50)
        PlotHelpers.ChooseColor(New Button, chosen, 0)
        Assert.Equal(Drawing.Color.FromArgb(50, 200, 50).ToArgb, chosen.ToArgb)
    End Sub

    ' In the colour chooser (PlotHelpers.ChooseColor) Tab goes from a basic colour round the areas to
    ' the OK button (8 presses) and on to Cancel (9); Enter there acts as a click on the focused
    ' button: OK hands back the basic colour picked, Cancel the colour the chooser opened on.
    <Fact>
    Public Sub ColourChooserEnterOnItsFocusedButtonActsAsItsClick()
        For Each presses In {8, 9}
            Dim tabs As Integer = presses
            Dim chooser As PASS_2010.ColorChooserFrm = MyServices.Forms.GetColorChooserForm()
            AddHandler chooser.Shown, Sub() chooser.BeginInvoke(New MethodInvoker(
                Sub()
                    CallHidden(chooser, "OnBasicColorClick2", chooser.BasicColorsPB(30), EventArgs.Empty)
                    For k = 1 To tabs
                        CallHidden(chooser, "ProcessCmdKey", New Message, Keys.Tab)
                    Next
                    CallHidden(chooser, "ProcessCmdKey", New Message, Keys.Enter)
                    If chooser.DialogResult = DialogResult.None Then chooser.Close()
                End Sub))
            Dim chosen As Drawing.Color = Drawing.Color.FromArgb(200, 100, 50)
            PlotHelpers.ChooseColor(New Button, chosen, 0)
            Dim expected = If(tabs = 8, ColorConversion.HslToColor(80, 255, 78), Drawing.Color.FromArgb(200, 100, 50))
            Assert.Equal(expected.ToArgb, chosen.ToArgb)
        Next
    End Sub

    ' The chooser opens in hue, saturation and luminosity with that option ticked, so Tab from the
    ' named-colour list (areas 22, 23, then the options, 6) focuses it and the mode stays.
    <Fact>
    Public Sub ColourChooserTabsToItsOptionsInTheModeItOpensIn()
        Dim chooser As PASS_2010.ColorChooserFrm = MyServices.Forms.GetColorChooserForm()
        Dim rgb As Boolean = True
        AddHandler chooser.Shown, Sub() chooser.BeginInvoke(New MethodInvoker(
            Sub()
                chooser.TabControl1.SelectedIndex = 1
                CallHidden(chooser, "ProcessCmdKey", New Message, Keys.Tab)
                CallHidden(chooser, "ProcessCmdKey", New Message, Keys.Tab)
                rgb = chooser.SolidRadioButton.Checked
                chooser.CancelButton.PerformClick()
            End Sub))
        PlotHelpers.ChooseColor(New Button, Drawing.Color.FromArgb(255, 0, 0), 0)
        Assert.False(rgb)
    End Sub

    ' The colour chooser (PlotHelpers.ChooseColor) on its second page, whose Tab walk (ProcessCmdKey) goes from the tab
    ' strip to the named-colour list and round the options, channel boxes and swatch grids every page shows: Tab from
    ' the strip focuses the list, and a luminosity typed in the blue box is taken when Tab leaves it.
    <Fact>
    Public Sub ColourChooserTabWalksTheControlsItsSecondPageShows()
        Dim chooser As PASS_2010.ColorChooserFrm = MyServices.Forms.GetColorChooserForm()
        Dim listFocused As Boolean
        Dim expected, shown As Integer
        AddHandler chooser.Shown, Sub() chooser.BeginInvoke(New MethodInvoker(
            Sub()
                chooser.TabControl1.SelectedIndex = 1
                CallHidden(chooser, "ProcessCmdKey", New Message, Keys.Tab)
                listFocused = chooser.ListBoxNamedColors.Focused
                For press As Integer = 1 To 4 : CallHidden(chooser, "ProcessCmdKey", New Message, Keys.Tab) : Next
                chooser.BlueSpinBox.Controls.OfType(Of TextBox)().First().Text = "200"
                CallHidden(chooser, "ProcessCmdKey", New Message, Keys.Tab)
                expected = ColorConversion.HslToColor(CDbl(chooser.RedSpinBox.Value), CDbl(chooser.GreenSpinBox.Value), 200).ToArgb
                shown = chooser.MainPictureBox.BackColor.ToArgb
                chooser.CancelButton.PerformClick()
            End Sub))
        PlotHelpers.ChooseColor(New Button, Drawing.Color.FromArgb(200, 100, 50), 0)
        Assert.True(listFocused)
        Assert.Equal(expected, shown)
    End Sub

    ' The axis extension dialog (PlotHelpers.EditAxisExtension) takes a number typed in a box when
    ' the user moves on to the next box before pressing OK, and hands it back to the chart's settings.
    <Fact>
    Public Sub AxisExtensionDialogTakesANumberTypedBeforeMovingOn()
        Dim dialog As PASS_2010.AxisExtendFrm = My.Forms.AxisExtendFrm
        AddHandler dialog.Shown, Sub() dialog.BeginInvoke(New MethodInvoker(
            Sub()
                dialog.Controls(0).Focus()
                dialog.Controls(0).Text = "5"
                dialog.Controls(1).Focus()
                CType(dialog.Controls(4), Button).PerformClick()
            End Sub))
        Dim meta As Charting2.MetaType
        PlotHelpers.EditAxisExtension(meta, "", 0)
        Assert.Equal(5, meta.ExtendXLeft)
    End Sub

    ' The fill dialog as PlotHelpers.EditFill opens it: a saved fill picked from its style presets
    ' (cell 81, the first saved fill) comes in at its own gradient angle, whatever angle the box
    ' showed before, and OK hands that angle back.
    <Fact>
    Public Sub FillPresetKeepsItsAngle()
        Dim savedPreset As Charting2.FillStructure = AppGlobals.ChartSettings.ExtraFills(1)
        Dim preset As Charting2.FillStructure = CType(AppHelpers.DeepClone(AppGlobals.ChartSettings.Fills(1)), Charting2.FillStructure)
        preset.Angle = 30
        AppGlobals.ChartSettings.ExtraFills(1) = preset
        Dim fill As Charting2.FillStructure = CType(AppHelpers.DeepClone(AppGlobals.ChartSettings.Fills(1)), Charting2.FillStructure)
        Dim dialog As PASS_2010.FillColorFrm = MyServices.Forms.GetFillColorForm()
        AddHandler dialog.Shown, Sub() dialog.BeginInvoke(New MethodInvoker(
            Sub()
                dialog.FirstSpinBox.Value = 90
                PickCell(dialog.StyleDropDownButton, 81)
                dialog.ThirdButton.PerformClick()
            End Sub))
        Try
            PlotHelpers.EditFill(New Controls.SplitButton, fill, 0)
        Finally
            AppGlobals.ChartSettings.ExtraFills(1) = savedPreset
        End Try
        Assert.Equal(30, fill.Angle)
    End Sub

    ' The fill dialog opened on a path gradient of another gradient type than 0, turned (Angle 20)
    ' and off centre, as a fill read from the chart settings comes (no AngleLast): OK without
    ' change hands back the same centre; showing the angle on Load does not turn it, and the angle
    ' stepped up and back turns it from the loaded angle, so back where it was.
    <Fact>
    Public Sub FillDialogOkWithoutChangeKeepsTheGradientCentre()
        Dim fill As Charting2.FillStructure = CType(AppHelpers.DeepClone(AppGlobals.ChartSettings.Fills(1)), Charting2.FillStructure)
        fill.BrushType = 2
        fill.GradientType = 1
        fill.Gradient = CType(AppHelpers.DeepClone(AppGlobals.PrintSettings.PrimaryFormats(3)), Charting2.GradientStructure)
        fill.Center = New Drawing.PointF(30, 60)
        fill.CenterLast = fill.Center
        fill.Angle = 20
        fill.AngleLast = 0
        Dim dialog As PASS_2010.FillColorFrm = MyServices.Forms.GetFillColorForm()
        AddHandler dialog.Shown, Sub() dialog.BeginInvoke(New MethodInvoker(
            Sub()
                dialog.FirstSpinBox.Value += 1
                dialog.FirstSpinBox.Value -= 1
                dialog.ThirdButton.PerformClick()
            End Sub))
        PlotHelpers.EditFill(New Controls.SplitButton, fill, 0)
        Assert.Equal(30, fill.Center.X, 2)
        Assert.Equal(60, fill.Center.Y, 2)
        Assert.Equal(20, fill.Angle)
    End Sub

    ' The fill dialog opened on a solid fill centred at (50, 50) and switched to a path gradient
    ' shows that centre in its centre boxes, so turning the gradient (after the preview timer's
    ' redraw, called here as the timer calls it) turns it about itself and OK hands back (50, 50).
    <Fact>
    Public Sub FillSwitchedToPathGradientTurnsAboutItsCentre()
        Dim fill As Charting2.FillStructure = CType(AppHelpers.DeepClone(AppGlobals.ChartSettings.Fills(1)), Charting2.FillStructure)
        fill.BrushType = 1
        fill.GradientType = 1
        fill.Gradient = CType(AppHelpers.DeepClone(AppGlobals.PrintSettings.PrimaryFormats(3)), Charting2.GradientStructure)
        fill.Center = New Drawing.PointF(50, 50)
        fill.Angle = 0
        Dim dialog As PASS_2010.FillColorFrm = MyServices.Forms.GetFillColorForm()
        Dim redraw = Sub() CallHidden(dialog, "OnPositionValueChanged", dialog.RefreshTimer, EventArgs.Empty)
        AddHandler dialog.Shown, Sub() dialog.BeginInvoke(New MethodInvoker(
            Sub()
                dialog.FirstRadioButton.Checked = True
                redraw()
                dialog.FirstSpinBox.Value = 30
                dialog.ThirdButton.PerformClick()
            End Sub))
        PlotHelpers.EditFill(New Controls.SplitButton, fill, 0)
        Assert.Equal(2, fill.BrushType)
        Assert.Equal(50, fill.Center.X, 2)
        Assert.Equal(50, fill.Center.Y, 2)
    End Sub

    ' The gradient save dialog (SaveGradientFrm, opened from the fill dialog's gradient page) opens with the keyboard on
    ' its grid's selected swatch, where its keys start (Tab from there goes to Add): it opened on Add, so the first Tab stayed.
    <Fact>
    Public Sub GradientSaveDialogOpensWithTheKeysOnItsGrid()
        Using dialog As New PASS_2010.SaveGradientFrm
            dialog._fillStructure = GradientFill({0, 0, 1}, {Drawing.Color.Empty, Drawing.Color.Red, Drawing.Color.Blue})
            Assert.Equal("SavedColor1", FocusedAsShown(dialog))
        End Using
    End Sub

    ' The colour save dialog (SaveColorFrm, the colour chooser's define button) opens with the keyboard on its palette's
    ' selected slot, where its keys start (Tab from there goes to OK): it opened on OK, so the first Tab stayed.
    <Fact>
    Public Sub ColourSaveDialogOpensWithTheKeysOnItsPalette()
        Using dialog As New PASS_2010.SaveColorFrm
            Assert.Equal("SavedColor1", FocusedAsShown(dialog))
        End Using
    End Sub

    ' The palette save dialog (SaveSlicesFrm, the colour chooser's palette button) opens with the keyboard on its first
    ' slice box, where its keys start (Tab from there goes to Save): it opened on Save, so the first Tab stayed.
    <Fact>
    Public Sub PaletteSaveDialogOpensWithTheKeysOnItsSlices()
        Using dialog As New PASS_2010.SaveSlicesFrm
            Assert.Equal("SavedColor1", FocusedAsShown(dialog))
        End Using
    End Sub

    ' The name of the control a dialog shown modally has focused as it shows; the dialog is then closed.
    Private Shared Function FocusedAsShown(ByVal dialog As Windows.Forms.Form) As String
        Dim focused As String = Nothing
        AddHandler dialog.Shown, Sub()
                                     focused = dialog.ActiveControl.Name
                                     dialog.Close()
                                 End Sub
        dialog.ShowDialog()
        Return focused
    End Function

    ' The fill dialog opened on the fill of symbol preset 59 (black shading to white, as the symbol is drawn) shows its
    ' colour bar starting opaque black, not transparent.
    <Fact>
    Public Sub FillDialogShowsTheBlackSymbolPresetOpaque()
        PlotParameterReader.PopulateSymbolTables()
        Dim fill As Charting2.FillStructure = CType(AppHelpers.DeepClone(AppGlobals.ReportSettings.PrimaryFormats(59).Fill), Charting2.FillStructure)
        Dim dialog As PASS_2010.FillColorFrm = MyServices.Forms.GetFillColorForm()
        Dim barStart As Drawing.Color
        AddHandler dialog.Shown, Sub() dialog.BeginInvoke(New MethodInvoker(
            Sub()
                CallHidden(dialog, "OnPositionValueChanged", dialog.RefreshTimer, EventArgs.Empty)
                barStart = CType(dialog.ColorPictureBox.Image, Drawing.Bitmap).GetPixel(3, dialog.ColorPictureBox.Image.Height \ 2)
                dialog.FourthButton.PerformClick()
            End Sub))
        PlotHelpers.EditFill(New Controls.SplitButton, fill, 0)
        Assert.Equal(255, CInt(barStart.A))
        Assert.InRange(CInt(barStart.R), 0, 20)
    End Sub

    ' A stop position typed in the fill dialog and OK clicked before the preview timer's next tick
    ' (80 ms) comes back with the fill.
    <Fact>
    Public Sub FillDialogOkKeepsAPositionTypedBeforeTheTimerTicks()
        Dim fill As Charting2.FillStructure = GradientFill({0, 0, 0.5F, 1}, {Drawing.Color.Empty, Drawing.Color.Red, Drawing.Color.Lime, Drawing.Color.Blue})
        Dim dialog As PASS_2010.FillColorFrm = MyServices.Forms.GetFillColorForm()
        AddHandler dialog.Shown, Sub() dialog.BeginInvoke(New MethodInvoker(
            Sub()
                dialog.RefreshTimer.Stop()
                dialog.SecondSpinBox.Value = 20
                dialog.ThirdButton.PerformClick()
            End Sub))
        PlotHelpers.EditFill(New Controls.SplitButton, fill, 0)
        Assert.Equal(0.2, CDbl(fill.Gradient.Position(1)), 3)
    End Sub

    ' A position typed for stop 2 that moves it past the stop clicked next (0.2 typed 70, the
    ' clicked stop at 0.4) leaves the clicked stop selected, so the position typed after the
    ' click moves it: 50 puts the 0.4 stop at 0.5, not the 0.6 one.
    <Fact>
    Public Sub FillDialogStopClickedAfterATypedPositionMovingPastItIsSelected()
        Dim fill As Charting2.FillStructure = GradientFill({0, 0, 0.2, 0.4, 0.6, 1}, {Drawing.Color.Empty, Drawing.Color.Red, Drawing.Color.Lime, Drawing.Color.Blue, Drawing.Color.Yellow, Drawing.Color.Black})
        Dim dialog As PASS_2010.FillColorFrm = MyServices.Forms.GetFillColorForm()
        AddHandler dialog.Shown, Sub() dialog.BeginInvoke(New MethodInvoker(
            Sub()
                dialog.RefreshTimer.Stop()
                Dim stops = CType(GetHidden(dialog, "_colorButtons"), Controls.ButtonNC())
                CallHidden(dialog, "OnStopGotFocus", stops(2), EventArgs.Empty)
                dialog.SecondSpinBox.Value = 70
                CallHidden(dialog, "OnStopGotFocus", stops(3), EventArgs.Empty)
                dialog.SecondSpinBox.Value = 50
                dialog.ThirdButton.PerformClick()
            End Sub))
        PlotHelpers.EditFill(New Controls.SplitButton, fill, 0)
        Assert.Equal({0.5, 0.6, 0.7}, {Math.Round(fill.Gradient.Position(2), 3), Math.Round(fill.Gradient.Position(3), 3), Math.Round(fill.Gradient.Position(4), 3)})
        Assert.Equal({Drawing.Color.Blue, Drawing.Color.Yellow, Drawing.Color.Lime}, {fill.Gradient.Color(2), fill.Gradient.Color(3), fill.Gradient.Color(4)})
    End Sub

    ' A stop added by a click on the bar between two stops (0.3 between 0.2 and 0.4) is the one the
    ' right arrow key reaches from the stop at 0.2, as it goes from stop to stop by position.
    <Fact>
    Public Sub FillDialogArrowKeyGoesToAStopAddedBetween()
        Dim fill As Charting2.FillStructure = GradientFill({0, 0, 0.2, 0.4, 0.6, 1}, {Drawing.Color.Empty, Drawing.Color.Red, Drawing.Color.Lime, Drawing.Color.Blue, Drawing.Color.Yellow, Drawing.Color.Black})
        Dim dialog As PASS_2010.FillColorFrm = MyServices.Forms.GetFillColorForm()
        Dim reached As Drawing.Color
        AddHandler dialog.Shown, Sub() dialog.BeginInvoke(New MethodInvoker(
            Sub()
                dialog.RefreshTimer.Stop()
                CallHidden(dialog, "OnPositionValueChanged", dialog.RefreshTimer, EventArgs.Empty)
                Dim x As Integer = CInt(0.3 * CSng(GetHidden(dialog, "_barWidth")))
                CallHidden(dialog, "OnPictureMouseDown", dialog.ColorPictureBox, New MouseEventArgs(MouseButtons.Left, 1, x, 10, 0))
                Dim fromStop As Controls.ButtonNC = CType(GetHidden(dialog, "_colorButtons"), Controls.ButtonNC())(2)
                fromStop.Focus()
                fromStop.PreProcessMessage(Message.Create(fromStop.Handle, &H100, New IntPtr(Keys.Right), IntPtr.Zero))
                reached = CType(GetHidden(dialog, "_fill"), Charting2.FillStructure).Gradient.Color(CInt(GetHidden(dialog, "_selectedIndex")))
                dialog.ThirdButton.PerformClick()
            End Sub))
        PlotHelpers.EditFill(New Controls.SplitButton, fill, 0)
        Assert.Equal(0.3, CDbl(fill.Gradient.Position(3)), 3)
        Assert.Equal(fill.Gradient.Color(3), reached)
    End Sub

    ' A stop reached by the right arrow key from another is the one the stop list names.
    <Fact>
    Public Sub FillDialogStopReachedByAnArrowKeyIsListed()
        Dim fill As Charting2.FillStructure = GradientFill({0, 0, 0.3, 0.6, 1}, {Drawing.Color.Empty, Drawing.Color.Red, Drawing.Color.Lime, Drawing.Color.Blue, Drawing.Color.Yellow})
        Dim dialog As PASS_2010.FillColorFrm = MyServices.Forms.GetFillColorForm()
        Dim selected, listed As Integer
        AddHandler dialog.Shown, Sub() dialog.BeginInvoke(New MethodInvoker(
            Sub()
                dialog.RefreshTimer.Stop()
                Dim fromStop As Controls.ButtonNC = CType(GetHidden(dialog, "_colorButtons"), Controls.ButtonNC())(2)
                fromStop.Focus()
                fromStop.PreProcessMessage(Message.Create(fromStop.Handle, &H100, New IntPtr(Keys.Right), IntPtr.Zero))
                selected = CInt(GetHidden(dialog, "_selectedIndex"))
                listed = dialog.FirstComboBox.SelectedIndex + 1
                dialog.ThirdButton.PerformClick()
            End Sub))
        PlotHelpers.EditFill(New Controls.SplitButton, fill, 0)
        Assert.Equal({3, 3}, {selected, listed})
    End Sub

    ' A stop position typed for stop 2 and the Add button clicked (tapped) before the preview timer's next tick: the
    ' position stays with stop 2, and the new stop is added.
    <Fact>
    Public Sub FillDialogStopAddedAfterATypedPositionKeepsIt()
        Dim fill As Charting2.FillStructure = GradientFill({0, 0, 0.3, 0.6, 1}, {Drawing.Color.Empty, Drawing.Color.Red, Drawing.Color.Lime, Drawing.Color.Blue, Drawing.Color.Yellow})
        Dim dialog As PASS_2010.FillColorFrm = MyServices.Forms.GetFillColorForm()
        AddHandler dialog.Shown, Sub() dialog.BeginInvoke(New MethodInvoker(
            Sub()
                dialog.RefreshTimer.Stop()
                CallHidden(dialog, "OnStopGotFocus", CType(GetHidden(dialog, "_colorButtons"), Controls.ButtonNC())(2), EventArgs.Empty)
                dialog.SecondSpinBox.Value = 45
                dialog.FirstButton.PerformClick()
                dialog.ThirdButton.PerformClick()
            End Sub))
        PlotHelpers.EditFill(New Controls.SplitButton, fill, 0)
        Assert.Equal({5, 0.45}, {fill.Gradient.N, Math.Round(fill.Gradient.Position(2), 3)})
    End Sub

    ' The fill dialog opened on a stop placed finer than its position box shows (0.333) and left
    ' by OK after the preview timer's tick, with no change typed, hands back that stop as it came.
    <Fact>
    Public Sub FillDialogTickWithoutChangeKeepsAStopsPosition()
        Dim fill As Charting2.FillStructure = GradientFill({0, 0.333, 1}, {Drawing.Color.Empty, Drawing.Color.Red, Drawing.Color.Blue})
        Dim dialog As PASS_2010.FillColorFrm = MyServices.Forms.GetFillColorForm()
        AddHandler dialog.Shown, Sub() dialog.BeginInvoke(New MethodInvoker(
            Sub()
                dialog.RefreshTimer.Stop()
                CallHidden(dialog, "OnPositionValueChanged", dialog.RefreshTimer, EventArgs.Empty)
                dialog.ThirdButton.PerformClick()
            End Sub))
        PlotHelpers.EditFill(New Controls.SplitButton, fill, 0)
        Assert.Equal(0.333, CDbl(fill.Gradient.Position(1)), 4)
    End Sub

    ' A gradient preset picked in the fill dialog, a stop selected and OK clicked, hands back the
    ' preset's stops as they were (0.2, not 0.200000003 through a Single), so the recent gradients
    ' find it and hold it once; a position typed (30) comes back as 0.3, and the stops left after
    ' a stop is removed as they were.
    <Fact>
    Public Sub FillDialogKeepsStopPositionsAsTheyAre()
        Dim savedLists = {AppHelpers.DeepClone(AppGlobals.PrintSettings.SecondaryFormats), AppHelpers.DeepClone(AppGlobals.PrintSettings.TertiaryFormats)}
        Dim fill As Charting2.FillStructure = GradientFill({0, 0, 1}, {Drawing.Color.Empty, Drawing.Color.Red, Drawing.Color.Blue})
        Dim dialog As PASS_2010.FillColorFrm = MyServices.Forms.GetFillColorForm()
        AddHandler dialog.Shown, Sub() dialog.BeginInvoke(New MethodInvoker(
            Sub()
                dialog.RefreshTimer.Stop()
                PickCell(dialog.ColorDropDownButton, 2)
                CallHidden(dialog, "OnStopGotFocus", CType(GetHidden(dialog, "_colorButtons"), Controls.ButtonNC())(2), EventArgs.Empty)
                dialog.ThirdButton.PerformClick()
            End Sub))
        Try
            PlotHelpers.EditFill(New Controls.SplitButton, fill, 0)
            Assert.Equal({0.2, 0.4}, {fill.Gradient.Position(2), fill.Gradient.Position(3)})
            Assert.False(PlotHelpers.AreGradientsEqual(AppGlobals.PrintSettings.PrimaryFormats(2), AppGlobals.PrintSettings.SecondaryFormats(2)))
            dialog = MyServices.Forms.GetFillColorForm()
            AddHandler dialog.Shown, Sub() dialog.BeginInvoke(New MethodInvoker(
                Sub()
                    dialog.RefreshTimer.Stop()
                    CallHidden(dialog, "OnStopGotFocus", CType(GetHidden(dialog, "_colorButtons"), Controls.ButtonNC())(2), EventArgs.Empty)
                    dialog.SecondSpinBox.Value = 30
                    CallHidden(dialog, "OnStopGotFocus", CType(GetHidden(dialog, "_colorButtons"), Controls.ButtonNC())(4), EventArgs.Empty)
                    dialog.SecondMenuItem.PerformClick()
                    dialog.ThirdButton.PerformClick()
                End Sub))
            PlotHelpers.EditFill(New Controls.SplitButton, fill, 0)
            Assert.Equal({0.3, 0.4, 0.8}, {fill.Gradient.Position(2), fill.Gradient.Position(3), fill.Gradient.Position(4)})
        Finally
            AppGlobals.PrintSettings.SecondaryFormats = savedLists(0)
            AppGlobals.PrintSettings.TertiaryFormats = savedLists(1)
        End Try
    End Sub

    ' The fill dialog's gradient save (SaveGradientFrm) keeps the gradient in the first saved slot,
    ' which the gradient presets show in cell 31 (PlotHelpers' gradient grid: 31 to 50 saved, 51
    ' to 70 recent); picked there after another preset, it comes back as saved.
    <Fact>
    Public Sub SavedGradientComesBackFromItsPresetCell()
        Dim savedLists = {AppHelpers.DeepClone(AppGlobals.PrintSettings.SecondaryFormats), AppHelpers.DeepClone(AppGlobals.PrintSettings.TertiaryFormats)}
        Dim fill As Charting2.FillStructure = CType(AppHelpers.DeepClone(AppGlobals.ChartSettings.Fills(1)), Charting2.FillStructure)
        fill.BrushType = 2
        fill.Gradient = CType(AppHelpers.DeepClone(AppGlobals.PrintSettings.PrimaryFormats(7)), Charting2.GradientStructure)
        Dim dialog As PASS_2010.FillColorFrm = MyServices.Forms.GetFillColorForm()
        Dim pick = Sub(cell As Integer) PickCell(dialog.ColorDropDownButton, cell)
        AddHandler dialog.Shown, Sub() dialog.BeginInvoke(New MethodInvoker(
            Sub()
                Dim saveDialog As PASS_2010.SaveGradientFrm = My.Forms.SaveGradientFrm
                AddHandler saveDialog.Shown, Sub() saveDialog.OKBtn.PerformClick()
                dialog.OkButton.PerformClick()
                pick(2)
                pick(31)
                dialog.ThirdButton.PerformClick()
            End Sub))
        Try
            PlotHelpers.EditFill(New Controls.SplitButton, fill, 0)
            Assert.True(PlotHelpers.AreGradientsEqual(AppGlobals.PrintSettings.PrimaryFormats(7), fill.Gradient))
        Finally
            AppGlobals.PrintSettings.SecondaryFormats = savedLists(0)
            AppGlobals.PrintSettings.TertiaryFormats = savedLists(1)
        End Try
    End Sub

    ' The Delete key on a gradient stop removes it as the Remove button does, keeping two stops: on
    ' a two-stop gradient it removes none (one stop more, and the next Delete stopped the dialog).
    ' A stop removed or the stops spread evenly from a stop's menu leave the focus on the selected stop, as the
    ' Delete key does, so the arrow keys and Delete go on from there.
    <Fact>
    Public Sub StopMenuLeavesTheFocusOnTheSelectedStop()
        Dim focused As New List(Of Boolean)
        For Each item As Func(Of PASS_2010.FillColorFrm, ToolStripMenuItem) In {Function(d As PASS_2010.FillColorFrm) d.SecondMenuItem, Function(d As PASS_2010.FillColorFrm) d.FileMenuItem}
            Dim fill As Charting2.FillStructure = GradientFill({0, 0, 0.3, 0.6, 1}, {Drawing.Color.Empty, Drawing.Color.Red, Drawing.Color.Lime, Drawing.Color.Blue, Drawing.Color.Yellow})
            Dim dialog As PASS_2010.FillColorFrm = MyServices.Forms.GetFillColorForm()
            AddHandler dialog.Shown, Sub() dialog.BeginInvoke(New MethodInvoker(
                Sub()
                    CType(GetHidden(dialog, "_colorButtons"), Controls.ButtonNC())(3).Focus()
                    item(dialog).PerformClick()
                    focused.Add(CType(GetHidden(dialog, "_colorButtons"), Controls.ButtonNC())(CInt(GetHidden(dialog, "_selectedIndex"))).Focused)
                    dialog.ThirdButton.PerformClick()
                End Sub))
            PlotHelpers.EditFill(New Controls.SplitButton, fill, 0)
        Next
        Assert.Equal({True, True}, focused)
    End Sub

    <Fact>
    Public Sub DeleteKeyKeepsTwoGradientStops()
        Dim fill As Charting2.FillStructure = GradientFill({0, 0, 1}, {Drawing.Color.Empty, Drawing.Color.Red, Drawing.Color.Blue})
        Dim dialog As PASS_2010.FillColorFrm = MyServices.Forms.GetFillColorForm()
        AddHandler dialog.Shown, Sub() dialog.BeginInvoke(New MethodInvoker(
            Sub()
                Dim stops = CType(GetHidden(dialog, "_colorButtons"), Controls.ButtonNC())
                CallHidden(dialog, "OnStopKeyUp", stops(2), New KeyEventArgs(Keys.Delete))
                dialog.ThirdButton.PerformClick()
            End Sub))
        PlotHelpers.EditFill(New Controls.SplitButton, fill, 0)
        Assert.Equal(2, fill.Gradient.N)
    End Sub

    ' The fill dialog's Add button puts a stop at the position typed beside it; the stop list then
    ' shows that stop, in its place among the others by position, as a click on the bar does. The
    ' Remove button removes it, and the list shows the stop selected in its place.
    <Fact>
    Public Sub StopListShowsTheStopAddedOrSelectedAfterARemove()
        Dim fill As Charting2.FillStructure = CType(AppHelpers.DeepClone(AppGlobals.ChartSettings.Fills(1)), Charting2.FillStructure)
        fill.BrushType = 2
        fill.Gradient = CType(AppHelpers.DeepClone(AppGlobals.PrintSettings.PrimaryFormats(3)), Charting2.GradientStructure)
        Dim dialog As PASS_2010.FillColorFrm = MyServices.Forms.GetFillColorForm()
        Dim listed, listedAfterRemove As Integer, position As Double
        AddHandler dialog.Shown, Sub() dialog.BeginInvoke(New MethodInvoker(
            Sub()
                ' The stop takes its colour from the bar, which the preview timer draws.
                CallHidden(dialog, "OnPositionValueChanged", dialog.RefreshTimer, EventArgs.Empty)
                dialog.ThirdComboBox.Text = "1"
                dialog.FirstButton.PerformClick()
                Dim edited = CType(GetHidden(dialog, "_fill"), Charting2.FillStructure)
                listed = dialog.FirstComboBox.SelectedIndex + 1
                position = edited.Gradient.Position(listed)
                dialog.SecondButton.PerformClick()
                listedAfterRemove = dialog.FirstComboBox.SelectedIndex + 1
                dialog.FourthButton.PerformClick()
            End Sub))
        PlotHelpers.EditFill(New Controls.SplitButton, fill, 0)
        Assert.Equal(2, listed)
        Assert.Equal(0.01, position, 4)
        Assert.Equal(2, listedAfterRemove)
    End Sub

    ' A right click on a gradient stop, here the focused one while the list shows another, selects it for the
    ' stop menu, and the dialog shows it as a left click does: the list names it, the position box holds its position.
    <Fact>
    Public Sub RightClickedStopIsTheOneTheDialogShows()
        Dim fill As Charting2.FillStructure = GradientFill({0, 0, 0.6, 1}, {Drawing.Color.Empty, Drawing.Color.Red, Drawing.Color.Lime, Drawing.Color.Blue})
        Dim dialog As PASS_2010.FillColorFrm = MyServices.Forms.GetFillColorForm()
        Dim listed As Integer, shown As Decimal
        AddHandler dialog.Shown, Sub() dialog.BeginInvoke(New MethodInvoker(
            Sub()
                Dim stops = CType(GetHidden(dialog, "_colorButtons"), Controls.ButtonNC())
                stops(2).Focus() : dialog.FirstComboBox.SelectedIndex = 2
                CallHidden(dialog, "ButtonMouseUp", stops(2), New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
                listed = dialog.FirstComboBox.SelectedIndex + 1
                shown = dialog.SecondSpinBox.Value
                dialog.ThirdButton.PerformClick()
            End Sub))
        PlotHelpers.EditFill(New Controls.SplitButton, fill, 0)
        Assert.Equal(2, listed)
        Assert.Equal(60D, shown)
    End Sub

    ' A position typed for stop 2 (70, still in the box) and another stop right-clicked next goes to
    ' stop 2, which moves past the right-clicked one, as it does when that stop is clicked.
    <Fact>
    Public Sub RightClickAfterATypedPositionKeepsIt()
        Dim fill As Charting2.FillStructure = GradientFill({0, 0, 0.2, 0.4, 1}, {Drawing.Color.Empty, Drawing.Color.Red, Drawing.Color.Lime, Drawing.Color.Blue, Drawing.Color.Black})
        Dim dialog As PASS_2010.FillColorFrm = MyServices.Forms.GetFillColorForm()
        AddHandler dialog.Shown, Sub() dialog.BeginInvoke(New MethodInvoker(
            Sub()
                dialog.RefreshTimer.Stop()
                Dim stops = CType(GetHidden(dialog, "_colorButtons"), Controls.ButtonNC())
                stops(2).Focus()
                dialog.SecondSpinBox.Focus()
                dialog.SecondSpinBox.Text = "70"
                CallHidden(dialog, "ButtonMouseUp", stops(3), New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
                dialog.ThirdButton.PerformClick()
            End Sub))
        PlotHelpers.EditFill(New Controls.SplitButton, fill, 0)
        Assert.Equal({0.4, 0.7}, {Math.Round(fill.Gradient.Position(2), 3), Math.Round(fill.Gradient.Position(3), 3)})
        Assert.Equal(Drawing.Color.Lime, fill.Gradient.Color(3))
    End Sub

    ' A line added with the scatter-plot or histogram editor's add-line button spans the axes' ranges its preview's
    ' drawing worked out (the drawn record handed to OnPlotCompleted or OnBackgroundWorkCompleted), not 0 to 0.
    <Fact>
    Public Sub ChartEditorsAddedLineSpansTheDrawnAxes()
        Dim editor As New PASS_2010.ScatterPlotFrm1
        Try
            Dim plot As Charting2.ScatterPlotType
            PlotHelpers.ApplyDefaults(plot)
            SetHidden(editor, "_plot", plot)
            MakeScatterEditorReady(editor)
            editor.WindowState = FormWindowState.Minimized
            Dim drawn As Charting2.ScatterPlotType = plot
            drawn.AxisTop.Ref.Minimum = 2 : drawn.AxisTop.Ref.Maximum = 8
            drawn.AxisLeft.Ref.Minimum = 1 : drawn.AxisLeft.Ref.Maximum = 5
            CallHidden(editor, "OnPlotCompleted", editor.Worker, New System.ComponentModel.RunWorkerCompletedEventArgs(drawn, Nothing, False))
            SetHidden(editor, "_busyState", 1)
            CallHidden(editor, "HandleOptionButtonClick", editor.ButtonNcSlot21, EventArgs.Empty)
            plot = GetHidden(editor, "_plot")
            Dim added As Charting2.ActiveLineStructure = plot.Line(plot.NumLines)
            Assert.Equal({"2", "8", "1", "5"}, {added.X1, added.X2, added.Y1, added.Y2})
        Finally
            editor.Dispose()
        End Try
        Dim histogramEditor As New PASS_2010.HistogramFrm
        Try
            Dim histogram As HistogramLayout.HistogramType
            HistogramLayout.ApplyHistogramDefaults(1, histogram)
            SetUpHistogramEditor(histogramEditor, histogram)
            histogramEditor.WindowState = FormWindowState.Minimized
            Dim drawn As HistogramLayout.HistogramType = histogram
            drawn.AxisTop.Ref.Minimum = 2 : drawn.AxisTop.Ref.Maximum = 8
            drawn.AxisLeft.Ref.Minimum = 1 : drawn.AxisLeft.Ref.Maximum = 5
            CallHidden(histogramEditor, "OnBackgroundWorkCompleted", histogramEditor.Worker, New System.ComponentModel.RunWorkerCompletedEventArgs(drawn, Nothing, False))
            SetHidden(histogramEditor, "WorkerState", 1)
            CallHidden(histogramEditor, "OnSettingsButtonClick", histogramEditor.Button33, EventArgs.Empty)
            histogram = GetHidden(histogramEditor, "_histogram")
            Dim added As Charting2.ActiveLineStructure = histogram.Line(histogram.NumLines)
            Assert.Equal({"2", "8", "1", "5"}, {added.X1, added.X2, added.Y1, added.Y2})
        Finally
            histogramEditor.Dispose()
        End Try
    End Sub

    ' The scatter-plot editor's legend ticks for a label's vertical space and own title (group, text, value and symbol
    ' labels, with the title's font and layout buttons), own line width and sample length (text and value labels), own
    ' symbol size (group and symbol labels), own font and layout (their buttons) and entries by group (text labels: the
    ' show-symbols and label-order lists, the combining text), ticked off through their change handler, grey the boxes
    ' the legend reads only while the tick is on, and ticked on again, enable them. A group label's own text, which a fit
    ' line's by-group entries take whatever its custom-label tick, stays enabled with that tick off.
    <Fact>
    Public Sub ScatterEditorLegendLabelBoxesGreyWithTheirTicks()
        Dim editor As New PASS_2010.ScatterPlotFrm1
        Try
            MakeScatterEditorReady(editor)
            Dim plot As Charting2.ScatterPlotType = GetHidden(editor, "_plot")
            ReDim plot.Legend.GroupOrder(1), plot.Legend.GLab(1), plot.Legend.TLab(1), plot.Legend.VLab(1), plot.Legend.SLab(1)
            SetHidden(editor, "_plot", plot)
            SetHidden(editor, "SymbolIndexMap", New Integer(1) {})
            SetHidden(editor, "ExtraSymbolIndexMap", New Integer(1) {})
            Dim ticks() As CheckBox = {editor.CheckBox35, editor.CheckBox4Alt, editor.CheckBox5Alt, editor.CheckBox62, editor.CheckBox7Alt, editor.CheckBox8Alt, editor.CheckBox9Alt, editor.CheckBox24, editor.CheckBox72, editor.CheckBox6Alt, editor.CheckBox2Alt, editor.CheckBox13Alt, editor.CheckBox01, editor.CheckBox05,
                editor.CheckBox26, editor.CheckBox32, editor.CheckBox52, editor.CheckBox43, editor.CheckBox42, editor.CheckBox3Alt, editor.CheckBox27, editor.CheckBox14,
                editor.CheckBox7Alt, editor.CheckBox7Alt, editor.CheckBox8Alt, editor.CheckBox8Alt, editor.CheckBox9Alt, editor.CheckBox9Alt, editor.CheckBox24, editor.CheckBox24, editor.CheckBox34, editor.CheckBox34, editor.CheckBox34}
            Dim boxes() As Control = {editor.SpinBox13, editor.SpinBox24, editor.SpinBox32, editor.SpinBox42, editor.TextBox12, editor.TextBox2, editor.TextBox3, editor.TextBox1, editor.SpinBox23, editor.SpinBox35, editor.SpinBox22, editor.SpinBox1, editor.IntervalSpinBox, editor.SpinBox06,
                editor.ApplyButton2, editor.Button23, editor.Button73, editor.Button64, editor.Button63, editor.Button52, editor.Button25, editor.Button111,
                editor.Button44, editor.Button36, editor.Button65, editor.Button5Alt, editor.Button8Alt, editor.Button7Alt, editor.Button27, editor.Button110, editor.ComboBox06, editor.ComboBox07, editor.TextBox01}
            For Each ticked As Boolean In {False, True}
                For k As Integer = 0 To ticks.Length - 1
                    ticks(k).Checked = ticked
                    CallHidden(editor, "this_CheckedChanged", ticks(k), EventArgs.Empty)
                    Assert.True(ticked = boxes(k).Enabled, boxes(k).Name)
                Next
                For Each box As Control In boxes
                    Assert.True(ticked = box.Enabled, box.Name)
                Next
            Next
            editor.CheckBox15.Checked = False
            CallHidden(editor, "this_CheckedChanged", editor.CheckBox15, EventArgs.Empty)
            Assert.True(editor.TextBoxNcSlot89.Enabled)
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' The scatter-plot editor's set-up shows the group label of the row it selects first in the group-label list: with
    ' the legend order moved so group 2 stands first (the order buttons swap GroupOrder), that row shows group 2's own
    ' font tick and text, not group 1's; and the value label of the value-label list's first row, with the data line
    ' off and a reference line at 6, that line's label's font tick, not the data line's; and for the text-label list's
    ' first row (with the connecting lines on alone, their label's) the panel of its own font tick, not of the regression
    ' label's, as for the symbol-label list's (the second extra symbol's) its own title tick's. The Load passes its log base lists (hidden texts) on a base index they hold and its plot-order list with
    ' the drawing steps' names (gs_*, hidden texts) standing in as their own names; a redraw is marked as running.
    <Fact>
    Public Sub ScatterEditorSetUpShowsTheLabelsOfTheListsFirstRows()
        Dim editor As New PASS_2010.ScatterPlotFrm1
        Try
            Dim plot As Charting2.ScatterPlotType
            PlotHelpers.ApplyDefaults(plot)
            plot.AxisTop.LogBaseId = 0 : plot.AxisLeft.LogBaseId = 0
            plot.Legend.GroupOrder(1) = 2 : plot.Legend.GroupOrder(2) = 1
            plot.Legend.GLab(2).CustomFont = 1 : plot.Legend.GLab(2).TxT.Text = "Arm B"
            plot.Line1Hort.Active = 1 : plot.Line1Hort.Txt = "6" : plot.Legend.NumVLab = 2 : ReDim Preserve plot.Legend.VLab(2)
            plot.Legend.VLab(2).RefLineLabel = StringTable5.GetResourceId(323613) & "6" : plot.Legend.VLab(2).CustomFont = 1
            plot.ConnLine.Active = 1 : plot.Legend.TLab(9).Show = 1 : plot.Legend.TLab(9).CustomFont = 1
            plot.ExtraSymbols.NumRefs = 2 : ReDim Preserve plot.ExtraSymbols.Ref(2) : plot.ExtraSymbols.Ref(2).Active = 1
            ReDim Preserve plot.Legend.SLab(2) : plot.Legend.SLab(2).Show = 1 : plot.Legend.SLab(2).CustomTitle = 1
            SetHidden(editor, "_plot", plot)
            editor._plotInput.SPL.GraphicsInitType = 3
            SetHidden(editor, "_busyState", 1)
            Dim names = GetType(AxisTextDrawing).GetFields().Where(Function(f) f.Name.StartsWith("gs_"))
            For Each name In names : name.SetValue(Nothing, name.Name) : Next
            Try
                CallHidden(editor, "RefreshPlot", editor, EventArgs.Empty)
            Finally
                For Each name In names : name.SetValue(Nothing, Nothing) : Next
            End Try
            Assert.Equal({"Symbol2", "True", "Arm B", "True", "True", "True"}, {CStr(editor.CheckedListBox4.SelectedItem), CStr(editor.CheckBox26.Checked), editor.TextBoxNcSlot89.Text, CStr(editor.CheckBox42.Checked), CStr(editor.Panel9.Enabled), CStr(editor.Panel110.Enabled)})
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' The scatter-plot editor's tick boxes for the second right title, the bottom axis's reference line, the left
    ' axis's labels, the regression line, the running median, the background and interior fills, the legend's frame
    ' and fill and its group labels, ticked off through their change handler as the editor's init binds them to their
    ' panels, disable those parts' own controls only (the regression's options button, the running median's line
    ' button, the fills' transparency boxes and the group labels' colour-source box and shared font and layout buttons
    ' too): the first top title's font and layout buttons and the left axis's
    ' reference-line button and box stay enabled; the two scale lists set to linear grey their axes' log format and base
    ' boxes with the panels ApplyAxisScale enables for a log scale. The bottom reference line's box (CheckBox7) ticked on again sets that setting and
    ' enables its panel (HeaderPanel). The editor's Load stops at hidden texts before it is ready, so the test sets its
    ' ready flag, marks a redraw as running (none starts) and calls the box's change handler as the wired event does.
    <Fact>
    Public Sub ScatterEditorPartTickEnablesOnlyItsOwnButtons()
        Dim editor As New PASS_2010.ScatterPlotFrm1
        Try
            MakeScatterEditorReady(editor)
            For Each box As CheckBox In {editor.LegendCheckBox, editor.CheckBox7, editor.CheckBoxNC5, editor.CheckBoxNc02, editor.CheckBoxNc05, _
                    editor.AutoScaleCheckBox, editor.EnableCheckBox, editor.CheckBoxNC1, editor.CheckBoxNC2, editor.CheckBox04}
                box.Checked = False
                CallHidden(editor, "this_CheckedChanged", box, EventArgs.Empty)
            Next
            For Each scaleList As ComboBox In {editor.ComboBox52, editor.ComboBox76Alt}
                scaleList.Items.AddRange({"1", "2"})
                scaleList.SelectedIndex = 0
                CallHidden(editor, "OnLegendOptionChanged", scaleList, EventArgs.Empty)
            Next
            AssertOnlyTickedOffDisabled({editor.ButtonNc04, editor.PrintButtonAlt, editor.ButtonNC7, editor.ComboBoxNC3}, {editor.ClearButton, editor.ButtonNC8, editor.ComboBoxNC1, editor.button1, editor.button10, _
                    editor.SpinBoxNC2, editor.SpinBoxNC1, editor.SplitButton1Alt, editor.SpinBoxNC3, editor.ComboBox13, editor.Button14Alt, editor.Button35, editor.ComboBox60, editor.ComboBox58, editor.ComboBox84Alt, editor.ComboBox82Alt})
            Assert.False(editor.HeaderPanel.Enabled)
            editor.CheckBox7.Checked = True
            CallHidden(editor, "this_CheckedChanged", editor.CheckBox7, EventArgs.Empty)
            Assert.True(editor.HeaderPanel.Enabled)
            Dim plot As Charting2.ScatterPlotType = GetHidden(editor, "_plot")
            Assert.Equal(1, plot.AxisBottom.Ref.Active)
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' A comment typed in the scatter-plot editor while its preview draws (OnLabelTextChanged starts
    ' the drawing at "H"; the drawing, as DrawScatterPlot does, substitutes the comment's text at
    ' its start and puts it back at its end, here around the second key) keeps the text typed.
    <Fact>
    Public Sub ScatterEditorCommentTypedWhileThePreviewDrawsIsKept()
        Dim editor As New PASS_2010.ScatterPlotFrm1
        Try
            Dim plot As Charting2.ScatterPlotType
            PlotHelpers.ApplyDefaults(plot)
            SetHidden(editor, "_plot", plot)
            MakeScatterEditorReady(editor)
            SetHidden(editor, "_busyState", 0)
            editor._plotInput.SPL.GraphicsInitType = 2
            Dim started As New Threading.ManualResetEvent(False), drawn() As Object = Nothing
            editor.Worker = New System.ComponentModel.BackgroundWorker
            AddHandler editor.Worker.DoWork, Sub(s, e)
                                                 drawn = CType(e.Argument, Object())
                                                 started.Set()
                                             End Sub
            editor.CheckedListBox7.Items.Add("1")
            editor.CheckedListBox7.SelectedIndex = 0
            Dim type = Sub(text As String)
                           editor.TextBoxNcSlot45.Text = text
                           editor.TextBoxNcSlot45.Modified = True
                           CallHidden(editor, "OnLabelTextChanged", editor.TextBoxNcSlot45, EventArgs.Empty)
                       End Sub
            type("H")
            Assert.True(started.WaitOne(10000))
            Dim drawing As Charting2.ScatterPlotType = CType(drawn(0), Charting2.ScatterPlotType)
            PlotHelpers.ApplyLabelSubstitutions(drawing.Labs.Comments(1), editor._plotInput.SPL)
            type("He")
            PlotHelpers.RestoreText(drawing.Labs.Comments(1))
            plot = GetHidden(editor, "_plot")
            Assert.Equal("He", plot.Labs.Comments(1).Text)
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' The scatter-plot editor's plot-size, comment, legend-shift and legend symbol-size boxes
    ' (OnSpinValueChanged, as SetSpinBoxValue binds them) take the default 500 by 500 plot area,
    ' shifts and angles in the text-layout dialog's ranges and symbol sizes above 100 percent as the
    ' symbol dialog's size box does, and hand them to the settings.
    <Fact>
    Public Sub ScatterEditorSizeAndShiftBoxesSetTheirSettings()
        Dim editor As New PASS_2010.ScatterPlotFrm1
        Try
            Dim plot As Charting2.ScatterPlotType
            PlotHelpers.ApplyDefaults(plot)
            SetHidden(editor, "_plot", plot)
            MakeScatterEditorReady(editor)
            Dim boxes As NumericUpDown() = {editor.MaximumSpinBox, editor.TickSpinBox, editor.SpinBoxNcSlot51, editor.SpinBoxNcSlot55, editor.ScaleSpinBox, editor.SpinBox12}
            Dim values As Integer() = {600, 500, -40, -40, -40, 150}
            For i As Integer = 0 To boxes.Length - 1
                boxes(i).Value = values(i)
                CallHidden(editor, "OnSpinValueChanged", boxes(i), EventArgs.Empty)
            Next
            plot = GetHidden(editor, "_plot")
            Assert.Equal(values, {plot.PD.DataWidth, plot.PD.DataHeight, CInt(plot.Labs.Comments(0).Rotation), CInt(plot.Labs.Comments(0).ShiftV), plot.Legend.ShiftH, CInt(plot.Legend.GLab(0).SymbolSize)})
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' The scatter-plot editor: a comment's, a line's or an extra symbol's boxes and button, and then, with a line and an
    ' extra symbol ticked so the value- and symbol-label lists show their labels and the text-label list's first row
    ' standing for the regression's label, a text, value, group or symbol label's text box, size box and ticks grey with
    ' the panels that the item's tick in its list enables (OnLegendItemCheck), and come back with the tick.
    <Fact>
    Public Sub ScatterEditorListItemBoxesGreyWithTheirTick()
        Dim editor As New PASS_2010.ScatterPlotFrm1
        Try
            Dim plot As Charting2.ScatterPlotType
            PlotHelpers.ApplyDefaults(plot)
            SetHidden(editor, "_plot", plot)
            MakeScatterEditorReady(editor)
            Dim tickAndCheck = Sub(lists() As CheckedListBox, boxes() As Control)
                                   For Each ticked As Boolean In {False, True}
                                       Dim change As New ItemCheckEventArgs(0, If(ticked, CheckState.Checked, CheckState.Unchecked), If(ticked, CheckState.Unchecked, CheckState.Checked))
                                       For Each list As CheckedListBox In lists
                                           CallHidden(editor, "OnLegendItemCheck", list, change)
                                       Next
                                       For Each box As Control In boxes
                                           Assert.True(ticked = box.Enabled, box.Name)
                                       Next
                                   Next
                               End Sub
            ' The comment, line and extra-symbol lists, left ticked.
            tickAndCheck({editor.CheckedListBox7, editor.CheckedListBox5, editor.CheckedListBox6},
                {editor.TextBoxNcSlot45, editor.TextBoxNcSlot49, editor.TextBoxNcSlot47, editor.SpinBoxNcSlot51, editor.SpinBoxNcSlot55, editor.SpinBoxNcSlot57, editor.ButtonNcSlot43, editor.TextBoxNcSlot17, editor.TextBoxNcSlot9, editor.TextBoxNcSlot13, editor.TextBoxNcSlot5, editor.SplitButtonSlot19, editor.TextBoxNcSlot73, editor.TextBoxNcSlot69, editor.SplitButtonSlot81})
            ' The text-, value-, group- and symbol-label lists.
            CType(GetHidden(editor, "_indexesA"), Integer())(1) = 1
            tickAndCheck({editor.CheckedListBox1, editor.CheckedListBox3, editor.CheckedListBox4, editor.CheckedListBox2},
                {editor.ComboBox5, editor.CheckBox52, editor.CheckBox43, editor.CheckBox72, editor.CheckBox6Alt, editor.CheckBox34, editor.CheckBox4Alt, editor.CheckBox8Alt, editor.CheckBox25, editor.CheckBox02, editor.CheckBox03, editor.TextBox13, editor.CheckBox42, editor.CheckBox3Alt, editor.CheckBox9Alt, editor.CheckBox2Alt, editor.CheckBox13Alt, editor.CheckBox5Alt,
                editor.TextBoxNcSlot89, editor.IntervalSpinBox, editor.CheckBox26, editor.CheckBox15, editor.CheckBox32, editor.CheckBox7Alt, editor.CheckBox01, editor.CheckBox35,
                editor.TextBox22, editor.SpinBox06, editor.CheckBox27, editor.CheckBox14, editor.CheckBox24, editor.CheckBox05, editor.CheckBox62})
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' The scatter-plot editor's Load (RefreshPlot) files the symbol groups' split buttons by the
    ' number that ends their names (SymbolButtons, 1 to NumSyms) before it stops at hidden texts;
    ' a preset picked on group 5's button (ApplyExtraSymbolImage, as InitSymbolButton binds it)
    ' becomes group 5's symbol and the button's picture. Each button stands whole inside its panel,
    ' where the user can press it.
    <Fact>
    Public Sub ScatterEditorSymbolButtonPresetReachesItsGroup()
        PlotParameterReader.PopulateSymbolTables()
        Dim editor As New PASS_2010.ScatterPlotFrm1
        Try
            Try
                CallHidden(editor, "RefreshPlot", editor, EventArgs.Empty)
            Catch ex As Reflection.TargetInvocationException
            End Try
            MakeScatterEditorReady(editor)
            Dim buttons() As Controls.SplitButton = CType(GetHidden(editor, "SymbolButtons"), Controls.SplitButton())
            Assert.Empty(buttons.Skip(1).Where(Function(b) Not b.Parent.ClientRectangle.Contains(b.Bounds)).Select(Function(b) b.Name))
            Dim button As Controls.SplitButton = buttons(5)
            SelectCell(button, 6)
            CallHidden(editor, "ApplyExtraSymbolImage", button, EventArgs.Empty)
            Dim plot As Charting2.ScatterPlotType = GetHidden(editor, "_plot")
            Assert.Equal(AppGlobals.ReportSettings.PrimaryFormats(7).Fill.SolidColor.ToArgb, plot.Symbols.Group(5).Fill.SolidColor.ToArgb)
            Assert.NotNull(button.Image)
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' The scatter-plot editor's option boxes (this_CheckedChanged, as the init code binds them)
    ' each put their box and panel back in their own fields: after the bottom data-tick box and
    ' the right axis's minor-tick box were used, the right axis's major-tick box still sets its
    ' setting, and the bottom data-bar box still enables its own panel. Selecting a text-label
    ' row (LoadTextLabel) puts the label-text box it refills back in its own field too, so the
    ' group-label colour box (ComboBox13, OnLegendOptionChanged) still sets its setting.
    <Fact>
    Public Sub ScatterEditorOptionControlsKeepTheirOwnSettings()
        Dim editor As New PASS_2010.ScatterPlotFrm1
        Try
            Dim plot As Charting2.ScatterPlotType
            PlotHelpers.ApplyDefaults(plot)
            plot.AxisRight.TickMajor.Active = 1
            SetHidden(editor, "_plot", plot)
            MakeScatterEditorReady(editor)
            Dim use = Sub(box As CheckBox, checked As Boolean)
                          box.Checked = checked
                          CallHidden(editor, "this_CheckedChanged", box, EventArgs.Empty)
                      End Sub
            Dim rightMajorBox As CheckBox = editor.CheckBox16
            Dim barBox As CheckBox = editor.CheckBoxSlot21
            Dim barPanel As Panel = editor.Panel104
            use(editor.CheckBox1Alt, True)
            use(editor.CheckBox1, True)
            use(rightMajorBox, False)
            use(barBox, False)
            CType(GetHidden(editor, "_indexesA"), Integer())(1) = 1
            editor.CheckedListBox1.Items.Add("1")
            editor.CheckedListBox1.SelectedIndex = 0
            For Each box As ComboBox In {editor.ComboBox06, editor.ComboBox07, editor.ComboBox13}
                box.Items.AddRange({"0", "1", "2", "3"})
            Next
            Dim colourBox As ComboBox = editor.ComboBox13
            CallHidden(editor, "LoadTextLabel", editor.CheckedListBox1, EventArgs.Empty)
            colourBox.SelectedIndex = 2
            CallHidden(editor, "OnLegendOptionChanged", colourBox, EventArgs.Empty)
            plot = GetHidden(editor, "_plot")
            Assert.Equal(0, plot.AxisRight.TickMajor.Active)
            Assert.False(barPanel.Enabled)
            Assert.Equal(2, plot.Legend.GLabColorSource)
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' The scatter-plot editor's edit buttons (HandleOptionButtonClick) each put their button back
    ' in its own field: after the right data-tick button was used, the group-title button still
    ' opens its own editor and the data-tick button too (the editors are closed as they open).
    <Fact>
    Public Sub ScatterEditorEditButtonsKeepTheirOwnEditors()
        Dim editor As New PASS_2010.ScatterPlotFrm1
        Try
            Dim plot As Charting2.ScatterPlotType
            PlotHelpers.ApplyDefaults(plot)
            SetHidden(editor, "_plot", plot)
            MakeScatterEditorReady(editor)
            Dim click = Function(button As Button) As Integer
                            CallHidden(editor, "HandleOptionButtonClick", button, EventArgs.Empty)
                            Return CInt(GetHidden(editor, "SelectedSymbolKind"))
                        End Function
            Dim titleButton As Button = editor.Button44
            Dim tickButton As Button = editor.Button45
            ModalForms.CountClosedWhile(Sub()
                                            Assert.Equal(210, click(tickButton))
                                            Assert.Equal(35, click(titleButton))
                                            Assert.Equal(210, click(tickButton))
                                        End Sub)
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' A line style picked from a scatter-plot editor's line button (ApplyLineFormat, the buttons'
    ' ButtonClicked as the init code binds them) restyles the line that button serves: the left
    ' axis button (SplitButton1) takes the picked preset onto the left axis line.
    <Fact>
    Public Sub ScatterEditorLineStylePickReachesItsLine()
        Dim editor As New PASS_2010.ScatterPlotFrm1
        Try
            Dim plot As Charting2.ScatterPlotType
            PlotHelpers.ApplyDefaults(plot)
            SetHidden(editor, "_plot", plot)
            MakeScatterEditorReady(editor)
            PlotParameterReader.DrawLegend()
            Dim preset As Charting2.LineFormatStructure = AppGlobals.ColumnSettings.PrimaryFormats(7)
            SelectCell(editor.SplitButton1, 6)
            CallHidden(editor, "ApplyLineFormat", editor.SplitButton1, EventArgs.Empty)
            plot = GetHidden(editor, "_plot")
            Dim line As Charting2.LineFormatStructure = plot.AxisLeft.Line.Group(plot.AxisLeft.Line.Grp)
            Assert.Equal(preset.Style.Width, line.Style.Width)
            Assert.Equal(preset.Fill.SolidColor.ToArgb, line.Fill.SolidColor.ToArgb)
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' The scatter-plot editor's legend frame button (SplitButton1Alt, whose CustomButtonClicked the
    ' init code binds to ApplyLineFormat2) opens the line-style dialog on the legend frame, and a
    ' width set there reaches the frame, not the background frame.
    <Fact>
    Public Sub ScatterEditorLegendFrameButtonEditsTheFrame()
        Dim editor As PASS_2010.ScatterPlotFrm1 = My.Forms.ScatterPlotFrm1
        Dim dialog As PASS_2010.LineDefaultStyleFrm = My.Forms.LineDefaultStyleFrm
        Try
            Dim plot As Charting2.ScatterPlotType
            PlotHelpers.ApplyDefaults(plot)
            SetHidden(editor, "_plot", plot)
            MakeScatterEditorReady(editor)
            PlotParameterReader.DrawLegend()
            AddHandler dialog.Shown, Sub()
                                         dialog.WidthSpin.Value = 7
                                         dialog.OkButton.PerformClick()
                                     End Sub
            Dim background As Integer = plot.PD.BackgroundFrame.Group(plot.PD.BackgroundFrame.Grp).Style.Width
            CallHidden(editor, "ApplyLineFormat2", editor.SplitButton1Alt, EventArgs.Empty)
            plot = GetHidden(editor, "_plot")
            Assert.Equal(7, plot.Legend.Frame.Group(plot.Legend.Frame.Grp).Style.Width)
            Assert.Equal(background, plot.PD.BackgroundFrame.Group(plot.PD.BackgroundFrame.Grp).Style.Width)
        Finally
            dialog.Dispose()
            editor.Dispose()
        End Try
    End Sub

    ' The scatter-plot editor's symbol estimation dialog (Button132, LineEstimationFrm mode 11) sets every symbol group's
    ' size while it is open; closed with its CANCEL button (the field OkButton) after an earlier OK (the field
    ' CancelButton) had set a size, it gives the groups back the size they had before it opened.
    <Fact>
    Public Sub ScatterEditorSymbolEstimationCancelRestoresTheSymbolsAfterAnEarlierOk()
        Dim editor As PASS_2010.ScatterPlotFrm1 = My.Forms.ScatterPlotFrm1
        Dim timer As New Timer With {.Interval = 50}
        ' Untagged, the boxes show no notes: the notes box is looked up by a hidden name, and focus throws. The dialog is
        ' made inside the editor's handler, so its tags are cleared as Mono's forms list takes it, before its first focus.
        Dim formAdded As Reflection.FieldInfo = GetType(Application).GetField("FormAdded", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        Dim untag As EventHandler = Sub(sender, e)
                                        If TypeOf sender Is PASS_2010.LineEstimationFrm Then
                                            For Each control In Descendants(CType(sender, Form))
                                                control.Tag = Nothing
                                            Next
                                        End If
                                    End Sub
        formAdded.SetValue(Nothing, [Delegate].Combine(CType(formAdded.GetValue(Nothing), [Delegate]), untag))
        Try
            Dim plot As Charting2.ScatterPlotType
            PlotHelpers.ApplyDefaults(plot)
            SetHidden(editor, "_plot", plot)
            MakeScatterEditorReady(editor)
            Dim buttons(100) As Controls.SplitButton
            For k As Integer = 1 To 100
                buttons(k) = New Controls.SplitButton With {.Image = New Drawing.Bitmap(16, 16)}
            Next
            SetHidden(editor, "SymbolButtons", buttons)
            Dim size As Integer = 50
            Dim closeWith As Func(Of PASS_2010.LineEstimationFrm, Button) = Function(d) d.CancelButton
            AddHandler timer.Tick, Sub()
                                       Dim dialog = Application.OpenForms.OfType(Of PASS_2010.LineEstimationFrm)().FirstOrDefault()
                                       If dialog Is Nothing OrElse Not dialog.Visible Then Return
                                       timer.Stop()
                                       dialog.SymbolSizeSpin.Value = size
                                       closeWith(dialog).PerformClick()
                                   End Sub
            timer.Start()
            CallHidden(editor, "HandleOptionButtonClick", editor.Button132, EventArgs.Empty)
            Assert.Equal(50, CType(GetHidden(editor, "_plot"), Charting2.ScatterPlotType).Symbols.Group(2).PcntSize)
            size = 150
            closeWith = Function(d) d.OkButton
            timer.Start()
            CallHidden(editor, "HandleOptionButtonClick", editor.Button132, EventArgs.Empty)
            Assert.Equal(50, CType(GetHidden(editor, "_plot"), Charting2.ScatterPlotType).Symbols.Group(2).PcntSize)
        Finally
            formAdded.SetValue(Nothing, [Delegate].Remove(CType(formAdded.GetValue(Nothing), [Delegate]), untag))
            timer.Dispose()
            editor.Dispose()
        End Try
    End Sub

    ' Gives a chart editor's default instance the default chart of its kind, ready for its handlers, with the legend
    ' laid out as the editor's Load lays it out.
    Private Shared Sub GiveDefaultSettings(ByVal editor As Form, ByVal editorType As Type, ByVal settings As String)
        If editorType Is GetType(PASS_2010.ScatterPlotFrm1) Then
            Dim plot As Charting2.ScatterPlotType
            PlotHelpers.ApplyDefaults(plot)
            SetHidden(editor, settings, plot)
            MakeScatterEditorReady(editor)
        Else
            Dim histogram As HistogramLayout.HistogramType
            HistogramLayout.ApplyHistogramDefaults(1, histogram)
            SetHidden(editor, settings, histogram)
        End If
        PlotParameterReader.DrawLegend()
    End Sub

    ' The chart editors' left-axis major grid button edits the left axis's grid, which the right
    ' axis's grid follows: a line extension changed in the line-style dialog, shown on both grids
    ' while it is open, is gone from both after Cancel and on both after OK.
    <Theory>
    <InlineData(GetType(PASS_2010.ScatterPlotFrm1), "ApplyLineFormat2", "SplitButton6", "_plot")>
    <InlineData(GetType(PASS_2010.HistogramFrm), "ShowSelectedLine", "AxisLeftMinorBtn", "_histogram")>
    Public Sub ChartEditorGridExtensionFollowsTheDialogOnBothAxes(ByVal editorType As Type, ByVal handler As String, ByVal button As String, ByVal settings As String)
        Dim editor As Form = CType(CallByName(My.Forms, editorType.Name, CallType.Get), Form)
        Try
            GiveDefaultSettings(editor, editorType, settings)
            For Each ok As Boolean In {False, True}
                Dim dialog As PASS_2010.LineDefaultStyleFrm = My.Forms.LineDefaultStyleFrm
                AddHandler dialog.Shown, Sub()
                                             dialog.AddStartSpin.Value = 7
                                             If ok Then dialog.OkButton.PerformClick() Else dialog.CancelButton.PerformClick()
                                         End Sub
                CallHidden(editor, handler, editorType.GetProperty(button, HiddenMember).GetValue(editor), EventArgs.Empty)
                Dim chart As Object = GetHidden(editor, settings)
                Dim expected As Double = If(ok, 7, 0)
                Assert.Equal(expected, CDbl(chart.AxisLeft.GridMajor.LineAddEnds.AddToStart))
                Assert.Equal(expected, CDbl(chart.AxisRight.GridMajor.LineAddEnds.AddToStart))
            Next
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' A line extension changed in a chart editor's line-style dialog shows on the part the dialog
    ' was opened for, with that part's own line: the background frame's dialog, opened after the
    ' left axis line's dialog widened the axis line, leaves the frame its width.
    <Theory>
    <InlineData(GetType(PASS_2010.ScatterPlotFrm1), "ApplyLineFormat2", "SplitButton1", "MainSplitButton", "_plot")>
    <InlineData(GetType(PASS_2010.HistogramFrm), "ShowSelectedLine", "AxisLeftBtn", "BorderFrmBtn", "_histogram")>
    Public Sub ChartEditorLineExtensionShowsOnItsOwnPart(ByVal editorType As Type, ByVal handler As String, ByVal axisButton As String, ByVal frameButton As String, ByVal settings As String)
        Dim editor As Form = CType(CallByName(My.Forms, editorType.Name, CallType.Get), Form)
        Try
            GiveDefaultSettings(editor, editorType, settings)
            Dim dialog As PASS_2010.LineDefaultStyleFrm = My.Forms.LineDefaultStyleFrm
            AddHandler dialog.Shown, Sub()
                                         dialog.WidthSpin.Value += 4
                                         dialog.OkButton.PerformClick()
                                     End Sub
            CallHidden(editor, handler, editorType.GetProperty(axisButton, HiddenMember).GetValue(editor), EventArgs.Empty)
            Dim chart As Object = GetHidden(editor, settings)
            Dim width As Double = chart.PD.BackgroundFrame.Group(chart.PD.BackgroundFrame.Grp).Style.Width
            Dim shownWidth, shownStart As Double
            dialog = My.Forms.LineDefaultStyleFrm
            AddHandler dialog.Shown, Sub()
                                         dialog.AddStartSpin.Value = 7
                                         Dim live As Object = GetHidden(editor, settings)
                                         shownWidth = live.PD.BackgroundFrame.Group(live.PD.BackgroundFrame.Grp).Style.Width
                                         shownStart = live.PD.BackgroundFrameAddEnds.AddToStart
                                         dialog.CancelButton.PerformClick()
                                     End Sub
            CallHidden(editor, handler, editorType.GetProperty(frameButton, HiddenMember).GetValue(editor), EventArgs.Empty)
            Assert.Equal(width, shownWidth)
            Assert.Equal(7.0, shownStart)
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' The axis-extension dialog as the chart editors open it (PlotHelpers.EditAxisExtension, edit code 219): it wears
    ' the caption the editor hands it, as the axis scale dialog does; an extension changed in it shows in the editor's
    ' chart while it is open, as the other chart dialogs' changes do, and Cancel takes it back.
    <Theory>
    <InlineData(GetType(PASS_2010.ScatterPlotFrm1), "HandleOptionButtonClick", "ReadButton30", "_plot")>
    <InlineData(GetType(PASS_2010.HistogramFrm), "OnSettingsButtonClick", "get_Button5", "_histogram")>
    Public Sub AxisExtensionShowsWhileItsDialogIsOpen(ByVal editorType As Type, ByVal handler As String, ByVal button As String, ByVal settings As String)
        Dim editor As Form = CType(CallByName(My.Forms, editorType.Name, CallType.Get), Form)
        Try
            GiveDefaultSettings(editor, editorType, settings)
            If TypeOf editor Is PASS_2010.HistogramFrm Then SetUpHistogramEditor(editor, GetHidden(editor, settings))
            Dim start As Integer = GetHidden(editor, settings).Meta.ExtendXLeft
            Dim shown As Integer
            Dim caption As String = Nothing
            Dim dialog As PASS_2010.AxisExtendFrm = My.Forms.AxisExtendFrm
            AddHandler dialog.Shown, Sub()
                                         caption = dialog.Text
                                         dialog.Controls.OfType(Of Controls.SpinBoxNC)().First().Value += 9
                                         shown = GetHidden(editor, settings).Meta.ExtendXLeft
                                         dialog.CancelButton.PerformClick()
                                     End Sub
            CallHidden(editor, handler, CallHidden(editor, button), EventArgs.Empty)
            Assert.Equal(StringTable5.GetResourceId(65609), caption)
            Assert.Equal(start + 9, shown)
            Assert.Equal(start, CInt(GetHidden(editor, settings).Meta.ExtendXLeft))
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' The histogram editor's horizontal axis button opens the tick dialog (ShowHistogramDialog),
    ' whose preview shows a bin label skip in the histogram while it is open; closed by its close
    ' box, the dialog leaves the histogram's skip as it was.
    <Fact>
    Public Sub HistogramTickDialogClosedKeepsTheBinLabelSkip()
        Dim editor As PASS_2010.HistogramFrm = My.Forms.HistogramFrm
        Dim dialog As PASS_2010.TicksHistoFrm = My.Forms.TicksHistoFrm
        Try
            Dim histogram As HistogramLayout.HistogramType
            HistogramLayout.ApplyHistogramDefaults(1, histogram)
            ' The unit lists hold one item (hidden texts split at a hidden separator), so their indexes stay 0.
            histogram.AxisTop.Ref.MajorUnitType = 0 : histogram.AxisTop.Ref.MajorUnitIn = 0
            SetUpHistogramEditor(editor, histogram)
            Dim shown As Integer
            AddHandler dialog.Shown, Sub()
                                         dialog.Radio_BndSkipCount.Checked = True
                                         dialog.Spin_BndSkip.Value = 3
                                         shown = CType(GetHidden(editor, "_histogram"), HistogramLayout.HistogramType).HP.BinBndSkipCount
                                         dialog.Close()
                                     End Sub
            CallHidden(editor, "OnSettingsButtonClick", editor.Button142Get, EventArgs.Empty)
            histogram = GetHidden(editor, "_histogram")
            Assert.Equal(3, shown)
            Assert.Equal(0, histogram.HP.BinBndSkipCount)
        Finally
            dialog.Dispose()
            editor.Dispose()
        End Try
    End Sub

    ' The histogram editor greys its horizontal-axis minor button (the one that opens the tick
    ' dialog) while no top or bottom minor tick or grid is on, and enables it when one is ticked.
    <Fact>
    Public Sub HistogramMinorAxisButtonFollowsTheMinorTicks()
        Dim editor As PASS_2010.HistogramFrm = My.Forms.HistogramFrm
        Try
            Dim histogram As HistogramLayout.HistogramType
            HistogramLayout.ApplyHistogramDefaults(1, histogram)
            histogram.AxisTop.Ref.MajorUnitType = 0 : histogram.AxisTop.Ref.MajorUnitIn = 0
            SetUpHistogramEditor(editor, histogram)
            Assert.False(editor.Button11Get.Enabled)
            editor.AxisBottom_TickMinor_ShowCheck.Checked = True
            Assert.True(editor.Button11Get.Enabled)
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' A reference point typed in the histogram's tick dialog under an interval between points is
    ' left out once Auto is picked, as the dialog disables its box: the bottom axis kept stretching
    ' the data box to it (data 1 to 5, point 20: 20 for 5.5).
    <Fact>
    Public Sub HistogramTickDialogAutoLeavesOutAReferencePoint()
        Dim editor As PASS_2010.HistogramFrm = My.Forms.HistogramFrm
        Dim dialog As PASS_2010.TicksHistoFrm = My.Forms.TicksHistoFrm
        Try
            Dim histogram As HistogramLayout.HistogramType, plotIn As Charting2.ScatterPlotInType
            PlotParameterReader.ApplyDefaultStyles()
            HistogramLayout.ApplyHistogramDefaults(1, histogram)
            histogram.AxisTop.Ref.MajorUnitType = 0 : histogram.AxisTop.Ref.MajorUnitIn = 0
            SetUpHistogramEditor(editor, histogram)
            AddHandler dialog.Shown, Sub()
                                         dialog.Radio_MajorInterval.Checked = True
                                         dialog.TextBox_MaxRefPt.Text = "20" : dialog.TextBox_MaxRefPt.Modified = True
                                         CallHidden(dialog, "TextChangedHandler", dialog.TextBox_MaxRefPt, EventArgs.Empty)
                                         dialog.Radio_AutoUsingRange.Checked = True
                                         dialog.OkBtn.PerformClick()
                                     End Sub
            CallHidden(editor, "OnSettingsButtonClick", editor.Button142Get, EventArgs.Empty)
            histogram = GetHidden(editor, "_histogram")
            plotIn.SPL.NumGroups = 1 : plotIn.SPL.NumRows = 5 : plotIn.SPL.GroupName = {"", "a"}
            plotIn.SPL.MetaFileName = IO.Path.Combine(folder, "histogram.emf")
            ReDim plotIn.XYData(5)
            For k As Integer = 1 To 5
                plotIn.XYData(k).X = CStr(k) : plotIn.XYData(k).Group = 1
            Next
            HistogramLayout.RenderHistogram(plotIn, histogram, New System.ComponentModel.BackgroundWorker)
            Assert.Equal(5.5, histogram.Meta.XMax)
        Finally
            dialog.Dispose()
            editor.Dispose()
        End Try
    End Sub

    ' The axis scale dialog (PlotHelpers.EditAxisScale, the chart editors' left/right and the scatter
    ' plot's top/bottom axis buttons) closed by its OK access key, Alt+O, which clicks OK without
    ' moving the focus, takes the interval typed in its box as a mouse click on OK does: 2 over 10.
    <Fact>
    Public Sub AxisScaleDialogOkKeyTakesTheTypedInterval()
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        plot.AxisLeft.Ref.MajorUnitIn = 10
        Dim dialog As PASS_2010.TicksScaleNumberFrm = My.Forms.TicksScaleNumberFrm
        ' Untagged, the boxes show no notes: the notes box is looked up by a hidden name, and focus throws.
        For Each control In Descendants(dialog)
            control.Tag = Nothing
        Next
        AddHandler dialog.Shown, Sub() dialog.BeginInvoke(New MethodInvoker(
            Sub()
                dialog.MajorIntervalRadio.Checked = True
                dialog.MajorIntervalCombo.Focus()
                dialog.MajorIntervalCombo.Text = "2"
                dialog.OkButton.PerformClick()
            End Sub))
        PlotHelpers.EditAxisScale(plot.AxisLeft, plot.AxisRight, 1, 1, "", 0)
        Assert.Equal(2.0, plot.AxisLeft.Ref.MajorUnitIn)
    End Sub

    ' A fill picked from the histogram editor's background, frequency-polygon or legend fill button
    ' (OnSeriesSelected, the buttons' ButtonClicked as the init code binds them) becomes that part's
    ' fill in the histogram settings.
    <Fact>
    Public Sub HistogramEditorFillPickReachesItsPart()
        Dim editor As New PASS_2010.HistogramFrm
        Try
            Dim histogram As HistogramLayout.HistogramType
            HistogramLayout.ApplyHistogramDefaults(1, histogram)
            SetHidden(editor, "_histogram", histogram)
            Dim preset As Integer = AppGlobals.ChartSettings.Fills(5).SolidColor.ToArgb
            For Each button As Controls.SplitButton In {editor.SplitButton13Get, editor.SplitButton1Get, editor.SplitButton42Get}
                SelectCell(button, 4)
                CallHidden(editor, "OnSeriesSelected", button, EventArgs.Empty)
            Next
            histogram = GetHidden(editor, "_histogram")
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
        Dim editor As New PASS_2010.HistogramFrm
        Try
            Dim histogram As HistogramLayout.HistogramType
            HistogramLayout.ApplyHistogramDefaults(1, histogram)
            Dim bottomTitle As Controls.ComboBoxNC = editor.ComboBox33
            SetUpHistogramEditor(editor, histogram)
            bottomTitle.Text = "Second bottom title"
            CallHidden(editor, "ComboBoxSelectionChanged", bottomTitle, EventArgs.Empty)
            histogram = GetHidden(editor, "_histogram")
            Assert.Equal("Second bottom title", histogram.Labs.TitleBottom2.Text)
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' The histogram editor's OK button (OnAcceptClick) sets ApplyChanges, which tells its caller to take the
    ' edited chart, and its Cancel button (OnCancelClick) clears it.
    <Fact>
    Public Sub HistogramEditorAppliesTheChangesOnOkOnly()
        For Each ok As Boolean In {True, False}
            Dim editor As New PASS_2010.HistogramFrm
            Try
                Dim histogram As HistogramLayout.HistogramType
                HistogramLayout.ApplyHistogramDefaults(1, histogram)
                SetUpHistogramEditor(editor, histogram)
                editor.ApplyChanges = Not ok
                Click(If(ok, editor.Btn_OK, editor.Btn_Cancel))
                Assert.Equal(ok, editor.ApplyChanges)
            Finally
                editor.Dispose()
            End Try
        Next
    End Sub

    ' An axis-limit box of the histogram editor (its X minimum's, ComboBoxSelectionChanged) and of the
    ' scatter-plot editor (its four, OnSettingChanged) holding "-", as when a negative number is begun, keeps its
    ' limit; "-5" then sets it.
    <Fact>
    Public Sub ChartEditorLimitBoxKeepsItsLimitUntilANumberIsTyped()
        Dim histogramEditor As New PASS_2010.HistogramFrm
        Try
            Dim histogram As HistogramLayout.HistogramType
            HistogramLayout.ApplyHistogramDefaults(1, histogram)
            histogram.Ex.XMin = 2
            SetUpHistogramEditor(histogramEditor, histogram)
            For Each text As String In {"-", "-5"}
                histogramEditor.ComboBox18.Text = text
                CallHidden(histogramEditor, "ComboBoxSelectionChanged", histogramEditor.ComboBox18, EventArgs.Empty)
                histogram = GetHidden(histogramEditor, "_histogram")
                Assert.Equal(If(text = "-", 2.0, -5.0), histogram.Ex.XMin)
            Next
        Finally
            histogramEditor.Dispose()
        End Try
        Dim scatterEditor As New PASS_2010.ScatterPlotFrm1
        Try
            Dim plot As Charting2.ScatterPlotType
            PlotHelpers.ApplyDefaults(plot)
            plot.Ex.XMin = 1 : plot.Ex.XMax = 2 : plot.Ex.YMin = 3 : plot.Ex.YMax = 4
            SetHidden(scatterEditor, "_plot", plot)
            MakeScatterEditorReady(scatterEditor)
            For Each box As ComboBox In {scatterEditor.ColorComboBox, scatterEditor.SeriesComboBox2, scatterEditor.StyleComboBox, scatterEditor.FontComboBox}
                box.Text = "-"
                CallHidden(scatterEditor, "OnSettingChanged", box, EventArgs.Empty)
            Next
            scatterEditor.FontComboBox.Text = "-5"
            CallHidden(scatterEditor, "OnSettingChanged", scatterEditor.FontComboBox, EventArgs.Empty)
            plot = GetHidden(scatterEditor, "_plot")
            Assert.Equal({1.0, 2.0, 3.0, -5.0}, {plot.Ex.XMin, plot.Ex.XMax, plot.Ex.YMin, plot.Ex.YMax})
        Finally
            scatterEditor.Dispose()
        End Try
    End Sub

    ' The text-format dialog as the chart editors open it on a title (PlotHelpers.EditTextLine): its preview shows the
    ' title's text with its ampersand, as the chart draws it, not as a mnemonic (which hid it).
    <Fact>
    Public Sub TextFormatPreviewShowsTheTitlesAmpersand()
        Dim title As Charting2.TextLineStructure
        PlotParameterReader.ParseTextLine("", title)
        title.Text = "Sales & Costs"
        Dim dialog As PASS_2010.TextFormatFrm = My.Forms.TextFormatFrm
        Dim shown, plain As Integer
        AddHandler dialog.Shown, Sub() dialog.BeginInvoke(New MethodInvoker(
            Sub()
                shown = dialog.PreviewLabel.PreferredWidth
                plain = New Label With {.UseMnemonic = False, .Font = dialog.PreviewLabel.Font, .Text = title.Text}.PreferredWidth
                dialog.CancelButton.PerformClick()
            End Sub))
        PlotHelpers.EditTextLine(New Button, title, "Title", 0)
        Assert.Equal(plain, shown)
    End Sub

    ' The text-format dialog (PlotHelpers.EditTextLine) and the shape dialog (PlotHelpers.EditShape) list the installed
    ' font families each once and in order, as the framework's collection gives them: Mono's lists a family once for
    ' each of its fontconfig patterns (DejaVu Sans three times), in fontconfig's order.
    <Fact>
    Public Sub FontListsShowEachFamilyOnceInOrder()
        Dim title As Charting2.TextLineStructure
        PlotParameterReader.ParseTextLine("", title)
        Dim lists As New List(Of String())
        Dim textDialog As PASS_2010.TextFormatFrm = My.Forms.TextFormatFrm
        AddHandler textDialog.Shown, Sub()
                                         lists.Add(textDialog.FontComboBox.Items.Cast(Of String)().ToArray())
                                         textDialog.CancelButton.PerformClick()
                                     End Sub
        PlotHelpers.EditTextLine(New Button, title, "Title", 0)
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        Dim shapeDialog As PASS_2010.ShapeFrm = My.Forms.ShapeFrm
        AddHandler shapeDialog.Shown, Sub()
                                          For Each box As ComboBox In {shapeDialog.ShapeComboBox, shapeDialog.ColorComboBox, shapeDialog.StyleComboBox}
                                              lists.Add(box.Items.Cast(Of String)().ToArray())
                                          Next
                                          shapeDialog.Btn_Cancel.PerformClick()
                                      End Sub
        PlotHelpers.EditShape(New Button, plot.Symbols.Group(1).Shape, "", 16)
        Dim families() As String = New Drawing.Text.InstalledFontCollection().Families.Select(Function(f) f.Name).Distinct().OrderBy(Function(n) n).ToArray()
        Assert.Equal(4, lists.Count)
        For Each names As String() In lists
            Assert.Equal(families, names)
        Next
    End Sub

    ' The text-format dialog as the chart editors open it (PlotHelpers.EditTextLine): a colour picked from its palette
    ' grid colours the title on OK and leads the recent colours, and the start reads them so (RenderHelpers.InitColorTables);
    ' only the colour chooser's OK wrote them, so the pick was gone at the next start.
    <Fact>
    Public Sub PaletteColourPickIsInTheRecentColoursAtTheNextStart()
        Dim title As Charting2.TextLineStructure
        PlotParameterReader.ParseTextLine("", title)
        Dim dialog As PASS_2010.TextFormatFrm = My.Forms.TextFormatFrm
        AddHandler dialog.Shown, Sub() dialog.BeginInvoke(New MethodInvoker(
            Sub()
                PickCell(dialog.ColorButton, 11)
                dialog.OkButton.PerformClick()
            End Sub))
        PlotHelpers.EditTextLine(New Button, title, "Title", 0)
        Assert.Equal(AppGlobals.GridSettings.ArgbColors(11), title.Color)
        RenderHelpers.InitColorTables()
        Assert.Equal(AppGlobals.GridSettings.ArgbColors(11), AppGlobals.GridSettings.SecondaryFormats(1))
    End Sub

    ' The text-format dialog's custom colour button opens the colour chooser (PlotHelpers.ChooseColor); left by Cancel,
    ' the recent colours stay as they were (the dialog put the title's colour first in them all the same).
    <Fact>
    Public Sub TextColourChooserCancelLeavesTheRecentColours()
        Dim title As Charting2.TextLineStructure
        PlotParameterReader.ParseTextLine("", title)
        title.Color = Drawing.Color.Blue.ToArgb
        Dim before() As Integer = CType(AppGlobals.GridSettings.SecondaryFormats.Clone(), Integer())
        Dim dialog As PASS_2010.TextFormatFrm = My.Forms.TextFormatFrm
        AddHandler dialog.Shown, Sub() dialog.BeginInvoke(New MethodInvoker(
            Sub()
                Using closer As New Timer With {.Interval = 300}
                    AddHandler closer.Tick, Sub()
                                                closer.Stop()
                                                Application.OpenForms.OfType(Of PASS_2010.ColorChooserFrm)().First().CancelButton.PerformClick()
                                            End Sub
                    closer.Start()
                    GetType(Controls.PopupGridButton).GetMethod("OnCustomPicked", HiddenMember).Invoke(dialog.ColorButton, Nothing)
                End Using
                dialog.CancelButton.PerformClick()
            End Sub))
        PlotHelpers.EditTextLine(New Button, title, "Title", 0)
        Assert.Equal(before, AppGlobals.GridSettings.SecondaryFormats)
    End Sub

    ' The histogram editor set up as its Load does: a part's tick box enables that part's own controls and no other
    ' part's (SetPanelEnabled on the part's panel): the first top title's font and layout buttons, the left axis's
    ' major tick button, the first horizontal line's and the histogram's line buttons, the first horizontal line's
    ' positions box, the left axis's label box and the interior fill's button and transparency stay enabled while the
    ' second right title, the bottom axis's minor ticks, the second horizontal line, the normal curve's line, the density
    ' trace's fill, the background fill and the legend's fill are ticked off, and those parts' own controls are disabled;
    ' those parts ticked on again enable them.
    <Fact>
    Public Sub HistogramEditorPartTickEnablesOnlyItsOwnButtons()
        Dim editor As New PASS_2010.HistogramFrm
        Try
            Dim histogram As HistogramLayout.HistogramType
            HistogramLayout.ApplyHistogramDefaults(1, histogram)
            SetUpHistogramEditor(editor, histogram)
            Dim pairs As CheckBox()() = {New CheckBox() {editor.TitleTop1Check, editor.TitleRight2Check},
                    New CheckBox() {editor.AxisLeft_TickMajor_ShowCheck, editor.AxisBottom_TickMinor_ShowCheck},
                    New CheckBox() {editor.Line1HortCheck, editor.Line2HortCheck},
                    New CheckBox() {editor.HistoActiveLineCheck, editor.NormalActiveLineCheck},
                    New CheckBox() {editor.AxisLeft_Label_ActiveCheck, editor.DensityActiveFillCheck},
                    New CheckBox() {editor.ShowInteriorFillCheck, editor.ShowBackgroundFillCheck},
                    New CheckBox() {editor.Legend_ShowFrameCheck, editor.Legend_ShowFillCheck}}
            For Each pair As CheckBox() In pairs
                pair(0).Checked = False
                pair(0).Checked = True
                pair(1).Checked = True
                pair(1).Checked = False
            Next
            Dim off() As Control = {editor.NcButton1, editor.Button122, editor.Line2HortBtn, editor.NormalBtn, editor.SpinBox2, editor.SplitButton13Get, editor.SpinBoxSlot4, editor.SpinBoxNC46, editor.ComboBox13}
            AssertOnlyTickedOffDisabled({editor.Button4Get, editor.Button32, editor.ButtonTen, editor.Line1HortBtn, editor.DrawLineFrameBtn, editor.ComboBox4, editor.SplitButtonSlot1, editor.SpinBoxSlot3, editor.ComboBox27}, off)
            For Each pair As CheckBox() In pairs
                pair(1).Checked = True
            Next
            AssertOnlyTickedOffDisabled(off, {})
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' The histogram editor set up as its Load does: the legend's shared line width boxes (TLab(0).Width, VLab(0).Width),
    ' which the legend reads only for width source 1, grey with the panel their width-source list enables (source 0
    ' disables it) and come back with another source.
    <Fact>
    Public Sub HistogramEditorSharedLegendWidthGreysWithItsSource()
        Dim editor As New PASS_2010.HistogramFrm
        Try
            Dim histogram As HistogramLayout.HistogramType
            HistogramLayout.ApplyHistogramDefaults(1, histogram)
            SetUpHistogramEditor(editor, histogram)
            Assert.False(editor.SpinBox42.Enabled)
            Assert.False(editor.SpinBox4.Enabled)
            editor.ComboBox43.SelectedIndex = 1
            editor.ComboBox2Get.SelectedIndex = 1
            Assert.True(editor.SpinBox42.Enabled)
            Assert.True(editor.SpinBox4.Enabled)
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' The histogram editor set up as its Load does: the legend's boxes for a text or value label's vertical space, own
    ' line width, own sample length and own title, its buttons for their own font and layout and for the title's, and a
    ' text label's by-group lists and combining text, which the legend reads only while their tick is on (off by
    ' default), grey with the panels the ticks enable.
    <Fact>
    Public Sub HistogramEditorLegendLabelBoxesGreyWithTheirTicks()
        Dim editor As New PASS_2010.HistogramFrm
        Try
            Dim histogram As HistogramLayout.HistogramType
            HistogramLayout.ApplyHistogramDefaults(1, histogram)
            SetUpHistogramEditor(editor, histogram)
            ' A value label to edit: line 1 ticked in the line list, its label ticked in the value-label list; the bars' text label ticked.
            editor.CheckedList1Get.SetItemChecked(0, True)
            editor.CheckedListBox12.SetItemChecked(0, True)
            editor.CheckedListBox1.SetItemChecked(0, True)
            Dim ticks() As CheckBox = {editor.Legend_Labels_T_LabelsShowVertSpaceCheck, editor.Legend_Labels_V_LabelsShowVertSpaceCheck, editor.Legend_Labels_T_LabelsCustomWidthCheck, editor.Legend_Labels_T_LabelsCustomLengthCheck, editor.Legend_Labels_V_LabelsCustomWidthCheck, editor.Legend_Labels_V_LabelsCustomLengthCheck, editor.Legend_Labels_T_LabelsCustomTitleCheck, editor.Legend_Labels_V_LabelsCustomTitleCheck,
                editor.Legend_Labels_T_LabelsCustomFontCheck, editor.Legend_Labels_T_LabelsCustomCheck, editor.Legend_Labels_V_LabelsCustomFontCheck, editor.Legend_Labels_V_LabelsCustomCheck,
                editor.Legend_Labels_T_LabelsCustomTitleCheck, editor.Legend_Labels_T_LabelsCustomTitleCheck, editor.Legend_Labels_V_LabelsCustomTitleCheck, editor.Legend_Labels_V_LabelsCustomTitleCheck,
                editor.Legend_Labels_T_LabelsShowByGroupsCheck, editor.Legend_Labels_T_LabelsShowByGroupsCheck, editor.Legend_Labels_T_LabelsShowByGroupsCheck}
            Dim boxes() As Control = {editor.SpinBox14, editor.SpinBox1Get, editor.SpinBox33, editor.SpinBox27, editor.SpinBox32, editor.SpinBox24, editor.TextBox2, editor.TextBox1, editor.Button45, editor.Button35, editor.Button62, editor.Button52,
                editor.Button27, editor.Button1Get, editor.Button42, editor.Button3Get, editor.ComboBox16, editor.ComboBox25, editor.TextBox13}
            For Each ticked As Boolean In {False, True}
                For k As Integer = 0 To ticks.Length - 1
                    ticks(k).Checked = ticked
                    Assert.True(ticked = boxes(k).Enabled, boxes(k).Name)
                Next
            Next
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' The histogram editor set up as its Load does: a comment's or a line's boxes and button (the default comment and line
    ' are off), and then, with the line ticked so the value-label list shows its label, the label's text box and ticks grey
    ' with the panel that the item's tick in its list enables, and come back with the tick; the bars' text label's likewise.
    <Fact>
    Public Sub HistogramEditorCommentAndLineBoxesGreyWithTheirListTick()
        Dim editor As New PASS_2010.HistogramFrm
        Try
            Dim histogram As HistogramLayout.HistogramType
            HistogramLayout.ApplyHistogramDefaults(1, histogram)
            SetUpHistogramEditor(editor, histogram)
            Dim tickAndCheck = Sub(lists() As CheckedListBox, boxes() As Control)
                                   For Each ticked As Boolean In {False, True}
                                       For Each list As CheckedListBox In lists
                                           list.SetItemChecked(0, Not ticked)
                                           list.SetItemChecked(0, ticked)
                                       Next
                                       For Each box As Control In boxes
                                           Assert.True(ticked = box.Enabled, box.Name)
                                       Next
                                   Next
                               End Sub
            ' The comment and line lists, left ticked.
            tickAndCheck({editor.CheckedList2, editor.CheckedList1Get}, {editor.TextBoxSlot2, editor.TextBox5, editor.TextBoxSlot1, editor.SpinBoxSlot2, editor.SpinBox13, editor.SpinBoxSlot1, editor.ButtonSlot1, editor.TextBox4, editor.TextBox3, editor.TextBox22, editor.TextBox14, editor.LineSeriesBtn})
            ' The value-label list.
            tickAndCheck({editor.CheckedListBox12}, {editor.TextBox25, editor.Legend_Labels_V_LabelsCustomFontCheck, editor.Legend_Labels_V_LabelsCustomCheck, editor.Legend_Labels_V_LabelsCustomTitleCheck, editor.Legend_Labels_V_LabelsCustomWidthCheck, editor.Legend_Labels_V_LabelsCustomLengthCheck, editor.Legend_Labels_V_LabelsNewColumnCheck, editor.Legend_Labels_V_LabelsShowVertSpaceCheck})
            ' The text-label list (the bars' label).
            tickAndCheck({editor.CheckedListBox1}, {editor.ComboBox36, editor.Legend_Labels_T_LabelsCustomFontCheck, editor.Legend_Labels_T_LabelsCustomCheck, editor.Legend_Labels_T_LabelsCustomTitleCheck, editor.Legend_Labels_T_LabelsCustomWidthCheck, editor.Legend_Labels_T_LabelsCustomLengthCheck, editor.Legend_Labels_T_LabelsNewColumnCheck, editor.Legend_Labels_T_LabelsShowVertSpaceCheck, editor.Legend_Labels_T_LabelsShowByGroupsCheck})
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' The histogram editor set up as its Load does: the bin count and its range boxes serve only bins by count, the
    ' interval start, bin unit type and width only bins by width, and they grey with the panels the bin type enables for them.
    <Fact>
    Public Sub HistogramEditorBinBoxesGreyWithTheirBinType()
        Dim editor As New PASS_2010.HistogramFrm
        Try
            Dim histogram As HistogramLayout.HistogramType
            HistogramLayout.ApplyHistogramDefaults(1, histogram)
            SetUpHistogramEditor(editor, histogram)
            editor.RadioButton2.Checked = True
            Assert.False(editor.SpinBox62.Enabled)
            Assert.True(editor.TextBox32.Enabled)
            editor.RadioButton3.Checked = True
            Assert.False(editor.ComboBox23.Enabled OrElse editor.ComboBox14.Enabled)
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' The histogram editor set up as its Load does: its legend label list offers the density trace shaded without its
    ' line and the bars without their outline, as the legend draws an entry (a fill swatch) for a part with a line or a
    ' fill; it listed only parts with a line, so neither label could be shown, nor hidden once shown.
    <Fact>
    Public Sub HistogramEditorListsTheLegendLabelOfAPartDrawnFilledOnly()
        Dim editor As New PASS_2010.HistogramFrm
        Try
            Dim histogram As HistogramLayout.HistogramType
            HistogramLayout.ApplyHistogramDefaults(1, histogram)
            SetUpHistogramEditor(editor, histogram)
            editor.DensityActiveFillCheck.Checked = True
            editor.HistoActiveLineCheck.Checked = False
            Assert.Equal(2, editor.CheckedListBox1.Items.Count)
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' The histogram editor set up as its Load does: a decimals choice in the bottom axis's
    ' reference-line box (ComboBox1A, which SetUpHistogramControls joins to LegendComboChanged)
    ' becomes that axis's reference decimals, as the other three axes' boxes set theirs.
    <Fact>
    Public Sub HistogramEditorBottomReferenceDecimalsReachItsAxis()
        Dim editor As New PASS_2010.HistogramFrm
        Try
            Dim histogram As HistogramLayout.HistogramType
            HistogramLayout.ApplyHistogramDefaults(1, histogram)
            histogram.AxisBottom.Ref.DecimalsIn = 0
            SetUpHistogramEditor(editor, histogram)
            editor.ComboBox1A.Items.AddRange({"1", "2", "3"})
            editor.ComboBox1A.SelectedIndex = 2
            histogram = GetHidden(editor, "_histogram")
            Assert.Equal(2, histogram.AxisBottom.Ref.DecimalsIn)
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' The histogram editor set up as its Load does; the first-title button (its text dialog closed)
    ' and the legend-entry move button are pressed, then the order list's move-up button still
    ' moves the selected row of the order list up in the histogram's order.
    <Fact>
    Public Sub HistogramEditorOrderMoveAfterOtherButtonsReachesTheOrder()
        Dim editor As New PASS_2010.HistogramFrm
        Try
            Dim histogram As HistogramLayout.HistogramType
            HistogramLayout.ApplyHistogramDefaults(1, histogram)
            SetUpHistogramEditor(editor, histogram)
            Dim click = Sub(button As Button) CallHidden(editor, "OnSettingsButtonClick", button, EventArgs.Empty)
            Dim orderList As ListBox = editor.ListBox1, moveUp As Button = editor.Button44
            ModalForms.CountClosedWhile(Sub() click(editor.Button4Get))
            click(editor.Button02)
            histogram = GetHidden(editor, "_histogram")
            Dim expected = CType(histogram.Order.Clone(), Integer())
            expected(2) = histogram.Order(3)
            expected(3) = histogram.Order(2)
            orderList.SelectedIndex = 3
            click(moveUp)
            histogram = GetHidden(editor, "_histogram")
            Assert.Equal(expected, histogram.Order)
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' The histogram editor set up for grouped data (group type 100) as its Load does: checking the
    ' fill-colour-source box sets the histogram's fill colour source.
    <Fact>
    Public Sub HistogramEditorFillColourSourceBoxReachesItsSetting()
        Dim editor As New PASS_2010.HistogramFrm
        Try
            Dim histogram As HistogramLayout.HistogramType
            HistogramLayout.ApplyHistogramDefaults(1, histogram)
            histogram.GroupType = 100
            histogram.HP.HistoType = 0
            histogram.HP.FillColorSource = 0
            SetUpHistogramEditor(editor, histogram)
            editor.OptionCheckBox4.Checked = True
            histogram = GetHidden(editor, "_histogram")
            Assert.Equal(1, histogram.HP.FillColorSource)
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' The chart the histogram editor draws (LoadPictureBox puts the chart file's picture in
    ' PictureBox52) shows in the editor's chart pane, beside its option pages, where nothing covers it.
    ' (Its split view is shown without the editor's Load, in a window of its size.)
    <Fact>
    Public Sub HistogramEditorShowsItsChartBesideTheOptions()
        Dim chartFile As String = IO.Path.Combine(folder, "chart.png")
        Using picture As New Drawing.Bitmap(40, 30)
            picture.Save(chartFile, Drawing.Imaging.ImageFormat.Png)
        End Using
        Dim seriesCount As Integer = AppGlobals.SeriesCount
        Using editor As New PASS_2010.HistogramFrm, host As New Form With {.ClientSize = editor.ClientSize}
            Try
                AppGlobals.SeriesCount = 0
                host.Controls.Add(editor.MainSplitter)
                host.Show()
                editor.ChartData.SPL.MetaFileName = chartFile
                CallHidden(editor, "LoadPictureBox")
                Dim chart As Control = editor.PictureBox52
                Dim middle As Drawing.Point = chart.PointToScreen(New Drawing.Point(chart.Width \ 2, chart.Height \ 2))
                Dim atMiddle As Control = host
                Do
                    Dim inner As Control = atMiddle.GetChildAtPoint(atMiddle.PointToClient(middle))
                    If inner Is Nothing Then Exit Do
                    atMiddle = inner
                Loop
                Assert.Same(chart, atMiddle)
            Finally
                AppGlobals.SeriesCount = seriesCount
            End Try
        End Using
    End Sub

    ' A comment typed in the histogram editor while its preview draws (OnFieldTextChanged starts the
    ' drawing at "H"; the drawing, as RenderHistogram does, substitutes the comment's text at its
    ' start and puts it back at its end, here around the second key) keeps the text typed.
    <Fact>
    Public Sub HistogramEditorCommentTypedWhileThePreviewDrawsIsKept()
        Dim editor As New PASS_2010.HistogramFrm
        Try
            Dim histogram As HistogramLayout.HistogramType
            HistogramLayout.ApplyHistogramDefaults(1, histogram)
            SetUpHistogramEditor(editor, histogram)
            SetHidden(editor, "WorkerState", 0)
            editor.ChartData.SPL.GraphicsInitType = 2
            Dim started As New Threading.ManualResetEvent(False), drawn() As Object = Nothing
            editor.Worker = New System.ComponentModel.BackgroundWorker
            AddHandler editor.Worker.DoWork, Sub(s, e)
                                                 drawn = CType(e.Argument, Object())
                                                 started.Set()
                                             End Sub
            If editor.CheckedList2.Items.Count = 0 Then editor.CheckedList2.Items.Add("1")
            editor.CheckedList2.SelectedIndex = 0
            Dim type = Sub(text As String)
                           editor.TextBoxSlot2.Text = text
                           editor.TextBoxSlot2.Modified = True
                           CallHidden(editor, "OnFieldTextChanged", editor.TextBoxSlot2, EventArgs.Empty)
                       End Sub
            type("H")
            Assert.True(started.WaitOne(10000))
            Dim drawing As HistogramLayout.HistogramType = CType(drawn(0), HistogramLayout.HistogramType)
            PlotHelpers.ApplyLabelSubstitutions(drawing.Labs.Comments(1), editor.ChartData.SPL)
            type("He")
            PlotHelpers.RestoreText(drawing.Labs.Comments(1))
            histogram = GetHidden(editor, "_histogram")
            Assert.Equal("He", histogram.Labs.Comments(1).Text)
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' The histogram editor set up as its Load does, which selects the first row of the line list:
    ' a start X typed for the line goes to that line, and when the controls are loaded again (as
    ' a reset or an opened settings file does) the frequency-polygon fill button shows the new fill.
    <Fact>
    Public Sub HistogramEditorLineListSelectsItsLine()
        Dim editor As New PASS_2010.HistogramFrm
        Try
            Dim histogram As HistogramLayout.HistogramType
            HistogramLayout.ApplyHistogramDefaults(1, histogram)
            SetUpHistogramEditor(editor, histogram)
            editor.TextBox4.Text = "0.25"
            editor.TextBox4.Modified = True
            CallHidden(editor, "OnFieldTextChanged", editor.TextBox4, EventArgs.Empty)
            histogram = GetHidden(editor, "_histogram")
            Assert.Equal("0.25", histogram.Line(1).X1)
            histogram.FreqPoly.Fill = AppHelpers.DeepClone(AppGlobals.ChartSettings.Fills(5))
            SetHidden(editor, "_histogram", histogram)
            CallHidden(editor, "SetUpHistogramControls")
            Dim swatch = CType(editor.SplitButton111.Image, Drawing.Bitmap)
            Assert.Equal(AppGlobals.ChartSettings.Fills(5).SolidColor.ToArgb, swatch.GetPixel(swatch.Width \ 2, swatch.Height \ 2).ToArgb)
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' The histogram editor set up on saved settings as its Load does: the bars' fill transparency
    ' box shows the saved transparency, and a change in it reaches the settings.
    <Fact>
    Public Sub HistogramEditorFillTransparencyBoxShowsItsSetting()
        Dim editor As New PASS_2010.HistogramFrm
        Try
            Dim histogram As HistogramLayout.HistogramType
            HistogramLayout.ApplyHistogramDefaults(1, histogram)
            histogram.HP.Histo.FillTransparency = 70
            SetUpHistogramEditor(editor, histogram)
            Assert.Equal(70D, editor.SpinBox1.Value)
            editor.SpinBox1.Value = 40
            histogram = GetHidden(editor, "_histogram")
            Assert.Equal(40, histogram.HP.Histo.FillTransparency)
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' The histogram editor set up on settings at the edges of their ranges, as its Load does: the
    ' default 500 by 500 plot area, a comment turned and shifted left and a legend shifted down (as
    ' the text-layout dialog allows), and a density trace of 200 points (as its options dialog
    ' allows) show as they are, not clipped to 0..100.
    <Fact>
    Public Sub HistogramEditorShowsSettingsBeyondAHundred()
        Dim editor As New PASS_2010.HistogramFrm
        Try
            Dim histogram As HistogramLayout.HistogramType
            HistogramLayout.ApplyHistogramDefaults(1, histogram)
            histogram.Labs.Comments(1).Rotation = -45
            histogram.Labs.Comments(1).ShiftH = -30
            histogram.Legend.ShiftV = -20
            histogram.DTraceLine.NumCalcs = 200
            SetUpHistogramEditor(editor, histogram)
            Assert.Equal({500D, 500D, -45D, -30D, -20D, 200D}, {editor.SpinBox2Get.Value, editor.SpinBox16.Value, editor.SpinBoxSlot2.Value, editor.SpinBoxSlot1.Value, editor.SpinBox01.Value, editor.SpinBox3Get.Value})
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' The histogram editor set up as its Load does: its bin-count box stepped down from 1 keeps one
    ' bin; a count of 0 left every value outside the bins and stopped bin-edge labels.
    <Fact>
    Public Sub HistogramBinCountStaysAtOneOrMore()
        Dim editor As New PASS_2010.HistogramFrm
        Try
            Dim histogram As HistogramLayout.HistogramType
            HistogramLayout.ApplyHistogramDefaults(1, histogram)
            histogram.HP.BinType = 1 : histogram.HP.BinCountIn = 1
            SetUpHistogramEditor(editor, histogram)
            editor.SpinBox62.DownButton()
            Assert.Equal(1, CType(GetHidden(editor, "_histogram"), HistogramLayout.HistogramType).HP.BinCountIn)
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' The histogram editor set up as its Load does, which selects the first row of the horizontal
    ' and vertical legend label lists: a label's new-column box changes the label selected there,
    ' the one the other label controls edit and show.
    <Fact>
    Public Sub HistogramEditorLabelCheckBoxesReachTheSelectedLabel()
        Dim editor As New PASS_2010.HistogramFrm
        Try
            Dim histogram As HistogramLayout.HistogramType
            HistogramLayout.ApplyHistogramDefaults(1, histogram)
            histogram.Line(1).Active = 1
            SetUpHistogramEditor(editor, histogram)
            editor.Legend_Labels_T_LabelsNewColumnCheck.Checked = True
            editor.Legend_Labels_V_LabelsNewColumnCheck.Checked = True
            histogram = GetHidden(editor, "_histogram")
            Dim horizontal = CType(GetHidden(editor, "_tLabIndexes"), Integer())(editor.CheckedListBox1.SelectedIndex + 1)
            Dim vertical = CType(GetHidden(editor, "_verticalLabelIndexes"), Integer())(editor.CheckedListBox12.SelectedIndex + 1)
            Assert.Equal(1, histogram.Legend.TLab(horizontal).NewColumn)
            Assert.Equal(1, histogram.Legend.VLab(vertical).NewColumn)
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' The histogram editor set up on saved settings as its Load does: the legend's line-label boxes show the label
    ' its line-label list selects, here a horizontal reference line's (VLab(2)) as an earlier editor left it, not the
    ' first data line's (VLab(1)), which the list doesn't hold. (A position of 6 holds no digit of the hidden
    ' separators the positions are split at.)
    <Fact>
    Public Sub HistogramEditorLineLabelBoxesShowTheSelectedLabel()
        Dim histogram As HistogramLayout.HistogramType
        HistogramLayout.ApplyHistogramDefaults(1, histogram)
        histogram.Line1Hort.Active = 1
        histogram.Line1Hort.Txt = "6"
        Dim editor As New PASS_2010.HistogramFrm
        Try
            SetUpHistogramEditor(editor, histogram)
            editor.Legend_Labels_V_LabelsNewColumnCheck.Checked = True
            editor.SpinBox32.Value = 7
            histogram = GetHidden(editor, "_histogram")
        Finally
            editor.Dispose()
        End Try
        editor = New PASS_2010.HistogramFrm
        Try
            SetUpHistogramEditor(editor, histogram)
            Assert.Equal(2, CType(GetHidden(editor, "_verticalLabelIndexes"), Integer())(editor.CheckedListBox12.SelectedIndex + 1))
            Assert.True(editor.Legend_Labels_V_LabelsNewColumnCheck.Checked)
            Assert.Equal(7D, editor.SpinBox32.Value)
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' The histogram editor set up on settings whose first listed text label (density trace, bars off) and line label
    ' (a reference line) have their own widths, which label 1 has not: the width boxes are open under their ticks.
    <Fact>
    Public Sub HistogramEditorSelectedLabelsWidthBoxesOpenUnderTheirTicks()
        Dim histogram As HistogramLayout.HistogramType
        HistogramLayout.ApplyHistogramDefaults(1, histogram)
        histogram.Line1Hort.Active = 1
        histogram.Line1Hort.Txt = "6"
        Dim editor As New PASS_2010.HistogramFrm
        Try
            SetUpHistogramEditor(editor, histogram)
            histogram = GetHidden(editor, "_histogram")
        Finally
            editor.Dispose()
        End Try
        histogram.HP.Histo.ActiveFill = 0 : histogram.HP.Histo.ActiveLine = 0 : histogram.DTraceLine.ActiveLine = 1
        histogram.Legend.TLab(2).CustomWidth = 1
        histogram.Legend.TLab(2).Show = 1
        histogram.Legend.VLab(2).CustomWidth = 1
        histogram.Legend.VLab(2).Show = 1
        editor = New PASS_2010.HistogramFrm
        Try
            SetUpHistogramEditor(editor, histogram)
            Assert.True(editor.Legend_Labels_T_LabelsCustomWidthCheck.Checked AndAlso editor.SpinBox33.Enabled)
            Assert.True(editor.Legend_Labels_V_LabelsCustomWidthCheck.Checked AndAlso editor.SpinBox32.Enabled)
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' The histogram editor set up as its Load does, which selects the first row of the line list:
    ' the line's style button (LineSeriesBtn, bound to OnSelectedIndexChanged for a picked preset
    ' and to ShowSelectedLine for its dialog) restyles that line, Line(1).
    <Fact>
    Public Sub HistogramEditorLineButtonStylesTheSelectedLine()
        Dim editor As PASS_2010.HistogramFrm = My.Forms.HistogramFrm
        Try
            Dim histogram As HistogramLayout.HistogramType
            HistogramLayout.ApplyHistogramDefaults(1, histogram)
            SetUpHistogramEditor(editor, histogram)
            PlotParameterReader.DrawLegend()
            Dim preset As Charting2.LineFormatStructure = AppGlobals.ColumnSettings.PrimaryFormats(7)
            SelectCell(editor.LineSeriesBtn, 6)
            CallHidden(editor, "OnSelectedIndexChanged", editor.LineSeriesBtn, EventArgs.Empty)
            histogram = GetHidden(editor, "_histogram")
            Dim line As Charting2.LineFormatStructure = histogram.Line(1).Line.Group(histogram.Line(1).Line.Grp)
            Assert.Equal(preset.Fill.SolidColor.ToArgb, line.Fill.SolidColor.ToArgb)
            Dim dialog As PASS_2010.LineDefaultStyleFrm = My.Forms.LineDefaultStyleFrm
            AddHandler dialog.Shown, Sub()
                                         dialog.WidthSpin.Value = 7
                                         dialog.OkButton.PerformClick()
                                     End Sub
            CallHidden(editor, "ShowSelectedLine", editor.LineSeriesBtn, EventArgs.Empty)
            histogram = GetHidden(editor, "_histogram")
            Assert.Equal(7, histogram.Line(1).Line.Group(histogram.Line(1).Line.Grp).Style.Width)
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' A chart editor's side buttons take the keyboard in turn: only the selected one stands in the
    ' tab order, as the selection handler hands the tab stop on, so Tab leaves the column and Up and
    ' Down (which act only while the selected button has focus) move the selection; so at the start
    ' (the init code's first selection) and after another button is chosen.
    <Theory>
    <InlineData(GetType(PASS_2010.HistogramFrm), "WireUpButtons", "SelectButton", "NcPanel1")>
    <InlineData(GetType(PASS_2010.ScatterPlotFrm1), "WireButtonEvents", "OnButtonMouseDown", "NcPanel")>
    Public Sub ChartEditorTabsOnlyToTheSelectedSideButton(ByVal editorType As Type, ByVal init As String, ByVal selectionHandler As String, ByVal column As String)
        Dim editor As Form = CType(Activator.CreateInstance(editorType), Form)
        Try
            CallHidden(editor, init)
            Dim sideButtons = CType(editorType.GetProperty(column, HiddenMember).GetValue(editor), Control).Controls.OfType(Of Controls.ButtonOrange)().ToList()
            Dim tabStops As Func(Of String) = Function() String.Join(",", sideButtons.Where(Function(b) b.TabStop).Select(Function(b) b.Name))
            Dim first As Controls.ButtonOrange = sideButtons.Single(Function(b) b.IsSelected)
            Assert.Equal(first.Name, tabStops())
            Dim other As Controls.ButtonOrange = sideButtons.First(Function(b) b IsNot first)
            CallHidden(editor, selectionHandler, other, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            Assert.Equal(other.Name, tabStops())
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' A chart editor placed as its Load places it (PlaceFormOnScreen: 957 wide by default, no stored
    ' size), and narrowed to the least width the code keeps (618), shows the buttons of its foot strip
    ' (OK, Cancel, the PDF and help pair; the histogram editor's pair in its help panel, not at the foot of a
    ' page) whole in the strip.
    <Theory>
    <InlineData(GetType(PASS_2010.HistogramFrm), 770, "ButtonPdf", "ButtonHelp")>
    <InlineData(GetType(PASS_2010.ScatterPlotFrm1), 790, "Btn_PDF", "Btn_Help")>
    Public Sub ChartEditorFootButtonsStayInsideTheWindow(ByVal editorType As Type, ByVal height As Integer, ByVal pdfButton As String, ByVal helpButton As String)
        Using editor As Form = CType(Activator.CreateInstance(editorType), Form)
            Dim strip As Control = editor.Controls("Panel_Buttons")
            Dim pair = {pdfButton, helpButton}.Select(Function(name) editor.Controls.Find(name, True).First())
            Dim cut As Func(Of String) = Function() String.Join(",", strip.Controls.Cast(Of Control)().Concat(pair).Where(Function(b) Not strip.Contains(b) OrElse Not b.Parent.ClientRectangle.Contains(b.Bounds)).Select(Function(b) b.Name))
            ScreenLayoutHelper.PlaceFormOnScreen(editor, 957, height, 618, height, "")
            Assert.Equal("", cut())
            editor.Width = ScreenLayoutHelper.ScaleX(618)
            Assert.Equal("", cut())
        End Using
    End Sub

    ' The histogram editor's Load on a scaled screen (as the start scales at 96 DPI: 1.03 * 96 / 120)
    ' scales its help and PDF buttons' icons and sets the largest-unique-values box just right of its
    ' label (SpinBox53 beside Label52, which the bin-type options enable together), where no other
    ' control of the page covers it; its first selected side button (_btnOrange1, which the Load's WireUpButtons
    ' hands on to side button 5 and deselects) is a placeholder that stands on no page: a button captioned with its
    ' own name, doing nothing, stood at the foot of TabPanel_13. (The chart is not drawn.)
    <Fact>
    Public Sub ScaledHistogramEditorLoadsWithItsUniqueValuesBoxBesideItsLabelAndItsPlaceholderOnNoPage()
        AppGlobals.AnalysisData.ScaleFactorX = 0.824
        AppGlobals.AnalysisData.ScaleFactorY = 0.824
        AppGlobals.AnalysisData.ScalingActive = True
        Try
            Using editor As New PASS_2010.HistogramFrm
                Dim placeholder As Control = CType(GetHidden(editor, "_btnOrange1"), Control)
                SetHidden(editor, "WorkerState", 1)
                CallHidden(editor, "HandleFormLoad", editor, EventArgs.Empty)
                Dim box As Control = editor.SpinBox53, label As Control = editor.Label52Get
                Assert.Same(label.Parent, box.Parent)
                Assert.Empty(box.Parent.Controls.Cast(Of Control)().Where(Function(c) c IsNot box AndAlso c.Bounds.IntersectsWith(box.Bounds)).Select(Function(c) c.Name))
                Assert.NotSame(placeholder, GetHidden(editor, "_btnOrange1"))
                Assert.Null(placeholder.Parent)
            End Using
        Finally
            AppGlobals.AnalysisData.ScalingActive = False
            AppGlobals.AnalysisData.ScaleFactorX = 1
            AppGlobals.AnalysisData.ScaleFactorY = 1
        End Try
    End Sub

    ' The scatter editor's Load on a scaled screen (RefreshPlot, as the start scales at 96 DPI) resizes the icons of
    ' its two orange layout buttons (CancelButton, ResetButton) before it turns on redrawing and starts drawing the
    ' preview; a button without an icon made ResizeImage throw and the Load stop there. (Here the Load stops earlier,
    ' at hidden texts, so its two lines are taken as it runs them.)
    <Fact>
    Public Sub ScaledScatterEditorResizesItsLayoutButtonsIcons()
        AppGlobals.AnalysisData.ScaleFactorX = 0.824
        AppGlobals.AnalysisData.ScaleFactorY = 0.824
        AppGlobals.AnalysisData.ScalingActive = True
        Try
            Using editor As New PASS_2010.ScatterPlotFrm1
                For Each button As Controls.ButtonOrange In {editor.CancelButton, editor.ResetButton}
                    Assert.Equal(13, ScreenLayoutHelper.ResizeImage(button.Image, 1, True).Width)
                Next
            End Using
        Finally
            AppGlobals.AnalysisData.ScalingActive = False
            AppGlobals.AnalysisData.ScaleFactorX = 1
            AppGlobals.AnalysisData.ScaleFactorY = 1
        End Try
    End Sub

    ' A chart editor's closing (its FormClosing handler) closes the chart display it opened
    ' (AxisTextDrawing.ShowMetaDisplay), whose picture file it then deletes, and keeps the
    ' display setting that the display's own closing clears.
    <Theory>
    <InlineData(GetType(PASS_2010.HistogramFrm), "HandleClosing")>
    <InlineData(GetType(PASS_2010.ScatterPlotFrm1), "ExportAndClose")>
    Public Sub ChartDisplayClosesWithItsEditor(ByVal editorType As Type, ByVal closingHandler As String)
        Dim picture As String = IO.Path.Combine(folder, "chart.png")
        Using image As New Drawing.Bitmap(40, 30)
            image.Save(picture, Drawing.Imaging.ImageFormat.Png)
        End Using
        Dim chart As Charting2.SpInParmsType
        chart.MetaFileName = picture
        AppGlobals.SeriesCount = 1
        AxisTextDrawing.ShowMetaDisplay(chart)
        Dim display As PASS_2010.MetaDisplayFrm = My.Forms.MetaDisplayFrm
        Dim editor As Form = CType(Activator.CreateInstance(editorType), Form)
        Try
            Assert.True(display.Visible)
            CallHidden(editor, closingHandler, editor, New FormClosingEventArgs(CloseReason.UserClosing, False))
            Assert.False(display.Visible)
            Assert.Equal(1, AppGlobals.SeriesCount)
        Finally
            display.Close()
            editor.Dispose()
        End Try
    End Sub

    ' The chart editors' Save buttons (Btn_Save, which their designer code joins to SaveHistogramToFile
    ' and SaveDataFile) write the editor's settings, wrapped, to the file named in the save dialog.
    <Fact>
    Public Sub ChartEditorSaveButtonsWriteTheSettings()
        Dim histogramEditor As New PASS_2010.HistogramFrm, scatterEditor As New PASS_2010.ScatterPlotFrm1
        Try
            Dim histogram As HistogramLayout.HistogramType
            HistogramLayout.ApplyHistogramDefaults(1, histogram)
            SetHidden(histogramEditor, "_histogram", histogram)
            Dim plot As Charting2.ScatterPlotType
            PlotHelpers.ApplyDefaults(plot)
            SetHidden(scatterEditor, "_plot", plot)
            Assert.Equal(TextCodec.Wrap(HistogramLayout.BuildDescription(histogram)), SaveThrough(histogramEditor.Btn_Save))
            Assert.Equal(TextCodec.Wrap(PlotParameterReader.DescribeScatterPlot(plot)), SaveThrough(scatterEditor.Btn_Save))
        Finally
            histogramEditor.Dispose()
            scatterEditor.Dispose()
        End Try
    End Sub

    ' The chart editors' Open buttons (Btn_Open, joined to OpenDataFile and OnOpenFileClicked): the
    ' scatter editor's shows the open dialog (closed here); the histogram editor's stops at its
    ' file filter, hidden text 65758 without "|", which the dialog refuses.
    <Fact>
    Public Sub ChartEditorOpenButtonsReachTheOpenDialog()
        Dim histogramEditor As New PASS_2010.HistogramFrm, scatterEditor As New PASS_2010.ScatterPlotFrm1
        AppGlobals.UserName = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "chart-open-" & Guid.NewGuid().ToString("N"))).FullName
        Try
            Assert.Equal(1, ModalForms.CountClosedWhile(Sub() Click(scatterEditor.Btn_Open)))
            Dim refused = Assert.Throws(Of Reflection.TargetInvocationException)(Sub() Click(histogramEditor.Btn_Open))
            Assert.IsType(Of ArgumentException)(refused.InnerException)
        Finally
            histogramEditor.Dispose()
            scatterEditor.Dispose()
            IO.Directory.Delete(AppGlobals.UserName, True)
        End Try
    End Sub

    ' The scatter editor's Open (OpenDataFile) of the file its Save wrote stops with the overflow of the
    ' records written at hidden separators; Save over that file afterwards, its overwrite question
    ' answered OK, writes the editor's settings there (the file Open read isn't held open).
    <Fact>
    Public Sub ScatterEditorSavesOverTheFileItsOpenStoppedOn()
        Dim editor As New PASS_2010.ScatterPlotFrm1
        Dim file As String = IO.Path.Combine(folder, "settings.txt")
        AppGlobals.UserName = folder
        Try
            Dim plot As Charting2.ScatterPlotType
            PlotHelpers.ApplyDefaults(plot)
            SetHidden(editor, "_plot", plot)
            ClickNamingFile(editor.Btn_Save, file)
            Assert.ThrowsAny(Of Exception)(Sub() ClickNamingFile(editor.Btn_Open, file))
            ClickNamingFile(editor.Btn_Save, file)
            Assert.Equal(TextCodec.Wrap(PlotParameterReader.DescribeScatterPlot(GetHidden(editor, "_plot"))), IO.File.ReadAllText(file))
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' Clicks a button while a timer names file in the file dialog it shows and answers OK to a question.
    Private Shared Sub ClickNamingFile(ByVal button As Control, ByVal file As String)
        Using namer As New Timer With {.Interval = 200}
            AddHandler namer.Tick, Sub()
                                       For Each dialog In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToList()
                                           Dim answer = Descendants(dialog).OfType(Of Button).FirstOrDefault(Function(b) b.Text = "OK")
                                           Dim nameBox = Descendants(dialog).OfType(Of ComboBox).FirstOrDefault(Function(box) box.Focused)
                                           If nameBox IsNot Nothing AndAlso nameBox.Text <> file Then
                                               nameBox.Text = file
                                               answer = CType(dialog.AcceptButton, Button)
                                           ElseIf nameBox IsNot Nothing OrElse answer Is Nothing Then
                                               Continue For
                                           End If
                                           dialog.BeginInvoke(New MethodInvoker(AddressOf answer.PerformClick))
                                           Exit For
                                       Next
                                   End Sub
            namer.Start()
            Click(button)
        End Using
    End Sub

    ' A chart editor's drawing (DrawScatterPlot) records the chart into the file the editor names
    ' (PlotMath.NextUniqueName: <InputPath>\TXFiles\<name>), where its preview and Close look for it.
    <Fact>
    Public Sub ChartIsRecordedIntoTheFileTheEditorNames()
        Dim savedInput As String = AppGlobals.InputPath
        AppGlobals.InputPath = IO.Path.Combine(folder, "work")
        IO.Directory.CreateDirectory(IO.Path.Combine(AppGlobals.InputPath, "TXFiles"))
        Try
            Dim plotIn As Charting2.ScatterPlotInType, plot As Charting2.ScatterPlotType
            PlotHelpers.ApplyDefaults(plot)
            plotIn.SPL.MetaFileName = PlotMath.NextUniqueName("Chart")
            ReDim plotIn.XYData(1)
            plotIn.XYData(1).X = "2" : plotIn.XYData(1).Y = "8" : plotIn.XYData(1).Group = 1
            AxisTextDrawing.DrawScatterPlot(plotIn, plot, New System.ComponentModel.BackgroundWorker)
            Assert.True(IO.File.Exists(plotIn.SPL.MetaFileName))
        Finally
            AppGlobals.InputPath = savedInput
        End Try
    End Sub

    ' A chart editor's preview drawing stopped by CancelAsync (the editor's closing) ends as cancelled, so that its
    ' completion neither loads the picture nor shows the data view again after the editor has closed, nor starts a
    ' queued redraw that would.
    <Fact>
    Public Sub ChartEditorsDrawingStoppedByTheCloseEndsCancelled()
        Dim savedInput As String = AppGlobals.InputPath
        AppGlobals.InputPath = IO.Path.Combine(folder, "work")
        IO.Directory.CreateDirectory(IO.Path.Combine(AppGlobals.InputPath, "TXFiles"))
        Dim scatter As New PASS_2010.ScatterPlotFrm1
        Dim histogramEditor As New PASS_2010.HistogramFrm
        Try
            Dim plotIn As Charting2.ScatterPlotInType, plot As Charting2.ScatterPlotType
            PlotHelpers.ApplyDefaults(plot)
            plotIn.SPL.NumGroups = 1 : plotIn.SPL.NumRows = 5 : plotIn.SPL.GroupName = {"", "a"}
            plotIn.SPL.MetaFileName = PlotMath.NextUniqueName("Chart")
            ReDim plotIn.XYData(5)
            For k As Integer = 1 To 5
                plotIn.XYData(k).X = CStr(k) : plotIn.XYData(k).Y = CStr(k) : plotIn.XYData(k).Group = 1
            Next
            scatter.Worker.CancelAsync()
            Dim scatterWork As New System.ComponentModel.DoWorkEventArgs(New Object() {plot, plotIn})
            CallHidden(scatter, "OnPlotDoWork", scatter.Worker, scatterWork)
            Dim histogram As HistogramLayout.HistogramType
            HistogramLayout.ApplyHistogramDefaults(1, histogram)
            histogramEditor.Worker.CancelAsync()
            Dim histogramWork As New System.ComponentModel.DoWorkEventArgs(New Object() {histogram, plotIn})
            CallHidden(histogramEditor, "OnBackgroundDoWork", histogramEditor.Worker, histogramWork)
            Assert.Equal({True, True}, {scatterWork.Cancel, histogramWork.Cancel})
            ' Nor does its end start a redraw queued before the close.
            SetHidden(scatter, "AutoFit", True) : SetHidden(scatter, "_busyState", 1) : SetHidden(scatter, "_activeStage", 1)
            CallHidden(scatter, "OnPlotCompleted", scatter.Worker, New System.ComponentModel.RunWorkerCompletedEventArgs(Nothing, Nothing, True))
            SetHidden(histogramEditor, "_isReady", True) : SetHidden(histogramEditor, "WorkerState", 1) : SetHidden(histogramEditor, "RunPhase", 1)
            CallHidden(histogramEditor, "OnBackgroundWorkCompleted", histogramEditor.Worker, New System.ComponentModel.RunWorkerCompletedEventArgs(Nothing, Nothing, True))
            Assert.Equal({0, 0}, {CInt(GetHidden(scatter, "_busyState")), CInt(GetHidden(histogramEditor, "WorkerState"))})
        Finally
            AppGlobals.InputPath = savedInput
            scatter.Dispose()
            histogramEditor.Dispose()
        End Try
    End Sub

    ' A pick in a drop-down button's grid (cell numbers from 1), and the grid's selected index set
    ' as a pick leaves it (from 0).
    Private Shared Sub PickCell(ByVal button As Controls.PopupGridButton, ByVal cell As Integer)
        GetType(Controls.PopupGridButton).GetMethod("OnCellPicked", HiddenMember).Invoke(button, {cell})
    End Sub

    Private Shared Sub SelectCell(ByVal button As Controls.PopupGridButton, ByVal index As Integer)
        GetType(Controls.PopupGridButton).GetField("_selectedIndex", HiddenMember).SetValue(button, index)
    End Sub

    ' The scatter editor's legend tick (CheckBoxNc15, Legend.Active) stays usable when the second legend label's tick
    ' (CheckBox07) turns that label's panel off.
    <Fact>
    Public Sub ScatterEditorLegendTickStaysUsableWithTheSecondLabelOff()
        Dim editor As New PASS_2010.ScatterPlotFrm1
        Try
            Dim plot As Charting2.ScatterPlotType
            PlotHelpers.ApplyDefaults(plot)
            SetHidden(editor, "_plot", plot)
            MakeScatterEditorReady(editor)
            editor.CheckBox07.Checked = False
            CallHidden(editor, "this_CheckedChanged", editor.CheckBox07, EventArgs.Empty)
            Assert.False(editor.Panel062.Enabled)
            Assert.True(editor.CheckBoxNc15.Enabled)
        Finally
            editor.Dispose()
        End Try
    End Sub

    ' In the simplified mode the start switches on (ModeSwitch), the scatter editor's Load cuts the legend panel
    ' Panel74 to 47 high; its group-label new-column tick (CheckBox06) stays inside it, where the user can press it.
    <Fact>
    Public Sub ScatterEditorSimplifiedModeKeepsTheNewColumnTickInItsPanel()
        Dim mode As AppGlobals.SwitchState = AppGlobals.ModeSwitch
        Dim editor As New PASS_2010.ScatterPlotFrm1
        Try
            AppGlobals.ModeSwitch = AppGlobals.SwitchState.On
            Try
                CallHidden(editor, "RefreshPlot", editor, EventArgs.Empty)
            Catch ex As Reflection.TargetInvocationException
            End Try
            Assert.True(editor.Panel74.ClientRectangle.Contains(editor.CheckBox06.Bounds), editor.Panel74.Size.ToString() & editor.CheckBox06.Bounds.ToString())
        Finally
            AppGlobals.ModeSwitch = mode
            editor.Dispose()
        End Try
    End Sub

    ' The editors' Load stops at hidden texts before it makes them ready, so a test does what it
    ' would: the scatter-plot editor's ready flag, with a redraw marked as running (none starts);
    ' the histogram editor on the given settings (by reference: Mono refuses value arguments of their size), its
    ' controls set up (SetUpHistogramControls) and its ready flags.
    Private Shared Sub MakeScatterEditorReady(ByVal editor As PASS_2010.ScatterPlotFrm1)
        SetHidden(editor, "AutoFit", True)
        SetHidden(editor, "_busyState", 1)
    End Sub

    Private Shared Sub SetUpHistogramEditor(ByVal editor As PASS_2010.HistogramFrm, ByRef histogram As HistogramLayout.HistogramType)
        SetHidden(editor, "_histogram", histogram)
        CallHidden(editor, "SetUpHistogramControls")
        SetHidden(editor, "_isReady", True)
        SetHidden(editor, "WorkerState", 1)
    End Sub

    ' A gradient fill (brush type 2) of the stops given from slot 1, slot 0 unused, on a copy of fill 1.
    Private Shared Function GradientFill(ByVal positions() As Double, ByVal colors() As Drawing.Color) As Charting2.FillStructure
        Dim fill As Charting2.FillStructure = CType(AppHelpers.DeepClone(AppGlobals.ChartSettings.Fills(1)), Charting2.FillStructure)
        fill.BrushType = 2
        fill.Gradient.N = positions.Length - 1
        fill.Gradient.Position = positions
        fill.Gradient.Color = colors
        Return fill
    End Function

    ' Clicks a Save button, names a new file in the save dialog it shows (which opens in the
    ' folder AppGlobals.UserName, here a new empty folder: Mono's dialog fails to draw a list of
    ' thousands of files) and accepts it; returns what was written there.
    Private Shared Function SaveThrough(ByVal saveButton As Control) As String
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "chart-settings-" & Guid.NewGuid().ToString("N"))
        Dim name As String = "settings.txt"
        IO.Directory.CreateDirectory(folder)
        AppGlobals.UserName = folder
        ClickNamingFile(saveButton, name)
        Try
            Return IO.File.ReadAllText(IO.Path.Combine(folder, name))
        Finally
            IO.Directory.Delete(folder, True)
        End Try
    End Function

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

    ' The tick mark dialog opened on a scaled screen (the start's 1.03 * 96 / 120) shows its axis
    ' sample and its new and current previews at the size it draws them in its scaled boxes: the
    ' current preview as large as the new one, the axis sample as the hidden box drew it (scaled
    ' once more, they were 27 pixels beside the new one's 33, and 15 for 18).
    <Fact>
    Public Sub ScaledTickmarkDialogShowsItsPreviews()
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        Dim previews() As Drawing.Image = Nothing
        AppGlobals.AnalysisData.ScaleFactorX = 0.824
        AppGlobals.AnalysisData.ScaleFactorY = 0.824
        AppGlobals.AnalysisData.ScalingActive = True
        Try
            previews = TickmarkDialogPreviews(plot)
        Finally
            AppGlobals.AnalysisData.ScalingActive = False
            AppGlobals.AnalysisData.ScaleFactorX = 1
            AppGlobals.AnalysisData.ScaleFactorY = 1
        End Try
        Assert.NotNull(previews)
        Assert.All(previews, Sub(preview) Assert.NotNull(preview))
        Assert.Equal(previews(1).Size, previews(2).Size)
        Assert.Equal(previews(3).Size, previews(0).Size)
    End Sub

    ' The tick mark dialog, as the chart editors' tick buttons open it (PlotHelpers.EditTickmarks), hands a length
    ' changed in it back to the ticks' settings on OK.
    <Fact>
    Public Sub TickmarkDialogHandsTheChangeBackOnOk()
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        Dim dialog As PASS_2010.TickmarksFrm = My.Forms.TickmarksFrm
        Dim length As Integer = plot.AxisLeft.TickMajor.Length + 1
        PressOkOnShown(dialog, Sub() dialog.Spin_Length.Value = length, dialog.OkBtn)
        PlotHelpers.EditTickmarks(0, New Button, plot.AxisLeft.Line, plot.AxisLeft.TickMajor, "", 0, 0)
        Assert.Equal(length, plot.AxisLeft.TickMajor.Length)
    End Sub

    ' The tick mark dialog's preview of a tick with its own fill (Custom) shows the tick's transparency, which the
    ' chart draws it with (PlotHelpersMembers.DrawTick): 80 percent leaves an alpha of 51, not an opaque tick.
    <Fact>
    Public Sub TickmarkPreviewShowsTheTicksOwnTransparency()
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        plot.AxisLeft.TickMajor.AxisFill = 1 : plot.AxisLeft.TickMajor.Transparency = 80 : plot.AxisLeft.TickMajor.Length = 10
        Dim preview As New Drawing.Bitmap(TickmarkDialogPreviews(plot)(1))
        Assert.Equal(51, preview.GetPixel(preview.Width \ 2, preview.Height \ 2 - 1).A)
    End Sub

    ' The dialog's sample of the axis line's fill, which Auto ticks take with the line's transparency
    ' (PlotHelpers.DrawAxisTickmarks), is drawn with that transparency, handed to RenderGradientPreview:
    ' 80 percent leaves an alpha of 51, not an opaque sample.
    <Fact>
    Public Sub TickmarkAxisSampleShowsTheLinesTransparency()
        Dim plot As Charting2.ScatterPlotType
        PlotHelpers.ApplyDefaults(plot)
        plot.AxisLeft.Line.Group(plot.AxisLeft.Line.Grp).Transparency = 80
        Dim sample As New Drawing.Bitmap(TickmarkDialogPreviews(plot)(0))
        Assert.Equal(51, sample.GetPixel(sample.Width \ 2, sample.Height \ 2).A)
    End Sub

    ' The tick mark dialog's axis sample and its new and current previews, as it shows them on the left axis's major
    ' ticks of plot (PlotHelpers.EditTickmarks), and the axis sample as drawn in its hidden box, read before a timer
    ' closes it.
    Private Shared Function TickmarkDialogPreviews(ByRef plot As Charting2.ScatterPlotType) As Drawing.Image()
        Dim previews() As Drawing.Image = Nothing
        Using closer As New Timer With {.Interval = 200}
            AddHandler closer.Tick, Sub()
                                        For Each dialog In Application.OpenForms.OfType(Of PASS_2010.TickmarksFrm)().ToList()
                                            previews = {dialog.PicBox_Axis.Image, dialog.PicBox_New.Image, dialog.PicBox_Current.Image, dialog.PicBox_Hid.Image}
                                            dialog.Close()
                                        Next
                                    End Sub
            closer.Start()
            PlotHelpers.EditTickmarks(0, New Button, plot.AxisLeft.Line, plot.AxisLeft.TickMajor, "", 0, 0)
        End Using
        Return previews
    End Function

    ' The controls of the parts left ticked on stay enabled; those of the parts ticked off are disabled.
    Private Shared Sub AssertOnlyTickedOffDisabled(ByVal kept As Control(), ByVal off As Control())
        For Each c As Control In kept
            Assert.True(c.Enabled, c.Name)
        Next
        For Each c As Control In off
            Assert.False(c.Enabled, c.Name)
        Next
    End Sub

    ' The chart editors' pages hold no button, box or list that their code never reaches: under these names the
    ' code's accessors return another control (GetSplitButton19 the line series button, GetCheckBox15 the legend's
    ' group tick) or only store into the field (SetButtonNC67, SetSplitButtonSlot20, SetListBox37), so a control
    ' placed under one of them would stand on a page with no handler, doing nothing when clicked.
    <Fact>
    Public Sub ChartEditorsPlaceNoControlTheirCodeNeverReaches()
        Dim unreached As New Dictionary(Of Type, String) From {
            {GetType(PASS_2010.HistogramFrm), "SplitButton19 CheckBox15 CheckBox83 CheckBox73 CheckBox63 CheckBox52 CheckBox44 CheckBox32 CheckBox72 CheckBox45 CheckBox35 CheckBox26 " & _
                "CheckBox53 CheckBoxNC28 CheckBox46 CheckBox16 CheckBox22 CheckBox33 NcCheckBox2 NcCheckBox3 NcCheckBox1 NcCheckBox4 CheckBoxSeven CheckBoxFour " & _
                "CheckBoxSix CheckBox7 CheckBoxFive CheckBoxThree CheckBoxTwo CheckBoxOne CheckBox82 CheckBox64 CheckBox55 CheckBox27 CheckBox13 CheckBox23 " & _
                "CheckBox14 CheckBoxNC78 CheckBoxNC68 CheckBoxNC88 CheckBoxNC56 CheckBoxNC50 CheckBox8 SplitButton54 CheckBox37 CheckBox17 CheckBox42 CheckBox25 " & _
                "CheckBox34 CheckBox54 SplitButton15 SplitButton24 ButtonNC67 ButtonNC77"},
            {GetType(PASS_2010.ScatterPlotFrm1), "SplitButtonSlot20 CheckBox44 CheckBox18 Button122 ButtonNcSlot44 ListBox37 ListBox51"}}
        For Each editorType In unreached.Keys
            Using editor = CType(Activator.CreateInstance(editorType), Form)
                Dim placed = Descendants(editor).Select(Function(c) c.Name).Intersect(unreached(editorType).Split(" "c))
                Assert.Empty(placed)
            End Using
        Next
    End Sub

    ' Plot helpers on plain input: FillArea fills its rectangle (its brush was never set, so
    ' FillRectangle threw), and an axis whose listed ticks all lie past its fixed limits gets labels
    ' on its two fallback ticks at those limits (the label loop ran to the count of kept ticks, 0,
    ' and the upper end was compared with the unused tick slot 0).
    <Fact>
    Public Sub PlotHelpersFillAnAreaAndLabelFallbackTicks()
        Using bmp As New Drawing.Bitmap(10, 10), g As Drawing.Graphics = Drawing.Graphics.FromImage(bmp)
            PlotHelpers2.FillArea(g, 2, 2, 5, 5, 0, 0)
            Assert.Equal(Drawing.Color.Black.ToArgb(), bmp.GetPixel(4, 4).ToArgb())
        End Using

        Dim axis As Charting2.AxisParmsType
        axis.Ref.MinPlot = 0 : axis.Ref.MaxPlot = 10
        axis.Ref.NMajor = 2 : axis.Ref.XMajor = {0.0, 20, 30}
        PlotHelpers2.SetupDataAxis(axis, "")
        Assert.Equal(2, axis.Ref.MajorCount)
        Dim pattern As String = PlotMath.BuildDigitPattern(axis.Ref.Decimals, 20, True)
        Assert.Equal({Format(0.0, pattern), Format(10.0, pattern)}, axis.Ref.RefLab.Skip(1))

        ' With only the lower limit fixed, the axis keeps its upper end at the data's (-5), not 0.
        axis.Ref.MaxPlot = AppGlobals.MinDoubleLimit : axis.Ref.MinPlot = -20 : axis.Ref.DataMaxNice = -5
        axis.Ref.XMajor = {0.0, -30, -40}
        PlotHelpers2.SetupDataAxis(axis, "")
        Assert.Equal(-5.0, axis.Ref.Maximum)
    End Sub

End Class
