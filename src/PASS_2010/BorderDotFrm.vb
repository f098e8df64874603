' Edits the BorderDotPlotType held in _plotSettings through spin boxes, drop-downs, check boxes
' and split buttons. The load handler copies the settings into the controls. On its first run
' only, it also attaches the change handlers and loads the drop-down lists. SpinEventsAdded
' records that first run and becomes True only at its end, so every change handler ignores events
' raised while the controls are being filled. After that, each handler writes its control back
' into the matching _plotSettings field and calls PopulateNotes, which passes the settings to
' ApplyBorderDotPlotStyle.
#Region "Namespaces"
Imports Controls
Imports Charting.Charting2
Imports Charting.AppGlobals
Imports Charting.RichTextFormatter
Imports Charting.LabelFormatter
Imports Charting.AxisTextDrawing
Imports Charting.ScreenLayoutHelper
Imports Charting.PlotHelpers
Imports Charting.AppHelpers
#End Region

Namespace PASS_2010
Public NotInheritable Class BorderDotFrm
    Private _SymbolGroupsStructure As SymbolGroupsStructure

    ''' <summary>
    ''' False until the end of the first load, and never reset afterwards. It gates the one-time
    ''' wiring (handlers, list loading, splitter setup) and every change handler. On a later load of
    ''' the same instance the wiring is skipped, but the control assignments then do reach the
    ''' handlers.
    ''' </summary>
    Private SpinEventsAdded As Boolean = False
