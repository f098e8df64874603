' Supports a two-arm design with clustered binary outcomes, where the second probability is
' derived from P1 and an odds ratio. TrimTadArrays compacts the input lists, LoadTadParameters
' fills the scalars from one Params column, and ComputeAdjustedRate turns a difference and two
' standard errors into power. SolveIteratively searches for the odds ratio at which its Gap term
' reaches zero, calling ComputeStandardError on each step. That routine applies one of four
' cluster variance factors chosen by DesignType, and writes the MinDoubleLimit sentinel to both
' errors when the factor is not positive.
Imports System.Math
Namespace Charting
Module TadBoundsModule
    Sub TrimTadArrays(ByRef PassTAD As SampleSizeTypes.PassTADType, ByRef CaseProbNewCnt As Integer, ByRef CaseProbNew() As Double, ByRef CaseProbCnt As Integer, ByRef CaseProb() As Double, ByRef MaxCasesCnt As Integer, ByRef MaxCases() As Double, ByRef ErrNum As String)
        Dim i As Integer, i1 As Integer 'Loop counters

        With PassTAD
            ' SolveFor 6 goes straight to the CaseProb pass.
            Select Case .SolveFor
            Case 6
                GoTo RcProbs
            End Select
            'Remove cases with a zero or one case probability
            For i = 1 To CShort(CaseProbNewCnt)
                If i > CaseProbNewCnt Then Exit For
                ' Only values exactly 0 or 1 are dropped here, whereas the CaseProb pass below
                ' drops anything at or beyond the ends of (0, 1). Shifting and the step-back of i
                ' work the same way in every pass.
                If CaseProbNew(i) = 1 Or CaseProbNew(i) = 0 Then
                    For i1 = i + 1 To CaseProbNewCnt
                        CaseProbNew(i1 - 1) = CaseProbNew(i1)
                    Next i1
                    CaseProbNewCnt = CaseProbNewCnt - 1
                    ' When a list runs empty, ErrNum is set and the routine returns at once, so
                    ' the lists after it are left as they came in.
                    If CaseProbNewCnt = 0 Then
                        ErrNum = StringTable5.GetResourceId(1263153)
                        Exit Sub
                    End If
                    i = i - 1
                End If
            Next i
            ReDim Preserve CaseProbNew(CaseProbNewCnt)
