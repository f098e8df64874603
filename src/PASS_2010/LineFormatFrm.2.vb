Imports Controls

Namespace PASS_2010

Partial Public NotInheritable Class LineFormatFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolPanel As PanelNC
    Friend WithEvents ModeDropDown As DropDownButton
    Friend WithEvents BottomPanel As PanelNC
    Friend WithEvents EndSpinBox As SpinBoxNC
    Friend WithEvents UnitLabel As LabelNC
    Friend WithEvents StartSpinBox As SpinBoxNC
    Friend WithEvents ValueLabel As LabelNC
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents MainSplitter As System.Windows.Forms.SplitContainer
    Friend WithEvents BlueBorderPanel As PanelBlueBorder
    Friend WithEvents ContentPanel As PanelNC
    Friend WithEvents NotesBox As System.Windows.Forms.RichTextBox

    Private Sub OnFormLoad2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = Charting.AppGlobals.ColorPalette.Pale_Back
        Text = NotesText
        ' The height is reset on every load so that the subtraction below always starts from 622.
        Me.Height = 622
        ' With add-ends inactive, the bottom panel is hidden. Its height is removed from both the
        ' line panel and the form, so no empty strip is left.
        If LineAddEnds.Active = 0 Then
            BottomPanel.Visible = False
            LinePanel8.Height -= BottomPanel.Height
            Me.Height -= BottomPanel.Height
        Else
            BottomPanel.Visible = True
        End If

        TickTimer.Interval = 10
        TickTimer.Enabled = True
        ' On the first Load these values are set before the handlers below are attached, so they
        ' do not raise OnAddSpinValueChanged. On later loads the handlers are already attached and
        ' will fire.
        StartSpinBox.Value = LineAddEnds.AddToStart
        EndSpinBox.Value = LineAddEnds.AddToEnd
        ' _hasChanges is False only until the end of the first Load. Handlers are therefore
        ' attached once, and scaling is applied once. A later Load must not re-add handlers, or
        ' each spin change would run OnAddSpinValueChanged twice.
        If _hasChanges = False Then
            Charting.RichTextFormatter.AttachHandlers(Me, Charting.RichTextFormatter.ContentKind.Page)
            AddHandler StartSpinBox.ValueChanged, AddressOf OnAddSpinValueChanged
            AddHandler EndSpinBox.ValueChanged, AddressOf OnAddSpinValueChanged
            AddHandler ModeDropDown.ButtonClicked, AddressOf ApplyPresetToAllGroups
        End If
        If _hasChanges = False Then
            Charting.ScreenLayoutHelper.ScaleForm(Me)
            ' The splitter distance is scaled separately and kept in both _maxSplitterDistance and
            ' _endValue. Both fields then hold the scaled value, not the designer value.
            _maxSplitterDistance = Charting.ScreenLayoutHelper.ScaleX(MainSplitter.SplitterDistance)
            _endValue = _maxSplitterDistance
            MainSplitter.SplitterDistance = _maxSplitterDistance
            MainSplitter.IsSplitterFixed = False
        End If
        ' These two calls run on every load, so the button array is rebuilt each time.
        Call Btn_ChangeAll_GetReady()
        Call CreateSplitButtons()
        _hasChanges = True
    End Sub

    Private Sub CreateSplitButtons()
        ' The bound 100 gives 101 slots, indices 0 through 100, and every one is filled below.
        ' Adding a button means raising the bound as well, or the assignment throws
        ' IndexOutOfRangeException.
        _groupButtons = New SplitButton(100) {}
        _groupButtons(0) = GetSplitButton06()
        _groupButtons(1) = GetSplitButton08()
        _groupButtons(2) = GetSplitButton29()
        _groupButtons(3) = GetSplitButton8()
        _groupButtons(4) = GetSplitButton6()
        _groupButtons(5) = GetSplitButton27()
        _groupButtons(6) = GetSplitButton11()
        _groupButtons(7) = GetSplitButton21()
        _groupButtons(8) = GetSplitButton392()
        _groupButtons(9) = GetSplitButton14()

        _groupButtons(10) = GetSplitButton37()
        _groupButtons(11) = GetSplitButton19()
        _groupButtons(12) = GetSplitButton133()
        _groupButtons(13) = GetSplitButton31()
        _groupButtons(14) = GetSplitButton102()
        _groupButtons(15) = GetSplitButton2()
        _groupButtons(16) = GetSplitButton25()
        _groupButtons(17) = GetSplitButton09()
        _groupButtons(18) = GetSplitButton23()
        _groupButtons(19) = GetSplitButton412()

        _groupButtons(20) = GetSplitButton4()
        _groupButtons(21) = GetSplitButton07()
        _groupButtons(22) = GetSplitButton15()
        _groupButtons(23) = GetSplitButton112()
        _groupButtons(24) = GetSplitButton05()
        _groupButtons(25) = GetSplitButton462()
        _groupButtons(26) = GetSplitButton03()
        _groupButtons(27) = GetSplitButton092()
        _groupButtons(28) = GetSplitButton13()
        _groupButtons(29) = GetSplitButton41()

        _groupButtons(30) = GetActionButton01()
        _groupButtons(31) = GetSplitButton452()
        _groupButtons(32) = GetSplitButton40()
        _groupButtons(33) = GetSplitButton372()
        _groupButtons(34) = GetSplitButton38()
        _groupButtons(35) = GetSplitButton43()
        _groupButtons(36) = GetSplitButton46()
        _groupButtons(37) = GetActionButton03()
        _groupButtons(38) = GetActionButton17()
        _groupButtons(39) = GetActionButton13()

        _groupButtons(40) = GetActionButton09()
        _groupButtons(41) = GetActionButton05()
        _groupButtons(42) = GetActionButton07()
        _groupButtons(43) = GetActionButton11()
        _groupButtons(44) = GetActionButton15()
        _groupButtons(45) = FormatSplitButton8
        _groupButtons(46) = FormatSplitButton16
        _groupButtons(47) = FormatSplitButton12
        _groupButtons(48) = FormatSplitButton6
        _groupButtons(49) = FormatSplitButton2

        _groupButtons(50) = FormatSplitButton4
        _groupButtons(51) = FormatSplitButton10
        _groupButtons(52) = FormatSplitButton14
        _groupButtons(53) = FormatSplitButton9
        _groupButtons(54) = FormatSplitButton1
        _groupButtons(55) = FormatSplitButton5
        _groupButtons(56) = FormatSplitButton11
        _groupButtons(57) = FormatSplitButton15
        _groupButtons(58) = FormatSplitButton13
        _groupButtons(59) = FormatSplitButton7

        _groupButtons(60) = FormatSplitButton3
        _groupButtons(61) = GetActionButton10()
        _groupButtons(62) = GetActionButton02()
        _groupButtons(63) = GetActionButton06()
        _groupButtons(64) = GetActionButton12()
        _groupButtons(65) = GetActionButton16()
        _groupButtons(66) = GetActionButton14()
        _groupButtons(67) = GetActionButton08()
        _groupButtons(68) = GetActionButton04()
        _groupButtons(69) = GetSplitButton42()

        _groupButtons(70) = GetSplitButton36()
        _groupButtons(71) = GetSplitButton39()
        _groupButtons(72) = GetSplitButton44()
        _groupButtons(73) = GetSplitButton30()
        _groupButtons(74) = GetSplitButton28()
        _groupButtons(75) = GetSplitButton26()
        _groupButtons(76) = GetSplitButton24()
        _groupButtons(77) = GetSplitButton082()
        _groupButtons(78) = GetSplitButton45()
        _groupButtons(79) = GetSplitButton04()

        _groupButtons(80) = GetSplitButton10()
        _groupButtons(81) = GetSplitButton142()
        _groupButtons(82) = GetSplitButton12()
        _groupButtons(83) = GetSplitButton062()
        _groupButtons(84) = GetSplitButton02()
        _groupButtons(85) = GetSplitButton292()
        _groupButtons(86) = GetSplitButton262()
        _groupButtons(87) = GetSplitButton252()
        _groupButtons(88) = GetSplitButton232()
        _groupButtons(89) = GetSplitButton7()

        _groupButtons(90) = GetSplitButton422()
        _groupButtons(91) = GetSplitButton3()
        _groupButtons(92) = GetSplitButton9()
        _groupButtons(93) = GetSplitButton132()
        _groupButtons(94) = GetSplitButton113()
        _groupButtons(95) = GetSplitButton5()
        _groupButtons(96) = GetSplitButton442()
        _groupButtons(97) = GetSplitButton242()
        _groupButtons(98) = GetSplitButton22()
        _groupButtons(99) = GetSplitButton20()

        _groupButtons(100) = GetSplitButton18()

    End Sub

    Public Sub GhostReset()
        ' A deep clone keeps later edits to LineGroups from also changing PreviousLineGroups, so
        ' the reset can be repeated.
        LineGroups = CType(Charting.AppHelpers.DeepClone(PreviousLineGroups), Charting.Charting2.LineGroupsStructure)
        Call ApplyDisplayMode()

    End Sub

    Private Sub ApplyDisplayMode()
        ' 0 pushes the line groups and 1 pushes the add-end values. Any other value applies
        ' nothing.
        Select Case _isModified
            Case 0
                Charting.AxisTextDrawing.ApplyLineGroups(_hasChanges, ActiveTabIndex, LineGroups)
            Case 1
                Charting.AxisTextDrawing.ApplyLineAddEnds(_hasChanges, ActiveTabIndex, LineAddEnds)
        End Select
        ' Resetting to 0 means the next call pushes the line groups unless _isModified is set to 1
        ' again first.
        _isModified = 0
    End Sub

End Class

End Namespace
