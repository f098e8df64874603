' Edits the border box plot's settings from this dialog's controls. Combo boxes, check boxes and
' spin boxes write into PlotType, and each of those handlers then calls SaveState. All three
' return early until _isInitialized is set, so values loaded during setup are not written back.
' ArrangeByOrientation places the two margin spin boxes from VertHort and Position, and it runs
' again whenever the position combo changes.
Imports Controls
Imports Charting


Namespace PASS_2010
Partial Public NotInheritable Class BorderBoxFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the left edge and tab order of NcSpinBox5 (outside margin) and NcSpinBox6 (inside
    ''' margin). For a vertical plot whose Position equals VertHort, box 5 sits at 176 with tab 9
    ''' and box 6 at 292 with tab 10. With a different Position, the swap below gives box 5 292 and
    ''' tab 10, and box 6 176 and tab 9.
    ''' </summary>
    Private Sub ArrangeByOrientation()
        Select Case PlotType.VertHort
            Case Charting2.BorderBoxPlotType.enumVERTHORT.Vert
                NcSpinBox5.Left = ScreenLayoutHelper.ScaleX(176)
                NcSpinBox6.Left = ScreenLayoutHelper.ScaleX(292)
                NcSpinBox5.TabIndex = 9
                NcSpinBox6.TabIndex = 10
            Case Charting2.BorderBoxPlotType.enumVERTHORT.Hort
                NcSpinBox5.Left = ScreenLayoutHelper.ScaleX(297)
                NcSpinBox6.Left = ScreenLayoutHelper.ScaleX(188)
                NcSpinBox5.TabIndex = 10
                NcSpinBox6.TabIndex = 9
        End Select
        ' A plot on the right or at the top takes the two the other way round, so the box on the left is the margin on
        ' that side of the plot, as in the other border dialogs.
        If PlotType.Position <> PlotType.VertHort Then
            ' The swapped values were already scaled by ScaleX, so they are exchanged as they are
            ' and not scaled again.
            Dim x As Integer = NcSpinBox5.Left : NcSpinBox5.Left = NcSpinBox6.Left : NcSpinBox6.Left = x
            Dim t As Integer = NcSpinBox5.TabIndex : NcSpinBox5.TabIndex = NcSpinBox6.TabIndex : NcSpinBox6.TabIndex = t
        End If

    End Sub

    'Combo box changing
    Private Sub OnComboBoxSelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Assigning SelectedIndex in SetupComboBox raises this event, and this guard keeps those
        ' setup assignments from reaching PlotType or SaveState.
        If Not _isInitialized Then Exit Sub
        Select Case CType(sender, ComboBox).Name

            Case DropDownPosition.Name
                ' The selected index is stored directly as the position, so the combo's item order
                ' must match the order of the position values.
                PlotType.Position = DropDownPosition.SelectedIndex
                ' A new position can put the inside and outside margins on the other sides, so the
                ' spin boxes are laid out again.
                ArrangeByOrientation()
            Case DropDownGroupType.Name
                PlotType.GroupType = DropDownGroupType.SelectedIndex

        End Select

        SaveState()
    End Sub

    ''' <summary>
    ''' Before initialization, this hooks the handler and fills the items from the key Ip. Later
    ''' calls only set the index. The handler is attached only in that phase, so calling this again
    ''' after initialization does not add a second handler.
    ''' </summary>
    Private Sub SetupComboBox(ByRef d As ComboBoxNC, ByVal Ip As String, ByVal Ix As Integer)
        If Not _isInitialized Then
            AddHandler d.SelectedIndexChanged, AddressOf OnComboBoxSelectionChanged
            AppHelpers.LoadComboFromKey(d, Ip)
        End If
        d.SelectedIndex = Ix

    End Sub
    'Button click
    Private Sub OnCancelClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Dispatch is by control name, here and in the other handlers, so each control must have a
        ' distinct Name.
        Select Case CType(sender, Button).Name

            Case NcButton1.Name
                ' Only this button clears Cancelled. NcButton2 closes and leaves it as it was.
                Cancelled = False
                Close()
            Case NcButton2.Name
                Close()
        End Select
    End Sub

    'Check Box change
    Private Sub OnShowOptionCheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not _isInitialized Then Exit Sub
        Select Case CType(sender, CheckBox).Name

            Case NcCheckBox1.Name
                PlotHelpers.SetPanelEnabled(NcCheckBox1, NcPanel5, PlotType.ShowBoxFill)
            Case NcCheckBox2.Name
                PlotHelpers.SetPanelEnabled(NcCheckBox2, NcPanel6, PlotType.ShowBoxFrame)
            Case NcCheckBox5.Name
                ' The fence option uses a different helper with two panels, NcPanel9 and
                ' PanelNC14, where the other options use one.
                PlotHelpers.DeriveIndexFromCheckBoxAndPanels(NcCheckBox5, NcPanel9, PanelNC14, PlotType.ShowFence)
            Case NcCheckBox3.Name
                PlotHelpers.SetPanelEnabled(NcCheckBox3, NcPanel7, PlotType.ShowMedian)
            Case NcCheckBox4.Name
                PlotHelpers.SetPanelEnabled(NcCheckBox4, NcPanel8, PlotType.ShowOutliers)
            Case NcCheckBox6.Name
                PlotHelpers.SetPanelEnabled(NcCheckBox6, NcPanel11, PlotType.ShowOutliersSev)
            Case CheckPlotFill.Name
                PlotHelpers.SetPanelEnabled(CheckPlotFill, PanelNC12, PlotType.ShowPlotFill)
            Case CheckPlotFrame.Name
                PlotHelpers.SetPanelEnabled(CheckPlotFrame, PanelNC13, PlotType.ShowPlotFrame)
            Case CheckUseGroupFill.Name
                ' Only the box fill colour source also passes a panel (PanelNC9). The frame,
                ' median and fence sources below only set their value from the check.
                PlotHelpers.SetPanelDisabledOnCheck(CheckUseGroupFill, PanelNC9, PlotType.BoxFillColorSource)
            Case CheckUseGroupFillFrame.Name
                PlotHelpers.SetValueFromCheck(CheckUseGroupFillFrame, PlotType.BoxFrameColorSource)
            Case CheckUseGroupFillMedian.Name
                PlotHelpers.SetValueFromCheck(CheckUseGroupFillMedian, PlotType.MedianColorSource)
            Case CheckUseGroupFillFence.Name
                PlotHelpers.SetValueFromCheck(CheckUseGroupFillFence, PlotType.FenceColorSource)
        End Select
        ' SaveState runs even when the sender matched no case.
        SaveState()
    End Sub


    'Numeric Updown change
    Private Sub OnSizeValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not _isInitialized Then Exit Sub
        Select Case CType(sender, NumericUpDown).Name

            Case NcSpinBox1.Name
                ' CInt rounds the spin box's Decimal value to the nearest even integer at .5, so
                ' 2.5 becomes 2 and 3.5 becomes 4. The fence multipliers below use CDbl and keep
                ' fractions, so 1.5 stays 1.5.
                PlotType.BoxWidth = CInt(NcSpinBox1.Value)
            Case SpinMarginBetween.Name
                PlotType.MarginBetween = CInt(SpinMarginBetween.Value)
            ' NcSpinBox6 always feeds the inside margin, wherever ArrangeByOrientation has placed
            ' it on screen.
            Case NcSpinBox6.Name
                PlotType.MarginInside = CInt(NcSpinBox6.Value)
            Case NcSpinBox5.Name
                PlotType.MarginOutside = CInt(NcSpinBox5.Value)
            Case NcSpinBox2.Name
                PlotType.BoxFillTransparency = CInt(NcSpinBox2.Value)
            Case NcSpinBox3.Name
                PlotType.MultInnerFence = CDbl(NcSpinBox3.Value)
            Case NcSpinBox4.Name
                PlotType.MultOuterFence = CDbl(NcSpinBox4.Value)
            Case NcSpinBox7.Name
                PlotType.OutSize = CInt(NcSpinBox7.Value)
            Case NcSpinBox9.Name
                PlotType.OutSizeSev = CInt(NcSpinBox9.Value)
            Case NcSpinBox8.Name
                PlotType.OutTransparency = CInt(NcSpinBox8.Value)
            Case SpinOutlierTransparencySev.Name
                PlotType.OutTransparencySev = CInt(SpinOutlierTransparencySev.Value)
            Case SpinPlotFillTransparency.Name
                PlotType.PlotFillTransparency = CInt(SpinPlotFillTransparency.Value)
        End Select
        SaveState()
    End Sub
    'Split button click
    Private Sub OnSplitButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Unlike the other handlers, this one has no initialization guard and does not call
        ' SaveState. It only hands each button to a PlotHelpers routine.
        Select Case CType(sender, SplitButton).Name
            Case SplitButton1.Name
                PlotHelpers.ConfigureButtonColors(SplitButton1)

            Case SplitButton2.Name
                PlotHelpers.ConfigureButtonMode(0, SplitButton2)

            Case SplitButton4.Name
                PlotHelpers.ConfigureButtonMode(0, SplitButton4)

            Case SplitButton3.Name
                PlotHelpers.ConfigureButtonMode(0, SplitButton3)

            Case SplitButton5.Name
                PlotHelpers.ConfigureSplitButtonFills(SplitButton5)

            Case BtnOutlierColorSev.Name
                PlotHelpers.ConfigureSplitButtonFills(BtnOutlierColorSev)

            Case BtnPlotFill.Name
                PlotHelpers.ConfigureButtonColors(BtnPlotFill)

            Case BtnPlotFrame.Name
                PlotHelpers.ConfigureButtonMode(0, BtnPlotFrame)

        End Select

    End Sub

End Class
End Namespace
