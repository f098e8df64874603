' Derives covariance summaries and eigenvalue-based terms for a random-block design from the
' covariance matrix block.Vc. It also searches for a second-stage table value by comparing
' achieved values with trial points. ComputeRandomEffectsEigen averages the diagonal and
' off-diagonal entries of Vc, combines Vc with NTm-1 normalized contrasts through
' MatrixOps.TripleProduct, and takes eigenvalues of the product. From their sum and sum of squares
' it sets ECalc and G1 on the block record. BisectPowerMatchLevels rewrites row 5 of one table
' column for each trial point, lets PassMatTwoStageMath recompute the achieved value from the
' table, and moves toward the best-matching point while writing progress to the panel's notes box.
Namespace Charting
Partial Module PassPowerCalc
    ''' <summary>
    ''' Most scalar arguments are ByRef scratch values that come back holding the last intermediate
    ''' results. The real outputs go into block: VarBar, CovBar, MSB, MSW, Eigen, ESum, E2Sum, ECalc
    ''' and G1. The routine reads block.NTm, block.Levels3 and the NTm by NTm matrix block.Vc,
    ''' indexed from 1.
    ''' </summary>
    Public Sub ComputeRandomEffectsEigen(ByRef block As SampleSizeTypes.PassRndBlkType, ByRef eigenCount As Integer, ByRef dfWithin As Double, ByRef pairCount As Double, ByRef onesCount As Double, ByRef norm As Double, ByRef ratio As Double, ByRef coefA As Double, ByRef coefB As Double, ByRef coefC As Double, ByRef coefD As Double, ByRef coefE As Double, ByRef coefF As Double, ByRef tolerance As Double)
        Dim product(,) As Double

        Dim row, col As Integer

        'There are always NTm-1 eigen values
        eigenCount = block.NTm - 1
        dfWithin = block.Levels3 - 1.0#
        pairCount = 0.0#

        block.CovBar = 0.0#
        block.VarBar = 0.0#
        ' VarBar first holds the trace and CovBar the sum of the off-diagonal entries. pairCount
        ' counts those entries, NTm·(NTm-1).
        For row = 1 To block.NTm
            block.VarBar = block.VarBar + block.Vc(row, row)
            For col = 1 To block.NTm
                If row <> col Then
                    block.CovBar = block.CovBar + block.Vc(row, col)
                    pairCount = pairCount + 1.0#
                End If
            Next
        Next

        If pairCount > 0.0# Then
            ' MSB and MSW use the raw sums before the next two lines turn them into averages, so
            ' this order must stay. For Vc = [[4,1],[1,4]] and Levels3 = 3: MSB = 10/3, MSW = 8/3
            ' - 2/3/2 = 7/3, CovBar = 1 and VarBar = 8/3. With a single term there are no pairs,
            ' and this block is skipped.
            block.MSB = (block.VarBar + block.CovBar) / block.Levels3
            block.MSW = block.VarBar / block.Levels3 - block.CovBar / block.Levels3 / dfWithin
            block.CovBar = block.CovBar / pairCount
            block.VarBar = block.VarBar / block.Levels3
            If block.MSW < 0.0# Then block.MSW = 0.0#
        End If

        ' fill a matrix of normalized orthogonal contrasts
        Dim contrasts(eigenCount, block.NTm) As Double
        ' Row r holds 1 in its first r columns and -r in column r+1, and is then scaled to unit
        ' length. This gives NTm-1 contrasts that are orthogonal to each other and to a constant
        ' vector. For NTm = 3 they are (1, -1, 0)/√2 and (1, 1, -2)/√6.
        For row = 1 To eigenCount

            onesCount = 0.0#
            norm = 0.0#
            For col = 1 To block.NTm
                If col <= row Then
                    contrasts(row, col) = 1.0#
                    onesCount = onesCount + 1.0#
                ElseIf col = row + 1 Then
                    contrasts(row, col) = -onesCount
                End If
                norm = norm + contrasts(row, col) * contrasts(row, col)
            Next
            norm = Math.Sqrt(norm)
            If norm > 0.0# Then
                For col = 1 To block.NTm
                    contrasts(row, col) = contrasts(row, col) / norm
                Next
            End If
        Next

        Call MatrixOps.TripleProduct(eigenCount, block.NTm, contrasts, block.Vc, product)

        ' now find those eigen values.
        ReDim block.Eigen(eigenCount)
        Dim vectors(eigenCount, eigenCount) As Double

        Call MatrixOps.ComputeEigenDecomposition(eigenCount, 1, product, block.Eigen, vectors)

        ' calculate eigen sum and sum of squares
        block.ESum = 0.0#
        block.E2Sum = 0.0#

        For row = 1 To eigenCount
            block.ESum = block.ESum + block.Eigen(row)
            block.E2Sum = block.E2Sum + block.Eigen(row) * block.Eigen(row)
        Next

        If block.E2Sum > 0.0# Then
            ' ECalc = (ΣE)² / (dfWithin · ΣE²). Eigenvalues 3 and 1 with dfWithin = 2 give 16 / 20
            ' = 0.8.
            block.ECalc = block.ESum * block.ESum / dfWithin / block.E2Sum
        Else
            'all means are the same, no treatment effect
            block.ECalc = 1.0#
            ' Leaving here skips setting coefA to coefF and G1, so they keep the values they had
            ' on entry.
            Exit Sub
        End If

        Dim firstTerms(eigenCount), secondTerms(eigenCount) As Object

        ratio = block.ESum / block.E2Sum
        coefA = 2.0# * ratio / dfWithin
        coefB = 2.0# * ratio * ratio / dfWithin

        coefC = 2.0# / dfWithin / block.E2Sum
        coefD = 8.0# * block.ESum / block.E2Sum / block.E2Sum / dfWithin
        coefE = 8.0# * block.ESum * block.ESum / block.E2Sum / block.E2Sum / block.E2Sum / dfWithin
        coefF = 2.0# * ratio * ratio / dfWithin
        block.G1 = 0.0#
        For row = 1 To eigenCount
            ' These are the per-eigenvalue pieces of G1: first terms weight the pairwise terms
            ' λr·λc/(λr-λc), and second terms weight the λr² terms.
            firstTerms(row) = coefA - coefB * block.Eigen(row)
            secondTerms(row) = coefC - coefD * block.Eigen(row) + coefE * block.Eigen(row) * block.Eigen(row) - coefF
        Next
        tolerance = 0.000001
        ' Eigenvalues at or below 1e-6 are left out. Pairs whose relative gap is at or below 1e-6
        ' are also skipped, which excludes the diagonal pair and avoids dividing by a near-zero
        ' difference.
        For row = 1 To eigenCount
            ' get rid of the really small ones
            If (block.Eigen(row) > tolerance) Then
                block.G1 = block.G1 + secondTerms(row) * block.Eigen(row) * block.Eigen(row)

                For col = 1 To eigenCount
                    If block.Eigen(col) > tolerance Then
                        If Math.Abs(block.Eigen(row) - block.Eigen(col)) / block.Eigen(col) > tolerance Then
                            block.G1 = block.G1 + firstTerms(row) * block.Eigen(row) * block.Eigen(col) / (block.Eigen(row) - block.Eigen(col))
                        End If
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Searches the unit interval for a point p whose achieved value, as computed by
    ''' PassMatTwoStageMath from the table, equals p. Each trial writes (1-p)·t9·b /
    ''' ((total-t9)·(1-b)) into table(5, column), where t9 is table(9, column) and b is the entry's
    ''' starting value; p = 0.5, t9 = 20, total = 100 and b = 0.2 give 2/64 = 0.03125. The step
    ''' halves on each pass (0.25, 0.125, ...) until it no longer moves the points or the right
    ''' point's error falls below settings.PowConverge.
    ''' </summary>
    Public Sub BisectPowerMatchLevels(ByRef testType As Integer, ByRef total As Double, ByRef table As Double(,), ByRef column As Integer, ByRef target As Double, ByRef result As Double, ByRef settings As SampleSizeTypes.PassMATtest2Type, ByRef panel As PASS_2010.PanelFrm)
        Dim lowerLimit As Double, upperLimit As Double, achieved As Double, alphaOut As Double
        Dim countA As Integer, countB As Integer
        Dim meanA As Double, meanB As Double, sigmaA As Double, sigmaB As Double, critical As Double, inputA As Double, inputB As Double, spread As Double, lowerBound As Double, varA As Double, varB As Double, delta As Double
        Dim dfA As Double, dfB As Double, dfTotal As Double, pooled As Double, upperBound As Double, width As Double
        Dim stepSize, leftPoint As Double

        Dim startBeta As Double = table(5, column)
        Dim center As Double = 1.0# / 2.0#
        stepSize = center
        Dim rightPoint As Double

        Do While True
            stepSize = stepSize / 2.0#
            rightPoint = center + stepSize
            leftPoint = center - stepSize
            If rightPoint = center AndAlso leftPoint = center Then Exit Do

            '1.Test the center value
            table(5, column) = (1.0# - center) * table(9, column) * startBeta / ((total - table(9, column)) * (1.0# - startBeta))
            Call PassMatTwoStageMath.LoadSecondStageRow(countA, countB, column, inputA, inputB, meanA, meanB, varA, varB, lowerLimit, upperLimit, sigmaA, sigmaB, table, target, delta, spread, alphaOut, dfA, dfB, dfTotal, settings)
            Call PassMatTwoStageMath.ComputeTwoSampleBounds(testType, meanA, meanB, alphaOut, sigmaA, sigmaB, critical, varA, varB, pooled, dfA, dfB, dfTotal, delta, achieved, lowerBound, upperBound, width, settings)
            Dim centerError As Double = achieved - center
            '1.Test the right value
            table(5, column) = (1.0# - rightPoint) * table(9, column) * startBeta / ((total - table(9, column)) * (1.0# - startBeta))
            Call PassMatTwoStageMath.LoadSecondStageRow(countA, countB, column, inputA, inputB, meanA, meanB, varA, varB, lowerLimit, upperLimit, sigmaA, sigmaB, table, target, delta, spread, alphaOut, dfA, dfB, dfTotal, settings)
            Call PassMatTwoStageMath.ComputeTwoSampleBounds(testType, meanA, meanB, alphaOut, sigmaA, sigmaB, critical, varA, varB, pooled, dfA, dfB, dfTotal, delta, achieved, lowerBound, upperBound, width, settings)
            Dim rightError As Double = achieved - rightPoint
            '1.Test the left value
            table(5, column) = (1.0# - leftPoint) * table(9, column) * startBeta / ((total - table(9, column)) * (1.0# - startBeta))
            Call PassMatTwoStageMath.LoadSecondStageRow(countA, countB, column, inputA, inputB, meanA, meanB, varA, varB, lowerLimit, upperLimit, sigmaA, sigmaB, table, target, delta, spread, alphaOut, dfA, dfB, dfTotal, settings)
            Call PassMatTwoStageMath.ComputeTwoSampleBounds(testType, meanA, meanB, alphaOut, sigmaA, sigmaB, critical, varA, varB, pooled, dfA, dfB, dfTotal, delta, achieved, lowerBound, upperBound, width, settings)
            Dim leftError As Double = achieved - leftPoint
            '2.select the location for the next step
            If System.Math.Abs(rightError) < System.Math.Abs(centerError) Then
                center = rightPoint
            ElseIf System.Math.Abs(leftError) < System.Math.Abs(centerError) Then
                center = leftPoint
            Else
                center = center 'don't do next step
            End If
            '4.Test the power converg, if <,  end
            Call RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, StringTable5.GetResourceId(1434939) & 1.0# - achieved)
            If System.Math.Abs(rightError) < settings.PowConverge Then Exit Do
        Loop

        ' The right point is returned rather than the center, and table(5, column) is left holding
        ' the left point's value, since that was written last.
        result = rightPoint
    End Sub

End Module
End Namespace
