' Loads a border-histogram settings dialog from the shared BorderHistoSettings object, wires its
' controls so edits write back into that object, and passes every change to
' AxisTextDrawing.ApplyBorderHistoStyle through PersistSettings. OnFormLoad fills the captions and
' values, attaches handlers and sets up the splitter only on the first run, binds the remaining
' combos, check boxes and split buttons, then persists once. The _isInitializing flag stays False
' until the end of the first load: OnComboSelectionChanged ignores events until then, and any
' later load skips the handler wiring. ArrangeControls places the two margin spin boxes for the
' current orientation and position.
Imports Controls
Imports Charting

Namespace PASS_2010
Partial Public NotInheritable Class BorderHistoFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These are declared WithEvents so Handles clauses can bind to them; OnFormLoad sets the
    ''' captions, binds the two check boxes to settings and configures the splitter.
    ''' </summary>
    Friend WithEvents CaptionLabel As LabelNC
    Friend WithEvents LineColorCheckBox As CheckBoxNC
    Friend WithEvents FrameBaseCheckBox As CheckBoxNC
    Friend WithEvents LayoutSplitter As System.Windows.Forms.SplitContainer
    Friend WithEvents BlueBorderPanel As PanelBlueBorder
    Friend WithEvents BorderPanel As PanelNC
    Friend WithEvents NotesTextBox As System.Windows.Forms.RichTextBox

