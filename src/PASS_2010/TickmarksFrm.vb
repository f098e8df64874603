' Provides a dialog for editing axis tickmarks: width, length, transparency, position, fill source
' and tick fill. The Friend fields must be filled in before the form loads, because Load reads
' them. PopulateForm copies their values into the controls and wires the handlers. Each handler
' then writes its change into _tickmark and calls DrawTickmarksGraphic, which redraws the preview
' and passes _tickmark to AxisTextDrawing.ApplyTickmark. The caller reads _tickmark and _cancelled
' afterwards.
Imports Charting

Namespace PASS_2010
Public NotInheritable Class TickmarksFrm

    ''' <summary>
    ''' Stays False until Load finishes, so setting spins and radios in PopulateForm neither writes
    ''' back into _tickmark nor redraws. DrawTickmarksGraphic also passes this flag to
    ''' ApplyTickmark, so the first draw during Load sends False and every later draw sends True.
    ''' </summary>
    Dim FormActive As Boolean = False
    ''' <summary>
    ''' Starts True, so closing with Cancel or the window frame reports a cancel; only the OK button
    ''' clears it.
    ''' </summary>
    Friend _cancelled As Boolean = True
    Friend _tickCount As Integer
    Friend _lineGroups As Charting2.LineGroupsStructure
    Friend _tickmark As Charting2.TickmarkStructure
    ''' <summary>
    ''' GhostReset deep-clones this into the tick fill, so later edits to the tick fill work on a
    ''' separate copy.
    ''' </summary>
    Friend _fillData As Charting2.FillStructure
    Friend _title As String
    Friend _mode As Integer
    Friend _pageNumber As Integer

    Private Sub MyForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BackColor = AppGlobals.GridSettings.PlotAreaColor
        ScreenLayoutHelper.ScaleForm(Me)
        PopulateForm()
        DrawTickmarksGraphic()
        ' The first preview's picture, before any edit (a redraw makes a new one), so this box keeps showing the
        ' tickmarks as they were when the dialog opened.
        PicBox_Current.Image = ScreenLayoutHelper.ResizeImage(PicBox_New.Image, 1, False)
        FormActive = True
    End Sub
    ''' <summary>
    ''' Restores the tick fill from a copy of _fillData and refreshes the preview.
    ''' </summary>
    Public Sub GhostReset()
        Dim GhostAxisFill As Object = AppHelpers.DeepClone(_fillData)

        _tickmark.TickFill = CType(GhostAxisFill, Charting2.FillStructure)
        Call DrawTickmarksGraphic()
    End Sub
    Private Sub DrawTickmarksGraphic()
        ' A new bitmap the size of the preview box is drawn first and then swapped in, so the box
        ' never shows a half-drawn picture.
        Dim GraphicBox As New Bitmap(PicBox_New.Width, PicBox_New.Height)
        PlotHelpers.DrawAxisTickmarks(_tickCount, PicBox_New.Width, PicBox_New.Height, _lineGroups, _tickmark, GraphicBox)
        Dim OldImage As Image = PicBox_New.Image
        PicBox_New.Image = GraphicBox
        ' The first picture stays on as the current preview, so only later ones are disposed.
        If OldImage IsNot Nothing AndAlso OldImage IsNot PicBox_Current.Image Then OldImage.Dispose()
        Call AxisTextDrawing.ApplyTickmark(FormActive, _pageNumber, _tickmark)
    End Sub
    Private Sub Spin_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If FormActive = False Then
            Exit Sub
        End If

        ' One handler serves all three spins, wired in PopulateForm, and picks the field to update
        ' by the sender's control name.
        Select Case CType(sender, NumericUpDown).Name
            Case Spin_Width.Name : _tickmark.Width = Spin_Width.Value
            Case Spin_Length.Name : _tickmark.Length = Spin_Length.Value
            Case Spin_Transparency.Name : _tickmark.Transparency = Spin_Transparency.Value
        End Select
        Call DrawTickmarksGraphic()
    End Sub
    Private Sub PopulateForm()
        Me.Text = _title

        ' Mode 0 hides Radio6 and reclaims its space: the form shrinks from 538 to 495 scaled
        ' units and the panel from 180 to 137, both by 43. Radio2 moves up from 126 to 89, and
        ' PanelNC3 stays 9 units above Radio2 in both layouts.
        If _mode = 0 Then
            Me.Height = ScreenLayoutHelper.ScaleY(495)
            PanelNC40.Height = ScreenLayoutHelper.ScaleY(137)
            Radio6.Visible = False
            Radio2.Top = ScreenLayoutHelper.ScaleY(89)
            PanelNC3.Top = Radio2.Top - ScreenLayoutHelper.ScaleY(9)
        Else
            Me.Height = ScreenLayoutHelper.ScaleY(538)
            PanelNC40.Height = ScreenLayoutHelper.ScaleY(180)
            Radio6.Visible = True
            Radio2.Top = ScreenLayoutHelper.ScaleY(126)
            PanelNC3.Top = Radio2.Top - ScreenLayoutHelper.ScaleY(9)
        End If

        Spin_Length.Value = CDec(_tickmark.Length)
        ' A zero width is written back into _tickmark as 1, so it stays 1 even if the dialog is
        ' cancelled.
        If _tickmark.Width = 0 Then _tickmark.Width = 1
        Spin_Width.Value = CDec(_tickmark.Width)
        Spin_Transparency.Value = CDec(_tickmark.Transparency)

        ' Handlers are attached only after the initial values are set, so those assignments raise
        ' no edits.
        AddHandler Spin_Width.ValueChanged, AddressOf Spin_ValueChanged
        AddHandler Spin_Length.ValueChanged, AddressOf Spin_ValueChanged
        AddHandler Spin_Transparency.ValueChanged, AddressOf Spin_ValueChanged

        AddHandler OkBtn.Click, AddressOf Button_Click
        AddHandler CancelBtn.Click, AddressOf Button_Click

        ' Also attaches the Radio1, Radio2 and Radio6 handlers, before the radios are checked
        ' below; the FormActive guard keeps those checks from editing anything.
        Call PopulateFillButtonsWithSliderGradPatt(Btn_Fill, _tickmark.TickFill)
        ' AxisFill 0 enables only PanelNC4, 1 enables only PanelNC3, and 2 disables both. Any
        ' other value leaves the radios and panels as designed.
        Select Case _tickmark.AxisFill
            Case 0
                Radio1.Checked = True
                PanelNC4.Enabled = True
                PanelNC3.Enabled = False
            Case 1
                Radio2.Checked = True
                PanelNC4.Enabled = False
                PanelNC3.Enabled = True
            Case 2
                Radio6.Checked = True
                PanelNC4.Enabled = False
                PanelNC3.Enabled = False
        End Select
        Select Case _tickmark.Position
            Case 0 : Radio3.Checked = True
            Case 1 : Radio4.Checked = True
            Case 2 : Radio5.Checked = True
        End Select
        ' The selected group's fill is deep-cloned before rendering, so its preview uses a copy.
        ' It is drawn into PicBox_Hid and then copied into PicBox_Axis at scale 1.
        Dim z As Integer = _lineGroups.Grp
        Dim AxisFill As Charting2.FillStructure
        AxisFill = CType(AppHelpers.DeepClone(_lineGroups.Group(z).Fill), Charting2.FillStructure)
        PlotHelpers.RenderGradientPreview(0, Color.Black, 0, PicBox_Hid, AxisFill, _lineGroups.Group(z).Transparency)
        PicBox_Axis.Image = ScreenLayoutHelper.ResizeImage(PicBox_Hid.Image, 1, False)

    End Sub

    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Select Case CType(sender, Button).Name
            ' Only OK clears _cancelled before closing.
            Case OkBtn.Name : _cancelled = False : Me.Close()
            Case CancelBtn.Name : Me.Close()
        End Select
    End Sub
    Private Sub Button1_OKAction(ByVal sender As System.Object, ByVal e As EventArgs)
        ''Expecting the buttons 1 to n, not an array.
        Dim ButtonActionIndex As Integer = Btn_Fill.SelectedIndex + 1
        PlotHelpers.SetSplitButtonFill(1, ButtonActionIndex, Btn_Fill, _tickmark.TickFill)
        ' A fill change also applies the current spin transparency before redrawing.
        _tickmark.Transparency = Spin_Transparency.Value
        DrawTickmarksGraphic()
    End Sub

    Dim FillCustom As Integer = 20
    Private Sub Button2_OK_Action(ByVal sender As Object, ByVal e As System.EventArgs)
        PlotHelpers.EditFill(Btn_Fill, _tickmark.TickFill, FillCustom)
        _tickmark.Transparency = Spin_Transparency.Value

        DrawTickmarksGraphic()
    End Sub

    Private Sub GetReady_Window(ByVal sender As Object, ByVal e As System.EventArgs)
        PlotHelpers.ConfigureButtonColors(Btn_Fill)
    End Sub
    ''' <summary>
    ''' Wires the split button's three events and the axis-fill radios, then shows the starting fill
    ''' on the button.
    ''' </summary>
    Private Sub PopulateFillButtonsWithSliderGradPatt(ByRef ThisSplitButton As Global.Controls.SplitButton, ByRef ButtonFillStructure As Charting2.FillStructure)
        AddHandler ThisSplitButton.ButtonClicked, AddressOf Button1_OKAction
        AddHandler ThisSplitButton.CustomButtonClicked, AddressOf Button2_OK_Action
        AddHandler ThisSplitButton.GetWindowReady, AddressOf GetReady_Window
        AddHandler Radio1.CheckedChanged, AddressOf RadioAxis_CheckedChanged
        AddHandler Radio2.CheckedChanged, AddressOf RadioAxis_CheckedChanged
        AddHandler Radio6.CheckedChanged, AddressOf RadioAxis_CheckedChanged
        PlotHelpers.SetSplitButtonFill(1, 0, ThisSplitButton, ButtonFillStructure)
    End Sub


    ''' <summary>
    ''' Radio3, Radio4 and Radio5 set Position to 0, 1 and 2. CheckedChanged also fires on the radio
    ''' being unchecked, so only the checked one acts.
    ''' </summary>
    Private Sub Radio3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio3.CheckedChanged
        If FormActive = False Then
            Exit Sub
        End If
        If Radio3.Checked Then
            _tickmark.Position = 0
            Call DrawTickmarksGraphic()
        End If
    End Sub
    Private Sub Radio4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio4.CheckedChanged
        If FormActive = False Then
            Exit Sub
        End If
        If Radio4.Checked Then
            _tickmark.Position = 1
            Call DrawTickmarksGraphic()
        End If
    End Sub
    Private Sub Radio5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio5.CheckedChanged
        If FormActive = False Then
            Exit Sub
        End If
        If Radio5.Checked Then
            _tickmark.Position = 2
            Call DrawTickmarksGraphic()
        End If
    End Sub
    ''' <summary>
    ''' This handler shares the three axis-fill radios and runs for both the unchecked and the
    ''' checked radio. Each run reads the whole group, so both runs set the same state and the
    ''' preview is drawn twice.
    ''' </summary>
    Private Sub RadioAxis_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If FormActive = False Then
            Exit Sub
        End If
        If Radio1.Checked Then
            _tickmark.AxisFill = 0 : PanelNC4.Enabled = True : PanelNC3.Enabled = False
        ElseIf Radio2.Checked Then
            _tickmark.AxisFill = 1 : PanelNC4.Enabled = False : PanelNC3.Enabled = True
        Else
            _tickmark.AxisFill = 2 : PanelNC4.Enabled = False : PanelNC3.Enabled = False
        End If
        Call DrawTickmarksGraphic()
    End Sub
    ''' <summary>
    ''' Despite its name, this handles the title-bar help button, not form closing.
    ''' </summary>
    Private Sub FormClosing_Cancel(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.HelpButtonClicked
        Dim jh As String = ""
        LabelFormatter.ApplyLabelTemplate(jh, 0)
    End Sub


End Class
End Namespace
