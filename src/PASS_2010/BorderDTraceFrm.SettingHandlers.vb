' Copies edits from the dialog's check boxes, spin boxes and split buttons into TraceOptions, and
' calls SaveSettings after each handled change. The Wire and Bind helpers attach the event
' handlers only while _isInitialized is False, and then draw each control from its current
' setting. Setting Checked during that binding raises OnShowCheckChanged, but the handler exits at
' once because _isInitialized is still False. OnCustomButtonClicked records in _borderWidth which
' of the four split buttons opened its editor. GhostReset later reads that value to decide which
' TraceOptions member receives FillSettings or LineGroups.
Imports Controls
Imports Charting
Imports Charting.Charting2

Namespace PASS_2010
Partial Public NotInheritable Class BorderDTraceFrm
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

    ''' <summary>
    ''' Writes the form's FillSettings or LineGroups into the TraceOptions member chosen by the most
    ''' recent custom-button click, passing the value through AppHelpers.DeepClone first, then
    ''' saves.
    ''' </summary>
    Public Sub GhostReset()

        ' The codes match OnCustomButtonClicked: 0 is DTFill, 1 is PlotFill, 2 is DTFrame and 3 is
        ' PlotFrame. Any other value skips the assignment, but SaveSettings still runs.
        If _borderWidth = 0 Then
            TraceOptions.DTFill = CType(AppHelpers.DeepClone(FillSettings), FillStructure)
        ElseIf _borderWidth = 1 Then
            TraceOptions.PlotFill = CType(AppHelpers.DeepClone(FillSettings), FillStructure)
        ElseIf _borderWidth = 2 Then
            TraceOptions.DTFrame = CType(AppHelpers.DeepClone(LineGroups), LineGroupsStructure)
        ElseIf _borderWidth = 3 Then
            TraceOptions.PlotFrame = CType(AppHelpers.DeepClone(LineGroups), LineGroupsStructure)
        End If

        SaveSettings()

    End Sub

    ''' <summary>
    ''' ButtonNC1 clears _cancelled before closing. ButtonNC2 closes and leaves _cancelled as it was.
    ''' </summary>
    Private Sub OnCancelClicked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' The handler serves both cancel-style buttons, so it tells them apart by the sender's
        ' control name.
        Dim name As String = CType(eventSender, System.Windows.Forms.Button).Name

        Select Case name

            Case ButtonNC1.Name
                _cancelled = False
                Me.Close()

            Case ButtonNC2.Name
                Me.Close()

        End Select
    End Sub

    ''' <summary>
    ''' Shared CheckedChanged handler for every check box bound by the Bind helpers. The control's
    ''' Name picks which TraceOptions member changes.
    ''' </summary>
    Private Sub OnShowCheckChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)

        ' The Bind helpers set Checked while _isInitialized is False. Leaving here stops that
        ' setup from writing back into TraceOptions or saving.
        If _isInitialized = False Then Exit Sub

        Dim name As String = CType(eventSender, System.Windows.Forms.CheckBox).Name

        Select Case name

            Case CheckBoxNC3.Name
                Call PlotHelpers.SetPanelEnabled(CheckBoxNC3, PanelNC6, TraceOptions.ShowPlotFill)

            Case CheckBoxNC4.Name
                Call PlotHelpers.SetPanelEnabled(CheckBoxNC4, PanelNC7, TraceOptions.ShowPlotFrame)

            Case CheckBoxNC1.Name
                Call PlotHelpers.SetPanelEnabled(CheckBoxNC1, PanelNC3, TraceOptions.ShowDTFrame)

            Case CheckBoxNC2.Name
                Call PlotHelpers.SetPanelEnabled(CheckBoxNC2, PanelNC10, TraceOptions.ShowDTFill)

            Case CheckUseGroupFill.Name
                ' Unlike the four Show boxes, this check box disables PanelNC9 when ticked, which
                ' matches how BindInvertedCheckBoxPanel draws it.
                Call PlotHelpers.SetPanelDisabledOnCheck(CheckUseGroupFill, PanelNC9, TraceOptions.FillColorSource)

            Case CheckUseGroupOutline.Name
                Call PlotHelpers.SetValueFromCheck(CheckUseGroupOutline, TraceOptions.LineColorSource)

            Case CheckShowBaseOnly.Name
                Call PlotHelpers.SetValueFromCheck(CheckShowBaseOnly, TraceOptions.ShowFrameBaseOnly)

        End Select

        Call SaveSettings()
    End Sub

    Private Sub OnSettingValueChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Same guard as OnShowCheckChanged: value changes raised before initialization finishes
        ' are ignored.
        If _isInitialized = False Then Exit Sub
        Dim name As String = CType(eventSender, System.Windows.Forms.NumericUpDown).Name

        Select Case name

            Case SpinBoxNC7.Name
                ' CType from Decimal to Integer rounds to the nearest even value on a tie. For
                ' example, a spin value of 2.5 stores 2 and 3.5 stores 4.
                TraceOptions.Width = CType(SpinBoxNC7.Value, Integer)

            Case SpinBoxNC5.Name
                TraceOptions.MarginOutside = CType(SpinBoxNC5.Value, Integer)

            Case SpinBoxNC4.Name
                TraceOptions.MarginInside = CType(SpinBoxNC4.Value, Integer)

            Case SpinBoxNC1.Name
                TraceOptions.DTFillTransparency = CType(SpinBoxNC1.Value, Integer)

            Case SpinBoxNC6.Name
                TraceOptions.PlotFillTransparency = CType(SpinBoxNC6.Value, Integer)

            Case SpinBoxNC2.Name
                TraceOptions.NumCalcs = CType(SpinBoxNC2.Value, Integer)

            Case SpinBoxNC3.Name
                TraceOptions.PcntData = CType(SpinBoxNC3.Value, Integer)
        End Select

        Call SaveSettings()
    End Sub

    ''' <summary>
    ''' Runs when a split button prepares its drop-down window. Fill buttons get the color setup,
    ''' and line buttons get mode 0. Nothing in TraceOptions changes here, so there is no save.
    ''' </summary>
    Private Sub OnSplitButtonReady(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim ColSelBut2 As SplitButton = CType(eventSender, SplitButton)

        Dim name As String = ColSelBut2.Name

        Select Case name

            Case SplitButton2.Name
                Call PlotHelpers.ConfigureButtonColors(SplitButton2)
            Case SplitButton3.Name
                Call PlotHelpers.ConfigureButtonColors(SplitButton3)
            Case SplitButton1.Name
                Call PlotHelpers.ConfigureButtonMode(0, SplitButton1)
            Case SplitButton4.Name
                Call PlotHelpers.ConfigureButtonMode(0, SplitButton4)
        End Select

    End Sub


    Private Sub OnSplitButtonClicked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim ColSelBut As SplitButton = CType(eventSender, SplitButton)

        ' The drop-down's zero-based selection is shifted up by one because 0 is passed by the
        ' Wire helpers to draw the button's current setting. For example, picking the first entry
        ' (SelectedIndex 0) passes 1.
        Dim TheIndex As Integer = ColSelBut.SelectedIndex + 1

        Dim name As String = ColSelBut.Name

        Select Case name

            Case SplitButton2.Name
                Call PlotHelpers.SetSplitButtonFill(1, TheIndex, SplitButton2, TraceOptions.DTFill)

            Case SplitButton3.Name
                Call PlotHelpers.SetSplitButtonFill(1, TheIndex, SplitButton3, TraceOptions.PlotFill)

            Case SplitButton1.Name
                Call PlotHelpers.DrawLineStyleButton(TheIndex, SplitButton1, TraceOptions.DTFrame)

            Case SplitButton4.Name
                Call PlotHelpers.DrawLineStyleButton(TheIndex, SplitButton4, TraceOptions.PlotFrame)

        End Select
        Call SaveSettings()


    End Sub

    ''' <summary>
    ''' _borderWidth is set before the editor opens, so GhostReset can tell which setting the editor
    ''' was working on.
    ''' </summary>
    Private Sub OnCustomButtonClicked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim name As String = CType(eventSender, SplitButton).Name

        Select Case name
            Case SplitButton2.Name
                _borderWidth = 0
                Call PlotHelpers.EditFill(SplitButton2, TraceOptions.DTFill, _gridSize)
            Case SplitButton3.Name
                _borderWidth = 1
                Call PlotHelpers.EditFill(SplitButton3, TraceOptions.PlotFill, _gridSize)
            Case SplitButton1.Name
                _borderWidth = 2
                ' The frame editors also receive the matching AddEnds option plus _symbolGroups
                ' and _gridSize. The fill editors receive only the fill and _gridSize.
                Call PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(11703), SplitButton1, TraceOptions.DTFrame, TraceOptions.DTFrameAddEnds, _symbolGroups, _gridSize)
            Case SplitButton4.Name
                _borderWidth = 3
                Call PlotHelpers.EditDefaultLineStyle(StringTable5.GetResourceId(10225), SplitButton4, TraceOptions.PlotFrame, TraceOptions.PlotFrameAddEnds, _symbolGroups, _gridSize)
        End Select
        Call SaveSettings()
    End Sub

    ''' <summary>
    ''' Handlers are attached only before initialization, so calling this again later just redraws
    ''' the button without adding a second set of handlers.
    ''' </summary>
    Private Sub WireFillButton(ByRef ColSelBut As SplitButton, ByRef CoLo As FillStructure)
        If _isInitialized = False Then
            AddHandler ColSelBut.ButtonClicked, AddressOf OnSplitButtonClicked
            AddHandler ColSelBut.CustomButtonClicked, AddressOf OnCustomButtonClicked
            AddHandler ColSelBut.GetWindowReady, AddressOf OnSplitButtonReady
        End If
        ' Index 0 draws the button from the fill passed in, rather than from a selection in the
        ' drop-down.
        PlotHelpers.SetSplitButtonFill(1, 0, ColSelBut, CoLo)

    End Sub
    Private Sub WireLineGroupButton(ByRef ColSelBut As SplitButton, ByRef CoLo As LineGroupsStructure)
        If _isInitialized = False Then
            AddHandler ColSelBut.GetWindowReady, AddressOf OnSplitButtonReady
            AddHandler ColSelBut.ButtonClicked, AddressOf OnSplitButtonClicked
            AddHandler ColSelBut.CustomButtonClicked, AddressOf OnCustomButtonClicked
        End If
        PlotHelpers.DrawLineStyleButton(0, ColSelBut, CoLo)
    End Sub
    ''' <summary>
    ''' Uses the same three handlers as the other Wire helpers, but draws the button with
    ''' DrawButtonPattern from the given Index.
    ''' </summary>
    Private Sub WireSymbolButton(ByRef ColSelBut As SplitButton, ByRef Index As Integer)
        If _isInitialized = False Then
            AddHandler ColSelBut.ButtonClicked, AddressOf OnSplitButtonClicked
            AddHandler ColSelBut.CustomButtonClicked, AddressOf OnCustomButtonClicked
            AddHandler ColSelBut.GetWindowReady, AddressOf OnSplitButtonReady
        End If
        PlotHelpers.DrawButtonPattern(0, ColSelBut, Index)
    End Sub

    ''' <summary>
    ''' TF is a numeric flag: 0 clears the box and disables the panel, and any other value (for
    ''' example 1 or -1) ticks it and enables the panel.
    ''' </summary>
    Private Sub BindCheckBoxPanel(ByRef ShowCB As System.Windows.Forms.CheckBox, ByRef Paneller As System.Windows.Forms.Panel, ByRef TF As Integer)
        If _isInitialized = False Then
            AddHandler ShowCB.CheckedChanged, AddressOf OnShowCheckChanged
        End If

        Select Case TF
            Case 0
                Paneller.Enabled = False
                ShowCB.Checked = False
            Case Else
                Paneller.Enabled = True
                ShowCB.Checked = True

        End Select
    End Sub
    ''' <summary>
    ''' Same zero and non-zero rule as BindCheckBoxPanel, but for a check box with no panel.
    ''' </summary>
    Private Sub BindCheckBox(ByRef ShowCB As System.Windows.Forms.CheckBox, ByRef TF As Integer)
        If _isInitialized = False Then
            AddHandler ShowCB.CheckedChanged, AddressOf OnShowCheckChanged
        End If
        If TF = 0 Then
            ShowCB.Checked = False
        Else
            ShowCB.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Inverted form of BindCheckBoxPanel: a ticked box disables the panel. TF 0 leaves the box
    ''' clear and the panel enabled, and any other value ticks the box and disables the panel.
    ''' </summary>
    Private Sub BindInvertedCheckBoxPanel(ByRef ShowCB As System.Windows.Forms.CheckBox, ByRef Paneller As System.Windows.Forms.Panel, ByRef TF As Integer)
        If _isInitialized = False Then
            AddHandler ShowCB.CheckedChanged, AddressOf OnShowCheckChanged
        End If
        Select Case TF
            Case 0
                Paneller.Enabled = True
                ShowCB.Checked = False
            Case Else
                Paneller.Enabled = False
                ShowCB.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' Unlike the check-box and spin-box handlers, this one saves without checking _isInitialized.
    ''' </summary>
    Private Sub OnRadioButtonChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        Dim name As String = CType(eventSender, RadioButtonNC).Name

        Call SaveSettings()
    End Sub

    ''' <summary>
    ''' Runs on every form resize through the Handles clause. It passes _lastSplitterDistance and
    ''' SplitContainer1 to AppHelpers.SetSplitPanelCollapsed.
    ''' </summary>
    Private Sub OnSplitterChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        AppHelpers.SetSplitPanelCollapsed(_lastSplitterDistance, SplitContainer1)
    End Sub

End Class
End Namespace