#Region "Form Initialization"

    ''' <summary>
    ''' Runs in a fixed order: scale, set captions, copy setting values into controls, wire handlers
    ''' once, bind the remaining controls, persist, then size the splitter once.
    ''' </summary>
    Private Sub OnFormLoad(ByVal sender As System.Object, _
                           ByVal e As System.EventArgs) Handles MyBase.Load

        ScreenLayoutHelper.ScaleForm(Me)

        Me.BackColor = AppGlobals.GridSettings.BackgroundColor
        Dim PositionSTR As String = ""
        ' Any VertHort value other than 0 or 1 leaves PositionSTR empty and the designer captions
        ' unchanged.
        Select Case BorderHistoSettings.VertHort
            Case 0
                PositionSTR = "Distance between bars"
                LabelNc1.Text = "Width of bars"
                CaptionLabel.Text = "Width of plotted data"
            Case 1
                PositionSTR = "Distance between bar levels"
                LabelNc1.Text = "Width of bar levels"
                CaptionLabel.Text = "Width of plotted data series"
        End Select
        ' The captions are longer than their designer places, so they stay behind the margin boxes they run into.
        CaptionLabel.SendToBack()
        LabelNc1.SendToBack()

        Me.Text = _histogramTitle
        SpinBoxNc4.Value = BorderHistoSettings.Width
        SpinBoxNc1.Value = BorderHistoSettings.MarginInside
        SpinBoxNc2.Value = BorderHistoSettings.MarginOutside
        SpinBoxNc5.Value = BorderHistoSettings.HistoFillTransparency
        SpinBoxNc3.Value = BorderHistoSettings.PlotFillTransparency
        ' The NumBars text is set before the combo list is loaded below.
        ComboBoxNc1.Text = BorderHistoSettings.NumBars

        ' On the first load the flag is still False, so the handlers are attached only then; a
        ' repeated Load would otherwise attach every handler a second time.
        If _isInitializing = False Then
            AddHandler SpinBoxNc4.ValueChanged, AddressOf OnMarginValueChanged
            AddHandler SpinBoxNc1.ValueChanged, AddressOf OnMarginValueChanged
            AddHandler SpinBoxNc2.ValueChanged, AddressOf OnMarginValueChanged

            AddHandler SpinBoxNc5.ValueChanged, AddressOf OnMarginValueChanged
            AddHandler SpinBoxNc3.ValueChanged, AddressOf OnMarginValueChanged
            ' The combo is filled from the lookup keyed "10", and the local is cast back into the
            ' field afterwards.
            Dim DC As String = "10"
            Dim boundComboBox As ComboBox = ComboBoxNc1
            AppHelpers.LoadComboFromKey(boundComboBox, DC)
            ComboBoxNc1 = CType(boundComboBox, ComboBoxNC)

            ' Leave catches values typed into the combo, which do not raise SelectedIndexChanged.
            AddHandler ComboBoxNc1.Leave, AddressOf Any_ComboBoxTextChanged

            AddHandler ComboBoxNc1.SelectedIndexChanged, _
                        AddressOf OnComboSelectionChanged

            AddHandler ButtonNc1.Click, AddressOf OnDialogButtonClick
            AddHandler ButtonNc2.Click, AddressOf OnDialogButtonClick

            RichTextFormatter.AttachHandlers(Me, RichTextFormatter.ContentKind.Page)
        End If

        ' Each control goes through a local and is stored back after the bind call, so the field
        ' holds whatever the local holds afterwards.
        Dim boundCombo As ComboBoxNC = ComboBoxNc4
        BindComboBox(boundCombo, PositionSTR, BorderHistoSettings.Position)
        ComboBoxNc4 = boundCombo
        ' Places the margin spin boxes for the stored VertHort and Position.
        ArrangeControls()
        boundCombo = ComboBoxNc2
        BindComboBox(boundCombo, StringTable5.GetResourceId(12309), BorderHistoSettings.HistoType)
        ComboBoxNc2 = boundCombo
        boundCombo = ComboBoxNc3
        BindComboBox(boundCombo, StringTable5.GetResourceId(11546), BorderHistoSettings.Faces)
        ComboBoxNc3 = boundCombo

        Dim boundCheckBox As CheckBox = CheckBoxNc1
        Dim boundPanel As Panel = PanelNc9
        BindCheckBoxToPanel(boundCheckBox, boundPanel, BorderHistoSettings.ShowHistoFill)
        PanelNc9 = CType(boundPanel, PanelNC)
        CheckBoxNc1 = CType(boundCheckBox, CheckBoxNC)

        boundCheckBox = CheckBoxNc2
        boundPanel = panelNc5
        BindCheckBoxToPanel(boundCheckBox, boundPanel, BorderHistoSettings.ShowHistoFrame)
        panelNc5 = CType(boundPanel, PanelNC)
        CheckBoxNc2 = CType(boundCheckBox, CheckBoxNC)

        boundCheckBox = CheckBoxNc3
        boundPanel = panelNc6
        BindCheckBoxToPanel(boundCheckBox, boundPanel, BorderHistoSettings.ShowPlotFill)
        panelNc6 = CType(boundPanel, PanelNC)
        CheckBoxNc3 = CType(boundCheckBox, CheckBoxNC)

        boundCheckBox = CheckBoxNc4
        boundPanel = panelNc7
        BindCheckBoxToPanel(boundCheckBox, boundPanel, BorderHistoSettings.ShowPlotFrame)
        panelNc7 = CType(boundPanel, PanelNC)
        CheckBoxNc4 = CType(boundCheckBox, CheckBoxNC)

        boundCheckBox = CheckBoxNc5
        boundPanel = panelNc10
        BindCheckBoxToPanelInverted(boundCheckBox, boundPanel, BorderHistoSettings.FillColorSource)
        panelNc10 = CType(boundPanel, PanelNC)
        CheckBoxNc5 = CType(boundCheckBox, CheckBoxNC)

        Call BindCheckBox(LineColorCheckBox, BorderHistoSettings.LineColorSource)

        Call BindCheckBox(FrameBaseCheckBox, BorderHistoSettings.ShowFrameBaseOnly)

        Dim boundButton As SplitButton = SplitButton4
        BindFillButton(boundButton, BorderHistoSettings.HistoFill)
        SplitButton4 = boundButton
        boundButton = SplitButton2
        BindFillButton(boundButton, BorderHistoSettings.PlotFill)
        SplitButton2 = boundButton
        boundButton = SplitButton1
        BindLineButton(boundButton, BorderHistoSettings.HistoFrame)
        SplitButton1 = boundButton
        boundButton = SplitButton3
        BindLineButton(boundButton, BorderHistoSettings.PlotFrame)
        SplitButton3 = boundButton

        ' Applies the loaded values once; on the first load the flag passed along is still False.
        Call PersistSettings()
        If _isInitializing = False Then
            ' The designer splitter distance is scaled once and kept as both the maximum and the
            ' last distance before the user is allowed to drag the splitter.
            _maxSplitterDistance = ScreenLayoutHelper.ScaleX(LayoutSplitter.SplitterDistance)
            _lastSplitterDistance = _maxSplitterDistance
            LayoutSplitter.SplitterDistance = _maxSplitterDistance
            LayoutSplitter.IsSplitterFixed = False
        End If

        ' From here on, selection changes are processed and later loads skip the one-time wiring.
        _isInitializing = True
    End Sub

    Private Sub PersistSettings()
        AxisTextDrawing.ApplyBorderHistoStyle(_isInitializing, _numBars, BorderHistoSettings)
    End Sub
