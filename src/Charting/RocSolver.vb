' Solves a normal-approximation design problem for two rates: each rate is mapped to a Z value by
' SpecialFunctions3.MapQuantileToSegment, and two spreads SD0 and SD1 come from
' ComputeBoundedSqrt. From these it computes power for a given N, alpha for a given power, a
' sample size N or positive count NPos, or a rate that meets a target. Root-finding paths pack the
' fifteen inputs into slots 1–15 of a 16-slot array X and pass it to
' ExactOddsMath.BrentRootWithLogging with a numeric selector. After the call, X(16) is read back
' as the power. Failed results are marked with AppGlobals.MinDoubleLimit.
Imports PASS_2010

Namespace Charting
Module RocSolver


    ''' <summary>
    ''' Mode 1 or 2 solves for Rate0 with selector 8 and Mode 3 or 4 solves for Rate1 with selector
    ''' 9; each result comes back through the ByRef parameters. Any other Mode leaves every argument
    ''' unchanged.
    ''' </summary>
    Public Sub RefineBounds(ByRef Mode As Integer, ByRef Rate0 As Double, ByRef Rate1 As Double, ByRef N As Double, ByRef NPos As Double, ByRef Prop As Double, ByRef Alpha As Double, ByRef Power As Double, ByRef AltHypo As Integer, ByRef B1 As Double, ByRef B2 As Double, ByRef CorrP As Double, ByRef CorrN As Double, ByRef FPR1 As Double, ByRef FPR2 As Double, ByRef DataType As Integer, ByRef MaxIters As Integer, ByRef PanelFrm As PanelFrm)

        ' Slot 0 is unused; slots 1–15 mirror the parameter order, and slot 16 is read only after
        ' the root finder returns.
        Dim X(16) As Double

        X(1) = Rate0
        X(2) = Rate1
        X(3) = N
        X(4) = NPos
        X(5) = Prop
        X(6) = Alpha
        X(7) = Power
        ' The integer flags AltHypo and DataType travel as Doubles in the same array.
        X(8) = AltHypo
        X(9) = B1
        X(10) = B2
        X(11) = CorrP
        X(12) = CorrN
        X(13) = FPR1
        X(14) = FPR2
        X(15) = DataType

        Dim Lower As Double, Upper As Double
        Dim Tol As Double = 0.00000001

        If Mode = 1 Then
            Lower = 0.50000001
            ' The bracket is scaled just inside the fixed rate so the solved rate stays strictly
            ' on one side of it. For example, Rate1 = 0.8 gives an upper bound of 0.7999999992.
            Upper = Rate1 * 0.999999999
            Rate0 = ExactOddsMath.BrentRootWithLogging(8, 0, Lower, Upper, Tol, X, MaxIters, PanelFrm)
            Power = X(16)
        ElseIf Mode = 2 Then
            ' Mode 2 searches above Rate1 instead, up to just under 1.
            Lower = Rate1 * 1.000000001
            Upper = 0.99999999
            Rate0 = ExactOddsMath.BrentRootWithLogging(8, 0, Lower, Upper, Tol, X, MaxIters, PanelFrm)
            Power = X(16)
        ElseIf Mode = 3 Then
            Lower = 0.50000001
            Upper = Rate0 * 0.999999999
            ' Modes 3 and 4 repeat the same pattern for Rate1, bracketed around the fixed Rate0.
            Rate1 = ExactOddsMath.BrentRootWithLogging(9, 0, Lower, Upper, Tol, X, MaxIters, PanelFrm)
            Power = X(16)
        ElseIf Mode = 4 Then
            Lower = Rate0 * 1.000000001
            Upper = 0.99999999
            Rate1 = ExactOddsMath.BrentRootWithLogging(9, 0, Lower, Upper, Tol, X, MaxIters, PanelFrm)
            Power = X(16)
        End If

    End Sub

    ''' <summary>
    ''' Reads column Col of Grid, where rows 1–4 hold Rate0, Rate1, Alpha and Power. The meaning of
    ''' row 6 depends on Roc.UseR. ErrorCode and WarningCode are only reset here, never raised.
    ''' </summary>
    Public Sub LoadRocParameters(ByRef ErrorCode As Integer, ByRef WarningCode As Integer, ByRef Col As Integer, ByRef N As Double, ByRef NPos As Double, ByRef Rate0 As Double, ByRef Rate1 As Double, ByRef Alpha As Double, ByRef Power As Double, ByRef Count1 As Double, ByRef Count2 As Double, ByRef Ratio As Double, ByRef Grid(,) As Double, ByRef Beta As Double, ByRef Roc As SampleSizeTypes.PassROC2Type)
        ErrorCode = 0
        WarningCode = 0
        Rate0 = Grid(1, Col)
        Rate1 = Grid(2, Col)
        Alpha = Grid(3, Col)
        Power = Grid(4, Col)

        ' When UseR = 0, row 6 is the second count and Ratio is derived from the two counts, so
        ' Count1 = 40 and Count2 = 60 give Ratio = 1.5. Counts below 1 are raised to 1, so the
        ' division never sees zero.
        If Roc.UseR = 0 Then
            Count1 = Grid(5, Col)
            If Count1 < 1 Then
                Count1 = 1
            End If
            Count2 = Grid(6, Col)
            If Count2 < 1 Then
                Count2 = 1
            End If
            Ratio = Count2 / Count1
        Else
            Count1 = Grid(5, Col)
            If Count1 < 1 Then
                Count1 = 1
            End If
            ' Otherwise row 6 is the ratio itself. A non-positive ratio becomes 1, so Count1 = 0
            ' with Ratio = -2 ends as Count1 = 1 and Count2 = 1.
            Ratio = Grid(6, Col)
            If Ratio <= 0 Then
                Ratio = 1
            End If
            Count2 = Ratio * Count1
        End If

        Beta = 1 - Power
        ' N and NPos start at the failure marker, and a later solve is expected to overwrite them.
        N = AppGlobals.MinDoubleLimit
        NPos = AppGlobals.MinDoubleLimit
    End Sub

    ''' <summary>
    ''' FindWhat 0 computes N in closed form, FindWhat 1 root-finds N and FindWhat 2 root-finds NPos
    ''' with N held fixed. Any other value changes nothing.
    ''' </summary>
    Public Sub SearchOptimalThreshold(ByRef FindWhat As Integer, ByRef Rate0 As Double, ByRef Rate1 As Double, ByRef N As Double, ByRef NPos As Double, ByRef Prop As Double, ByRef Alpha As Double, ByRef Power As Double, ByRef Roc As SampleSizeTypes.PassROC2Type, ByRef PanelFrm As PanelFrm)
        Dim AchievedPower As Double
        Dim Iters As Integer
        Dim X(16) As Double
        Dim Z0 As Double, Z1 As Double, SD0 As Double, SD1 As Double
        Dim ZAlpha As Double, ZBeta As Double, OneMinusPower As Double

        Select Case FindWhat
            Case 0
                Z0 = SpecialFunctions3.MapQuantileToSegment(Rate0, Roc.FPR1, Roc.FPR2)
                Z1 = SpecialFunctions3.MapQuantileToSegment(Rate1, Roc.FPR1, Roc.FPR2)
                SD0 = SpecialFunctions3.ComputeBoundedSqrt(Roc.DataType, Z0, Z0, Prop, Roc.B1, Roc.B1, Roc.CorrP, Roc.CorrN, Roc.FPR1, Roc.FPR2, Iters, PanelFrm)
                SD1 = SpecialFunctions3.ComputeBoundedSqrt(Roc.DataType, Z0, Z1, Prop, Roc.B1, Roc.B2, Roc.CorrP, Roc.CorrN, Roc.FPR1, Roc.FPR2, Iters, PanelFrm)

                ' Degenerate spreads or identical Z values would make the formula divide by zero
                ' or be meaningless, so both outputs get the failure marker instead.
                If SD0 <= 0 Or SD1 < 0 Or Z0 = Z1 Then
                    N = AppGlobals.MinDoubleLimit
                    NPos = AppGlobals.MinDoubleLimit
                    Exit Sub
                End If

                ZAlpha = CoexistenceSolver.ComputeComplement(Alpha, Roc.AltHypo)
                OneMinusPower = 1 - Power
                ZBeta = SpecialFunctions2.NormalQuantileIterative(OneMinusPower)
                ' N is the truncated square of (ZAlpha·SD0 + ZBeta·SD1)/(Z0 − Z1), and squaring
                ' discards the sign of the difference. For example, a numerator of 2.5 over a
                ' difference of 0.5 gives 5, so N = 25, and Prop = 0.3 then gives NPos = Int(7.5)
                ' = 7.
                N = (ZAlpha * SD0 + ZBeta * SD1) / (Z0 - Z1)
                N = Int(N * N)
                NPos = Int(Prop * N)
                ' Checks the power actually reached at the truncated N. If it exceeds the
                ' requested Power, N is stepped up by one and Power is overwritten with the power
                ' at the new N; otherwise Power takes the achieved value.
                ComputeCorrectionFactor(Rate0, Rate1, N, NPos, Prop, Alpha, AchievedPower, Roc.AltHypo, Roc.B1, Roc.B2, Roc.CorrP, Roc.CorrN, Roc.FPR1, Roc.FPR2, Roc.DataType, Roc.MaxIters, PanelFrm)
                If AchievedPower > Power Then
                    N = N + 1
                    NPos = Int(Prop * N)
                    ComputeCorrectionFactor(Rate0, Rate1, N, NPos, Prop, Alpha, Power, Roc.AltHypo, Roc.B1, Roc.B2, Roc.CorrP, Roc.CorrN, Roc.FPR1, Roc.FPR2, Roc.DataType, Roc.MaxIters, PanelFrm)
                Else
                    Power = AchievedPower
                End If

            Case 1, 2
                X(1) = Rate0
                X(2) = Rate1
                X(3) = N
                X(4) = NPos
                X(5) = Prop
                X(6) = Alpha
                X(7) = Power
                X(8) = Roc.AltHypo
                X(9) = Roc.B1
                X(10) = Roc.B2
                X(11) = Roc.CorrP
                X(12) = Roc.CorrN
                X(13) = Roc.FPR1
                X(14) = Roc.FPR2
                X(15) = Roc.DataType

                If FindWhat = 1 Then
                    ' The root finder searches N over [2, AppGlobals.RowHeight] with tolerance 1,
                    ' and Prop is then rederived from the unchanged NPos.
                    N = ExactOddsMath.BrentRootWithLogging(6, 1, 2, AppGlobals.RowHeight, 1, X, Roc.MaxIters, PanelFrm)
                    Prop = NPos / N
                    ' The same one-step adjustment as the closed-form case is applied, using the
                    ' power that the root finder left in X(16).
                    If X(16) > Power Then
                        N = N + 1
                        Prop = NPos / N
                        ComputeCorrectionFactor(Rate0, Rate1, N, NPos, Prop, Alpha, Power, Roc.AltHypo, Roc.B1, Roc.B2, Roc.CorrP, Roc.CorrN, Roc.FPR1, Roc.FPR2, Roc.DataType, Roc.MaxIters, PanelFrm)
                    Else
                        Power = X(16)
                    End If
                    ' Only a positive N counts as success; otherwise N and Prop both get the
                    ' failure marker.
                    If N > 0 Then
                        Prop = NPos / N
                        Exit Sub
                    End If
                    N = AppGlobals.MinDoubleLimit
                    Prop = AppGlobals.MinDoubleLimit
                    Exit Sub
                End If

                ' FindWhat 2 runs the same search with selector 7 for NPos, then applies the same
                ' adjustment and failure handling with NPos in place of N.
                NPos = ExactOddsMath.BrentRootWithLogging(7, 1, 2, AppGlobals.RowHeight, 1, X, Roc.MaxIters, PanelFrm)
                Prop = NPos / N
                If X(16) > Power Then
                    NPos = NPos + 1
                    Prop = NPos / N
                    ComputeCorrectionFactor(Rate0, Rate1, N, NPos, Prop, Alpha, Power, Roc.AltHypo, Roc.B1, Roc.B2, Roc.CorrP, Roc.CorrN, Roc.FPR1, Roc.FPR2, Roc.DataType, Roc.MaxIters, PanelFrm)
                Else
                    Power = X(16)
                End If
                If NPos > 0 Then
                    Prop = NPos / N
                    Exit Sub
                End If
                NPos = AppGlobals.MinDoubleLimit
                Prop = AppGlobals.MinDoubleLimit
        End Select

    End Sub

    ''' <summary>
    ''' Returns in Power the value 1 − NormalCdf((|Z0 − Z1|·√N − ZAlpha·SD0)/SD1). For example, |Z0
    ''' − Z1| = 0.5, N = 25, ZAlpha·SD0 = 1.645 and SD1 = 1 give 1 − NormalCdf(0.855). NPos is not
    ''' read, and Prop affects the result only through the two spreads.
    ''' </summary>
    Public Sub ComputeCorrectionFactor(ByRef Rate0 As Double, ByRef Rate1 As Double, ByRef N As Double, ByRef NPos As Double, ByRef Prop As Double, ByRef Alpha As Double, ByRef Power As Double, ByRef AltHypo As Integer, ByRef B1 As Double, ByRef B2 As Double, ByRef CorrP As Double, ByRef CorrN As Double, ByRef FPR1 As Double, ByRef FPR2 As Double, ByRef DataType As Integer, ByRef MaxIters As Integer, ByRef PanelFrm As PanelFrm)
        Dim Z0, Z1, SD0, SD1 As Double
        Dim ZAlpha As Double = CoexistenceSolver.ComputeComplement(Alpha, AltHypo)
        Z0 = SpecialFunctions3.MapQuantileToSegment(Rate0, FPR1, FPR2)
        Z1 = SpecialFunctions3.MapQuantileToSegment(Rate1, FPR1, FPR2)
        SD0 = SpecialFunctions3.ComputeBoundedSqrt(DataType, Z0, Z0, Prop, B1, B1, CorrP, CorrN, FPR1, FPR2, MaxIters, PanelFrm)
        SD1 = SpecialFunctions3.ComputeBoundedSqrt(DataType, Z0, Z1, Prop, B1, B2, CorrP, CorrN, FPR1, FPR2, MaxIters, PanelFrm)
        ' A non-positive SD0, a non-positive SD1 or identical Z values all report Power = 1 rather
        ' than dividing by zero.
        If SD0 <= 0 Or Z0 = Z1 Then
            Power = 1 : Exit Sub
        End If
        If SD1 > 0 Then
            Dim ZValue As Double = Math.Abs(Z0 - Z1) * Math.Sqrt(N) - ZAlpha * SD0
            ZValue /= SD1
            Power = 1 - SpecialFunctions2.NormalCdf(ZValue)
            Exit Sub
        Else : Power = 1 : Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Inverts the power formula to get Alpha, placing ZBeta·SD1 in the numerator and dividing by
    ''' SD0. The tail is one-sided when AltHypo = 1 and doubled otherwise, so a ZValue of 1.96 gives
    ''' 1 − NormalCdf(1.96) or twice that.
    ''' </summary>
    Public Sub ComputeCorrectedRate(ByRef Rate0 As Double, ByRef Rate1 As Double, ByRef N As Double, ByRef NPos As Double, ByRef Prop As Double, ByRef Alpha As Double, ByRef Power As Double, ByRef AltHypo As Integer, ByRef B1 As Double, ByRef B2 As Double, ByRef CorrP As Double, ByRef CorrN As Double, ByRef FPR1 As Double, ByRef FPR2 As Double, ByRef DataType As Integer, ByRef MaxIters As Integer, ByRef PanelFrm As PanelFrm)
        Dim Z0, Z1, SD0, SD1, ZValue, ZBeta As Double
        Dim OneMinusPower As Double = 1 - Power
        ZBeta = SpecialFunctions2.NormalQuantileIterative(OneMinusPower)
        Z0 = SpecialFunctions3.MapQuantileToSegment(Rate0, FPR1, FPR2)
        Z1 = SpecialFunctions3.MapQuantileToSegment(Rate1, FPR1, FPR2)
        SD0 = SpecialFunctions3.ComputeBoundedSqrt(DataType, Z0, Z0, Prop, B1, B1, CorrP, CorrN, FPR1, FPR2, MaxIters, PanelFrm)
        SD1 = SpecialFunctions3.ComputeBoundedSqrt(DataType, Z0, Z1, Prop, B1, B2, CorrP, CorrN, FPR1, FPR2, MaxIters, PanelFrm)
        ' The degenerate cases here set Alpha = 1, and SD0 is tested separately below for the same
        ' reason.
        If SD1 <= 0 Or Z0 = Z1 Then
            Alpha = 1 : Exit Sub
        End If
        If SD0 > 0 Then
            ZValue = Math.Abs(Z0 - Z1) * Math.Sqrt(N) - ZBeta * SD1
            ZValue /= SD0
            If AltHypo = 1 Then
                Alpha = 1 - SpecialFunctions2.NormalCdf(ZValue)
            Else
                Alpha = 2 * (1 - SpecialFunctions2.NormalCdf(ZValue))
            End If
            Exit Sub
        Else : Alpha = 1 : Exit Sub
        End If
    End Sub
End Module
End Namespace
