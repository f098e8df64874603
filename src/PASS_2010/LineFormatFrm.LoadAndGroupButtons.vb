' Sets up the line-format form when it loads and keeps the array of group buttons that other code
' indexes by position. On load it sizes the form to match the add-ends setting and starts the tick
' timer. On the first load only, it attaches event handlers, scales the layout and places the
' splitter. Reset copies the saved line groups back and reapplies them. `_isModified` chooses
' whether the line groups or the add-ends values go to the axis text drawing.
Imports Controls

Namespace PASS_2010

Partial Public NotInheritable Class LineFormatFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets these controls be named in Handles clauses; the spin boxes and drop-down are
    ''' instead wired with AddHandler inside the load handler.
    ''' </summary>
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
        Me.BackColor = Charting.AppGlobals.GridSettings.BackgroundColor
        Text = NotesText
        ' The height is reset to 622 on every load before any shrinking, so the bottom-panel
        ' subtraction never builds up over repeated loads.
        Me.Height = 622
        ' When add-ends is inactive, the bottom panel is hidden and its height is taken from both
        ' LinePanel8 and the form. For example, a 40-pixel panel leaves the form at 582.
        If LineAddEnds.Active = 0 Then
            BottomPanel.Visible = False
            LinePanel8.Height -= BottomPanel.Height
            Me.Height -= BottomPanel.Height
        Else
            BottomPanel.Visible = True
        End If

        ' The tick timer fires about every 10 ms once enabled.
        TickTimer.Interval = 10
        TickTimer.Enabled = True
        ' The spin boxes are filled before their ValueChanged handlers are attached on first load,
        ' so on that load these assignments do not reach OnAddSpinValueChanged.
        StartSpinBox.Value = LineAddEnds.AddToStart
        EndSpinBox.Value = LineAddEnds.AddToEnd
        ' `_hasChanges` is False only until the end of the first load, so this block runs once.
        ' Running it again would add each handler a second time and fire it twice per event.
        If _hasChanges = False Then
            Charting.RichTextFormatter.AttachHandlers(Me, Charting.RichTextFormatter.ContentKind.Page)
            AddHandler StartSpinBox.ValueChanged, AddressOf OnAddSpinValueChanged
            AddHandler EndSpinBox.ValueChanged, AddressOf OnAddSpinValueChanged
            AddHandler ModeDropDown.ButtonClicked, AddressOf ApplyPresetToAllGroups
        End If
        ' Scaling is also limited to the first load, because scaling an already-scaled form would
        ' enlarge it again.
        If _hasChanges = False Then
            Charting.ScreenLayoutHelper.ScaleForm(Me)
            ' The scaled splitter distance is stored both as `_maxSplitterDistance` and as
            ' `_endValue`, then applied back to the splitter, which is then made movable.
            _maxSplitterDistance = Charting.ScreenLayoutHelper.ScaleX(MainSplitter.SplitterDistance)
            _endValue = _maxSplitterDistance
            MainSplitter.SplitterDistance = _maxSplitterDistance
            MainSplitter.IsSplitterFixed = False
        End If
        ' These two calls run on every load, after the first-load setup. `_hasChanges` is set only
        ' after they return.
        Call Btn_ChangeAll_GetReady()
        Call CreateSplitButtons()
        _hasChanges = True
    End Sub

    ''' <summary>
    ''' Rebuilds `_groupButtons` on each call from a fixed list of 101 controls. New
    ''' SplitButton(100) gives indices 0 to 100, and every slot is filled. A slot's index is the
    ''' only link between a button and its position, so reordering these lines changes which control
    ''' each index refers to.
    ''' </summary>
    Private Sub CreateSplitButtons()
        _groupButtons = New SplitButton(100) {}
        _groupButtons(0) = SplitButton06
        _groupButtons(1) = SplitButton08
        _groupButtons(2) = SplitButton29
        _groupButtons(3) = SplitButton8
        _groupButtons(4) = SplitButton6
        _groupButtons(5) = SplitButton27
        _groupButtons(6) = SplitButton11
        _groupButtons(7) = SplitButton21
        _groupButtons(8) = SplitButton392
        _groupButtons(9) = SplitButton14

        _groupButtons(10) = SplitButton37
        _groupButtons(11) = SplitButton19
        _groupButtons(12) = SplitButton133
        _groupButtons(13) = SplitButton31
        _groupButtons(14) = SplitButton102
        _groupButtons(15) = SplitButton2
        _groupButtons(16) = SplitButton25
        _groupButtons(17) = SplitButton09
        _groupButtons(18) = SplitButton23
        _groupButtons(19) = SplitButton412

        _groupButtons(20) = SplitButton4
        _groupButtons(21) = SplitButton07
        _groupButtons(22) = SplitButton15
        _groupButtons(23) = SplitButton112
        _groupButtons(24) = SplitButton05
        _groupButtons(25) = SplitButton462
        _groupButtons(26) = SplitButton03
        _groupButtons(27) = SplitButton092
        _groupButtons(28) = SplitButton13
        _groupButtons(29) = SplitButton41

        ' ActionButton and FormatSplitButton controls are mixed into the same array alongside the
        ' SplitButton controls.
        _groupButtons(30) = ActionButton01
        _groupButtons(31) = SplitButton452
        _groupButtons(32) = SplitButton40
        _groupButtons(33) = SplitButton372
        _groupButtons(34) = SplitButton38
        _groupButtons(35) = SplitButton43
        _groupButtons(36) = SplitButton46
        _groupButtons(37) = ActionButton03
        _groupButtons(38) = ActionButton17
        _groupButtons(39) = ActionButton13

        _groupButtons(40) = ActionButton09
        _groupButtons(41) = ActionButton05
        _groupButtons(42) = ActionButton07
        _groupButtons(43) = ActionButton11
        _groupButtons(44) = ActionButton15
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
        _groupButtons(61) = ActionButton10
        _groupButtons(62) = ActionButton02
        _groupButtons(63) = ActionButton06
        _groupButtons(64) = ActionButton12
        _groupButtons(65) = ActionButton16
        _groupButtons(66) = ActionButton14
        _groupButtons(67) = ActionButton08
        _groupButtons(68) = ActionButton04
        _groupButtons(69) = SplitButton42

        _groupButtons(70) = SplitButton36
        _groupButtons(71) = SplitButton39
        _groupButtons(72) = SplitButton44
        _groupButtons(73) = SplitButton30
        _groupButtons(74) = SplitButton28
        _groupButtons(75) = SplitButton26
        _groupButtons(76) = SplitButton24
        _groupButtons(77) = SplitButton082
        _groupButtons(78) = SplitButton45
        _groupButtons(79) = SplitButton04

        _groupButtons(80) = SplitButton10
        _groupButtons(81) = SplitButton142
        _groupButtons(82) = SplitButton12
        _groupButtons(83) = SplitButton062
        _groupButtons(84) = SplitButton02
        _groupButtons(85) = SplitButton292
        _groupButtons(86) = SplitButton262
        _groupButtons(87) = SplitButton252
        _groupButtons(88) = SplitButton232
        _groupButtons(89) = SplitButton7

        _groupButtons(90) = SplitButton422
        _groupButtons(91) = SplitButton3
        _groupButtons(92) = SplitButton9
        _groupButtons(93) = SplitButton132
        _groupButtons(94) = SplitButton113
        _groupButtons(95) = SplitButton5
        _groupButtons(96) = SplitButton442
        _groupButtons(97) = SplitButton242
        _groupButtons(98) = SplitButton22
        _groupButtons(99) = SplitButton20

        ' Index 100 is the last slot the array's upper bound allows. Adding another entry would
        ' need a larger bound.
        _groupButtons(100) = SplitButton18

    End Sub

    ''' <summary>
    ''' Restores LineGroups from PreviousLineGroups through a deep clone, so later edits to
    ''' LineGroups leave the saved copy unchanged. It then pushes the restored values to the
    ''' display.
    ''' </summary>
    Public Sub GhostReset()
        LineGroups = CType(Charting.AppHelpers.DeepClone(PreviousLineGroups), Charting.Charting2.LineGroupsStructure)
        Call ApplyDisplayMode()

    End Sub

    ''' <summary>
    ''' `_isModified` picks what is applied: 0 sends LineGroups and 1 sends LineAddEnds, both with
    ''' `_hasChanges` and ActiveTabIndex. Any other value applies nothing.
    ''' </summary>
    Private Sub ApplyDisplayMode()
        Select Case _isModified
            Case 0
                Charting.AxisTextDrawing.ApplyLineGroups(_hasChanges, ActiveTabIndex, LineGroups)
            Case 1
                Charting.AxisTextDrawing.ApplyLineAddEnds(_hasChanges, ActiveTabIndex, LineAddEnds)
        End Select
        ' The selector is cleared after each call, so the next call applies LineGroups unless
        ' `_isModified` is set to 1 again first.
        _isModified = 0
    End Sub

End Class

End Namespace
