' Copies one input column into a Sens2CType record, splits Se1, Se2 and Dis into four cell
' proportions and their ratio, and turns NN and Prevalence into a count for an exact probability
' call. ComputeSamplePower reads P10 and P01, so ComputeOddsRatio has to run first on the same
' record. AppGlobals.MinDoubleLimit marks any value that could not be derived.
Imports PASS_2010
Imports Charting.SampleSizeTypes

Namespace Charting
    Friend Module DiagnosticStatistics
        Public Sub ComputeSamplePower(ByRef sens As Sens2CType, ByRef panel As PanelFrm)
            ' CInt rounds half to even, so NN 200 with Prevalence 0.1 gives N = 20. Any product
            ' under 0.5 is raised to 1 below.
            sens.N = CInt(sens.NN * sens.Prevalence)
            If sens.N < 1 Then
                sens.N = 1
            End If
            sens.PowerTrial = BivariateMath.ComputeExactProbability(sens.ApproxN, sens.N, sens.P10, sens.P01, sens.Alpha, sens.AltHypo, panel)
        End Sub
        Public Sub ComputeOddsRatio(ByRef sens As Sens2CType)
            If sens.Se1 > 0 And sens.Se2 > 0 Then
                sens.Diff = sens.Se1 - sens.Se2
            Else
                sens.Diff = AppGlobals.MinDoubleLimit
            End If
            If sens.Diff <> AppGlobals.MinDoubleLimit And sens.Dis <> AppGlobals.MinDoubleLimit Then
                ' Worked case: Se1 0.9, Se2 0.8 and Dis 0.2 give P11 0.75, P10 0.15, P01 0.05, P00
                ' 0.05 and an OddsRatio of 3.
                sens.P11 = (sens.Se1 + sens.Se2 - sens.Dis) / 2
                sens.P10 = sens.Se1 - sens.P11
                sens.P01 = sens.Se2 - sens.P11
                sens.P00 = 1 - sens.P11 - sens.P01 - sens.P10
                If sens.P01 > 0 Then
                    sens.OddsRatio = sens.P10 / sens.P01
                Else
                    sens.OddsRatio = AppGlobals.MinDoubleLimit
                    sens.P10 = AppGlobals.MinDoubleLimit
                    sens.P01 = AppGlobals.MinDoubleLimit
                End If
            Else
                sens.P10 = AppGlobals.MinDoubleLimit
                sens.P01 = AppGlobals.MinDoubleLimit
                sens.OddsRatio = AppGlobals.MinDoubleLimit
            End If

        End Sub
        Public Sub LoadInputRow(ByRef sens As Sens2CType, ByRef inputs As Double(,), ByRef proportion As PassProp1Type)
            sens.Finish = 0
            sens.Iter = 0
            sens.Se1 = inputs(1, sens.Index)
            sens.Se2 = inputs(2, sens.Index)
            sens.Dis = inputs(3, sens.Index)
            sens.Alpha = inputs(5, sens.Index)
            sens.Beta = inputs(6, sens.Index)
            sens.Power = 1 - sens.Beta
            sens.Prevalence = inputs(7, sens.Index)
            ' NN is read from row 4 and clamped to 1, so the N derived from it stays positive.
            sens.NN = inputs(4, sens.Index)
            If sens.NN < 1 Then sens.NN = 1
            sens.Old1 = AppGlobals.MinDoubleLimit
            sens.Old2 = AppGlobals.MinDoubleLimit
        End Sub
    End Module
End Namespace
