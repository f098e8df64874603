' Implements a dialog for editing one chart bar's width, fill, border colour and transparency,
' working on the copy held in _editedBar. The caller fills the Friend fields, then the Load
' handler copies those values into the controls and wires their events while DataWindowFree is
' still False. Once Load sets it to True, each spinner, radio or split-button change writes into
' _editedBar and calls UiBarUpdate, so the chart is restyled while the user edits. OK clears
' _dialogCancelled; any other way of closing leaves it True.
Imports Charting
Imports Controls
Namespace PASS_2010
Public Class BarsFrm

#Region "     >>>> Declarations <<<<     "

    ''' <summary>
    ''' False while the controls are being filled, which lets handlers be attached and makes the
    ''' change handlers ignore the events those initial values raise; Load sets it to True, and it
    ''' is also passed on to ApplyBarTypeStyle.
    ''' </summary>
    Private DataWindowFree As Boolean = False

    ''' <summary>
    ''' Starts True, so closing by Cancel or the window's close box counts as cancelled; only the OK
    ''' branch of ButtonClick clears it.
    ''' </summary>
    Friend _dialogCancelled As Boolean = True

    Friend _dialogTitle As String
    ''' <summary>
    ''' The working bar, changed in place by every handler and handed with _barIndex to the chart on
    ''' each update.
    ''' </summary>
    Friend _editedBar As Charting2.BarType
    Friend _savedIndex As Integer
    Friend _defaultBorderColor As Integer
    ''' <summary>
    ''' Restored by GhostReset, with _defaultBorderColor, when the fill or border colour is reset.
    ''' </summary>
    Friend _defaultFill As Charting2.FillStructure
    Friend _barIndex As Integer

    ''' <summary>
    ''' Passed unchanged to ChooseColor and EditFill; nothing in this form alters it.
    ''' </summary>
    Private index As Integer = 1

#End Region 'Declarations
#Region "     >>>> Windows Form Designer generated code <<<<     "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#End Region
#Region "     >>>> Form Events <<<<     "

    Private Sub BarsFrm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'set form background color
        Me.BackColor = AppGlobals.GridSettings.BackgroundColor

        'scale form to the screen
        ScreenLayoutHelper.ScaleForm(Me)

        'set initial ui state
        UiStateApply()
        ' Must come after UiStateApply: while the flag is still False, the initial Value and
        ' Checked assignments that fire events leave _editedBar untouched.
        DataWindowFree = True

    End Sub

    Private Sub UiBarUpdate()

        'apply the edited bar style to the chart
        AxisTextDrawing.ApplyBarTypeStyle(DataWindowFree, _barIndex, _editedBar)

    End Sub

    Private Sub UiStateApply()

        Text = _dialogTitle

        'set initial values
        Spin_Width.Value = _editedBar.Width
        Spin_FillTransparency.Value = _editedBar.FillTransparency
        Spin_BorderTransparency.Value = _editedBar.BorderColorTransparency
        Spin_BorderWidth.Value = _editedBar.BorderWidth

        ' Handlers are added only while the flag is False, which is during the call from Load, so
        ' they are attached once.
        If DataWindowFree = False Then
            AddHandler Spin_Width.ValueChanged, AddressOf UiElementChanged
            AddHandler Spin_FillTransparency.ValueChanged, AddressOf UiElementChanged
            AddHandler Spin_BorderTransparency.ValueChanged, AddressOf UiElementChanged
            AddHandler Spin_BorderWidth.ValueChanged, AddressOf UiElementChanged
            AddHandler Me.OkBtn.Click, AddressOf ButtonClick
            AddHandler Me.CancelBtn.Click, AddressOf ButtonClick
        End If

        UiFillButtonInit(Btn_Fill, _editedBar.Fill)
        UiButtonInit(Btn_BorderColor, _editedBar.BorderColor)

        ' FillType 2 selects Radio1 and disables the fill panel, and 0 selects Radio2 and enables
        ' it; any other value leaves the radios and panel as designed. The border block below
        ' follows the same rule with Radio3 and Radio4.
        Select Case _editedBar.FillType
            Case 2
                Radio1.Checked = True
                PanelNC3.Enabled = False
            Case 0
                Radio2.Checked = True
                PanelNC3.Enabled = True
        End Select
        Select Case _editedBar.BorderType
            Case 2
                Radio3.Checked = True
                PanelNC7.Enabled = False
            Case 0
                Radio4.Checked = True
                PanelNC7.Enabled = True
        End Select

    End Sub

    Private Sub UiButtonInit(ByRef Bt As SplitButton, ByRef ColorId As Integer)

        'add button event handlers and populate control
        If DataWindowFree = False Then
            AddHandler Bt.ButtonClicked, AddressOf UiSplitButtonClicked3
            AddHandler Bt.CustomButtonClicked, AddressOf UiSplitButtonCustomClicked3
            AddHandler Bt.GetWindowReady, AddressOf UiSingleClickColorGetWindowReady
        End If
        ' Draws the button with pattern 0, the same index UiSplitButtonClicked3 would compute for
        ' SelectedIndex -1.
        PlotHelpers.DrawButtonPattern(0, Bt, ColorId)

    End Sub

    Private Sub UiSplitButtonClicked3(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim button As SplitButton = CType(sender, SplitButton)
        ' The button's list index is zero-based, while the pattern id is one-based: SelectedIndex
        ' 0 gives ColorId 1, SelectedIndex 3 gives 4.
        Dim ColorId As Integer = button.SelectedIndex + 1

        'if border colour update everything that references it
        Select Case button.Name
            Case Btn_BorderColor.Name
                PlotHelpers.DrawButtonPattern(ColorId, Btn_BorderColor, _editedBar.BorderColor)
                UiBarUpdate()
        End Select

    End Sub

    Private Sub UiSplitButtonCustomClicked3(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim button As SplitButton = CType(sender, SplitButton)

        'update image
        Select Case button.Name
            Case Btn_BorderColor.Name
                PlotHelpers.ChooseColor(Btn_BorderColor, _editedBar.BorderColor, index)
                UiBarUpdate()
        End Select

    End Sub

    Private Sub ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)

        Select Case DirectCast(sender, Button).Name
            Case OkBtn.Name
                ' The only path that marks the dialog as accepted before closing.
                _dialogCancelled = False
                Me.Close()
            Case CancelBtn.Name
                Me.Close()
        End Select

    End Sub

    Private Sub UiSingleClickColorGetWindowReady(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim button As SplitButton = CType(sender, SplitButton)
        PlotHelpers.ConfigureSplitButtonFills(button)

    End Sub

#Region " Radio Buttons "

    Private Sub UiElementChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        'sub handles changes to values in the dialog
        If DataWindowFree = False Then Exit Sub

        Select Case CType(sender, NumericUpDown).Name
            Case Spin_Width.Name
                ' CInt rounds the Decimal spinner value to the nearest integer, sending halves to
                ' even, so 2.5 gives 2 and 3.5 gives 4.
                _editedBar.Width = CInt(Spin_Width.Value)
            Case Spin_FillTransparency.Name
                _editedBar.FillTransparency = CInt(Spin_FillTransparency.Value)
            Case Spin_BorderTransparency.Name
                _editedBar.BorderColorTransparency = CInt(Spin_BorderTransparency.Value)
            Case Spin_BorderWidth.Name
                _editedBar.BorderWidth = CInt(Spin_BorderWidth.Value)
        End Select

        UiBarUpdate()

    End Sub

#End Region

#End Region 'Form Events
#Region "     >>>> Protrusion Fill <<<<     "

    Private Sub UiFillButtonInit(ByRef Bt As SplitButton, ByRef cFill As Charting2.FillStructure)

        'add button event handlers and populate control
        If DataWindowFree = False Then
            AddHandler Bt.ButtonClicked, AddressOf UiSplitButtonFillClicked
            AddHandler Bt.CustomButtonClicked, AddressOf UiSplitButtonFillCustomClicked
            AddHandler Bt.GetWindowReady, AddressOf UiFillGetWindowReady
            ' Only one radio of each pair is hooked, because CheckedChanged fires on unchecking
            ' too, so switching to Radio2 or Radio4 still reaches UiRadioClicked.
            AddHandler Radio3.CheckedChanged, AddressOf UiRadioClicked
            AddHandler Radio1.CheckedChanged, AddressOf UiRadioClicked
        End If

        PlotHelpers.SetSplitButtonFill(1, 0, Bt, cFill)

    End Sub

    Private Sub UiSplitButtonFillClicked(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim FillId As Integer = Btn_Fill.SelectedIndex + 1

        PlotHelpers.SetSplitButtonFill(1, FillId, Btn_Fill, _editedBar.Fill)
        ' Copies the spinner's transparency back into the bar after the new fill is set, so the
        ' chart keeps the value shown in Spin_FillTransparency.
        _editedBar.FillTransparency = CInt(Spin_FillTransparency.Value)

        UiBarUpdate()

    End Sub

    Private Sub UiSplitButtonFillCustomClicked(ByVal sender As Object, ByVal e As System.EventArgs)

        PlotHelpers.EditFill(Btn_Fill, _editedBar.Fill, index)

        _editedBar.FillTransparency = CInt(Spin_FillTransparency.Value)

        UiBarUpdate()

    End Sub

    Private Sub UiFillGetWindowReady(ByVal sender As Object, ByVal e As System.EventArgs)

        PlotHelpers.ConfigureButtonColors(Btn_Fill)

    End Sub

    Private Sub UiRadioClicked(ByVal sender As Object, ByVal e As System.EventArgs)

        If DataWindowFree = False Then Exit Sub

        ' Fill and border types are both re-read from the radios, whichever one raised the event,
        ' so the bar and panels always match all four buttons.
        If Radio1.Checked = True Then
            _editedBar.FillType = 2
            PanelNC3.Enabled = False
        Else
            _editedBar.FillType = 0
            PanelNC3.Enabled = True
        End If

        If Radio3.Checked = True Then
            _editedBar.BorderType = 2
            PanelNC7.Enabled = False
        Else
            _editedBar.BorderType = 0
            PanelNC7.Enabled = True
        End If

        UiBarUpdate()

    End Sub

#End Region 'Protrusion Fill
#Region "     >>>> Form Ghosting <<<<     "

    Public Sub GhostReset(ByVal Id As Integer)

        ' Id 0 restores the fill and Id 1 the border colour; any other Id changes nothing but
        ' still redraws the chart. The split-button images are not redrawn here.
        Select Case Id
            Case 0 'reset fill
                _editedBar.Fill = _defaultFill

            Case 1 'reset border color
                _editedBar.BorderColor = _defaultBorderColor
        End Select

        UiBarUpdate()

    End Sub

#End Region 'Form Ghosting

    Private Sub BarsFrm_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.HelpButtonClicked
        ' Handles the caption help button by calling LabelFormatter with fixed arguments, leaving
        ' the event's Cancel flag unset.
        LabelFormatter.ApplyLabelTemplate("", 0)
    End Sub
End Class
End Namespace