#End Region
    ''' <summary>
    ''' Swaps the columns and tab order of the outside (SpinBoxNc2) and inside (SpinBoxNc1) margin
    ''' boxes. For example, VertHort 0 with Position 1 puts SpinBoxNc1 at ScaleX(175) with tab 9 and
    ''' SpinBoxNc2 at ScaleX(295) with tab 10. Any other values leave both boxes where they are.
    ''' </summary>
    Private Sub ArrangeControls()
        Select Case BorderHistoSettings.VertHort
            Case 0
                Select Case BorderHistoSettings.Position
                    Case 0
                        SpinBoxNc2.Left = ScreenLayoutHelper.ScaleX(175)
                        SpinBoxNc1.Left = ScreenLayoutHelper.ScaleX(295)
                        SpinBoxNc2.TabIndex = 9
                        SpinBoxNc1.TabIndex = 10
                    Case 1
                        SpinBoxNc2.Left = ScreenLayoutHelper.ScaleX(295)
                        SpinBoxNc1.Left = ScreenLayoutHelper.ScaleX(175)
                        SpinBoxNc2.TabIndex = 10
                        SpinBoxNc1.TabIndex = 9
                End Select
            Case 1
                Select Case BorderHistoSettings.Position
                    Case 0
                        SpinBoxNc2.Left = ScreenLayoutHelper.ScaleX(187)
                        SpinBoxNc1.Left = ScreenLayoutHelper.ScaleX(299)
                        SpinBoxNc2.TabIndex = 9
                        SpinBoxNc1.TabIndex = 10
                    Case 1
                        SpinBoxNc2.Left = ScreenLayoutHelper.ScaleX(299)
                        SpinBoxNc1.Left = ScreenLayoutHelper.ScaleX(187)
                        SpinBoxNc2.TabIndex = 10
                        SpinBoxNc1.TabIndex = 9
                End Select
        End Select
    End Sub


#Region "All Controls Use These Events"
    ''' <summary>
    ''' Copies the combo text into NumBars whenever focus leaves the combo, then reapplies the
    ''' style.
    ''' </summary>
    Public Sub Any_ComboBoxTextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        BorderHistoSettings.NumBars = ComboBoxNc1.Text
        PersistSettings()
    End Sub
    Private Sub OnComboSelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Selection events raised while the form is still loading are dropped.
        If _isInitializing = False Then Exit Sub

        Dim sndr As ComboBox = sender
        Dim meas_name As String = sndr.Name
        ' Dispatches on the sender's Name so one handler can serve several combos. A Position
        ' change also re-lays out the margin boxes. An unmatched name still reaches
        ' PersistSettings.
        Select Case meas_name
            Case ComboBoxNc4.Name
                BorderHistoSettings.Position = ComboBoxNc4.SelectedIndex
                ArrangeControls()
            Case ComboBoxNc1.Name
                BorderHistoSettings.NumBars = ComboBoxNc1.Text
            Case ComboBoxNc2.Name
                BorderHistoSettings.HistoType = ComboBoxNc2.SelectedIndex
            Case ComboBoxNc3.Name
                BorderHistoSettings.Faces = ComboBoxNc3.SelectedIndex
        End Select
        PersistSettings()
    End Sub

    ''' <summary>
    ''' Puts a deep copy of the saved fill or line settings back into the slot picked by
    ''' _fillSelection: 0 histogram fill, 1 plot fill, 2 histogram frame, 3 plot frame. Any other
    ''' value only reapplies the style. Because a copy is restored, later edits do not change
    ''' _fillSettings or _lineGroups.
    ''' </summary>
    Public Sub GhostReset()
        Select Case _fillSelection
            Case 0
                BorderHistoSettings.HistoFill = AppHelpers.DeepClone(_fillSettings)
            Case 1
                BorderHistoSettings.PlotFill = AppHelpers.DeepClone(_fillSettings)

            Case 2
                BorderHistoSettings.HistoFrame = AppHelpers.DeepClone(_lineGroups)
            Case 3
                BorderHistoSettings.PlotFrame = AppHelpers.DeepClone(_lineGroups)
        End Select
        PersistSettings()
    End Sub


    ''' <summary>
    ''' Both buttons close the form; only ButtonNc1 clears _cancelled first.
    ''' </summary>
    Private Sub OnDialogButtonClick(ByVal sender As Object, _
                                    ByVal e As System.EventArgs)
        ' Dispatches on the sender's Name, the same way the combo handler does.
        Dim sndr As Button = sender
        Dim meas_name As String = sndr.Name
        Select Case meas_name
            Case ButtonNc1.Name
                ' Any code that reads _cancelled after the form closes sees False only on this
                ' path.
                _cancelled = False
                Me.Close()
            Case ButtonNc2.Name
                Me.Close()
        End Select
    End Sub


#End Region

End Class
End Namespace
