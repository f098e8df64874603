' Loads a border trace settings dialog from the shared TraceOptions object and writes combo box
' changes back into it. On load, the form is scaled and colored, and its labels are chosen by the
' orientation in VertHort. The spin boxes, combo boxes, check boxes and split buttons are then
' filled from TraceOptions. Handlers and combo items are added only while _isInitialized is False,
' so reopening the form does not subscribe twice. A combo change flows through
' OnComboSelectionChanged into TraceOptions, then SaveSettings, which hands the options to
' AxisTextDrawing.ApplyBorderDTraceStyle.
Imports Controls
Imports A = Charting

Namespace PASS_2010
Partial Public NotInheritable Class BorderDTraceFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents DropDownDTraceType As ComboBoxNC
    Friend WithEvents CheckUseGroupFill As CheckBoxNC
    Friend WithEvents CheckUseGroupOutline As CheckBoxNC
    Friend WithEvents CheckShowBaseOnly As CheckBoxNC
    Friend WithEvents DropDownFillPolyType As ComboBoxNC
    Friend WithEvents RichTextBoxNotes As System.Windows.Forms.RichTextBox

    Private Sub OnFormLoad(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim Lab As String
        A.ScreenLayoutHelper.ScaleForm(Me)
        Me.BackColor = A.AppGlobals.GridSettings.BackgroundColor

        ' Lab stays empty when VertHort is neither 0 nor 1. In that case the two labels keep their
        ' designer text and ComboBoxNC1 is loaded with an empty key.
        Lab = ""
        Select Case TraceOptions.VertHort
            Case 0
                Lab = A.StringTable5.GetResourceId(9998)
                Me.LabelNC5.Text = A.StringTable5.GetResourceId(9662)
                Me.LabelNC10.Text = A.StringTable5.GetResourceId(10019)
            Case 1
                Lab = A.StringTable5.GetResourceId(10032)
                Me.LabelNC5.Text = A.StringTable5.GetResourceId(10053)
                Me.LabelNC10.Text = A.StringTable5.GetResourceId(10066)
        End Select

        Text = _traceName

        ' The spin boxes are filled before their ValueChanged handlers are attached below, so on
        ' the first load these assignments do not reach OnSettingValueChanged.
        Me.SpinBoxNC7.Value = TraceOptions.Width
        Me.SpinBoxNC4.Value = TraceOptions.MarginInside
        Me.SpinBoxNC5.Value = TraceOptions.MarginOutside
        Me.SpinBoxNC1.Value = TraceOptions.DTFillTransparency
        Me.SpinBoxNC6.Value = TraceOptions.PlotFillTransparency
        Me.SpinBoxNC2.Value = TraceOptions.NumCalcs
        Me.SpinBoxNC3.Value = TraceOptions.PcntData

        ' Subscriptions happen once per form instance. Without this guard, each reload would add
        ' another copy of every handler, and one change would invoke it several times.
        If _isInitialized = False Then
            A.RichTextFormatter.AttachHandlers(Me, A.RichTextFormatter.ContentKind.Page)
            AddHandler SpinBoxNC7.ValueChanged, AddressOf OnSettingValueChanged     '6-3-07
            AddHandler SpinBoxNC4.ValueChanged, AddressOf OnSettingValueChanged     '6-3-07
            AddHandler SpinBoxNC5.ValueChanged, AddressOf OnSettingValueChanged     '6-3-07
            AddHandler SpinBoxNC1.ValueChanged, AddressOf OnSettingValueChanged     '6-3-07
            AddHandler SpinBoxNC6.ValueChanged, AddressOf OnSettingValueChanged     '6-3-07
            AddHandler SpinBoxNC2.ValueChanged, AddressOf OnSettingValueChanged     '6-3-07
            AddHandler SpinBoxNC3.ValueChanged, AddressOf OnSettingValueChanged     '6-3-07

            AddHandler ButtonNC1.Click, AddressOf OnCancelClicked           '6-3-07
            AddHandler ButtonNC2.Click, AddressOf OnCancelClicked           '6-3-07
        End If

        ' Each combo is set to its stored index. On the first load, OnComboSelectionChanged
        ' ignores these selections because _isInitialized is still False.
        InitializeComboBox(ComboBoxNC1, Lab, TraceOptions.Position)
        ArrangeBoxesByPosition()
        InitializeComboBox(ComboBoxNC2, A.StringTable5.GetResourceId(11546), TraceOptions.Faces)
        InitializeComboBox(DropDownDTraceType, A.StringTable5.GetResourceId(11615), TraceOptions.DTraceType)
        InitializeComboBox(DropDownFillPolyType, A.StringTable5.GetResourceId(11648), TraceOptions.PolygonFillType)
        BindCheckBoxPanel(Me.CheckBoxNC2, Me.PanelNC10, TraceOptions.ShowDTFill)
        Me.BindCheckBoxPanel(Me.CheckBoxNC1, Me.PanelNC3, TraceOptions.ShowDTFrame) '4-6-07
        Me.BindCheckBoxPanel(Me.CheckBoxNC3, Me.PanelNC6, TraceOptions.ShowPlotFill)
        Me.BindCheckBoxPanel(Me.CheckBoxNC4, Me.PanelNC7, TraceOptions.ShowPlotFrame)
        BindInvertedCheckBoxPanel(Me.CheckUseGroupFill, Me.PanelNC9, TraceOptions.FillColorSource)
        BindCheckBox(Me.CheckUseGroupOutline, TraceOptions.LineColorSource)
        '6-12-08
        BindCheckBox(Me.CheckShowBaseOnly, TraceOptions.ShowFrameBaseOnly)

        WireFillButton(Me.SplitButton2, TraceOptions.DTFill)
        WireFillButton(Me.SplitButton3, TraceOptions.PlotFill)
        WireLineGroupButton(Me.SplitButton1, TraceOptions.DTFrame)
        WireLineGroupButton(Me.SplitButton4, TraceOptions.PlotFrame)
        ' On the first load SaveSettings runs with _isInitialized still False, and on later loads
        ' with True, so ApplyBorderDTraceStyle is told which case it is.
        SaveSettings()

        If _isInitialized = False Then
            ' Only on the first load is the designer splitter distance scaled, stored in
            ' _dataPercent and _lastSplitterDistance, and applied. Later loads keep whatever
            ' distance the splitter has.
            _dataPercent = A.ScreenLayoutHelper.ScaleX(Me.SplitContainer1.SplitterDistance)
            _lastSplitterDistance = _dataPercent
            Me.SplitContainer1.SplitterDistance = _dataPercent
            Me.SplitContainer1.IsSplitterFixed = False
        End If

        _isInitialized = True
    End Sub

    ''' <summary>
    ''' Swaps the horizontal positions and tab order of SpinBoxNC5 and SpinBoxNC4 according to
    ''' orientation and Position. For example, VertHort 0 with Position 1 puts SpinBoxNC4 at
    ''' ScaleX(177) with tab index 9 and SpinBoxNC5 at ScaleX(292) with tab index 10, so the left
    ''' box is reached first by Tab. Values other than 0 and 1 leave both boxes where they are.
    ''' </summary>
    Private Sub ArrangeBoxesByPosition()
        Select Case TraceOptions.VertHort
            Case 0
                Select Case TraceOptions.Position
                    Case 0
                        Me.SpinBoxNC5.Left = A.ScreenLayoutHelper.ScaleX(177)
                        Me.SpinBoxNC4.Left = A.ScreenLayoutHelper.ScaleX(292)
                        Me.SpinBoxNC5.TabIndex = 9
                        Me.SpinBoxNC4.TabIndex = 10
                    Case 1
                        Me.SpinBoxNC5.Left = A.ScreenLayoutHelper.ScaleX(292)
                        Me.SpinBoxNC4.Left = A.ScreenLayoutHelper.ScaleX(177)
                        Me.SpinBoxNC5.TabIndex = 10
                        Me.SpinBoxNC4.TabIndex = 9
                End Select
            Case 1
                Select Case TraceOptions.Position
                    Case 0
                        Me.SpinBoxNC5.Left = A.ScreenLayoutHelper.ScaleX(187)
                        Me.SpinBoxNC4.Left = A.ScreenLayoutHelper.ScaleX(296)
                        Me.SpinBoxNC5.TabIndex = 9
                        Me.SpinBoxNC4.TabIndex = 10
                    Case 1
                        Me.SpinBoxNC5.Left = A.ScreenLayoutHelper.ScaleX(296)
                        Me.SpinBoxNC4.Left = A.ScreenLayoutHelper.ScaleX(187)
                        Me.SpinBoxNC5.TabIndex = 10
                        Me.SpinBoxNC4.TabIndex = 9
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Finds which option changed by comparing the sender's name with each combo's name, stores the
    ''' new SelectedIndex, and reapplies the style through SaveSettings. A Position change also
    ''' re-lays out the margin spin boxes. While _isInitialized is False, nothing is written.
    ''' </summary>
    Private Sub OnComboSelectionChanged(sender As Object, e As System.EventArgs)
        If _isInitialized = True Then
            Select Case DirectCast(sender, ComboBox).Name
                Case Me.ComboBoxNC1.Name
                    TraceOptions.Position = Me.ComboBoxNC1.SelectedIndex
                    ArrangeBoxesByPosition()
                Case Me.ComboBoxNC2.Name
                    TraceOptions.Faces = Me.ComboBoxNC2.SelectedIndex
                Case Me.DropDownDTraceType.Name
                    TraceOptions.DTraceType = Me.DropDownDTraceType.SelectedIndex
                Case Me.DropDownFillPolyType.Name
                    TraceOptions.PolygonFillType = Me.DropDownFillPolyType.SelectedIndex
            End Select
            SaveSettings()
        End If
    End Sub

    ''' <summary>
    ''' The handler is subscribed and the items are loaded from the resource key only on the first
    ''' load, but the selection is set on every load. An index outside the loaded items makes the
    ''' SelectedIndex setter throw.
    ''' </summary>
    Private Sub InitializeComboBox(ByRef LocDropDown As ComboBoxNC, ByVal Cap As String, ByVal Index As Integer)
        If _isInitialized = False Then
            AddHandler LocDropDown.SelectedIndexChanged, AddressOf OnComboSelectionChanged
            A.AppHelpers.LoadComboFromKey(LocDropDown, Cap)
        End If
        LocDropDown.SelectedIndex = Index
    End Sub

    ''' <summary>
    ''' Passes the initialization flag, _savedIndex and the current options to
    ''' ApplyBorderDTraceStyle. It is called at the end of each load and after each handled combo
    ''' change.
    ''' </summary>
    Private Sub SaveSettings()
        A.AxisTextDrawing.ApplyBorderDTraceStyle(_isInitialized, _savedIndex, TraceOptions)
    End Sub
End Class
End Namespace
