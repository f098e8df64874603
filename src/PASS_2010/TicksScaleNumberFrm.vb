' Provides a dialog that edits one chart axis's tick and scale settings: the major and minor tick
' modes, counts, interval, unit, tick lists, reference points and the extend-minor-ticks flag. On
' Load, InitFormText fills the controls from _axisParms.Ref. On that first pass it also wires the
' shared change handlers, the OK and Cancel buttons and the splitter's base width. After loading,
' each handler writes the edited value into _axisParms.Ref, copies it into _targetAxisParms.Ref
' and calls UpdateAxisPreview. UpdateAxisPreview passes both parameter sets, the axis index and
' the loadingform flag to AxisTextDrawing.ApplyAxisSettings. The caller sets the Friend fields
' before showing the form and reads _dialogCancelled afterwards.
Imports System.ComponentModel
Imports Controls
Imports Charting

Namespace PASS_2010
Public NotInheritable Class TicksScaleNumberFrm
    ''' <summary>
    ''' False while the form is being filled and True once Load finishes. The init helpers attach
    ''' handlers only while it is False, and every change handler does nothing while it is False, so
    ''' the control updates made by InitFormText neither write back nor redraw.
    ''' </summary>
    Private loadingform As Boolean = False
    ''' <summary>
    ''' Stays True unless OK is clicked, so Cancel and closing the window from its title bar both
    ''' report a cancelled dialog.
    ''' </summary>
    Friend _dialogCancelled As Boolean = True
    Friend _targetAxisParms As Charting2.AxisParmsType
    Friend _axisParms As Charting2.AxisParmsType
    Friend _caption As String
    ''' <summary>
    ''' A value of 0 disables MajorPanel on load and any other value enables it; _minorSectionState
    ''' does the same for MinorPanel.
    ''' </summary>
    Friend _majorSectionState As Integer
    Friend _minorSectionState As Integer
    Friend _axisIndex As Integer

    Private _fontsize As Integer = 19
    ''' <summary>
    ''' norm_splitdist is the scaled splitter distance taken at first init and is the largest
    ''' distance the splitter may keep. pre_splitterpos is the last distance that was accepted, and
    ''' it is reapplied on resize.
    ''' </summary>
    Private pre_splitterpos, norm_splitdist As Integer
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Order matters here: InitFormText runs while loadingform is False, so handlers get attached
    ''' and setting control values triggers no write-back. The first preview is drawn next, and only
    ''' after that does the flag turn True.
    ''' </summary>
    Private Sub TicksScaleNumberFrm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.BackColor = AppGlobals.GridSettings.BackgroundColor
        ScreenLayoutHelper.ScaleForm(Me)

        InitFormText()
        If _majorSectionState = 0 Then
            MajorPanel.Enabled = False
        Else
            MajorPanel.Enabled = True
        End If
        If _minorSectionState = 0 Then
            MinorPanel.Enabled = False
        Else
            MinorPanel.Enabled = True
        End If


        UpdateAxisPreview()
        ' Set last, so the control events raised during init are ignored and only later user edits
        ' reach the handlers.
        loadingform = True

    End Sub

    ''' <summary>
    ''' Redraws the preview from the current parameter values without rereading or resetting any
    ''' control.
    ''' </summary>
    Public Sub GhostReset()
        UpdateAxisPreview()
    End Sub

    ''' <summary>
    ''' The call from Load passes loadingform as False; calls made from the change handlers pass
    ''' True.
    ''' </summary>
    Private Sub UpdateAxisPreview()
        AxisTextDrawing.ApplyAxisSettings(loadingform, _axisIndex, _axisParms, _targetAxisParms)
    End Sub

    Private Sub InitFormText()
        Me.Text = _caption
        Dim interval_key As String
        ' The two resource keys choose the item lists that LoadComboFromKey puts into the unit and
        ' interval combos.
        Dim unit_key As String = StringTable5.GetResourceId(304415)

        InitCombo_Clicked(MajorUnitCombo, unit_key, _axisParms.Ref.MajorUnitType)
        InitRadio_Checked(MajorCountRadio, MajorListRadio, MajorIntervalRadio, MajorAutoRadio, _axisParms.Ref.MajorType)
        ' Uses the three-radio overload: MinorType 0 checks Auto, 1 checks Count and 3 checks
        ' List, while 2 or any other value checks none.
        InitRadio_Checked(MinorAutoRadio, MinorCountRadio, MinorListRadio, _axisParms.Ref.MinorType)

        ' Writes the type implied by the checked radio back into both parameter sets. Because
        ' loadingform is still False, it does not read the spinners.
        ChangeVisibilityENABLED(1, _axisParms.Ref.MajorType, _targetAxisParms.Ref.MajorType)
        ChangeVisibilityENABLED(3, _axisParms.Ref.MinorType, _targetAxisParms.Ref.MinorType)

        InitSpinnerCount_Changed(MajorCountSpin, _axisParms.Ref.MajorCountIn)
        InitSpinnerCount_Changed(MinorCountSpin, _axisParms.Ref.MinorCountIn)

        interval_key = StringTable5.GetResourceId(68062)
        InitCombo_ValueChanged(MajorIntervalCombo, interval_key, _axisParms.Ref.MajorUnitIn)

        ' All four boxes pass 0, the only number that attaches the Leave handler.
        InitMajorTickTextBox(0, MajorListTextBox, _axisParms.Ref.MajorList)
        InitMajorTickTextBox(0, MinorListTextBox, _axisParms.Ref.MinorList)
        InitMajorTickTextBox(0, MinRefTextBox, _axisParms.Ref.MinRefPtStr)
        InitMajorTickTextBox(0, MaxRefTextBox, _axisParms.Ref.MaxRefPtStr)

        InitChk_Clicked(ExtendMinorTicksCheck, _axisParms.Ref.ExtendMinorTicks)

        ' Handlers are attached only on the loading pass; a call made with loadingform True would
        ' only refresh the values.
        If loadingform = False Then
            AddHandler OkButton.Click, AddressOf PreviewButtonMouseClick
            AddHandler CancelButton.Click, AddressOf PreviewButtonMouseClick
            RichTextFormatter.AttachHandlers(Me, RichTextFormatter.ContentKind.Page)
        End If

        If loadingform = False Then
            ' The designer distance is scaled once with ScaleX and becomes the cap enforced in
            ' SplitContainer_SplitterMoved. Setting SplitterDistance here raises SplitterMoved,
            ' which is ignored because loadingform is still False.
            norm_splitdist = ScreenLayoutHelper.ScaleX(SplitContainer.SplitterDistance)
            pre_splitterpos = norm_splitdist
            SplitContainer.SplitterDistance = norm_splitdist
            SplitContainer.IsSplitterFixed = False
        End If
    End Sub

    ''' <summary>
    ''' One handler serves both OK and Cancel and tells them apart by control Name.
    ''' </summary>
    Private Sub PreviewButtonMouseClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim sendr As String = CType(sender, Button).Name
        Select Case sendr
            Case OkButton.Name
                ' The focus goes to OK first, so a value typed in a box is taken as it is when the
                ' mouse clicks OK (its access key, Alt+O, clicks without moving the focus).
                OkButton.Focus()
                _dialogCancelled = False
                Me.Close()
            Case CancelButton.Name
                Me.Close()

        End Select


    End Sub

    Private Sub CheckBox_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        If loadingform = True Then
            Select Case CType(sender, CheckBox).Name
                Case ExtendMinorTicksCheck.Name
                    ' SetValueFromCheck writes the box's state into ExtendMinorTicks, which is
                    ' then mirrored to the target.
                    PlotHelpers.SetValueFromCheck(ExtendMinorTicksCheck, _axisParms.Ref.ExtendMinorTicks)
                    _targetAxisParms.Ref.ExtendMinorTicks = _axisParms.Ref.ExtendMinorTicks
            End Select
            UpdateAxisPreview()
        End If
    End Sub

    ''' <summary>
    ''' Catches an interval typed into the combo, because typing does not raise
    ''' SelectedIndexChanged. The text goes through PlotHelpers.ParseAbsoluteDouble before it is
    ''' stored.
    ''' </summary>
    Private Sub ComboBox_Leave(ByVal sender As Object, ByVal e As EventArgs)
        If loadingform = True Then
            Select Case CType(sender, ComboBox).Name
                Case MajorIntervalCombo.Name
                    _axisParms.Ref.MajorUnitIn = PlotHelpers.ParseAbsoluteDouble(MajorIntervalCombo.Text)
                    _targetAxisParms.Ref.MajorUnitIn = _axisParms.Ref.MajorUnitIn
            End Select
            UpdateAxisPreview()
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both for the radio losing the check and for the one gaining it. Only
    ''' the checked one passes the test below, so a mode change is applied and previewed once.
    ''' </summary>
    Private Sub RadioButton_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)

        If loadingform = True Then
            If CType(sender, RadioButton).Checked = True Then
                Dim the_name As String = CType(sender, RadioButton).Name


                ' Each major case makes the same call, and so does each minor case;
                ' ChangeVisibilityENABLED finds out for itself which radio is checked.
                Select Case the_name
                    Case Me.MajorCountRadio.Name
                        ChangeVisibilityENABLED(1, _axisParms.Ref.MajorType, _targetAxisParms.Ref.MajorType)
                    Case Me.MajorListRadio.Name
                        ChangeVisibilityENABLED(1, _axisParms.Ref.MajorType, _targetAxisParms.Ref.MajorType)
                    Case Me.MajorIntervalRadio.Name
                        ChangeVisibilityENABLED(1, _axisParms.Ref.MajorType, _targetAxisParms.Ref.MajorType)
                    Case Me.MajorAutoRadio.Name
                        ChangeVisibilityENABLED(1, _axisParms.Ref.MajorType, _targetAxisParms.Ref.MajorType)
                    Case Me.MinorAutoRadio.Name
                        ChangeVisibilityENABLED(3, _axisParms.Ref.MinorType, _targetAxisParms.Ref.MinorType)
                    Case Me.MinorCountRadio.Name
                        ChangeVisibilityENABLED(3, _axisParms.Ref.MinorType, _targetAxisParms.Ref.MinorType)
                    Case Me.MinorListRadio.Name
                        ChangeVisibilityENABLED(3, _axisParms.Ref.MinorType, _targetAxisParms.Ref.MinorType)
                End Select
                UpdateAxisPreview()
            End If
        End If

    End Sub

    Private Sub ComboBox_SelectIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        If loadingform = True Then
            Select Case CType(sender, ComboBox).Name
                Case MajorUnitCombo.Name
                    ' Stores the list position itself, and InitCombo_Clicked sets SelectedIndex
                    ' straight from MajorUnitType, so reordering the combo's items changes what
                    ' stored values mean.
                    _axisParms.Ref.MajorUnitType = MajorUnitCombo.SelectedIndex
                    _targetAxisParms.Ref.MajorUnitType = _axisParms.Ref.MajorUnitType
                Case MajorIntervalCombo.Name
                    _axisParms.Ref.MajorUnitIn = PlotHelpers.ParseAbsoluteDouble(MajorIntervalCombo.Text)
                    _targetAxisParms.Ref.MajorUnitIn = _axisParms.Ref.MajorUnitIn

            End Select
            UpdateAxisPreview()
        End If

    End Sub

    Private Sub Textbox_Leave(ByVal sender As Object, ByVal e As EventArgs)
        If loadingform = True Then

            ' Acts only if the user edited the text. Clearing Modified means tabbing through the
            ' box again without typing neither reapplies nor redraws. The text is stored as typed,
            ' without parsing.
            If CType(sender, TextBox).Modified = True Then
                CType(sender, TextBox).Modified = False
                Select Case CType(sender, TextBox).Name
                    Case MajorListTextBox.Name
                        _axisParms.Ref.MajorList = MajorListTextBox.Text
                        _targetAxisParms.Ref.MajorList = _axisParms.Ref.MajorList


                    Case MinorListTextBox.Name
                        _axisParms.Ref.MinorList = MinorListTextBox.Text
                        _targetAxisParms.Ref.MinorList = _axisParms.Ref.MinorList

                    Case MaxRefTextBox.Name
                        _axisParms.Ref.MaxRefPtStr = MaxRefTextBox.Text
                        _targetAxisParms.Ref.MaxRefPtStr = _axisParms.Ref.MaxRefPtStr

                    Case MinRefTextBox.Name
                        _axisParms.Ref.MinRefPtStr = MinRefTextBox.Text
                        _targetAxisParms.Ref.MinRefPtStr = _axisParms.Ref.MinRefPtStr

                End Select
                UpdateAxisPreview()
            End If

        End If

    End Sub

    Private Sub NumericalSpinner_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)

        If loadingform = True Then

            Select Case CType(sender, SpinBoxNC).Name
                Case MajorCountSpin.Name
                    ' Stores the magnitude of the rounded value: -4 becomes 4, and CInt rounds
                    ' halves to even, so 2.5 becomes 2.
                    _axisParms.Ref.MajorCountIn = Math.Abs(CInt(MajorCountSpin.Value))
                    _targetAxisParms.Ref.MajorCountIn = _axisParms.Ref.MajorCountIn

                Case MinorCountSpin.Name
                    _axisParms.Ref.MinorCountIn = Math.Abs(CInt(MinorCountSpin.Value))
                    _targetAxisParms.Ref.MinorCountIn = _axisParms.Ref.MinorCountIn

            End Select
            UpdateAxisPreview()
        End If

    End Sub

    ''' <summary>
    ''' Any nonzero value checks the box. The ByRef selection is only read here.
    ''' </summary>
    Private Sub InitChk_Clicked(ByRef the_checked_box As CheckBox, ByRef CurrentThisCheckBoxSelection As Integer)
        If loadingform = False Then
            AddHandler the_checked_box.CheckedChanged, AddressOf CheckBox_Clicked
        End If

        If CurrentThisCheckBoxSelection = 0 Then
            the_checked_box.Checked = False
        Else
            the_checked_box.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Wires both Leave and SelectedIndexChanged so that typed and picked intervals are both
    ''' captured. The items are loaded before Text is set.
    ''' </summary>
    Private Sub InitCombo_ValueChanged(ByRef combo_box_name As ComboBoxNC, ByVal the_test_string As String, ByVal the_double As Double)

        If loadingform = False Then
            AddHandler CType(combo_box_name, Control).Leave, AddressOf ComboBox_Leave
            AddHandler CType(combo_box_name, ComboBox).SelectedIndexChanged, AddressOf ComboBox_SelectIndexChanged
            AppHelpers.LoadComboFromKey(combo_box_name, the_test_string)
        End If

        combo_box_name.Text = PlotHelpers.DoubleToStringOrEmpty(the_double)

    End Sub

    ''' <summary>
    ''' Items must be loaded before SelectedIndex is assigned. An index outside the loaded items,
    ''' other than -1, makes WinForms throw ArgumentOutOfRangeException.
    ''' </summary>
    Private Sub InitCombo_Clicked(ByRef combo_box_name As ComboBoxNC, ByVal the_test_string As String, ByVal Current_Index As Integer)

        If loadingform = False Then
            AddHandler CType(combo_box_name, ComboBox).SelectedIndexChanged, AddressOf ComboBox_SelectIndexChanged

            AppHelpers.LoadComboFromKey(combo_box_name, the_test_string)
        End If

        combo_box_name.SelectedIndex = Current_Index



    End Sub

    ''' <summary>
    ''' Values 0 to 3 check the radios in argument order. Any other value leaves them all unchecked,
    ''' and ChangeVisibilityENABLED then keeps the stored type unchanged.
    ''' </summary>
    Private Sub InitRadio_Checked(ByRef radio_one As RadioButtonNC, ByRef radio_two As RadioButtonNC, ByRef radio_three As RadioButtonNC, ByRef radio_four As RadioButtonNC, ByRef current_setting As Integer)
        If loadingform = False Then
            AddHandler CType(radio_one, RadioButton).CheckedChanged, AddressOf RadioButton_CheckedChanged
            AddHandler CType(radio_two, RadioButton).CheckedChanged, AddressOf RadioButton_CheckedChanged
            AddHandler CType(radio_three, RadioButton).CheckedChanged, AddressOf RadioButton_CheckedChanged
            AddHandler CType(radio_four, RadioButton).CheckedChanged, AddressOf RadioButton_CheckedChanged
        End If

        Select Case current_setting

            Case 0
                radio_one.Checked = True
            Case 1
                radio_two.Checked = True
            Case 2
                radio_three.Checked = True
            Case 3
                radio_four.Checked = True
            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Three-radio variant: 0 and 1 check the first two radios and 3 checks the third. A value of
    ''' 2, or any other, checks nothing, matching the minor type codes, which skip 2.
    ''' </summary>
    Private Sub InitRadio_Checked(ByRef radio_one As RadioButtonNC, ByRef radio_two As RadioButtonNC, ByRef radio_three As RadioButtonNC, ByRef current_setting As Integer)


        If loadingform = False Then
            AddHandler CType(radio_one, RadioButton).CheckedChanged, AddressOf RadioButton_CheckedChanged
            AddHandler CType(radio_two, RadioButton).CheckedChanged, AddressOf RadioButton_CheckedChanged
            AddHandler CType(radio_three, RadioButton).CheckedChanged, AddressOf RadioButton_CheckedChanged
        End If

        Select Case current_setting

            Case 0
                radio_one.Checked = True
            Case 1
                radio_two.Checked = True
            Case 3
                radio_three.Checked = True
            Case 2
            Case Else

        End Select
    End Sub

    Private Sub InitSpinnerCount_Changed(ByRef spin_one As SpinBoxNC, ByVal current_value As Integer)
        If loadingform = False Then
            AddHandler CType(spin_one, NumericUpDown).ValueChanged, AddressOf NumericalSpinner_ValueChanged
        End If
        ' NumericUpDown.Value throws ArgumentOutOfRangeException outside Minimum to Maximum, so a
        ' stored count must fit the spinner's range.
        spin_one.Value = CInt(current_value)

    End Sub

    ''' <summary>
    ''' Only textbox_number 0 attaches the Leave handler; other numbers just set the text.
    ''' </summary>
    Private Sub InitMajorTickTextBox(ByVal textbox_number As Integer, ByRef textbox_List As TextBoxNC, ByVal the_major_ticks As String)

        If loadingform = False Then

            Select Case textbox_number

                Case 0

                    AddHandler CType(textbox_List, Control).Leave, AddressOf Textbox_Leave

                Case Else
            End Select

        End If

        textbox_List.Text = the_major_ticks


    End Sub

    ''' <summary>
    ''' tick_type 1 covers the major group and 3 the minor group. The checked radio's type code is
    ''' written into current_setting, the group's inputs are enabled or disabled, and the code is
    ''' copied into new_setting. For example, with MinorListRadio checked, MinorType becomes 3 in
    ''' both sets, MinorListTextBox is enabled and ExtendMinorTicksCheck is disabled. If no radio in
    ''' the group is checked, or tick_type is something else, the old value is copied unchanged.
    ''' </summary>
    Private Sub ChangeVisibilityENABLED(ByVal tick_type As Integer, ByRef current_setting As Integer, ByRef new_setting As Integer)

        Select Case tick_type

            Case 1
                If MajorCountRadio.Checked = True Then
                    current_setting = 0
                    MajorCountSpin.Enabled = False
                    MajorIntervalCombo.Enabled = False
                    MajorUnitCombo.Enabled = False
                    MajorListTextBox.Enabled = False
                    RefPointPanel.Enabled = False

                ElseIf MajorListRadio.Checked = True Then
                    current_setting = 1
                    MajorCountSpin.Enabled = True
                    MajorIntervalCombo.Enabled = False
                    MajorUnitCombo.Enabled = False
                    MajorListTextBox.Enabled = False
                    RefPointPanel.Enabled = True

                    ' Once loading is over, choosing this mode stores the spinner's current value
                    ' at once, so the count is saved even if the spinner is never touched.
                    If loadingform = True Then
                        _axisParms.Ref.MajorCountIn = Math.Abs(CInt(MajorCountSpin.Value))
                        _targetAxisParms.Ref.MajorCountIn = _axisParms.Ref.MajorCountIn
                    End If

                ElseIf MajorIntervalRadio.Checked = True Then
                    current_setting = 2
                    MajorCountSpin.Enabled = False
                    MajorIntervalCombo.Enabled = True
                    MajorUnitCombo.Enabled = True
                    MajorListTextBox.Enabled = False

                    RefPointPanel.Enabled = True

                ElseIf MajorAutoRadio.Checked = True Then
                    current_setting = 3
                    MajorCountSpin.Enabled = False
                    MajorIntervalCombo.Enabled = False
                    MajorUnitCombo.Enabled = False
                    MajorListTextBox.Enabled = True
                    RefPointPanel.Enabled = False

                End If


            Case 3
                If MinorAutoRadio.Checked = True Then
                    current_setting = 0
                    MinorCountSpin.Enabled = False
                    MinorListTextBox.Enabled = False
                    ExtendMinorTicksCheck.Enabled = True

                ElseIf MinorCountRadio.Checked = True Then
                    current_setting = 1
                    MinorCountSpin.Enabled = True
                    MinorListTextBox.Enabled = False
                    ExtendMinorTicksCheck.Enabled = True

                    ' Same as in the major group: switching to Count captures the current spinner
                    ' value straight away.
                    If loadingform = True Then
                        _axisParms.Ref.MinorCountIn = Math.Abs(CInt(MinorCountSpin.Value))
                        _targetAxisParms.Ref.MinorCountIn = _axisParms.Ref.MinorCountIn
                    End If


                ElseIf MinorListRadio.Checked = True Then
                    current_setting = 3
                    MinorCountSpin.Enabled = False
                    MinorListTextBox.Enabled = True
                    ExtendMinorTicksCheck.Enabled = False

                End If

        End Select
        new_setting = current_setting
    End Sub

    ''' <summary>
    ''' Reapplies the last accepted splitter distance whenever the form is resized.
    ''' </summary>
    Private Sub FormResize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        AppHelpers.SetSplitPanelCollapsed(pre_splitterpos, SplitContainer)
    End Sub

    Private Sub SplitContainer_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer.SplitterMoved
        If loadingform = True Then

            ' Clamps a drag beyond the cap: with norm_splitdist at 180, moving to 200 snaps back
            ' to 180. The reset raises SplitterMoved again, but that pass finds 180 not greater
            ' than 180 and leaves it.
            If SplitContainer.SplitterDistance > norm_splitdist Then
                SplitContainer.SplitterDistance = norm_splitdist
            End If

            pre_splitterpos = SplitContainer.SplitterDistance

            AppHelpers.SetSplitPanelCollapsed(pre_splitterpos, SplitContainer)

        End If

    End Sub

    Private Sub TicksScaleNumberFrm_HelpButtonClicked(sender As Object, e As CancelEventArgs) Handles Me.HelpButtonClicked
        ' Passes an empty string and zero to LabelFormatter.ApplyLabelTemplate. e.Cancel is left
        ' untouched, so the form's default help-button handling still proceeds.
        LabelFormatter.ApplyLabelTemplate(String.Empty, 0)
    End Sub

End Class
End Namespace
