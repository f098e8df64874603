' Computes the power of a one-sided comparison of two Poisson rates, and searches for the group
' sizes or the alternative rate ratio that reach a target power. ComputePower is the core routine:
' it reads rates, exposures and alpha from a Poisson2Structure and writes back only Power and
' Beta. The three search routines take the incoming Power as their target. They probe deep copies
' of the structure, first with an expanding bound and then by bisection, and finally store the
' value found and recompute the achieved power on the caller's structure. LoadParameters fills the
' structure from one column of a value grid, and the Power = 1 - Beta it sets is the target the
' searches aim at. A failed search flags its result fields with AppGlobals.MinDoubleLimit.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Namespace Charting
Module PoissonPowerCalculator
	
	''' <summary>
	''' Finds the smallest first-group size whose computed power reaches the target in
	''' poisson.Power. n2Factor is either the fixed second-group size (UseR 0) or the ratio N2/N1
	''' (UseR 1). For example, with UseR 1 and n2Factor 0.5, a trial N1 of 200 is paired with N2 =
	''' 100.
	''' </summary>
	Public Sub SearchSampleSizeN1(ByVal n2Factor As Double, ByRef poisson As PassStructures.Poisson2Structure)
		
		Dim iteration As Integer
		Dim upper As Double
		Dim lower As Double
		Dim difference As Double
		Dim bisection As Integer
		Dim found As Integer
		Dim trial As PassStructures.Poisson2Structure
		' The bracket starts at (1E-20, 1000]; the tiny lower bound keeps the lower end positive.
		lower = 1.0E-20
		upper = 1000
        With poisson
            ' Trials run on a deep copy so that poisson.Power keeps the target value during the
            ' whole search, since ComputePower overwrites Power on whatever it is given.
            trial = AppHelpers.DeepClone(poisson)
            found = 0
            ' In the expanding phase the upper bound grows tenfold per step (1000, 10000, ...)
            ' until its power reaches the target. Each value that falls short becomes the new
            ' lower bound.
            For iteration = 1 To 1000
                trial.N1 = upper
                Select Case trial.UseR
                    Case 0
                        trial.N2 = n2Factor
                    Case 1
                        trial.N2 = trial.N1 * n2Factor
                End Select
                Call ComputePower(trial)
                If trial.Power >= poisson.Power Then
                    upper = trial.N1
                    found = 1
                    Exit For
                Else
                    upper = upper * 10
                    lower = trial.N1
                End If
            Next iteration
            If found = 1 Then
                Dim powerUpper As Double
                Dim powerLower As Double
                ' These starting values give a gap of 20, so the bisection cannot stop before it
                ' has seen at least one trial on each side of the target.
                powerUpper = 10
                powerLower = -10
                ' Each step halves the bracket and keeps upper on the side that meets the target.
                ' The loop ends after 50 halvings, or once the powers at the two ends differ by
                ' less than 1E-8.
                For bisection = 1 To 50
                    trial.N1 = (lower + upper) / 2
                    Select Case trial.UseR
                        Case 0
                            trial.N2 = n2Factor
                        Case 1
                            trial.N2 = trial.N1 * n2Factor
                    End Select
                    Call ComputePower(trial)
                    If trial.Power >= poisson.Power Then
                        upper = trial.N1
                        powerUpper = trial.Power
                    Else
                        lower = trial.N1
                        powerLower = trial.Power
                    End If
                    difference = powerUpper - powerLower
                    If difference < 0.00000001 Then Exit For
                Next bisection
                ' The upper end is returned because it is a tested value that met the target, so
                ' the reported size does not fall short. Recomputing on poisson then replaces the
                ' target power with the achieved one.
                poisson.N1 = upper
                Select Case poisson.UseR
                    Case 0
                        poisson.N2 = n2Factor
                    Case 1
                        poisson.N2 = poisson.N1 * n2Factor
                End Select
                Call ComputePower(poisson)
            Else
                ' No size up to the expansion limit reached the target, so the outputs are flagged
                ' with the MinDoubleLimit sentinel.
                .N1 = AppGlobals.MinDoubleLimit
                .Alpha = AppGlobals.MinDoubleLimit
                .Power = AppGlobals.MinDoubleLimit
                .Beta = AppGlobals.MinDoubleLimit
            End If
            
            ' Beta stays at the sentinel when the search failed; otherwise it is the complement of
            ' the achieved power.
            If .Power = AppGlobals.MinDoubleLimit Then
                .Beta = AppGlobals.MinDoubleLimit
            Else
                .Beta = 1 - .Power
            End If
        End With
		
	End Sub
	
	''' <summary>
	''' Uses the same expand-then-bisect search as SearchSampleSizeN1, but over the second-group
	''' size, with N1 held at its current value.
	''' </summary>
	Public Sub SearchSampleSizeN2(ByRef poisson As PassStructures.Poisson2Structure)
		
		Dim iteration As Integer
		Dim upper As Double
		Dim lower As Double
		Dim difference As Double
		Dim bisection As Integer
		Dim found As Integer
        With poisson
            ' UseR is forced to 0 before the copy is made, so N2 varies on its own instead of
            ' being tied to N1 by a ratio. The change also stays in the caller's structure.
            poisson.UseR = 0
            lower = 1.0E-20
            upper = 1000
            Dim trial As PassStructures.Poisson2Structure
            trial = AppHelpers.DeepClone(poisson)
            found = 0
            For iteration = 1 To 1000
                trial.N2 = upper
                Call ComputePower(trial)
                If trial.Power >= poisson.Power Then
                    upper = trial.N2
                    found = 1
                    Exit For
                Else
                    upper = upper * 10
                    lower = trial.N2
                End If
            Next iteration
            If found = 1 Then
                Dim powerLower As Double
                Dim powerUpper As Double
                powerUpper = 10
                powerLower = -10
                For bisection = 1 To 50
                    trial.N2 = (lower + upper) / 2
                    Call ComputePower(trial)
                    If trial.Power >= poisson.Power Then
                        upper = trial.N2
                        powerUpper = trial.Power
                    Else
                        lower = trial.N2
                        powerLower = trial.Power
                    End If
                    difference = powerUpper - powerLower
                    If difference < 0.00000001 Then Exit For
                Next bisection
                ' The upper end is kept because it is the smallest tested N2 known to meet the
                ' target. Recomputing on poisson replaces the target power with the achieved one.
                poisson.N2 = upper
                Call ComputePower(poisson)
            Else
                ' The search failed, so the outputs get the same sentinel used by the other
                ' searches.
                .N2 = AppGlobals.MinDoubleLimit
                .Alpha = AppGlobals.MinDoubleLimit
                .Power = AppGlobals.MinDoubleLimit
                .Beta = AppGlobals.MinDoubleLimit
            End If
            
            If .Power = AppGlobals.MinDoubleLimit Then
                .Beta = AppGlobals.MinDoubleLimit
            Else
                .Beta = 1 - .Power
            End If
        End With
		
	End Sub
	
	''' <summary>
	''' Computes the normal-approximation power of a one-sided test comparing the alternative ratio
	''' RhoA with the null ratio Rho0, with the statistic chosen by TestType. All conversions happen
	''' on a deep copy, so the caller's Rho0, RhoA, AltHypo and ResponseType are left as they were.
	''' </summary>
	Public Sub ComputePower(ByRef poisson As PassStructures.Poisson2Structure)
		
		Dim ratio As Double
		Dim count1 As Double
		Dim shift As Double
		Dim spread As Double
		Dim altSpread As Double
		Dim zAlpha As Double
		Dim zScore As Double
		Dim scaledRho0 As Double
		Dim rhoRatio As Double
		Dim logRatio As Double
		Dim exposure1 As Double
		Dim exposure2 As Double
		Dim adjustedCount As Double
		Dim rho0Adjusted As Double
		Dim rhoAAdjusted As Double
		Dim scaleRatio As Double
		Dim work As PassStructures.Poisson2Structure
		work = AppHelpers.DeepClone(poisson)
        With work
            ' With ResponseType 1 the hypotheses are given as rate differences and are turned into
            ' ratios relative to Lambda1; for example, Lambda1 = 2 and Delta0 = 0.5 give Rho0 =
            ' 1.25. ResponseType is reset so that the recursive call does not convert a second
            ' time.
            If poisson.ResponseType = 1 Then
                .ResponseType = 0
                .Rho0 = 1 + .Delta0 / .Lambda1
                .RhoA = 1 + .DeltaA / .Lambda1
            End If
            
            ' AltHypo 2 is evaluated directly, and AltHypo 1 is mapped onto it by inverting both
            ' ratios. Any other value leaves Power and Beta as they came in.
            Select Case .AltHypo
                Case 2
                    Select Case .TestType
                        Case 0
                            ' ratio is the exposure ratio T1*N1 / (T2*N2), and count1 is the
                            ' expected count in group one. With T1 = T2 = 1, N1 = 100, N2 = 50 and
                            ' Lambda1 = 0.5, these come to 2 and 50.
                            ratio = (.T1 * .N1) / (.T2 * .N2)
                            count1 = .Lambda1 * .T1 * .N1
                            shift = (.RhoA - .Rho0) * count1 / ratio
                            ' Abs keeps the square root defined. Power is then 1 -
                            ' Phi((z_alpha*spread - shift)/spread), the probability that the
                            ' standardized statistic exceeds the upper critical value.
                            spread = ((ratio * .RhoA + .Rho0 * .Rho0) * count1) / (ratio * ratio)
                            spread = System.Math.Sqrt(System.Math.Abs(spread))
                            zAlpha = SpecialFunctions2.NormalQuantileHalley(1 - .Alpha)
                            zScore = (zAlpha * spread - shift) / spread
                            .Power = 1 - SpecialFunctions2.NormalCdf(zScore)
                            .Beta = 1 - .Power
                        Case 1
                            ratio = (.T1 * .N1) / (.T2 * .N2)
                            count1 = .Lambda1 * .T1 * .N1
                            scaledRho0 = .Rho0 / ratio
                            ' Two spreads are used here: the critical value is scaled by spread,
                            ' and the result is standardized by altSpread.
                            rhoRatio = .Rho0 / .RhoA
                            shift = System.Math.Sqrt(scaledRho0 * count1) * (1 - rhoRatio)
                            spread = System.Math.Sqrt(rhoRatio * rhoRatio + rhoRatio * scaledRho0)
                            altSpread = System.Math.Sqrt(rhoRatio * (1 + rhoRatio * scaledRho0))
                            zAlpha = SpecialFunctions2.NormalQuantileHalley(1 - .Alpha)
                            zScore = (zAlpha * spread - shift) / altSpread
                            .Power = 1 - SpecialFunctions2.NormalCdf(zScore)
                            .Beta = 1 - .Power
                        Case 2
                            ratio = (.T1 * .N1) / (.T2 * .N2)
                            count1 = .Lambda1 * .T1 * .N1
                            ' Cases 2 and 3 work on the log of RhoA/Rho0. A non-positive ratio has
                            ' no logarithm, so -99 is used instead, which makes zScore large and
                            ' pushes the power toward zero.
                            logRatio = .RhoA / .Rho0
                            If logRatio > 0 Then
                                logRatio = System.Math.Log(logRatio)
                            Else
                                logRatio = -99
                            End If
                            spread = (ratio + .RhoA) / (.RhoA * count1)
                            spread = System.Math.Sqrt(System.Math.Abs(spread))
                            zAlpha = SpecialFunctions2.NormalQuantileHalley(1 - .Alpha)
                            zScore = (zAlpha * spread - logRatio) / spread
                            .Power = 1 - SpecialFunctions2.NormalCdf(zScore)
                            .Beta = 1 - .Power
                        Case 3
                            ratio = (.T1 * .N1) / (.T2 * .N2)
                            count1 = .Lambda1 * .T1 * .N1
                            logRatio = .RhoA / .Rho0
                            If logRatio > 0 Then
                                logRatio = System.Math.Log(logRatio)
                            Else
                                logRatio = -99
                            End If
                            ' Case 3 differs from case 2 only in the term under the square root.
                            spread = (2 + ratio / .Rho0 + .Rho0 / ratio) / ((1 + .RhoA / ratio) * count1)
                            spread = System.Math.Sqrt(System.Math.Abs(spread))
                            zAlpha = SpecialFunctions2.NormalQuantileHalley(1 - .Alpha)
                            zScore = (zAlpha * spread - logRatio) / spread
                            .Power = 1 - SpecialFunctions2.NormalCdf(zScore)
                            .Beta = 1 - .Power
                        Case 4
                            exposure1 = .T1 * .N1
                            exposure2 = .T2 * .N2
                            ' Case 4 adds 0.375 to the expected group-one count and works with
                            ' square roots of the ratios. Its z is already oriented toward
                            ' rejection, so power is Phi(z) rather than 1 - Phi(z).
                            adjustedCount = (.Lambda1 * exposure1 + 0.375)
                            ratio = (exposure1 / exposure2)
                            ' This branch reads the caller's ResponseType, because
                            ' work.ResponseType was already reset above. The difference-based
                            ' values give the same ratios as the conversion at the top.
                            Select Case poisson.ResponseType
                                Case 1
                                    rho0Adjusted = 1 + .Delta0 / .Lambda1
                                    rhoAAdjusted = 1 + .DeltaA / .Lambda1
                                    scaledRho0 = rho0Adjusted / ratio
                                    rhoRatio = rho0Adjusted / rhoAAdjusted
                                Case 0
                                    scaledRho0 = .Rho0 / ratio
                                    rhoRatio = .Rho0 / .RhoA
                            End Select
                            scaleRatio = rhoRatio / scaledRho0
                            ' Abs gives the same shift whichever side of 1 rhoRatio lies on.
                            shift = 2 * System.Math.Abs(1 - System.Math.Sqrt(rhoRatio))
                            spread = System.Math.Sqrt(System.Math.Abs(scaleRatio + rhoRatio))
                            altSpread = System.Math.Sqrt(System.Math.Abs(1 + scaleRatio))
                            zAlpha = SpecialFunctions2.NormalQuantileHalley(1 - .Alpha)
                            zScore = (shift * System.Math.Sqrt(adjustedCount) - zAlpha * spread) / altSpread
                            .Power = SpecialFunctions2.NormalCdf(zScore)
                            .Beta = 1 - .Power
                    End Select
                Case 1
                    ' The lower-tail alternative is put into upper-tail form by using 1/Rho0 and
                    ' 1/RhoA. The recursive call receives work, which is already in ratio form,
                    ' and writes its power back into work.
                    .AltHypo = 2
                    .Rho0 = 1 / .Rho0
                    .RhoA = 1 / .RhoA
                    Call ComputePower(work)
            End Select
            ' Only Power and Beta are copied back to the caller.
            poisson.Power = .Power
            poisson.Beta = .Beta
        End With
		
	End Sub
	
	''' <summary>
	''' Finds the alternative ratio RhoA, and the matching DeltaA, that gives the target power in
	''' poisson.Power. It searches above Rho0 for AltHypo 2 and below Rho0 for AltHypo 1.
	''' </summary>
	Public Sub SearchEffectSize(ByRef poisson As PassStructures.Poisson2Structure)
		
		Dim iteration As Integer
		Dim lower As Double
		Dim upper As Double
		Dim difference As Double
		Dim bisection As Integer
		Dim found As Integer
		Dim trial As PassStructures.Poisson2Structure
        With poisson
            ' Unlike in ComputePower, this conversion is written into the caller's structure, so
            ' the derived Rho0 is still set on return.
            If poisson.ResponseType = 1 Then
                poisson.Rho0 = 1 + poisson.Delta0 / poisson.Lambda1
            End If
            
            Select Case poisson.AltHypo
                Case 2
                    ' The bracket starts just above Rho0, with the upper end at ten times Rho0,
                    ' and then expands tenfold like the sample-size searches.
                    lower = poisson.Rho0 * 1.0000001
                    upper = poisson.Rho0 * 10
                    With poisson
                        trial = AppHelpers.DeepClone(poisson)
                        ' ResponseType 0 makes ComputePower use the trial RhoA directly instead of
                        ' rebuilding it from DeltaA.
                        trial.ResponseType = 0
                        found = 0
                        For iteration = 1 To 1000
                            trial.RhoA = upper
                            Call ComputePower(trial)
                            If trial.Power >= poisson.Power Then
                                upper = trial.RhoA
                                found = 1
                                Exit For
                            Else
                                upper = upper * 10
                                lower = trial.RhoA
                            End If
                        Next iteration
                        If found = 1 Then
                            Dim powerUpper As Double
                            Dim powerLower As Double
                            powerUpper = 10
                            powerLower = -10
                            For bisection = 1 To 50
                                trial.RhoA = (lower + upper) / 2
                                Call ComputePower(trial)
                                If trial.Power >= poisson.Power Then
                                    upper = trial.RhoA
                                    powerUpper = trial.Power
                                Else
                                    lower = trial.RhoA
                                    powerLower = trial.Power
                                End If
                                difference = powerUpper - powerLower
                                If difference < 0.00000001 Then Exit For
                            Next bisection
                            ' The final RhoA is the upper end, the smallest tested ratio known to
                            ' meet the target. DeltaA is derived back from it as Lambda1*(RhoA -
                            ' 1); for example, Lambda1 = 2 and RhoA = 1.5 give DeltaA = 1.
                            trial.RhoA = upper
                            Call ComputePower(trial)
                            poisson.Power = trial.Power
                            poisson.Lambda2 = trial.Lambda2
                            poisson.RhoA = trial.RhoA
                            poisson.DeltaA = poisson.RhoA * poisson.Lambda1 - poisson.Lambda1
                        Else
                            ' No ratio within the expansion limit reached the target, so every
                            ' output field is flagged with the sentinel.
                            poisson.Alpha = AppGlobals.MinDoubleLimit
                            poisson.Power = AppGlobals.MinDoubleLimit
                            poisson.Beta = AppGlobals.MinDoubleLimit
                            poisson.RhoA = AppGlobals.MinDoubleLimit
                            poisson.DeltaA = AppGlobals.MinDoubleLimit
                            poisson.Lambda2 = AppGlobals.MinDoubleLimit
                        End If
                        
                    End With
                ' For the lower-tail alternative, RhoA lies in (1E-20, Rho0). The ratio farthest
                ' from Rho0 is tested first, and if even that does not exceed the target, no
                ' bisection is attempted.
                Case 1
                    Dim lowerRho As Double
                    lowerRho = 1.0E-20
                    Dim upperRho As Double
                    upperRho = poisson.Rho0 * 0.999999999
                    Dim lowerTrial As PassStructures.Poisson2Structure
                    lowerTrial = AppHelpers.DeepClone(poisson)
                    With lowerTrial
                        .RhoA = lowerRho
                        .ResponseType = 0
                        Call ComputePower(lowerTrial)
                        If .Power > poisson.Power Then
                            Dim powerHigh As Double
                            Dim powerLow As Double
                            Dim powerGap As Double
                            Dim [step] As Integer
                            powerLow = -10
                            powerHigh = 10
                            For [step] = 1 To 50
                                ' Here lowerRho is the side that meets the target, so the
                                ' bisection moves it up toward Rho0. The result is the ratio
                                ' closest to Rho0 that still reaches the target power.
                                .RhoA = (lowerRho + upperRho) / 2
                                Call ComputePower(lowerTrial)
                                If .Power >= poisson.Power Then
                                    lowerRho = .RhoA
                                    powerHigh = .Power
                                Else
                                    upperRho = .RhoA
                                    powerLow = .Power
                                End If
                                powerGap = powerHigh - powerLow
                                If powerGap < 0.00000001 Then Exit For
                            Next [step]
                            .RhoA = lowerRho
                            Call ComputePower(lowerTrial)
                            poisson.Power = lowerTrial.Power
                            poisson.Lambda2 = lowerTrial.Lambda2
                            poisson.RhoA = lowerTrial.RhoA
                            poisson.DeltaA = poisson.RhoA * poisson.Lambda1 - poisson.Lambda1
                        Else
                            poisson.Alpha = AppGlobals.MinDoubleLimit
                            poisson.Power = AppGlobals.MinDoubleLimit
                            poisson.Beta = AppGlobals.MinDoubleLimit
                            poisson.RhoA = AppGlobals.MinDoubleLimit
                            poisson.DeltaA = AppGlobals.MinDoubleLimit
                            poisson.Lambda2 = AppGlobals.MinDoubleLimit
                        End If
                        
                    End With
            End Select
            ' An AltHypo other than 1 or 2 skips the search and leaves Power as supplied. Beta is
            ' then its complement unless the sentinel was set.
            If poisson.Power = AppGlobals.MinDoubleLimit Then
                poisson.Beta = AppGlobals.MinDoubleLimit
            Else
                poisson.Beta = 1 - poisson.Power
            End If
        End With
		
	End Sub
	
	''' <summary>
	''' Fills the structure from one column of values. Rows 1 to 9 hold N1, N2 or its ratio to N1,
	''' Lambda1, the null and alternative effects, Alpha, T1, T2 and Beta. UseR and ResponseType
	''' must already be set, because they decide how rows 2, 4 and 5 are read.
	''' </summary>
	Public Sub LoadParameters(ByRef column As Integer, ByRef poisson As PassStructures.Poisson2Structure, ByRef values As Double(,))
        With poisson
            .N1 = values(1, column)
            Select Case .UseR
                Case 0
                    .N2 = values(2, column)
                Case 1
                    .N2 = .N1 * values(2, column)
            End Select
            .Lambda1 = values(3, column)
            Select Case .ResponseType
                Case 1
                    .Delta0 = values(4, column)
                    .DeltaA = values(5, column)
                    ' Lambda2 is derived from the alternative: Lambda1 + DeltaA here, and
                    ' RhoA*Lambda1 below. For example, Lambda1 = 2 with RhoA = 1.5 gives Lambda2 =
                    ' 3.
                    .Lambda2 = .DeltaA + .Lambda1
                Case 0
                    .Rho0 = values(4, column)
                    .RhoA = values(5, column)
                    .Lambda2 = .RhoA * .Lambda1
            End Select
            .Alpha = values(6, column)
            .T1 = values(7, column)
            .T2 = values(8, column)
            .Beta = values(9, column)
            ' Power is derived from Beta so that the search routines have their target.
            .Power = 1 - .Beta
        End With
		
	End Sub
End Module
End Namespace
