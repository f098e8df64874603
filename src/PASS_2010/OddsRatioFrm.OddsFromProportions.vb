' Converts between two proportions and their odds ratio on the form, and lets the user choose
' which pair of quantities to type in. Calculate2 reads two values from the input boxes according
' to _calcMode and turns out-of-range entries into the AppGlobals.MinDoubleLimit missing marker.
' It then derives the third value and both odds and passes them to ShowOddsValues for display.
' RadioButtonChecked stores the chosen input pair in _columnPair, relabels the form through
' UpdateLabels and SetLabelTexts, and recalculates. While it does this, _isPropMode is set so that
' the radio and text-change handlers return at once.
Imports Charting

Namespace PASS_2010
Partial Public NotInheritable Class OddsRatioFrm
    Inherits System.Windows.Forms.Form

#Region "Fast Access Variables"
#End Region

#Region "Calculations"
    ''' <summary>
    ''' The mode decides which two of the first proportion, the second proportion and the odds ratio
    ''' are read, and the third is derived. The field that is not read keeps its earlier value only
    ''' until the derivation below overwrites it.
    ''' </summary>
    Private Sub Calculate2()
        'Reads values from the text boxes,
        'then fills in the rest of the textboxes

        Select Case _calcMode
            Case ViewMode2.Option1
                _orInput2Value = SpecialFunctions.NormalizeNumericString(SecondTextBox.Text)
                _oddsRatio = SpecialFunctions.NormalizeNumericString(ValueTextBox.Text)
            Case ViewMode2.Option2
                _firstWeight = SpecialFunctions.NormalizeNumericString(SecondTextBox.Text)
                _oddsRatio = SpecialFunctions.NormalizeNumericString(ValueTextBox.Text)
            Case ViewMode2.Option0 'the odds ratio is calculated
                _firstWeight = SpecialFunctions.NormalizeNumericString(SecondTextBox.Text)
                _orInput2Value = SpecialFunctions.NormalizeNumericString(ValueTextBox.Text)
        End Select

        'set bad data values to missing
        If _firstWeight <= 0 Or _firstWeight >= 1 Then _firstWeight = AppGlobals.MinDoubleLimit
        ' Proportions must lie strictly between 0 and 1 and the odds ratio must be positive.
        ' Anything else becomes MinDoubleLimit, which every later step treats as missing, so a bad
        ' entry blanks the result instead of giving infinite or negative values.
        If _orInput2Value <= 0 Or _orInput2Value >= 1 Then _orInput2Value = AppGlobals.MinDoubleLimit
        If _oddsRatio <= 0 Then _oddsRatio = AppGlobals.MinDoubleLimit

        'Calculate the current effect size
        Select Case _calcMode
            Case ViewMode2.Option1
                If _orInput2Value <> AppGlobals.MinDoubleLimit And Not _oddsRatio = AppGlobals.MinDoubleLimit Then
                    ' Solves OR = odds2 / odds1 for the first proportion: p1 = p2 / (p2 + OR(1 -
                    ' p2)). Example: p2 = 0.5 and OR = 4 give 0.5 / (0.5 + 2) = 0.2.
                    _firstWeight = _orInput2Value / (_oddsRatio - _oddsRatio * _orInput2Value + _orInput2Value)
                Else : _firstWeight = AppGlobals.MinDoubleLimit
                End If
            Case ViewMode2.Option2
                If _firstWeight <> AppGlobals.MinDoubleLimit And _oddsRatio <> AppGlobals.MinDoubleLimit Then
                    ' Inverse direction: p2 = OR*p1 / (1 - p1 + OR*p1). Example: p1 = 0.2 and OR =
                    ' 4 give 0.8 / (0.8 + 0.8) = 0.5.
                    _orInput2Value = _oddsRatio * _firstWeight / (1 - _firstWeight + _oddsRatio * _firstWeight)
                Else : _orInput2Value = AppGlobals.MinDoubleLimit
                End If
            Case ViewMode2.Option0
                If _firstWeight <> AppGlobals.MinDoubleLimit And _orInput2Value <> AppGlobals.MinDoubleLimit Then
                    ' The odds ratio is the second odds over the first. With p1 = 0.2 and p2 = 0.5
                    ' this gives (0.5 / 0.5) / (0.2 / 0.8) = 4.
                    _oddsRatio = _orInput2Value / (1 - _orInput2Value) / (_firstWeight / (1 - _firstWeight))
                Else
                    _oddsRatio = AppGlobals.MinDoubleLimit
                End If
        End Select

        ' Both odds are recomputed in every mode from the final proportions, so they agree with
        ' whichever value was derived. A missing proportion yields missing odds.
        If _firstWeight <> AppGlobals.MinDoubleLimit Then
            _oddsOne = _firstWeight / (1 - _firstWeight)
        Else : _oddsOne = AppGlobals.MinDoubleLimit
        End If
        If _orInput2Value <> AppGlobals.MinDoubleLimit Then
            _oddsTwo = _orInput2Value / (1 - _orInput2Value)
        Else : _oddsTwo = AppGlobals.MinDoubleLimit
        End If
        ' The derived value is always the first argument, so InputTextBox shows this mode's result
        ' while the two input boxes are left as typed.
        Select Case _calcMode
            Case ViewMode2.Option1
                ShowOddsValues(_firstWeight, _oddsOne, _oddsTwo)
            Case ViewMode2.Option2
                ShowOddsValues(_orInput2Value, _oddsOne, _oddsTwo)
            Case ViewMode2.Option0
                ShowOddsValues(_oddsRatio, _oddsOne, _oddsTwo)
        End Select

    End Sub

    ''' <summary>
    ''' Writes the derived value and the two odds to InputTextBox, UpperTextBox and LowerTextBox
    ''' using _numberFormat. The missing marker is shown as an empty box rather than a number.
    ''' </summary>
    Private Sub ShowOddsValues(ByVal Value As Double, ByVal Value2 As Double, _
                                             ByVal Value3 As Double)

        InputTextBox.Text = If(Value = AppGlobals.MinDoubleLimit, "", _
                Format(Value, _numberFormat))
        UpperTextBox.Text = If(Value2 = AppGlobals.MinDoubleLimit, "", _
                Format(Value2, _numberFormat))
        LowerTextBox.Text = If(Value3 = AppGlobals.MinDoubleLimit, "", _
                Format(Value3, _numberFormat))
    End Sub
    ''' <summary>
    ''' Counterpart for the two input boxes: writes SecondTextBox and ValueTextBox with the same
    ''' blank-for-missing rule.
    ''' </summary>
    Private Sub ShowProportions(ByVal Value As Double, ByVal Value2 As Double)

        SecondTextBox.Text = If(Value = AppGlobals.MinDoubleLimit, "", _
                Format(Value, _numberFormat))
        ValueTextBox.Text = If(Value2 = AppGlobals.MinDoubleLimit, "", _
                Format(Value2, _numberFormat))
    End Sub
#End Region

#Region "Handlers"

    ''' <summary>
    ''' Handles all nine radio buttons. Each selects one input pair, stored in _columnPair, which
    ''' UpdateLabels uses to choose captions and values.
    ''' </summary>
    Private Sub RadioButtonChecked(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged, RadioButton4.CheckedChanged, RadioButton5.CheckedChanged, RadioButton6.CheckedChanged, RadioButton7.CheckedChanged, RadioButton8.CheckedChanged, RadioButton9.CheckedChanged
        ' _isPropMode stays set for the whole update below, so returning here keeps the handler
        ' from re-entering while labels and values change.
        If _isPropMode Then Exit Sub
        Dim RadioButton As RadioButton
        RadioButton = CType(sender, System.Windows.Forms.RadioButton)
        ' CheckedChanged fires for the button being cleared as well as the one being set, so only
        ' the newly checked button does any work.
        If RadioButton.Checked Then
            _isPropMode = True
            'New effect size type has been selected
            Select Case RadioButton.Name
                Case RadioButton2.Name
                    _columnPair = AnalysisMode.Column0
                Case RadioButton3.Name
                    _columnPair = AnalysisMode.Column1
                Case RadioButton8.Name
                    _columnPair = AnalysisMode.Column3
                Case RadioButton6.Name
                    _columnPair = AnalysisMode.Column5
                Case RadioButton4.Name
                    _columnPair = AnalysisMode.Column7
                Case RadioButton1.Name
                    _columnPair = AnalysisMode.Column2
                Case RadioButton9.Name
                    _columnPair = AnalysisMode.Column4
                Case RadioButton7.Name
                    _columnPair = AnalysisMode.Column6
                Case RadioButton5.Name
                    _columnPair = AnalysisMode.Column8
            End Select

            'update the labels and recalculate
            UpdateLabels()
            Calculate()

            ' Cleared only after Calculate finishes, so any text changes made during the update do
            ' not start a second calculation through OnSelectionChanged.
            _isPropMode = False
        End If
    End Sub
    ''' <summary>
    ''' Any edit to TextBox3 or TextBox4 recalculates immediately, except while a radio-button
    ''' change holds _isPropMode.
    ''' </summary>
    Private Sub OnSelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged, TextBox4.TextChanged
        If _isPropMode Then Exit Sub
        Calculate()
    End Sub
    ''' <summary>
    ''' The reset button hands its work to ApplyTextBoxes with False.
    ''' </summary>
    Private Sub OnResetClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ApplyTextBoxes(False)
    End Sub

