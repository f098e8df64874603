' Computes power results for one stage of the model and stores them in that stage's Result.
' PropagateStage builds a hypothesis SSCP matrix from the stage's hypothesis and contrast
' matrices, the scaled cross products and the factor weights. It builds an error matrix from the
' error covariance. From these it derives a univariate F test in slots 0 and 1 and three
' multivariate statistics in slots 2 to 4. Each slot gets numerator and denominator df, F,
' noncentrality, a critical value from CriticalValueBoxed, and power as one minus
' RegularizedBetaCdf at that critical value.
Namespace Charting
Partial Module Estimator
    ''' <summary>
    ''' Reads stage stageIndex and the scale factor Scales(scaleIndex), and changes neither index.
    ''' Mode is set to 0 before ApplyCorrection runs, and whatever value it holds when the one-df
    ''' branch runs decides whether that branch stores the Wilks ratio as noncentrality or as F.
    ''' </summary>
    Public Sub PropagateStage(ByRef stageIndex As Integer, ByRef scaleIndex As Integer, ByRef model As Model2.Grid)
        model.Stages(stageIndex).Result.Mode = 0
        ApplyCorrection(stageIndex, model)
        Dim h, i, j, k, l, m As Integer
        Dim innerDeterminant, errorDeterminant, totalDeterminant As Double
        Dim transformed(,), innerInverse(,), product(,) As Double
        Dim raoS, denominator As Double
        Dim hypothesisMatrix(,), errorMatrix(,), errorSscp(,), errorInverse(,), totalInverse(,) As Double
        Dim columns, rows As Integer
        rows = model.Stages(stageIndex).HypothesisRows
        columns = model.Stages(stageIndex).ContrastColumns
        ' ReDim zero-fills the array, which the += accumulation below relies on; all matrices here
        ' are used from index 1, so row and column 0 stay unused.
        ReDim transformed(rows, columns)

        model.Stages(stageIndex).Result.SampleCount = model.SampleCount
        model.Stages(stageIndex).Result.ErrorDf = model.SampleCount - model.FactorCount
        ' Copies the model's factor weights into the result alongside the values computed from
        ' them.
        ReDim model.Stages(stageIndex).Result.FactorWeights(model.FactorCount)
        For h = 1 To model.FactorCount
            model.Stages(stageIndex).Result.FactorWeights(h) = model.FactorWeights(h)
        Next h

        model.Stages(stageIndex).Result.ModelInfo = model.ModelInfo
        ' transformed = C * s * X * U, where C is the hypothesis matrix (rows by factors), s the
        ' chosen scale, X the cross products (factors by variables) and U the contrast matrix
        ' (variables by columns), giving a rows by columns matrix.
        For i = 1 To rows
            For j = 1 To columns
                For k = 1 To model.FactorCount
                    For l = 1 To model.VariableCount
                        transformed(i, j) += model.Stages(stageIndex).HypothesisMatrix(i, k) * model.Scales(scaleIndex) * model.CrossProducts(k, l) * model.Stages(stageIndex).ContrastMatrix(l, j)
                    Next l
                Next k
            Next j
        Next i

        ' Builds C * diag(1/w) * C' with w the factor weights; m is simply k, so only the diagonal
        ' weights enter. Example: a single row C = (1, -1) with weights 2 and 4 gives 1/2 + 1/4 =
        ' 0.75, which inverts to about 1.333.
        ReDim innerInverse(rows, rows)
        For i = 1 To rows
            For j = 1 To rows
                For k = 1 To model.FactorCount
                    m = k
                    innerInverse(i, j) = innerInverse(i, j) + model.Stages(stageIndex).HypothesisMatrix(i, k) * model.Stages(stageIndex).HypothesisMatrix(j, m) / model.FactorWeights(k)
                Next k
            Next j
        Next i

        ' Inverted in place, so the loop below reads the inverse from the same array.
        MatrixOps.GaussJordanInvert(innerInverse, rows, innerDeterminant, AppGlobals.MinValue)

        ' Hypothesis matrix H = transformed' * inverse * transformed, columns by columns.
        ReDim hypothesisMatrix(columns, columns)
        For h = 1 To columns
            For k = 1 To columns
                For i = 1 To rows
                    For j = 1 To rows
                        hypothesisMatrix(h, k) = hypothesisMatrix(h, k) + transformed(i, h) * innerInverse(i, j) * transformed(j, k)
                    Next j
                Next i
            Next k
        Next h

        ' Error matrix E = U' * Sigma * U with Sigma the error covariance; because it is on a
        ' per-df scale, its trace and the copies below are multiplied by ErrorDf.
        ReDim errorMatrix(columns, columns)
        For h = 1 To columns
            For k = 1 To columns
                For i = 1 To model.VariableCount
                    For j = 1 To model.VariableCount
                        errorMatrix(h, k) = errorMatrix(h, k) + model.Stages(stageIndex).ContrastMatrix(i, h) * model.ErrorCovariance(i, j) * model.Stages(stageIndex).ContrastMatrix(j, k)
                    Next j
                Next i
            Next k
        Next h

        ResetResults(model.Stages(stageIndex).Result)
        model.Stages(stageIndex).Result.HypothesisSS = 0
        model.Stages(stageIndex).Result.ErrorSS = 0
        ' HypothesisSS and ErrorSS are the traces of H and E; ErrorSS is then scaled by ErrorDf to
        ' turn the covariance trace into a sum of squares.
        For h = 1 To columns
            model.Stages(stageIndex).Result.HypothesisSS += hypothesisMatrix(h, h)
            model.Stages(stageIndex).Result.ErrorSS += errorMatrix(h, h)
        Next h
        model.Stages(stageIndex).Result.ErrorSS = model.Stages(stageIndex).Result.ErrorSS * model.Stages(stageIndex).Result.ErrorDf

        ' Univariate df are rows*columns and columns*ErrorDf; for example rows 2, columns 3 and
        ' ErrorDf 20 give 6 and 60.
        model.Stages(stageIndex).Result.NumeratorDf(1) = rows * columns
        model.Stages(stageIndex).Result.DenominatorDf(1) = columns * model.Stages(stageIndex).Result.ErrorDf

        ' F = (HSS/ndf) / (ESS/ddf). Slot 0 keeps these unadjusted values, while slot 1 is later
        ' scaled by epsilon.
        model.Stages(stageIndex).Result.FValue(1) = model.Stages(stageIndex).Result.HypothesisSS / model.Stages(stageIndex).Result.NumeratorDf(1) / (model.Stages(stageIndex).Result.ErrorSS / model.Stages(stageIndex).Result.DenominatorDf(1))
        model.Stages(stageIndex).Result.NumeratorDf(0) = model.Stages(stageIndex).Result.NumeratorDf(1)
        model.Stages(stageIndex).Result.DenominatorDf(0) = model.Stages(stageIndex).Result.DenominatorDf(1)
        model.Stages(stageIndex).Result.FValue(0) = model.Stages(stageIndex).Result.FValue(1)

        ' ComputeEstimate fills Epsilon and EpsilonCorrection from E. The adjusted value adds the
        ' correction divided by ErrorDf and falls back to half of Epsilon when it comes out at or
        ' below MinValue.
        ComputeEstimate(columns, errorMatrix, model.Stages(stageIndex).Result.Epsilon, model.Stages(stageIndex).Result.EpsilonCorrection)
        model.Stages(stageIndex).Result.AdjustedEpsilon = model.Stages(stageIndex).Result.Epsilon + model.Stages(stageIndex).Result.EpsilonCorrection / model.Stages(stageIndex).Result.ErrorDf
        If model.Stages(stageIndex).Result.AdjustedEpsilon <= AppGlobals.MinValue Then
            model.Stages(stageIndex).Result.AdjustedEpsilon = model.Stages(stageIndex).Result.Epsilon / 2
        End If

        ' Noncentrality is ndf*F. EffectSize = sqrt(|HSS/(N*VariableCount)|) and EffectScale =
        ' sqrt(|N*EffectSize^2/lambda|); when noncentrality is zero or negative, both are set to
        ' MinDoubleLimit instead of dividing by lambda.
        model.Stages(stageIndex).Result.Noncentrality(1) = model.Stages(stageIndex).Result.NumeratorDf(1) * model.Stages(stageIndex).Result.FValue(1)
        model.Stages(stageIndex).Result.Noncentrality(0) = model.Stages(stageIndex).Result.Noncentrality(1)
        If model.Stages(stageIndex).Result.Noncentrality(1) > 0 Then
            model.Stages(stageIndex).Result.EffectSize = System.Math.Sqrt(System.Math.Abs(model.Stages(stageIndex).Result.HypothesisSS / model.Stages(stageIndex).Result.SampleCount / model.VariableCount))
            model.Stages(stageIndex).Result.EffectScale = System.Math.Sqrt(System.Math.Abs(model.Stages(stageIndex).Result.SampleCount * model.Stages(stageIndex).Result.EffectSize * model.Stages(stageIndex).Result.EffectSize / model.Stages(stageIndex).Result.Noncentrality(1)))
        Else
            model.Stages(stageIndex).Result.EffectSize = AppGlobals.MinDoubleLimit
            model.Stages(stageIndex).Result.EffectScale = AppGlobals.MinDoubleLimit
        End If

        ' Slot 0 power is computed only when Epsilon is within Epsilon10 of 1; otherwise BetaError
        ' and Power are set to MinDoubleLimit, though the critical value is still stored.
        model.Stages(stageIndex).Result.CriticalValue(0) = SpecialFunctions2.CriticalValueBoxed(1 - model.Stages(stageIndex).Result.Alpha, model.Stages(stageIndex).Result.NumeratorDf(0), model.Stages(stageIndex).Result.DenominatorDf(0), 0)
        If System.Math.Abs(model.Stages(stageIndex).Result.Epsilon - 1) < AppGlobals.Epsilon10 Then
            model.Stages(stageIndex).Result.BetaError(0) = SpecialFunctions2.RegularizedBetaCdf(model.Stages(stageIndex).Result.CriticalValue(0), model.Stages(stageIndex).Result.NumeratorDf(0), model.Stages(stageIndex).Result.DenominatorDf(0), model.Stages(stageIndex).Result.Noncentrality(0))
            model.Stages(stageIndex).Result.Power(0) = 1 - model.Stages(stageIndex).Result.BetaError(0)
        Else
            model.Stages(stageIndex).Result.BetaError(0) = AppGlobals.MinDoubleLimit
            model.Stages(stageIndex).Result.Power(0) = AppGlobals.MinDoubleLimit
        End If

        ' Slot 1 uses the adjusted epsilon to scale the df for the critical value, but uses the
        ' plain Epsilon to scale df and noncentrality in the beta call.
        model.Stages(stageIndex).Result.CriticalValue(1) = SpecialFunctions2.CriticalValueBoxed(1 - model.Stages(stageIndex).Result.Alpha, model.Stages(stageIndex).Result.NumeratorDf(1) * model.Stages(stageIndex).Result.AdjustedEpsilon, model.Stages(stageIndex).Result.DenominatorDf(1) * model.Stages(stageIndex).Result.AdjustedEpsilon, 0)
        model.Stages(stageIndex).Result.BetaError(1) = SpecialFunctions2.RegularizedBetaCdf(model.Stages(stageIndex).Result.CriticalValue(1), model.Stages(stageIndex).Result.NumeratorDf(1) * model.Stages(stageIndex).Result.Epsilon, model.Stages(stageIndex).Result.DenominatorDf(1) * model.Stages(stageIndex).Result.Epsilon, model.Stages(stageIndex).Result.Noncentrality(1) * model.Stages(stageIndex).Result.Epsilon)
        model.Stages(stageIndex).Result.Power(1) = 1 - model.Stages(stageIndex).Result.BetaError(1)

        ' Ranks are taken directly from the matrix sizes rather than computed, and MinRank is the
        ' smaller of the two.
        model.Stages(stageIndex).Result.RowRank = rows
        model.Stages(stageIndex).Result.ColumnRank = columns
        If model.Stages(stageIndex).Result.RowRank < model.Stages(stageIndex).Result.ColumnRank Then
            model.Stages(stageIndex).Result.MinRank = model.Stages(stageIndex).Result.RowRank
        Else
            model.Stages(stageIndex).Result.MinRank = model.Stages(stageIndex).Result.ColumnRank
        End If
        model.Stages(stageIndex).Result.RowRankSquared = model.Stages(stageIndex).Result.RowRank * model.Stages(stageIndex).Result.RowRank
        model.Stages(stageIndex).Result.ColumnRankSquared = model.Stages(stageIndex).Result.ColumnRank * model.Stages(stageIndex).Result.ColumnRank

        ' errorSscp and totalInverse hold E*ErrorDf and H + E*ErrorDf before inversion;
        ' errorInverse starts as a copy so that inverting it leaves errorSscp intact.
        ReDim totalInverse(columns, columns), errorInverse(columns, columns), errorSscp(columns, columns)
        For h = 1 To columns
            For k = 1 To columns
                errorSscp(h, k) = errorMatrix(h, k) * model.Stages(stageIndex).Result.ErrorDf
                errorInverse(h, k) = errorSscp(h, k)
                totalInverse(h, k) = hypothesisMatrix(h, k) + errorMatrix(h, k) * model.Stages(stageIndex).Result.ErrorDf
            Next k
        Next h

        MatrixOps.GaussJordanInvert(errorInverse, columns, errorDeterminant, AppGlobals.MinValue)
        MatrixOps.GaussJordanInvert(totalInverse, columns, totalDeterminant, AppGlobals.MinValue)
        MatrixOps.MultiplyMatrices(0, columns, columns, columns, errorSscp, totalInverse, product)

        ' Slot 2 is Wilks' lambda, det(E*df) / det(H + E*df), using the determinants written by
        ' the two inversions; a zero total determinant gives 1.0.
        If totalDeterminant <> 0 Then
            model.Stages(stageIndex).Result.TestStatistic(2) = errorDeterminant / totalDeterminant
        Else
            model.Stages(stageIndex).Result.TestStatistic(2) = 1.0
        End If
        ' Slot 3 is trace(H (H + E*df)^-1), the Pillai-Bartlett trace, and slot 4 is trace(H
        ' (E*df)^-1), the Hotelling-Lawley trace.
        model.Stages(stageIndex).Result.TestStatistic(3) = MatrixOps.TraceOfMatrixProduct(columns, hypothesisMatrix, totalInverse)
        model.Stages(stageIndex).Result.TestStatistic(4) = MatrixOps.TraceOfMatrixProduct(columns, hypothesisMatrix, errorInverse)

        ' All three multivariate slots start with the univariate numerator df, rows*columns.
        model.Stages(stageIndex).Result.NumeratorDf(2) = model.Stages(stageIndex).Result.NumeratorDf(0)
        model.Stages(stageIndex).Result.NumeratorDf(3) = model.Stages(stageIndex).Result.NumeratorDf(0)
        model.Stages(stageIndex).Result.NumeratorDf(4) = model.Stages(stageIndex).Result.NumeratorDf(0)

        Dim exactTest, skipRest, startIndex As Integer
        exactTest = 0
        skipRest = 0
        ' With HypothesisDf equal to 1, the Wilks test uses ndf = ColumnRank*HypothesisDf and ddf
        ' = HypothesisDf + ResidualDf - ColumnRank, with the ratio (1 - lambda)/lambda. The other
        ' of F and noncentrality is that ratio scaled by ddf/ndf. Both flags are set, so the
        ' approximation block is skipped.
        If model.Stages(stageIndex).Result.HypothesisDf = 1 Then
            model.Stages(stageIndex).Result.NumeratorDf(2) = model.Stages(stageIndex).Result.ColumnRank * model.Stages(stageIndex).Result.HypothesisDf
            model.Stages(stageIndex).Result.DenominatorDf(2) = model.Stages(stageIndex).Result.HypothesisDf + model.Stages(stageIndex).Result.ResidualDf - model.Stages(stageIndex).Result.ColumnRank
            If model.Stages(stageIndex).Result.Mode = 1 Then
                model.Stages(stageIndex).Result.Noncentrality(2) = (1 - model.Stages(stageIndex).Result.TestStatistic(2)) / model.Stages(stageIndex).Result.TestStatistic(2)
                model.Stages(stageIndex).Result.FValue(2) = model.Stages(stageIndex).Result.Noncentrality(2) * model.Stages(stageIndex).Result.DenominatorDf(2) / model.Stages(stageIndex).Result.NumeratorDf(2)
            Else
                model.Stages(stageIndex).Result.FValue(2) = (1 - model.Stages(stageIndex).Result.TestStatistic(2)) / model.Stages(stageIndex).Result.TestStatistic(2)
                model.Stages(stageIndex).Result.Noncentrality(2) = model.Stages(stageIndex).Result.FValue(2) * model.Stages(stageIndex).Result.DenominatorDf(2) / model.Stages(stageIndex).Result.NumeratorDf(2)
            End If
            model.Stages(stageIndex).Result.CriticalValue(2) = SpecialFunctions2.CriticalValueBoxed(1 - model.Stages(stageIndex).Result.Alpha, model.Stages(stageIndex).Result.NumeratorDf(2), model.Stages(stageIndex).Result.DenominatorDf(2), 0)
            model.Stages(stageIndex).Result.BetaError(2) = SpecialFunctions2.RegularizedBetaCdf(model.Stages(stageIndex).Result.CriticalValue(2), model.Stages(stageIndex).Result.NumeratorDf(2), model.Stages(stageIndex).Result.DenominatorDf(2), model.Stages(stageIndex).Result.Noncentrality(2))
            model.Stages(stageIndex).Result.Power(2) = 1 - model.Stages(stageIndex).Result.BetaError(2)
            ' Slots 3 and 4 copy every output of slot 2 except TestStatistic.
            For h = 3 To 4
                model.Stages(stageIndex).Result.NumeratorDf(h) = model.Stages(stageIndex).Result.NumeratorDf(2)
                model.Stages(stageIndex).Result.DenominatorDf(h) = model.Stages(stageIndex).Result.DenominatorDf(2)
                model.Stages(stageIndex).Result.Noncentrality(h) = model.Stages(stageIndex).Result.Noncentrality(2)
                model.Stages(stageIndex).Result.FValue(h) = model.Stages(stageIndex).Result.FValue(2)
                model.Stages(stageIndex).Result.CriticalValue(h) = model.Stages(stageIndex).Result.CriticalValue(2)
                model.Stages(stageIndex).Result.BetaError(h) = model.Stages(stageIndex).Result.BetaError(2)
                model.Stages(stageIndex).Result.Power(h) = model.Stages(stageIndex).Result.Power(2)
            Next h
            exactTest = 1
            skipRest = 1
        End If
        If skipRest = 0 Then
            If exactTest = 0 Then
                ' Rao's s is 1 when ndf is 3 or less, otherwise
                ' sqrt((RowRankSquared*ColumnRankSquared - 4) / (RowRankSquared +
                ' ColumnRankSquared - 5)); a denominator at or below MinValue gives s = 0.
                ' Example: rows 2 and columns 3 give ndf 6 and (36 - 4)/(4 + 9 - 5) = 4, so s = 2.
                If model.Stages(stageIndex).Result.NumeratorDf(2) <= 3 Then
                    raoS = 1
                Else
                    denominator = model.Stages(stageIndex).Result.RowRankSquared + model.Stages(stageIndex).Result.ColumnRankSquared - 5
                    If denominator > AppGlobals.MinValue Then
                        raoS = System.Math.Sqrt(System.Math.Abs((model.Stages(stageIndex).Result.RowRankSquared * model.Stages(stageIndex).Result.ColumnRankSquared - 4) / denominator))
                    Else
                        raoS = 0
                    End If
                End If
                ' ddf = s*(ErrorDf - (ColumnRank - RowRank + 1)/2) - (ndf - 2)/2; continuing the
                ' example with ErrorDf 20 gives 2*(20 - 1) - 2 = 36. Lambda is then replaced by 1
                ' - lambda^(1/s) so the shared F formula below applies to it.
                model.Stages(stageIndex).Result.DenominatorDf(2) = raoS * (model.Stages(stageIndex).Result.ErrorDf - (model.Stages(stageIndex).Result.ColumnRank - model.Stages(stageIndex).Result.RowRank + 1) / 2) - (model.Stages(stageIndex).Result.NumeratorDf(2) - 2) / 2
                model.Stages(stageIndex).Result.TestStatistic(2) = 1 - System.Math.Pow(model.Stages(stageIndex).Result.TestStatistic(2), 1 / raoS)
                startIndex = 2
            Else
                startIndex = 3
            End If
            ' Pillai uses ddf = MinRank*(ErrorDf - ColumnRank + MinRank) with the trace divided by
            ' MinRank. Hotelling-Lawley uses ddf = MinRank*(ErrorDf - ColumnRank - 1) + 2, divides
            ' the trace by MinRank and maps it to t/(1 + t); for example, trace 0.6 with MinRank 2
            ' gives 0.3, then 0.3/1.3, about 0.231.
            model.Stages(stageIndex).Result.DenominatorDf(3) = model.Stages(stageIndex).Result.MinRank * (model.Stages(stageIndex).Result.ErrorDf - model.Stages(stageIndex).Result.ColumnRank + model.Stages(stageIndex).Result.MinRank)
            model.Stages(stageIndex).Result.TestStatistic(3) = model.Stages(stageIndex).Result.TestStatistic(3) / model.Stages(stageIndex).Result.MinRank
            model.Stages(stageIndex).Result.DenominatorDf(4) = model.Stages(stageIndex).Result.MinRank * (model.Stages(stageIndex).Result.ErrorDf - model.Stages(stageIndex).Result.ColumnRank - 1) + 2
            model.Stages(stageIndex).Result.TestStatistic(4) = model.Stages(stageIndex).Result.TestStatistic(4) / model.Stages(stageIndex).Result.MinRank
            model.Stages(stageIndex).Result.TestStatistic(4) = model.Stages(stageIndex).Result.TestStatistic(4) / (1 + model.Stages(stageIndex).Result.TestStatistic(4))

            ' For slots startIndex to 4, F = (stat/ndf) / ((1 - stat)/ddf); the Hotelling value
            ' above gives stat/(1 - stat) = 0.3 back, so F = 0.3*ddf/ndf. Noncentrality is again
            ' ndf*F.
            For h = startIndex To 4
                If model.Stages(stageIndex).Result.DenominatorDf(h) > 0 Then
                    model.Stages(stageIndex).Result.FValue(h) = model.Stages(stageIndex).Result.TestStatistic(h) / model.Stages(stageIndex).Result.NumeratorDf(h) / ((1 - model.Stages(stageIndex).Result.TestStatistic(h)) / model.Stages(stageIndex).Result.DenominatorDf(h))
                    model.Stages(stageIndex).Result.CriticalValue(h) = SpecialFunctions2.CriticalValueBoxed(1 - model.Stages(stageIndex).Result.Alpha, model.Stages(stageIndex).Result.NumeratorDf(h), model.Stages(stageIndex).Result.DenominatorDf(h), 0)
                    model.Stages(stageIndex).Result.Noncentrality(h) = model.Stages(stageIndex).Result.NumeratorDf(h) * model.Stages(stageIndex).Result.FValue(h)
                    model.Stages(stageIndex).Result.BetaError(h) = SpecialFunctions2.RegularizedBetaCdf(model.Stages(stageIndex).Result.CriticalValue(h), model.Stages(stageIndex).Result.NumeratorDf(h), model.Stages(stageIndex).Result.DenominatorDf(h), model.Stages(stageIndex).Result.Noncentrality(h))
                    model.Stages(stageIndex).Result.Power(h) = 1 - model.Stages(stageIndex).Result.BetaError(h)
                Else
                    model.Stages(stageIndex).Result.FValue(h) = AppGlobals.MinDoubleLimit
                    model.Stages(stageIndex).Result.CriticalValue(h) = AppGlobals.MinDoubleLimit
                    model.Stages(stageIndex).Result.Noncentrality(h) = AppGlobals.MinDoubleLimit
                    model.Stages(stageIndex).Result.BetaError(h) = AppGlobals.MinDoubleLimit
                    model.Stages(stageIndex).Result.Power(h) = AppGlobals.MinDoubleLimit
                End If
            Next h
        End If
    End Sub
End Module
End Namespace