#Region "Properties"
    Friend _cancelled As Boolean = True
    Friend _captionText As String
    Friend _plotSettings As BorderDotPlotType
    Friend _unusedWidth As Integer

    ''' <summary>
    ''' Saved fill that GhostReset puts back into Fill (target 0) or DotFill (target 3);
    ''' _lineGroupSettings plays the same role for Frame (target 1).
    ''' </summary>
    Friend _fillSettings As FillStructure
    Friend _lineGroupSettings As LineGroupsStructure

    ''' <summary>
    ''' Records which sub-setting the last split-button editor opened: 0 for Fill, 1 for Frame, 3
    ''' for DotFill, as set in PrevNext_ButtonClicked.
    ''' </summary>
    Friend _editTarget As Integer
    ''' <summary>
    ''' Passed unchanged to ApplyBorderDotPlotStyle on every refresh.
    ''' </summary>
    Friend _savedState As Integer

#End Region
#Region "Variables"
    ''' <summary>
    ''' MinPixels is the splitter distance last accepted and is reapplied on every resize;
    ''' CuspsSplitterDistance is the scaled designer distance taken on first load and is the largest
    ''' distance the splitter may keep.
    ''' </summary>
    Private MinPixels As Integer
    Private CuspsSplitterDistance As Integer
    ''' <summary>
    ''' Passed as the page size to the fill and line-style editors opened from the split buttons.
    ''' </summary>
    Private LineGroupButtonsPerPage As Integer = 3
#End Region
#Region "Form"
#Region "Form Load"
    Private Sub BorderDotFrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The literal positions below are design-unit values that go through ScaleX before being
        ' assigned to Left.
        ScaleForm(Me)

        BackColor = GridSettings.BackgroundColor
        'box position

        Dim BoxVertSplit As String = ""
        ' The orientation picks the list key for the position drop-down and the captions of the
        ' two offset labels; any other VertHort value leaves the captions as designed.
        Select Case _plotSettings.VertHort
            Case BorderDotPlotType.VertHorts.Vert
                BoxVertSplit = ""
                Label2.Text = "Horz Offset:"
                Label6.Text = "Position:"

            Case BorderDotPlotType.VertHorts.Horz
                BoxVertSplit = "Horizontal offset:"
                Label2.Text = "Vert Offset:"
                Label6.Text = "Position:"

        End Select
        ' The captions are longer than their designer places, so they stay behind the boxes they run into.
        Label2.SendToBack()
        Label6.SendToBack()
        Label124.SendToBack()

        ' Type 1 hides the group-colour option and slides the dot panel, its label and the dot
        ' transparency spin left by the same 113 design units (178 to 65, 247 to 134, 343 to 230).
        ' It also forces DotColorSource to 0, so SetUpEnableLink2 later leaves PanelNC4 enabled
        ' with its box clear. Type 0 restores the wider layout, and other values keep the current
        ' one.
        Select Case _plotSettings.GroupType
            Case 1
                PanelNC8.Visible = False
                Check_UseGroup.Visible = False
                PanelNC4.Left = ScaleX(65)
                Label166.Left = ScaleX(134)
                Spin_DotTransparency.Left = ScaleX(230)

                'can only set dots from the group setting
                _plotSettings.DotColorSource = 0


            Case 0
                PanelNC8.Visible = True
                Check_UseGroup.Visible = True
                PanelNC4.Left = ScaleX(178)
                Label166.Left = ScaleX(247)
                Spin_DotTransparency.Left = ScaleX(343)

        End Select


        Text = _captionText

        ' NumericUpDown.Value throws if a stored value lies outside the spin's Minimum and
        ' Maximum. On first load these run before the ValueChanged handlers exist; on a later load
        ' each one reaches Spin_ValueChanged, which writes the same value back and refreshes.
        Spin_Width.Value = _plotSettings.Width
        Spin_MarginOutside.Value = _plotSettings.MarginOutside
        Spin_MarginInside.Value = _plotSettings.MarginInside
        Spin_Space.Value = _plotSettings.Space

        Spin_FillTransparency.Value = _plotSettings.FillTransparency
        Spin_DotTransparency.Value = _plotSettings.DotTransparency
        Spin_DotSize.Value = _plotSettings.DotSize


        'if the events have already been added then donot add them again
        If SpinEventsAdded = False Then
            AttachHandlers(Me, ContentKind.Page)
            ' The shared handlers dispatch on control Name, so each control wired here needs a
            ' distinct Name.
            AddHandler Spin_Width.ValueChanged, AddressOf Spin_ValueChanged
            AddHandler Spin_MarginInside.ValueChanged, AddressOf Spin_ValueChanged
            AddHandler Spin_MarginOutside.ValueChanged, AddressOf Spin_ValueChanged
            AddHandler Spin_Space.ValueChanged, AddressOf Spin_ValueChanged
            AddHandler Spin_FillTransparency.ValueChanged, AddressOf Spin_ValueChanged
            AddHandler Spin_DotTransparency.ValueChanged, AddressOf Spin_ValueChanged
            AddHandler Spin_DotSize.ValueChanged, AddressOf Spin_ValueChanged

            AddHandler OkBtn.Click, AddressOf Button_Dialog_Click
            AddHandler CancelBtn.Click, AddressOf Button_Dialog_Click

        End If


        ' The list is loaded only on first load, but SelectedIndex is set every time, so each
        ' stored index must fit the loaded list; ComboBox.SelectedIndex throws below -1 or past
        ' the end.
        PopulateDropDowns(DropDown_DotStyle, "Dot Style", _plotSettings.DotStyle)
        PopulateDropDowns(DropDown_Position, BoxVertSplit, _plotSettings.Position)
        ' Runs after the position drop-down is set so the margin spins match the stored position,
        ' even on first load when GenComboChanged ignores the selection.
        PositionChange()
        PopulateDropDowns(DropDown_GroupType, "GroupType", _plotSettings.GroupType)

        'Dots
        SetUpEnableLink1(Check_Fill, PanelNC109, _plotSettings.ShowFill)
        SetUpEnableLink1(Check_Frame, PanelNC107, _plotSettings.ShowFrame)
        SetUpEnableLink2(Check_UseGroup, PanelNC4, _plotSettings.DotColorSource)

        'button
        SetupButtonExs(Btn_Fill, _plotSettings.Fill)

        SetupButtonExs(Btn_DotFill, _plotSettings.DotFill)

        'frame
        SetupButtonExs3(Btn_Frame, _plotSettings.Frame)

        PopulateNotes()

        'add this for when the user is resizing the dialog with the splitter
        If SpinEventsAdded = False Then
            ' Taken once; afterwards the splitter may only sit at this distance or less, as
            ' enforced in SplitContainer1_SplitterMoved.
            CuspsSplitterDistance = ScaleX(SplitContainer1.SplitterDistance)
            MinPixels = CuspsSplitterDistance
            SplitContainer1.SplitterDistance = CuspsSplitterDistance
            SplitContainer1.IsSplitterFixed = False
        End If

        ' Set last so the handlers ignore events raised by the first load's assignments, and the
        ' first PopulateNotes call passes False.
        SpinEventsAdded = True
    End Sub

#End Region

    ''' <summary>
    ''' Puts the outside margin spin first (left slot, tab index 9) for Top or Left, and the inside
    ''' spin first for Bottom or Right, so visual and tab order follow the bordered edge. Vertical
    ''' layouts use x 175/288 and horizontal ones 187/295; a position not matching the orientation
    ''' leaves the spins where they are.
    ''' </summary>
    Private Sub PositionChange()
        Select Case _plotSettings.VertHort
            Case BorderDotPlotType.VertHorts.Vert


                Select Case _plotSettings.Position

                    Case BorderDotPlotType.PositionTypes.Top
                        Spin_MarginOutside.Left = ScaleX(175)
                        Spin_MarginInside.Left = ScaleX(288)
                        Spin_MarginOutside.TabIndex = 9
                        Spin_MarginInside.TabIndex = 10
                    Case BorderDotPlotType.PositionTypes.Bottom
                        Spin_MarginOutside.Left = ScaleX(288)
                        Spin_MarginInside.Left = ScaleX(175)
                        Spin_MarginOutside.TabIndex = 10
                        Spin_MarginInside.TabIndex = 9
                End Select

            Case BorderDotPlotType.VertHorts.Horz

                Select Case _plotSettings.Position

                    Case BorderDotPlotType.PositionTypes.Left
                        Spin_MarginOutside.Left = ScaleX(187)
                        Spin_MarginInside.Left = ScaleX(295)
                        Spin_MarginOutside.TabIndex = 9
                        Spin_MarginInside.TabIndex = 10
                    Case BorderDotPlotType.PositionTypes.Right
                        Spin_MarginOutside.Left = ScaleX(295)
                        Spin_MarginInside.Left = ScaleX(187)
                        Spin_MarginOutside.TabIndex = 10
                        Spin_MarginInside.TabIndex = 9
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' This restores Fill, Frame or DotFill from the copies in _lineGroupSettings or _fillSettings,
    ''' chosen by the _editTarget set in PrevNext_ButtonClicked. Target 2 only refreshes the notes.
    ''' </summary>
    Public Sub GhostReset()
        Select Case _editTarget
            Case 0
                _plotSettings.Fill = CType(DeepClone(_fillSettings), FillStructure)
            Case 1
                _plotSettings.Frame = CType(DeepClone(_lineGroupSettings), LineGroupsStructure)

            Case 2

            Case 3
                _plotSettings.DotFill = CType(DeepClone(_fillSettings), FillStructure)

        End Select
        ' Runs for every target so the style reflects whatever was restored.
        PopulateNotes()
    End Sub

    Private Sub PopulateNotes()
        ' Every handler ends here, so the style is reapplied after each individual change.
        ApplyBorderDotPlotStyle(SpinEventsAdded, _savedState, _plotSettings)
    End Sub

#Region "Cancel Btn"
    Private Sub Button_Dialog_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Matched by Name rather than by reference; a sender that is not a Button fails the cast.
        Select Case CType(sender, Button).Name

            Case OkBtn.Name
                ' Only the save button changes _cancelled, and it sets it to False. Closing any
                ' other way leaves the initial True.
                _cancelled = False
                Me.Close()

            Case CancelBtn.Name
                Me.Close()

        End Select

    End Sub
#End Region

    Private Sub Check_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Skips the Checked assignments made by the setup helpers during first load, where this
        ' handler is attached before Checked is set.
        If SpinEventsAdded = False Then Exit Sub

        Dim TheCheck As CheckBox = CType(sender, CheckBox)
        Select Case TheCheck.Name
            Case Check_Fill.Name
                ' Each box goes to a helper with its own panel and settings field; Check_UseGroup
                ' uses the inverted helper, matching SetUpEnableLink2.
                SetPanelEnabled(Check_Fill, PanelNC109, _plotSettings.ShowFill)

            Case Check_Frame.Name
                SetPanelEnabled(Check_Frame, PanelNC107, _plotSettings.ShowFrame)

            Case Check_UseGroup.Name
                SetPanelDisabledOnCheck(Check_UseGroup, PanelNC4, _plotSettings.DotColorSource)

        End Select
        PopulateNotes()

    End Sub
    Private Sub GenComboChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If SpinEventsAdded = False Then Exit Sub

        Dim TheCombo As ComboBox = CType(sender, ComboBox)
        Select Case TheCombo.Name
            Case DropDown_DotStyle.Name
                ' The list index itself is stored, so the item order of each list defines the
                ' settings values.
                _plotSettings.DotStyle = DropDown_DotStyle.SelectedIndex
            Case DropDown_Position.Name
                _plotSettings.Position = DropDown_Position.SelectedIndex
                ' Only position affects layout, so the margin spins are reordered right after it
                ' is stored.
                PositionChange()
            Case DropDown_GroupType.Name
                _plotSettings.GroupType = DropDown_GroupType.SelectedIndex
        End Select
        PopulateNotes()
    End Sub
    Private Sub Spin_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If SpinEventsAdded = False Then Exit Sub


        ' Convert.ToInt32 on a Decimal rounds to nearest with ties to even, so a spin showing 2.5
        ' stores 2 and 3.5 stores 4.
        Dim TheSpin As NumericUpDown = CType(sender, NumericUpDown)
        Select Case TheSpin.Name

            Case Spin_Width.Name
                _plotSettings.Width = System.Convert.ToInt32(Spin_Width.Value)
            Case Spin_MarginInside.Name
                _plotSettings.MarginInside = System.Convert.ToInt32(Spin_MarginInside.Value)
            Case Spin_MarginOutside.Name
                _plotSettings.MarginOutside = System.Convert.ToInt32(Spin_MarginOutside.Value)
            Case Spin_Space.Name
                _plotSettings.Space = System.Convert.ToInt32(Spin_Space.Value)

            Case Spin_FillTransparency.Name
                _plotSettings.FillTransparency = System.Convert.ToInt32(Spin_FillTransparency.Value)
            Case Spin_DotTransparency.Name
                _plotSettings.DotTransparency = System.Convert.ToInt32(Spin_DotTransparency.Value)
            Case Spin_DotSize.Name
                _plotSettings.DotSize = System.Convert.ToInt32(Spin_DotSize.Value)
        End Select
        PopulateNotes()
    End Sub

    Private Sub PrevNext_ButtonClicks(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim b As SplitButton = CType(sender, SplitButton)
        ' The zero-based selection becomes a one-based group number, so SelectedIndex 2 gives
        ' group 3; the setup helpers draw with 0 instead.
        Dim TheLineGroup As Integer = b.SelectedIndex + 1

        Select Case b.Name

            Case Btn_Fill.Name
                SetSplitButtonFill(1, TheLineGroup, Btn_Fill, _plotSettings.Fill)
            Case Btn_DotFill.Name
                SetSplitButtonFill(1, TheLineGroup, Btn_DotFill, _plotSettings.DotFill)
            Case Btn_Frame.Name
                DrawLineStyleButton(TheLineGroup, Btn_Frame, _plotSettings.Frame)
        End Select
        PopulateNotes()
    End Sub

    Private Sub PrevNext_ButtonClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim b As SplitButton = CType(sender, SplitButton)

        Select Case b.Name

            Case Btn_Fill.Name
                ' Each case sets _editTarget before opening its editor, so a later GhostReset
                ' restores the sub-setting edited last.
                _editTarget = 0
                EditFill(Btn_Fill, _plotSettings.Fill, LineGroupButtonsPerPage)
            Case Btn_Frame.Name
                _editTarget = 1
                EditDefaultLineStyle("", Btn_Frame, _plotSettings.Frame, _plotSettings.FrameAddEnds, _SymbolGroupsStructure, LineGroupButtonsPerPage)
            Case Btn_DotFill.Name
                _editTarget = 3
                EditFill(Btn_DotFill, _plotSettings.DotFill, LineGroupButtonsPerPage)
        End Select
        PopulateNotes()
    End Sub
    ''' <summary>
    ''' Prepares the popup of each split button: both fill buttons get the colour setup, and the
    ''' frame button gets line-style mode 0.
    ''' </summary>
    Private Sub SplitButton_GetWindowReady(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim b As SplitButton = CType(sender, SplitButton)

        Select Case b.Name

            Case Btn_Fill.Name
                ConfigureButtonColors(Btn_Fill)
            Case Btn_DotFill.Name
                ConfigureButtonColors(Btn_DotFill)
            Case Btn_Frame.Name
                ConfigureButtonMode(0, Btn_Frame)
        End Select
    End Sub

    'setup link buttons. either one check box can hide or show other buttons. 
    'It can also change the functions of buttons
    Private Sub SetUpEnableLink1(ByRef WhichCheckBox As System.Windows.Forms.CheckBox, ByRef WhichPanel As System.Windows.Forms.Panel, ByRef WhichProperty As Integer)
        If SpinEventsAdded = False Then AddHandler WhichCheckBox.CheckedChanged, AddressOf Check_CheckedChanged

        ' Any nonzero value counts as on, not only 1.
        Select Case WhichProperty
            Case 0
                WhichPanel.Enabled = False
                WhichCheckBox.Checked = False
            Case Else
                WhichPanel.Enabled = True
                WhichCheckBox.Checked = True
        End Select

    End Sub
    'setup from here
    Private Sub SetUpEnableLink2(ByRef WhichCheckBox As System.Windows.Forms.CheckBox, ByRef WhichPanel As System.Windows.Forms.Panel, ByRef WhichProperty As Integer)
        If SpinEventsAdded = False Then AddHandler WhichCheckBox.CheckedChanged, AddressOf Check_CheckedChanged

        ' Reverses SetUpEnableLink1 for the panel: 0 keeps the panel usable with the box clear,
        ' and any other value checks the box and locks the panel.
        Select Case WhichProperty
            Case 0
                WhichPanel.Enabled = True
                WhichCheckBox.Checked = False
            Case Else
                WhichPanel.Enabled = False
                WhichCheckBox.Checked = True

        End Select
    End Sub

    Private Sub SetupButtonExs2(ByRef WhichButton As SplitButton, ByRef WhichProperty As Integer)
        If SpinEventsAdded = False Then
            AddHandler WhichButton.ButtonClicked, AddressOf PrevNext_ButtonClicks
            AddHandler WhichButton.CustomButtonClicked, AddressOf PrevNext_ButtonClicked
            AddHandler WhichButton.GetWindowReady, AddressOf SplitButton_GetWindowReady
        End If

        DrawButtonPattern(0, WhichButton, WhichProperty)

    End Sub

    Private Sub PopulateDropDowns(ByRef WhichCombo As ComboBoxNC, ByVal Key As String, ByVal Index As Integer)
        If SpinEventsAdded = False Then
            AddHandler WhichCombo.SelectedIndexChanged, AddressOf GenComboChanged
            ' Loaded only on first load, so showing the same instance again does not add the items
            ' twice.
            LoadComboFromKey(WhichCombo, Key)
        End If
        WhichCombo.SelectedIndex = Index
    End Sub

    Private Sub SetupButtonExs(ByRef WhichButton As SplitButton, ByRef WhichProperty As FillStructure)

        If SpinEventsAdded = False Then
            AddHandler WhichButton.ButtonClicked, AddressOf PrevNext_ButtonClicks
            AddHandler WhichButton.CustomButtonClicked, AddressOf PrevNext_ButtonClicked
            AddHandler WhichButton.GetWindowReady, AddressOf SplitButton_GetWindowReady
        End If
        ' The initial draw uses group 0, unlike clicks, which pass SelectedIndex + 1.
        SetSplitButtonFill(1, 0, WhichButton, WhichProperty)

    End Sub

    Private Sub SetupButtonExs3(ByRef WhichButton As SplitButton, ByRef WhichProperty As LineGroupsStructure)
        If SpinEventsAdded = False Then
            AddHandler WhichButton.GetWindowReady, AddressOf SplitButton_GetWindowReady
            AddHandler WhichButton.ButtonClicked, AddressOf PrevNext_ButtonClicks
            AddHandler WhichButton.CustomButtonClicked, AddressOf PrevNext_ButtonClicked
        End If

        DrawLineStyleButton(0, WhichButton, WhichProperty)
    End Sub

    Private Sub BorderDotFrm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Reapplies the remembered splitter distance whenever the form is resized.
        SetSplitPanelCollapsed(MinPixels, SplitContainer1)
    End Sub

    Private Sub SplitContainer1_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        'if the window is adjusted then remember the distance
        If SpinEventsAdded = True Then
            ' A drag past the first-load distance snaps back: with CuspsSplitterDistance 240, a
            ' drag to 300 ends at 240, while a drag to 180 stays and becomes MinPixels.
            If SplitContainer1.SplitterDistance > CuspsSplitterDistance Then SplitContainer1.SplitterDistance = CuspsSplitterDistance
            MinPixels = SplitContainer1.SplitterDistance
            SetSplitPanelCollapsed(MinPixels, SplitContainer1)
        End If
    End Sub
#End Region

    Private Sub BorderDotFrm_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        Dim Path As String = ""
        ApplyLabelTemplate(Path, 0)
    End Sub

End Class
End Namespace
