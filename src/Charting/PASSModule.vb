' Prepares parameters for sample-size and power calculations on ratios under a log-normal model.
' One routine turns two proportions and degrees-of-freedom inputs into a tail probability and its
' complement, and another reloads a parameter row from the results table. The three equivalence
' routines share one pattern. Each resets the iteration fields on the input record, then fills
' derived values such as limits, their logs and the log-scale spread into the second record. Each
' finally writes inputs into column J of the results table, with a row layout that differs between
' routines.
Namespace Charting
Module PassPropertyCalculator
    Public Sub ComputeCriticalValue(ByRef y1 As Double, ByRef y2 As Double, ByRef l As Double, ByRef D1 As Double, ByRef D2 As Double, ByRef sigma As Double, ByRef p As Double, ByRef PP1 As SampleSizeTypes.PassProp1Type)

        ' Both y1 and y2 must be below 1 because each is divided by its distance from 1; otherwise
        ' sigma and p keep the values they came in with.
        If Not (y1 < 1.0 And y2 < 1.0) Then
            Exit Sub

        End If

        Dim a As Double
        Dim aa As Double
        Dim aVar As Double
        Dim bVar As Double
        Dim q As Double

        ' aa is the ratio of the two transformed terms and scales the quantile q before the tail
        ' probability is taken; e.g. y1=0.5, y2=0.2, D1=2 gives (1+2)/(1+0.5)=2.
        aa = (1 + (D1 * y1 / (1 - y1))) / (1 + (D1 * y2 / (1 - y2)))

        aVar = l - 1
        bVar = l * (D1 - 1)

        a = 1 - D2
        q = SpecialFunctions2.SolveInverseRatio(a, aVar, bVar)
        sigma = SpecialFunctions2.BetaTailProbability((q * aa), aVar, bVar)


        p = 1 - sigma
    End Sub
    ''' <summary>
    ''' Reads column Row of PassResults, rows 1 to 6, into the ratio, COV, lower and upper limits,
    ''' alpha and beta, and restarts the iteration state.
    ''' </summary>
    Public Sub LoadParameterRow(ByRef Finish As Integer, ByRef iter As Integer, ByRef Row As Integer, ByRef Old1 As Double, ByRef Old2 As Double, ByRef RVal As Double, ByRef COV As Double, ByRef Alpha As Double, ByRef Beta As Double, ByRef RL As Double, ByRef RU As Double, ByRef PassResults(,) As Double, ByRef Power As Double, ByRef PP1 As SampleSizeTypes.PassProp1Type)
        Finish = 0
        iter = 0
        RVal = PassResults(1, Row)
        COV = PassResults(2, Row)
        RL = PassResults(3, Row)
        RU = PassResults(4, Row)
        ' Limits below 1 are raised to 1, so an entry of 0.8 becomes 1.
        If RU < 1 Then RU = 1
        If RL < 1 Then RL = 1
        Alpha = PassResults(5, Row)
        Beta = PassResults(6, Row)
        Power = 1 - Beta
        Old1 = AppGlobals.MinDoubleLimit
        Old2 = AppGlobals.MinDoubleLimit
    End Sub
End Module