RcProbs:
            'Remove cases with zero or one probabilities
            For i = 1 To CShort(CaseProbCnt)
                If i > CaseProbCnt Then Exit For
                If CaseProb(i) <= 0 Or CaseProb(i) >= 1 Then
                    For i1 = i + 1 To CaseProbCnt
                        CaseProb(i1 - 1) = CaseProb(i1)
                    Next i1
                    CaseProbCnt = CaseProbCnt - 1
                    If CaseProbCnt = 0 Then
                        ErrNum = StringTable5.GetResourceId(1263333)
                        Exit Sub
                    End If
                    i = i - 1
                End If
            Next i
            ReDim Preserve CaseProb(CaseProbCnt)

            'Remove cases with zero maximum cases per cluster
            For i = 1 To CShort(MaxCasesCnt)
                If i > MaxCasesCnt Then Exit For
                If MaxCases(i) = 0 Then
                    For i1 = i + 1 To MaxCasesCnt
                        MaxCases(i1 - 1) = MaxCases(i1)
                    Next i1
                    MaxCasesCnt = MaxCasesCnt - 1
                    If MaxCasesCnt = 0 Then
                        ErrNum = StringTable5.GetResourceId(1220724)
                        Exit Sub
                    End If
                    i = i - 1
                End If
            Next i
            ReDim Preserve MaxCases(MaxCasesCnt)
        End With
    End Sub
    Sub LoadTadParameters(ByRef ErrCount As Integer, ByRef IterCount As Integer, ByRef Row As Integer, ByRef Lower As Double, ByRef Upper As Double, ByRef ClusterSize As Integer, ByRef OddsRatio As Double, ByRef P1 As Double, ByRef P2 As Double, ByRef Sd0 As Double, ByRef Sd1 As Double, ByRef Diff As Double, ByRef Rho As Double, ByRef Alpha As Double, ByRef Power As Double, ByRef N1 As Double, ByRef N2 As Double, ByRef R As Double, ByRef Params(,) As Double, ByRef Beta As Double, ByRef PassTAD As SampleSizeTypes.PassTADType)
        Dim NTotal As Double, VarNull As Double, VarAlt As Double

        ErrCount = 0
        IterCount = 0
        Power = Params(1, Row)
        N1 = Fix(Params(2, Row))
        If N1 < 1 Then
            N1 = 1
        End If
        If PassTAD.UseR = 0 Then
            N2 = Fix(Params(3, Row))
        Else
            R = Params(3, Row)
            ' Abs(Int(-N1*R)) rounds N1*R up, e.g. N1 = 10 and R = 0.55 give 6.
            N2 = Abs(Int(-N1 * R))
        End If
        If N2 < 1 Then
            N2 = 1
        End If
        NTotal = N1 + N2
        ClusterSize = CInt(Params(4, Row))
        P1 = Params(5, Row)
        OddsRatio = Params(6, Row)
        Rho = Params(7, Row)
        ' P2 has OddsRatio times the odds of P1: P1 = 0.2 and OddsRatio = 2 give 0.4/1.2 = 0.333,
        ' whose odds of 0.5 are twice 0.25.
        P2 = OddsRatio * P1 / (1 - P1 + OddsRatio * P1)
        If PassTAD.StatType = 0 Then
            Diff = P2 - P1
        Else
            Diff = Log(OddsRatio)
        End If
        Alpha = Params(8, Row)
        ' The null variance uses the pooled proportion, and the alternative averages each arm's
        ' p(1-p) by size. A StatType other than 0 stores reciprocal square roots.
        VarNull = (N1 * P2 + N2 * P1) * (N1 * (1 - P2) + N2 * (1 - P1)) / NTotal ^ 2
        If PassTAD.StatType = 0 Then
            Sd0 = Sqrt(VarNull)
        Else
            Sd0 = 1 / Sqrt(VarNull)
        End If
        VarAlt = (N1 * P2 * (1 - P2) + N2 * P1 * (1 - P1)) / NTotal
        If PassTAD.StatType = 0 Then
            Sd1 = Sqrt(VarAlt)
        Else
            Sd1 = 1 / Sqrt(VarAlt)
        End If
        Beta = 1 - Power
        Lower = AppGlobals.MinDoubleLimit
        Upper = AppGlobals.MinDoubleLimit
    End Sub
    Sub ComputeAdjustedRate(ByRef Sides As Integer, ByRef Diff As Double, ByRef Se0 As Double, ByRef Se1 As Double, ByRef Alpha As Double, ByRef Beta As Double, ByRef Power As Double)
        Dim ZAlpha As Double
        Dim Z As Double

        ' Sides 0 uses the 1 - Alpha quantile and Sides 1 uses 1 - Alpha/2; any other value leaves
        ' ZAlpha at 0.
        Select Case Sides
        Case 0
            ZAlpha = SpecialFunctions2.NormalQuantileIterative(1 - Alpha)
        Case 1
            ZAlpha = SpecialFunctions2.NormalQuantileIterative(1 - Alpha / 2)
        End Select
        ' Z = (Se0*ZAlpha - |Diff|)/Se1, so Se0 = 0.1, Se1 = 0.12, Diff = 0.3 and ZAlpha = 1.645
        ' give Z = -1.129, and Beta is NormalCdf at that point.
        Z = Se0 * ZAlpha / Se1 - Abs(Diff) / Se1
        Beta = SpecialFunctions2.NormalCdf(Z)
        Power = 1 - Beta
    End Sub
    Sub SolveIteratively(ByRef Status As Integer, ByRef IterCount As Integer, ByRef MaxIter As Double, ByRef DesignType As Integer, ByRef StatType As Integer, ByRef Sides As Integer, ByRef ClusterSize As Integer, ByRef Ratio As Double, ByRef P1 As Double, ByRef P2 As Double, ByRef Diff As Double, ByRef Se0 As Double, ByRef Se1 As Double, ByRef Sd0 As Double, ByRef Sd1 As Double, ByRef Rho As Double, ByRef Alpha As Double, ByRef Power As Double, ByRef N1 As Double, ByRef N2 As Double, ByRef Params(,) As Double, ByRef Lower As Double, ByRef Upper As Double, ByRef Direction As Integer)
        Dim MinDiff As Double, Gap As Double, Term1 As Double, StepSize As Double, Term2 As Double
        Dim NTotal As Double, VarNull As Double, VarAlt As Double, ZAlpha As Double, ZPower As Double

        ' Here the quantiles are taken at Alpha and Alpha/2 themselves, and ZPower is taken at
        ' Power.
        Select Case Sides
        Case 0
            ZAlpha = SpecialFunctions2.NormalQuantileIterative(Alpha)
        Case 1
            ZAlpha = SpecialFunctions2.NormalQuantileIterative(Alpha / 2)
        End Select
        ZPower = SpecialFunctions2.NormalQuantileIterative(Power)
        ' The search starts at Ratio 1, where P2 equals P1 and Diff is 0, with a whole-unit step.
        ' MinDiff holds the smallest non-negative Gap seen so far and is the only stopping test
        ' besides MaxIter.
        MinDiff = 1.0E+200
        Ratio = 1
        StepSize = 1
        NTotal = N1 + N2
        Do
            IterCount = IterCount + 1
            P2 = Ratio * P1 / (1 - P1 + Ratio * P1)
            If StatType = 0 Then
                Diff = P2 - P1
            Else
                Diff = Log(Ratio)
            End If
            NTotal = N1 + N2
            VarNull = (N1 * P2 + N2 * P1) * (N1 * (1 - P2) + N2 * (1 - P1)) / NTotal ^ 2
            If StatType = 0 Then
                Sd0 = Sqrt(VarNull)
            Else
                Sd0 = 1 / Sqrt(VarNull)
            End If
            VarAlt = (N1 * P2 * (1 - P2) + N2 * P1 * (1 - P1)) / NTotal
            If StatType = 0 Then
                Sd1 = Sqrt(VarAlt)
            Else
                Sd1 = 1 / Sqrt(VarAlt)
            End If
            ComputeStandardError(DesignType, Se0, Se1, Sd0, Sd1, N1, N2, ClusterSize, Rho)
            If Se0 <> AppGlobals.MinDoubleLimit And Se1 <> AppGlobals.MinDoubleLimit Then
                ' Gap is (ZPower - Se0*ZAlpha/Se1)^2 minus (Diff/Se1)^2, and it changes sign where
                ' the effect term overtakes the other.
                Term1 = (ZPower - Se0 * ZAlpha / Se1) ^ 2
                Term2 = (Diff / Se1) ^ 2
                Gap = Term1 - Term2
            Else
                IterCount = CInt(MaxIter)
            End If
            ' Direction 0 walks Ratio upward. A negative Gap means the step went past the sign
            ' change, so Ratio steps back, the step is cut tenfold, and the walk moves on. From 1
            ' with step 1, a first negative Gap at 3 sends Ratio to 2.1, then 2.2, and so on.
            Select Case Direction
            Case 0
                If Gap < 0 Then
                    Ratio = Ratio - StepSize
                    StepSize = StepSize * 0.1
                    Ratio = Ratio + StepSize
                ElseIf Abs(Gap) < MinDiff Then
                    Ratio = Ratio + StepSize
                    MinDiff = Abs(Gap)
                ElseIf Gap > 0 Then
                    Ratio = Ratio + StepSize
                End If
            Case 1
                ' Direction 1 mirrors this downward. A step that would take Ratio to 0 or below is
                ' undone and retried with a tenth of the step.
                If Gap < 0 Then
                    Ratio = Ratio + StepSize
                    StepSize = StepSize * 0.1
                    Ratio = Ratio - StepSize
                ElseIf Abs(Gap) < MinDiff Then
                    Ratio = Ratio - StepSize
                    If Ratio <= 0 Then
                        Ratio = Ratio + StepSize
                        StepSize = StepSize * 0.1
                        Ratio = Ratio - StepSize
                    End If
                    MinDiff = Abs(Gap)
                ElseIf Gap > 0 Then
                    Ratio = Ratio - StepSize
                End If
            End Select
        Loop Until Abs(MinDiff) < 1.0E-11 Or IterCount > MaxIter
        ' On exit, Diff is recomputed as an absolute difference of probabilities, or as Log(Ratio)
        ' otherwise.
        If StatType = 0 Then
            Diff = Abs(P2 - P1)
        Else
            Diff = Log(Ratio)
        End If
    End Sub
    Sub ComputeStandardError(ByRef DesignType As Integer, ByRef Se0 As Double, ByRef Se1 As Double, ByRef Sd0 As Double, ByRef Sd1 As Double, ByRef N1 As Double, ByRef N2 As Double, ByRef ClusterSize As Integer, ByRef Rho As Double)
        Dim Factor As Double
        Dim k As Integer
        Dim SumTerm As Double
        Dim NTotal As Double = N1 + N2

        ' Each case scales 1/N1 + 1/N2 = NTotal/(N1*N2) by a cluster factor: case 0 by (1 +
        ' (m-1)Rho)/m, case 1 by a sum over k of terms weighted by Rho^(m-k) divided by m^2, case
        ' 2 by (m + 2(m-1)Rho)/m^2, and anything else by 1/m.
        Select Case DesignType
        Case 0
            ' N1 = N2 = 50, m = 10 and Rho = 0.05 give 100*1.45/25000 = 0.0058, so each error is
            ' about 0.0762 times its SD.
            Factor = NTotal * (1 + (ClusterSize - 1.0) * Rho) / (ClusterSize * N1 * N2)
        Case 1
            ' For m = 3 and Rho = 0.5 the sum is 3 + 2*(1*0.25 + 2*0.5) = 5.5, which is then
            ' divided by m^2 = 9.
            SumTerm = ClusterSize
            For k = 1 To ClusterSize - 1
                SumTerm = SumTerm + 2 * k * Rho ^ (ClusterSize - k)
            Next k
            Factor = NTotal * SumTerm / (ClusterSize ^ 2 * N1 * N2)
        Case 2
            Factor = NTotal * (ClusterSize + 2.0 * (ClusterSize - 1.0) * Rho) / (ClusterSize ^ 2 * N1 * N2)
        Case Else
            Factor = NTotal / (ClusterSize * N1 * N2)
        End Select
        ' A non-positive factor gives both errors the MinDoubleLimit sentinel, which
        ' SolveIteratively checks before it uses them.
        If Factor > 0 Then
            Factor = Sqrt(Factor)
            Se0 = Factor * Sd0
            Se1 = Factor * Sd1
        Else
            Se0 = AppGlobals.MinDoubleLimit
            Se1 = AppGlobals.MinDoubleLimit
        End If
    End Sub
End Module
End Namespace
