' Computes trial power and beta for equivalence designs under normal, single-limit and lognormal
' models, prepares per-record state and result tables for sample size searches, and evaluates
' exact and approximate tests of one proportion. Each power routine reads and writes fields of a
' PASSEquivRType passed by reference, clamps PowerTrial into 0..1 and derives BetaTrial from it.
' The Record and Read routines reset the iteration fields Old1, Old2, Finish and iter, and map a
' record to or from a two-dimensional table whose first index selects the field and whose second
' selects the record. For proportions, ComputeCriticalBounds must run before ComputeTestPowers,
' because ComputeTestPowers reads R01, R02 and each test's ZCrit.
Namespace Charting
Module PowerCalculations2
	''' <summary>
	''' Sets PowerTrial and BetaTrial for a two-limit equivalence test. COType 0 integrates between
	''' two shifted critical points using per-group sizes. COType 1 to 4 use a pooled count N/NumNs
	''' with a per-type divisor constant and degrees of freedom.
	''' </summary>
	Public Sub ComputeCrossoverPower(ByRef equiv As PassEquivalenceTypes.PASSEquivRType)
		Dim C1 As Double
		Dim DNhat As Double
		Dim DVarconst As Double
		Select Case equiv.COType
			Case 0
				equiv.DF = equiv.N - 2
				Dim DBeta As Double = 1 - equiv.Alpha
				' The same quantile serves both limits with opposite signs, and both are then
				' divided by sqrt(DF), so DF must be positive (N above 2).
				Dim DCriticalZval As Double = SpecialFunctions2.StudentTQuantile(DBeta, equiv.DF)
				Dim DCriticalZLow As Double = DCriticalZval
				Dim DCriticalZHigh As Double = -DCriticalZval
				Dim dummy As Double = System.Math.Sqrt(equiv.DF)
				Dim DCriticalTBetaLow As Double = DCriticalZLow / dummy
				Dim DCriticalTBetaHigh As Double = DCriticalZHigh / dummy
				Dim Dsampfac As Double
				Select Case equiv.DesignType
					Case 0
						Dsampfac = 1
					Case Else
						Dsampfac = 0.5
				End Select
				' Fills Ns by splitting N over NumNs groups; Ns(1) and Ns(2) must be nonzero
				' before the next line divides by them.
				SpecialFunctions.DistributeAmount(equiv.NumNs, equiv.N, equiv.Ns)
				' DesignType 0 (parallel) keeps the full variance factor and the others halve it:
				' sigma 1 with groups of 12 and 12 gives sqrt(0.5 * (1/12 + 1/12)) = 0.2887.
				Dim DSigmaXbar As Double = equiv.Sigma * System.Math.Sqrt(Dsampfac * (1 / equiv.Ns(1) + 1 / equiv.Ns(2)))
				' These are the standardized distances of the observed difference from each limit;
				' with ThetaL below ThetaU and a positive DSigmaXbar, DDeltaHigh is at least
				' DDeltaLow.
				Dim DDeltaHigh As Double = (equiv.TMean - equiv.RMean - equiv.ThetaL) / DSigmaXbar
				Dim DDeltaLow As Double = (equiv.TMean - equiv.RMean - equiv.ThetaU) / DSigmaXbar
				Dim DDeltaHLdiff As Double
				' The two scaled critical values differ unless the quantile is zero, so this
				' branch only avoids a zero divisor.
				If DCriticalTBetaLow = DCriticalTBetaHigh Then
					DDeltaHLdiff = DDeltaHigh - DDeltaLow
				Else
					DDeltaHLdiff = (DDeltaHigh - DDeltaLow) / _
					 (DCriticalTBetaLow - DCriticalTBetaHigh)
				End If
				' The critical-value variables are reused to hold the two integrals; power is the
				' integral at the distance to ThetaU minus the integral at the distance to ThetaL.
				DCriticalTBetaLow = SpecialFunctions2.ComputeNormalIntegral(equiv.DF, DCriticalZLow, DDeltaHigh, DDeltaHLdiff)
				' A zero standardized distance to the upper limit skips that integral and uses
				' Alpha directly.
				If DDeltaLow = 0 Then
					DCriticalTBetaHigh = equiv.Alpha
				Else
					DCriticalTBetaHigh = SpecialFunctions2.ComputeNormalIntegral(equiv.DF, DCriticalZHigh, DDeltaLow, DDeltaHLdiff)
				End If
				equiv.PowerTrial = DCriticalTBetaHigh - DCriticalTBetaLow
			Case Else
				Select Case equiv.COType
					Case 1
						' Example for COType 1 with N 24 and NumNs 2: DNhat is 12 and DVarconst is
						' 44, used as degrees of freedom. The scale below is sqrt(0.75 / 12) =
						' 0.25, so each standardized mean is multiplied by 4.
						DNhat = equiv.N / equiv.NumNs
						DVarconst = 4 * DNhat - 4
						C1 = 0.75
					Case 2
						DNhat = equiv.N / equiv.NumNs
						DVarconst = 6 * DNhat - 5
						C1 = 0.55
					Case 3
						DNhat = equiv.N / equiv.NumNs
						DVarconst = 4 * DNhat - 3
						C1 = 2
					Case 4
						DNhat = equiv.N / equiv.NumNs
						DVarconst = 12 * DNhat - 5
						C1 = 0.25
				End Select
				Dim Dybc2 As Double = 1 - equiv.Alpha
				Dim DZb1BetaOver2 As Double = SpecialFunctions2.StudentTQuantile(Dybc2, DVarconst)
				' Upper power comes from the distance to ThetaU minus the critical value. Lower
				' power comes from the critical value minus the distance to ThetaL. Their
				' difference is the trial power.
				Dim DMeanU As Double = (equiv.ThetaU - (equiv.TMean - equiv.RMean)) / equiv.Sigma
				DMeanU = DMeanU / System.Math.Sqrt(System.Math.Abs(C1 / DNhat))
				Dim DybcU As Double = DMeanU - DZb1BetaOver2
				Dim DPowerU As Double = SpecialFunctions2.IncompleteBetaProbability(DybcU, DVarconst)
				Dim DMeanL As Double = (equiv.TMean - equiv.RMean - equiv.ThetaL) / equiv.Sigma
				DMeanL = DMeanL / System.Math.Sqrt(System.Math.Abs(C1 / DNhat))
				Dim DybcL As Double = DZb1BetaOver2 - DMeanL
				Dim DPowerL As Double = SpecialFunctions2.IncompleteBetaProbability(DybcL, DVarconst)
				equiv.PowerTrial = DPowerU - DPowerL
		End Select
		' Clamping keeps PowerTrial a probability when the difference of two approximations falls
		' outside 0..1.
		If (equiv.PowerTrial < 0) Then
			equiv.PowerTrial = 0
		End If
		If (equiv.PowerTrial > 1) Then
			equiv.PowerTrial = 1
		End If
		equiv.BetaTrial = 1 - equiv.PowerTrial
	End Sub

	''' <summary>
	''' Sets ThetaL from EVal and evaluates the power of a one-sided test against that single limit.
	''' COType 0 uses a t-based interpolation; other COTypes use the pooled-count approximation
	''' shared with ComputeCrossoverPower.
	''' </summary>
	Public Sub ComputeAltHypothesisPower(ByRef equiv As PassEquivalenceTypes.PASSEquivRType)
		Dim C1 As Double
		Dim DNhat As Double
		Dim DVarconst As Double
		' ThetaL is negative when HighMeans and TestType are both zero or both nonzero, and
		' positive otherwise; EVal 0.2 gives -0.2 or 0.2.
		If equiv.HighMeans = 0 Then
			If equiv.TestType = 0 Then
				equiv.ThetaL = -System.Math.Abs(equiv.EVal)
			Else
				equiv.ThetaL = System.Math.Abs(equiv.EVal)
			End If
		Else
			If equiv.TestType = 0 Then
				equiv.ThetaL = System.Math.Abs(equiv.EVal)
			Else
				equiv.ThetaL = -System.Math.Abs(equiv.EVal)
			End If
		End If
		Select Case equiv.COType
			Case 0
				Dim DDeltaL As Double = equiv.ThetaL
				Dim DMeanupper As Double = equiv.TMean
				' An observed mean lying exactly on the limit is moved by a tiny multiple of S, so
				' the distance used below is not zero.
				If (DDeltaL - DMeanupper = 0) Then
					DMeanupper = DDeltaL + 0.00000001 * equiv.S
				End If
				equiv.DF = equiv.N - 2
				Dim Dvrmean As Double
				' With S zero, the distance is scaled by a fixed factor instead of being divided
				' by zero.
				If (equiv.S > 0) Then
					Dvrmean = (DDeltaL - DMeanupper) / (equiv.S * System.Math.Sqrt(2 / equiv.N))
				Else
					Dvrmean = (DDeltaL - DMeanupper) / System.Math.Sqrt(equiv.N) * 100
				End If
				Dim DSE As Double = equiv.S * System.Math.Sqrt(2 / equiv.N)
				' When S and DSE are positive, Dval1 reduces to the bare quantile. With S 1, N 8,
				' ThetaL -0.2 and TMean 0.1, DSE is 0.5 and Dvrmean is -0.6, so (q*0.5 + 0.3)/0.5
				' - 0.6 = q. AltHypo 2 reads the interpolated value as beta and AltHypo 1 reads it
				' as power; any other AltHypo leaves PowerTrial as it came in.
				Select Case equiv.AltHypo
					Case 2
						Dim Dybc1 As Double = 1 - equiv.Alpha
						Dim Dval1 As Double = SpecialFunctions2.StudentTQuantile(Dybc1, equiv.DF) * DSE
						If (DSE > 0) Then
							Dval1 = (Dval1 - (DDeltaL - DMeanupper)) / DSE + Dvrmean
						Else
							Dval1 = (Dval1 - (DDeltaL - DMeanupper)) * 1000 + Dvrmean
						End If
						equiv.BetaTrial = SpecialFunctions2.InterpolateTabulated(Dval1, equiv.DF, Dvrmean)
						equiv.PowerTrial = 1 - equiv.BetaTrial
					Case 1
						Dim Dval1 As Double = SpecialFunctions2.StudentTQuantile(equiv.Alpha, equiv.DF) * DSE
						If (DSE > 0) Then
							Dval1 = (Dval1 - (DDeltaL - DMeanupper)) / DSE + Dvrmean
						Else
							Dval1 = (Dval1 - (DDeltaL - DMeanupper)) * 1000 + Dvrmean
						End If
						equiv.PowerTrial = SpecialFunctions2.InterpolateTabulated(Dval1, equiv.DF, Dvrmean)
						equiv.BetaTrial = 1 - equiv.PowerTrial
				End Select
			Case Else
				Select Case equiv.COType
					Case 1
						DNhat = equiv.N / equiv.NumNs
						DVarconst = 4 * DNhat - 4
						C1 = 0.75
					Case 2
						DNhat = equiv.N / equiv.NumNs
						DVarconst = 6 * DNhat - 5
						C1 = 0.55
					Case 3
						DNhat = equiv.N / equiv.NumNs
						DVarconst = 4 * DNhat - 3
						C1 = 2
					Case 4
						DNhat = equiv.N / equiv.NumNs
						DVarconst = 12 * DNhat - 5
						C1 = 0.25
				End Select
				Dim DZb1BetaOver2 As Double
				Dim DMeanT As Double
				Dim Dybc2 As Double = 1 - equiv.Alpha
				DZb1BetaOver2 = SpecialFunctions2.StudentTQuantile(Dybc2, DVarconst)
				' DZb1BetaOver2 is reused to hold the returned probability. For nonzero HighMeans,
				' the argument is the standardized distance plus the critical value, and power is
				' one minus the result.
				If equiv.HighMeans = 0 Then
					DMeanT = (equiv.TMean - equiv.ThetaL) / equiv.Sigma
					DMeanT = DMeanT / System.Math.Sqrt(System.Math.Abs(C1 / DNhat))
					Dybc2 = DMeanT - DZb1BetaOver2
					DZb1BetaOver2 = SpecialFunctions2.IncompleteBetaProbability(Dybc2, DVarconst)
					equiv.PowerTrial = DZb1BetaOver2
				Else
					DMeanT = -(equiv.TMean - equiv.ThetaL) / equiv.Sigma
					DMeanT = DMeanT / System.Math.Sqrt(System.Math.Abs(C1 / DNhat))
					Dybc2 = -DMeanT + DZb1BetaOver2
					DZb1BetaOver2 = SpecialFunctions2.IncompleteBetaProbability(Dybc2, DVarconst)
					equiv.PowerTrial = 1 - DZb1BetaOver2
				End If
		End Select
		' The clamp covers every branch, and BetaTrial set inside the COType 0 cases is recomputed
		' here from the clamped power.
		If (equiv.PowerTrial < 0) Then
			equiv.PowerTrial = 0
		End If
		If (equiv.PowerTrial > 1) Then
			equiv.PowerTrial = 1
		End If
		equiv.BetaTrial = 1 - equiv.PowerTrial
	End Sub

	''' <summary>
	''' Follows the same structure as ComputeAltHypothesisPower on the log scale: the limit is the
	''' log of a ratio 1 ± |EVal|, the observed value is ln(TMean), and the spread comes from the
	''' coefficient of variation COV.
	''' </summary>
	Public Sub ComputeLognormalPower(ByRef equiv As PassEquivalenceTypes.PASSEquivRType)
		Dim C1 As Double
		Dim DNhat As Double
		Dim DVarconst As Double
		' R0Val is below 1 when TestType and HighMeans are both zero or both nonzero; EVal 0.2
		' gives 0.8 (ThetaL = ln 0.8, about -0.223) or 1.2.
		If (equiv.TestType = 0) Then
			If (equiv.HighMeans = 0) Then
				equiv.R0Val = 1 - System.Math.Abs(equiv.EVal)
			Else
				equiv.R0Val = 1 + System.Math.Abs(equiv.EVal)
			End If
		Else
			If (equiv.HighMeans = 0) Then
				equiv.R0Val = 1 + System.Math.Abs(equiv.EVal)
			Else
				equiv.R0Val = 1 - System.Math.Abs(equiv.EVal)
			End If
		End If
		' Floors TMean so its logarithm is defined; the floor is written back into TMean, and
		' RMean is overwritten by the log.
		If equiv.TMean <= 0 Then
			equiv.TMean = 0.0001
		End If
		equiv.RMean = System.Math.Log(equiv.TMean)
		equiv.ThetaL = System.Math.Log(equiv.R0Val)
		SpecialFunctions.SplitHalf(equiv.N, equiv.N1, equiv.N2)
		' This is the log-scale standard deviation from COV; COV 0.3 gives sqrt(ln 1.09), about
		' 0.294. SigmaXbar is stored for callers and is not read again here.
		equiv.Sm = System.Math.Sqrt(System.Math.Log(equiv.COV * equiv.COV + 1))
		equiv.SigmaXbar = equiv.Sm * System.Math.Sqrt(1 / equiv.N)
		' DF uses the whole N, while N1 and N2 hold the halves produced by SplitHalf.
		equiv.DF = equiv.N - 2
		Select Case equiv.COType
			Case 0
				Dim DDeltaL As Double = equiv.ThetaL
				Dim DMeanupper As Double = equiv.RMean
				If (DDeltaL - DMeanupper = 0) Then
					DMeanupper = DDeltaL + 0.00000001 * equiv.S
				End If
				Dim Dvrmean As Double
				' This is the same standardization as the normal case, with Sm in place of S.
				If (equiv.Sm > 0) Then
					Dvrmean = (DDeltaL - DMeanupper) / (equiv.Sm * System.Math.Sqrt(2 / equiv.N))
				Else
					Dvrmean = (DDeltaL - DMeanupper) / System.Math.Sqrt(equiv.N) * 100
				End If
				Dim DSE As Double = equiv.Sm * System.Math.Sqrt(2 / equiv.N)
				Select Case equiv.AltHypo
					Case 2
						Dim Dybc1 As Double = 1 - equiv.Alpha
						Dim Dval1 As Double = SpecialFunctions2.StudentTQuantile(Dybc1, equiv.DF) * DSE
						If (DSE > 0) Then
							Dval1 = (Dval1 - (DDeltaL - DMeanupper)) / DSE + Dvrmean
						Else
							Dval1 = (Dval1 - (DDeltaL - DMeanupper)) * 1000 + Dvrmean
						End If
						equiv.BetaTrial = SpecialFunctions2.InterpolateTabulated(Dval1, equiv.DF, Dvrmean)
						equiv.PowerTrial = 1 - equiv.BetaTrial
					Case 1
						Dim Dval1 As Double = SpecialFunctions2.StudentTQuantile(equiv.Alpha, equiv.DF) * DSE
						If (DSE > 0) Then
							Dval1 = (Dval1 - (DDeltaL - DMeanupper)) / DSE + Dvrmean
						Else
							Dval1 = (Dval1 - (DDeltaL - DMeanupper)) * 1000 + Dvrmean
						End If
						equiv.PowerTrial = SpecialFunctions2.InterpolateTabulated(Dval1, equiv.DF, Dvrmean)
						equiv.BetaTrial = 1 - equiv.PowerTrial
				End Select
			Case Else
				Select Case equiv.COType
					Case 1
						DNhat = equiv.N / equiv.NumNs
						DVarconst = 4 * DNhat - 4
						C1 = 0.75
					Case 2
						DNhat = equiv.N / equiv.NumNs
						DVarconst = 6 * DNhat - 5
						C1 = 0.55
					Case 3
						DNhat = equiv.N / equiv.NumNs
						DVarconst = 4 * DNhat - 3
						C1 = 2
					Case 4
						DNhat = equiv.N / equiv.NumNs
						DVarconst = 12 * DNhat - 5
						C1 = 0.25
				End Select
				Dim DZb1BetaOver2 As Double
				Dim DMeanT As Double
				Dim Dybc2 As Double = 1 - equiv.Alpha
				DZb1BetaOver2 = SpecialFunctions2.StudentTQuantile(Dybc2, DVarconst)
				' Uses the log-scale distance RMean - ThetaL over Sm, scaled by the per-COType
				' constant, with the same sign handling as ComputeAltHypothesisPower.
				If (equiv.HighMeans = 0) Then
					DMeanT = (equiv.RMean - equiv.ThetaL) / equiv.Sm
					DMeanT = DMeanT / System.Math.Sqrt(System.Math.Abs(C1 / DNhat))
					Dybc2 = DMeanT - DZb1BetaOver2
					DZb1BetaOver2 = SpecialFunctions2.IncompleteBetaProbability(Dybc2, DVarconst)
					equiv.PowerTrial = DZb1BetaOver2
				Else
					DMeanT = -(equiv.RMean - equiv.ThetaL) / equiv.Sm
					DMeanT = DMeanT / System.Math.Sqrt(System.Math.Abs(C1 / DNhat))
					Dybc2 = -DMeanT + DZb1BetaOver2
					DZb1BetaOver2 = SpecialFunctions2.IncompleteBetaProbability(Dybc2, DVarconst)
					equiv.PowerTrial = 1 - DZb1BetaOver2
				End If
		End Select
		If (equiv.PowerTrial < 0) Then
			equiv.PowerTrial = 0
		End If
		If (equiv.PowerTrial > 1) Then
			equiv.PowerTrial = 1
		End If
		equiv.BetaTrial = 1 - equiv.PowerTrial
	End Sub
	'/*=================================================================
	'                   B.9.    Sample Size Subroutines
	' =================================================================*/
	Public Sub RecordNormalResults(ByRef equiv As PassEquivalenceTypes.PASSEquivRType, ByRef result As PassEquivalenceTypes.PASSEquivRType, ByRef table(,) As Double)
		' Resets the search state: Old1 and Old2 start at a value near the most negative Double,
		' and Finish and iter start at zero.
		equiv.Old1 = -1.7e+308
		equiv.Old2 = -1.7e+308
		equiv.Finish = 0
		equiv.iter = 0
		' A nonpositive Alpha defaults to 0.05 before it is copied into result and the table.
		If (equiv.Alpha <= 0) Then
			equiv.Alpha = 0.05
		End If
		equiv.BetaTrial = equiv.Beta
		equiv.Power = 1 - equiv.Beta
		' SType 0 takes S as the standard deviation; any other SType divides S by the square root
		' of two.
		If (equiv.SType = 0) Then
			equiv.Sigma = equiv.S
		Else
			equiv.Sigma = equiv.S / AppGlobals.SqrtTwo
		End If
		' result takes equiv's state before the limits are set, so the ThetaU and ThetaL below
		' change only result.
		result = equiv
		' LimitsEqual 1 builds limits symmetric around zero from ULVal alone; otherwise LLVal
		' gives the lower limit, so ULVal 0.2 and LLVal 0.3 give -0.3 and 0.2.
		If (equiv.LimitsEqual = 1) Then
			result.ThetaU = System.Math.Abs(equiv.ULVal)
			result.ThetaL = -System.Math.Abs(equiv.ULVal)
		Else
			result.ThetaU = System.Math.Abs(equiv.ULVal)
			result.ThetaL = -System.Math.Abs(equiv.LLVal)
		End If
		' Column J of the table receives fields 1 to 6, 8 and 9; field 7 is not written here.
		table(1, result.J) = result.RMean
		table(2, result.J) = result.TMean
		table(3, result.J) = result.Sigma
		table(4, result.J) = result.ThetaL
		table(5, result.J) = result.ThetaU
		table(6, result.J) = result.N
		table(8, result.J) = result.Alpha
		table(9, result.J) = result.Beta
		' Only COType 0 splits N into the per-group sizes Ns for the result.
		Select Case equiv.COType
			Case 0
				SpecialFunctions.DistributeAmount(result.NumNs, result.N, result.Ns)
			Case Else
				Return
		End Select
	End Sub
	''' <summary>
	''' Uses the same reset and defaults as RecordNormalResults, except that Sigma is S unchanged,
	''' EVal is signed, and result is assigned from a deep clone.
	''' </summary>
	Public Sub RecordEvalResults(ByRef equiv As PassEquivalenceTypes.PASSEquivRType, ByRef result As PassEquivalenceTypes.PASSEquivRType, ByRef table(,) As Double)
		equiv.Old1 = -1.7e+308
		equiv.Old2 = -1.7e+308
		equiv.Finish = 0
		equiv.iter = 0
		If (equiv.Alpha <= 0) Then
			equiv.Alpha = 0.05
		End If
		equiv.BetaTrial = equiv.Beta
		equiv.Power = 1 - equiv.Beta
		equiv.Sigma = equiv.S
		' EVal follows the sign rule that ComputeAltHypothesisPower applies to ThetaL: negative
		' when TestType and HighMeans are both zero or both nonzero.
		If (equiv.TestType = 0) Then
			If (equiv.HighMeans = 0) Then
				equiv.EVal = -System.Math.Abs(equiv.EVal)
			Else
				equiv.EVal = System.Math.Abs(equiv.EVal)
			End If
		Else
			If (equiv.HighMeans = 0) Then
				equiv.EVal = System.Math.Abs(equiv.EVal)
			Else
				equiv.EVal = -System.Math.Abs(equiv.EVal)
			End If
		End If
		' equiv is reassigned from the object it was boxed into, and result from what
		' AppHelpers.DeepClone returns for that object.
		Dim myNext As Object = equiv
		Dim myClone As Object = AppHelpers.DeepClone(myNext)
		Dim GetBETType As PassEquivalenceTypes.PASSEquivRType = CType(myNext, PassEquivalenceTypes.PASSEquivRType)
		equiv = GetBETType
		Dim SetBETLinkType As PassEquivalenceTypes.PASSEquivRType = CType(myClone, PassEquivalenceTypes.PASSEquivRType)
		result = SetBETLinkType
		' Fields 1 and 5 are zeroed, and field 4 carries the signed EVal instead of a limit pair.
		table(1, result.J) = 0
		table(2, result.J) = result.TMean
		table(3, result.J) = result.Sigma
		table(4, result.J) = result.EVal
		table(5, result.J) = 0
		table(6, result.J) = result.N
		table(8, result.J) = result.Alpha
		table(9, result.J) = result.Beta
		Select Case equiv.COType
			Case 0
				SpecialFunctions.DistributeAmount(result.NumNs, result.N, result.Ns)
			Case Else
				Return
		End Select
	End Sub
	''' <summary>
	''' Uses the same reset as the other Record routines without touching Sigma or EVal; the table
	''' gets COV as field 3 and a pair of ratio limits in fields 4 and 5.
	''' </summary>
	Public Sub RecordLimitResults(ByRef equiv As PassEquivalenceTypes.PASSEquivRType, ByRef result As PassEquivalenceTypes.PASSEquivRType, ByRef table(,) As Double)
		equiv.Old1 = -1.7e+308
		equiv.Old2 = -1.7e+308
		equiv.Finish = 0
		equiv.iter = 0
		If (equiv.Alpha <= 0) Then
			equiv.Alpha = 0.05
		End If
		equiv.BetaTrial = equiv.Beta
		equiv.Power = 1 - equiv.Beta
		Dim myNext As Object = equiv
		Dim myClone As Object = AppHelpers.DeepClone(myNext)
		Dim GetBETType As PassEquivalenceTypes.PASSEquivRType = CType(myNext, PassEquivalenceTypes.PASSEquivRType)
		equiv = GetBETType
		Dim SetBETLinkType As PassEquivalenceTypes.PASSEquivRType = CType(myClone, PassEquivalenceTypes.PASSEquivRType)
		result = SetBETLinkType
		table(1, result.J) = 0
		table(2, result.J) = result.TMean
		table(3, result.J) = result.COV
		' When only one limit is given, the other is its reciprocal. LimitsEqual 1 with ULVal 1.25
		' stores 0.8 and 1.25. LimitsEqual 2 with LLVal 0.8 stores 0.8 and 1.25. Any other value
		' stores both limits as entered.
		If (equiv.LimitsEqual = 1) Then
			table(4, result.J) = 1 / System.Math.Abs(equiv.ULVal)
			table(5, result.J) = result.ULVal
		ElseIf (equiv.LimitsEqual = 2) Then
			table(4, result.J) = result.LLVal
			table(5, result.J) = 1 / System.Math.Abs(equiv.LLVal)
		Else
			table(4, result.J) = result.LLVal
			table(5, result.J) = result.ULVal
		End If
		table(6, result.J) = result.N
		table(8, result.J) = result.Alpha
		table(9, result.J) = result.Beta
		Select Case equiv.COType
			Case 0
				SpecialFunctions.DistributeAmount(result.NumNs, result.N, result.Ns)
			Case Else
				Return
		End Select
	End Sub
	''' <summary>
	''' Works like RecordEvalResults, but stores COV as field 3 and leaves field 5 of the column as
	''' it was.
	''' </summary>
	Public Sub RecordCoefficientResults(ByRef equiv As PassEquivalenceTypes.PASSEquivRType, ByRef result As PassEquivalenceTypes.PASSEquivRType, ByRef table(,) As Double)
		equiv.Old1 = -1.7e+308
		equiv.Old2 = -1.7e+308
		equiv.Finish = 0
		equiv.iter = 0
		If (equiv.Alpha <= 0) Then
			equiv.Alpha = 0.05
		End If
		equiv.BetaTrial = equiv.Beta
		equiv.Power = 1 - equiv.Beta
		If (equiv.TestType = 0) Then
			If (equiv.HighMeans = 0) Then
				equiv.EVal = -System.Math.Abs(equiv.EVal)
			Else
				equiv.EVal = System.Math.Abs(equiv.EVal)
			End If
		Else
			If (equiv.HighMeans = 0) Then
				equiv.EVal = System.Math.Abs(equiv.EVal)
			Else
				equiv.EVal = -System.Math.Abs(equiv.EVal)
			End If
		End If
		Dim myNext As Object = equiv
		Dim myClone As Object = AppHelpers.DeepClone(myNext)
		Dim GetBETType As PassEquivalenceTypes.PASSEquivRType = CType(myNext, PassEquivalenceTypes.PASSEquivRType)
		equiv = GetBETType
		Dim SetBETLinkType As PassEquivalenceTypes.PASSEquivRType = CType(myClone, PassEquivalenceTypes.PASSEquivRType)
		result = SetBETLinkType
		table(1, result.J) = 0
		table(2, result.J) = result.TMean
		table(3, result.J) = result.COV
		table(4, result.J) = result.EVal
		table(6, result.J) = result.N
		table(8, result.J) = result.Alpha
		table(9, result.J) = result.Beta
		Select Case equiv.COType
			Case 0
				SpecialFunctions.DistributeAmount(result.NumNs, result.N, result.Ns)
			Case Else
				Return
		End Select
	End Sub
	''' <summary>
	''' Takes the sum of two absolute normal quantiles, squares it, and multiplies by proportion(1 -
	''' proportion). The result is divided by the squared gap value1 - |value2|. An optional
	''' finite-population correction, a cap at AppGlobals.RowHeight and rounding up follow.
	''' </summary>
	Public Sub ComputeRequiredSampleSize(ByRef beta As Double, ByRef alpha As Double, ByRef proportion As Double, ByRef value1 As Double, ByRef value2 As Double, ByRef popSize As Double, ByRef sampleSize As Double)
		Dim DDenum As Double
		Dim DZbeta As Double = System.Math.Abs(SpecialFunctions2.NormalQuantileIterative(beta))
		Dim DZalpha As Double = System.Math.Abs(SpecialFunctions2.NormalQuantileIterative(alpha / 2))
		sampleSize = (DZbeta + DZalpha) * (DZbeta + DZalpha) * proportion * (1 - proportion)
		DDenum = value1 - System.Math.Abs(value2)
		DDenum = DDenum * DDenum
		' A zero gap yields the cap instead of a division by zero.
		If (DDenum > 0) Then
			sampleSize = sampleSize / DDenum
		Else
			sampleSize = AppGlobals.RowHeight
		End If
		' Example: quantiles summing to 3, proportion 0.5, value1 0.6 and value2 0.5 give 9 * 0.25
		' / 0.01 = 225. popSize 1000 turns this into 225000 / 1225, about 183.67, and rounding
		' gives 184.
		If (popSize > 0) Then
			sampleSize = sampleSize * popSize / (sampleSize + popSize)
		End If
		If (sampleSize > AppGlobals.RowHeight) Then
			sampleSize = AppGlobals.RowHeight
		End If
		' Adding 0.99 before Int rounds up unless the fractional part is at most 0.01, so 183.005
		' becomes 183.
		sampleSize = Int(sampleSize + 0.99)
	End Sub
	' Consolidate all setting values.
	Public Sub ReadNormalTestRow(ByRef sigmaType As Integer, ByRef finish As Integer, ByRef iter As Integer, ByRef row As Integer, ByRef old1 As Double, ByRef old2 As Double, ByRef meanR As Object, ByRef meanT As Double, ByRef sigma As Double, ByRef alpha As Double, ByRef beta As Double, ByRef n As Double, ByRef table(,) As Double, ByRef standardError As Double, ByRef power As Double, ByRef df As Double, ByRef critValue As Double, ByRef critLow As Double, ByRef critHigh As Double, ByRef testSide As Integer)
		' Loads one record for a normal test, with the means and sigma in fields 1 to 3, alpha and
		' beta in fields 4 and 5, and the sample size in field 6. It then sets the critical bounds
		' through ComputeTrialBounds.
		finish = 0
		iter = 0
		meanR = table(1, row)
		meanT = table(2, row)
		' sigmaType 0 multiplies the stored sigma by the square root of two, sigmaType 1
		' multiplies it by 2, and any other value uses it unchanged.
		Select Case sigmaType
			Case 0
				sigma = table(3, row) * AppGlobals.SqrtTwo
			Case 1
				sigma = table(3, row) * 2
			Case Else
				sigma = table(3, row)
		End Select
		alpha = table(4, row)
		beta = table(5, row)
		' Fix drops the fraction toward zero and sizes below 1 become 1, so the standard error
		' below never divides by zero.
		n = Fix(table(6, row))
		If (n < 1) Then
			n = 1
		End If
		standardError = sigma * System.Math.Sqrt(1 / n)
		power = 1 - beta
		Dim DCriticalTBetaLow As Double
		' The probability chosen by ComputeTrialBounds is received into a local and discarded;
		' only df and the critical values reach the caller.
		ComputeTrialBounds(alpha, DCriticalTBetaLow, n, df, critValue, critLow, critHigh, standardError, testSide)
		' Old1 and Old2 are reset after the bounds, to the same near-minimum value the Record
		' routines use.
		old1 = -1.7e+308
		old2 = -1.7e+308
	End Sub

	''' <summary>
	''' Loads one record for a mean equivalence search. The limits are normalized to a negative
	''' lower and a positive upper value, and written back into fields 4 and 5 so the table holds
	''' the values actually used.
	''' </summary>
	Public Sub ReadBioMeanRow(ByRef sigmaType As Integer, ByRef finish As Integer, ByRef iter As Integer, ByRef row As Integer, ByRef old1 As Double, ByRef old2 As Double, ByRef meanR As Double, ByRef meanT As Double, ByRef sigma As Double, ByRef thetaL As Double, ByRef thetaU As Double, ByRef n As Double, ByRef count As Double, ByRef alpha As Double, ByRef beta As Double, ByRef power As Double, ByRef betaTrial As Double, ByRef table(,) As Double, ByRef bioMean As SampleSizeTypes.PASSBioMeanType)
		finish = 0
		iter = 0
		meanR = table(1, row)
		meanT = table(2, row)
		' Unlike ReadNormalTestRow, sigmaType 0 keeps the stored value, and every other type
		' multiplies it by the square root of two.
		If (sigmaType = 0) Then
			sigma = table(3, row)
		Else
			sigma = table(3, row) * AppGlobals.SqrtTwo
		End If
		If (bioMean.LimitsEqual = 1) Then
			thetaU = System.Math.Abs(table(5, row))
			thetaL = -System.Math.Abs(thetaU)
		Else
			thetaU = System.Math.Abs(table(5, row))
			thetaL = -System.Math.Abs(table(4, row))
		End If
		table(4, row) = thetaL
		table(5, row) = thetaU
		n = table(6, row)
		If (n < 1) Then
			n = 1
		End If
		' With UseR nonzero, field 7 is a rate applied to n. Int floors toward negative infinity,
		' so the absolute value is n * rate rounded up: n 20 and rate 0.33 give Int(-6.6) = -7 and
		' a count of 7.
		If (bioMean.UseR = 0) Then
			count = table(7, row)
		Else
			count = System.Math.Abs(Int(-n * table(7, row)))
		End If
		If (count < 1) Then
			count = 1
		End If
		' Alpha and beta come from fields 8 and 9, the layout the Record routines write.
		alpha = table(8, row)
		beta = table(9, row)
		betaTrial = beta
		power = 1 - beta
		old1 = -1.7e+308
		old2 = -1.7e+308
	End Sub

	''' <summary>
	''' Chooses the quantile probability by testSide: 1 - alpha for 2, alpha for 1, and alpha / 2
	''' otherwise. It uses n - 2 degrees of freedom and scales the quantile by standardError into
	''' critical values.
	''' </summary>
	Public Sub ComputeTrialBounds(ByRef alpha As Double, ByRef probability As Double, ByRef n As Double, ByRef df As Double, ByRef critValue As Double, ByRef critLow As Double, ByRef critHigh As Double, ByRef standardError As Double, ByRef testSide As Integer)
		Select Case testSide
			Case 2
				probability = 1 - alpha
			Case 1
				probability = alpha
			Case Else
				probability = alpha / 2
		End Select
		df = n - 2
		Dim DCritval_z As Double = SpecialFunctions2.StudentTQuantile(probability, df)
		' The one-sided cases set only critValue and leave critLow and critHigh as they were. The
		' two-sided case sets only critLow and critHigh, swapped when needed so critLow is never
		' above critHigh.
		Select Case testSide
			Case 1
				critValue = DCritval_z * standardError
			Case 2
				critValue = DCritval_z * standardError
			Case Else
				critHigh = DCritval_z * standardError
				critLow = -DCritval_z * standardError
				If (critLow > critHigh) Then
					Call SpecialFunctions.SwapDoubleValues(critLow, critHigh)
				End If
		End Select
	End Sub
	''' <summary>
	''' Converts the critical values from ComputeTrialBounds into standardized points and reads
	''' power from InterpolateTabulated, with df = n - 2 and the noncentrality of the mean from
	''' delta. No clamping is applied.
	''' </summary>
	Public Sub ComputeTwoSidedPowerBounds(ByRef mean As Double, ByRef delta As Double, ByRef df As Double, ByRef n As Double, ByRef noncentrality As Double, ByRef sigma As Double, ByRef testValue As Double, ByRef critValue As Double, ByRef critLow As Double, ByRef critHigh As Double, ByRef standardError As Double, ByRef power As Double, ByRef beta As Double, ByRef valueLow As Double, ByRef valueHigh As Double, ByRef testSide As Integer)
		Dim Dmeanupper As Double = mean
		Dim DDeltaL As Double = delta
		' Here delta is nudged away from the mean by a tiny multiple of sigma, so the
		' noncentrality is not exactly zero.
		If (Dmeanupper - DDeltaL = 0) Then
			DDeltaL = Dmeanupper + 0.00000001 * sigma
		End If
		df = n - 2
		If (sigma > 0) Then
			' Standardizes with sqrt(1 / n), whereas the equiv routines above use sqrt(2 / n).
			noncentrality = (Dmeanupper - DDeltaL) / (sigma * System.Math.Sqrt(1 / n))
		Else
			noncentrality = (Dmeanupper - DDeltaL) / System.Math.Sqrt(n) * 100
		End If
		' testSide 2 reads the interpolated value as power and testSide 1 reads it as beta, the
		' reverse of the AltHypo mapping in ComputeAltHypothesisPower.
		Select Case testSide
			Case 2
				If (standardError > 0) Then
					testValue = (critValue - (Dmeanupper - DDeltaL)) / standardError + noncentrality
				Else
					testValue = (critValue - (Dmeanupper - DDeltaL)) * 1000 + noncentrality
				End If
				power = SpecialFunctions2.InterpolateTabulated(testValue, df, noncentrality)
				beta = 1 - power
			Case 1
				If (standardError > 0) Then
					testValue = (critValue - (Dmeanupper - DDeltaL)) / standardError + noncentrality
				Else
					testValue = (critValue - (Dmeanupper - DDeltaL)) * 1000 + noncentrality
				End If
				beta = SpecialFunctions2.InterpolateTabulated(testValue, df, noncentrality)
				power = 1 - beta
			Case Else
				If (standardError > 0) Then
					valueHigh = (critHigh - (Dmeanupper - DDeltaL)) / standardError + noncentrality
					valueLow = (critLow - (Dmeanupper - DDeltaL)) / standardError + noncentrality
				Else
					valueHigh = (critHigh - (Dmeanupper - DDeltaL)) * 1000 + noncentrality
					valueLow = (critLow - (Dmeanupper - DDeltaL)) * 1000 + noncentrality
				End If
				' The two points are ordered, so the difference of the interpolated values runs
				' from the lower point to the higher one.
				If (valueHigh < valueLow) Then
					Call SpecialFunctions.SwapDoubleValues(valueHigh, valueLow)
				End If
				Dim Dvalz1 As Double = SpecialFunctions2.InterpolateTabulated(valueLow, df, noncentrality)
				Dim Dvalz2 As Double = SpecialFunctions2.InterpolateTabulated(valueHigh, df, noncentrality)
				power = Dvalz2 - Dvalz1
				beta = 1 - power
		End Select
	End Sub

	''' <summary>
	''' Runs ComputeCriticalBounds, then ComputeTestPowers. For the exact test (WhichTest 0), a
	''' trial whose actual alpha exceeds the nominal alpha by more than AppGlobals.MaxValue is given
	''' zero power.
	''' </summary>
	Public Sub RunProportionAnalysis(ByRef prop As SampleSizeTypes.PASSProp1aType, ByRef settings As SampleSizeTypes.PassProp1Type)
		ComputeCriticalBounds(prop, settings)
		ComputeTestPowers(prop, settings)
		If (settings.WhichTest <> 0) Then
			Return
		End If
		If (prop.ActAlpha - prop.Alpha > AppGlobals.MaxValue) Then
			prop.BetaTrial = 1
			prop.PowerTrial = 0
		End If
	End Sub
	''' <summary>
	''' Loads record row into prop. P01 and P02 come from TransformEffectPair and P1 from
	''' TransformEffect. Critical bounds are computed at the end so prop is ready for
	''' ComputeTestPowers.
	''' </summary>
	Public Sub LoadProportionRow(ByRef row As Integer, ByRef table(,) As Double, ByRef prop As SampleSizeTypes.PASSProp1aType, ByRef settings As SampleSizeTypes.PassProp1Type)
		prop.Finish = 0
		prop.iter = 0
		Dim DNoGivenParm As Integer
		' MarginType 0 pairs field 1 with field 8 and stores field 1 as PB; any other MarginType
		' pairs field 6 with field 1 and stores field 6 as PB.
		If (settings.MarginType = 0) Then
			DNoGivenParm = 0
			Call ProportionMath2.TransformEffectPair(DNoGivenParm, settings.MarginType, table(1, row), table(8, row), prop.P01, prop.P02)
			prop.PB = table(1, row)
		Else
			DNoGivenParm = 0
			Call ProportionMath2.TransformEffectPair(DNoGivenParm, settings.MarginType, table(6, row), table(1, row), prop.P01, prop.P02)
			prop.PB = table(6, row)
		End If
		DNoGivenParm = 0
		' Field 6 is the baseline for P1 whatever the MarginType.
		ProportionMath2.TransformEffect(DNoGivenParm, settings.ParmType, table(6, row), table(2, row), prop.P1)
		' An N below 1 becomes 1; in this layout, fields 4 and 5 hold alpha and beta.
		prop.N = table(3, row)
		If (prop.N < 1) Then
			prop.N = 1
		End If
		prop.Alpha = table(4, row)
		prop.Beta = table(5, row)
		prop.Power = 1 - prop.Beta
		prop.Old1 = -1.7e+308
		prop.Old2 = -1.7e+308
		Call ComputeCriticalBounds(prop, settings)
	End Sub

	''' <summary>
	''' Derives the exact test's bounds R01 and R02 and its actual alpha, plus the critical z and t
	''' values shared by the approximate tests.
	''' </summary>
	Public Sub ComputeCriticalBounds(ByRef prop As SampleSizeTypes.PASSProp1aType, ByRef settings As SampleSizeTypes.PassProp1Type)
		Dim zv As Double
		Dim dCritZ As Double
		prop.ActAlpha = 0
		' If either null proportion is not positive, R01 and R02 keep their old values, ActAlpha
		' stays 0, and both critical values stay 0, so every ZCrit below becomes 0.
		If (prop.P01 > 0 And prop.P02 > 0) Then
			Dim dSign As Double = 1 - prop.Alpha
			Dim vPtemp As Double
			Dim vNtemp As Double
			Dim Dtmp1 As Double
			Dim Dtmp2 As Double
			' Dtmp2 keeps the quantile before the increment, and it is the count used for the tail
			' probability under P01.
			prop.R01 = CDbl(TailProbability.FindQuantile(dSign, prop.N, prop.P01, settings.PopN))
			Dtmp2 = prop.R01
			' R01 is one above the 1 - Alpha quantile under P01, capped at N. R02 is one below the
			' Alpha quantile under P02, floored at 0. For example, quantiles 6 and 14 give R01 7
			' and R02 13.
			prop.R01 = prop.R01 + 1
			If (prop.R01 > prop.N) Then
				prop.R01 = prop.N
			End If
			Dtmp1 = 1 - dSign
			prop.R02 = CDbl(TailProbability.FindQuantile(Dtmp1, prop.N, prop.P02, settings.PopN))
			prop.R02 = prop.R02 - 1
			If (prop.R02 < 0) Then
				prop.R02 = 0
			End If
			vPtemp = 1 - TailProbability.ComputeTailBound(Dtmp2, prop.N, prop.P01, settings.PopN)
			vNtemp = TailProbability.ComputeTailBound(prop.R02, prop.N, prop.P02, settings.PopN)
			' Actual alpha is the larger of the two tail values, and zero when the bounds cross.
			If (prop.R01 <= prop.R02) Then
				prop.ActAlpha = SpecialFunctions.Maximum(vPtemp, vNtemp)
			Else
				prop.ActAlpha = 0
			End If
			prop.T(0).ActAlpha = prop.ActAlpha
			dCritZ = System.Math.Abs(SpecialFunctions2.NormalQuantileIterative(dSign))
			' The t quantile uses N - 1 degrees of freedom, and at least 1.
			If (prop.N >= 2) Then
				zv = System.Math.Abs(SpecialFunctions2.StudentTQuantile(dSign, prop.N - 1))
			Else
				zv = System.Math.Abs(SpecialFunctions2.StudentTQuantile(dSign, 1))
			End If
		End If
		Dim i As Integer
		' Test 5 uses the t critical value, and every other test index uses the normal one.
		For i = 1 To prop.NumTests
			Select Case i
				Case 1, 2, 3, 4
					prop.T(i).ZCrit = dCritZ
					Exit Select
				Case 5
					prop.T(i).ZCrit = zv
					Exit Select
				Case Else
					prop.T(i).ZCrit = dCritZ
					Exit Select
			End Select
		Next i
	End Sub
	''' <summary>
	''' Computes the exact test's power from R01 and R02. It then optionally enumerates every count
	''' 0..N to get the power and actual alpha of each approximate test. Finally it copies the
	''' results of test WhichTest into prop.
	''' </summary>
	Public Sub ComputeTestPowers(ByRef prop As SampleSizeTypes.PASSProp1aType, ByRef settings As SampleSizeTypes.PassProp1Type)
		Dim i As Integer
		Dim j As Integer
		Dim DR01Low As Double
		Dim DCritl As Double
		Dim DCritu As Double
		Dim dz1l As Integer
		Dim dz1u As Integer
		Dim DNL As Integer
		Dim dProb As Double
		Dim DPowerL As Double
		Dim DPowerU As Double
		Dim dKstar As Double
		Dim lp1 As Double
		Dim lp1c As Double
		Dim lp01 As Double
		Dim lp01c As Double
		Dim lp02 As Double
		Dim lp02c As Double
		Dim LOGF() As Double

		' Power is ComputeTailBound at R02 minus ComputeTailBound at R01 - 1 under P1; with R01 7
		' and R02 13, this is the bound at 13 less the bound at 6.
		DR01Low = prop.R01 - 1
		If (DR01Low < 0) Then
			DR01Low = 0
		End If

		' An empty region (R01 - 1 above R02) gives zero power, and a negative difference stores
		' the near-minimum value in both fields instead of a probability.
		If (DR01Low > prop.R02) Then
			prop.PowerTrial = 0
			prop.BetaTrial = 1
		Else
			DCritl = TailProbability.ComputeTailBound(DR01Low, prop.N, prop.P1, settings.PopN)
			DCritu = TailProbability.ComputeTailBound(prop.R02, prop.N, prop.P1, settings.PopN)
			prop.PowerTrial = DCritu - DCritl
			If (prop.PowerTrial < 0) Then
				prop.PowerTrial = -1.7e+308
				prop.BetaTrial = -1.7e+308
			Else
				prop.BetaTrial = 1 - prop.PowerTrial
			End If
		End If

		' Slot 0 holds the exact test, so WhichTest 0 selects it below even when the enumeration
		' is skipped.
		prop.T(0).Beta = prop.BetaTrial
		prop.T(0).Power = prop.PowerTrial

		' CInt rounds N to the nearest integer, with ties to even, so a fractional N is enumerated
		' at its rounded size.
		DNL = CInt(prop.N)

		If (settings.ComputeAllTests <> 0 Or settings.WhichTest <> 0) Then
			lp1 = System.Math.Log(prop.P1)
			lp01 = System.Math.Log(prop.P01)
			lp02 = System.Math.Log(prop.P02)
			lp1c = System.Math.Log(1 - prop.P1)
			lp01c = System.Math.Log(1 - prop.P01)
			lp02c = System.Math.Log(1 - prop.P02)

			Dim ldTerm0 As Double = lp1 - lp1c
			Dim ldTerm1 As Double = lp01 - lp01c
			Dim ldTerm2 As Double = lp02 - lp02c
			' The running log probabilities start at N * log(1 - p), the log probability of zero
			' successes under P1, P01 and P02.
			Dim dTerm1Start As Double = lp1c * DNL
			Dim dTerm2Start As Double = lp01c * DNL
			Dim dTerm3Start As Double = lp02c * DNL

			For i = 1 To prop.NumTests
				prop.T(i).Power = 0
				prop.T(i).Beta = 0
				prop.T(i).ActAlpha = 0
				prop.T(i).ActAlphaL = 0
				prop.T(i).ActAlphaU = 0
			Next i

			' LOGF(j) holds log j for 1..N; index 0 is unused.
			ReDim LOGF(DNL)
			For j = 1 To DNL
				LOGF(j) = System.Math.Log(j)
			Next j

			' Each step adds log(p / (1 - p)) + log((N - j + 1) / j), the binomial ratio from j -
			' 1 to j. With N 3 and p 0.5, j 0 gives 0.125 and j 1 gives 0.125 * 1 * 3 = 0.375.
			For j = 0 To DNL
				If (j > 0) Then
					dKstar = LOGF(DNL - j + 1) - LOGF(j)
					dTerm1Start = dTerm1Start + ldTerm0 + dKstar
					dTerm2Start = dTerm2Start + ldTerm1 + dKstar
					dTerm3Start = dTerm3Start + ldTerm2 + dKstar
				End If
				dProb = System.Math.Exp(dTerm1Start)
				DPowerL = System.Math.Exp(dTerm2Start)
				DPowerU = System.Math.Exp(dTerm3Start)
				' The statistics for count j are computed once against P01 and once against P02,
				' for tests 1 to 5.
				Call ProportionMath2.ComputeTestStatistics(j, prop.P01, prop.N, prop.T(1).ZCalcL, prop.T(2).ZCalcL, prop.T(3).ZCalcL, prop.T(4).ZCalcL, prop.T(5).ZCalcL)
				Call ProportionMath2.ComputeTestStatistics(j, prop.P02, prop.N, prop.T(1).ZCalcU, prop.T(2).ZCalcU, prop.T(3).ZCalcU, prop.T(4).ZCalcU, prop.T(5).ZCalcU)

				For i = 1 To prop.NumTests
					dz1l = 0
					dz1u = 0
					' A count rejecting the lower null adds its P01 probability to ActAlphaL, and
					' one rejecting the upper null adds its P02 probability to ActAlphaU. Only
					' counts rejecting both add their P1 probability to power.
					If (prop.T(i).ZCalcL >= prop.T(i).ZCrit) Then
						dz1l = 1
						prop.T(i).ActAlphaL = prop.T(i).ActAlphaL + DPowerL
					End If

					If (prop.T(i).ZCalcU <= -prop.T(i).ZCrit) Then
						dz1u = 1
						prop.T(i).ActAlphaU = prop.T(i).ActAlphaU + DPowerU
					End If

					If (dz1l = 1 And dz1u = 1) Then
						prop.T(i).Power = prop.T(i).Power + dProb
					End If
				Next i
			Next j

			For i = 1 To prop.NumTests
				If (prop.T(i).Beta > 1) Then
					prop.T(i).Beta = 1
				End If
				' Beta is the complement of the accumulated power, and actual alpha is the larger
				' of the two one-sided sizes.
				prop.T(i).Beta = 1 - prop.T(i).Power
				prop.T(i).ActAlpha = SpecialFunctions.Maximum(prop.T(i).ActAlphaL, prop.T(i).ActAlphaU)
			Next i
		End If

		' WhichTest indexes T directly, so it must lie in 0..NumTests.
		prop.BetaTrial = prop.T(settings.WhichTest).Beta
		prop.PowerTrial = prop.T(settings.WhichTest).Power
		prop.ActAlpha = prop.T(settings.WhichTest).ActAlpha
	End Sub
End Module
End Namespace
