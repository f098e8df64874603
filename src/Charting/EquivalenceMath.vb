' Computes power for a test comparing log(R) with log(R0), with the spread taken from a
' coefficient of variation, plus chi-square helpers and a column reader. InitializeEquivalence
' resolves N2, then ComputeCriticalValues turns Alpha into the critical point Xa or the pair
' Xa1/Xa2 on ted. ComputeEquivalencePower maps those points through InterpolateTabulated into
' BetaTrial and PowerTrial. Both compute routines rebuild Sigma and SigmaXbar from COV, N1 and N2
' themselves. ComputeComplementPower supplies the CV2 that ComputeTailProbabilities reads.
Namespace Charting
Module EquivalenceMath
    ''' <summary>
    ''' A non-positive R0 or R maps to a log of -9 instead of raising an error.
    ''' </summary>
    Public Sub ComputeEquivalencePower(ByRef ed As PassEquivalenceTypes.PASSEquivRType)
        If ed.R0Val > 0.0 Then ' Calculate log of R0 if R0 is positive
            ed.LnR0Val = Math.Log(ed.R0Val)
        Else ' If R0 <= 0 then assign LnR0 as -9
            ed.LnR0Val = -9.0
        End If
        If (ed.RVal > 0.0) Then ' Calculate log of R if R is positive
            ed.LnRVal = Math.Log(ed.RVal)
        Else
            ed.LnRVal = -9.0
        End If

        ' Sigma = sqrt(ln(COV² + 1)), e.g. COV = 1 gives about 0.833. SigmaXbar scales it by
        ' sqrt(1/N1 + 1/N2), 0.447 for N1 = N2 = 10, and falls back to Sigma when the sizes give
        ' no degrees of freedom.
        ed.Sigma = Math.Sqrt(Math.Log(ed.COV * ed.COV + 1.0))
        ed.DF = ed.N1 + ed.N2 - 2.0
        If ((ed.N1 > 0.0) And (ed.N2 > 0.0) And (ed.N1 + ed.N2 > 2.0)) Then
            ed.SigmaXbar = ed.Sigma * Math.Sqrt(1.0 / ed.N1 + 1.0 / ed.N2)
        Else
            ed.SigmaXbar = ed.Sigma
        End If

        ' prevent from dividing by zero when lnr0val-lnrval=0
        If ((ed.LnR0Val - ed.LnRVal) = 0) Then
            ed.LnRVal = ed.LnR0Val + (AppGlobals.Epsilon10 * (ed.Sigma + ed.Sigma))
        End If

        Dim LnRDelta As Double
        ' LnRDelta is the log-ratio gap in SigmaXbar units. Each TDD subtracts that gap and adds
        ' it back, so TDD equals Xa / SigmaXbar up to rounding, and the gap reaches
        ' InterpolateTabulated only through its third argument.
        LnRDelta = (ed.LnR0Val - ed.LnRVal) / ed.SigmaXbar
        Dim BetaU, BetaL, TDD As Double
        Select Case ed.AltHypo
            ' Case 1 reports the tabulated value as beta and case 2 as power. Other values are
            ' two-sided, with the two standardized points ordered before their difference becomes
            ' beta.
            Case 1
                TDD = (ed.Xa - (ed.LnR0Val - ed.LnRVal)) / ed.SigmaXbar + LnRDelta
                ed.BetaTrial = SpecialFunctions2.InterpolateTabulated(TDD, ed.DF, LnRDelta)
                ed.PowerTrial = 1.0 - ed.BetaTrial
            Case 2
                TDD = (ed.Xa - (ed.LnR0Val - ed.LnRVal)) / ed.SigmaXbar + LnRDelta
                ed.PowerTrial = SpecialFunctions2.InterpolateTabulated(TDD, ed.DF, LnRDelta)
                ed.BetaTrial = 1.0 - ed.PowerTrial
            Case Else
                Dim TDD1 As Double
                Dim TDD2 As Double
                TDD2 = (ed.Xa2 - (ed.LnR0Val - ed.LnRVal)) / ed.SigmaXbar + LnRDelta
                TDD1 = (ed.Xa1 - (ed.LnR0Val - ed.LnRVal)) / ed.SigmaXbar + LnRDelta
                If TDD2 < TDD1 Then
                    SpecialFunctions.SwapDoubleValues(TDD2, TDD1)
                End If
                BetaL = SpecialFunctions2.InterpolateTabulated(TDD1, ed.DF, LnRDelta)
                BetaU = SpecialFunctions2.InterpolateTabulated(TDD2, ed.DF, LnRDelta)
                ed.BetaTrial = BetaU - BetaL
                ed.PowerTrial = 1.0 - ed.BetaTrial
        End Select ' Case AltHypo

    End Sub

    ''' <summary>
    ''' Maps Alpha to a level DY of 1 - Alpha, Alpha or Alpha/2 and takes the Student t quantile at
    ''' N1 + N2 - 2 degrees of freedom, or at 5 when the sizes are not usable. It then scales the
    ''' quantile by SigmaXbar. DF is updated only in the usable-size branch.
    ''' </summary>
    Public Sub ComputeCriticalValues(ByRef ed As PassEquivalenceTypes.PASSEquivRType)

        Dim DY As Double
        Select Case ed.AltHypo
            Case 1
                DY = 1.0 - (ed.Alpha)
            Case 2
                DY = ed.Alpha
            Case Else ' two-tail test
                DY = (ed.Alpha / 2.0)
        End Select 'Case AltHypo

        ed.Sigma = Math.Sqrt(Math.Log(ed.COV * ed.COV + 1.0))

        Dim tValue As Double
        If ((ed.N1 > 0.0) And (ed.N2 > 0.0) And (ed.N1 + ed.N2 > 2.0)) Then
            ed.SigmaXbar = ed.Sigma * Math.Sqrt(1.0 / ed.N1 + 1.0 / ed.N2)
            ed.DF = ed.N1 + ed.N2 - 2.0
            tValue = SpecialFunctions2.StudentTQuantile(DY, ed.DF)
        Else
            Dim x As Double
            x = 5.0
            tValue = SpecialFunctions2.StudentTQuantile(DY, x)
            ed.SigmaXbar = ed.Sigma
        End If ' If ( N1 > 0 and ...) Then ...

        Select Case ed.AltHypo
            Case 1, 2
                ed.Xa = tValue * ed.SigmaXbar
            ' The two-sided points are ±tValue·SigmaXbar; a negative tValue gives Xa1 > Xa2, which
            ' the swap puts back in order.
            Case Else
                ed.Xa2 = tValue * ed.SigmaXbar
                ed.Xa1 = -tValue * ed.SigmaXbar
                If (ed.Xa1 > ed.Xa2) Then
                    SpecialFunctions.SwapDoubleValues(ed.Xa1, ed.Xa2)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Resets the iteration state. With UseR = 1 it treats N2 as a ratio to N1, keeps that ratio in
    ''' NRatio and rounds N1·ratio up, so N1 = 20 with ratio 0.33 gives 6.6 and then N2 = 7.
    ''' </summary>
    Public Sub InitializeEquivalence(ByRef ed As PassEquivalenceTypes.PASSEquivRType, ByRef ted As PassEquivalenceTypes.PASSEquivRType, ByRef LastArray(,) As Double)
        ed.Finish = 0
        ed.iter = 0
        ed.Old1 = AppGlobals.MinDoubleLimit
        ed.Old2 = AppGlobals.MinDoubleLimit
        ed.Power = 1.0 - ed.Beta
        If (ed.UseR = 1) Then
            ed.NRatio = ed.N2
            ed.N2 = Math.Abs(Int(-ed.N1 * ed.N2))
        End If
        If ed.N2 < 1.0 Then ed.N2 = 1.0

        ' Critical values are computed on ted, and the output column index comes from ted.J; rows
        ' 3 and 4 both receive COV.
        ted = ed
        ComputeCriticalValues(ted)
        ' Output the Parameters
        LastArray(1, ted.J) = ted.R0Val
        LastArray(2, ted.J) = ted.RVal
        LastArray(3, ted.J) = ted.COV
        LastArray(4, ted.J) = ted.COV
        LastArray(5, ted.J) = ted.Alpha
        LastArray(6, ted.J) = ted.Beta
        LastArray(7, ted.J) = ted.N1
        LastArray(8, ted.J) = ted.N2
    End Sub

    ''' <summary>
    ''' Noncentrality is r1·nz1², e.g. r1 = 0.1 and nz1 = 50 give 250; beta is the
    ''' NoncentralChiSquareCdf value at the cut-off CV2.
    ''' </summary>
    Public Sub ComputeTailProbabilities(ByRef nz1 As Double, ByRef v1 As Double, ByRef r1 As Double, ByRef CV2 As Double, ByRef beta As Double, ByRef Power As Double)
        Dim x As Double
        x = r1 * nz1 * nz1
        beta = SpecialFunctions2.NoncentralChiSquareCdf(CV2, v1, x)
        Power = 1.0 - beta
    End Sub

    ''' <summary>
    ''' CV2 is the ChiSquareQuantile at 1 - r1 with v1 degrees of freedom, in the form
    ''' ComputeTailProbabilities reads as its cut-off.
    ''' </summary>
    Public Sub ComputeComplementPower(ByRef r1 As Double, ByRef ra As Double, ByRef v1 As Double, ByRef CV2 As Double)
        ra = 1.0 - r1
        CV2 = SpecialFunctions2.ChiSquareQuantile(ra, v1)
    End Sub

    Public Sub ResetPowerState(ByRef Iteration2 As Integer, ByRef Iteration3 As Integer, ByRef I As Integer, ByRef OldValue1 As Double, ByRef OldValue2 As Double, ByRef Value1 As Double, ByRef Value2 As Double, ByRef Alpha As Double, ByRef Beta As Double, ByRef N1 As Double, ByRef Arr(,) As Double, ByRef Power As Double)
        Iteration2 = 0
        Iteration3 = 0
        Value1 = Arr(1, I)
        Value2 = Arr(2, I)
        N1 = Arr(3, I)
        If (N1 < 1.0) Then
            N1 = 1.0
        End If
        Alpha = Arr(4, I)
        Beta = Arr(5, I)
        Power = 1.0 - Beta
        OldValue1 = AppGlobals.MinDoubleLimit
        OldValue2 = AppGlobals.MinDoubleLimit
    End Sub
End Module
End Namespace