#End Region

#Region "Labels"
    ''' <summary>
    ''' Loads caption strings from StringTable5 and, according to _columnPair, assigns two input
    ''' captions and four output captions, then shows the two stored values belonging to that input
    ''' pair. In Column0 both proportion captions are inputs. In every other case the inputs are one
    ''' proportion caption plus one other quantity, and the four outputs hold the remaining
    ''' quantities.
    ''' </summary>
    Private Sub UpdateLabels()
        Dim differenceText, differenceOutputText, logOddsText, logOddsOutputText, oddsRatioText, oddsRatioOutputText As String
        Dim p1Text As String = StringTable5.GetResourceId(83658)
        Dim p1OutputText As String
        Dim p2Text As String = StringTable5.GetResourceId(83691)
        Dim p2OutputText As String
        Dim ratioText As String = StringTable5.GetResourceId(83900)
        oddsRatioText = StringTable5.GetResourceId(83738)
        logOddsText = StringTable5.GetResourceId(83955)
        p1OutputText = StringTable5.GetResourceId(83724)
        p2OutputText = StringTable5.GetResourceId(83731)
        differenceOutputText = StringTable5.GetResourceId(83986)
        Dim ratioOutputText As String = StringTable5.GetResourceId(84029)
        oddsRatioOutputText = StringTable5.GetResourceId(83821)
        logOddsOutputText = StringTable5.GetResourceId(83955)

        Select Case _columnPair
            Case AnalysisMode.Column0
                SetLabelTexts(p1Text, p2Text, differenceOutputText, ratioOutputText, oddsRatioOutputText, logOddsOutputText)
                ShowTwoValues(_propOutputValue1, _propOutputValue2)
            Case AnalysisMode.Column1
                ' The difference caption is loaded per case. Column1 pairs it with the second
                ' proportion and uses one resource, while Column2 pairs it with the first and uses
                ' another.
                differenceText = StringTable5.GetResourceId(84062)
                SetLabelTexts(p2Text, differenceText, p1OutputText, ratioOutputText, oddsRatioOutputText, logOddsOutputText)
                ShowTwoValues(_propOutputValue2, _propOutputValue3)
            Case AnalysisMode.Column3
                SetLabelTexts(p2Text, ratioText, p1OutputText, differenceOutputText, oddsRatioOutputText, logOddsOutputText)
                ShowTwoValues(_propOutputValue2, _propOutputValue4)
            Case AnalysisMode.Column5
                SetLabelTexts(p2Text, oddsRatioText, p1OutputText, differenceOutputText, ratioOutputText, logOddsOutputText)
                ShowTwoValues(_propOutputValue2, _oddsRatioValue)
            Case AnalysisMode.Column7
                SetLabelTexts(p2Text, logOddsText, p1OutputText, differenceOutputText, ratioOutputText, oddsRatioOutputText)
                ShowTwoValues(_propOutputValue2, _proportionValue)
            Case AnalysisMode.Column2
                differenceText = StringTable5.GetResourceId(84145)
                SetLabelTexts(p1Text, differenceText, p2OutputText, ratioOutputText, oddsRatioOutputText, logOddsOutputText)
                ShowTwoValues(_propOutputValue1, _propOutputValue3)
            Case AnalysisMode.Column4
                SetLabelTexts(p1Text, ratioText, p2OutputText, differenceOutputText, oddsRatioOutputText, logOddsOutputText)
                ShowTwoValues(_propOutputValue1, _propOutputValue4)
            Case AnalysisMode.Column6
                SetLabelTexts(p1Text, oddsRatioText, p2OutputText, differenceOutputText, ratioOutputText, logOddsOutputText)
                ShowTwoValues(_propOutputValue1, _oddsRatioValue)
            Case AnalysisMode.Column8
                SetLabelTexts(p1Text, logOddsText, p2OutputText, differenceOutputText, ratioOutputText, oddsRatioOutputText)
                ShowTwoValues(_propOutputValue1, _proportionValue)
        End Select
    End Sub

    ''' <summary>
    ''' Argument order matters. The first two texts go to Label3 and Label2 as input captions, and
    ''' the remaining four go to CaptionLabel, HintLabel, Label1 and Label4 as output captions.
    ''' </summary>
    Private Sub SetLabelTexts(ByVal firstText As String, ByVal secondText As String, ByVal thirdText As String, _
                              ByVal fourthText As String, ByVal fifthText As String, ByVal sixthText As String)
        Label3.Text = firstText
        Label2.Text = secondText
        CaptionLabel.Text = thirdText
        HintLabel.Text = fourthText
        Label1.Text = fifthText
        Label4.Text = sixthText
    End Sub
#End Region

End Class
End Namespace