Module EquivalenceLimitsCalculator
    Public Sub ComputeEquivalenceLimits(ByRef PassEquivR As PassEquivalenceTypes.PASSEquivRType, ByRef PP1 As PassEquivalenceTypes.PASSEquivRType, ByRef PassResults(,) As Double)

        'C. set values of variables marked Finish ,iter,OLD1,OLD2,Alpha,Power in the PASS table
        PassEquivR.Finish = 0
        PassEquivR.iter = 0
        PassEquivR.Old1 = AppGlobals.MinDoubleLimit
        PassEquivR.Old2 = AppGlobals.MinDoubleLimit
        If PassEquivR.Alpha <= 0 Then PassEquivR.Alpha = 0.05
        PassEquivR.BetaTrial = PassEquivR.Beta
        PassEquivR.Power = 1 - PassEquivR.Beta

        ' N is split into the two group sizes N1 and N2 before the record is handed to PP1.
        SpecialFunctions.SplitHalf(PassEquivR.N, PassEquivR.N1, PassEquivR.N2)


        'CONVERT TO LOG SCALE
        PP1 = PassEquivR
        ' Mode 1 sets the lower limit to the reciprocal of the upper, mode 2 does the reverse, and
        ' any other mode takes both as entered. Signs are dropped and a zero limit falls back to
        ' 1.25 or 0.8; e.g. an upper of -1.25 in mode 1 gives 1.25 and 0.8, with logs of about
        ' ±0.223.
        Select Case (PP1.LimitsEqual)
            Case 1
                PP1.ULVal = System.Math.Abs(PassEquivR.ULVal)
                If PP1.ULVal = 0 Then PP1.ULVal = 1.25
                PP1.LLVal = 1.0 / PP1.ULVal
            Case 2
                PP1.LLVal = System.Math.Abs(PassEquivR.LLVal)
                If PP1.LLVal = 0 Then PP1.LLVal = 0.8
                PP1.ULVal = 1.0 / PP1.LLVal
            Case Else
                PP1.LLVal = System.Math.Abs(PassEquivR.LLVal)
                PP1.ULVal = System.Math.Abs(PassEquivR.ULVal)
                If PP1.LLVal = 0 Then PP1.LLVal = 0.8
                If PP1.ULVal = 0 Then PP1.ULVal = 1.25
        End Select

        PP1.ThetaL = System.Math.Log(PP1.LLVal)
        PP1.ThetaU = System.Math.Log(PP1.ULVal)

        ' Log-scale standard deviation from the coefficient of variation; COV=0.3 gives sqrt(ln
        ' 1.09), about 0.294.
        PP1.Sigma = System.Math.Sqrt(System.Math.Log((PP1.COV * PP1.COV) + 1))

        'FIND MEAN AND SIGMA UNDER H0 USING PARALLELLINE APPROXIMATION
        PP1.RMean = 0.0
        If PP1.RVal > 0 Then
            PP1.LnRVal = System.Math.Log(System.Math.Abs(PP1.RVal))
        Else
            ' A nonpositive ratio has no logarithm, so -9 is used as its log value.
            PP1.LnRVal = -9
        End If
        ' Column J gets rows 1 to 6, 8 and 9, and row 7 is not written here.
        PassResults(1, (PassEquivR.J)) = PassEquivR.RMean
        PassResults(2, (PassEquivR.J)) = PassEquivR.RVal
        PassResults(3, (PassEquivR.J)) = PassEquivR.COV
        PassResults(4, (PassEquivR.J)) = PP1.LLVal
        PassResults(5, (PassEquivR.J)) = PP1.ULVal
        PassResults(6, (PassEquivR.J)) = PP1.N
        PassResults(8, (PassEquivR.J)) = PP1.Alpha
        PassResults(9, (PassEquivR.J)) = PP1.Beta
    End Sub
End Module

Module TestTypeCalculator
    Public Sub ComputeRZeroValue(ByRef PassEquivR As PassEquivalenceTypes.PASSEquivRType, ByRef PP1 As PassEquivalenceTypes.PASSEquivRType, ByRef PassResults(,) As Double)
        'C. SET VALUES OF VARIABLES MARKED FINISH,ITER,OLD1,OLD2,ALPHA,POWER IN THE PASS TABLE
        PassEquivR.Finish = 0
        PassEquivR.iter = 0
        PassEquivR.Old1 = AppGlobals.MinDoubleLimit
        PassEquivR.Old2 = AppGlobals.MinDoubleLimit
        If PassEquivR.Alpha <= 0 Then PassEquivR.Alpha = 0.05
        PassEquivR.BetaTrial = PassEquivR.Beta
        PassEquivR.Power = 1 - PassEquivR.Beta
        ' TestType and HighMeans choose the side of 1 for the null ratio. With EVal=0.2, R0Val is
        ' 0.8 when both are 0 or both are nonzero, and 1.2 when exactly one of them is nonzero.
        If PassEquivR.TestType = 0 Then
            Select Case PassEquivR.HighMeans
                Case 0
                    PassEquivR.R0Val = 1 - System.Math.Abs(PassEquivR.EVal)
                Case Else
                    PassEquivR.R0Val = 1 + System.Math.Abs(PassEquivR.EVal)
            End Select
        Else
            Select Case PassEquivR.HighMeans
                Case 0
                    PassEquivR.R0Val = 1 + System.Math.Abs(PassEquivR.EVal)
                Case Else
                    PassEquivR.R0Val = 1 - System.Math.Abs(PassEquivR.EVal)
            End Select
        End If
        SpecialFunctions.SplitHalf(PassEquivR.N, PassEquivR.N1, PassEquivR.N2)

        'FIND MEAN AND SIGMA OF DISTRIBUTION UNDER H0 USING (130) AND (131)
        PP1 = PassEquivR
        ' Sm is the log-scale spread times SqrtTwo, and SigmaXbar divides it by sqrt(N); e.g.
        ' COV=0.3 and N=16 give about 0.415 and 0.104.
        PP1.Sm = System.Math.Sqrt(System.Math.Log((PP1.COV * PP1.COV) + 1.0)) * AppGlobals.SqrtTwo
        PP1.SigmaXbar = PP1.Sm * System.Math.Sqrt(1.0 / PP1.N)

        PP1.RMean = 0.0
        If PassEquivR.RVal > 0 Then
            PP1.TMean = System.Math.Log(System.Math.Abs(PassEquivR.RVal))
        Else
            PP1.TMean = -9.0
        End If


        If PP1.R0Val > 0 Then
            PP1.LnR0Val = System.Math.Log(System.Math.Abs(PP1.R0Val))
        Else
            PP1.LnR0Val = -9
        End If


        If PassEquivR.RVal > 0 Then
            PP1.LnRVal = System.Math.Log(System.Math.Abs(PassEquivR.RVal))
        Else
            PP1.LnRVal = -9
        End If
        ' Here rows 4 and 5 hold alpha and beta rather than limits, and row 1 holds EVal.
        PassResults(1, (PassEquivR.J)) = PassEquivR.EVal
        PassResults(2, (PassEquivR.J)) = PassEquivR.RVal
        PassResults(3, (PassEquivR.J)) = PassEquivR.COV
        PassResults(6, (PassEquivR.J)) = PP1.N
        PassResults(4, (PassEquivR.J)) = PP1.Alpha
        PassResults(5, (PassEquivR.J)) = PP1.Beta
    End Sub
