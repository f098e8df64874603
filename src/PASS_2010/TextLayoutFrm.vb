' Provides a dialog for editing one text line's layout (shifts, margins, rotation, horizontal
' alignment and location) held in _textLine, with a live preview of every edit. The caller fills
' the Friend fields before showing it. Load sets labels and visible panels from _pageMode and
' _layoutMode, then copies _textLine into the controls. While FormVisible is False those copies
' are ignored; afterwards each control change writes its value back into _textLine and calls
' LayoutApplyChanges. OK clears _cancelled, and any other close leaves it True.
Imports Charting

Namespace PASS_2010
Public NotInheritable Class TextLayoutFrm

    ''' <summary>
    ''' Starts True, so closing by Cancel or by the window frame reports cancellation; only
    ''' Button_OK_Click sets it False.
    ''' </summary>
    Friend _cancelled As Boolean = True

    ''' <summary>
    ''' Passed unchanged to AxisTextDrawing.ApplyTextLine with every preview, together with the
    ''' edited line.
    ''' </summary>
    Friend _updateIndex As Integer
    ''' <summary>
    ''' Chooses panels and height in Load: 0 shows margins only at 380; 1 and 2 add the rotation
    ''' combo; 3 uses the angle spin box; 4 hides the margin, alignment and rotation panels.
    ''' </summary>
    Friend _layoutMode As Integer
    ''' <summary>
    ''' Working settings that the handlers edit in place; the caller supplies it before Load and it
    ''' holds the final values after the form closes.
    ''' </summary>
    Friend _textLine As Charting2.TextLineStructure
    Friend _formTitle As String

    ''' <summary>
    ''' Values 0 and 1 use the title-area keys and 2 and 3 the first-line keys; other values match
    ''' no case, so labels and combo keep their designer state.
    ''' </summary>
    Friend _pageMode As Integer

    ''' <summary>
    ''' Kept False while Load fills the controls, so the change handlers that fire then do not write
    ''' back or redraw.
    ''' </summary>
    Private FormVisible As Boolean = False


    Private Sub TextLayoutFrm_Load(ByVal E_Sender As Object, ByVal E_Args As System.EventArgs) Handles MyBase.Load

        Me.BackColor = AppGlobals.GridSettings.BackgroundColor

        Dim name_string As String
        Select Case _pageMode
            Case 0, 1
                name_string = "Title_Area_Text"
                AppHelpers.LoadComboFromKey(HorizontalAlignCombo, name_string)
                MarginHeaderLabel.Text = "Title_Area_Rotation"
                MarginCaptionLabel.Text = "Title_Area_TextBox_Loc"
            Case 2, 3
                name_string = "First_Line_Text"
                AppHelpers.LoadComboFromKey(HorizontalAlignCombo, name_string)
                MarginHeaderLabel.Text = "First_Line_Horizontal"
                MarginCaptionLabel.Text = "First_Line_TextBox_Loc"
        End Select

        Select Case _layoutMode
            Case 0
                MarginPanel.Visible = True
                LocationPanel.Visible = False
                RotationPanel.Visible = False
                AnglePanel.Visible = False
                Me.Height = 380
            Case 1
                MarginPanel.Visible = True
                AnglePanel.Visible = False
                LocationPanel.Visible = False
                name_string = "Options_Rotation"
                AppHelpers.LoadComboFromKey(RotationCombo, name_string)
                ' Here Rotation serves as a list index, so it must fall within the options loaded
                ' from "Options_Rotation"; in mode 3 the same field holds an angle.
                RotationCombo.SelectedIndex = _textLine.Rotation
                Me.Height = 455
            Case 2
                MarginPanel.Visible = True
                AnglePanel.Visible = False
                LocationPanel.Visible = False
                name_string = "Options_Rotation"
                AppHelpers.LoadComboFromKey(RotationCombo, name_string)
                RotationCombo.SelectedIndex = _textLine.Rotation
                Me.Height = 455
            Case 3
                MarginPanel.Visible = True
                LocationPanel.Visible = False
                RotationPanel.Visible = False
                AngleSpinBox.Value = _textLine.Rotation
                Me.Height = 455
            Case 4
                MarginPanel.Visible = False
                TextAlignmentPanel.Visible = False
                RotationPanel.Visible = False
                Me.Height = 455
        End Select
        Me.Text = _formTitle

        ShiftVSpinBox.Value = _textLine.ShiftV
        ShiftHSpinBox.Value = _textLine.ShiftH

        LocationVTextBox.Text = _textLine.LocationV
        LocationHTextBox.Text = _textLine.LocationH

        MarginAboveSpinBox.Value = _textLine.MarginAbove
        MarginBelowSpinBox.Value = _textLine.MarginBelow

        ' Runs for every layout mode, so the angle spin box mirrors Rotation even when AnglePanel
        ' is hidden.
        AngleSpinBox.Value = _textLine.Rotation

        HorizontalAlignCombo.SelectedIndex = _textLine.HortAlign

        ' Scaling comes after the panel visibility and height are set, so it works on the final
        ' layout.
        ScreenLayoutHelper.ScaleForm(Me)
        FormVisible = True 'triggers the LayoutApplyChanges procedure for changes after form is loaded

    End Sub

    Private Sub Spin_ShiftV_ValueChanged(ByVal E_Sender As Object, ByVal E_Args As System.EventArgs) Handles ShiftVSpinBox.ValueChanged
        If Not FormVisible Then Exit Sub

        ' Convert.ToInt32 on the spin box Decimal rounds half to even, for example 2.5 becomes 2
        ' and 3.5 becomes 4.
        _textLine.ShiftV = Convert.ToInt32(ShiftVSpinBox.Value)
        LayoutApplyChanges()
    End Sub

    Private Sub Spin_ShiftH_ValueChanged(ByVal E_Sender As Object, ByVal E_Args As System.EventArgs) Handles ShiftHSpinBox.ValueChanged
        If Not FormVisible Then Exit Sub
        _textLine.ShiftH = Convert.ToInt32(ShiftHSpinBox.Value)
        LayoutApplyChanges()
    End Sub

    Private Sub Spin_Angle_ValueChanged(ByVal E_Sender As Object, ByVal E_Args As System.EventArgs) Handles AngleSpinBox.ValueChanged
        If Not FormVisible Then Exit Sub
        _textLine.Rotation = Convert.ToInt32(AngleSpinBox.Value)
        LayoutApplyChanges()
    End Sub

    Private Sub Spin_MarginAbove_ValueChanged(ByVal E_Sender As Object, ByVal E_Args As System.EventArgs) Handles MarginAboveSpinBox.ValueChanged
        If Not FormVisible Then Exit Sub
        _textLine.MarginAbove = Convert.ToInt32(MarginAboveSpinBox.Value)
        LayoutApplyChanges()
    End Sub

    Private Sub Spin_MarginBelow_ValueChanged(ByVal E_Sender As Object, ByVal E_Args As System.EventArgs) Handles MarginBelowSpinBox.ValueChanged
        If Not FormVisible Then Exit Sub
        _textLine.MarginBelow = Convert.ToInt32(MarginBelowSpinBox.Value)
        LayoutApplyChanges()
    End Sub

    Private Sub Button_OK_Click(ByVal E_Sender As Object, ByVal E_Args As System.EventArgs) Handles OkButton.Click
        ' Cleared before Close, so the flag is already False when the closing code runs.
        _cancelled = False
        Me.Close()
    End Sub

    Private Sub Button_Cancel_Click(ByVal E_Sender As Object, ByVal E_Args As System.EventArgs) Handles CancelButton.Click
        Me.Close()
    End Sub

    Private Sub DropDown_HAlign_SelectedIndexChanged(ByVal E_Sender As Object, ByVal E_Args As System.EventArgs) Handles HorizontalAlignCombo.SelectedIndexChanged
        If Not FormVisible Then Exit Sub
        _textLine.HortAlign = HorizontalAlignCombo.SelectedIndex
        LayoutApplyChanges()
    End Sub


    Private Sub DropDown_Rotation_SelectedIndexChanged(ByVal E_Sender As Object, ByVal E_Args As System.EventArgs) Handles RotationCombo.SelectedIndexChanged
        If Not FormVisible Then Exit Sub
        ' The combo index overwrites Rotation, the same field the angle spin box writes, so the
        ' last edit wins.
        _textLine.Rotation = RotationCombo.SelectedIndex
        LayoutApplyChanges()
    End Sub

    ' To make the TextLayout changes show in the Viewing area without clicking OK
    Private Sub LayoutApplyChanges()

        ' FormVisible is always True on this path, because every caller first exits while it is
        ' False.
        AxisTextDrawing.ApplyTextLine(FormVisible, _updateIndex, _textLine)
    End Sub

    Private Sub TextBox_LocationH_TextChanged(ByVal E_Sender As Object, ByVal E_Args As System.EventArgs) Handles LocationHTextBox.TextChanged
        If Not FormVisible Then Exit Sub
        ' The text is stored as typed, without parsing, and each keystroke triggers a redraw.
        _textLine.LocationH = LocationHTextBox.Text
        LayoutApplyChanges()
    End Sub

    Private Sub TextBox_LocationV_TextChanged(ByVal E_Sender As Object, ByVal E_Args As System.EventArgs) Handles LocationVTextBox.TextChanged
        If Not FormVisible Then Exit Sub
        _textLine.LocationV = LocationVTextBox.Text
        LayoutApplyChanges()
    End Sub

    Private Sub TextLayoutFrm_HelpButtonClicked(ByVal E_Sender As Object, ByVal E_Args As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        Dim help_text As String = ""
        LabelFormatter.ApplyLabelTemplate(help_text, 0)
    End Sub

End Class
End Namespace
