' Sets up a box-plot settings form when it loads and restores a single style setting on request.
' On load it adapts the labels and layout to the plot's orientation and grouping. It then copies
' the current PlotType values into the spin boxes, check boxes, combo boxes and style buttons, and
' ends by passing the state to AxisTextDrawing through SaveState. The _isInitialized flag keeps
' the handler wiring and splitter setup to the first load only, so a later load refreshes the
' values without adding the handlers again. GhostReset uses _ghostStage to pick which PlotType
' property to restore from a stored snapshot, then calls SaveState in the same way.
Imports Charting

Namespace PASS_2010
    Partial Public NotInheritable Class BorderBoxFrm
        Inherits Form

        'Control tracking

        Private Sub OnFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

            ' Scaling runs before the layout code below, which places controls using coordinates
            ' that are also passed through ScaleX and ScaleY.
            ScreenLayoutHelper.ScaleForm(Me)
            Me.BackColor = AppGlobals.GridSettings.BackgroundColor
            Dim strInstuction As String = ""
            ' The orientation sets the instruction text used later for DropDownPosition, along
            ' with two label captions. A value other than 0 or 1 leaves the instruction empty and
            ' the labels as designed.
            Select Case PlotType.VertHort
                Case 0
                    strInstuction = StringTable5.GetResourceId(9998)
                    NcLabel6.Text = StringTable5.GetResourceId(9662)
                    Label14.Text = StringTable5.GetResourceId(10019)
                Case 1
                    strInstuction = StringTable5.GetResourceId(10032)
                    NcLabel6.Text = StringTable5.GetResourceId(10053)
                    Label14.Text = StringTable5.GetResourceId(10066)
            End Select
            ' Grouping type 1 hides the group colour controls and moves the remaining panels up
            ' and left. Type 0 shows those controls again and restores their positions. Any other
            ' value leaves the layout untouched.
            Select Case PlotType.GroupType
                Case 1
                    PanelNC15.Visible = False
                    PanelNC16.Top = ScreenLayoutHelper.ScaleY(26)
                    CheckUseGroupFillFrame.Visible = False
                    CheckUseGroupFillMedian.Visible = False
                    CheckUseGroupFillFence.Visible = False
                    CheckUseGroupFill.Visible = False
                    PanelNC9.Left = ScreenLayoutHelper.ScaleX(3)
                    NcLabel2.Left = ScreenLayoutHelper.ScaleX(71)
                    NcSpinBox2.Left = ScreenLayoutHelper.ScaleX(167)
                    ' All four colour sources are forced to 0 before the colour-source check boxes
                    ' are initialised further down, so the hidden boxes reflect 0 rather than any
                    ' earlier setting.
                    PlotType.BoxFillColorSource = 0 : PlotType.BoxFrameColorSource = 0
                    PlotType.MedianColorSource = 0 : PlotType.FenceColorSource = 0
                    NcPanel10.Top = ScreenLayoutHelper.ScaleY(500) 'TEMP fix to keep from stretching screen
                Case 0
                    PanelNC15.Visible = True
                    PanelNC16.Top = ScreenLayoutHelper.ScaleY(61)
                    CheckUseGroupFillFrame.Visible = True
                    CheckUseGroupFillMedian.Visible = True
                    CheckUseGroupFillFence.Visible = True
                    CheckUseGroupFill.Visible = True
                    PanelNC9.Left = ScreenLayoutHelper.ScaleX(120)
                    NcLabel2.Left = ScreenLayoutHelper.ScaleX(188)
                    NcSpinBox2.Left = ScreenLayoutHelper.ScaleX(284)
                    NcPanel10.Top = ScreenLayoutHelper.ScaleY(535)
            End Select

            Me.Text = FormTitle
            'Populate values
            NcSpinBox1.Value = PlotType.BoxWidth
            ' These values are assigned before the ValueChanged handlers are attached on the first
            ' load. On later loads the handlers are already attached while these assignments run.
            SpinMarginBetween.Value = PlotType.MarginBetween
            NcSpinBox6.Value = PlotType.MarginInside
            NcSpinBox5.Value = PlotType.MarginOutside
            NcSpinBox2.Value = PlotType.BoxFillTransparency
            NcSpinBox3.Value = PlotType.MultInnerFence
            NcSpinBox4.Value = PlotType.MultOuterFence
            NcSpinBox8.Value = PlotType.OutTransparency
            SpinOutlierTransparencySev.Value = PlotType.OutTransparencySev
            NcSpinBox7.Value = PlotType.OutSize
            NcSpinBox9.Value = PlotType.OutSizeSev
            SpinPlotFillTransparency.Value = PlotType.PlotFillTransparency
            ' The guard stops AddHandler from running again on a reload. Without it each handler
            ' would be attached once more and would run again for every change.
            If Not _isInitialized Then
                RichTextFormatter.AttachHandlers(Me, RichTextFormatter.ContentKind.Page)
                AddHandler Me.NcSpinBox1.ValueChanged, AddressOf OnSizeValueChanged
                AddHandler Me.SpinMarginBetween.ValueChanged, AddressOf OnSizeValueChanged
                AddHandler Me.NcSpinBox6.ValueChanged, AddressOf OnSizeValueChanged
                AddHandler Me.NcSpinBox5.ValueChanged, AddressOf OnSizeValueChanged
                AddHandler Me.NcSpinBox2.ValueChanged, AddressOf OnSizeValueChanged
                AddHandler Me.NcSpinBox3.ValueChanged, AddressOf OnSizeValueChanged
                AddHandler Me.NcSpinBox4.ValueChanged, AddressOf OnSizeValueChanged

                AddHandler Me.NcSpinBox8.ValueChanged, AddressOf OnSizeValueChanged
                AddHandler Me.SpinOutlierTransparencySev.ValueChanged, AddressOf OnSizeValueChanged
                AddHandler Me.NcSpinBox7.ValueChanged, AddressOf OnSizeValueChanged
                AddHandler Me.NcSpinBox9.ValueChanged, AddressOf OnSizeValueChanged
                AddHandler Me.SpinPlotFillTransparency.ValueChanged, AddressOf OnSizeValueChanged

                ' Both buttons are routed to the same cancel handler.
                AddHandler NcButton1.Click, AddressOf OnCancelClick
                AddHandler NcButton2.Click, AddressOf OnCancelClick

            End If

            ' Each check box is paired with the panel or panels it controls. The fence overload
            ' takes a second panel, PanelNC14.
            InitializeCheckBox(NcCheckBox1, NcPanel5, PlotType.ShowBoxFill)
            InitializeCheckBox(NcCheckBox2, NcPanel6, PlotType.ShowBoxFrame)
            InitializeCheckBox(NcCheckBox5, NcPanel9, PanelNC14, PlotType.ShowFence)
            InitializeCheckBox(NcCheckBox3, NcPanel7, PlotType.ShowMedian)
            InitializeCheckBox(NcCheckBox4, NcPanel8, PlotType.ShowOutliers)
            InitializeCheckBox(NcCheckBox6, NcPanel11, PlotType.ShowOutliersSev)
            InitializeCheckBox(CheckPlotFill, PanelNC12, PlotType.ShowPlotFill)
            InitializeCheckBox(CheckPlotFrame, PanelNC13, PlotType.ShowPlotFrame)

            'Handle Outline and fill colors
            InitializeColorSourceCheckBox(CheckUseGroupFill, PanelNC9, PlotType.BoxFillColorSource)
            ' The frame, median and fence colour-source boxes take only the value and have no
            ' dependent panel, unlike the fill source box just above them.
            InitializeCheckBox(CheckUseGroupFillFrame, PlotType.BoxFrameColorSource)
            InitializeCheckBox(CheckUseGroupFillMedian, PlotType.MedianColorSource)
            InitializeCheckBox(CheckUseGroupFillFence, PlotType.FenceColorSource)

            ' The position combo uses the orientation-specific instruction text.
            ' ArrangeByOrientation then runs after the position has been set.
            SetupComboBox(DropDownPosition, strInstuction, PlotType.Position)
            ArrangeByOrientation()
            SetupComboBox(DropDownGroupType, StringTable5.GetResourceId(10079), PlotType.GroupType)
            InitializeFillButton(SplitButton1, PlotType.BoxFill)
            InitializeFillButton(BtnPlotFill, PlotType.PlotFill)
            InitializeLineButton(SplitButton2, PlotType.BoxFrame)
            InitializeLineButton(SplitButton4, PlotType.Fence)
            InitializeLineButton(SplitButton3, PlotType.Median)
            InitializeLineButton(BtnPlotFrame, PlotType.PlotFrame)
            InitializePointButton(SplitButton5, PlotType.OutColor)
            InitializePointButton(BtnOutlierColorSev, PlotType.OutColorSev)
            ' On the first load _isInitialized is still False at this point, so
            ' ApplyBorderBoxPlotStyle receives False on that load and True on every later one.
            SaveState()

            'Tracking
            If Not _isInitialized Then
                ' The designer splitter distance is scaled only once. _offset starts out equal to
                ' it, and the splitter is unlocked after being moved there.
                _splitterDistance = ScreenLayoutHelper.ScaleX(SplitContainer1.SplitterDistance)
                _offset = _splitterDistance
                SplitContainer1.SplitterDistance = _splitterDistance
                SplitContainer1.IsSplitterFixed = False
            End If

            ' The flag is set last so that both guarded blocks and SaveState above all see False
            ' during the first load.
            _isInitialized = True

        End Sub

        Private Sub SaveState()
            ' Passes the initialisation flag, StateIndex and the live PlotType to the shared
            ' drawing helper.
            AxisTextDrawing.ApplyBorderBoxPlotStyle(_isInitialized, StateIndex, PlotType)
        End Sub

