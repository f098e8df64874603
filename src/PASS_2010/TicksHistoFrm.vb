' A dialog for the tick settings of a histogram axis. It fills its controls from CurrentAxisParms
' and the skip fields. Each change the user makes is written into CurrentAxisParms, copied into
' EditAxisParms, and then HistogramLayout.ApplyAxisParams is called through SetContols. The
' loading flag splits two phases: on the first init pass it is False, so the Attach helpers hook
' handlers and fill combo lists while the handlers ignore the values being set; once Load sets it
' True, the handlers act. SetMajorTickTypeHisto turns whichever radio is checked into a tick-type
' code and enables the matching controls.
Imports Charting
Imports Controls

Namespace PASS_2010
Public Class TicksHistoFrm
    Inherits System.Windows.Forms.Form

#Region "  Instance variables & objects  "

    ''' <summary>
    ''' Despite its name, this is False until Load finishes and True afterward. Every handler does
    ''' nothing while it is False, so values set during init are not written back. The Attach
    ''' helpers only add handlers while it is False.
    ''' </summary>
    Dim loading As Boolean = False
    ''' <summary>
    ''' Starts True and only the OK button clears it, so closing the form any other way leaves it
    ''' True.
    ''' </summary>
    Friend Cancelled As Boolean = True
    ''' <summary>
    ''' Every handler writes a new value here first, then copies that value into EditAxisParms, so
    ''' each member the user edits matches in both objects. Members are reached through .Ref.
    ''' </summary>
    Friend CurrentAxisParms As Charting2.AxisParmsType
    Friend EditAxisParms As Charting2.AxisParmsType
    Friend Title As String

    ''' <summary>
    ''' Used only as an argument to HistogramLayout.ApplyAxisParams.
    ''' </summary>
    Friend TicksMode As Integer
    ''' <summary>
    ''' At Load, a value of 0 disables the major ticks panel (PanelNC29) and any other value enables
    ''' it; MinorGroupMode does the same for PanelNC116.
    ''' </summary>
    Friend MajorGroupMode As Integer
    Friend MinorGroupMode As Integer
    ''' <summary>
    ''' 0 selects the automatic radio and disables the matching spinner; 1 selects the count radio
    ''' and enables the spinner. Other values leave the radios and spinner as they were. The same
    ''' codes apply to MidSkipMode.
    ''' </summary>
    Friend BndSkipMode As Integer
    ''' <summary>
    ''' Stored from the spinner as read, without the absolute value that the tick counts get.
    ''' </summary>
    Friend BndSkipValue As Integer
    Friend MidSkipMode As Integer
    Friend MidSkipValue As Integer

    Private firstColWidth As Integer = 23
    ''' <summary>
    ''' spltrDist is the scaled designer splitter position and acts as the upper limit in
    ''' SplitterMoved. lastSpltrDist is the last accepted position and is reused on resize.
    ''' </summary>
    Private lastSpltrDist As Integer
    Private spltrDist As Integer


#End Region

