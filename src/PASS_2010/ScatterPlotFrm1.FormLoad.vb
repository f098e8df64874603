' Prepares the scatter plot settings form when it loads. The plot input's init type decides how
' _plot gets its settings: plain defaults, or parsing a settings string, with or without
' rebuilding the scatter data. The handler then picks a title and collects the split buttons from
' five panels into an array indexed by each name's trailing number. Next it hides or relabels
' controls in one switch mode and scales and places the form. When AutoFit is off it also sizes
' the splitters and images, and it finally sets AutoFit and starts background work under a wait
' cursor.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Charting
Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class ScatterPlotFrm1
    Inherits System.Windows.Forms.Form

    Private Sub RefreshPlot(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim TestRow As Integer
        Dim TestIndText As String
        ' FormType is set before the sizing and init steps below read or build from the plot
        ' input.
        _plotInput.SPL.FormType = SymbolColor
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Zoom mode unchecks the reset box and docks the preview to fill its container; any other
        ' size mode checks it and undocks the preview so its size is no longer set by docking.
        Select Case AppGlobals.PictureSizeMode
            Case PictureBoxSizeMode.Zoom
                GetResetCheckBox().Checked = False
                GetPreviewBox().Dock = DockStyle.Fill
            Case Else
                GetResetCheckBox().Checked = True
                GetPreviewBox().Dock = DockStyle.None
        End Select

        ' Type 0 applies defaults and builds data, type 1 also parses InString and takes a meta
        ' file name after bumping the counter, and type 2 parses without building data and hides
        ' Button01. Any other value leaves _plot untouched.
        Select Case _plotInput.SPL.GraphicsInitType
            Case 0
                'If so, then initialize the plot areas and continue
                PlotHelpers.ApplyDefaults(_plot)
                AxisTextDrawing.BuildScatterPlotData(_plot.Ex, _plotInput)
                GetButton01().Visible = True
                NavButton.Text = StringTable5.GetResourceId(60517)
            Case 1
                'Try to load from Meta File
                PlotMath.UniqueCounter += 1
                _plotInput.SPL.MetaFileName = PlotMath.NextUniqueName(StringTable5.GetResourceId(62024))
                ' When InString matches this resource string, defaults are applied and described
                ' back into InString, so the read below always has a full settings string to
                ' parse.
                If _plotInput.InString = StringTable5.GetResourceId(62033) Then
                    PlotHelpers.ApplyDefaults(_plot)
                    _plotInput.InString = PlotParameterReader.DescribeScatterPlot(_plot)
                End If
                PlotParameterReader.ReadScatterPlotSettings(_plotInput.InString, _plot)
                AxisTextDrawing.BuildScatterPlotData(_plot.Ex, _plotInput)
                GetButton01().Visible = True
                NavButton.Text = StringTable5.GetResourceId(60517)
            Case 2
                ' Unlike type 1, UniqueCounter is not incremented first, so the name comes from
                ' the counter's current value.
                _plotInput.SPL.MetaFileName = PlotMath.NextUniqueName(StringTable5.GetResourceId(62054))
                If _plotInput.InString = StringTable5.GetResourceId(62033) Then
                    PlotHelpers.ApplyDefaults(_plot)
                    _plotInput.InString = PlotParameterReader.DescribeScatterPlot(_plot)
                End If
                PlotParameterReader.ReadScatterPlotSettings(_plotInput.InString, _plot)
                GetButton01().Visible = False
                NavButton.Text = StringTable5.GetResourceId(62063)
            Case Else
        End Select

        Select Case AppGlobals.ModeSwitch
            Case AppGlobals.SwitchState.Off
                ' For any other switch state _currentTitle keeps its earlier value.
                _currentTitle = StringTable5.GetResourceId(278592)
            Case AppGlobals.SwitchState.On
                _currentTitle = StringTable5.GetResourceId(278613)
            Case Else
                '' Do nothing
        End Select

        LoadLabelTexts()
        WireButtonEvents()

        RichTextFormatter.AttachHandlers(Me, RichTextFormatter.ContentKind.Page)

        ' ReDim gives indexes 0 to NumSyms, so each split button's trailing number must lie in
        ' that range; a button ending in 3 fills slot 3, and a repeated number in a later panel
        ' overwrites the earlier one.
        ReDim SymbolButtons(_plot.NumSyms)
        For Each TestObj As Windows.Forms.Control In AxisPanel.Controls
            If TypeOf (TestObj) Is SplitButton Then
                ' Only the trailing number is used; TestIndText receives the rest of the name and
                ' is ignored.
                TextUtilities.SplitTrailingNumber(TestObj.Name, TestIndText, TestRow)
                SymbolButtons(TestRow) = TestObj
            End If
        Next
        For Each TestObj As Windows.Forms.Control In OptionsPanel.Controls
            If TypeOf (TestObj) Is SplitButton Then
                TextUtilities.SplitTrailingNumber(TestObj.Name, TestIndText, TestRow)
                SymbolButtons(TestRow) = TestObj
            End If
        Next
        For Each TestObj As Windows.Forms.Control In TitlePanel.Controls
            If TypeOf (TestObj) Is SplitButton Then
                TextUtilities.SplitTrailingNumber(TestObj.Name, TestIndText, TestRow)
                SymbolButtons(TestRow) = TestObj
            End If
        Next
        For Each TestObj As Windows.Forms.Control In MarkerPanel.Controls
            If TypeOf (TestObj) Is SplitButton Then
                TextUtilities.SplitTrailingNumber(TestObj.Name, TestIndText, TestRow)
                SymbolButtons(TestRow) = TestObj
            End If
        Next
        For Each TestObj As Windows.Forms.Control In SeriesPanel.Controls
            If TypeOf (TestObj) Is SplitButton Then
                TextUtilities.SplitTrailingNumber(TestObj.Name, TestIndText, TestRow)
                SymbolButtons(TestRow) = TestObj
            End If
        Next

        ' In the Off state the designer layout is kept as is.
        Select Case AppGlobals.ModeSwitch
            Case AppGlobals.SwitchState.Off
            Case AppGlobals.SwitchState.On
                GetSeventhOrangeButton().Visible = False
                GetButtonOrange12().Visible = False
                GetFourthNcPanel().Visible = False
                GetPanel142().Visible = False
                GetPanel184().Visible = False
                ' Moves the panel up by 24, to a Top of 44.
                GetPanel22().Top = 68 - 24
                GetFifthOrangeButton().Text = StringTable5.GetResourceId(278644)
                GetFourthTopLabelPanel().LabelText = StringTable5.GetResourceId(278613)
                ChartTab.Text = StringTable5.GetResourceId(278644)
                GetHeadingUnderline4().LabelText = StringTable5.GetResourceId(278659)
                GetHeadingUnderline52().LabelText = StringTable5.GetResourceId(278702)
                GetLabel46().Visible = False
                GetComboBox2().Visible = False
                GetPanel74().Height = 47
                GetPanel19().Height = 104
            Case Else
        End Select

        ScreenLayoutHelper.ScaleForm(Me)
        InitializeForm()

        Me.BackColor = AppGlobals.GridSettings.BackgroundColor
        ' The main split container's current splitter distance is passed in, so placement depends
        ' on the layout as it stands after scaling and InitializeForm.
        ScreenLayoutHelper.PlaceFormOnScreen(Me, 957, 790, 618, 790, GetMainSplitContainer().SplitterDistance, ScreenLayoutHelper.ScaleX(404))
        ' AutoFit is set True at the end of this handler, so this block runs only when AutoFit was
        ' False on entry.
        If Not AutoFit Then
            _defaultSplitterDistance = ScreenLayoutHelper.ScaleX(605)
            _lastSplitterDistance = _defaultSplitterDistance
            GetMainSplitter().SplitterDistance = _defaultSplitterDistance
            GetSecondarySplitter().SplitterDistance = ScreenLayoutHelper.ScaleX(117)
            ' The main splitter stays movable while the secondary one is locked at its scaled
            ' width of 117.
            GetMainSplitter().IsSplitterFixed = False
            GetSecondarySplitter().IsSplitterFixed = True
            GetMainSplitContainer().IsSplitterFixed = False
            If AppGlobals.AnalysisData.ScalingActive Then
                ' Location and size are scaled separately, and the top gets one extra pixel after
                ' scaling.
                PreviewShape.Location = New Point(ScreenLayoutHelper.ScaleX(PreviewShape.Left), ScreenLayoutHelper.ScaleY(PreviewShape.Top) + 1)
                PreviewShape.Size = New Size(ScreenLayoutHelper.ScaleX(PreviewShape.Width), ScreenLayoutHelper.ScaleY(PreviewShape.Height))

                Dim CurrPicButHeight As Integer
                ' The print button's height is read before any resizing and passed as both size
                ' arguments, so the named buttons match it.
                CurrPicButHeight = GetPrintButton().Height

                ResetButton.Image = ScreenLayoutHelper.ResizeImage(ResetButton.Image, 1, True)
                CancelButton.Image = ScreenLayoutHelper.ResizeImage(CancelButton.Image, 1, True)

                ScreenLayoutHelper.ResizeNamedButtons(GetSecondarySplitter().Panel2, StringTable5.GetResourceId(2779), CurrPicButHeight, CurrPicButHeight)
            End If
        End If

        AutoFit = True
        ' The cursor is reset right after this call returns.
        StartBackgroundWork()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
End Class
End Namespace
