' Computes power for a test of a ratio against equivalence limits, checks regression R² inputs and
' computes F-test power, and loads a grid row back into the shared Prop2 record.
' ComputeEquivalenceStatistics first normalizes the two ratio limits and takes their logs. It then
' converts COV to a log-scale sigma, picks one of five power formulas by COType, and clamps the
' result to 0–1 before deriving BetaTrial. LoadProp2Row sets N, Alpha, R2(0) and NumDF, and
' ValidateRSquaredValues reads these to form Df2 = N − NumDF and the noncentrality Lambda. All
' results travel back through ByRef records rather than return values.
Namespace Charting
Module PowerCalculator5

	Public Sub ComputeEquivalenceStatistics(ByRef equiv As PassEquivalenceTypes.PASSEquivRType)
		Dim upperValue, lowerValue, designFactor, sqrtDf, zUpper, zLower, slope, perSequence, varianceFactor, tQuantile, tCrit, upperCrit, lowerCrit, errorDf, lowerArg, critProb, upperArg, stdErr As Double
		' LimitsEqual 1 or 2 makes one limit the reciprocal of the other, so only one bound needs
		' entering; any other value keeps both bounds independent. A negative bound is made
		' positive first, and a zero bound falls back to 1.25 or 0.8, which are reciprocals of
		' each other (1/1.25 = 0.8).
		Select Case equiv.LimitsEqual
			'ULimit is the active parameter
			Case 1
				'Set bound=absolute value of the unknown bound
				equiv.ULVal = Math.Abs(equiv.ULVal)
				If equiv.ULVal = 0 Then
					equiv.ULVal = 1.25
				End If
				equiv.LLVal = 1 / equiv.ULVal
			Case 2
				'LLimit is the active parameter.
				equiv.LLVal = Math.Abs(equiv.LLVal)
				If equiv.LLVal = 0 Then
					equiv.LLVal = 0.8
				End If
				equiv.ULVal = 1 / equiv.LLVal
			Case Else
				equiv.LLVal = Math.Abs(equiv.LLVal)
				equiv.ULVal = Math.Abs(equiv.ULVal)
				If equiv.LLVal = 0 Then
					equiv.LLVal = 0.8
				End If
				If equiv.ULVal = 0 Then
					equiv.ULVal = 1.25
				End If
		End Select

		' The Abs and zero-fallback steps above keep both limits positive, so Log is defined; 0.8
		' and 1.25 give thetas of about −0.223 and +0.223.
		equiv.ThetaL = Math.Log(equiv.LLVal)
		equiv.ThetaU = Math.Log(equiv.ULVal)

		'Convert coefficient of variation (COV) to standard deviation
		equiv.Sigma = Math.Sqrt(Math.Log(equiv.COV * equiv.COV + 1))
		' Sigma above is on the log scale, e.g. COV 0.3 gives sqrt(ln 1.09) ≈ 0.294. RMean is
		' fixed at 0, so LnRVal − RMean below is just LnRVal.
		equiv.RMean = 0
		' A nonpositive TMean has no logarithm, so −9.0 is stored instead of calling Math.Log.
		If equiv.TMean > 0 Then
			equiv.LnRVal = Math.Log(Math.Abs(equiv.TMean))
		Else
			equiv.LnRVal = -9.0
		End If
		Select Case equiv.COType
			Case 0 'Equivalence
				' Example: N = 24 gives DF = 22, which feeds both the critical value and its ±
				' scaled copies.
				equiv.DF = equiv.N - 2
				critProb = 1 - equiv.Alpha
				tCrit = SpecialFunctions2.StudentTQuantile(critProb, equiv.DF)
				upperCrit = tCrit
				lowerCrit = -tCrit
				sqrtDf = Math.Sqrt(equiv.DF)
				upperValue = upperCrit / sqrtDf
				lowerValue = lowerCrit / sqrtDf
				If equiv.DesignType = 0 Then
					'Parallel
					designFactor = 1
				Else
					designFactor = 0.5
				End If
				' The code reads Ns(1) and Ns(2) as the two group sizes after DistributeAmount
				' splits N over NumNs; 12 and 12 with designFactor 1 give stdErr = Sigma·sqrt(1/6)
				' ≈ 0.408·Sigma, and any other DesignType halves the variance term.
				SpecialFunctions.DistributeAmount(equiv.NumNs, equiv.N, equiv.Ns)
				stdErr = equiv.Sigma * Math.Sqrt(designFactor * (1 / equiv.Ns(1) + 1 / equiv.Ns(2)))
				zLower = (equiv.LnRVal - equiv.RMean - equiv.ThetaL) / stdErr
				zUpper = (equiv.LnRVal - equiv.RMean - equiv.ThetaU) / stdErr
				' The two scaled values differ unless tCrit is zero, so the fallback avoids a zero
				' divisor.
				If upperValue <> lowerValue Then
					slope = (zLower - zUpper) / (upperValue - lowerValue)
				Else
					slope = zLower - zUpper
				End If
				upperValue = SpecialFunctions2.ComputeNormalIntegral(equiv.DF, upperCrit, zLower, slope)
				' When LnRVal equals ThetaU exactly, the second integral is skipped and Alpha is
				' used in its place.
				If zUpper = 0 Then
					lowerValue = equiv.Alpha
				Else
					lowerValue = SpecialFunctions2.ComputeNormalIntegral(equiv.DF, lowerCrit, zUpper, slope)
				End If
				equiv.PowerTrial = lowerValue - upperValue
			Case 1 '2x2 Crossover
				' Cases 1 to 4 run the same steps and differ only in errorDf and varianceFactor.
				' Example: N = 24 and NumNs = 2 give 12 per sequence and errorDf = 44.
				perSequence = equiv.N / equiv.NumNs
				errorDf = 4 * perSequence - 4
				varianceFactor = 0.75
				critProb = 1 - equiv.Alpha
				tQuantile = SpecialFunctions2.StudentTQuantile(critProb, errorDf)
				' This is the distance from the log ratio to the upper limit in sigma units,
				' scaled by sqrt(varianceFactor/perSequence). Abs gives the same result for ratios
				' above or below 1.
				lowerValue = (equiv.ThetaU - Math.Abs(equiv.LnRVal - equiv.RMean)) / equiv.Sigma
				lowerValue = lowerValue / Math.Sqrt(Math.Abs(varianceFactor / perSequence))
				upperArg = lowerValue - tQuantile
				upperValue = SpecialFunctions2.IncompleteBetaProbability(upperArg, errorDf)
				' This mirrors the upper step for the lower limit. Power is the probability at
				' (upper distance − t) minus the one at (t − lower distance).
				zLower = (-equiv.ThetaL + Math.Abs(equiv.LnRVal - equiv.RMean)) / equiv.Sigma
				zLower = zLower / Math.Sqrt(Math.Abs(varianceFactor / perSequence))
				lowerArg = tQuantile - zLower
				lowerValue = SpecialFunctions2.IncompleteBetaProbability(lowerArg, errorDf)
				equiv.PowerTrial = upperValue - lowerValue
			Case 2 '4-period, 2-treatment, 2-sequence Design
				perSequence = equiv.N / equiv.NumNs
				errorDf = 6 * perSequence - 5
				varianceFactor = 0.55
				critProb = 1 - equiv.Alpha
				tQuantile = SpecialFunctions2.StudentTQuantile(critProb, errorDf)
				lowerValue = (equiv.ThetaU - Math.Abs(equiv.LnRVal - equiv.RMean)) / equiv.Sigma
				lowerValue = lowerValue / Math.Sqrt(Math.Abs(varianceFactor / perSequence))
				upperArg = lowerValue - tQuantile
				upperValue = SpecialFunctions2.IncompleteBetaProbability(upperArg, errorDf)
				zLower = (-equiv.ThetaL + Math.Abs(equiv.LnRVal - equiv.RMean)) / equiv.Sigma
				zLower = zLower / Math.Sqrt(Math.Abs(varianceFactor / perSequence))
				lowerArg = tQuantile - zLower
				lowerValue = SpecialFunctions2.IncompleteBetaProbability(lowerArg, errorDf)
				equiv.PowerTrial = upperValue - lowerValue
			Case 3

				'Replicate Crossover
				perSequence = equiv.N / equiv.NumNs
				errorDf = 4 * perSequence - 3
				varianceFactor = 2.0
				critProb = 1 - equiv.Alpha
				tQuantile = SpecialFunctions2.StudentTQuantile(critProb, errorDf)
				lowerValue = (equiv.ThetaU - Math.Abs(equiv.LnRVal - equiv.RMean)) / equiv.Sigma
				lowerValue = lowerValue / Math.Sqrt(Math.Abs(varianceFactor / perSequence))
				upperArg = lowerValue - tQuantile
				upperValue = SpecialFunctions2.IncompleteBetaProbability(upperArg, errorDf)
				zLower = (-equiv.ThetaL + Math.Abs(equiv.LnRVal - equiv.RMean)) / equiv.Sigma
				zLower = zLower / Math.Sqrt(Math.Abs(varianceFactor / perSequence))
				lowerArg = tQuantile - zLower
				lowerValue = SpecialFunctions2.IncompleteBetaProbability(lowerArg, errorDf)
				equiv.PowerTrial = upperValue - lowerValue
			Case 4
				'4-period, 4-sequence Replicate Crossover
				perSequence = equiv.N / equiv.NumNs
				errorDf = 12 * perSequence - 5
				varianceFactor = 0.25
				critProb = 1 - equiv.Alpha
				tQuantile = SpecialFunctions2.StudentTQuantile(critProb, errorDf)
				lowerValue = (equiv.ThetaU - Math.Abs(equiv.LnRVal - equiv.RMean)) / equiv.Sigma
				lowerValue = lowerValue / Math.Sqrt(Math.Abs(varianceFactor / perSequence))
				upperArg = lowerValue - tQuantile
				upperValue = SpecialFunctions2.IncompleteBetaProbability(upperArg, errorDf)
				zLower = (-equiv.ThetaL + Math.Abs(equiv.LnRVal - equiv.RMean)) / equiv.Sigma
				zLower = zLower / Math.Sqrt(Math.Abs(varianceFactor / perSequence))
				lowerArg = tQuantile - zLower
				lowerValue = SpecialFunctions2.IncompleteBetaProbability(lowerArg, errorDf)
				equiv.PowerTrial = upperValue - lowerValue
		End Select
		' A difference of two probabilities can be negative, so the result is held within 0–1
		' before BetaTrial is derived.
		If equiv.PowerTrial < 0 Then
			equiv.PowerTrial = 0
		End If
		If equiv.PowerTrial > 1 Then
			equiv.PowerTrial = 1
		End If
		equiv.BetaTrial = 1 - equiv.PowerTrial
	End Sub

	''' <summary>
	''' Each R² must lie in 0–1. A failed check restores the cursor, shows a message and exits with
	''' beta and power unchanged, leaving TotalR2 as a partial sum.
	''' </summary>
	Public Sub ValidateRSquaredValues(ByRef beta As Double, ByRef power As Double, ByRef prop2 As SampleSizeTypes.PassProp2Type)
		Dim critProb, fCrit As Double
		Dim index As Integer

		prop2.TotalR2 = 0
		For index = 0 To 2
			prop2.TotalR2 = prop2.TotalR2 + prop2.R2(index)
			If prop2.R2(index) < 0 Or prop2.R2(index) > 1 Then
				Cursor.Current = Cursors.Default
				MsgBox(StringTable5.GetResourceId(1225546), MsgBoxStyle.OkOnly)
				Exit Sub
			End If
		Next index
		' A sum of 1 or more is refused because R2ABC equals this sum and 1 − R2ABC is Lambda's
		' denominator.
		If prop2.TotalR2 >= 1.0 Then
			Cursor.Current = Cursors.Default
			MsgBox(StringTable5.GetResourceId(1225627), MsgBoxStyle.OkOnly)
			Exit Sub
		End If
		prop2.R2AB = prop2.R2(0) + prop2.R2(1)
		prop2.R2ABC = prop2.R2AB + prop2.R2(2)
		' NumDF is the three NumVars plus 1, set in LoadProp2Row. For example, NumVars 2, 3, 1
		' with N = 50 give Df2 = 43.
		prop2.Df2 = prop2.N - prop2.NumDF
		prop2.Df1 = prop2.NumVars(0)

		'Set scalar NCP
		If prop2.Df2 > 0 Then
			' R2AB − R2(1) equals R2(0). Example: N = 100 with R² values 0.1, 0.2, 0.1 gives
			' Lambda = 100·0.1/0.6 ≈ 16.7.
			prop2.Lambda = prop2.N * (prop2.R2AB - prop2.R2(1)) / (1 - prop2.R2ABC)
			critProb = 1 - prop2.Alpha
			fCrit = SpecialFunctions2.SolveInverseRatio(critProb, prop2.Df1, prop2.Df2)
			beta = SpecialFunctions2.RegularizedBetaCdf(fCrit, prop2.Df1, prop2.Df2, prop2.Lambda)
			power = 1 - beta
		Else
			' With no error degrees of freedom, power is reported as 0 and Lambda holds the
			' MinDoubleLimit marker.
			prop2.Lambda = AppGlobals.MinDoubleLimit
			beta = 1.0
			power = 0.0
		End If

	End Sub

	''' <summary>
	''' Grid columns 1–4 hold beta, N, Alpha and R2(0). The flags are cleared and both results reset
	''' to MinDoubleLimit.
	''' </summary>
	Public Sub LoadProp2Row(ByRef flagA As Integer, ByRef flagB As Integer, ByRef row As Integer, ByRef resultA As Double, ByRef resultB As Double, ByRef gridValues As Double(,), ByRef prop2 As SampleSizeTypes.PassProp2Type)
		'Fill in the study design screen variables with
		'  values from selected row of the Grid.
		flagA = 0 : flagB = 0
		prop2.Beta = gridValues(1, row)
		prop2.Power = 1 - prop2.Beta
		prop2.N = gridValues(2, row)
		prop2.Alpha = gridValues(3, row)
		prop2.R2(0) = gridValues(4, row)
		prop2.NumDF = prop2.NumVars(0) + prop2.NumVars(1) + prop2.NumVars(2) + 1.0
		resultA = AppGlobals.MinDoubleLimit
		resultB = AppGlobals.MinDoubleLimit
	End Sub

End Module
End Namespace