End Module

Module RatioLimitCalculator
    Public Sub ComputeRatioLimits(ByRef PassEquivR As PassEquivalenceTypes.PASSEquivRType, ByRef PP1 As PassEquivalenceTypes.PASSEquivRType, ByRef PassResults(,) As Double)

        'C. set values of variables marked FINISH,Iter,OLD1,OLD2,ALPHA,POWER IN THE PASS TABLE
        PassEquivR.Finish = 0
        PassEquivR.iter = 0
        PassEquivR.Old1 = AppGlobals.MinDoubleLimit
        PassEquivR.Old2 = AppGlobals.MinDoubleLimit
        If PassEquivR.Alpha <= 0 Then PassEquivR.Alpha = 0.05
        PassEquivR.BetaTrial = PassEquivR.Beta
        PassEquivR.Power = 1 - PassEquivR.Beta

        'CONVERT TO A RATIO IF NECESSARY
        If PassEquivR.UseR = 1 Then 'R
            PassEquivR.NRatio = PassEquivR.N2
            PassEquivR.N2 = System.Math.Abs(Int(-PassEquivR.N1 * PassEquivR.N2))
        End If


        'CONVERT TO LOG SCALE
        PP1 = PassEquivR
        ' The same limit rules and defaults as in ComputeEquivalenceLimits, applied to RL and RU.
        Select Case (PP1.LimitsEqual)
            Case 1
                PP1.RU = System.Math.Abs(PassEquivR.RU)
                If PP1.RU = 0 Then PP1.RU = 1.25
                PP1.RL = 1 / PP1.RU
            Case 2
                PP1.RL = System.Math.Abs(PassEquivR.RL)
                If PP1.RL = 0 Then PP1.RL = 0.8
                PP1.RU = 1 / PP1.RL
            Case Else
                PP1.RL = System.Math.Abs(PassEquivR.RL)
                PP1.RU = System.Math.Abs(PassEquivR.RU)
                If PP1.RL = 0 Then PP1.RL = 0.8
                If PP1.RU = 0 Then PP1.RU = 1.25
        End Select

        PP1.ThetaL = System.Math.Log(PP1.RL)
        PP1.ThetaU = System.Math.Log(PP1.RU)


        PP1.Sigma = System.Math.Sqrt(System.Math.Log((PP1.COV * PP1.COV) + 1))

        'FIND MEAN AND SIGMA UNDER H0 USING PARALLELLINE APPROXIMATION
        PP1.RMean = 0
        If PP1.RVal > 0 Then
            PP1.LnRVal = System.Math.Log(System.Math.Abs(PP1.RVal))
        Else
            PP1.LnRVal = -9
        End If
        ' Row 1 is written as 0, and rows 6 and 7 hold the two group sizes after any ratio
        ' conversion.
        PassResults(1, (PassEquivR.J)) = 0
        PassResults(2, (PassEquivR.J)) = PP1.RVal
        PassResults(3, (PassEquivR.J)) = PP1.COV
        PassResults(4, (PassEquivR.J)) = PP1.RL
        PassResults(5, (PassEquivR.J)) = PP1.RU
        PassResults(6, (PassEquivR.J)) = PP1.N1
        PassResults(7, (PassEquivR.J)) = PP1.N2
        PassResults(8, (PassEquivR.J)) = PP1.Alpha
        PassResults(9, (PassEquivR.J)) = PP1.Beta
    End Sub
End Module
End Namespace
