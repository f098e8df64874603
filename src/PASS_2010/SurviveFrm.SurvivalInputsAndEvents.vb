Imports Charting

Namespace PASS_2010
Partial Public NotInheritable Class SurviveFrm
    Inherits System.Windows.Forms.Form

#Region "Variable Definitions"
		Structure SurvFrmType
        Public H1 As Double			'Hazard function group 1
        Public H2 As Double			'Hazard function group 2
        Public M1 As Double			'Median survival if group 1
        Public M2 As Double			'Median survival if group 2
        Public MST1 As Double		'Probabilty On survival to time T0 group 1
        Public MST2 As Double		'Probabilty On survival to time T0 group 2
        Public S1 As Double			'Survival function group 1
        Public S2 As Double			'Survival function group 2
        Public HR12 As Double		'Hazard ratio 1 vs 2
        Public HR21 As Double		'Hazard ratio 2 vs 1
        Public MR12 As Double		'Acceleration distance ratio 1 vs 2
        Public MR21 As Double		'Acceleration distance ratio 2 vs 1
        Public T0 As Double			'Duration of survival study
        Public Init As Boolean		'Initialization needed or not
        Public Recalc As Boolean	'Recalculate hazard functions from values, not vice versa

        ' Cost values
        Public NumUnits As Double 'total number of disease units indicence per year
        Public PropMain As Double 'proportion of units to which main therapy is applied
        Public PropSub As Double 'proportion of units to which sub therapy is applied
        Public RateMain As Double 'cost per unit of applying main therapy
        Public RateSub As Double 'cost per unit of applying sub therapy

    End Structure

#End Region