#Region " Form events "


    ''' <summary>
    ''' The order matters. init runs while loading is False, so it hooks handlers and sets control
    ''' values without the handlers reacting. SetContols then applies the first layout, and only
    ''' after that is loading switched on.
    ''' </summary>
    Private Sub TicksHistoFrm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.BackColor = AppGlobals.GridSettings.BackgroundColor
        ScreenLayoutHelper.ScaleForm(Me)

        init()

        If MajorGroupMode = 0 Then
            '//disable major ticks group
            PanelNC29.Enabled = False
        Else
            PanelNC29.Enabled = True
        End If
        If MinorGroupMode = 0 Then
            '//disable minor ticks group
            PanelNC116.Enabled = False
        Else
            PanelNC116.Enabled = True
        End If

        SetContols()
        loading = True


    End Sub

#End Region

#Region "  Form propertiess properties  "

    ''' <summary>
    ''' Re-runs the layout step using the fields and parms as they are now.
    ''' </summary>
    Public Sub GhostReset()
        SetContols()
    End Sub

    ''' <summary>
    ''' The shared refresh called after every handled change. It passes the loading flag, the tick
    ''' mode, both skip settings and both parms objects.
    ''' </summary>
    Private Sub SetContols()
        HistogramLayout.ApplyAxisParams(loading, TicksMode, _
                            BndSkipValue, BndSkipMode, _
                            MidSkipValue, MidSkipMode, _
                            CurrentAxisParms, EditAxisParms)
    End Sub
    ''' <summary>
    ''' Each Attach helper sets a control from its source value and, on the first pass only, hooks
    ''' its handler. The radios must be set before SetMajorTickTypeHisto reads their Checked state.
    ''' </summary>
    Private Sub init()
        Me.Text = Title
        Dim intervalKey As String
        Dim unitTypeKey As String = "MajorUnitType"

        '//major ticks
        AttachComboToMemberM(DropDown_MajIntervalType, unitTypeKey, CurrentAxisParms.Ref.MajorUnitType)
        ' Codes 0 to 5 map in order to the six radios passed; any other code checks none of them.
        AttachRadiosToMemberA(Radio_AutoUsingRange, Radio_MajorFrequency, _
                             Radio_MajorInterval, Radio_MajorList, _
                             Radio_UseBins, Radio_UseMidpoints, _
                             CurrentAxisParms.Ref.MajorType)

        '//minor ticks
        AttachRadiosToMemberM(Radio_MinorAuto, Radio_MinorFrequency, _
                             Radio_MinorList, _
                             CurrentAxisParms.Ref.MinorType)

        ' A mode outside 0 and 1 changes neither radio nor the spinner's Enabled state.
        Select Case BndSkipMode
            Case 0
                Radio_BndSkipAuto.Checked = True
                Spin_BndSkip.Enabled = False
            Case 1
                Radio_BndSkipCount.Checked = True
                Spin_BndSkip.Enabled = True
        End Select

        Select Case MidSkipMode
            Case 0
                Radio_MidSkipAuto.Checked = True
                Spin_MidSkip.Enabled = False
            Case 1
                Radio_MidSkipCount.Checked = True
                Spin_MidSkip.Enabled = True
        End Select

        ' Runs after the radios are set, so the type codes come from them. If no radio of a group
        ' is checked, the stored code is kept and copied to EditAxisParms.
        SetMajorTickTypeHisto(1, CurrentAxisParms.Ref.MajorType, EditAxisParms.Ref.MajorType)
        SetMajorTickTypeHisto(3, CurrentAxisParms.Ref.MinorType, EditAxisParms.Ref.MinorType)

        AttachSpinBoxToMemberM(Spin_MajorCount, CurrentAxisParms.Ref.MajorCountIn)
        AttachSpinBoxToMemberM(Spin_MinorCount, CurrentAxisParms.Ref.MinorCountIn)

        ' The skip spinners are set from the skip fields, not from the parms.
        AttachSpinBoxToMemberM(Spin_BndSkip, BndSkipValue)
        AttachSpinBoxToMemberM(Spin_MidSkip, MidSkipValue)

        '//drop-down group
        intervalKey = "MajorUnitIn"
        AttachComboToMemberA(Combo_MajorInterval, intervalKey, CurrentAxisParms.Ref.MajorUnitIn)

        '//list (major,minor, & numbers) controls
        AttachTextboxListBnd(0, TextBox_MajorList, CurrentAxisParms.Ref.MajorList)
        ' Assigning Text from code leaves TextBox.Modified False, so these values are not treated
        ' as edits when the box later loses focus.
        AttachTextboxListBnd(0, TextBox_MinorList, CurrentAxisParms.Ref.MinorList)
        AttachTextboxListBnd(0, TextBox_MinRefPt, CurrentAxisParms.Ref.MinRefPtStr)
        AttachTextboxListBnd(0, TextBox_MaxRefPt, CurrentAxisParms.Ref.MaxRefPtStr)


        AttachCheckBoxM(Check_ExtendTicks, CurrentAxisParms.Ref.ExtendMinorTicks)

        ' The skip radios and the two buttons are hooked here rather than by a helper. The guard
        ' means they are hooked only on the pass before Load sets loading.
        If Not loading Then
            AddHandler Radio_BndSkipAuto.CheckedChanged, AddressOf RadioChangedHandler
            AddHandler Radio_BndSkipCount.CheckedChanged, AddressOf RadioChangedHandler
            AddHandler Radio_MidSkipAuto.CheckedChanged, AddressOf RadioChangedHandler
            AddHandler Radio_MidSkipCount.CheckedChanged, AddressOf RadioChangedHandler

            AddHandler OkBtn.Click, AddressOf ButtonHandler
            AddHandler CancelBtn.Click, AddressOf ButtonHandler


            RichTextFormatter.AttachHandlers(Me, RichTextFormatter.ContentKind.Page)
        End If

        If Not loading Then
            '//set draggers
            spltrDist = ScreenLayoutHelper.ScaleX(SplitContainer1.SplitterDistance)
            lastSpltrDist = spltrDist
            SplitContainer1.SplitterDistance = spltrDist
            SplitContainer1.IsSplitterFixed = False
        End If
    End Sub

