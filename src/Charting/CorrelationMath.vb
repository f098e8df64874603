' Computes beta and power for the test carried in PASSCAType and for one-sample proportion tests,
' reading inputs from a form structure or from column J of a two-dimensional array and writing
' results back into that column. For PASSCAType, InitializeCorrelationOutput records the raw
' inputs in Arr and derives and clamps CA20 from CA20Hold. ComputeCorrelationPower then resolves
' K2 and N2, picks degrees of freedom and fills the beta and power rows. For proportions,
' ComputeProp1Parameters reads a column and calls ComputeProp1Bounds for the critical points, and
' ComputeProp1Power turns those points into beta and power. In each routine that branches on
' AltHypo, 1, 2 and any other value select the three tail layouts.
Namespace Charting
Module CorrelationMath
    ''' <summary>
    ''' Rounds the second group's K and N up to whole numbers and stops with power 0 when either
    ''' sample is too small. Otherwise it chooses between two degree-of-freedom approximations and
    ''' turns the critical ratio into BetaTrial and PowerTrial. It reads the CA20 that
    ''' InitializeCorrelationOutput derives from CA20Hold, and writes the resolved sizes and results
    ''' into column J of Arr.
    ''' </summary>
    Public Sub ComputeCorrelationPower(ByRef J As Integer, ByRef Arr(,) As Double, ByRef PassForm As SampleSizeTypes.PASSCAType)
        Dim NEst As Double
        ' A negative K2Hold is a multiple of K1 and a positive one is a count.
        ' Math.Abs(Int(-Math.Abs(x))) is the ceiling of |x|, so K2Hold = -0.25 with K1 = 10 gives
        ' 2.5 and then K2 = 3, and K2Hold = 3.2 gives 4.
        If PassForm.K2Hold < 0.0 Then
            PassForm.K2 = Math.Abs(Int(-Math.Abs(PassForm.K2Hold * PassForm.K1)))
        Else
            PassForm.K2 = Math.Abs(Int(-Math.Abs(PassForm.K2Hold)))
        End If

        ' N2Hold follows the same rule against N1, e.g. N2Hold = -1 with N1 = 40 gives N2 = 40.
        If PassForm.N2Hold < 0.0 Then
            PassForm.N2 = Math.Abs(Int(-Math.Abs(PassForm.N2Hold * PassForm.N1)))
        Else
            PassForm.N2 = Math.Abs(Int(-Math.Abs(PassForm.N2Hold)))
        End If
        ' The moment formulas below divide by N2 - 3 and N2 - 5, which this guard keeps positive.
        ' With five or fewer in either group the trial is reported as power 0 and the routine
        ' leaves before writing anything to Arr.
        If (PassForm.N1 <= 5.0 Or PassForm.N2 <= 5.0) Then
            PassForm.BetaTrial = 1.0
            PassForm.PowerTrial = 0.0
            Exit Sub
        End If

        ' Replaces the held N2 and K2 that InitializeCorrelationOutput stored in rows 10 and 9
        ' with the resolved whole-number values; rows 14 and 13 keep the held forms.
        Arr(6, J) = PassForm.N1
        Arr(10, J) = PassForm.N2
        Arr(8, J) = PassForm.K1
        Arr(9, J) = PassForm.K2

        Dim M1 As Double
        Dim M2 As Double
        Dim FJ1 As Double
        Dim FJ2 As Double
        ' FJ1 and FJ2 are (N - 1)(K - 1) per group, e.g. N1 = 30 and K1 = 5 give 116; they decide
        ' the branch and feed the moment terms.
        FJ1 = (PassForm.N1 - 1.0) * (PassForm.K1 - 1.0)
        FJ2 = (PassForm.N2 - 1.0) * (PassForm.K2 - 1.0)

        Dim XRatio1 As Double
        Dim XRatio2 As Double
        Dim Ra As Double
        Dim Reference As Integer
        Dim B As Double
        Dim C As Double
        Dim BetaU As Double
        Dim BetaL As Double
        Dim DF1 As Double
        Dim DF2 As Double

        ' All four conditions must hold for the simple N - 1 degrees of freedom; otherwise the
        ' moment-matched values are used. Reference records the path taken but isn't read again
        ' here.
        If FJ1 > 1000.0 And FJ2 > 1000.0 And PassForm.K1 > 25.0 And PassForm.K2 > 25.0 Then
            'Use Reference 1 for large DF
            Reference = 1
            If PassForm.DFlag = 0 Then
                DF1 = PassForm.N1 - 1.0
                DF2 = PassForm.N2 - 1.0
            Else
                NEst = PassForm.N1
                ' With DFlag set, both degrees of freedom become (N1 - 1 - 7 Phi²) / (1 - Phi²);
                ' Phi = 0 and N1 = 30 give 29, the same as the DFlag = 0 value for group one.
                DF1 = NEst - 1.0 - 7.0 * PassForm.Phi * PassForm.Phi
                DF1 = DF1 / (1.0 - PassForm.Phi * PassForm.Phi)
                DF2 = DF1
            End If
        Else
            'for small DF use Reference 2
            Reference = 0
            ' M1 and M2 are moment terms built from both groups' sizes. The N > 5 guard keeps the
            ' N2 - 3 and N2 - 5 divisors positive, while FJ1 - 2 and FJ1 - 4 depend on K1.
            M1 = FJ1 / (FJ1 - 2.0) * ((PassForm.N2 - 1.0) / (PassForm.N2 - 3.0))
            M2 = (PassForm.N1 + 1.0) / (PassForm.N2 - 3.0)
            M2 = M2 * (PassForm.N2 - 1.0) / (PassForm.N2 - 5.0)
            M2 = M2 * (PassForm.N2 - 1.0) / (PassForm.N1 - 1.0)
            M2 = M2 * (FJ2 + 2.0) / (FJ1 - 2.0)
            M2 = M2 * FJ1 / (FJ1 - 4.0)
            M2 = M2 * FJ1 / FJ2

            If PassForm.DFlag = 0 Then
                ' When the combined term is not positive, 100 degrees of freedom is used in place
                ' of a negative or unbounded value.
                DF1 = M2 + M2 - M1 * M2 - M1 * M1
                If DF1 > 0.0 Then
                    DF1 = 2.0 / DF1 * M1 * M1
                Else
                    DF1 = 100.0
                End If
                If M1 <> 1.0 Then
                    ' DF2 = 2 M1 / (M1 - 1), e.g. M1 = 1.25 gives 10; M1 = 1 would divide by zero,
                    ' so 100 is used.
                    DF2 = (M1 + M1) / (M1 - 1.0)
                Else
                    DF2 = 100.0
                End If
            Else
                ' The DFlag branch shifts both moments by Phi² / (N1 - 1) terms before the same
                ' style of formula, again falling back to 100 when a denominator is zero.
                B = M1 - 2.0 * PassForm.Phi * PassForm.Phi / (PassForm.N1 - 1.0)
                C = M2 - M1 * M1 - 4.0 * PassForm.Phi * PassForm.Phi / (PassForm.N1 - 1.0)
                DF1 = C * (2.0 - B) - B * B * (B - 1.0)
                If DF1 <> 0.0 Then
                    DF1 = 2.0 * B * B / DF1
                Else
                    DF1 = 100.0
                End If
                If B <> 1.0 Then
                    DF2 = (B + B) / (B - 1.0)
                Else
                    DF2 = 100.0
                End If
            End If
        End If

        Dim Rb As Double
        ' Case 2 takes the quantile at 1 - Alpha and reports the tail value as power. Case 1 takes
        ' it at Alpha and reports it as beta. Any other value is two-sided.
        Select Case PassForm.AltHypo
            Case 2
                Rb = 1.0 - PassForm.Alpha
                XRatio2 = SpecialFunctions2.SolveInverseRatio(Rb, DF1, DF2)
                ' Ra works out to (1 - CA1)² / ((1 - CA20)(1 - CA21) XRatio2). The ±0.999999 clamp
                ' on CA1 and CA20 keeps their 1 - CA factors nonzero.
                XRatio1 = (1.0 - PassForm.CA1) / (1.0 - PassForm.CA20) / XRatio2
                Ra = (1.0 - PassForm.CA1) / (1.0 - PassForm.CA21) * XRatio1
                PassForm.PowerTrial = SpecialFunctions2.BetaTailProbability(Ra, DF1, DF2)
                PassForm.BetaTrial = 1.0 - PassForm.PowerTrial
            Case 1
                XRatio2 = SpecialFunctions2.SolveInverseRatio(PassForm.Alpha, DF1, DF2)
                XRatio1 = (1.0 - PassForm.CA1) / (1.0 - PassForm.CA20) / XRatio2
                Ra = (1.0 - PassForm.CA1) / (1.0 - PassForm.CA21) * XRatio1
                PassForm.BetaTrial = SpecialFunctions2.BetaTailProbability(Ra, DF1, DF2)
                PassForm.PowerTrial = 1.0 - PassForm.BetaTrial
            Case Else
                ' find the quantiles at alpha/2 and 1 - alpha/2 with DF1 and DF2
                Dim Alpha2 As Double
                Alpha2 = PassForm.Alpha / 2.0
                XRatio2 = SpecialFunctions2.SolveInverseRatio(Alpha2, DF1, DF2)
                XRatio1 = (1.0 - PassForm.CA1) / (1.0 - PassForm.CA20) / XRatio2
                Ra = (1.0 - PassForm.CA1) / (1.0 - PassForm.CA21) * XRatio1
                BetaU = SpecialFunctions2.BetaTailProbability(Ra, DF1, DF2)
                Rb = 1.0 - Alpha2
                XRatio2 = SpecialFunctions2.SolveInverseRatio(Rb, DF1, DF2)
                XRatio1 = (1.0 - PassForm.CA1) / (1.0 - PassForm.CA20) / XRatio2
                Ra = (1.0 - PassForm.CA1) / (1.0 - PassForm.CA21) * XRatio1
                BetaL = SpecialFunctions2.BetaTailProbability(Ra, DF1, DF2)
                ' Beta is the tail mass between the quantiles at Alpha/2 and 1 - Alpha/2, e.g.
                ' 0.025 and 0.975 for Alpha = 0.05.
                PassForm.BetaTrial = BetaU - BetaL
                PassForm.PowerTrial = 1.0 - PassForm.BetaTrial
        End Select

        ' Reached only when both groups exceed five; after the early exit rows 5 and 11 keep
        ' whatever they held before.
        Arr(5, J) = PassForm.BetaTrial
        Arr(11, J) = PassForm.PowerTrial
    End Sub

    ''' <summary>
    ''' Resets the counters and sets the Beta and Power accumulators to AppGlobals.MinDoubleLimit.
    ''' It then records the raw inputs in column J of Arr and derives CA20. Rows 1 and 2 receive CA1
    ''' and CA20 before they are clamped, so Arr shows the entered values while PassForm carries the
    ''' clamped ones.
    ''' </summary>
    Public Sub InitializeCorrelationOutput(ByRef Iteration As Integer, ByRef Iteration2 As Integer, ByRef J As Integer, ByRef Beta As Double, ByRef Power As Double, ByRef PassForm As SampleSizeTypes.PASSCAType, ByRef Arr(,) As Double)
        Beta = AppGlobals.MinDoubleLimit
        Power = AppGlobals.MinDoubleLimit
        Iteration = 0
        Iteration2 = 0

        Arr(1, J) = PassForm.CA1
        If PassForm.CA1 > 0.999999 Then
            PassForm.CA1 = 0.999999
        End If

        If PassForm.CA1 < -0.999999 Then
            PassForm.CA1 = -0.999999
        End If

        ' A CA20Hold above 1 encodes a multiple of CA1 offset by 1000: CA20Hold = 1000.5 with CA1
        ' = 0.6 gives CA20 = 0.3.
        If PassForm.CA20Hold <= 1.0 Then
            PassForm.CA20 = PassForm.CA20Hold
            Arr(2, J) = PassForm.CA20
        Else
            PassForm.CA20 = PassForm.CA20Hold - 1000.0
            PassForm.CA20 = PassForm.CA20 * PassForm.CA1
            Arr(2, J) = PassForm.CA20
        End If

        If PassForm.CA20 > 0.999999 Then
            PassForm.CA20 = 0.999999
        End If

        If PassForm.CA20 < -0.999999 Then
            PassForm.CA20 = -0.999999
        End If

        Arr(3, J) = PassForm.CA21

        Arr(4, J) = PassForm.Alpha
        Arr(5, J) = PassForm.Beta
        Arr(6, J) = PassForm.N1
        ' Rows 10 and 9 hold the unresolved N2Hold and K2Hold until ComputeCorrelationPower
        ' replaces them, and rows 14 and 13 keep them afterwards.
        Arr(10, J) = PassForm.N2Hold
        Arr(8, J) = PassForm.K1
        Arr(9, J) = PassForm.K2Hold
        Arr(7, J) = PassForm.Phi

        Arr(13, J) = PassForm.K2Hold
        Arr(14, J) = PassForm.N2Hold
        PassForm.Power = 1.0 - PassForm.Beta

    End Sub

    ''' <summary>
    ''' V1 = K1 - 1 and V2 = (N1 - 1) V1, so K1 = 5 and N1 = 30 give 4 and 116. Here case 1 uses the
    ''' quantile at 1 - Alpha and reports the tail value as power, and case 2 uses Alpha and reports
    ''' it as beta. This is the reverse of ComputeCorrelationPower's numbering.
    ''' </summary>
    Public Sub ComputeBetaForTwoGroups(ByRef R20 As Double, ByRef R1 As Double, ByRef K1 As Double, ByRef N1 As Double, ByRef Alpha As Double, ByRef Power As Double, ByRef Beta As Double, ByRef AltHypo As Integer)
        Dim Alpha2 As Double
        Dim Y As Double
        Dim F1 As Double
        Dim RRatio As Double
        Dim BetaL As Double
        Dim BetaU As Double
        Dim V1 As Double
        Dim V2 As Double
        V1 = K1 - 1.0
        V2 = (N1 - 1.0) * V1
        Dim Ra As Double
        Select Case AltHypo
            Case 1
                Ra = 1.0 - Alpha
                F1 = SpecialFunctions2.SolveInverseRatio(Ra, V1, V2)
                ' Y = 1 - (1 - R20) / F1, so RRatio = (1 - R1) F1 / (1 - R20); R20 = 0.5 and F1 =
                ' 2 give Y = 0.75.
                Y = (F1 - 1.0 + R20) / F1
                RRatio = (1.0 - R1) / (1.0 - Y)
                Power = SpecialFunctions2.BetaTailProbability(RRatio, V1, V2)
                Beta = 1.0 - Power
            Case 2
                F1 = SpecialFunctions2.SolveInverseRatio(Alpha, V1, V2)
                Y = (F1 - 1.0 + R20) / F1
                RRatio = (1.0 - R1) / (1.0 - Y)
                Beta = SpecialFunctions2.BetaTailProbability(RRatio, V1, V2)
                Power = 1.0 - Beta
            Case Else
                Alpha2 = Alpha / 2.0
                F1 = SpecialFunctions2.SolveInverseRatio(Alpha2, V1, V2)
                Y = (F1 - 1.0 + R20) / F1
                RRatio = (1.0 - R1) / (1.0 - Y)
                BetaL = SpecialFunctions2.BetaTailProbability(RRatio, V1, V2)
                Ra = 1.0 - Alpha2
                F1 = SpecialFunctions2.SolveInverseRatio(Ra, V1, V2)
                Y = (F1 - 1.0 + R20) / F1
                RRatio = (1.0 - R1) / (1.0 - Y)
                BetaU = SpecialFunctions2.BetaTailProbability(RRatio, V1, V2)
                ' Two-sided: Power is the tail value at the 1 - Alpha/2 quantile minus the value
                ' at the Alpha/2 quantile.
                Power = BetaU - BetaL
                Beta = 1.0 - Power
        End Select
    End Sub

    ''' <summary>
    ''' Turns the critical points from ComputeProp1Bounds into beta and power through
    ''' ComputeTailProbability at size N and proportion P. Case 1 treats the tail value as beta and
    ''' case 2 as power. Other values take the difference between the Xa2 and Xa1 values as beta.
    ''' </summary>
    Public Sub ComputeProp1Power(ByRef P As Double, ByRef N As Double, ByRef Xa As Double, ByRef Xa1 As Double, ByRef Xa2 As Double, ByRef Beta As Double, ByRef Power As Double, ByRef PropForm As SampleSizeTypes.PassProp1Type)
        Select Case PropForm.AltHypo
            Case 1
                Beta = SpecialFunctions2.ComputeTailProbability(Xa, N, P)
                Power = 1.0 - Beta
            Case 2
                Beta = 1.0 - SpecialFunctions2.ComputeTailProbability(Xa, N, P)
                Power = 1.0 - Beta
            Case Else
                Dim BetaL As Double
                Dim BetaU As Double
                BetaL = SpecialFunctions2.ComputeTailProbability(Xa1, N, P)
                BetaU = SpecialFunctions2.ComputeTailProbability(Xa2, N, P)
                Beta = BetaU - BetaL
                Power = 1.0 - Beta
        End Select
    End Sub

    ''' <summary>
    ''' Maps Alpha to the level passed to FindRootBisection: 1 - Alpha for case 1, Alpha for case 2
    ''' and Alpha/2 otherwise.
    ''' </summary>
    Public Sub ComputeProp1Bounds(ByRef Alpha As Double, ByRef AlphaT As Double, ByRef N As Double, ByRef P0 As Double, ByRef Xa As Double, ByRef Xa1 As Double, ByRef Xa2 As Double, ByRef PropForm As SampleSizeTypes.PassProp1Type)
        Select Case PropForm.AltHypo
            Case 1
                AlphaT = 1.0 - Alpha
            Case 2
                AlphaT = Alpha
            Case Else ' two-tail test
                AlphaT = Alpha / 2.0
        End Select

        Dim Upper As Double
        Dim Root As Double
        Root = CDbl(SpecialFunctions2.FindRootBisection(AlphaT, N, P0))
        Select Case PropForm.AltHypo
            Case 1, 2
                Xa = Root
            ' Two-sided bounds come from levels AlphaT and 1 - AlphaT, e.g. 0.025 and 0.975 for
            ' Alpha = 0.05. They are then ordered so Xa1 <= Xa2 whichever way the roots come back.
            Case Else
                Xa2 = Root
                Upper = 1.0 - AlphaT
                Dim Root2 As Double
                Root2 = CDbl(SpecialFunctions2.FindRootBisection(Upper, N, P0))
                Xa1 = Root2
                If Xa1 > Xa2 Then
                    SpecialFunctions.SwapDoubleValues(Xa1, Xa2)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Reads column J as row 1 P1, 2 P2, 3 Alpha, 4 Beta, 5 N1 and 6 N2. Int rounds toward minus
    ''' infinity, so 7.9 becomes 7, and any size below 1 is raised to 1.
    ''' </summary>
    Public Sub InitializeProp1Parameters(ByRef Iteration As Integer, ByRef Iteration2 As Integer, ByRef J As Integer, ByRef OldValue1 As Double, ByRef OldValue2 As Double, ByRef P1 As Double, ByRef P2 As Double, ByRef Alpha As Double, ByRef Beta As Double, ByRef N1 As Double, ByRef N2 As Double, ByRef Arr(,) As Double, ByRef Power As Double)
        OldValue1 = AppGlobals.MinDoubleLimit
        OldValue2 = AppGlobals.MinDoubleLimit
        Iteration = 0
        Iteration2 = 0
        P1 = Arr(1, J)
        P2 = Arr(2, J)
        Alpha = Arr(3, J)
        Beta = Arr(4, J)
        Power = 1.0 - Beta
        N1 = Int(Arr(5, J))
        If N1 < 1.0 Then
            N1 = 1.0
        End If
        N2 = Int(Arr(6, J))
        If N2 < 1.0 Then
            N2 = 1.0
        End If
    End Sub

    ''' <summary>
    ''' Uses the same row layout as InitializeProp1Parameters, but N keeps its fraction and is only
    ''' raised to 1. Bounds are computed here, so Xa, Xa1 and Xa2 match this column's Alpha, N and
    ''' P0.
    ''' </summary>
    Public Sub ComputeProp1Parameters(ByRef Iteration As Integer, ByRef Iteration2 As Integer, ByRef J As Integer, ByRef OldValue1 As Double, ByRef OldValue2 As Double, ByRef P0 As Double, ByRef P1 As Double, ByRef Alpha As Double, ByRef Beta As Double, ByRef N As Double, ByRef Arr(,) As Double, ByRef Power As Double, ByRef Xa As Double, ByRef Xa1 As Double, ByRef Xa2 As Double, ByRef PropForm As SampleSizeTypes.PassProp1Type)
        Dim AlphaT As Double
        Iteration = 0
        Iteration2 = 0
        P0 = Arr(1, J)
        P1 = Arr(2, J)
        Alpha = Arr(3, J)
        Beta = Arr(4, J)
        Power = 1.0 - Beta
        N = Arr(5, J)
        If N < 1.0 Then
            N = 1.0
        End If
        ComputeProp1Bounds(Alpha, AlphaT, N, P0, Xa, Xa1, Xa2, PropForm)
        OldValue1 = AppGlobals.MinDoubleLimit
        OldValue2 = AppGlobals.MinDoubleLimit
    End Sub
End Module
End Namespace
