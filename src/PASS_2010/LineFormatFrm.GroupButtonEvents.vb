' Handles the line-format dialog's events. Each line group 0 to 100 has a split button that edits
' that group's entry in LineGroups. A mode drop-down writes one fill, width, style or transparency
' code into groups 1 to 100 at once, and two spin boxes set LineAddEnds. Most handlers first set
' LineGroups.Grp to the group being worked on, then call the PlotHelpers drawing or editing
' routines, and finish by redrawing previews and calling ApplyDisplayMode. OK and Cancel record
' the outcome in Accepted before closing.
Imports Charting
Imports Controls

Namespace PASS_2010
Partial Public NotInheritable Class LineFormatFrm
    Inherits Form

    ''' <summary>
    ''' When True, OnFormLoad attaches no group-button handlers.
    ''' </summary>
    Private _isInitialized As Boolean

    ''' <summary>
    ''' Reads the drop-down's selected index, 0 to 8, in the same order as the ButtonTextString
    ''' entries set in Btn_ChangeAll_GetReady, and writes one numeric code into one property of
    ''' groups 1 to 100; group 0 is never touched. Any other index, such as -1 with nothing
    ''' selected, matches no case and changes nothing, but the redraw below still runs.
    ''' </summary>
    Private Sub ApplyPresetToAllGroups(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim iIndex As Integer = ModeDropDown.SelectedIndex
        Select Case iIndex
            Case 0                                'Change All Line Fill Types To Patterned Lines
                For iLoop As Integer = 1 To 100
                    LineGroups.Group(iLoop).FillType = 2
                Next
            Case 1                                'Change All Line Fill Types To Hollow Lines
                For iLoop As Integer = 1 To 100
                    LineGroups.Group(iLoop).FillType = 1
                Next
            Case 2                                'Change All Line Fill Types To Solid Lines
                For iLoop As Integer = 1 To 100
                    LineGroups.Group(iLoop).FillType = 0
                Next
            Case 3                                'Change All Widths To Varying Lines
                For iLoop As Integer = 1 To 100
                    LineGroups.Group(iLoop).WidthType = 1
                Next
            Case 4                                'Change All Widths To Constant Lines
                For iLoop As Integer = 1 To 100
                    LineGroups.Group(iLoop).WidthType = 0
                Next
            Case 5                                'Change All Style Types To Varying Lines
                For iLoop As Integer = 1 To 100
                    LineGroups.Group(iLoop).StyleType = 1
                Next
            Case 6                                'Change All Style Types To Constant Lines
                For iLoop As Integer = 1 To 100
                    LineGroups.Group(iLoop).StyleType = 0
                Next
            Case 7                                'Change All Transparency Types To Varying Lines
                For iLoop As Integer = 1 To 100
                    LineGroups.Group(iLoop).TransparencyType = 1
                Next
            Case 8                                'Change All Transparency Types To Constant Lines
                For iLoop As Integer = 1 To 100
                    LineGroups.Group(iLoop).TransparencyType = 0
                Next
        End Select
        ' Redraws groups 1 to 100 so every preview shows the new codes; RefreshGroup itself ends
        ' with ApplyDisplayMode.
        RefreshGroup(1)
    End Sub

    ''' <summary>
    ''' The group number comes from the clicked button's name through SplitTrailingNumber into
    ''' LineGroups.Grp. SelectedIndex is zero-based and is shifted by one, so picking the third item
    ''' passes 3 to ApplyLineFormatStyle.
    ''' </summary>
    Private Sub OnGroupButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim TempString As String
        Dim Btn As SplitButton
        Btn = CType(sender, SplitButton)
        TextUtilities.SplitTrailingNumber(Btn.Name, TempString, LineGroups.Grp)
        Dim u As Integer
        u = Btn.SelectedIndex + 1
        PlotHelpers.ApplyLineFormatStyle(u, LineGroups.Group(LineGroups.Grp))

        ' Picking a style resets this group's fill, width and style codes to 0, the solid and
        ' constant codes used by the presets, while its transparency code is kept.
        Dim Temp As Integer = LineGroups.Grp
        LineGroups.Group(Temp).FillType = 0
        LineGroups.Group(Temp).WidthType = 0
        LineGroups.Group(Temp).StyleType = 0
        ' The groups are sorted after the reset and before this button's preview is drawn.
        RenderHelpers.SortLineGroups(LineGroups)
        PlotHelpers.DrawSymbolLinePreview(LineGroups, Btn, SymbolGroups)
        ' Group 0 redraws groups 1 to 100, and RefreshGroup applies the display mode itself. Any
        ' other group only needs the display mode reapplied, since its own preview was just drawn.
        Select Case LineGroups.Grp
            Case 0
                RefreshGroup(1)
            Case Else
                ApplyDisplayMode()
        End Select

    End Sub
    Private Sub OnCustomGroupButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim TempString As String
        Dim Btn As SplitButton
        Btn = CType(sender, SplitButton)
        Dim SubGrpText As String
        Dim GrpText As String
        Dim TempBtn As SplitButton
        TempBtn = Btn
        TextUtilities.SplitTrailingNumber(TempBtn.Name, TempString, LineGroups.Grp)
        ' Group 0 opens the EditDefaultLineStyle editor and then redraws groups 1 to 100, and the
        ' extension boxes show the extensions it handed back. Other groups get a caption ending in
        ' their number, for example group 7 ends in "7: ".
        Select Case LineGroups.Grp
            Case 0
                GrpText = NotesText + StringTable5.GetResourceId(75374)
                PlotHelpers.EditDefaultLineStyle(GrpText, Btn, LineGroups, LineAddEnds, SymbolGroups, _lineLength)
                RefreshGroup(1)
                ' The spin boxes are reloaded from LineAddEnds after the edit.
                ' OnAddSpinValueChanged ignores these value changes while _hasChanges is False.
                StartSpinBox.Value = LineAddEnds.AddToStart
                EndSpinBox.Value = LineAddEnds.AddToEnd
            Case Else
                SubGrpText = NotesText & StringTable5.GetResourceId(75395) & LineGroups.Grp & ": "
                PlotHelpers.EditLineDetail(SubGrpText, Btn, LineGroups, SymbolGroups, _lineLength)
        End Select
        ' Runs after both branches, so for group 0 the display mode is applied twice, once inside
        ' RefreshGroup and once here.
        ApplyDisplayMode()
    End Sub

    ''' <summary>
    ''' Sets up the change-all drop-down only while _hasChanges is False: nine buttons in one
    ''' column, 265 wide, matching cases 0 to 8 of ApplyPresetToAllGroups. The label and button
    ''' texts are tilde-separated strings.
    ''' </summary>
    Public Sub Btn_ChangeAll_GetReady()
        Dim BtnCh As DropDownButton
        If _hasChanges Then
        Else
            BtnCh = ModeDropDown
            BtnCh.DDWT.ButtonHeightInc = 7
            BtnCh.DDWT.ButtonWidthInc = 7
            BtnCh.DDWT.ButtonCount = 9
            BtnCh.DDWT.ColumnCount = 1
            BtnCh.DDWT.ButtonHeight = 0
            BtnCh.DDWT.ButtonWidth = 265
            BtnCh.DDWT.CustomButtonShow = False
            BtnCh.DDWT.LabelLayoutString = "CLCWCLCWCLC"
            BtnCh.DDWT.LabelTextString = "~Change All Settings~Fill~Fill~Fill~Width~Width~Style~Style~Transparency~Transparency"
            BtnCh.DDWT.ButtonTextString = "Make All Line Fill Types Patterned Line~" + "Make All Line Fill Types Hollow line~" + "Make All Line Fill Types Solid line~" + "Make All Line Widths Varying For All Lines~" + "Make All Line Widths Constant For All Lines~" + "Make All Line Styles Varying For All Lines~" + "Make All Line Styles Constant For All Lines~" + "Make All Transparencies Varying For All Lines~" + "Make All Transparencies Constant For All Lines"

        End If
    End Sub

    ''' <summary>
    ''' Passes mode index 0 to ConfigureButtonMode for whichever group button raised the event.
    ''' </summary>
    Private Sub OnGroupWindowReady(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Indx As Integer
        Indx = 0
        Dim Btn As SplitButton
        Btn = CType(sender, SplitButton)
        PlotHelpers.ConfigureButtonMode(Indx, Btn)
    End Sub

    Private Sub OnOkClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Accepted tells whether the dialog was confirmed; Cancel clears it.
        Accepted = True
        Close()


    End Sub
    Private Sub OnCancelClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Accepted = False
        Close()


    End Sub
    ''' <summary>
    ''' Attaches to one button the same three handlers that OnFormLoad attaches to each of
    ''' _groupButtons(0) to _groupButtons(100).
    ''' </summary>
    Private Sub WireButtonEvents(ByRef Btn As SplitButton)
        AddHandler Btn.ButtonClicked, AddressOf OnGroupButtonClicked
        AddHandler Btn.CustomButtonClicked, AddressOf OnCustomGroupButtonClicked
        AddHandler Btn.GetWindowReady, AddressOf OnGroupWindowReady
    End Sub
    ''' <summary>
    ''' Draws previews for groups StartNum to 100, leaving LineGroups.Grp at 100 afterwards.
    ''' Application.DoEvents runs at each group number divisible by 12 (12, 24 up to 96, and also 0
    ''' when starting there), so queued window messages, including other handlers, can run partway
    ''' through the redraw.
    ''' </summary>
    Private Sub RefreshGroup(ByVal StartNum As Integer)
        Dim i As Integer = StartNum
        Do While (i < 101)
            LineGroups.Grp = i
            PlotHelpers.DrawSymbolLinePreview(LineGroups, _groupButtons(i), SymbolGroups)
            If i Mod 12 = 0 Then
                Application.DoEvents()
            End If
            i += 1
        Loop
        ApplyDisplayMode()


    End Sub
    ''' <summary>
    ''' Redraws one button's preview. LineGroups.Grp is set from that button's name, not from BtnNum
    ''' itself.
    ''' </summary>
    Private Sub UpdateButtonLabel(ByVal BtnNum As Integer)
        Dim TempString As String
        TextUtilities.SplitTrailingNumber(_groupButtons(BtnNum).Name, TempString, LineGroups.Grp)
        PlotHelpers.DrawSymbolLinePreview(LineGroups, _groupButtons(BtnNum), SymbolGroups)

    End Sub


    Private Sub OnAddSpinValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        'NumericUpDowns originate from two different places
        'We need to determine which one.

        If Not _hasChanges Then
            Exit Sub
        End If
        Select Case CType(sender, SpinBoxNC).Name

            Case StartSpinBox.Name
                _isModified = 1
                ' CInt rounds the spin box's Decimal value to the nearest whole number, with
                ' halves going to the even neighbour; for example 2.5 becomes 2 and 3.5 becomes 4.
                LineAddEnds.AddToStart = CInt(StartSpinBox.Value)
            Case EndSpinBox.Name
                _isModified = 1
                LineAddEnds.AddToEnd = CInt(EndSpinBox.Value)

        End Select

        ApplyDisplayMode()


    End Sub
    ''' <summary>
    ''' Stops TickTimer, attaches the three group-button handlers to buttons 0 to 100 unless
    ''' _isInitialized is True, then draws all 101 previews starting from group 0.
    ''' </summary>
    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs)
        TickTimer.Enabled = False
        Dim i As Integer
        If _isInitialized Then
        Else
            For i = 0 To 100
                AddHandler _groupButtons(i).ButtonClicked, AddressOf OnGroupButtonClicked
                AddHandler _groupButtons(i).CustomButtonClicked, AddressOf OnCustomGroupButtonClicked
                AddHandler _groupButtons(i).GetWindowReady, AddressOf OnGroupWindowReady
            Next
        End If
        RefreshGroup(0)
    End Sub

    ''' <summary>
    ''' On every resize, reapplies the panel collapse state from the last splitter distance stored
    ''' in _endValue.
    ''' </summary>
    Private Sub OnSplitContainerResized(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        AppHelpers.SetSplitPanelCollapsed(_endValue, MainSplitter)
    End Sub

    ''' <summary>
    ''' While _hasChanges is True, caps the splitter at _maxSplitterDistance; for example, a drag to
    ''' 400 with a cap of 350 snaps back to 350. The result is stored in _endValue, which the resize
    ''' handler reuses.
    ''' </summary>
    Private Sub OnSplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles MainSplitter.SplitterMoved
        'Moving split bar. Controls should not overlap.
        If _hasChanges Then
            If MainSplitter.SplitterDistance > _maxSplitterDistance Then
                MainSplitter.SplitterDistance = _maxSplitterDistance
            End If
            _endValue = MainSplitter.SplitterDistance
            AppHelpers.SetSplitPanelCollapsed(_endValue, MainSplitter)
        End If
    End Sub

    ''' <summary>
    ''' Runs when the form's Help button is clicked, passing an empty string and 0 to
    ''' LabelFormatter.ApplyLabelTemplate.
    ''' </summary>
    Private Sub OnFormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        Dim HelpString As String

        HelpString = ""
        LabelFormatter.ApplyLabelTemplate(HelpString, 0)

    End Sub
End Class
End Namespace