#End Region


#Region "Button handlers"
    Private Sub ButtonHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The sender is matched by control name, so the buttons must keep distinct names.
        Select Case DirectCast(sender, Button).Name
            Case OkBtn.Name
                ' The Close button (OkBtn) clears Cancelled before closing. CancelBtn closes and
                ' leaves Cancelled unchanged.
                Cancelled = False
                Me.Close()
            Case CancelBtn.Name
                Me.Close()
        End Select
    End Sub
#End Region

#Region "Checkbox handlers"

    ''' <summary>
    ''' After Load, copies the box's checked state into ExtendMinorTicks through SetValueFromCheck,
    ''' mirrors it, and refreshes.
    ''' </summary>
    Private Sub CheckBoxHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If loading Then
            Select Case DirectCast(sender, CheckBox).Name
                Case CType(Check_ExtendTicks, Control).Name
                    PlotHelpers.SetValueFromCheck(Check_ExtendTicks, CurrentAxisParms.Ref.ExtendMinorTicks)
                    EditAxisParms.Ref.ExtendMinorTicks = CurrentAxisParms.Ref.ExtendMinorTicks
            End Select
            SetContols()
        End If
    End Sub
#End Region

#Region "DropDown handlers"

    ''' <summary>
    ''' Hooked to Leave of the interval combo, so typed text is committed when focus moves even if
    ''' no list item was picked. ParseAbsoluteDouble converts the text before it is stored in both
    ''' parms.
    ''' </summary>
    Private Sub ComboHandlerM(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If loading Then
            Select Case DirectCast(sender, ComboBox).Name
                Case CType(Combo_MajorInterval, Control).Name
                    CurrentAxisParms.Ref.MajorUnitIn = PlotHelpers.ParseAbsoluteDouble(CType(Combo_MajorInterval, ComboBox).Text)
                    EditAxisParms.Ref.MajorUnitIn = CurrentAxisParms.Ref.MajorUnitIn
            End Select
            SetContols()
        End If
    End Sub

    ''' <summary>
    ''' Handles SelectedIndexChanged from both combos. The unit-type drop-down stores its index as
    ''' the unit type, and the interval combo stores its parsed text.
    ''' </summary>
    Private Sub ComboHandlerA(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If loading Then
            Select Case DirectCast(sender, ComboBox).Name
                Case CType(DropDown_MajIntervalType, Control).Name
                    CurrentAxisParms.Ref.MajorUnitType = CType(DropDown_MajIntervalType, ComboBox).SelectedIndex
                    EditAxisParms.Ref.MajorUnitType = CurrentAxisParms.Ref.MajorUnitType

                Case CType(Combo_MajorInterval, Control).Name
                    CurrentAxisParms.Ref.MajorUnitIn = PlotHelpers.ParseAbsoluteDouble(CType(Combo_MajorInterval, ComboBox).Text)
                    EditAxisParms.Ref.MajorUnitIn = CurrentAxisParms.Ref.MajorUnitIn
            End Select
            SetContols()
        End If
    End Sub
    ''' <summary>
    ''' Acts only on the radio that became checked. The radio being unchecked also raises
    ''' CheckedChanged and is ignored, so each click refreshes once. Major and minor radios
    ''' re-derive their type code; skip radios set their mode to 0 or 1 and toggle their spinner.
    ''' </summary>
    Private Sub RadioChangedHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If loading Then
            If DirectCast(sender, RadioButton).Checked Then
                Select Case DirectCast(sender, RadioButton).Name
                    Case CType(Radio_UseMidpoints, Control).Name, CType(Radio_UseBins, Control).Name, CType(Radio_AutoUsingRange, Control).Name, _
                        CType(Radio_MajorFrequency, Control).Name, CType(Radio_MajorInterval, Control).Name, CType(Radio_MajorList, Control).Name
                        SetMajorTickTypeHisto(1, CurrentAxisParms.Ref.MajorType, EditAxisParms.Ref.MajorType)
                    Case CType(Radio_MinorAuto, Control).Name, CType(Radio_MinorFrequency, Control).Name, CType(Radio_MinorList, Control).Name
                        SetMajorTickTypeHisto(3, CurrentAxisParms.Ref.MinorType, EditAxisParms.Ref.MinorType)

                    Case CType(Radio_BndSkipAuto, Control).Name
                        If Radio_BndSkipAuto.Checked Then
                            BndSkipMode = 0
                            Spin_BndSkip.Enabled = False
                        End If
                    Case CType(Radio_BndSkipCount, Control).Name
                        If Radio_BndSkipCount.Checked Then
                            BndSkipMode = 1
                            Spin_BndSkip.Enabled = True
                        End If
                    Case CType(Radio_MidSkipAuto, Control).Name
                        If Radio_MidSkipAuto.Checked Then
                            MidSkipMode = 0
                            Spin_MidSkip.Enabled = False
                        End If
                    Case CType(Radio_MidSkipCount, Control).Name
                        If Radio_MidSkipCount.Checked Then
                            MidSkipMode = 1
                            Spin_MidSkip.Enabled = True
                        End If

                End Select
                SetContols()
            End If
        End If
    End Sub
