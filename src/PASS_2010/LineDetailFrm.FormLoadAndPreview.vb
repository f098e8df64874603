' Sets up the line-detail dialog when it loads and keeps its preview in step with the current line
' group, selected by _lineGroups.Grp. Loading applies the grid background colour, the caption and
' screen scaling, then initializes the controls. That step loads the group settings, sets radio
' and enabled states from the group's fill, width, style and transparency types, seeds the spin
' boxes, wires the event handlers and draws the preview. RefreshPreview redraws the preview icon
' and then applies the line groups. GhostReset rebuilds the current group's fill from _fill and
' refreshes.
Imports Controls
Imports PASS_2010
Imports Charting
Imports Charting.Charting2

Namespace PASS_2010
Partial Public NotInheritable Class LineDetailFrm
    Inherits Form

    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.BackColor = AppGlobals.GridSettings.BackgroundColor

        ' Set the Me window's text to that passed in from the calling form.
        Me.Text = _captionText

        Call ScreenLayoutHelper.ScaleForm(Me)

        Call InitializeControls()

        ' The flag is set only after InitializeControls has returned. The RefreshPreview call made
        ' during initialization therefore passes ApplyLineGroups whatever value the flag held
        ' before this point.
        _isChanging = True

    End Sub

    Friend Sub RefreshPreview()

        ' Draw the image to the target PictureBox.
        Call PlotHelpers.DrawPreviewIcon(Me.PictureBox2, _lineGroups, _symbolGroups)

        Call AxisTextDrawing.ApplyLineGroups(_isChanging, _currentGroup, _lineGroups)

    End Sub

    Public Sub GhostReset()

        ' The current group's fill is rebuilt from _fill and cast back to FillStructure. The
        ' preview is then redrawn so it shows the restored fill.
        _lineGroups.Group(_lineGroups.Grp).Fill = CType(AppHelpers.DeepClone(_fill), FillStructure)

        Call RefreshPreview()

    End Sub

    Private Sub InitializeControls()

        ' A Static local keeps its value between calls, so the block below runs once per form.
        ' Without it, a second call would attach every handler again and each event would fire its
        ' handler more than once.
        Static _handlersAttached As Boolean

        Me.BackColor = AppGlobals.GridSettings.BackgroundColor

        ' This load, like the background colour, runs on every call; everything inside the guard
        ' runs only the first time.
        Call LoadGroupSettings()

        If _handlersAttached = False Then

            _handlersAttached = True

            ' The four style buttons and splitButton3 share the same two handlers, and only
            ' splitButton3 also routes CustomButtonClicked to OnFillButtonClick.
            AddHandler PatternButton.GetWindowReady, AddressOf OnStyleSelectClick
            AddHandler PatternButton.ButtonClicked, AddressOf OnStyleButtonClick

            AddHandler DropDownButton.GetWindowReady, AddressOf OnStyleSelectClick
            AddHandler DropDownButton.ButtonClicked, AddressOf OnStyleButtonClick

            AddHandler StartCapsButton.GetWindowReady, AddressOf OnStyleSelectClick
            AddHandler StartCapsButton.ButtonClicked, AddressOf OnStyleButtonClick

            AddHandler EndCapsButton.GetWindowReady, AddressOf OnStyleSelectClick
            AddHandler EndCapsButton.ButtonClicked, AddressOf OnStyleButtonClick

            AddHandler splitButton3.GetWindowReady, AddressOf OnStyleSelectClick
            AddHandler splitButton3.ButtonClicked, AddressOf OnStyleButtonClick
            AddHandler splitButton3.CustomButtonClicked, AddressOf OnFillButtonClick

            AddHandler Button3.Click, AddressOf OnStyleButtonClick
            AddHandler Button2.Click, AddressOf OnOkCancelClick
            AddHandler Button.Click, AddressOf OnOkCancelClick

            ' With Grp equal to 2 the caption becomes "&Line Style 2...", and the ampersand makes
            ' L the access key.
            radioButton8.Text = "&Line Style " + _lineGroups.Grp.ToString + "..."

            ' Only Solid enables the fill split button. A fill type not listed here leaves every
            ' fill radio unchanged.
            Select Case Me._lineGroups.Group(Me._lineGroups.Grp).FillType

                Case FillTypes.Solid

                    RadioButton10.Checked = True

                    SplitButton3.Enabled = True

                Case FillTypes.None

                    RadioButton9.Checked = True

                    SplitButton3.Enabled = False

                Case FillTypes.Hatch

                    RadioButton8.Checked = True

                    SplitButton3.Enabled = False

            End Select

            ' The split button's fill is set from the current group's fill before the preview is
            ' drawn.
            Call PlotHelpers.SetSplitButtonFill(1, 0, Me.splitButton3, Me._lineGroups.Group(Me._lineGroups.Grp).Fill)

            Select Case _lineGroups.Group(_lineGroups.Grp).WidthType

                Case WidthTypes.Custom

                    RadioButton12.Checked = True

                    SpinBox2.Enabled = True

                Case WidthTypes.Line_Default

                    RadioButton11.Checked = True

                    SpinBox2.Enabled = False

            End Select

            Select Case _lineGroups.Group(_lineGroups.Grp).StyleType

                Case StyleTypes.Custom

                    RadioButton14.Checked = True

                    PanelNC9.Enabled = True

                Case StyleTypes.Line_Default

                    RadioButton13.Checked = True

                    PanelNC9.Enabled = False

            End Select

            Select Case _lineGroups.Group(_lineGroups.Grp).TransparencyType

                Case TransparencyTypes.Custom

                    TransparencyCustomRadio.Checked = True

                    TransparencySpin.Enabled = True

                Case TransparencyTypes.Line_Default

                    TransparencyLineDefaultRadio.Checked = True

                    TransparencySpin.Enabled = False

            End Select

            ' Handle the CheckChanged event for the various radio buttons.
            AddHandler radioButton10.CheckedChanged, AddressOf OnOptionCheckedChanged
            ' The radio states above are set before these handlers are attached, so setting
            ' Checked during loading does not run OnOptionCheckedChanged.
            AddHandler radioButton8.CheckedChanged, AddressOf OnOptionCheckedChanged
            AddHandler radioButton12.CheckedChanged, AddressOf OnOptionCheckedChanged
            AddHandler radioButton14.CheckedChanged, AddressOf OnOptionCheckedChanged
            AddHandler TransparencyCustomRadio.CheckedChanged, AddressOf OnOptionCheckedChanged

            ' Handle the ValueChanged event for the two spin controls.
            SpinBox2.Value = CType(_lineGroups.Group(_lineGroups.Grp).Style.Width, Decimal)
            TransparencySpin.Value = CType(_lineGroups.Group(_lineGroups.Grp).Transparency, Decimal)

            ' The spin values are seeded before the handlers are attached, so seeding does not run
            ' OnWidthValueChanged. Both spins share the one handler.
            AddHandler SpinBox2.ValueChanged, AddressOf OnWidthValueChanged
            AddHandler TransparencySpin.ValueChanged, AddressOf OnWidthValueChanged

            Call PlotHelpers.SetDropDownPattern(_lineGroups, Me.PatternButton)

            Call ToolTipStyler.ConfigureToolTip(Me.HelpToolTip, Me)

            ' The preview must be drawn before the next step copies PictureBox2's image into the
            ' drop-down PictureBox.
            Call RefreshPreview()

            ' Copy the base PictureBox to the drop-down picture box.
            PictureBox.Image = PictureBox2.Image

        End If

    End Sub

End Class
End Namespace
