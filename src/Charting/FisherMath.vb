' Computes power for comparing two correlations through the Fisher z transform and a normal
' approximation. InitializeProp2Parameters reads column J, clamps and transforms R0 and R1, and
' resolves N2 and SigmaZ. It then calls ComputeProp2Estimate for ZAlpha and ComputeProp2Bounds for
' the critical points, in that order because the bounds use ZAlpha. ComputeProp2Power standardizes
' those points by SigmaZ and maps them through NormalCdf.
Namespace Charting
Module FisherMath
    ''' <summary>
    ''' Case 1 reports NormalCdf(Xa / SigmaZ) as beta and case 2 as power. Other values take the
    ''' NormalCdf difference between the ordered two-sided points as beta.
    ''' </summary>
    Public Sub ComputeProp2Power(ByRef Xa As Double, ByRef Xa1 As Double, ByRef Xa2 As Double, ByRef SigmaZ As Double, ByRef Beta As Double, ByRef Power As Double, ByRef PropForm As SampleSizeTypes.PassProp2Type)
        Dim BetaL As Double
        Dim BetaU As Double
        Dim Z As Double
        Select Case PropForm.AltHypo
            Case 1
                Z = Xa / SigmaZ
                Beta = SpecialFunctions2.NormalCdf(Z)
                Power = 1.0 - Beta
            Case 2
                Z = Xa / SigmaZ
                Power = SpecialFunctions2.NormalCdf(Z)
                Beta = 1.0 - Power
            Case Else
                Dim Z1 As Double
                Dim Z2 As Double
                Z2 = Xa2 / SigmaZ
                Z1 = Xa1 / SigmaZ
                If Z2 < Z1 Then
                    SpecialFunctions.SwapDoubleValues(Z2, Z1)
                End If
                BetaL = SpecialFunctions2.NormalCdf(Z1)
                BetaU = SpecialFunctions2.NormalCdf(Z2)
                Beta = BetaU - BetaL
                Power = 1.0 - Beta
        End Select
    End Sub

    Public Sub ComputeProp2Bounds(ByRef ZAlpha As Double, ByRef Z0 As Double, ByRef Z1 As Double, ByRef SigmaZ As Double, ByRef Xa As Double, ByRef Xa1 As Double, ByRef Xa2 As Double, ByRef PropForm As SampleSizeTypes.PassProp2Type)
        Select Case PropForm.AltHypo
            Case 1, 2
                ' Critical points sit at the z difference Z0 - Z1 shifted by ZAlpha·SigmaZ. In the
                ' two-sided case Xa1 holds the half-width until Xa2 is built from it, so those two
                ' assignments can't be reordered.
                Xa = Z0 - Z1 + ZAlpha * SigmaZ
            Case Else
                Xa1 = ZAlpha * SigmaZ
                Xa2 = Z0 - Z1 + Xa1
                Xa1 = Z0 - Z1 - Xa1
                If Xa1 > Xa2 Then
                    SpecialFunctions.SwapDoubleValues(Xa1, Xa2)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' AlphaT is 1 - Alpha, Alpha or Alpha/2 by AltHypo, and ZAlpha is the NormalQuantileIterative
    ''' value at that level.
    ''' </summary>
    Public Sub ComputeProp2Estimate(ByRef Alpha As Double, ByRef ZAlpha As Double, ByRef PropForm As SampleSizeTypes.PassProp2Type)
        Dim AlphaT As Double
        Select Case PropForm.AltHypo
            Case 1
                AlphaT = 1.0 - Alpha
            Case 2
                AlphaT = Alpha
            Case Else ' two-tail test
                AlphaT = Alpha / 2.0
        End Select
        ZAlpha = SpecialFunctions2.NormalQuantileIterative(AlphaT)
    End Sub

    ''' <summary>
    ''' Rows 1 to 6 of column J give R0, R1, Alpha, Beta, N1 and N2. When UseR is nonzero, N2 is a
    ''' ratio to N1 and the product is rounded up, so N1 = 20 with ratio 1.5 gives 30.
    ''' </summary>
    Public Sub InitializeProp2Parameters(ByRef Iteration As Integer, ByRef Iteration2 As Integer, ByRef J As Integer, ByRef OldValue1 As Double, ByRef OldValue2 As Double, ByRef R0 As Double, ByRef R1 As Double, ByRef Alpha As Double, ByRef Beta As Double, ByRef N1 As Double, ByRef N2 As Double, ByRef Arr(,) As Double, ByRef SigmaZ As Double, ByRef Power As Double, ByRef ZAlpha As Double, ByRef Z0 As Double, ByRef Z1 As Double, ByRef Xa As Double, ByRef Xa1 As Double, ByRef Xa2 As Double, ByRef PropForm As SampleSizeTypes.PassProp2Type)
        Iteration = 0
        Iteration2 = 0
        R0 = Arr(1, J)
        R1 = Arr(2, J)
        If R0 <= -1.0 Then
            R0 = -1.0
        End If
        If R1 <= -1.0 Then
            R1 = -1.0
        End If
        If R0 >= 1.0 Then
            R0 = 1.0
        End If
        If R1 >= 1.0 Then
            R1 = 1.0
        End If
        ' Fisher z transformation
        Z0 = 0.5 * Math.Log((1.0 + R0) / (1.0 - R0))
        ' R = 0.5 gives z = 0.5·ln 3, about 0.549.
        Z1 = 0.5 * Math.Log((1.0 + R1) / (1.0 - R1))
        Alpha = Arr(3, J)
        Beta = Arr(4, J)
        N1 = Arr(5, J)
        ' Sizes of 3 or less become 4 so that N - 3 stays positive in SigmaZ; N1 = N2 = 28 gives
        ' sqrt(2/25), about 0.283.
        If N1 <= 3.0 Then
            N1 = 4.0
        End If
        If PropForm.UseR = 0 Then
            N2 = Arr(6, J)
        Else
            N2 = Math.Abs(Int(-N1 * Arr(6, J)))
        End If
        If N2 <= 3.0 Then
            N2 = 4.0
        End If
        SigmaZ = Math.Sqrt(1.0 / (N1 - 3.0) + 1.0 / (N2 - 3.0))
        Power = 1.0 - Beta
        ComputeProp2Estimate(Alpha, ZAlpha, PropForm)
        ComputeProp2Bounds(ZAlpha, Z0, Z1, SigmaZ, Xa, Xa1, Xa2, PropForm)
        OldValue1 = AppGlobals.MinDoubleLimit
        OldValue2 = AppGlobals.MinDoubleLimit
    End Sub
End Module
End Namespace