#Region "Form loading, resizing, and closing events"

	Private Sub HandleFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		' 305 is the id this screen uses both here and in IndexC. It is marked closed before the
		' visible panels are reindexed.
		AppGlobals.RegionRecords(305).Entered = 0
		PanelLayout.IndexVisiblePanels()
	End Sub

    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        Dim s As String = ""
        LabelFormatter.ApplyLabelTemplate(s, 0)
    End Sub

    Private Sub HandleFormResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize


        Dim frmID As Integer
        frmID = _activeTabIndex
        Dim splitter As SplitContainer = MainSplitter
        AppHelpers.SetSplitPanelCollapsed(frmID, splitter)
        ' The splitter is written back after the collapse setting is applied to it.
        MainSplitter = splitter

        With PageTabs
            ' The tabs fill the status panel's inner area, e.g. height 400 with padding 5 top and
            ' 5 bottom gives 390.
            .Height = (StatusPanel.Height - StatusPanel.Padding.Top) - StatusPanel.Padding.Bottom
            .Width = (StatusPanel.Width - StatusPanel.Padding.Left) - StatusPanel.Padding.Right
            .Refresh()
        End With
    End Sub

    Private Sub HandleCloseClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ActionButton.Click
        Close()
    End Sub

    Private Sub HandleAddEntry(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SubmitButton.Click
        Dim FoundFrm As Integer, I As Integer

        FoundFrm = 0
        ' IndexC(0) holds the count of entries, and the ids start at index 1.
        For I = 1 To UBound(AppGlobals.IndexC)
            If AppGlobals.IndexC(I) = 305 Then
                FoundFrm = 1
                Exit For
            End If
        Next I
        ' 305 is appended only if absent, so the list never holds it twice. The count in IndexC(0)
        ' is raised with it.
        If FoundFrm = 0 Then
            ReDim Preserve AppGlobals.IndexC(UBound(AppGlobals.IndexC) + 1)
            AppGlobals.IndexC(UBound(AppGlobals.IndexC)) = 305
            AppGlobals.IndexC(0) = AppGlobals.IndexC(0) + 1
            PanelLayout.InitializeLayout()
        End If
    End Sub

    Private Sub HandleLoadLabel(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Dim index As Integer = 0
        Dim path As String = ""
        ShellHelper.OpenPath(index, path)
    End Sub

    Private Sub HandleShowText(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        Dim s As String = ""
        LabelFormatter.ApplyLabelTemplate(s, 0)
    End Sub

    Private Sub HandleSplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles MainSplitter.SplitterMoved
        If _isRefreshing Then
            ' The splitter distance is capped at _minSplitDistance and then stored in
            ' _activeTabIndex. Resize reuses that value.
            If MainSplitter.SplitterDistance > _minSplitDistance Then
                MainSplitter.SplitterDistance = _minSplitDistance
            End If
            _activeTabIndex = MainSplitter.SplitterDistance
            Dim splitter As SplitContainer = MainSplitter
            AppHelpers.SetSplitPanelCollapsed(_activeTabIndex, splitter)
            MainSplitter = splitter

            With PageTabs
                .Width = (StatusPanel.Width - StatusPanel.Padding.Left) - StatusPanel.Padding.Right
                .Refresh()
            End With
        End If
    End Sub

#End Region

#Region "display the fields of the type object that is a global variable"

    Private Sub InitializeValueBoxes()
        'Collects the measurement textboxes, loads the starting values
        'and joins each textbox's TextChanged event.
        Dim index As Integer

        ' Indexes 0 to 17, matching the loop bound below.
        ReDim _textBoxes(17)
        _textBoxes(0) = FilterTextBox
        _textBoxes(1) = CodeTextBox
        _textBoxes(2) = ValueTextBox
        _textBoxes(3) = NameTextBox
        _textBoxes(4) = SearchInputBox
        _textBoxes(5) = TitleTextBox
        _textBoxes(6) = NoteTextBox
        _textBoxes(7) = EmailTextBox
        _textBoxes(8) = SearchTextBox
        _textBoxes(9) = CommentTextBox
        _textBoxes(10) = AddressTextBox
        _textBoxes(11) = UserTextBox
        _textBoxes(12) = PasswordTextBox
        _textBoxes(13) = TotalTextBox
        _textBoxes(14) = CodeTextBox2
        _textBoxes(15) = NameTextBox2
        _textBoxes(16) = DateTextBox
        _textBoxes(17) = AmountTextBox

        ' Presets are loaded before handlers are joined, so these first writes do not raise
        ' HandleValueTextChanged.
        LoadPreset(1)
        LoadPreset(2)

        For index = 0 To 17
            AddHandler _textBoxes(index).TextChanged, AddressOf HandleValueTextChanged
        Next index
    End Sub

	Private Sub LoadPreset(ByVal preset As Integer)
        'This procedure sets the structure to some initial
		'values and puts those values into the text boxes on the front panel.

        _state.Init = True
        _state.Recalc = True

		Select Case preset
            Case 1

                ' 0.693147180559945 is ln 2, so exp(-H1 * T0) with T0 = 1 gives 0.5, the value
                ' placed in S1.
                _state.H1 = AppGlobals.LnTwo
                _state.MST1 = 1.0#
                _state.S1 = 0.5
                ' Group 2 copies group 1, so every hazard and acceleration ratio starts at 1.
                _state.H2 = _state.H1
                _state.MST2 = _state.MST1
                _state.S2 = _state.S1
                _state.M1 = _state.S1
                _state.M2 = _state.S1
                _state.HR12 = 1
                _state.HR21 = 1
                _state.MR12 = 1
                _state.MR21 = 1
                _state.T0 = 1

                ' Box indexes do not follow field order. Reads through ParseBoxValue must use this
                ' same mapping.
                _textBoxes(0).Text = CStr(_state.H1)
                _textBoxes(4).Text = CStr(_state.H2)
                _textBoxes(1).Text = CStr(_state.S1)
                _textBoxes(6).Text = CStr(_state.S2)
                _textBoxes(2).Text = CStr(_state.MST1)
                _textBoxes(5).Text = CStr(_state.MST2)
                _textBoxes(3).Text = CStr(_state.T0)
                _textBoxes(7).Text = CStr(_state.HR12)
                _textBoxes(8).Text = CStr(_state.HR21)
                _textBoxes(9).Text = CStr(_state.MR12)
                _textBoxes(10).Text = CStr(_state.MR21)
                _textBoxes(11).Text = CStr(_state.M1)
                _textBoxes(12).Text = CStr(_state.M2)

            Case 2
                _state.NumUnits = 12
                _state.RateMain = 1
                _state.RateSub = 0.08333333333333
                _state.PropMain = 0.5
                _state.PropSub = 0.05612568731831
                _textBoxes(13).Text = CStr(_state.NumUnits)
                _textBoxes(14).Text = CStr(_state.RateMain)
                _textBoxes(15).Text = CStr(_state.RateSub)
                _textBoxes(16).Text = CStr(_state.PropMain)
                _textBoxes(17).Text = CStr(_state.PropSub)
        

            Case Else

		End Select

		' Recalc stays True while the box writes and any queued messages are handled, and is
		' cleared only afterward.
		Application.DoEvents()
        _state.Recalc = False
    End Sub

#End Region

#Region "user input, get values from textboxes"

    ''' <summary>
    ''' Negative entries come back positive because of Math.Abs, so a valid result is never below
    ''' zero. Non-numeric text returns -1.7E+308 instead, and callers can detect it as any negative
    ''' result.
    ''' </summary>
    Private Function ParseBoxValue(ByRef boxIndex As Integer) As Double 'gets values from textboxes and checks that they are numbers.
        If IsNumeric(_textBoxes(boxIndex).Text) Then
            ParseBoxValue = Math.Abs(CType(_textBoxes(boxIndex).Text, Double))
        Else
            ParseBoxValue = AppGlobals.MinDoubleLimit
        End If
    End Function

    Private Function ComputeUnitRate(ByVal periods As Double, ByVal prob As Double) As Double
        ' A duration of zero or less gives 0 when prob is also zero or less, and 1 otherwise.
        If periods <= 0.0# Then
            If prob <= 0.0# Then
                ComputeUnitRate = 0.0#
                Exit Function
            Else
                ComputeUnitRate = 1.0#
                Exit Function
            End If
        End If

        ' Clamping prob to 0 and 1 keeps 1 - prob from going negative, which a fractional power would
        ' turn into NaN.
        If prob <= 0.0# Then
            ComputeUnitRate = 0.0#
        ElseIf prob >= 1.0# Then
            ComputeUnitRate = 1.0#
        Else
            ' Turns a probability prob over the given number of periods into a per-period probability, e.g. prob = 0.75, periods
            ' = 2 gives 1 - 0.25 ^ 0.5 = 0.5.
            ComputeUnitRate = 1.0# - (1 - prob) ^ (1 / periods)
        End If
    End Function

    ''' <summary>
    ''' Recalculates the other boxes from the one typed into. On the survival page group 1's hazard
    ''' is the reference: a group value gives that group's hazard (S = exp(-H * T0), M = 1 - S,
    ''' MST = ln 2 / H), a ratio gives group 2's hazard, and every other box is rewritten from the
    ''' two hazards. On the cost page the sub-period rate is the main rate over NumUnits and the
    ''' proportions are converted with ComputeUnitRate. Boxes written here, or by LoadPreset while
    ''' Recalc is set, are not read back; an entry that is not a number, or out of its range, leaves
    ''' the other boxes as they are.
    ''' </summary>
    Private Sub HandleValueTextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If _state.Recalc Then Exit Sub
        Dim boxIndex As Integer = Array.IndexOf(_textBoxes, sender)
        If boxIndex < 0 Then Exit Sub
        Dim v As Double = ParseBoxValue(boxIndex)
        If v <= 0.0# Then Exit Sub

        With _state
            Select Case boxIndex
                Case 3 : .T0 = v
                Case 0 : .H1 = v
                Case 4 : .H2 = v
                Case 1, 11
                    If v >= 1.0# Then Exit Sub
                    If boxIndex = 11 Then v = 1.0# - v
                    ' 0 - ln 1 is +0 where -ln 1 is -0, which a mortality that rounds 1 - M to 1 turned into
                    ' median times and ratios of -Infinity.
                    .H1 = (0.0# - Math.Log(v)) / .T0
                Case 6, 12
                    If v >= 1.0# Then Exit Sub
                    If boxIndex = 12 Then v = 1.0# - v
                    .H2 = (0.0# - Math.Log(v)) / .T0
                Case 2 : .H1 = Math.Log(2.0#) / v
                Case 5 : .H2 = Math.Log(2.0#) / v
                Case 7, 10 : .H2 = .H1 / v
                Case 8, 9 : .H2 = .H1 * v
                Case 13 : .NumUnits = v
                Case 14 : .RateMain = v
                Case 15 : .RateMain = v * .NumUnits
                Case 16 : .PropMain = v
                Case 17 : .PropMain = ComputeUnitRate(1.0# / .NumUnits, v)
            End Select

            .S1 = Math.Exp(-.H1 * .T0)
            .S2 = Math.Exp(-.H2 * .T0)
            .M1 = 1.0# - .S1
            .M2 = 1.0# - .S2
            .MST1 = Math.Log(2.0#) / .H1
            .MST2 = Math.Log(2.0#) / .H2
            .HR12 = .H1 / .H2
            .HR21 = .H2 / .H1
            .MR12 = .MST1 / .MST2
            .MR21 = .MST2 / .MST1
            .RateSub = .RateMain / .NumUnits
            .PropSub = ComputeUnitRate(.NumUnits, .PropMain)

            ' Same box mapping as LoadPreset; the box typed into keeps its text.
            Dim values() As Double = {.H1, .S1, .MST1, .T0, .H2, .MST2, .S2, .HR12, .HR21, .MR12, .MR21, .M1, .M2, _
                                      .NumUnits, .RateMain, .RateSub, .PropMain, .PropSub}
            .Recalc = True
            For i As Integer = 0 To 17
                If i <> boxIndex Then _textBoxes(i).Text = CStr(values(i))
            Next i
            .Recalc = False
        End With
    End Sub

    Private Sub HandlePresetOneClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BackButton.Click
        LoadPreset(1) 'Initialize all values to starting values.

    End Sub

    Private Sub HandlePresetTwoClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles NextButton.Click
        LoadPreset(2) 'Initialize all values to starting values.


    End Sub


#End Region

End Class
End Namespace
