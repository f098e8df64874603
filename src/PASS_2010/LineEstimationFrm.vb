' Shows a single option panel chosen by _modeCode and seeds its spinners and combos from the
' Friend fields. Every later edit writes back into those fields and calls UpdateShape, which
' passes them, with bAllDone, to AxisTextDrawing.ApplyFormatValues. Code in the same assembly can
' set the fields before Load and read them, along with _dialogCancelled, after Close. Load does
' its one-time work (handler wiring, scaling and splitter limits) only while bAllDone is False.
' SplitterMoved then stops the splitter from going past the scaled starting distance.
Imports Charting
Imports Controls

Namespace PASS_2010
Public NotInheritable Class LineEstimationFrm

    Friend _sharedTag As Object
    Friend _lineDetail As Charting2.LineDetailStructure
    ''' <summary>
    ''' Starts True and only the button labelled OK (the field CancelButton) clears it, so closing
    ''' by the button labelled CANCEL (the field OkButton) or the title bar both count as cancelled.
    ''' </summary>
    Friend _dialogCancelled As Boolean = True
    ''' <summary>
    ''' The meaning depends on _modeCode. In mode 0 it holds the RegLineEstCombo index, in mode 5
    ''' the CalcFracLoessSpin value, and in mode 11 the symbol size.
    ''' </summary>
    Friend _primaryIndex As Integer
    Friend _secondaryIndex As Integer
    Friend _tertiaryIndex As Integer
    ''' <summary>
    ''' In mode 5 this holds the NumCalcLoessSpin value. In mode 11 Spin_TextChanged sets it to 1, 2
    ''' or 3 to mark whether the size, border width or transparency spinner changed last.
    ''' </summary>
    Friend _quaternaryIndex As Integer
    ''' <summary>
    ''' Only modes 2 and 3 use it, through the Double overload of Load_Spinner.
    ''' </summary>
    Friend _alphaValue As Double
    ''' <summary>
    ''' Selects the case in ShowOption1. Values other than 0, 2 to 8 and 11 match no case, so only
    ''' the 550 by 620 size is applied and no panel is shown.
    ''' </summary>
    Friend _modeCode As Integer
    ''' <summary>
    ''' This form never changes it; it is only passed through to ApplyFormatValues.
    ''' </summary>
    Friend _pendingValue As Integer
    Private LeftMargin As Integer = 6 + 6
    ''' <summary>
    ''' Last accepted splitter distance; the resize and splitter handlers pass it to
    ''' SetSplitPanelCollapsed.
    ''' </summary>
    Private sSaveDistance As Integer
    ''' <summary>
    ''' Scaled splitter distance captured on the first Load. It is the upper limit for the splitter
    ''' once loading is done.
    ''' </summary>
    Private sClosedDistance As Integer
    ''' <summary>
    ''' False until the first Load finishes. It keeps handlers from being attached twice, and it is
    ''' also passed to ApplyFormatValues, so changes fired while the controls are being seeded go
    ''' out with False.
    ''' </summary>
    Private bAllDone As Boolean = False

#Region "Subs & Fuctions"

    ''' <summary>
    ''' ShowOption1 runs before ScaleForm, so the fixed pixel sizes it sets are scaled afterwards.
    ''' sClosedDistance is taken only after that, from the splitter distance ShowOption1 chose.
    ''' </summary>
    Private Sub OptsFrm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = AppGlobals.GridSettings.BackgroundColor
        If bAllDone = False Then
            RichTextFormatter.AttachHandlers(Me, RichTextFormatter.ContentKind.Page)
        End If

        ShowOption1()

        If bAllDone = False Then
            ScreenLayoutHelper.ScaleForm(Me)

            sClosedDistance = ScreenLayoutHelper.ScaleX(ContentSplitter.SplitterDistance)
            sSaveDistance = sClosedDistance
            ContentSplitter.SplitterDistance = sClosedDistance
            ' The splitter is unlocked only once sClosedDistance exists, because SplitterMoved
            ' clamps against it.
            ContentSplitter.IsSplitterFixed = False
        End If
        bAllDone = True
    End Sub

    Private Sub UpdateShape()
        AxisTextDrawing.ApplyFormatValues(bAllDone, _pendingValue, _primaryIndex, _secondaryIndex, _tertiaryIndex, _quaternaryIndex, _alphaValue)
    End Sub

    ''' <summary>
    ''' Each case sets the title and shows one panel. It loads that panel's controls from the fields
    ''' and sets a height. It then takes the same Wdiff off the form width, the splitter distance
    ''' and ContentPanel, so they shrink together. For example, in mode 7 the form goes from 620 to
    ''' 440 wide and the splitter sits 180 less than Panel1's width.
    ''' </summary>
    Private Sub ShowOption1()
        Me.Height = 550
        Me.Width = 620
        ' Read after the form is set to 620 wide, so every case subtracts from the same starting
        ' width.
        Dim NewW As Integer = ContentSplitter.Panel1.Width

        Select Case _modeCode
            Case 0
                Me.Text = "Line Estimation -- Confidence Interval"
                Me.RegPanel.Visible = True
                AppHelpers.LoadComboFromKey(RegLineEstCombo, "Grid Line Density")
                ' Setting the index raises RegLineEstCombo_SelectedIndexChanged, which writes the
                ' value back to _primaryIndex and calls UpdateShape.
                RegLineEstCombo.SelectedIndex = _primaryIndex

                Me.Height = 540

                Dim Wdiff = 20
                ContentSplitter.SplitterDistance = NewW - Wdiff
                Me.Width = Me.Width - Wdiff
                ' ContentPanel takes the height of the one panel made visible.
                ContentPanel.Height = RegPanel.Height
                ContentPanel.Width = ContentPanel.Width - Wdiff

            Case 2
                Me.Text = "Line Estimation -- Tolerance Interval 1"

                Me.MeanPanel.Visible = True
                ' Load_Spinner attaches the handler before it assigns the value. If the control
                ' raises ValueChanged on that assignment, Spin_TextChanged stores the value back.
                Load_Spinner(NumCalcCISpin, _primaryIndex)
                Load_Spinner(AlphaCISpin, _alphaValue)
                Me.Height = 350

                Dim Wdiff = 105
                ContentSplitter.SplitterDistance = NewW - Wdiff
                Me.Width = Me.Width - Wdiff
                ContentPanel.Height = MeanPanel.Height
                ContentPanel.Width = ContentPanel.Width - Wdiff

            Case 3
                Me.Text = "Line Estimation -- Tolerance Interval 2"

                Me.CiIndPanel.Visible = True
                Load_Spinner(NumCalcPISpin, _primaryIndex)
                Load_Spinner(AlphaPISpin, _alphaValue)
                Me.Height = 350

                Dim Wdiff = 105
                ContentSplitter.SplitterDistance = NewW - Wdiff
                Me.Width = Me.Width - Wdiff
                ContentPanel.Height = CiIndPanel.Height
                ContentPanel.Width = ContentPanel.Width - Wdiff

            Case 6
                Me.Text = "Line Estimation -- Tolerance Interval 3"

                Me.PolyPanel.Visible = True
                Load_Spinner(PolyOrderSpin, _primaryIndex)
                Load_Spinner(NumCalcPolySpin, _secondaryIndex)
                Me.Height = 350

                Dim Wdiff = 105
                ContentSplitter.SplitterDistance = NewW - Wdiff
                Me.Width = Me.Width - Wdiff
                ContentPanel.Height = PolyPanel.Height
                ContentPanel.Width = ContentPanel.Width - Wdiff

            Case 5
                Me.Text = "Line Estimation -- Tolerance Interval 4"

                Me.LoessPanel.Visible = True
                AppHelpers.LoadComboFromKey(LoessPolyOrderCombo, "Rep. Symbol Filled:")
                ' In this mode the combo uses _secondaryIndex, while the three spinners below use
                ' the primary, tertiary and quaternary fields.
                LoessPolyOrderCombo.SelectedIndex = _secondaryIndex

                Load_Spinner(CalcFracLoessSpin, _primaryIndex)
                Load_Spinner(LoessRobIterSpin, _tertiaryIndex)
                Load_Spinner(NumCalcLoessSpin, _quaternaryIndex)

                Me.Height = 400

                Dim Wdiff = 65
                ContentSplitter.SplitterDistance = NewW - Wdiff
                Me.Width = Me.Width - Wdiff
                ContentPanel.Height = LoessPanel.Height
                ContentPanel.Width = ContentPanel.Width - Wdiff

            Case 7
                Me.Text = "Line Estimation -- Pick Line Breaks = Smooth Type"

                Me.SmoothPanel.Visible = True
                Load_Spinner(RowsInSmoothSpin, _primaryIndex)

                Me.Height = 260

                Dim Wdiff = 180
                ContentSplitter.SplitterDistance = NewW - Wdiff
                Me.Width = Me.Width - Wdiff
                ContentPanel.Height = SmoothPanel.Height
                ContentPanel.Width = ContentPanel.Width - Wdiff

            Case 4
                Me.Text = "Line Estimation -- Regression Line Type"

                Me.SplinePanel.Visible = True
                AppHelpers.LoadComboFromKey(SplineTypeCombo, "Spline Type:")
                Load_Spinner(NumCalcSplineSpin, _secondaryIndex)
                ' Here the spinner is loaded before the combo index is set. The spinner writes
                ' _secondaryIndex and the combo writes _primaryIndex, so the order does not
                ' overlap.
                SplineTypeCombo.SelectedIndex = _primaryIndex

                Me.Height = 360
                Dim Wdiff = 40
                ContentSplitter.SplitterDistance = NewW - Wdiff
                Me.Width = Me.Width - Wdiff
                ContentPanel.Height = SplinePanel.Height
                ContentPanel.Width = ContentPanel.Width - Wdiff

            Case 8
                Me.Text = "Line Estimation -- Error Bars"

                Me.ConnectPanel.Visible = True

                AppHelpers.LoadComboFromKey(ModeCombo, "GridLocation")
                ModeCombo.SelectedIndex = _primaryIndex

                Me.Height = 420
                Dim Wdiff = 60
                ContentSplitter.SplitterDistance = NewW - Wdiff
                Me.Width = Me.Width - Wdiff
                ContentPanel.Height = ConnectPanel.Height
                ContentPanel.Width = ContentPanel.Width - Wdiff

            Case 11
                Me.Text = "Line Estimation -- Line Breaks = number"

                Me.SymbolPanel.Visible = True
                Load_Spinner(SymbolSizeSpin, _primaryIndex)
                Load_Spinner(SymbolBorderWidthSpin, _secondaryIndex)
                Load_Spinner(SymbolTransparencySpin, _tertiaryIndex)
                Me.Height = 310
                Dim Wdiff = 180
                ContentSplitter.SplitterDistance = NewW - Wdiff
                Me.Width = Me.Width - Wdiff
                ContentPanel.Height = SymbolPanel.Height
                ContentPanel.Width = ContentPanel.Width - Wdiff

        End Select
    End Sub

    ''' <summary>
    ''' One handler serves every spinner; it finds the sender by comparing control names. Several
    ''' spinners share a field because only one mode's panel is active at a time. Value is assigned
    ''' to Integer fields by implicit conversion, except the two alpha spinners.
    ''' </summary>
    Private Sub Spin_TextChanged(ByVal sender As Object, ByVal e As EventArgs)

        Select Case CType(sender, SpinBoxNC).Name
            Case Me.RowsInSmoothSpin.Name : _primaryIndex = RowsInSmoothSpin.Value
            Case Me.NumCalcLoessSpin.Name : _quaternaryIndex = NumCalcLoessSpin.Value
            Case Me.NumCalcPolySpin.Name : _secondaryIndex = NumCalcPolySpin.Value
            Case Me.NumCalcSplineSpin.Name : _secondaryIndex = NumCalcSplineSpin.Value
            Case Me.NumCalcCISpin.Name : _primaryIndex = NumCalcCISpin.Value
            Case Me.NumCalcPISpin.Name : _primaryIndex = NumCalcPISpin.Value
            Case Me.AlphaPISpin.Name : _alphaValue = AlphaPISpin.Value
            Case Me.AlphaCISpin.Name : _alphaValue = AlphaCISpin.Value
            Case Me.LoessRobIterSpin.Name : _tertiaryIndex = LoessRobIterSpin.Value
            Case Me.CalcFracLoessSpin.Name : _primaryIndex = CalcFracLoessSpin.Value
            Case Me.PolyOrderSpin.Name : _primaryIndex = PolyOrderSpin.Value
            ' The three symbol spinners also record which one changed in _quaternaryIndex: 1 for
            ' size, 2 for border width, 3 for transparency.
            Case Me.SymbolBorderWidthSpin.Name : _secondaryIndex = SymbolBorderWidthSpin.Value : _quaternaryIndex = 2
            Case Me.SymbolSizeSpin.Name : _primaryIndex = SymbolSizeSpin.Value : _quaternaryIndex = 1
            Case Me.SymbolTransparencySpin.Name : _tertiaryIndex = SymbolTransparencySpin.Value : _quaternaryIndex = 3
        End Select

        UpdateShape()
    End Sub

    ''' <summary>
    ''' ShowOption1 runs on every Load, so the handler is added only on the first one to avoid
    ''' duplicate subscriptions. If the stored value cannot be assigned, the spinner falls back to
    ''' its Minimum.
    ''' </summary>
    Private Sub Load_Spinner(ByRef Spinner As SpinBoxNC, ByVal value As Integer)
        If bAllDone = False Then
            AddHandler Spinner.ValueChanged, AddressOf Spin_TextChanged
        End If

        Try
            Spinner.Value = value

        Catch ex As Exception
            Spinner.Value = Spinner.Minimum
        End Try
    End Sub

    ''' <summary>
    ''' Overload resolution picks this version for the Double _alphaValue; otherwise it matches the
    ''' Integer version.
    ''' </summary>
    Private Sub Load_Spinner(ByRef Spinner As SpinBoxNC, ByVal value As Double)
        If bAllDone = False Then
            AddHandler Spinner.ValueChanged, AddressOf Spin_TextChanged
        End If

        Try
            Spinner.Value = value
        Catch ex As Exception
            Spinner.Value = Spinner.Minimum
        End Try

    End Sub

    Private Sub SplineTypeCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SplineTypeCombo.SelectedIndexChanged
        _primaryIndex = SplineTypeCombo.SelectedIndex
        UpdateShape()
    End Sub

    Private Sub RegLineEstCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RegLineEstCombo.SelectedIndexChanged
        _primaryIndex = RegLineEstCombo.SelectedIndex
        UpdateShape()
    End Sub

    Private Sub LoessPolyOrderCombo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LoessPolyOrderCombo.SelectedIndexChanged
        _secondaryIndex = LoessPolyOrderCombo.SelectedIndex
        UpdateShape()
    End Sub

    Private Sub ModeCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ModeCombo.SelectedIndexChanged
        _primaryIndex = ModeCombo.SelectedIndex
        UpdateShape()
    End Sub

#End Region

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        ' This is the button labelled OK. Cleared before Close so the caller sees the OK once the
        ' dialog returns.
        _dialogCancelled = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' _dialogCancelled stays True, so the caller sees this close as a cancel.
    ''' </summary>
    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Me.Close()
    End Sub

    Private Sub ContentSplitter_Resize(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Each resize reapplies the saved distance, so the collapse state survives size changes.
    ''' </summary>
    Private Sub LineEstimationFrm_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        AppHelpers.SetSplitPanelCollapsed(sSaveDistance, ContentSplitter)
    End Sub

    ''' <summary>
    ''' Ignored until bAllDone, because the distance assignments in Load also raise this event
    ''' before sClosedDistance is set. For example, with sClosedDistance 300, a drag to 350 is
    ''' pulled back to 300 and saved as 300, while a drag to 200 is saved as 200.
    ''' </summary>
    Private Sub ContentSplitter_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles ContentSplitter.SplitterMoved
        If bAllDone Then

            If ContentSplitter.SplitterDistance > sClosedDistance Then
                ContentSplitter.SplitterDistance = sClosedDistance
            End If

            sSaveDistance = ContentSplitter.SplitterDistance

            AppHelpers.SetSplitPanelCollapsed(sSaveDistance, ContentSplitter)

        End If
    End Sub

    Private Sub LineEstimationFrm_HelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        Dim strHelp As String = ""
        ' Passes an empty string and 0. e.Cancel is left unset.
        LabelFormatter.ApplyLabelTemplate(strHelp, 0)
    End Sub
End Class
End Namespace
