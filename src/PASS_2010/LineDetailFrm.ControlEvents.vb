' Event handlers for a line-format dialog that edit the currently selected group,
' `_lineGroups.Group(_lineGroups.Grp)`, from the form's controls and then call `RefreshPreview` so
' the preview follows each change. Most handlers serve several controls and branch on the sender's
' `Name`. A sender whose name matches no case only reaches the refresh, or nothing. Dropdown and
' split buttons are copied into a local, handed to a `PlotHelpers` routine and assigned back.
' `LoadGroupSettings` pushes group values back into the controls when a preset changes many of
' them at once. OK resolves the groups into a `LineFormatStructure`, while Cancel only records
' `_cancelled` before closing.
Imports Charting
Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class LineDetailFrm
    Inherits Form

    ''' <summary>
    ''' Group data changes only while `_isChanging` is True; in every case the handler ends by
    ''' refreshing the preview.
    ''' </summary>
    Private Sub OnStyleButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim lineFormat As Charting2.LineFormatStructure

        If _isChanging Then
            Dim dropDown As DropDownButton
            Select Case CType(sender, Button).Name
                Case PatternButton.Name
                    ' The pattern choice is stored one-based, so dropdown index 2 becomes
                    ' `PatternChoice` 3. The start and end caps below store `SelectedIndex`
                    ' unchanged.
                    _lineGroups.Group(_lineGroups.Grp).Style.Pattern.PatternChoice = PatternButton.SelectedIndex + 1
                    ' The control goes through a local and is assigned back, so any replacement
                    ' the helper makes through its argument reaches the field. The same pattern
                    ' recurs for every dropdown and split button in this file.
                    dropDown = PatternButton
                    PlotHelpers.SetDropDownPattern(_lineGroups, dropDown)
                    PatternButton = dropDown
                Case StartCapsButton.Name
                    _lineGroups.Group(_lineGroups.Grp).Style.BeginArrow = StartCapsButton.SelectedIndex
                    Dim beginArrow As Integer = _lineGroups.Group(_lineGroups.Grp).Style.BeginArrow
                    dropDown = StartCapsButton
                    PlotHelpers.UpdateDropDownIcon(beginArrow, dropDown)
                    StartCapsButton = dropDown
                Case EndCapsButton.Name
                    _lineGroups.Group(_lineGroups.Grp).Style.EndArrow = EndCapsButton.SelectedIndex
                    Dim endArrow As Integer = _lineGroups.Group(_lineGroups.Grp).Style.EndArrow
                    dropDown = EndCapsButton
                    PlotHelpers.ApplyDropDownImage(endArrow, dropDown)
                    EndCapsButton = dropDown
                Case splitButton3.Name
                    ' The fill index is one-based like the pattern: the first menu entry passes 1
                    ' to `SetSplitButtonFill` together with the group's `Fill`.
                    Dim fillIndex As Integer = splitButton3.SelectedIndex + 1
                    Dim fillButton As SplitButton = splitButton3
                    PlotHelpers.SetSplitButtonFill(1, fillIndex, fillButton, _lineGroups.Group(_lineGroups.Grp).Fill)
                    splitButton3 = fillButton
                Case DropDownButton.Name
                    ' Presets are one-based too. Checking the four radio buttons selects the
                    ' options that `OnOptionCheckedChanged` maps to type 0 for fill, style, width
                    ' and transparency.
                    PlotHelpers.ApplyLineFormatStyle(DropDownButton.SelectedIndex + 1, _lineGroups.Group(_lineGroups.Grp))
                    radioButton10.Checked = True
                    radioButton14.Checked = True
                    radioButton12.Checked = True
                    TransparencyCustomRadio.Checked = True
                    RenderHelpers.SortLineGroups(_lineGroups)
                    ' Reloads all controls, because a preset changes fill, width, transparency,
                    ' pattern and arrows together.
                    LoadGroupSettings()
                Case Button3.Name
                    ' `lineFormat` is filled here from both line and symbol groups. `SaveLineFrm`
                    ' receives a deep copy rather than the local structure, and the form is
                    ' disposed once its modal dialog closes.
                    GraphicsHelpers.ResolveLineFormat(_lineGroups, _symbolGroups, lineFormat)
                    My.Forms.SaveLineFrm._lineFormat = CType(AppHelpers.DeepClone(lineFormat), Charting2.LineFormatStructure)
                    My.Forms.SaveLineFrm.ShowDialog()
                    My.Forms.SaveLineFrm.Dispose()
            End Select
        End If

        RefreshPreview()
    End Sub

    ''' <summary>
    ''' Opens the fill editor for the current group's `Fill` using `_defaultStep`. The button is
    ''' cast back to `SplitButton` because the helper takes a plain `Button`.
    ''' </summary>
    Private Sub OnFillButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim fillButton As Button = splitButton3
        PlotHelpers.EditFill(fillButton, _lineGroups.Group(_lineGroups.Grp).Fill, _defaultStep)
        splitButton3 = CType(fillButton, SplitButton)
        RefreshPreview()
    End Sub

    ''' <summary>
    ''' Prepares the menu of whichever control was clicked; each control gets its own helper, and
    ''' `DropDownButton` uses mode 3. No group data changes here and the preview is not refreshed.
    ''' </summary>
    Private Sub OnStyleSelectClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dropDown As DropDownButton

        Select Case CType(sender, Button).Name
            Case PatternButton.Name
                dropDown = PatternButton
                PlotHelpers.ConfigureCompactMenu(dropDown)
                PatternButton = dropDown
            Case StartCapsButton.Name
                dropDown = StartCapsButton
                PlotHelpers.ConfigureNumberedMenu(dropDown)
                StartCapsButton = dropDown
            Case EndCapsButton.Name
                dropDown = EndCapsButton
                PlotHelpers.ConfigureDropDownButton(dropDown)
                EndCapsButton = dropDown
            Case splitButton3.Name
                Dim fillButton As SplitButton = splitButton3
                PlotHelpers.ConfigureButtonColors(fillButton)
                splitButton3 = fillButton
            Case DropDownButton.Name
                dropDown = DropDownButton
                PlotHelpers.ConfigureButtonMode(3, dropDown)
                DropDownButton = dropDown
        End Select
    End Sub

    ''' <summary>
    ''' OK (`Button2`) clears `_cancelled`, resolves a new structure from the line and symbol groups
    ''' and sorts it before closing. Cancel (`Button`) sets `_cancelled` and closes at once.
    ''' </summary>
    Private Sub OnOkCancelClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Select Case CType(sender, Button).Name
            Case Button2.Name
                _cancelled = False
                Dim TempLineGroup As New Charting2.LineFormatStructure()
                GraphicsHelpers.ResolveLineFormat(_lineGroups, _symbolGroups, TempLineGroup)
                RenderHelpers.SortLineFormats(TempLineGroup)
                Me.Close()
            Case Button.Name
                _cancelled = True
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' `SpinBox2` sets the style width and `TransparencySpin` sets the transparency of the current
    ''' group. `CInt` rounds the `Decimal` value to the nearest integer, with ties going to the even
    ''' number.
    ''' </summary>
    Private Sub OnWidthValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Select Case CType(sender, NumericUpDown).Name
            Case SpinBox2.Name
                _lineGroups.Group(_lineGroups.Grp).Style.Width = CInt(SpinBox2.Value)
            Case TransparencySpin.Name
                _lineGroups.Group(_lineGroups.Grp).Transparency = CInt(TransparencySpin.Value)
        End Select

        RefreshPreview()
    End Sub

    ''' <summary>
    ''' Each option pair writes a type code: 0 keeps the related control enabled, and any other code
    ''' disables it. For example, checking `radioButton11` sets `WidthType` to 1 and disables
    ''' `SpinBox2`. The fill case answers only to `radioButton10` and `radioButton8`, but it still
    ''' reads `radioButton9` for code 1.
    ''' </summary>
    Private Sub OnOptionCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Select Case CType(sender, RadioButton).Name
            Case radioButton10.Name, radioButton8.Name
                With _lineGroups
                    Dim GroupNum As Integer = .Grp
                    If radioButton10.Checked Then
                        .Group(GroupNum).FillType = 0
                        splitButton3.Enabled = True
                    End If
                    If radioButton9.Checked Then
                        .Group(GroupNum).FillType = 1
                        splitButton3.Enabled = False
                    End If
                    If radioButton8.Checked Then
                        .Group(GroupNum).FillType = 2
                        splitButton3.Enabled = False
                    End If
                End With
            Case radioButton12.Name
                With _lineGroups
                    Dim GroupNum As Integer = .Grp
                    If radioButton12.Checked Then
                        .Group(GroupNum).WidthType = 0
                        SpinBox2.Enabled = True
                    End If
                    If radioButton11.Checked Then
                        .Group(GroupNum).WidthType = 1
                        SpinBox2.Enabled = False
                    End If
                End With
            Case radioButton14.Name
                With _lineGroups
                    Dim GroupNum As Integer = .Grp
                    If radioButton14.Checked Then
                        .Group(GroupNum).StyleType = 0
                        PanelNC9.Enabled = True
                    End If
                    If radioButton13.Checked Then
                        .Group(GroupNum).StyleType = 1
                        PanelNC9.Enabled = False
                    End If
                End With
            Case TransparencyCustomRadio.Name
                With _lineGroups
                    Dim GroupNum As Integer = .Grp
                    If TransparencyCustomRadio.Checked Then
                        .Group(GroupNum).TransparencyType = 0
                        TransparencySpin.Enabled = True
                    End If
                    If TransparencyLineDefaultRadio.Checked Then
                        .Group(GroupNum).TransparencyType = 1
                        TransparencySpin.Enabled = False
                    End If
                End With
        End Select
        RefreshPreview()
    End Sub

    ''' <summary>
    ''' Pushes the current group's fill, width, transparency, pattern and arrow caps into the
    ''' controls. The fill button is drawn with index 0.
    ''' </summary>
    Private Sub LoadGroupSettings()
        Dim GroupNum As Integer = _lineGroups.Grp

        Dim fillButton As SplitButton = splitButton3
        PlotHelpers.SetSplitButtonFill(1, 0, fillButton, _lineGroups.Group(GroupNum).Fill)
        splitButton3 = fillButton

        ' A width below 1 is raised to 1 in the group itself, so a stored 0 becomes 1 in both the
        ' data and `SpinBox2`.
        If _lineGroups.Group(GroupNum).Style.Width < 1 Then _lineGroups.Group(GroupNum).Style.Width = 1
        SpinBox2.Value = SpecialFunctions.Maximum(_lineGroups.Group(GroupNum).Style.Width, 1)
        ' `NumericUpDown` throws if the transparency lies outside the spin box's
        ' `Minimum`–`Maximum` range.
        TransparencySpin.Value = _lineGroups.Group(GroupNum).Transparency

        Dim dropDown As DropDownButton = PatternButton
        PlotHelpers.SetDropDownPattern(_lineGroups, dropDown)
        PatternButton = dropDown

        Dim beginArrow As Integer = _lineGroups.Group(GroupNum).Style.BeginArrow
        dropDown = StartCapsButton
        PlotHelpers.UpdateDropDownIcon(beginArrow, dropDown)
        StartCapsButton = dropDown

        Dim endArrow As Integer = _lineGroups.Group(GroupNum).Style.EndArrow
        dropDown = EndCapsButton
        PlotHelpers.ApplyDropDownImage(endArrow, dropDown)
        EndCapsButton = dropDown
    End Sub

    ''' <summary>
    ''' Runs when the form's Help button is clicked and calls `LabelFormatter.ApplyLabelTemplate`.
    ''' `e.Cancel` is left unchanged.
    ''' </summary>
    Private Sub ValidateOnClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
            Handles Me.HelpButtonClicked

        LabelFormatter.ApplyLabelTemplate("", 0)
    End Sub
End Class
End Namespace
