' Computes trial power and beta for a family of two-proportion tests and fills the parameter
' records those calculations read. The three Compute*Trials routines use normal approximations for
' two-bound, one-sided or two-sided hypotheses, or enumerate every outcome table exactly. The
' Fill* routines load one column Nx of the Mean matrix into pP2 and reset the pPC.T entries before
' the power routines run. pP2 and pPC are shared by reference throughout: each pPC.T(k) entry
' carries Active, PowerTrial, BetaTrial, ActAlpha, ZCrit and ZCalc, and AppGlobals.MinDoubleLimit
' marks a value as not applicable. Each power routine ends by copying the entry at pPC.WhichTest
' back into pP2.PowerTrial and pP2.BetaTrial.
Imports System.Math

Namespace Charting
Module PowerCalculations

    ''' <summary>
    ''' Computes power between an upper bound (P1H0U) and a lower bound (P1H0L) for each active
    ''' entry. Power is the normal probability between the lower-bound and upper-bound Z values,
    ''' clipped to [0, 1]. pForm is accepted but not used here.
    ''' </summary>
    Public Sub ComputeAltHypoTrialPowers(ByRef pP2 As P2Type, ByRef pPC As PassP2Type, ByRef pForm As PASS_2010.PanelFrm)

        Dim LowerP1 As Double
        Dim UpperP1 As Double
        Dim LowerP2 As Double
        Dim UpperP2 As Double
        Dim SeNullL As Double
        Dim SeNullU As Double
        Dim SeAltL As Double
        Dim SeAltU As Double
        Dim DiffL As Double
        Dim DiffU As Double
        Dim Beta As Double
        ' Sample sizes come from M1 and M2, not N1 and N2. ComputeStandardError receives them as
        ' divisors, so zero or negative sizes drop that group's variance term.
        Dim Nr As Double = pP2.M1
        Dim Ns As Double = pP2.M2
        Dim Pooled As Double
        Dim Power As Double
        Dim ZAlphaL As Double
        Dim ZAlphaU As Double
        Dim ZU As Double
        Dim ZL As Double

        ' ZAlphaU and ZAlphaL are forced to opposite signs with equal magnitude handling, so the
        ' upper bound subtracts critical distance and the lower bound adds it in the Z formulas
        ' below.
        ZAlphaU = SpecialFunctions2.NormalQuantileIterative(1.0# - pP2.Alpha)
        ZAlphaL = SpecialFunctions2.NormalQuantileIterative(pP2.Alpha)
        ZAlphaU = Abs(ZAlphaU)
        ZAlphaL = -Abs(ZAlphaL)

        ' Entries with Active false are skipped and keep whatever values they already had. The
        ' loop bound is inclusive, so pPC.T must have at least NumTests + 1 elements.
        For i As Integer = 0 To pPC.NumTests
            If pPC.T(i).Active Then
                Select Case i
                    Case 0
                        ' Entry 0 uses a size-weighted pooled proportion for the null standard
                        ' error. For example, Nr = 100 and Ns = 50 with P1H1 = 0.4 and P2 = 0.3
                        ' gives Pooled = (15 + 40) / 150 = 0.3667.
                        Pooled = (Ns * pP2.P2 + Nr * pP2.P1H1.Value) / (Nr + Ns)
                        SeNullU = ComputeStandardError(Pooled, Pooled, Nr, Ns, -1)
                        SeNullL = SeNullU
                        SeAltU = ComputeStandardError(pP2.P1H1.Value, pP2.P2, Nr, Ns, -1)
                        SeAltL = SeAltU
                        ' Each bound's distance is the alternative difference minus that bound's
                        ' margin difference. Upper and lower therefore differ only through the two
                        ' margins.
                        DiffU = pP2.P1H1.Value - pP2.P2 - pP2.P1H0U.Difference
                        DiffL = pP2.P1H1.Value - pP2.P2 - pP2.P1H0L.Difference

                    ' Entry 1 uses the unpooled alternative standard error for both null and
                    ' alternative, so SeNull equals SeAlt.
                    Case 1
                        SeNullU = ComputeStandardError(pP2.P1H1.Value, pP2.P2, Nr, Ns, -1)
                        SeNullL = SeNullU
                        SeAltU = ComputeStandardError(pP2.P1H1.Value, pP2.P2, Nr, Ns, -1)
                        SeAltL = SeAltU
                        DiffU = pP2.P1H1.Value - pP2.P2 - pP2.P1H0U.Difference
                        DiffL = pP2.P1H1.Value - pP2.P2 - pP2.P1H0L.Difference

                    ' Entries 2 and above get their null standard error from proportions solved
                    ' under each margin by SolveCorrectionRoots. Method 0 handles a difference
                    ' margin and method 1 a ratio margin.
                    Case Else
                        Select Case pPC.ParmType
                            Case 0, 1
                                SolveCorrectionRoots(0, Nr, Ns, pP2.P1H1.Value, pP2.P2, pP2.P1H0U.Difference, UpperP1, UpperP2)
                                SolveCorrectionRoots(0, Nr, Ns, pP2.P1H1.Value, pP2.P2, pP2.P1H0L.Difference, LowerP1, LowerP2)
                                SeNullU = ComputeStandardError(UpperP1, UpperP2, Nr, Ns, -1)
                                SeNullL = ComputeStandardError(LowerP1, LowerP2, Nr, Ns, -1)
                                SeAltU = ComputeStandardError(pP2.P1H1.Value, pP2.P2, Nr, Ns, -1)
                                SeAltL = SeAltU
                                DiffU = pP2.P1H1.Value - pP2.P2 - pP2.P1H0U.Difference
                                DiffL = pP2.P1H1.Value - pP2.P2 - pP2.P1H0L.Difference

                            Case 2
                                ' For ratio margins, the Ratio argument to ComputeStandardError
                                ' scales the second group's variance by the margin squared. Upper
                                ' and lower bounds therefore get separate alternative standard
                                ' errors.
                                SolveCorrectionRoots(1, Nr, Ns, pP2.P1H1.Value, pP2.P2, pP2.P1H0U.Ratio, UpperP1, UpperP2)
                                SolveCorrectionRoots(1, Nr, Ns, pP2.P1H1.Value, pP2.P2, pP2.P1H0L.Ratio, LowerP1, LowerP2)
                                SeNullU = ComputeStandardError(UpperP1, UpperP2, Nr, Ns, pP2.P1H0U.Ratio)
                                SeNullL = ComputeStandardError(LowerP1, LowerP2, Nr, Ns, pP2.P1H0L.Ratio)
                                SeAltU = ComputeStandardError(pP2.P1H1.Value, pP2.P2, Nr, Ns, pP2.P1H0U.Ratio)
                                SeAltL = ComputeStandardError(pP2.P1H1.Value, pP2.P2, Nr, Ns, pP2.P1H0L.Ratio)
                                ' The ratio distance is P1H1 − Ratio·P2, so it reaches zero
                                ' exactly when P1H1 / P2 equals the margin.
                                DiffU = pP2.P1H1.Value - pP2.P2 * pP2.P1H0U.Ratio
                                DiffL = pP2.P1H1.Value - pP2.P2 * pP2.P1H0L.Ratio
                        End Select
                End Select

                ' Worked example: suppose both differences are 0 at the centre, with margins ±0.2,
                ' so DiffU = −0.2 and DiffL = 0.2. With all SEs 0.1 and a quantile magnitude of
                ' 1.645, ZU = −0.355 and ZL = 0.355. Power is then about 0.639 − 0.361 = 0.277.
                ZU = (DiffU + ZAlphaU * SeNullU) / SeAltU
                ZL = (DiffL + ZAlphaL * SeNullL) / SeAltL
                Power = SpecialFunctions2.NormalCdf(ZL) - SpecialFunctions2.NormalCdf(ZU)
                ' When the two bounds are too close for the standard errors, ZL can fall below ZU
                ' and the difference goes negative. Clipping keeps Power and Beta in [0, 1].
                If Power < 0 Then Power = 0
                If Power > 1 Then Power = 1

                Beta = 1 - Power
                pPC.T(i).BetaTrial = Beta
                pPC.T(i).PowerTrial = Power
                ' ActAlpha is not computed by the approximation, so it is marked not applicable.
                pPC.T(i).ActAlpha = AppGlobals.MinDoubleLimit

                ' Entries 0 and 1 are built only on difference margins. When ParmType is 2 or
                ' more, their computed results are overwritten with the not-applicable marker.
                If pPC.ParmType >= 2 And i <= 1 Then
                    pPC.T(i).BetaTrial = AppGlobals.MinDoubleLimit
                    pPC.T(i).PowerTrial = AppGlobals.MinDoubleLimit
                    pPC.T(i).ActAlpha = AppGlobals.MinDoubleLimit
                End If
            End If
        Next i

        ' pPC.WhichTest must name a valid entry. If that entry was inactive, pP2 receives its
        ' previous values.
        pP2.PowerTrial = pPC.T(pPC.WhichTest).PowerTrial
        pP2.BetaTrial = pPC.T(pPC.WhichTest).BetaTrial

    End Sub

    ''' <summary>
    ''' Computes normal-approximation power against the single null margin P1H0 for each active
    ''' entry. The form of the power expression depends on pPC.AltHypo: 1 and 2 are one-sided, and
    ''' anything else is two-sided. pForm is not used.
    ''' </summary>
    Public Sub ComputeTrialPowersFromAlpha(ByRef pP2 As P2Type, ByRef pPC As PassP2Type, ByRef pForm As PASS_2010.PanelFrm)

        Dim LowerP1 As Double
        Dim LowerP2 As Double
        Dim Alpha As Double
        Dim Beta As Double
        Dim Nr As Double = pP2.M1
        Dim Ns As Double = pP2.M2
        Dim Pooled As Double
        Dim Power As Double
        Dim SeNull As Double
        Dim SeAlt As Double
        Dim Diff As Double
        Dim ZAlpha As Double
        Dim Z As Double
        Dim Z2 As Double

        ' The quantile level is Alpha for AltHypo 1, 1 − Alpha for AltHypo 2, and Alpha/2
        ' otherwise. Only its absolute value is kept, and the sign is applied per case below.
        Select Case pPC.AltHypo
            Case 1
                Alpha = pP2.Alpha
            Case 2
                Alpha = 1 - pP2.Alpha
            Case Else
                Alpha = pP2.Alpha / 2
        End Select

        ZAlpha = SpecialFunctions2.NormalQuantileIterative(Alpha)
        ZAlpha = Abs(ZAlpha)

        For j As Integer = 0 To pPC.NumTests
            If pPC.T(j).Active Then
                Select Case j
                    Case 0
                        ' Entry 0 uses the pooled null standard error and entry 1 the unpooled
                        ' one, both against P1H0.Difference.
                        Pooled = (Ns * pP2.P2 + Nr * pP2.P1H1.Value) / (Nr + Ns)
                        SeNull = ComputeStandardError(Pooled, Pooled, Nr, Ns, -1)
                        SeAlt = ComputeStandardError(pP2.P1H1.Value, pP2.P2, Nr, Ns, -1)
                        Diff = pP2.P1H1.Value - pP2.P2 - pP2.P1H0.Difference

                    Case 1
                        SeNull = ComputeStandardError(pP2.P1H1.Value, pP2.P2, Nr, Ns, -1)
                        SeAlt = ComputeStandardError(pP2.P1H1.Value, pP2.P2, Nr, Ns, -1)
                        Diff = pP2.P1H1.Value - pP2.P2 - pP2.P1H0.Difference

                    Case Else
                        ' ParmType 0 or 1 uses the difference-margin root. Every other ParmType
                        ' falls to the ratio-margin branch, unlike the two-bound routine, which
                        ' handles only ParmType 2 there.
                        Select Case pPC.ParmType
                            Case 0, 1
                                SolveCorrectionRoots(0, Nr, Ns, pP2.P1H1.Value, pP2.P2, pP2.P1H0.Difference, LowerP1, LowerP2)
                                SeNull = ComputeStandardError(LowerP1, LowerP2, Nr, Ns, -1)
                                SeAlt = ComputeStandardError(pP2.P1H1.Value, pP2.P2, Nr, Ns, -1)
                                Diff = pP2.P1H1.Value - pP2.P2 - pP2.P1H0.Difference

                            Case Else
                                SolveCorrectionRoots(1, Nr, Ns, pP2.P1H1.Value, pP2.P2, pP2.P1H0.Ratio, LowerP1, LowerP2)
                                SeNull = ComputeStandardError(LowerP1, LowerP2, Nr, Ns, pP2.P1H0.Ratio)
                                SeAlt = ComputeStandardError(pP2.P1H1.Value, pP2.P2, Nr, Ns, pP2.P1H0.Ratio)
                                Diff = pP2.P1H1.Value - pP2.P2 * pP2.P1H0.Ratio
                        End Select
                End Select

                ' Worked two-sided example: Diff = −0.15, SeNull = SeAlt = 0.07 and a quantile
                ' magnitude of 1.96 give Z = −4.10 and Z2 = −0.183. Power is then about 0 + 1 −
                ' 0.427 = 0.573. The AltHypo 2 case computes Beta first and derives Power from it.
                Select Case pPC.AltHypo
                    Case 1
                        Z = (Diff - ZAlpha * SeNull) / SeAlt
                        Power = SpecialFunctions2.NormalCdf(Z)
                        Beta = 1 - Power
                    Case 2
                        Z = (Diff + ZAlpha * SeNull) / SeAlt
                        Beta = SpecialFunctions2.NormalCdf(Z)
                        Power = 1 - Beta
                    Case Else
                        Z = (Diff - ZAlpha * SeNull) / SeAlt
                        Z2 = (Diff + ZAlpha * SeNull) / SeAlt
                        Power = SpecialFunctions2.NormalCdf(Z) + 1 - SpecialFunctions2.NormalCdf(Z2)
                        Beta = 1 - Power
                End Select

                pPC.T(j).BetaTrial = Beta
                pPC.T(j).PowerTrial = Power
                pPC.T(j).ActAlpha = AppGlobals.MinDoubleLimit

                ' As in the two-bound routine, difference-only entries 0 and 1 are blanked when
                ' ParmType is 2 or more.
                If pPC.ParmType >= 2 And j <= 1 Then
                    pPC.T(j).BetaTrial = AppGlobals.MinDoubleLimit
                    pPC.T(j).PowerTrial = AppGlobals.MinDoubleLimit
                    pPC.T(j).ActAlpha = AppGlobals.MinDoubleLimit
                End If
            End If
        Next j

        pP2.PowerTrial = pPC.T(pPC.WhichTest).PowerTrial
        pP2.BetaTrial = pPC.T(pPC.WhichTest).BetaTrial

    End Sub

    ''' <summary>
    ''' Produces trial power for each active entry, either by normal approximation or by exact
    ''' enumeration. The approximation is used when either group size exceeds pPC.MaxNExact or when
    ''' ForceApprox is set. The exact path treats entry 0 with dedicated exact routines. It then
    ''' enumerates every pair of success counts for entries 1 and above, summing probabilities of
    ''' the tables each entry's statistic rejects. pForm's notes box is used only for progress text.
    ''' </summary>
    Public Sub ComputeExactPowerTrials(ByRef pP2 As P2Type, ByRef pPC As PassP2Type, ByRef pForm As PASS_2010.PanelFrm)

        Dim PPow As PassP2CType
        Dim Alpha As Double
        Dim SeZ0F As Double
        Dim Beta As Double
        Dim Power As Double
        Dim Nr As Double
        Dim Ns As Double
        Dim factor As Double
        Dim x As Double
        Dim SeZ As Double
        Dim SeZ0 As Double
        Dim DW As Double
        Dim OffSet As Double
        Dim Z As Double
        Dim Z2 As Double
        Dim S0 As Double
        Dim S1 As Double
        Dim T0 As Double
        Dim i As Integer
        Dim j As Integer

        ' This routine takes sizes from N1 and N2, whereas the two approximation routines above
        ' use M1 and M2.
        Nr = pP2.N1
        Ns = pP2.N2

        If pPC.MaxNExact < Nr Or pPC.MaxNExact < Ns Or pPC.ForceApprox Then
            Select Case pPC.AltHypo
                Case 1
                    Alpha = pP2.Alpha
                Case 2
                    Alpha = 1 - pP2.Alpha
                Case Else
                    Alpha = pP2.Alpha / 2

            End Select
            Dim sa As Double = SpecialFunctions2.NormalQuantileIterative(Alpha)
            ' factor is half the sum of reciprocal sizes and serves as a continuity offset. For Nr
            ' = Ns = 20 it is (0.05 + 0.05) / 2 = 0.05.
            factor = (1 / Nr + 1 / Ns) * 0.5

            SeZ0F = Abs(sa)

            For j = 0 To pPC.NumTests
                If pPC.T(j).Active Then
                    Select Case j
                        ' Entries 1, 6 and 7 use the pooled null SE with no continuity offset.
                        ' Entry 2 uses the unpooled SE for both.
                        Case 1, 6, 7
                            x = (Ns * pP2.P2 + Nr * pP2.P1H1.Value) / (Nr + Ns)
                            SeZ = ComputeStandardError(x, x, Nr, Ns, -1)
                            SeZ0 = ComputeStandardError(pP2.P1H1.Value, pP2.P2, Nr, Ns, -1)
                            DW = pP2.P1H1.Value - pP2.P2
                            OffSet = 0

                        Case 2
                            SeZ = ComputeStandardError(pP2.P1H1.Value, pP2.P2, Nr, Ns, -1)
                            SeZ0 = ComputeStandardError(pP2.P1H1.Value, pP2.P2, Nr, Ns, -1)
                            DW = pP2.P1H1.Value - pP2.P2
                            OffSet = 0

                        ' Entries 0 and 3 match entries 1 and 6 in their SEs but subtract the
                        ' continuity offset. Entry 4 does the same with unpooled SEs.
                        Case 0, 3
                            x = (Ns * pP2.P2 + Nr * pP2.P1H1.Value) / (Nr + Ns)
                            SeZ = ComputeStandardError(x, x, Nr, Ns, -1)
                            SeZ0 = ComputeStandardError(pP2.P1H1.Value, pP2.P2, Nr, Ns, -1)
                            DW = pP2.P1H1.Value - pP2.P2
                            OffSet = 1

                        Case 4
                            SeZ = ComputeStandardError(pP2.P1H1.Value, pP2.P2, Nr, Ns, -1)
                            SeZ0 = ComputeStandardError(pP2.P1H1.Value, pP2.P2, Nr, Ns, -1)
                            DW = pP2.P1H1.Value - pP2.P2
                            OffSet = 1

                        Case 5
                            x = (Ns * pP2.P2 + Nr * pP2.P1H1.Value) / (Nr + Ns)
                            SeZ = ComputeStandardError(x, x, Nr, Ns, -1)
                            ' Entry 5 inflates both SEs by √(N/(N−1)) with N = Nr + Ns. For 20 +
                            ' 20 that factor is √(40/39) ≈ 1.0127.
                            SeZ *= Sqrt((Nr + Ns) / (Nr + Ns - 1))
                            SeZ0 = ComputeStandardError(pP2.P1H1.Value, pP2.P2, Nr, Ns, -1)
                            SeZ0 *= Sqrt((Nr + Ns) / (Nr + Ns - 1))
                            DW = pP2.P1H1.Value - pP2.P2
                            OffSet = 0

                        Case Else
                            OffSet = 0
                    End Select

                    ' In this branch SeZ is the null SE multiplied by the quantile magnitude
                    ' SeZ0F, and SeZ0 is the alternative SE used as divisor. The offset moves the
                    ' critical distance outward in both one-sided forms.
                    Select Case pPC.AltHypo
                        Case 1
                            Z = (DW - OffSet * factor - SeZ0F * SeZ) / SeZ0
                            Power = SpecialFunctions2.NormalCdf(Z)
                            Beta = 1 - Power
                        Case 2
                            Z = (DW + OffSet * factor + SeZ0F * SeZ) / SeZ0
                            Beta = SpecialFunctions2.NormalCdf(Z)
                            Power = 1 - Beta
                        Case Else
                            Z = (DW - OffSet * factor - SeZ0F * SeZ) / SeZ0
                            Z2 = (DW + OffSet * factor + SeZ0F * SeZ) / SeZ0
                            Power = SpecialFunctions2.NormalCdf(Z) + 1 - SpecialFunctions2.NormalCdf(Z2)
                            Beta = 1 - Power
                    End Select

                    pPC.T(j).BetaTrial = Beta
                    pPC.T(j).PowerTrial = Power
                    pPC.T(j).ActAlpha = AppGlobals.MinDoubleLimit

                    ' With ParmType 3, entry 7 is blanked after its approximation has been stored.
                    If pPC.ParmType = 3 And j = 7 Then
                        pPC.T(j).BetaTrial = AppGlobals.MinDoubleLimit
                        pPC.T(j).PowerTrial = AppGlobals.MinDoubleLimit
                        pPC.T(j).ActAlpha = AppGlobals.MinDoubleLimit
                    End If

                End If
            Next j

        Else

            ' Entry 0's exact power for one-sided hypotheses comes from ExactTestMath2. Group
            ' order and proportions are swapped for AltHypo 2, so the same routine serves the
            ' opposite direction.
            If pPC.T(0).Active Then
                Select Case pP2.AltHypo
                    Case 1
                        Call ExactTestMath2.ComputeExactProbability(CInt(Nr), CInt(Ns), pP2.P1H1.Value, pP2.P2, pP2.Alpha, pPC.T(0).PowerTrial)
                        pPC.T(0).BetaTrial = 1 - pPC.T(0).PowerTrial
                        pPC.T(0).ActAlpha = AppGlobals.MinDoubleLimit
                    Case 2
                        Call ExactTestMath2.ComputeExactProbability(CInt(Ns), CInt(Nr), pP2.P2, pP2.P1H1.Value, pP2.Alpha, pPC.T(0).PowerTrial)
                        pPC.T(0).BetaTrial = 1 - pPC.T(0).PowerTrial
                        pPC.T(0).ActAlpha = AppGlobals.MinDoubleLimit
                    ' Two-sided exact power for entry 0 goes through ComputeExactPower with ID 1,
                    ' which selects the Pearson-type statistic in ComputeBinomialTerms. It is the
                    ' only path here that yields a real ActAlpha.
                    Case Else
                        PPow.N1 = Nr
                        PPow.N2 = Ns
                        PPow.P1 = pP2.P1H1.Value
                        PPow.P2 = pP2.P2
                        PPow.TargetAlpha = pP2.Alpha
                        PPow.ID = 1
                        Call ComputeExactPower(PPow)
                        pPC.T(0).BetaTrial = 1 - PPow.Power
                        pPC.T(0).PowerTrial = PPow.Power
                        pPC.T(0).ActAlpha = PPow.ActAlpha
                        pPC.T(0).ZCrit = AppGlobals.MinDoubleLimit

                End Select
            Else
                pPC.T(0).PowerTrial = AppGlobals.MinDoubleLimit
                pPC.T(0).BetaTrial = AppGlobals.MinDoubleLimit
                pPC.T(0).ActAlpha = AppGlobals.MinDoubleLimit
            End If

            'Now set up for all other tests.
            For j = 1 To pPC.NumTests
                If pPC.T(j).Active Then
                    ' Accumulators start at zero because the enumeration below adds probability
                    ' into PowerTrial and ActAlpha. Entry 7 takes its critical value from TCrit,
                    ' and the rest take it from ZCrit.
                    pPC.T(j).BetaTrial = 0
                    pPC.T(j).PowerTrial = 0
                    pPC.T(j).ActAlpha = 0

                    If j = 7 Then
                        pPC.T(j).ZCrit = pP2.TCrit
                    Else
                        pPC.T(j).ZCrit = pP2.ZCrit

                    End If

                End If
            Next j

            ' LogTable(k) holds Log(k) for 1..MaxN, so the binomial recurrences below need no
            ' repeated Log calls. Element 0 is never read.
            Dim MaxN As Integer = CInt(SpecialFunctions.Maximum(Nr, Ns))
            Dim LogTable(MaxN) As Double
            Dim LnR As Integer
            Dim LnS As Integer

            LnR = CInt(Nr)
            LnS = CInt(Ns)
            For j = 1 To MaxN
                LogTable(j) = Log(j)
            Next j

            ' These logs stay finite only when P2, P1H0.Value and P1H1.Value lie strictly between
            ' 0 and 1. Both group-1 distributions use the same group-2 term T0.
            Dim lnPRt0 As Double = Log(pP2.P2)
            Dim lnPRt1A0 As Double = Log(pP2.P1H0.Value)
            Dim lnPRt1 As Double = Log(pP2.P1H1.Value)
            Dim lnIt0 As Double = Log(1 - pP2.P2)
            Dim lnIt1A0 As Double = Log(1 - pP2.P1H0.Value)
            Dim lnIt1 As Double = Log(1 - pP2.P1H1.Value)

            ' The LG values are log-odds, added once per step of the binomial recurrence.
            Dim LGtd As Double = lnPRt0 - lnIt0
            Dim LGt1A0 As Double = lnPRt1A0 - lnIt1A0
            Dim LGt1 As Double = lnPRt1 - lnIt1


            ' The notes text is captured once, so each progress update replaces the previous
            ' suffix instead of appending. With the check on i Mod 20, progress is refreshed at i
            ' = 0, 20, 40 and so on.
            Dim PrintString As String = pForm.RichTextBox_Notes.Text
            For i = 0 To LnR
                If i Mod 20 = 0 Then
                    RichTextFormatter.SetFormattedText(pForm.RichTextBox_Notes, PrintString & " Sum=" & i & " of " & LnR)
                End If
                ' S0 and S1 hold the log binomial probability of i successes out of LnR under
                ' P1H0.Value and P1H1.Value. They start at LnR·log(1−p) and step by log(p/(1−p)) +
                ' log(LnR−i+1) − log(i). For LnR = 3 the step from i = 1 to i = 2 adds log(2/2) =
                ' 0 to the coefficient part, giving 3 choose 2.
                If i = 0 Then
                    S0 = lnIt1A0 * LnR
                    S1 = lnIt1 * LnR
                Else
                    S0 = S0 + LGt1A0 + LogTable(LnR - i + 1) - LogTable(i)
                    S1 = S1 + LGt1 + LogTable(LnR - i + 1) - LogTable(i)
                End If

                For j = 0 To LnS
                    If j = 0 Then
                        ' T0 is the same recurrence for j successes out of LnS under P2. It
                        ' restarts at j = 0 for every i.
                        T0 = lnIt0 * LnS
                    Else
                        T0 = T0 + LGtd + LogTable(LnS - j + 1) - LogTable(j)
                    End If
                    ' ComputeZStatistics fills the ZCalc values read below for this (i, j) table.
                    ' An entry left at MinDoubleLimit contributes nothing.
                    PowerFunctions.ComputeZStatistics(i, j, LnR, LnS, pP2, pPC)

                    For k As Integer = 1 To pPC.NumTests
                        If pPC.T(k).ZCalc <> AppGlobals.MinDoubleLimit And pPC.T(k).Active Then
                            Dim yy As Integer = 0

                            ' AltHypo 1 rejects when ZCalc is at or below ZCrit and AltHypo 2 when
                            ' it is at or above. Otherwise the absolute values are compared.
                            Select Case pP2.AltHypo
                                Case 1
                                    If (pPC.T(k).ZCalc) <= (pPC.T(k).ZCrit) Then yy = 1
                                Case 2
                                    If (pPC.T(k).ZCalc) >= (pPC.T(k).ZCrit) Then yy = 1
                                Case Else
                                    If Abs(pPC.T(k).ZCalc) >= Abs(pPC.T(k).ZCrit) Then yy = 1

                            End Select

                            If yy = 1 Then
                                ' A rejected table adds its joint probability under the
                                ' alternative (T0 + S1) to PowerTrial and under the null (T0 + S0)
                                ' to ActAlpha. Summed over all tables, these give exact power and
                                ' attained size.
                                Dim Actual0 As Double = Exp(T0 + S0)
                                Dim Actual As Double = Exp(T0 + S1)
                                pPC.T(k).PowerTrial = pPC.T(k).PowerTrial + Actual
                                pPC.T(k).ActAlpha = pPC.T(k).ActAlpha + Actual0

                            End If
                        End If
                    Next k
                Next j

            Next i

            For k As Integer = 1 To pPC.NumTests
                If pPC.T(k).Active Then
                    pPC.T(k).BetaTrial = 1 - pPC.T(k).PowerTrial
                    ' Rounding in the summed exponentials can push ActAlpha past 1, so it is
                    ' capped. PowerTrial is not capped.
                    If pPC.T(k).ActAlpha > 1 Then pPC.T(k).ActAlpha = 1
                End If
            Next

        End If

        pP2.PowerTrial = pPC.T(pPC.WhichTest).PowerTrial
        pP2.BetaTrial = pPC.T(pPC.WhichTest).BetaTrial

    End Sub

    ''' <summary>
    ''' Loads column Nx of Mean into pP2 for a two-bound result row and writes the derived values
    ''' back into Mean. Rows 7 and 23 supply the upper and lower null values, rows 5/6 and 17/18 the
    ''' group-1 and group-2 cluster inputs, and rows 21/22 the group-2 overrides. It resets the
    ''' selected pPC.T entry for plotting and recomputes critical values.
    ''' </summary>
    Public Sub FillResultsTable(ByRef NNumTrials As Integer, ByRef NNumFailAlts As Integer, ByRef Nx As Integer, ByRef Nminimum As Double, ByRef NMaximum As Double, ByRef pP2 As P2Type, ByRef Mean(,) As Double, ByRef pPC As PassP2Type)

        Dim ErrorCode As Integer
        Dim ZUp As Double
        Dim ZLow As Double

        NNumTrials = 0
        NNumFailAlts = 0

        ' Start with basic info
        pP2.AltHypo = pPC.AltHypo
        ' P2 is read before any conversion because every InvertTransform call below takes it as
        ' the reference proportion.
        pP2.P2 = Mean(2, Nx)

        Select Case pPC.SolveFor
            Case 2
                ' A Mean(7) still holding the not-applicable marker defaults to P2 before it is
                ' converted.
                If Mean(7, Nx) = AppGlobals.MinDoubleLimit Then Mean(7, Nx) = pP2.P2

                ' When SolveFor is 2, P1H1 is only a starting point, halfway between P2 and 0
                ' (Search = 0) or between P2 and 1. That seed is written back to Mean(1, Nx).
                If pPC.Search = 0 Then
                    pP2.P1H1.Value = pP2.P2 / 2
                Else
                    pP2.P1H1.Value = (1 + pP2.P2) / 2
                End If
                Mean(1, Nx) = pP2.P1H1.Value

                ' Mode-0 calls convert a Mean entry, expressed in the ParmType scale, into the
                ' Value of P1H1, P1H0U or P1H0L. ErrorCode is overwritten by every call and never
                ' checked.
                Call ProportionMath2.InvertTransform(0, pPC.ParmType, Mean(7, Nx), pP2.P2, pP2.P1H0U.Value, ErrorCode)

                Call ProportionMath2.InvertTransform(0, pPC.ParmType, Mean(23, Nx), pP2.P2, pP2.P1H0L.Value, ErrorCode)
            Case Else
                If Mean(7, Nx) = AppGlobals.MinDoubleLimit Then Mean(7, Nx) = pP2.P2
                Call ProportionMath2.InvertTransform(0, pPC.ParmType, Mean(1, Nx), pP2.P2, pP2.P1H1.Value, ErrorCode)

                Call ProportionMath2.InvertTransform(0, pPC.ParmType, Mean(7, Nx), pP2.P2, pP2.P1H0U.Value, ErrorCode)

                Call ProportionMath2.InvertTransform(0, pPC.ParmType, Mean(23, Nx), pP2.P2, pP2.P1H0L.Value, ErrorCode)
        End Select

        ' The mode-2 calls with types 1 and 2 fill Difference and Ratio for the current Value.
        ' Their results are then copied to Mean: H1 to rows 8–10, upper bound to 12–14, and lower
        ' bound to rows 11, 19 and 15.
        Call ProportionMath2.InvertTransform(2, 1, pP2.P1H1.Difference, pP2.P2, pP2.P1H1.Value, ErrorCode)
        Call ProportionMath2.InvertTransform(2, 2, pP2.P1H1.Ratio, pP2.P2, pP2.P1H1.Value, ErrorCode)

        Mean(8, Nx) = pP2.P1H1.Value
        Mean(9, Nx) = pP2.P1H1.Difference
        Mean(10, Nx) = pP2.P1H1.Ratio

        Call ProportionMath2.InvertTransform(2, 1, pP2.P1H0U.Difference, pP2.P2, pP2.P1H0U.Value, ErrorCode)
        Call ProportionMath2.InvertTransform(2, 2, pP2.P1H0U.Ratio, pP2.P2, pP2.P1H0U.Value, ErrorCode)

        Mean(12, Nx) = pP2.P1H0U.Value
        Mean(13, Nx) = pP2.P1H0U.Difference
        Mean(14, Nx) = pP2.P1H0U.Ratio

        Call ProportionMath2.InvertTransform(2, 1, pP2.P1H0L.Difference, pP2.P2, pP2.P1H0L.Value, ErrorCode)
        Call ProportionMath2.InvertTransform(2, 2, pP2.P1H0L.Ratio, pP2.P2, pP2.P1H0L.Value, ErrorCode)
        Mean(11, Nx) = pP2.P1H0L.Value
        Mean(19, Nx) = pP2.P1H0L.Difference
        Mean(15, Nx) = pP2.P1H0L.Ratio

        'Get the calculated values
        pP2.Alpha = Mean(3, Nx)
        pP2.Beta = Mean(4, Nx)
        ' ICC is made non-negative and capped just under 1 before ComputeIntervalBounds uses it in
        ' the design effect. The adjusted value is written back to row 16.
        pP2.ICC = Abs(Mean(16, Nx))
        If pP2.ICC >= 1 Then pP2.ICC = 0.9999999
        Mean(16, Nx) = pP2.ICC

        ' An override of −1 multiplies the rounded input by 1, so group 1 keeps its Mean-derived
        ' cluster count and size. Group 2 uses rows 21 and 22 as overrides instead.
        ZUp = -1
        ZLow = -1

        ComputeIntervalBounds(Mean(5, Nx), ZUp, Mean(6, Nx), ZLow, pP2.ICC, pP2.K1, pP2.MM1, pP2.N1, pP2.M1)

        ZUp = Mean(21, Nx)
        ZLow = Mean(22, Nx)
        ComputeIntervalBounds(Mean(17, Nx), ZUp, Mean(18, Nx), ZLow, pP2.ICC, pP2.K2, pP2.MM2, pP2.N2, pP2.M2)

        ' Power is derived from the Beta just read, not from a trial computation.
        pP2.Power = 1 - pP2.Beta

        ' Now set the appropriate values of ActAlpha, and PowerT so the plotting will be correct.
        Select Case pPC.ParmType
            ' Difference-scale runs always re-enable the selected entry with zeroed accumulators.
            ' Other scales do so only when WhichTest is 2 and otherwise disable it with the
            ' not-applicable marker.
            Case 0, 1
                pPC.T(pPC.WhichTest).Active = 1
                pPC.T(pPC.WhichTest).ActAlpha = 0
                pPC.T(pPC.WhichTest).PowerTrial = 0
            Case Else
                If pPC.WhichTest = 2 Then
                    pPC.T(pPC.WhichTest).Active = 1
                    pPC.T(pPC.WhichTest).ActAlpha = 0
                    pPC.T(pPC.WhichTest).PowerTrial = 0
                Else
                    pPC.T(pPC.WhichTest).Active = 0
                    pPC.T(pPC.WhichTest).ActAlpha = AppGlobals.MinDoubleLimit
                    pPC.T(pPC.WhichTest).PowerTrial = AppGlobals.MinDoubleLimit
                End If

        End Select

        ' Critical values are recomputed after Alpha and the sizes have been updated from Mean.
        PowerFunctions.ComputeZCritical(pP2)

        ' Nminimum and NMaximum are returned as not applicable, and both trial counters come back
        ' as zero.
        Nminimum = AppGlobals.MinDoubleLimit
        NMaximum = AppGlobals.MinDoubleLimit
    End Sub

    ''' <summary>
    ''' The single-margin counterpart of FillResultsTable. It reads row 7 into P1H0 and writes
    ''' P1H0's Value, Difference and Ratio to rows 12–14, with the same cluster, ICC and plot-flag
    ''' handling.
    ''' </summary>
    Public Sub FillResultsTableOneSided(ByRef NNumTrials As Integer, ByRef NNumFailAlts As Integer, ByRef Nx As Integer, ByRef Nminimum As Double, ByRef NMaximum As Double, ByRef pP2 As P2Type, ByRef Mean(,) As Double, ByRef pPC As PassP2Type)

        Dim ErrorCode As Integer
        Dim ZUp As Double
        Dim ZLow As Double

        NNumTrials = 0
        NNumFailAlts = 0

        ' Start with basic info
        pP2.AltHypo = pPC.AltHypo

        Select Case pPC.SolveFor
            Case 2
                ' P2 is set inside each branch before the conversions that use it.
                pP2.P2 = Mean(2, Nx)
                If Mean(7, Nx) = AppGlobals.MinDoubleLimit Then Mean(7, Nx) = pP2.P2

                If pPC.Search = 0 Then
                    pP2.P1H1.Value = pP2.P2 / 2
                Else
                    pP2.P1H1.Value = (1 + pP2.P2) / 2
                End If
                Mean(1, Nx) = pP2.P1H1.Value

                ' With SolveFor 2, only the null value needs converting. P1H1 was already seeded
                ' from P2 above.
                Call ProportionMath2.InvertTransform(0, pPC.ParmType, Mean(7, Nx), pP2.P2, pP2.P1H0.Value, ErrorCode)
            Case Else
                pP2.P2 = Mean(2, Nx)
                If Mean(7, Nx) = AppGlobals.MinDoubleLimit Then Mean(7, Nx) = pP2.P2
                Call ProportionMath2.InvertTransform(0, pPC.ParmType, Mean(1, Nx), pP2.P2, pP2.P1H1.Value, ErrorCode)

                Call ProportionMath2.InvertTransform(0, pPC.ParmType, Mean(7, Nx), pP2.P2, pP2.P1H0.Value, ErrorCode)
        End Select

        Call ProportionMath2.InvertTransform(2, 1, pP2.P1H1.Difference, pP2.P2, pP2.P1H1.Value, ErrorCode)
        Call ProportionMath2.InvertTransform(2, 2, pP2.P1H1.Ratio, pP2.P2, pP2.P1H1.Value, ErrorCode)

        Mean(8, Nx) = pP2.P1H1.Value
        Mean(9, Nx) = pP2.P1H1.Difference
        Mean(10, Nx) = pP2.P1H1.Ratio

        Call ProportionMath2.InvertTransform(2, 1, pP2.P1H0.Difference, pP2.P2, pP2.P1H0.Value, ErrorCode)
        Call ProportionMath2.InvertTransform(2, 2, pP2.P1H0.Ratio, pP2.P2, pP2.P1H0.Value, ErrorCode)

        Mean(12, Nx) = pP2.P1H0.Value
        Mean(13, Nx) = pP2.P1H0.Difference
        Mean(14, Nx) = pP2.P1H0.Ratio

        'Get the calculated values
        pP2.Alpha = Mean(3, Nx)
        pP2.Beta = Mean(4, Nx)
        pP2.ICC = Abs(Mean(16, Nx))
        If pP2.ICC >= 1 Then pP2.ICC = 0.9999999
        Mean(16, Nx) = pP2.ICC

        ZUp = -1
        ZLow = -1

        ComputeIntervalBounds(Mean(5, Nx), ZUp, Mean(6, Nx), ZLow, pP2.ICC, pP2.K1, pP2.MM1, pP2.N1, pP2.M1)

        ZUp = Mean(21, Nx)
        ZLow = Mean(22, Nx)
        ComputeIntervalBounds(Mean(17, Nx), ZUp, Mean(18, Nx), ZLow, pP2.ICC, pP2.K2, pP2.MM2, pP2.N2, pP2.M2)

        pP2.Power = 1 - pP2.Beta

        ' Now set the appropriate values of ActAlpha, and PowerT so the plotting will be correct.
        Select Case pPC.ParmType
            Case 0, 1
                pPC.T(pPC.WhichTest).Active = 1
                pPC.T(pPC.WhichTest).ActAlpha = 0
                pPC.T(pPC.WhichTest).PowerTrial = 0
            Case Else
                If pPC.WhichTest = 2 Then
                    pPC.T(pPC.WhichTest).Active = 1
                    pPC.T(pPC.WhichTest).ActAlpha = 0
                    pPC.T(pPC.WhichTest).PowerTrial = 0
                Else
                    pPC.T(pPC.WhichTest).Active = 0
                    pPC.T(pPC.WhichTest).ActAlpha = AppGlobals.MinDoubleLimit
                    pPC.T(pPC.WhichTest).PowerTrial = AppGlobals.MinDoubleLimit
                End If

        End Select

        PowerFunctions.ComputeZCritical(pP2)

        Nminimum = AppGlobals.MinDoubleLimit
        NMaximum = AppGlobals.MinDoubleLimit
    End Sub

    ''' <summary>
    ''' Loads column Nx of Mean for a run where the null value equals P2. It also fills odds-ratio
    ''' forms (rows 11 and 15) and activates either every entry or only the selected one for
    ''' plotting. It then rebuilds sample sizes through ComputeProportionInterval and critical
    ''' values through ComputeCriticalValues.
    ''' </summary>
    Public Sub FillFullPowerTable(ByRef NNumTrials As Integer, ByRef NNumFailAlts As Integer, ByRef Nx As Integer, ByRef Nminimum As Double, ByRef NMaximum As Double, ByRef pP2 As P2Type, ByRef Mean(,) As Double, ByRef pPC As PassP2Type)

        Dim ErrorCode As Integer

        NNumTrials = 0
        NNumFailAlts = 0

        ' Start with basic info
        pP2.AltHypo = pPC.AltHypo

        Select Case pPC.SolveFor
            Case 2
                pP2.P2 = Mean(2, Nx)
                ' Mean(7, Nx) is overwritten with P2 unconditionally, and P1H0.Value is also set
                ' to P2. The null row therefore records equality of the two proportions.
                Mean(7, Nx) = pP2.P2
                If pPC.Search = 0 Then
                    pP2.P1H1.Value = pP2.P2 / 2
                Else
                    pP2.P1H1.Value = (1 + pP2.P2) / 2
                End If
                Mean(1, Nx) = pP2.P1H1.Value
                pP2.P1H0.Value = pP2.P2

            Case Else
                pP2.P2 = Mean(2, Nx)
                Mean(7, Nx) = pP2.P2
                Call ProportionMath2.InvertTransform(0, pPC.ParmType, Mean(1, Nx), pP2.P2, pP2.P1H1.Value, ErrorCode)
                pP2.P1H0.Value = pP2.P2

        End Select

        pP2.P1 = pP2.P2

        Call ProportionMath2.InvertTransform(2, 1, pP2.P1H1.Difference, pP2.P2, pP2.P1H1.Value, ErrorCode)
        Call ProportionMath2.InvertTransform(2, 2, pP2.P1H1.Ratio, pP2.P2, pP2.P1H1.Value, ErrorCode)
        ' Type 3 adds the odds-ratio form alongside difference and ratio, for both H1 and H0.
        Call ProportionMath2.InvertTransform(2, 3, pP2.P1H1.OddsRatio, pP2.P2, pP2.P1H1.Value, ErrorCode)

        Mean(8, Nx) = pP2.P1H1.Value
        Mean(9, Nx) = pP2.P1H1.Difference
        Mean(10, Nx) = pP2.P1H1.Ratio
        Mean(11, Nx) = pP2.P1H1.OddsRatio

        Call ProportionMath2.InvertTransform(2, 1, pP2.P1H0.Difference, pP2.P2, pP2.P1H0.Value, ErrorCode)
        Call ProportionMath2.InvertTransform(2, 2, pP2.P1H0.Ratio, pP2.P2, pP2.P1H0.Value, ErrorCode)
        Call ProportionMath2.InvertTransform(2, 3, pP2.P1H0.OddsRatio, pP2.P2, pP2.P1H0.Value, ErrorCode)

        Mean(12, Nx) = pP2.P1H0.Value
        Mean(13, Nx) = pP2.P1H0.Difference
        Mean(14, Nx) = pP2.P1H0.Ratio
        Mean(15, Nx) = pP2.P1H0.OddsRatio

        ' Now set the appropriate values of ActAlpha, and PowerT so the plots will be correct.
        If pPC.ShowCompare Or pPC.P.ShowPlots >= 2 Then

            ' When comparison or extended plotting is requested, every entry from 0 to NumTests is
            ' reset. Entry 0 is enabled only when pPC.ExactTests is set, and all others are
            ' enabled with zeroed accumulators.
            For x As Integer = 0 To pPC.NumTests
                Select Case x
                    Case 0
                        If pPC.ExactTests Then
                            pPC.T(x).Active = 1
                            pPC.T(x).ActAlpha = 0
                            pPC.T(x).PowerTrial = 0
                        Else
                            pPC.T(x).Active = 0
                            pPC.T(x).ActAlpha = AppGlobals.MinDoubleLimit
                            pPC.T(x).PowerTrial = AppGlobals.MinDoubleLimit
                        End If
                    Case 3, 4
                        pPC.T(x).Active = 1
                        pPC.T(x).ActAlpha = 0
                        pPC.T(x).PowerTrial = 0

                    Case Else
                        pPC.T(x).Active = 1
                        pPC.T(x).ActAlpha = 0
                        pPC.T(x).PowerTrial = 0

                End Select

            Next
        Else
            ' Otherwise only the selected entry is reset, and other entries keep their flags.
            pPC.T(pPC.WhichTest).Active = 1
            pPC.T(pPC.WhichTest).ActAlpha = 0
            pPC.T(pPC.WhichTest).PowerTrial = 0

        End If

        pP2.Alpha = Mean(3, Nx)
        pP2.Beta = Mean(4, Nx)
        ' pP2.M is taken from row 5 and raised to at least 1. NRatio is read from row 6 only when
        ' UseR is 1.
        pP2.M = Mean(5, Nx)
        If pP2.M < 1 Then pP2.M = 1

        If pPC.UseR = 1 Then
            pP2.NRatio = Mean(6, Nx)

        End If

        ProportionMath.ComputeProportionInterval(pPC.CC, pPC.CC1, pPC.UseR, pP2.M, pP2.P1H1.Value, pP2.P2, Mean(6, Nx), pP2.N1, pP2.N2, pP2.M1, pP2.M2)

        pP2.Power = 1 - pP2.Beta

        ' ComputeCriticalValues reads pP2.N1 and pP2.N2 for its degrees of freedom. It runs after
        ' ComputeProportionInterval, which receives both by reference.
        ComputeCriticalValues(pP2)

        NMaximum = AppGlobals.MinDoubleLimit

        Nminimum = AppGlobals.MinDoubleLimit
    End Sub

    ''' <summary>
    ''' Turns fractional cluster count and size into whole numbers and applies overrides. It then
    ''' returns the total and the effective size after dividing by the design effect, rounded up.
    ''' </summary>
    Public Sub ComputeIntervalBounds(ByRef ClusterInput As Double, ByRef ClusterOverride As Double, ByRef SizeInput As Double, ByRef SizeOverride As Double, ByRef ICC As Double, ByRef Clusters As Double, ByRef ClusterSize As Double, ByRef Total As Double, ByRef Effective As Double)

        ' Abs(Int(−x)) is the ceiling for positive x: 4.2 becomes 5. Both results are then raised
        ' to at least 1.
        Clusters = Abs(Int(-ClusterInput))
        ClusterSize = Abs(Int(-SizeInput))
        If Clusters < 1 Then Clusters = 1
        If ClusterSize < 1 Then ClusterSize = 1

        ' A negative override multiplies the rounded value by its magnitude, so −2 doubles it and
        ' −1 leaves it unchanged. A zero or positive override replaces it outright, and zero
        ' yields zero.
        If ClusterOverride < 0 Then
            Clusters = Abs(ClusterOverride * Clusters)
        Else
            Clusters = Abs(ClusterOverride)
        End If

        If SizeOverride < 0 Then
            ClusterSize = Abs(SizeOverride * ClusterSize)
        Else
            ClusterSize = Abs(SizeOverride)
        End If

        ' Worked example: 5 clusters of size 10 with ICC 0.05 give a design effect of 1 + 9·0.05 =
        ' 1.45 and Total = 50. Effective is 50 / 1.45 = 34.48, rounded up to 35.
        Dim DesignEffect As Double = 1 + (ClusterSize - 1) * ICC
        Total = Clusters * ClusterSize
        Effective = Total / DesignEffect
        Effective = Abs(Int(-Effective))
    End Sub

    ''' <summary>
    ''' Parses an interval specification and a delimited test list into numeric arrays, both indexed
    ''' from 1. Mode 0 or 1 rounds intervals up to integers and encodes marked items as negative
    ''' values. Other modes encode them by adding 1000. A non-empty ErrorMessage from interval
    ''' parsing returns at once, leaving the test outputs unchanged.
    ''' </summary>
    Public Sub ParseTestSpecification(ByRef Mode As Integer, ByRef Marker As String, ByRef IntervalSpec As String, ByRef TestList As String, ByRef StartIndex As Integer, ByRef EndIndex As Integer, ByRef NumIntervals As Integer, ByRef NumTests As Integer, ByRef Intervals() As Double, ByRef TestValues() As Double, ByRef ErrorMessage As String)

        Dim Parts() As String = Nothing
        Dim Item As String
        Dim k As Integer
        Dim Position As Integer
        Dim Value As Double

        Select Case Mode
            Case 0, 1
                ' When StartIndex equals EndIndex no interval string is parsed, and a single
                ' default interval of 2 is used (0 in other modes).
                If StartIndex = EndIndex Then
                    NumIntervals = 1
                    ReDim Intervals(NumIntervals)
                    Intervals(1) = 2
                Else
                    If IntervalSpec = "" Then IntervalSpec = ""
                    NumIntervals = PanelModule.ParseIntervalSpec(IntervalSpec, 1.0E+200, 1, Intervals, EndIndex, StartIndex, ErrorMessage)
                    If ErrorMessage <> "" Then Return

                    ' Intervals are rounded up, so 2.3 becomes 3.
                    For k = 1 To NumIntervals
                        Intervals(k) = Abs(Int(-Intervals(k)))
                    Next
                End If

                TestList = Trim(UCase(TestList))
                NumTests = TextUtilities.SplitOnDelimiter(TestList, Parts)
                ' An empty list becomes one empty item, which the loop then treats as the marker
                ' alone.
                If NumTests = 0 Then
                    NumTests = 1
                    ReDim Parts(1)
                    Parts(1) = ""
                End If

                ReDim TestValues(NumTests)
                For k = 1 To NumTests
                    Item = Trim(Parts(k))
                    ' Empty items are replaced by the marker, so they encode the same way as a
                    ' bare marker.
                    If Len(Item) = 0 Then Item = Marker
                    Position = InStr(Item, Marker)
                    ' Position 0 means no marker: a number is stored as its absolute value and
                    ' non-numeric text as 1. A leading marker stores −1. Text before the marker is
                    ' read as a number: "3X" with marker X stores −3, and "0X" or non-numeric text
                    ' stores −1.
                    Select Case Position
                        Case 0
                            If IsNumeric(Item) Then
                                TestValues(k) = Abs(SpecialFunctions.ToDoubleSafe(Item))
                            Else
                                TestValues(k) = 1
                            End If
                        Case 1
                            TestValues(k) = -1
                        Case Else
                            Item = Left(Item, Position - 1)
                            If IsNumeric(Item) Then
                                Value = Abs(SpecialFunctions.ToDoubleSafe(Item))
                                If Value = 0 Then Value = 1
                                TestValues(k) = -Value
                            Else
                                TestValues(k) = -1
                            End If
                    End Select
                Next

            Case Else
                ' In other modes the single default interval is 0, and parsed intervals are not
                ' rounded.
                If StartIndex = EndIndex Then
                    NumIntervals = 1
                    ReDim Intervals(NumIntervals)
                    Intervals(1) = 0
                Else
                    If IntervalSpec = "" Then IntervalSpec = ""
                    NumIntervals = PanelModule.ParseIntervalSpec(IntervalSpec, 1, -1, Intervals, EndIndex, StartIndex, ErrorMessage)
                    If ErrorMessage <> "" Then Return
                End If

                TestList = Trim(UCase(TestList))
                NumTests = TextUtilities.SplitOnDelimiter(TestList, Parts)
                If NumTests = 0 Then
                    NumTests = 1
                    ReDim Parts(1)
                    Parts(1) = ""
                End If

                ReDim TestValues(NumTests)
                For k = 1 To NumTests
                    Item = Trim(Parts(k))
                    If Len(Item) = 0 Then Item = Marker
                    Position = InStr(Item, Marker)
                    Select Case Position
                        ' In these modes unmarked numbers keep their sign. Marked items add 1000:
                        ' a bare marker gives 1001, "3X" gives 1003, and "0X" gives 1001.
                        Case 0
                            If IsNumeric(Item) Then
                                TestValues(k) = SpecialFunctions.ToDoubleSafe(Item)
                            Else
                                TestValues(k) = 1
                            End If
                        Case 1
                            TestValues(k) = 1001
                        Case Else
                            Item = Left(Item, Position - 1)
                            If IsNumeric(Item) Then
                                Value = SpecialFunctions.ToDoubleSafe(Item)
                                If Value = 0 Then Value = 1
                                TestValues(k) = Value + 1000
                            Else
                                TestValues(k) = 1001
                            End If
                    End Select
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Standard error of a difference from two binomial variances p(1−p)/n. Any group with a size
    ''' of 0 or less, or a proportion outside (0, 1), contributes zero. Example: 0.3 and 0.5 with
    ''' sizes 100 and 100 give √(0.0021 + 0.0025) = 0.0678.
    ''' </summary>
    Public Function ComputeStandardError(ByRef Prop1 As Double, ByRef Prop2 As Double, ByRef Size1 As Double, ByRef Size2 As Double, ByRef Ratio As Double) As Double
        Dim Var1 As Double
        Dim Var2 As Double
        Dim Se As Double

        If Size1 > 0 And Prop1 < 1 And Prop1 > 0 Then
            Var1 = Prop1 * (1 - Prop1) / Size1
        Else
            Var1 = 0
        End If

        If Size2 > 0 And Prop2 < 1 And Prop2 > 0 Then
            Var2 = Prop2 * (1 - Prop2) / Size2
        Else
            Var2 = 0
        End If

        ' A positive Ratio weights the second variance by Ratio squared, as needed for a P1 −
        ' Ratio·P2 distance. The same inputs with Ratio 2 give √(0.0021 + 0.01) = 0.11. Passing −1
        ' selects the plain sum.
        If Ratio > 0 Then
            Se = Sqrt(Abs(Var1 + Ratio * Ratio * Var2))
        Else
            Se = Sqrt(Abs(Var1 + Var2))
        End If

        Return Se
    End Function

    ''' <summary>
    ''' Standard error of a log odds ratio as √(1/(n1 p1 q1) + 1/(n2 p2 q2)). If either group's term
    ''' is zero, the result is 0 rather than infinite. Example: 0.3 and 0.5 with sizes 100 give
    ''' √(1/21 + 1/25) = 0.296.
    ''' </summary>
    Public Function ComputeLogOddsStandardError(ByRef Prop1 As Double, ByRef Prop2 As Double, ByRef Size1 As Double, ByRef Size2 As Double) As Double
        Dim Info1 As Double
        Dim Info2 As Double
        Dim Se As Double

        If Size1 > 0 And Prop1 < 1 And Prop1 > 0 Then
            Info1 = Size1 * Prop1 * (1 - Prop1)
        Else
            Info1 = 0
        End If

        If Size2 > 0 And Prop2 < 1 And Prop2 > 0 Then
            Info2 = Size2 * Prop2 * (1 - Prop2)
        Else
            Info2 = 0
        End If

        If Info1 > 0 And Info2 > 0 Then
            Se = Sqrt(1 / Info1 + 1 / Info2)
        Else
            Se = 0
        End If

        Return Se
    End Function

    ''' <summary>
    ''' Removes entries equal to the not-applicable marker, orders the rest with ArgSortDoubles, and
    ''' merges runs of equal values. Each distinct value carries the summed Weights1 and Weights2 of
    ''' its ties. The outputs are indexed from 1 to NumUnique, and NumUnique is 0 when nothing
    ''' usable remains.
    ''' </summary>
    Public Sub CollapseTiedRanks(ByRef Count As Integer, ByRef Values() As Double, ByRef Weights1() As Double, ByRef Weights2() As Double, ByRef NumUnique As Integer, ByRef UniqueValues() As Double, ByRef Sums1() As Double, ByRef Sums2() As Double)

        Dim Order() As Integer = Nothing

        If Count < 1 Then
            NumUnique = 0
            Return
        End If

        Dim k As Integer
        Dim Index As Integer
        Dim LastValue As Double
        Dim NumValid As Integer
        Dim CurrentValue As Double
        Dim Valid(Count) As Double

        NumValid = 0
        ' Valid is compacted, so Order indexes Valid positions. Those same positions are used to
        ' read Weights1 and Weights2.
        For k = 1 To Count
            If Values(k) <> AppGlobals.MinDoubleLimit Then
                NumValid = NumValid + 1
                Valid(NumValid) = Values(k)
            End If
        Next

        If NumValid = 0 Then
            NumUnique = 0
            Return
        End If

        SortRoutines.ArgSortDoubles(NumValid, Valid, Order)
        ReDim UniqueValues(NumValid)
        ReDim Sums1(NumValid)
        ReDim Sums2(NumValid)

        ' The first ordered value opens group 1. Each later value either extends the current group
        ' when equal to the previous one or opens a new group, so ties are merged only when
        ' adjacent in Order.
        Index = Order(1)
        LastValue = Valid(Index)
        NumUnique = 1
        UniqueValues(NumUnique) = Valid(Index)
        Sums1(NumUnique) = Weights1(Index)
        Sums2(NumUnique) = Weights2(Index)

        For k = 2 To NumValid
            Index = Order(k)
            CurrentValue = Valid(Index)
            If CurrentValue <> LastValue Then
                NumUnique = NumUnique + 1
                LastValue = CurrentValue
                UniqueValues(NumUnique) = CurrentValue
                Sums1(NumUnique) = Weights1(Index)
                Sums2(NumUnique) = Weights2(Index)
            Else
                Sums1(NumUnique) = Sums1(NumUnique) + Weights1(Index)
                Sums2(NumUnique) = Sums2(NumUnique) + Weights2(Index)
            End If
        Next

        ' The arrays were sized for NumValid entries and are trimmed to NumUnique, preserving
        ' their contents.
        If NumUnique > 0 Then
            ReDim Preserve UniqueValues(NumUnique)
            ReDim Preserve Sums1(NumUnique)
            ReDim Preserve Sums2(NumUnique)
        End If

        Valid = Nothing
        Order = Nothing
    End Sub

    Public Sub ComputeCriticalValues(ByRef pP2 As P2Type)
        Dim Alpha As Double

        Select Case pP2.AltHypo
            Case 1
                Alpha = pP2.Alpha
            Case 2
                Alpha = 1 - pP2.Alpha
            Case Else
                Alpha = pP2.Alpha / 2
        End Select

        pP2.ZCrit = SpecialFunctions2.NormalQuantileIterative(Alpha)

        Dim DF As Double = Int(pP2.N1 + pP2.N2 - 2)
        If DF < 1 Then DF = 1
        pP2.TCrit = SpecialFunctions2.StudentTQuantile(Alpha, DF)
    End Sub

    ''' <summary>
    ''' Returns LogCombination(Size1, Success1) + LogCombination(Size2, Success2) −
    ''' LogCombination(total size, total successes). ComputeBinomialTerms exponentiates it into the
    ''' null-side weight of each table with a fixed success total.
    ''' </summary>
    Public Function ComputeLogCoefficient(ByRef Success1 As Double, ByRef Success2 As Double, ByRef Size1 As Double, ByRef Size2 As Double) As Double
        Dim TotalSize As Double = Size1 + Size2
        Dim TotalSuccess As Double = Success1 + Success2
        Dim Log1 As Double = ExactOddsMath.LogCombination(Size1, Success1)
        Dim Log2 As Double = ExactOddsMath.LogCombination(Size2, Success2)
        Dim LogTotal As Double = ExactOddsMath.LogCombination(TotalSize, TotalSuccess)

        Return Log1 + Log2 - LogTotal
    End Function

    ''' <summary>
    ''' Exact power by conditioning on the total number of successes. For each total from 0 to N1 +
    ''' N2, ComputeBinomialTerms returns the conditional power and attained size. These are weighted
    ''' by the probability of that total under the alternative (Pm) and under the null (PMAlpha).
    ''' </summary>
    Public Sub ComputeExactPower(ByRef pPC As PassP2CType)
        pPC.N = pPC.N1 + pPC.N2
        pPC.Power = 0
        pPC.ActAlpha = 0
        Dim TotalAlpha As Double = 0

        For TotalSuccess As Double = 0 To pPC.N
            pPC.M = TotalSuccess
            ComputeBinomialTerms(pPC)
            pPC.Power = pPC.Power + pPC.CondPower * pPC.Pm
            TotalAlpha += pPC.ActAlpha * pPC.PMAlpha
        Next

        ' ActAlpha is reused inside ComputeBinomialTerms as the per-total conditional size, so the
        ' weighted sum is kept in TotalAlpha and stored only at the end.
        pPC.ActAlpha = TotalAlpha
    End Sub

    ''' <summary>
    ''' For the current total pPC.M, lists every feasible split of successes between the two groups.
    ''' It computes a statistic for each split chosen by pPC.ID, sorts and merges equal statistics,
    ''' and finds the largest tail of the sorted statistics whose null mass does not exceed
    ''' TargetAlpha. That tail's null mass becomes ActAlpha and its alternative mass, normalised by
    ''' Pm, becomes CondPower.
    ''' </summary>
    Public Sub ComputeBinomialTerms(ByRef pPC As PassP2CType)
        Dim TailAlpha() As Double = Nothing
        Dim NumUnique As Integer
        Dim TailPower() As Double = Nothing
        Dim UniqueStats() As Double = Nothing
        Dim Exp1 As Double
        Dim Exp2 As Double
        Dim Exp3 As Double
        Dim Exp4 As Double
        Dim Count As Integer
        Dim LogCoef As Double
        Dim Term1 As Double
        Dim Term2 As Double
        Dim Term3 As Double
        Dim Term4 As Double
        Dim K1 As Double
        Dim K2 As Double
        Dim Fail1 As Double
        Dim Fail2 As Double
        Dim NTotal As Double = pPC.N1 + pPC.N2
        Dim NRemain As Double = NTotal - pPC.M
        ' Group-1 successes run from 0 to Min(N1, M). Splits needing more than N2 group-2
        ' successes are skipped below.
        Dim Size As Integer = CInt(SpecialFunctions.Minimum(pPC.N1, pPC.M)) + 1
        Dim Stats(Size) As Double
        Dim Weights(Size) As Double
        Dim Probs(Size) As Double

        pPC.Pm = 0
        pPC.PMAlpha = 0
        Count = 0

        For k As Integer = 1 To Size
            K1 = k - 1
            K2 = pPC.M - K1
            If K2 <= pPC.N2 Then
                Count = Count + 1
                Fail1 = pPC.N1 - K1
                Fail2 = pPC.N2 - K2
                LogCoef = ComputeLogCoefficient(K1, K2, pPC.N1, pPC.N2)
                ' Weights hold the null-side weight of each split, and Probs the probability under
                ' P1 and P2. PMAlpha sums the same splits with both groups at P2.
                Weights(Count) = Exp(LogCoef)
                Probs(Count) = SpecialFunctions2.BivariateBinomialProbability(K1, K2, pPC.N1, pPC.N2, pPC.P1, pPC.P2)
                pPC.Pm = pPC.Pm + Probs(Count)
                pPC.PMAlpha = pPC.PMAlpha + SpecialFunctions2.BivariateBinomialProbability(K1, K2, pPC.N1, pPC.N2, pPC.P2, pPC.P2)

                ' ID 0 uses minus the log weight, so less probable splits score higher. ID 1 uses
                ' a Pearson-type sum over four cells, and any other ID a likelihood-ratio-type
                ' sum.
                Select Case pPC.ID
                    Case 0
                        Stats(Count) = -LogCoef

                    Case 1
                        ' Expected cells are the success and failure totals split in proportion to
                        ' N1 and N2. Example: N1 = N2 = 10, M = 8 and K1 = 6 give observed 6, 2,
                        ' 4, 8 against expected 4, 4, 6, 6, so the statistic is 1 + 1 + 0.667 +
                        ' 0.667 = 3.33.
                        Exp1 = pPC.M * pPC.N1 / NTotal
                        Exp2 = pPC.M * pPC.N2 / NTotal
                        Exp3 = NRemain * pPC.N1 / NTotal
                        Exp4 = NRemain * pPC.N2 / NTotal

                        If Exp1 > 0 Then
                            Term1 = (K1 - Exp1) * (K1 - Exp1) / Exp1
                        Else
                            Term1 = 0
                        End If
                        If Exp2 > 0 Then
                            Term2 = (K2 - Exp2) * (K2 - Exp2) / Exp2
                        Else
                            Term2 = 0
                        End If
                        If Exp3 > 0 Then
                            Term3 = (Fail1 - Exp3) * (Fail1 - Exp3) / Exp3
                        Else
                            Term3 = 0
                        End If
                        If Exp4 > 0 Then
                            Term4 = (Fail2 - Exp4) * (Fail2 - Exp4) / Exp4
                        Else
                            Term4 = 0
                        End If
                        Stats(Count) = Term1 + Term2 + Term3 + Term4

                    Case Else
                        Exp1 = pPC.M / NTotal * pPC.N1
                        Exp2 = pPC.M / NTotal * pPC.N2
                        Exp3 = NRemain / NTotal * pPC.N1
                        Exp4 = NRemain / NTotal * pPC.N2

                        ' Empty cells contribute zero rather than 0·log 0. With the same table as
                        ' above, the sum is 2.433 − 1.386 − 1.622 + 2.301 = 1.726, doubled to
                        ' 3.452.
                        If K1 > 0 Then
                            Term1 = K1 * Log(K1 / Exp1)
                        Else
                            Term1 = 0
                        End If
                        If K2 > 0 Then
                            Term2 = K2 * Log(K2 / Exp2)
                        Else
                            Term2 = 0
                        End If
                        If Fail1 > 0 Then
                            Term3 = Fail1 * Log(Fail1 / Exp3)
                        Else
                            Term3 = 0
                        End If
                        If Fail2 > 0 Then
                            Term4 = Fail2 * Log(Fail2 / Exp4)
                        Else
                            Term4 = 0
                        End If
                        Stats(Count) = (Term1 + Term2 + Term3 + Term4) * 2
                End Select
            End If
        Next

        Size = Count
        ' Only the first Count entries are filled, and those are what is passed. TailAlpha and
        ' TailPower receive the merged sums of Weights and Probs.
        CollapseTiedRanks(Size, Stats, Weights, Probs, NumUnique, UniqueStats, TailAlpha, TailPower)

        pPC.ActAlpha = 0
        pPC.CondPower = 0

        ' Running sums from the end make each TailAlpha and TailPower the mass of that unique
        ' statistic plus every later one in sorted order.
        For Count = NumUnique - 1 To 1 Step -1
            TailAlpha(Count) = TailAlpha(Count) + TailAlpha(Count + 1)
            TailPower(Count) = TailPower(Count) + TailPower(Count + 1)
        Next

        ' TailPower(1) is then the total alternative mass for this M, that is Pm. Dividing by it
        ' makes TailPower a conditional probability, and ComputeExactPower multiplies it back by
        ' Pm. A zero total skips the division.
        If TailPower(1) > 0 Then
            For Count = NumUnique To 1 Step -1
                TailPower(Count) = TailPower(Count) / TailPower(1)
            Next
        End If

        ' The scan takes the first index whose tail null mass is at or below TargetAlpha, which is
        ' the largest qualifying tail. If none qualifies, both results stay 0.
        For Count = 1 To NumUnique
            If TailAlpha(Count) <= pPC.TargetAlpha Then
                pPC.ActAlpha = TailAlpha(Count)
                pPC.CondPower = TailPower(Count)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Finds a pair of proportions that satisfies the null margin exactly. Method 0 keeps Root1 −
    ''' Root2 = Margin and method 1 keeps Root1 / Root2 = Margin. Any other method keeps the odds of
    ''' Root1 equal to Margin times the odds of Root2. Both roots are clamped to [0, 1] at the end.
    ''' </summary>
    Public Sub SolveCorrectionRoots(ByRef Method As Integer, ByRef N1 As Double, ByRef N2 As Double, ByRef Prop1 As Double, ByRef Prop2 As Double, ByRef Margin As Double, ByRef Root1 As Double, ByRef Root2 As Double)
        Dim CoefA As Double
        Dim Shift As Double
        Dim CoefB As Double
        Dim CoefC As Double
        Dim CoefD As Double
        Dim Failed As Integer
        Dim SizeRatio As Double

        Select Case Method
            Case 0
                ' The cubic's coefficients use SizeRatio = N2/N1, so N1 must be non-zero.
                SizeRatio = N2 / N1
                CoefA = 1 + SizeRatio
                CoefB = -(1 + SizeRatio + Prop1 + SizeRatio * Prop2 + Margin * (SizeRatio + 2))
                CoefC = Margin * Margin + Margin * (2 * Prop1 + SizeRatio + 1) + Prop1 + SizeRatio * Prop2
                CoefD = -Prop1 * Margin * (1 + Margin)
                Failed = 0

                If CoefA = 0 Then
                    Failed = 1
                Else
                    ' The root comes from the trigonometric form of the cubic: Shift removes the
                    ' quadratic term, U sets the scale with V's sign, and the arccosine of V/U³
                    ' picks the angle. A zero U³ falls back to the estimate below.
                    Shift = CoefB / (3 * CoefA)
                    Dim V As Double = Shift * Shift * Shift - CoefB * CoefC / (6 * CoefA * CoefA) + CoefD / (2 * CoefA)
                    Dim U As Double = Sign(V) * Sqrt(Abs(Shift * Shift - CoefC / (3 * CoefA)))
                    Dim Cube As Double = U * U * U
                    If Cube = 0 Then
                        Failed = 1
                    Else
                        Dim Cosine As Double = V / Cube
                        Cube = 0.3333333333333333 * (AppGlobals.PiValue + SpecialFunctions.ArcCosine(Cosine))
                        Root1 = 2 * U * Cos(Cube) - Shift
                        Root2 = Root1 - Margin
                    End If
                End If

                ' The fallback shifts Prop1 by half the margin toward Prop2's side and keeps the
                ' difference exact. Example: 0.3 and 0.5 with Margin −0.1 give Root1 = 0.35 and
                ' Root2 = 0.45.
                If Failed = 1 Then
                    If Prop1 < Prop2 Then
                        Root1 = Prop1 - Margin / 2
                    Else
                        Root1 = Prop1 + Margin / 2
                    End If
                    Root2 = Root1 - Margin
                End If

            ' Method 1 takes the smaller quadratic root. Example with N1 = N2, Prop1 = 0.3, Prop2
            ' = 0.5 and Margin 0.8: A = 2, B = −2.5 and C = 0.64, so Root1 = (2.5 − 1.063) / 4 =
            ' 0.359 and Root2 = 0.449.
            Case 1
                SizeRatio = N2 / N1
                CoefA = 1 + SizeRatio
                CoefB = Margin * (1 + SizeRatio * Prop2) + SizeRatio + Prop1
                CoefB = -CoefB
                CoefC = Margin * (Prop1 + Prop2 * SizeRatio)
                Failed = 0

                If CoefA = 0 Then
                    Failed = 1
                Else
                    Shift = CoefB * CoefB - 4 * CoefA * CoefC
                    If Shift >= 0 Then
                        Root1 = (-CoefB - Sqrt(Shift)) / (2 * CoefA)
                        Root2 = Root1 / Margin
                    Else
                        Failed = 1
                    End If
                End If

                ' A negative discriminant falls back to the size-weighted mean proportion for
                ' Root1, with Root2 derived from the ratio. Margin must be non-zero for this
                ' division.
                If Failed = 1 Then
                    Root1 = (N1 * Prop1 + N2 * Prop2) / (N1 + N2)
                    Root2 = Root1 / Margin
                End If

            Case Else
                ' For odds-ratio margins, a Margin of 1 makes CoefA zero. That case uses the
                ' size-weighted mean for Root2, which with Margin 1 also equals Root1.
                CoefA = N2 * (Margin - 1)
                CoefC = N1 * Prop1 + N2 * Prop2
                CoefB = N1 * Margin + N2 - CoefC * (Margin - 1)
                CoefC = -CoefC
                Failed = 0

                If CoefA = 0 Then
                    Failed = 1
                Else
                    Shift = CoefB * CoefB - 4 * CoefA * CoefC
                    If Shift >= 0 Then
                        ' Root1 is derived from Root2 by scaling its odds by Margin. That relation
                        ' is what keeps the odds ratio exact.
                        Root2 = (-CoefB + Sqrt(Shift)) / (2 * CoefA)
                        Root1 = Root2 * Margin / (1 + Root2 * (Margin - 1))
                    Else
                        Failed = 1
                    End If
                End If

                If Failed = 1 Then
                    Root2 = (N1 * Prop1 + N2 * Prop2) / (N1 + N2)
                    Root1 = Root2 * Margin / (1 + Root2 * (Margin - 1))
                End If
        End Select

        If Root1 < 0 Then Root1 = 0
        If Root1 > 1 Then Root1 = 1
        If Root2 < 0 Then Root2 = 0
        If Root2 > 1 Then Root2 = 1
    End Sub

    ''' <summary>
    ''' Computes the observed statistic for each active entry for one table with Success1 of N1 and
    ''' Success2 of N2. It builds the cell record through ExactOddsMath.UpdateCellTotals. Tests 0–4
    ''' are z-type forms. Tests 5–7 call ProportionIntervals routines selected by pP2.ParmType and
    ''' take the negated Tau.
    ''' </summary>
    Public Sub ComputeTestStatistics(ByRef Success1 As Integer, ByRef Success2 As Integer, ByRef N1 As Integer, ByRef N2 As Integer, ByRef pP2 As P2Type, ByRef pPC As PassP2Type)
        Dim Stats As LinearModelTypes.TermStatistics
        Dim Cells As PassStructures.ParameterSet
        Dim DiffObs As Double
        Dim Se As Double
        Dim Prop1 As Double
        Dim Prop2 As Double
        Dim Fail1 As Double
        Dim Fail2 As Double
        Dim SePooled As Double
        Dim DiffAdj As Double

        ' Theta2 and Gamma hold the group sizes, and Kappa, Nu, Lambda and Xi the four cell
        ' counts. ZeroMethod and ZeroValue are passed through as Index and Rho for
        ' UpdateCellTotals.
        Cells.Theta2 = N1
        Cells.Gamma = N2
        Cells.Delta2 = N1 + N2
        Cells.Kappa = Success1
        Cells.Nu = Success2
        Cells.Lambda = N1 - Success1
        Cells.Xi = N2 - Success2
        Cells.Count = 0
        Cells.Index = pPC.ZeroMethod
        Cells.Rho = pPC.ZeroValue
        ExactOddsMath.UpdateCellTotals(Cells)
        DiffObs = Cells.Epsilon - Cells.Zeta

        ' Every ZCalc starts at the not-applicable marker. Inactive entries, and entries whose
        ' standard error is zero, keep that marker, so the exact enumeration skips them.
        For k As Integer = 0 To pPC.NumTests
            pPC.T(k).ZCalc = AppGlobals.MinDoubleLimit
        Next

        If pPC.T(0).Active Then
            ' Entries 0 and 2 use the Eta-based standard error and entries 1 and 3 the
            ' separate-variance form. All of them negate the distance from P1H0.Difference, so the
            ' sign convention matches the rejection rules in ComputeExactPowerTrials.
            Se = Sqrt(Abs(Cells.Eta * (1 - Cells.Eta) * (1 / Cells.Theta2 + 1 / Cells.Gamma)))
            If Se > 0 Then
                pPC.T(0).ZCalc = -(DiffObs - pP2.P1H0.Difference) / Se
            End If
        End If

        If pPC.T(1).Active Then
            Se = Sqrt(Abs(Cells.Epsilon * (1 - Cells.Epsilon) / Cells.Theta2 + Cells.Zeta * (1 - Cells.Zeta) / Cells.Gamma))
            If Se > 0 Then
                pPC.T(1).ZCalc = -(DiffObs - pP2.P1H0.Difference) / Se
            End If
        End If

        If pPC.T(2).Active Then
            Se = Sqrt(Abs(Cells.Eta * (1 - Cells.Eta) * (1 / Cells.Theta2 + 1 / Cells.Gamma)))
            If Se > 0 Then
                ' Entries 2 and 3 reduce the absolute distance by 0.5·(1/N1 + 1/N2) and then
                ' restore its sign. With N1 = N2 = 10, a distance of 0.25 and Se 0.2, this gives
                ' (0.25 − 0.1) / 0.2 = 0.75.
                pPC.T(2).ZCalc = (Abs(-DiffObs + pP2.P1H0.Difference) - 0.5 * (1 / Cells.Theta2 + 1 / Cells.Gamma)) / Se * Sign(-DiffObs + pP2.P1H0.Difference)
            End If
        End If

        If pPC.T(3).Active Then
            Se = Sqrt(Abs(Cells.Epsilon * (1 - Cells.Epsilon) / Cells.Theta2 + Cells.Zeta * (1 - Cells.Zeta) / Cells.Gamma))
            If Se > 0 Then
                pPC.T(3).ZCalc = (Abs(-DiffObs + pP2.P1H0.Difference) - 0.5 * (1 / Cells.Theta2 + 1 / Cells.Gamma)) / Se * Sign(-DiffObs + pP2.P1H0.Difference)
            End If
        End If

        If pPC.T(4).Active Then
            Prop1 = Cells.Epsilon
            Prop2 = Cells.Zeta
            Fail1 = 1 - Prop1
            Fail2 = 1 - Prop2
            ' Entry 4 needs at least three observations for its divisor N1 + N2 − 2. It uses cell
            ' counts weighted by the complementary rates, so 10 + 10 divides by 18 and then
            ' multiplies by 0.2.
            If N1 + N2 < 3 Then
                pPC.T(4).ZCalc = 0
            Else
                SePooled = Cells.Kappa * Fail1 + Cells.Nu * Fail2
                SePooled /= Cells.Theta2 + Cells.Gamma - 2
                SePooled *= 1 / Cells.Theta2 + 1 / Cells.Gamma
                SePooled = Sqrt(Abs(SePooled))
                DiffAdj = Prop1 - Prop2 - pP2.P1H0.Difference
                If SePooled > 0 Then
                    pPC.T(4).ZCalc = -DiffAdj / SePooled
                Else
                    pPC.T(4).ZCalc = 0
                End If
            End If
        End If

        If pPC.T(5).Active Then
            ' Stats.Count 0, 1 and 2 distinguish entries 5, 6 and 7 for the ProportionIntervals
            ' routines. Difference scales use ComputeCubicBound, ratio uses ComputeWaldNode, and
            ' other scales use ComputeBetaNode.
            Stats.Count = 0
            Stats.Parameters.Kappa = Cells.Kappa
            Stats.Parameters.Lambda = Cells.Lambda
            Stats.Parameters.Nu = Cells.Nu
            Stats.Parameters.Xi = Cells.Xi
            Select Case pP2.ParmType
                Case 0, 1
                    Stats.Threshold = pP2.P1H0.Difference
                    ProportionIntervals.ComputeCubicBound(Stats)
                Case 2
                    Stats.UpperLimit = pP2.P1H0.Ratio
                    ProportionIntervals.ComputeWaldNode(Stats)
                Case Else
                    Stats.Psi = pP2.P1H0.OddsRatio
                    ProportionIntervals.ComputeBetaNode(Stats)
            End Select
            pPC.T(5).ZCalc = -Stats.Tau
        End If

        If pPC.T(6).Active Then
            Stats.Count = 1
            Stats.Parameters.Kappa = Cells.Kappa
            Stats.Parameters.Lambda = Cells.Lambda
            Stats.Parameters.Nu = Cells.Nu
            Stats.Parameters.Xi = Cells.Xi
            Select Case pP2.ParmType
                Case 0, 1
                    Stats.Threshold = pP2.P1H0.Difference
                    ProportionIntervals.ComputeCubicBound(Stats)
                Case 2
                    Stats.UpperLimit = pP2.P1H0.Ratio
                    ProportionIntervals.ComputeWaldNode(Stats)
                Case Else
                    Stats.Psi = pP2.P1H0.OddsRatio
                    ProportionIntervals.ComputeBetaNode(Stats)
            End Select
            pPC.T(6).ZCalc = -Stats.Tau
        End If

        If pPC.T(7).Active Then
            Stats.Count = 2
            Stats.Parameters.Kappa = Cells.Kappa
            Stats.Parameters.Lambda = Cells.Lambda
            Stats.Parameters.Nu = Cells.Nu
            Stats.Parameters.Xi = Cells.Xi
            Select Case pP2.ParmType
                Case 0, 1
                    Stats.Threshold = pP2.P1H0.Difference
                    ProportionIntervals.ComputeCubicBound(Stats)
                    pPC.T(7).ZCalc = -Stats.Tau
                Case 2
                    Stats.UpperLimit = pP2.P1H0.Ratio
                    ProportionIntervals.ComputeWaldNode(Stats)
                    pPC.T(7).ZCalc = -Stats.Tau
                ' For odds-ratio scales, entry 7 is given no statistic and keeps the
                ' not-applicable marker.
                Case Else
                    Stats.Psi = pP2.P1H0.OddsRatio
                    pPC.T(7).ZCalc = AppGlobals.MinDoubleLimit
            End Select
        End If
    End Sub

End Module
End Namespace
