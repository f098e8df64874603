' Edits the line style of the selected line group (_lineGroups.Grp) and the line's start and end
' extensions, with a live preview. Load fills the controls from the structures, wires the
' handlers, draws the preview, copies it into the current picture box and then sets ChangesMade.
' After that, each control event writes its value into the structures and calls RefreshPreview,
' which redraws and applies either the line groups or the add-ends, depending on DecVal. OK clears
' _cancelled and sorts the groups; Cancel leaves it True; the edited values stay in the Friend
' fields.
Imports Charting
Imports Controls

Namespace PASS_2010
Public NotInheritable Class LineDefaultStyleFrm
    ''' <summary>
    ''' Stays False until Load has wired the handlers and drawn the first preview; while False, the
    ''' spin and button handlers change nothing in the structures. It is also passed on to each
    ''' apply call in RefreshPreview.
    ''' </summary>
    Private ChangesMade As Boolean = False
    Friend StSymbolGroups As Charting2.SymbolGroupsStructure
    Friend _lineGroups As Charting2.LineGroupsStructure
    Friend _lineAddEnds As Charting2.LineAddEndsType
    Friend _fillStyle As Charting2.FillStructure
    Friend _cancelled As Boolean = True
    Friend _selectedIndex As Integer
    Dim PreviousControl As Integer = 11
    ''' <summary>
    ''' Chooses what RefreshPreview applies: 0 applies the line groups and 1 applies the add-ends.
    ''' Only the start and end spins set it to 1, and every refresh sets it back to 0.
    ''' </summary>
    Dim DecVal As Integer
    Dim Ptype As Charting2.LinePointsStructure

    Private Sub LineDefaultStyleFrm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        BackColor = AppGlobals.GridSettings.BackgroundColor
        ScreenLayoutHelper.ScaleForm(Me)
        Reset()

        ' A Static local in an instance method belongs to this form instance, so a second Load on
        ' the same instance adds no duplicate handlers; duplicates would run each handler twice
        ' per event.
        Static once As Boolean
        If once = False Then
            once = True
            AddHandler PatternButton.GetWindowReady, AddressOf GetWindowReady
            AddHandler PatternButton.ButtonClicked, AddressOf ButtonClicked
            AddHandler PresetsButton.GetWindowReady, AddressOf GetWindowReady
            AddHandler PresetsButton.ButtonClicked, AddressOf ButtonClicked
            AddHandler StartCapsButton.GetWindowReady, AddressOf GetWindowReady
            AddHandler StartCapsButton.ButtonClicked, AddressOf ButtonClicked
            AddHandler EndCapsButton.GetWindowReady, AddressOf GetWindowReady
            AddHandler EndCapsButton.ButtonClicked, AddressOf ButtonClicked
            AddHandler FillButton.GetWindowReady, AddressOf GetWindowReady
            AddHandler FillButton.ButtonClicked, AddressOf ButtonClicked
            AddHandler FillButton.CustomButtonClicked, AddressOf CustomClick
            AddHandler SaveButton.Click, AddressOf ButtonClicked
            AddHandler OkButton.Click, AddressOf OkCancelClicked
            AddHandler CancelButton.Click, AddressOf OkCancelClicked
            AddHandler WidthSpin.ValueChanged, AddressOf SpinValueChanged
            AddHandler AddStartSpin.ValueChanged, AddressOf SpinValueChanged
            AddHandler AddEndSpin.ValueChanged, AddressOf SpinValueChanged
            AddHandler TransparencySpin.ValueChanged, AddressOf SpinValueChanged
            RefreshPreview()
            ' Captured before any edit, so the current box keeps the starting style while the new
            ' box follows the edits.
            CurrentPictureBox.Image = NewPictureBox.Image
            ' The extensions section is shown only when _lineAddEnds.Active is nonzero.
            If _lineAddEnds.Active = 0 Then
                ExtensionsSection.Visible = False
            Else

                ExtensionsSection.Visible = True
            End If
            Dim ToolTipObj As System.Windows.Forms.ToolTip = Tips
            Dim owner As System.Windows.Forms.Control = Me
            ToolTipStyler.ConfigureToolTip(ToolTipObj, owner)
            Tips = ToolTipObj
            ' Set last, so the control values loaded by Reset are not written back while the form
            ' starts.
            ChangesMade = True
        End If
    End Sub
    ''' <summary>
    ''' Puts a DeepClone of _fillStyle into the selected group's Fill rather than _fillStyle itself,
    ''' so later fill edits on the group don't reach _fillStyle.
    ''' </summary>
    Public Sub GhostReset()
        With _lineGroups.Group(_lineGroups.Grp)
            .Fill = CType(AppHelpers.DeepClone(_fillStyle), Charting2.FillStructure)
        End With
        RefreshPreview()
    End Sub
    Friend Sub RefreshPreview()
        PlotHelpers.DrawPreviewIcon(NewPictureBox, _lineGroups, StSymbolGroups)
        Select Case DecVal
            Case 0
                AxisTextDrawing.ApplyLineGroups(ChangesMade, _selectedIndex, _lineGroups)
            Case 1
                AxisTextDrawing.ApplyLineAddEnds(ChangesMade, _selectedIndex, _lineAddEnds)
            Case Else
        End Select

        DecVal = 0
    End Sub
    Private Sub OkCancelClicked(ByVal d As Object, ByVal e As EventArgs)
        ' The form is hidden and pending messages are processed before the groups are sorted, so
        ' the dialog disappears first.
        Me.Hide()
        Application.DoEvents()
        Select Case CType(d, Button).Name
            Case OkButton.Name
                _cancelled = False
                ' Sorting happens only on OK; Cancel leaves the group order as it is.
                RenderHelpers.SortLineGroups(_lineGroups)
            Case CancelButton.Name
                ' Cancel leaves _cancelled True; only OK clears it.
                _cancelled = True
        End Select
        Me.Close()
    End Sub
    Private Sub CustomClick(ByVal d As Object, ByVal e As EventArgs)
        PlotHelpers.EditFill(FillButton, _lineGroups.Group(_lineGroups.Grp).Fill, PreviousControl)
        RefreshPreview()
    End Sub
    Private Sub ButtonClicked(ByVal d As Object, ByVal e As EventArgs)

        If ChangesMade Then
            Select Case CType(d, Button).Name
                Case PatternButton.Name
                    ' The pattern choice is one-based, so dropdown index 0 stores pattern 1.
                    _lineGroups.Group(_lineGroups.Grp).Style.Pattern.PatternChoice = PatternButton.SelectedIndex + 1
                    PlotHelpers.SetDropDownPattern(_lineGroups, PatternButton)
                Case StartCapsButton.Name
                    _lineGroups.Group(_lineGroups.Grp).Style.BeginArrow = StartCapsButton.SelectedIndex
                    PlotHelpers.UpdateDropDownIcon(_lineGroups.Group(_lineGroups.Grp).Style.BeginArrow, StartCapsButton)
                Case EndCapsButton.Name
                    _lineGroups.Group(_lineGroups.Grp).Style.EndArrow = EndCapsButton.SelectedIndex
                    PlotHelpers.ApplyDropDownImage(_lineGroups.Group(_lineGroups.Grp).Style.EndArrow, EndCapsButton)
                Case FillButton.Name
                    ' The fill index is also shifted by one: dropdown index 2 passes 3. Reset
                    ' passes 0 for the same call.
                    PlotHelpers.SetSplitButtonFill(1, FillButton.SelectedIndex + 1, FillButton, _lineGroups.Group(_lineGroups.Grp).Fill)
                Case PresetsButton.Name
                    ' A preset can change several properties at once, so the groups are sorted and
                    ' Reset reloads every control from the group.
                    PlotHelpers.ApplyLineFormatStyle(PresetsButton.SelectedIndex + 1, _lineGroups.Group(_lineGroups.Grp))
                    RenderHelpers.SortLineGroups(_lineGroups)
                    Reset()
                Case SaveButton.Name
                    Dim lineFormat As Charting2.LineFormatStructure
                    ' The resolved format goes into a local, and SaveLineFrm gets a DeepClone of
                    ' it. The save form is shown modally and disposed afterwards.
                    GraphicsHelpers.ResolveLineFormat(_lineGroups, StSymbolGroups, lineFormat)
                    My.Forms.SaveLineFrm._lineFormat = CType(AppHelpers.DeepClone(lineFormat), Charting2.LineFormatStructure)
                    Dim result As DialogResult = My.Forms.SaveLineFrm.ShowDialog()
                    My.Forms.SaveLineFrm.Dispose()
            End Select
        End If
        ' Runs even when ChangesMade is False, so the preview is redrawn on every button event.
        RefreshPreview()
    End Sub
    ''' <summary>
    ''' Prepares each dropdown before it opens, choosing by the sender's Name. The preset button
    ''' uses mode 3.
    ''' </summary>
    Private Sub GetWindowReady(ByVal d As Object, ByVal e As EventArgs)
        Select Case CType(d, Button).Name
            Case PatternButton.Name
                PlotHelpers.ConfigureCompactMenu(PatternButton)
            Case StartCapsButton.Name
                PlotHelpers.ConfigureNumberedMenu(StartCapsButton)
            Case EndCapsButton.Name
                PlotHelpers.ConfigureDropDownButton(EndCapsButton)
            Case FillButton.Name
                PlotHelpers.ConfigureButtonColors(FillButton)
            Case PresetsButton.Name
                PlotHelpers.ConfigureButtonMode(3, PresetsButton)
        End Select
    End Sub
    ''' <summary>
    ''' Loads every control from the selected group and from _lineAddEnds. Load and the preset case
    ''' both call it.
    ''' </summary>
    Private Sub Reset()

        PlotHelpers.SetSplitButtonFill(1, 0, FillButton, _lineGroups.Group(_lineGroups.Grp).Fill)

        Dim GP As Integer = _lineGroups.Grp
        ' A width below 1 is raised to 1 in the group itself before it reaches the spin; for
        ' example, width 0 is stored back as 1.
        If _lineGroups.Group(GP).Style.Width < 1 Then _lineGroups.Group(GP).Style.Width = 1
        WidthSpin.Value = _lineGroups.Group(GP).Style.Width
        TransparencySpin.Value = _lineGroups.Group(GP).Transparency
        AddStartSpin.Value = _lineAddEnds.AddToStart
        AddEndSpin.Value = _lineAddEnds.AddToEnd

        PlotHelpers.SetDropDownPattern(_lineGroups, PatternButton)
        PlotHelpers.UpdateDropDownIcon(_lineGroups.Group(_lineGroups.Grp).Style.BeginArrow, StartCapsButton)
        PlotHelpers.ApplyDropDownImage(_lineGroups.Group(_lineGroups.Grp).Style.EndArrow, EndCapsButton)
    End Sub
    Private Sub SpinValueChanged(ByVal d As Object, ByVal e As EventArgs)
        If ChangesMade = False Then Exit Sub
        ' The handler is shared by four spins and tells them apart by Name; each value is
        ' converted to Int32 before it is stored.
        Select Case CType(d, SpinBoxNC).Name
            Case WidthSpin.Name
                _lineGroups.Group(_lineGroups.Grp).Style.Width = Convert.ToInt32(WidthSpin.Value)
            Case AddStartSpin.Name
                ' Extension changes set DecVal to 1, so the next refresh applies the add-ends
                ' instead of the line groups.
                DecVal = 1
                _lineAddEnds.AddToStart = Convert.ToInt32(AddStartSpin.Value)
            Case AddEndSpin.Name
                DecVal = 1
                _lineAddEnds.AddToEnd = Convert.ToInt32(AddEndSpin.Value)
            Case TransparencySpin.Name
                _lineGroups.Group(_lineGroups.Grp).Transparency = Convert.ToInt32(TransparencySpin.Value)
        End Select
        RefreshPreview()
    End Sub
    Private Sub Form_HelpButtonClicked(ByVal Source As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        Dim HelpString As String = ""
        LabelFormatter.ApplyLabelTemplate(HelpString, 0)
    End Sub
End Class
End Namespace
