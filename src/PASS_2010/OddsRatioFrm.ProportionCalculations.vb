' Solves a two-proportion relationship from whichever pair of quantities the user has entered. The
' analysis mode in _columnPair picks which two of six shared fields are read from TextBox3 and
' TextBox4: first proportion, second proportion, their difference, their ratio, the odds ratio and
' its natural log. Calculate then marks out-of-range inputs as undefined with
' AppGlobals.MinDoubleLimit, clears the four unknowns to that same marker and derives whatever the
' inputs allow. Last, it passes the four unknowns to ShowFourValues. The fields live on the form
' between calls, so every unknown is cleared before it is derived, and a value left at the marker
' means it could not be computed.
#Region "Option Statements"

Option Strict Off
Option Explicit On

#End Region

#Region "Imports Statements"

Imports Controls
Imports Charting
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

#End Region

Namespace PASS_2010
Partial Public NotInheritable Class OddsRatioFrm
	Inherits System.Windows.Forms.Form

#Region "Routine for Updating Some Calculations on Forms"

	''' <summary>
	''' Runs four passes that must stay in this order: read the two known fields, reset out-of-range
	''' values, derive the rest, then display. For each mode, the read, solve and display cases must
	''' agree on which two fields are inputs, or a typed value would be overwritten or shown back as
	''' a result.
	''' </summary>
	Private Sub Calculate()
		' Scratch odds used by the odds-ratio modes: the odds of the unknown proportion, converted
		' back to a proportion with d / (1 + d).
		Dim d As Double

		'Read the two known values
		Select Case _columnPair
			' TextBox3 always carries a proportion (first or second) and TextBox4 the quantity
			' paired with it. Fields not read here keep what an earlier call left, and the solving
			' pass overwrites them.
			Case AnalysisMode.Column0
				_propOutputValue1 = SpecialFunctions.NormalizeNumericString(TextBox3.Text)
				_propOutputValue2 = SpecialFunctions.NormalizeNumericString(TextBox4.Text)
			Case AnalysisMode.Column1
				_propOutputValue2 = SpecialFunctions.NormalizeNumericString(TextBox3.Text)
				_propOutputValue3 = SpecialFunctions.NormalizeNumericString(TextBox4.Text)
			Case AnalysisMode.Column3
				_propOutputValue2 = SpecialFunctions.NormalizeNumericString(TextBox3.Text)
				_propOutputValue4 = SpecialFunctions.NormalizeNumericString(TextBox4.Text)
			Case AnalysisMode.Column5
				_propOutputValue2 = SpecialFunctions.NormalizeNumericString(TextBox3.Text)
				_oddsRatioValue = SpecialFunctions.NormalizeNumericString(TextBox4.Text)
			Case AnalysisMode.Column7
				_propOutputValue2 = SpecialFunctions.NormalizeNumericString(TextBox3.Text)
				_proportionValue = SpecialFunctions.NormalizeNumericString(TextBox4.Text)
			Case AnalysisMode.Column2
				_propOutputValue1 = SpecialFunctions.NormalizeNumericString(TextBox3.Text)
				_propOutputValue3 = SpecialFunctions.NormalizeNumericString(TextBox4.Text)
			Case AnalysisMode.Column4
				_propOutputValue1 = SpecialFunctions.NormalizeNumericString(TextBox3.Text)
				_propOutputValue4 = SpecialFunctions.NormalizeNumericString(TextBox4.Text)
			Case AnalysisMode.Column6
				_propOutputValue1 = SpecialFunctions.NormalizeNumericString(TextBox3.Text)
				_oddsRatioValue = SpecialFunctions.NormalizeNumericString(TextBox4.Text)
			Case AnalysisMode.Column8
				_propOutputValue1 = SpecialFunctions.NormalizeNumericString(TextBox3.Text)
				_proportionValue = SpecialFunctions.NormalizeNumericString(TextBox4.Text)
		End Select

		'Reset undefined values
		If _propOutputValue1 < 0 Or _propOutputValue1 > 1 Then
			' A proportion must lie in [0, 1]; anything outside is replaced by the undefined
			' marker so the solving pass skips it.
			_propOutputValue1 = AppGlobals.MinDoubleLimit
		End If

		If _propOutputValue2 < 0 Or _propOutputValue2 > 1 Then
			_propOutputValue2 = AppGlobals.MinDoubleLimit
		End If

		' A difference of two proportions can only fall in [-1, 1], for example 0.3 - 0.2 = 0.1.
		If _propOutputValue3 < -1 Or _propOutputValue3 > 1 Then
			_propOutputValue3 = AppGlobals.MinDoubleLimit
		End If

		' The ratio and the odds ratio need only be non-negative, with no upper bound. The log
		' odds ratio is not range-checked here, and its Exp is capped in the log-odds modes below.
		If _propOutputValue4 < 0 Then
			_propOutputValue4 = AppGlobals.MinDoubleLimit
		End If

		If _oddsRatioValue < 0 Then
			_oddsRatioValue = AppGlobals.MinDoubleLimit
		End If

		'Find Missing
		Select Case _columnPair
			' Both proportions known. For example, with P1 = 0.2 and P2 = 0.3 the difference is
			' 0.1 and the ratio is 1.5. The odds ratio is (0.3/0.7)/(0.2/0.8) ≈ 1.714 and the log
			' odds ratio is ≈ 0.539.
			Case AnalysisMode.Column0
				'Have both proportions, find difference, ratio, odds ratio and log odds ratio
				_propOutputValue3 = AppGlobals.MinDoubleLimit
				_propOutputValue4 = AppGlobals.MinDoubleLimit
				_oddsRatioValue = AppGlobals.MinDoubleLimit
				_proportionValue = AppGlobals.MinDoubleLimit
				If _propOutputValue1 <> AppGlobals.MinDoubleLimit And _propOutputValue2 <> AppGlobals.MinDoubleLimit Then
					_propOutputValue3 = _propOutputValue2 - _propOutputValue1
					' The ratio needs P1 > 0; with P1 = 0 it stays undefined.
					If _propOutputValue1 > 0 Then
						_propOutputValue4 = _propOutputValue2 / _propOutputValue1
					End If
					' The odds of P1 form the divisor, so P1 must be strictly between 0 and 1 and
					' P2 below 1. P2 = 0 is allowed and gives an odds ratio of 0.
					If _propOutputValue1 > 0 And _propOutputValue1 < 1 And _propOutputValue2 < 1 Then
						_oddsRatioValue = _propOutputValue2 / (1 - _propOutputValue2)
						_oddsRatioValue /= _propOutputValue1 / (1 - _propOutputValue1)
					End If
					' The log is taken only of a positive odds ratio, so an odds ratio of 0 leaves
					' the log undefined.
					If _oddsRatioValue > 0 Then
						_proportionValue = Log(_oddsRatioValue)
					End If
				End If

			' For example, P2 = 0.3 with difference 0.1 gives P1 = 0.2. A difference of 0.4 would
			' give -0.1, which is rejected and leaves every derived value undefined.
			Case AnalysisMode.Column1
				'Have second proportion and difference, find first proportion
				_propOutputValue1 = AppGlobals.MinDoubleLimit
				_propOutputValue4 = AppGlobals.MinDoubleLimit
				_oddsRatioValue = AppGlobals.MinDoubleLimit
				_proportionValue = AppGlobals.MinDoubleLimit
				If _propOutputValue2 <> AppGlobals.MinDoubleLimit And _propOutputValue3 <> AppGlobals.MinDoubleLimit Then
					_propOutputValue1 = _propOutputValue2 - _propOutputValue3
					If _propOutputValue1 < 0 Or _propOutputValue1 > 1 Then
						_propOutputValue1 = AppGlobals.MinDoubleLimit
					Else
						If _propOutputValue1 > 0 Then
							_propOutputValue4 = _propOutputValue2 / _propOutputValue1
						End If
						If _propOutputValue1 > 0 And _propOutputValue1 < 1 And _propOutputValue2 < 1 Then
							_oddsRatioValue = _propOutputValue2 / (1 - _propOutputValue2)
							_oddsRatioValue /= _propOutputValue1 / (1 - _propOutputValue1)
						End If
						If _oddsRatioValue > 0 Then
							_proportionValue = Log(_oddsRatioValue)
						End If
					End If
				End If

			Case AnalysisMode.Column3
				'Have second proportion and ratio, find first proportion
				_propOutputValue1 = AppGlobals.MinDoubleLimit
				_propOutputValue3 = AppGlobals.MinDoubleLimit
				_oddsRatioValue = AppGlobals.MinDoubleLimit
				_proportionValue = AppGlobals.MinDoubleLimit
				' P1 = P2 / ratio, for example 0.3 / 1.5 = 0.2. The ratio must be strictly
				' positive here, so a ratio of 0 gives no result.
				If _propOutputValue2 <> AppGlobals.MinDoubleLimit And _propOutputValue4 > 0 Then
					_propOutputValue1 = _propOutputValue2 / _propOutputValue4
					If _propOutputValue1 < 0 Or _propOutputValue1 > 1 Then
						_propOutputValue1 = AppGlobals.MinDoubleLimit
					Else
						_propOutputValue3 = _propOutputValue2 - _propOutputValue1
						If _propOutputValue1 > 0 And _propOutputValue1 < 1 And _propOutputValue2 < 1 Then
							_oddsRatioValue = _propOutputValue2 / (1 - _propOutputValue2)
							_oddsRatioValue /= _propOutputValue1 / (1 - _propOutputValue1)
						End If
						If _oddsRatioValue > 0 Then
							_proportionValue = Log(_oddsRatioValue)
						End If
					End If
				End If

			' The odds ratio is inverted through the odds of P1: odds(P1) = odds(P2) / odds ratio.
			Case AnalysisMode.Column5
				'Have second proportion and odds ratio, find first proportion
				_propOutputValue1 = AppGlobals.MinDoubleLimit
				_propOutputValue3 = AppGlobals.MinDoubleLimit
				_propOutputValue4 = AppGlobals.MinDoubleLimit
				_proportionValue = AppGlobals.MinDoubleLimit
				If _oddsRatioValue <> AppGlobals.MinDoubleLimit Then
					If _oddsRatioValue > 0 Then
						_proportionValue = Log(_oddsRatioValue)
					End If
					' A defined log odds ratio means the odds ratio is above zero, so the division
					' below never divides by a zero odds ratio. A second proportion of 1 has no
					' finite odds, so the first proportion stays undefined.
					If _propOutputValue2 <> AppGlobals.MinDoubleLimit And _propOutputValue2 < 1 And _proportionValue <> AppGlobals.MinDoubleLimit Then
						' For example, with P2 = 0.3 and odds ratio ≈ 1.714, d = 0.3 / (1.714 ×
						' 0.7) ≈ 0.25, so P1 = 0.25 / 1.25 = 0.2.
						d = _propOutputValue2 / (_oddsRatioValue * (1 - _propOutputValue2))
						' Keeps the 1 + d divisor away from zero.
						If d <> -1 Then
							_propOutputValue1 = d / (1 + d)
							_propOutputValue3 = _propOutputValue2 - _propOutputValue1
							If _propOutputValue1 <> 0 Then
								_propOutputValue4 = _propOutputValue2 / _propOutputValue1
							End If
						End If
					End If
				End If

			Case AnalysisMode.Column7
				'Have second proportion and log odds ratio, find first proportion
				_propOutputValue1 = AppGlobals.MinDoubleLimit
				_propOutputValue3 = AppGlobals.MinDoubleLimit
				_propOutputValue4 = AppGlobals.MinDoubleLimit
				_oddsRatioValue = AppGlobals.MinDoubleLimit
				' Log odds ratios of 250 or more are refused, which keeps Exp well inside Double
				' range. The solve then matches the odds-ratio mode: for example, 0.539 gives an
				' odds ratio ≈ 1.714 and then P1 = 0.2.
				If _proportionValue <> AppGlobals.MinDoubleLimit And _proportionValue < 250 Then
					_oddsRatioValue = Exp(_proportionValue)
					If _propOutputValue2 <> AppGlobals.MinDoubleLimit And _propOutputValue2 < 1 Then
						d = _propOutputValue2 / (_oddsRatioValue * (1 - _propOutputValue2))
						If d <> -1 Then
							_propOutputValue1 = d / (1 + d)
							_propOutputValue3 = _propOutputValue2 - _propOutputValue1
							If _propOutputValue1 <> 0 Then
								_propOutputValue4 = _propOutputValue2 / _propOutputValue1
							End If
						End If
					End If
				End If

			' P2 = P1 + difference, for example 0.2 + 0.1 = 0.3. A sum outside [0, 1] is rejected
			' and leaves the rest undefined.
			Case AnalysisMode.Column2
				'Have first proportion and difference, find second proportion
				_propOutputValue2 = AppGlobals.MinDoubleLimit
				_propOutputValue4 = AppGlobals.MinDoubleLimit
				_oddsRatioValue = AppGlobals.MinDoubleLimit
				_proportionValue = AppGlobals.MinDoubleLimit
				If _propOutputValue1 <> AppGlobals.MinDoubleLimit And _propOutputValue3 <> AppGlobals.MinDoubleLimit Then
					_propOutputValue2 = _propOutputValue1 + _propOutputValue3
					If _propOutputValue2 < 0 Or _propOutputValue2 > 1 Then
						_propOutputValue2 = AppGlobals.MinDoubleLimit
					Else
						If _propOutputValue1 > 0 Then
							_propOutputValue4 = _propOutputValue2 / _propOutputValue1
						End If
						If _propOutputValue1 > 0 And _propOutputValue1 < 1 And _propOutputValue2 < 1 Then
							_oddsRatioValue = _propOutputValue2 / (1 - _propOutputValue2)
							_oddsRatioValue /= _propOutputValue1 / (1 - _propOutputValue1)
						End If
						If _oddsRatioValue > 0 Then
							_proportionValue = Log(_oddsRatioValue)
						End If
					End If
				End If

			' P2 = P1 × ratio, for example 0.2 × 1.5 = 0.3. A ratio of 6 would give 1.2, which is
			' rejected.
			Case AnalysisMode.Column4
				'Have first proportion and ratio, find second proportion
				_propOutputValue2 = AppGlobals.MinDoubleLimit
				_propOutputValue3 = AppGlobals.MinDoubleLimit
				_oddsRatioValue = AppGlobals.MinDoubleLimit
				_proportionValue = AppGlobals.MinDoubleLimit
				If _propOutputValue1 <> AppGlobals.MinDoubleLimit And _propOutputValue4 <> AppGlobals.MinDoubleLimit Then
					_propOutputValue2 = _propOutputValue1 * _propOutputValue4
					If _propOutputValue2 < 0 Or _propOutputValue2 > 1 Then
						_propOutputValue2 = AppGlobals.MinDoubleLimit
					Else
						_propOutputValue3 = _propOutputValue2 - _propOutputValue1
						If _propOutputValue1 > 0 And _propOutputValue1 < 1 And _propOutputValue2 < 1 Then
							_oddsRatioValue = _propOutputValue2 / (1 - _propOutputValue2)
							_oddsRatioValue /= _propOutputValue1 / (1 - _propOutputValue1)
						End If
						If _oddsRatioValue > 0 Then
							_proportionValue = Log(_oddsRatioValue)
						End If
					End If
				End If

			Case AnalysisMode.Column6
				'Have first proportion and odds ratio, find second proportion
				_propOutputValue2 = AppGlobals.MinDoubleLimit
				_propOutputValue3 = AppGlobals.MinDoubleLimit
				_propOutputValue4 = AppGlobals.MinDoubleLimit
				_proportionValue = AppGlobals.MinDoubleLimit
				' The log is filled in before P2 is solved, so it appears even when P1 is
				' undefined or equal to 1.
				If _oddsRatioValue > 0 Then
					_proportionValue = Log(_oddsRatioValue)
				End If
				' Unlike the mode that solves P1 from the odds ratio, an odds ratio of 0 is
				' accepted here; it yields P2 = 0 with the log left undefined. P1 = 1 has no
				' finite odds, so P2 stays undefined.
				If _propOutputValue1 <> AppGlobals.MinDoubleLimit And _oddsRatioValue <> AppGlobals.MinDoubleLimit Then
					If _propOutputValue1 < 1 Then
						' d is the odds of P2, the odds ratio times odds(P1). For example, with P1
						' = 0.2 and odds ratio ≈ 1.714, d ≈ 1.714 × 0.25 ≈ 0.4286, so P2 = 0.4286
						' / 1.4286 ≈ 0.3.
						d = _oddsRatioValue * _propOutputValue1 / (1 - _propOutputValue1)
						If d <> -1 Then
							_propOutputValue2 = d / (1 + d)
							' With P1 = 0 the odds are 0, so P2 is 0; the ratio stays undefined
							' while the difference is still computed as 0.
							If _propOutputValue1 > 0 Then
								_propOutputValue4 = _propOutputValue2 / _propOutputValue1
							End If
							_propOutputValue3 = _propOutputValue2 - _propOutputValue1
						End If
					End If
				End If

			Case AnalysisMode.Column8
				'Have first proportion and log odds ratio, find second proportion
				_propOutputValue2 = AppGlobals.MinDoubleLimit
				_propOutputValue3 = AppGlobals.MinDoubleLimit
				_propOutputValue4 = AppGlobals.MinDoubleLimit
				_oddsRatioValue = AppGlobals.MinDoubleLimit
				' Once Exp turns the log into an odds ratio, this case matches the
				' first-proportion odds-ratio case. The 250 cap keeps Exp from overflowing.
				If _proportionValue <> AppGlobals.MinDoubleLimit And _proportionValue < 250 Then
					_oddsRatioValue = Exp(_proportionValue)
					If _propOutputValue1 <> AppGlobals.MinDoubleLimit Then
						If _propOutputValue1 < 1 Then
							d = _oddsRatioValue * _propOutputValue1 / (1 - _propOutputValue1)
							If d <> -1 Then
								_propOutputValue2 = d / (1 + d)
								If _propOutputValue1 > 0 Then
									_propOutputValue4 = _propOutputValue2 / _propOutputValue1
								End If
								_propOutputValue3 = _propOutputValue2 - _propOutputValue1
							End If
						End If
					End If
				End If
		End Select

		'Display the derived values
		Select Case _columnPair
			' Each mode shows the four fields it did not read, in the order first proportion,
			' second proportion, difference, ratio, odds ratio, log odds ratio. Undefined values
			' are passed as the marker.
			Case AnalysisMode.Column0
				ShowFourValues(_propOutputValue3, _propOutputValue4, _oddsRatioValue, _proportionValue)
			Case AnalysisMode.Column1
				ShowFourValues(_propOutputValue1, _propOutputValue4, _oddsRatioValue, _proportionValue)
			Case AnalysisMode.Column3
				ShowFourValues(_propOutputValue1, _propOutputValue3, _oddsRatioValue, _proportionValue)
			Case AnalysisMode.Column5
				ShowFourValues(_propOutputValue1, _propOutputValue3, _propOutputValue4, _proportionValue)
			Case AnalysisMode.Column7
				ShowFourValues(_propOutputValue1, _propOutputValue3, _propOutputValue4, _oddsRatioValue)
			Case AnalysisMode.Column2
				ShowFourValues(_propOutputValue2, _propOutputValue4, _oddsRatioValue, _proportionValue)
			Case AnalysisMode.Column4
				ShowFourValues(_propOutputValue2, _propOutputValue3, _oddsRatioValue, _proportionValue)
			Case AnalysisMode.Column6
				ShowFourValues(_propOutputValue2, _propOutputValue3, _propOutputValue4, _proportionValue)
			Case AnalysisMode.Column8
				ShowFourValues(_propOutputValue2, _propOutputValue3, _propOutputValue4, _oddsRatioValue)
		End Select
	End Sub

#End Region

End Class
End Namespace