#End Region


#Region "Textbox handlers"
    ''' <summary>
    ''' Hooked to Leave, not TextChanged, so a list is committed only when the user leaves the box.
    ''' The Modified check skips boxes the user did not edit. Clearing Modified means the next Leave
    ''' needs a new edit.
    ''' </summary>
    Private Sub TextChangedHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If loading Then
            If CType(sender, TextBox).Modified Then

                DirectCast(sender, System.Windows.Forms.TextBox).Modified = False
                Select Case DirectCast(sender, TextBox).Name
                    Case CType(TextBox_MajorList, Control).Name
                        CurrentAxisParms.Ref.MajorList = CType(TextBox_MajorList, TextBox).Text
                        EditAxisParms.Ref.MajorList = CurrentAxisParms.Ref.MajorList
                    Case CType(TextBox_MinorList, Control).Name
                        CurrentAxisParms.Ref.MinorList = CType(TextBox_MinorList, TextBox).Text
                        EditAxisParms.Ref.MinorList = CurrentAxisParms.Ref.MinorList
                    Case CType(TextBox_MaxRefPt, Control).Name
                        CurrentAxisParms.Ref.MaxRefPtStr = CType(TextBox_MaxRefPt, TextBox).Text
                        EditAxisParms.Ref.MaxRefPtStr = CurrentAxisParms.Ref.MaxRefPtStr
                    Case CType(TextBox_MinRefPt, Control).Name
                        CurrentAxisParms.Ref.MinRefPtStr = CType(TextBox_MinRefPt, TextBox).Text
                        EditAxisParms.Ref.MinRefPtStr = CurrentAxisParms.Ref.MinRefPtStr
                End Select
                SetContols()
            End If
        End If
    End Sub

#End Region


#Region "Spinbox handlers "
    ''' <summary>
    ''' Tick counts are stored as absolute values, so a spinner reading -3 stores 3, while skip
    ''' values are stored as read. Convert.ToInt32 on a Decimal rounds half to even, so 2.5 becomes
    ''' 2.
    ''' </summary>
    Private Sub ValueChangedHandlerM(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If loading Then
            Select Case DirectCast(sender, SpinBoxNC).Name
                Case CType(Spin_MajorCount, Control).Name
                    CurrentAxisParms.Ref.MajorCountIn = System.Math.Abs(Convert.ToInt32(Spin_MajorCount.Value))
                    EditAxisParms.Ref.MajorCountIn = CurrentAxisParms.Ref.MajorCountIn
                Case CType(Spin_MinorCount, Control).Name
                    CurrentAxisParms.Ref.MinorCountIn = System.Math.Abs(Convert.ToInt32(Spin_MinorCount.Value))
                    EditAxisParms.Ref.MinorCountIn = CurrentAxisParms.Ref.MinorCountIn
                Case CType(Spin_BndSkip, Control).Name
                    BndSkipValue = System.Convert.ToInt32(Spin_BndSkip.Value)
                Case CType(Spin_MidSkip, Control).Name
                    MidSkipValue = System.Convert.ToInt32(Spin_MidSkip.Value)
            End Select
            SetContols()
        End If
    End Sub
#End Region

#Region " Attach controls "


    ''' <summary>
    ''' Any nonzero source value checks the box and 0 clears it. The ByRef argument is only read.
    ''' </summary>
    Private Sub AttachCheckBoxM(ByRef o_need_to_attach_event_handler As CheckBox, ByRef x_check As Integer)
        If Not loading Then
            AddHandler o_need_to_attach_event_handler.CheckedChanged, AddressOf CheckBoxHandler
        End If
        If x_check = 0 Then
            o_need_to_attach_event_handler.Checked = False
        Else
            o_need_to_attach_event_handler.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Used for the editable interval combo: Leave commits typed text and SelectedIndexChanged
    ''' commits picked items. The list is filled from the key only on the first pass. The text is
    ''' always set through DoubleToStringOrEmpty.
    ''' </summary>
    Private Sub AttachComboToMemberA(ByRef o_need_to_attach_event_handler As ComboBoxNC, ByVal x_labeltext As String, _
                                    ByVal x_value As Double)
        If Not loading Then
            AddHandler o_need_to_attach_event_handler.Leave, AddressOf ComboHandlerM
            AddHandler CType(o_need_to_attach_event_handler, ComboBox).SelectedIndexChanged, AddressOf ComboHandlerA
            AppHelpers.LoadComboFromKey(o_need_to_attach_event_handler, x_labeltext)
        End If
        With CType(o_need_to_attach_event_handler, ComboBox)
            .Text = PlotHelpers.DoubleToStringOrEmpty(x_value)
        End With
    End Sub
    ''' <summary>
    ''' Used for the unit-type drop-down, where the source integer is the selected index. An index
    ''' below -1 or past the loaded list makes ComboBox throw ArgumentOutOfRangeException.
    ''' </summary>
    Private Sub AttachComboToMemberM(ByRef o_need_to_attach_event_handler As ComboBoxNC, ByVal x_labeltext As String, _
                                  ByVal x_value As Integer)
        If Not loading Then
            AddHandler CType(o_need_to_attach_event_handler, ComboBox).SelectedIndexChanged, AddressOf ComboHandlerA
            AppHelpers.LoadComboFromKey(o_need_to_attach_event_handler, x_labeltext)
        End If
        With CType(o_need_to_attach_event_handler, ComboBox)
            .SelectedIndex = x_value
        End With
    End Sub

    Private Sub AttachRadiosToMemberA(ByRef o_auto_with_range As RadioButtonNC, ByRef o_frequency As RadioButtonNC, _
                                       ByRef o_interval_between As RadioButtonNC, ByRef o_list As RadioButtonNC, _
                                       ByRef o_bins As RadioButtonNC, ByRef o_midpoints As RadioButtonNC, _
                                       ByRef x_value As Integer)
        If Not loading Then
            AddHandler CType(o_auto_with_range, RadioButton).CheckedChanged, AddressOf RadioChangedHandler
            AddHandler CType(o_frequency, RadioButton).CheckedChanged, AddressOf RadioChangedHandler
            AddHandler CType(o_interval_between, RadioButton).CheckedChanged, AddressOf RadioChangedHandler
            AddHandler CType(o_list, RadioButton).CheckedChanged, AddressOf RadioChangedHandler
            AddHandler CType(o_bins, RadioButton).CheckedChanged, AddressOf RadioChangedHandler
            AddHandler CType(o_midpoints, RadioButton).CheckedChanged, AddressOf RadioChangedHandler
        End If
        Select Case x_value
            Case 0
                CType(o_auto_with_range, RadioButton).Checked = True 'auto with range
            Case 1
                CType(o_frequency, RadioButton).Checked = True 'number between
            Case 2
                CType(o_interval_between, RadioButton).Checked = True 'interval between
            Case 3
                CType(o_list, RadioButton).Checked = True 'list
            Case 4
                CType(o_bins, RadioButton).Checked = True 'bins
            Case 5
                CType(o_midpoints, RadioButton).Checked = True 'midpoints
        End Select
    End Sub
    ''' <summary>
    ''' Only codes 0, 1 and 3 have a minor radio, so a stored 2 or any other code leaves all three
    ''' unchecked.
    ''' </summary>
    Private Sub AttachRadiosToMemberM(ByRef o_minor_auto As RadioButtonNC, ByRef o_minor_freq As RadioButtonNC, _
                            ByRef o_minor_list As RadioButtonNC, ByRef x_value As Integer)
        If Not loading Then
            AddHandler CType(o_minor_auto, RadioButton).CheckedChanged, AddressOf RadioChangedHandler
            AddHandler CType(o_minor_freq, RadioButton).CheckedChanged, AddressOf RadioChangedHandler
            AddHandler CType(o_minor_list, RadioButton).CheckedChanged, AddressOf RadioChangedHandler
        End If
        Select Case x_value
            Case 0
                CType(o_minor_auto, RadioButton).Checked = True 'auto
            Case 1
                CType(o_minor_freq, RadioButton).Checked = True 'frequency
            Case 3
                CType(o_minor_list, RadioButton).Checked = True 'list
        End Select
    End Sub
    ''' <summary>
    ''' NumericUpDown throws ArgumentOutOfRangeException if x_val is outside its Minimum to Maximum
    ''' range.
    ''' </summary>
    Private Sub AttachSpinBoxToMemberM(ByRef o_need_to_attach_event_handler As SpinBoxNC, ByVal x_val As Integer)
        If Not loading Then
            AddHandler CType(o_need_to_attach_event_handler, NumericUpDown).ValueChanged, AddressOf ValueChangedHandlerM
        End If
        CType(o_need_to_attach_event_handler, NumericUpDown).Value = x_val
    End Sub
    ''' <summary>
    ''' Only x_i 0 hooks the Leave handler; any other value just sets the text.
    ''' </summary>
    Private Sub AttachTextboxListBnd(ByVal x_i As Integer, ByRef o_need_to_attach_event_handler As TextBoxNC, _
                                    ByVal x_list_member As String)
        If Not loading Then
            Select Case x_i
                Case 0
                    AddHandler CType(o_need_to_attach_event_handler, TextBox).Leave, AddressOf TextChangedHandler
            End Select
        End If
        CType(o_need_to_attach_event_handler, TextBox).Text = x_list_member
    End Sub
    ''' <summary>
    ''' x_switch 1 handles the major group and 3 the minor group. The radios are tested in a fixed
    ''' order and the first checked one sets the code. For example, with Radio_MajorInterval checked
    ''' the code becomes 2; the interval combo, unit drop-down and PanelNC71 are enabled, and the
    ''' count spinner, list box, PanelNC2 and PanelNC3 are disabled.
    ''' </summary>
    Private Sub SetMajorTickTypeHisto(ByVal x_switch As Integer, ByRef o_major_or_minor As Integer, ByRef x_memb_psi As Integer)
        Select Case x_switch
            Case 1
                If Radio_UseMidpoints.Checked Then
                    'Major tick type
                    o_major_or_minor = 5  '5=midpoints
                    Spin_MajorCount.Enabled = False 'count
                    Combo_MajorInterval.Enabled = False 'distance between
                    DropDown_MajIntervalType.Enabled = False 'distance between dropdown
                    TextBox_MajorList.Enabled = False 'list
                    PanelNC71.Enabled = False
                    PanelNC2.Enabled = False
                    ' PanelNC3 is enabled only for midpoints and PanelNC2 only for bins; every
                    ' other major choice disables both.
                    PanelNC3.Enabled = True


                ElseIf Radio_UseBins.Checked Then
                    o_major_or_minor = 4  '4=bins

                    Spin_MajorCount.Enabled = False 'count
                    Combo_MajorInterval.Enabled = False 'distance between
                    DropDown_MajIntervalType.Enabled = False 'distance between dropdown
                    TextBox_MajorList.Enabled = False 'list
                    PanelNC71.Enabled = False
                    PanelNC2.Enabled = True
                    PanelNC3.Enabled = False


                ElseIf Radio_AutoUsingRange.Checked Then
                    o_major_or_minor = 0  '0=autoUsingRange
                    Spin_MajorCount.Enabled = False 'count
                    Combo_MajorInterval.Enabled = False 'distance between
                    DropDown_MajIntervalType.Enabled = False 'distance between dropdown
                    TextBox_MajorList.Enabled = False 'list
                    PanelNC71.Enabled = False
                    PanelNC2.Enabled = False
                    PanelNC3.Enabled = False

                ElseIf Radio_MajorFrequency.Checked Then
                    '//the desired number of output ticks
                    o_major_or_minor = 1  '1=Freq between
                    Spin_MajorCount.Enabled = True 'count
                    Combo_MajorInterval.Enabled = False 'distance between
                    DropDown_MajIntervalType.Enabled = False 'distance between dropdown
                    TextBox_MajorList.Enabled = False 'list
                    PanelNC71.Enabled = True
                    PanelNC2.Enabled = False
                    PanelNC3.Enabled = False
                    ' After Load, choosing frequency also re-reads the count spinner. This keeps
                    ' the count in both parms matching what is shown, because the spinner handler
                    ' fires only when its value changes.
                    If loading Then
                        CurrentAxisParms.Ref.MajorCountIn = System.Math.Abs(Convert.ToInt32(Spin_MajorCount.Value))
                        EditAxisParms.Ref.MajorCountIn = CurrentAxisParms.Ref.MajorCountIn
                    End If

                ElseIf Radio_MajorInterval.Checked Then
                    o_major_or_minor = 2  '2=interval between
                    Spin_MajorCount.Enabled = False 'count
                    Combo_MajorInterval.Enabled = True 'distance between
                    DropDown_MajIntervalType.Enabled = True 'distance between dropdown
                    TextBox_MajorList.Enabled = False 'list
                    PanelNC71.Enabled = True
                    PanelNC2.Enabled = False
                    PanelNC3.Enabled = False

                ElseIf Radio_MajorList.Checked Then

                    '//listing it
                    o_major_or_minor = 3  '3=list
                    Spin_MajorCount.Enabled = False 'count
                    Combo_MajorInterval.Enabled = False 'distance between
                    DropDown_MajIntervalType.Enabled = False 'distance between dropdown
                    TextBox_MajorList.Enabled = True 'list
                    PanelNC71.Enabled = False
                    PanelNC2.Enabled = False
                    PanelNC3.Enabled = False
                End If

            Case 3
                If Radio_MinorAuto.Checked Then
                    '//autoUsingRange
                    o_major_or_minor = 0  '0=autoUsingRange
                    Spin_MinorCount.Enabled = False
                    TextBox_MinorList.Enabled = False
                    ' Extend-ticks can be set for the auto and frequency minor modes but not for
                    ' the list mode.
                    Check_ExtendTicks.Enabled = True

                ElseIf Radio_MinorFrequency.Checked Then
                    '// the desired frequency
                    o_major_or_minor = 1  '1=Freq between   
                    Spin_MinorCount.Enabled = True
                    TextBox_MinorList.Enabled = False
                    Check_ExtendTicks.Enabled = True

                    If loading Then
                        CurrentAxisParms.Ref.MinorCountIn = System.Math.Abs(Convert.ToInt32(Spin_MinorCount.Value))
                        EditAxisParms.Ref.MinorCountIn = CurrentAxisParms.Ref.MinorCountIn
                    End If


                ElseIf Radio_MinorList.Checked Then

                    o_major_or_minor = 3  '3=list
                    Spin_MinorCount.Enabled = False
                    TextBox_MinorList.Enabled = True
                    Check_ExtendTicks.Enabled = False


                End If

        End Select
        ' Copies the derived code into the second parms member. If no radio matched, or x_switch
        ' was not 1 or 3, the incoming value passes through unchanged.
        x_memb_psi = o_major_or_minor
    End Sub



#End Region


#Region "Resize, SplitterMoved handlers"
    Private Sub TicksHistoFrm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' Restores the panel state from the last accepted splitter position whenever the form is
        ' resized.
        AppHelpers.SetSplitPanelCollapsed(lastSpltrDist, SplitContainer1)

    End Sub

    ''' <summary>
    ''' Caps the splitter at the initial scaled distance. For example, if spltrDist is 200 and the
    ''' user drags to 260, it is set back to 200; moving to 150 is kept and recorded in
    ''' lastSpltrDist for later resizes.
    ''' </summary>
    Private Sub SplitContainer1_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        If loading Then
            If SplitContainer1.SplitterDistance > spltrDist Then
                Me.SplitContainer1.SplitterDistance = spltrDist
            End If
            lastSpltrDist = SplitContainer1.SplitterDistance

            AppHelpers.SetSplitPanelCollapsed(lastSpltrDist, SplitContainer1)
        End If
    End Sub


#End Region

#Region "Event handlers"

    Private Sub TicksHistoFrm_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked

        LabelFormatter.ApplyLabelTemplate("", 0)

    End Sub

    Private Sub Spin_MajorCount_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Spin_MajorCount.ValueChanged

    End Sub

#End Region

End Class
End Namespace
