' Prepares the two-arm input set in which both probabilities are given directly.
' TrimTadArrays-style compaction in TrimAltTadArrays shrinks the 1-based CaseProbNew, CaseProb and
' MaxCases lists in place, dropping unusable entries and reporting through ErrNum if a list
' empties. LoadAltTadParameters reads one Params column into the arm sizes, the probabilities, the
' effect measure, and the null and alternative standard deviations.
Imports System.Math
Namespace Charting
Module TadBoundsAltModule
    Sub TrimAltTadArrays(ByRef PassTAD As SampleSizeTypes.PassTADType, ByRef CaseProbNewCnt As Integer, ByRef CaseProbNew() As Double, ByRef CaseProbCnt As Integer, ByRef CaseProb() As Double, ByRef MaxCasesCnt As Integer, ByRef MaxCases() As Double, ByRef ErrNum As String)
        Dim i As Integer, i1 As Integer 'Loop counters
        'Remove cases with a zero or one case probability

        With PassTAD
            ' SolveFor 5 skips the CaseProbNew pass and starts at CaseProb, leaving CaseProbNew as
            ' it came in.
            Select Case .SolveFor
            Case 5
                GoTo RcProbs
            End Select
            ' The For bound is fixed when the loop starts, so the inner check exits once removals
            ' shrink the count. After a shift, i is stepped back so the element moved into slot i
            ' is tested too. For [0.2, 1, 0, 0.5] the 1 and then the 0 are removed, leaving [0.2,
            ' 0.5].
            For i = 1 To CShort(CaseProbNewCnt)
                If i > CaseProbNewCnt Then Exit For
                If CaseProbNew(i) <= 0 Or CaseProbNew(i) >= 1 Then
                    For i1 = i + 1 To CaseProbNewCnt
                        CaseProbNew(i1 - 1) = CaseProbNew(i1)
                    Next i1
                    CaseProbNewCnt = CaseProbNewCnt - 1
                    ' An emptied list sets ErrNum and returns before its ReDim and before any
                    ' later list is trimmed.
                    If CaseProbNewCnt = 0 Then
                        ErrNum = StringTable5.GetResourceId(1263507)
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
    Sub LoadAltTadParameters(ByRef ErrCount As Integer, ByRef IterCount As Integer, ByRef Row As Integer, ByRef Lower As Double, ByRef Upper As Double, ByRef ClusterSize As Integer, ByRef OddsRatio As Double, ByRef P1 As Double, ByRef P2 As Double, ByRef Sd0 As Double, ByRef Sd1 As Double, ByRef Diff As Double, ByRef Rho As Double, ByRef Alpha As Double, ByRef Power As Double, ByRef N1 As Double, ByRef N2 As Double, ByRef R As Double, ByRef Params(,) As Double, ByRef Beta As Double, ByRef PassTAD As SampleSizeTypes.PassTADType)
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
            ' With a ratio, N2 is N1*R rounded up: N1 = 10 and R = 1.25 give Int(-12.5) = -13, so
            ' N2 = 13.
            N2 = Abs(Int(-N1 * R))
        End If
        If N2 < 1 Then
            N2 = 1
        End If
        NTotal = N1 + N2
        ClusterSize = CInt(Params(4, Row))
        ' Column 6 feeds P1 and column 5 feeds P2.
        P1 = Params(6, Row)
        P2 = Params(5, Row)
        ' An out-of-range or sentinel P2 falls back to P1, which makes OddsRatio 1 and Diff 0.
        If P2 <= 0 Or P2 >= 1 Or P2 = AppGlobals.MinDoubleLimit Then
            P2 = P1
        End If
        Rho = Params(7, Row)
        OddsRatio = P2 / (1 - P2) / (P1 / (1 - P1))
        If PassTAD.StatType = 0 Then
            Diff = P2 - P1
        Else
            Diff = Log(OddsRatio)
        End If
        Alpha = Params(8, Row)
        ' VarNull is pbar(1 - pbar) for the pooled pbar = (N1*P2 + N2*P1)/NTotal, and VarAlt is
        ' the size-weighted mean of p(1 - p). N1 = N2 = 50, P1 = 0.2 and P2 = 0.3 give 0.1875 and
        ' 0.185. StatType 0 keeps their square roots; any other value keeps the reciprocals.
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
End Module
End Namespace