#Region "Ghost Reset"

        ''' <summary>
        ''' Each stage deep-clones its snapshot and assigns the clone to the matching PlotType
        ''' property, so the live value and the snapshot never share an object. Stages 0 and 6 share
        ''' FillSnapshot, while stages 1, 2, 3 and 7 share LineGroupSnapshot. For example, when
        ''' _ghostStage is 2, a clone of LineGroupSnapshot becomes PlotType.Fence.
        ''' </summary>
        Public Sub GhostReset()
            Dim TempValues As Object
            Dim TempValues1 As Object
            Select Case _ghostStage
                Case 0 'Fill

                    'Set Structures
                    TempValues = FillSnapshot
                    TempValues1 = AppHelpers.DeepClone(TempValues)
                    FillSnapshot = CType(TempValues, Charting2.FillStructure)
                    PlotType.BoxFill = CType(TempValues1, Charting2.FillStructure)

                Case 1 'Lines
                    TempValues = LineGroupSnapshot
                    TempValues1 = AppHelpers.DeepClone(TempValues)
                    LineGroupSnapshot = CType(TempValues, Charting2.LineGroupsStructure)
                    PlotType.BoxFrame = CType(TempValues1, Charting2.LineGroupsStructure)
                Case 2 'Lines
                    TempValues = LineGroupSnapshot
                    TempValues1 = AppHelpers.DeepClone(TempValues)
                    LineGroupSnapshot = CType(TempValues, Charting2.LineGroupsStructure)
                    PlotType.Fence = CType(TempValues1, Charting2.LineGroupsStructure)

                Case 3 'Lines
                    TempValues = LineGroupSnapshot
                    TempValues1 = AppHelpers.DeepClone(TempValues)
                    LineGroupSnapshot = CType(TempValues, Charting2.LineGroupsStructure)
                    PlotType.Median = CType(TempValues1, Charting2.LineGroupsStructure)
                Case 4 'Point
                    ' Point colour stages assign OutColorValue directly without cloning it.
                    PlotType.OutColor = OutColorValue
                Case 5 'Point
                    PlotType.OutColorSev = OutColorValue
                Case 6 'Fill (Plot Fill)
                    TempValues = FillSnapshot
                    TempValues1 = AppHelpers.DeepClone(TempValues)

                    FillSnapshot = CType(TempValues, Charting2.FillStructure)
                    PlotType.PlotFill = CType(TempValues1, Charting2.FillStructure)

                Case 7 'Plot Frame
                    TempValues = LineGroupSnapshot
                    TempValues1 = AppHelpers.DeepClone(TempValues)
                    LineGroupSnapshot = CType(TempValues, Charting2.LineGroupsStructure)
                    PlotType.PlotFrame = CType(TempValues1, Charting2.LineGroupsStructure)
            End Select
            ' SaveState runs after every stage, including a _ghostStage outside 0 to 7 for which
            ' no property was changed.
            SaveState()
        End Sub

#End Region

    End Class
End Namespace
