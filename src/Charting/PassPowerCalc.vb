' Sets up and evaluates power calculations on a ratio whose variability comes from a coefficient
' of variation, using the log-normal relation σ = √ln(CV²+1). It also reads numeric lists from
' typed text or a sheet column. RunEquivalenceTest and RunSampleSizeSearch prepare the shared
' equiv record, copy it into saved and write one column of the results table.
' ComputeEquivalenceBounds and ComputeLogRatioBounds set the critical values and scale fields that
' ComputeTrialPower and ComputeLogRatioPower then read, so a bounds call has to come first.
' BisectPowerMatch adjusts a table entry until an achieved value matches its trial point;
' InverseCorrelation and ParseNumberList are standalone helpers.
Namespace Charting
Partial Module PassPowerCalc
    Public Sub RunEquivalenceTest(ByRef equiv As PassEquivalenceTypes.PASSEquivRType, ByRef saved As PassEquivalenceTypes.PASSEquivRType, ByRef table As Double(,))
        equiv.Finish = 0
        equiv.iter = 0
        equiv.Power = 1.0# - equiv.Beta
        equiv.Old1 = AppGlobals.MinDoubleLimit
        equiv.Old2 = AppGlobals.MinDoubleLimit
        ' With UseR = 1 the incoming N2 is a ratio. It moves to NRatio, and N2 becomes N1·ratio
        ' rounded up, because Int(-x) rounds toward minus infinity: N1 = 10 and ratio 1.25 give
        ' Int(-12.5) = -13, so N2 = 13. N2 is then held at no less than 1.
        If equiv.UseR = 1 Then
            equiv.NRatio = equiv.N2
            equiv.N2 = System.Math.Abs(Int(-equiv.N1 * equiv.N2))
        End If
        If equiv.N2 < 1.0# Then equiv.N2 = 1.0#

        equiv.SigmaXbar = equiv.Sigma * System.Math.Sqrt(1.0# / equiv.N1 + 1.0# / equiv.N2)

        ComputeEquivalenceBounds(equiv)

        saved = equiv

        ' Column saved.J receives, in rows 1 to 8, EVal, RVal, COV twice, Alpha, Beta, N1 and N2.
        table(1, saved.J) = saved.EVal
        table(2, saved.J) = saved.RVal
        table(3, saved.J) = saved.COV
        table(4, saved.J) = saved.COV
        table(5, saved.J) = saved.Alpha
        table(6, saved.J) = saved.Beta
        table(7, saved.J) = saved.N1
        table(8, saved.J) = saved.N2
    End Sub

    ''' <summary>
    ''' AltHypo 1 takes the t quantile at 1 - Alpha; every other value takes it at Alpha. CV = 0.2
    ''' gives Sigma = √ln 1.04 ≈ 0.198. With N1 = N2 = 10, SigmaXbar ≈ 0.198·√0.2 ≈ 0.0886 and DF =
    ''' 18.
    ''' </summary>
    Public Sub ComputeEquivalenceBounds(ByRef equiv As PassEquivalenceTypes.PASSEquivRType)
        Dim prob As Double

        'this sub calculates the critical value
        Select Case equiv.AltHypo
            Case 1
                prob = 1.0# - equiv.Alpha
            Case Else
                prob = equiv.Alpha
        End Select

        equiv.Sigma = System.Math.Sqrt(System.Math.Log(equiv.COV * equiv.COV + 1.0#))
        ' Both sizes must be positive and total more than two, so DF is above zero. Otherwise 5
        ' degrees of freedom and the unscaled Sigma are used.
        If equiv.N1 > 0.0# And equiv.N2 > 0.0# And equiv.N1 + equiv.N2 > 2.0# Then
            equiv.SigmaXbar = equiv.Sigma * System.Math.Sqrt((1.0# / equiv.N1 + 1.0# / equiv.N2))
            equiv.DF = equiv.N1 + equiv.N2 - 2.0#
            equiv.Xa = SpecialFunctions2.StudentTQuantile(prob, equiv.DF) * equiv.SigmaXbar
        Else
            equiv.Xa = SpecialFunctions2.StudentTQuantile(prob, 5.0#) * equiv.Sigma
        End If
    End Sub

#Region "Obsolete"
    ''' <summary>
    ''' R0Val is 1 minus or plus |EVal|, depending on TestType and HighMeans, so EVal = 0.2 gives
    ''' 0.8 or 1.2. The routine reads Xa and SigmaXbar left by an earlier bounds call. When
    ''' SigmaXbar equals σ√(1/N1+1/N2), the log difference cancels in crit, which then reduces to
    ''' Xa/SigmaXbar.
    ''' </summary>
    Public Sub ComputeTrialPower(ByRef equiv As PassEquivalenceTypes.PASSEquivRType)
        Dim lnHistoric As Double, lnProposed As Double, shift As Double

        equiv.Sigma = System.Math.Sqrt(System.Math.Log(equiv.COV * equiv.COV + 1.0#))
        equiv.DF = equiv.N1 + equiv.N2 - 2.0#
        Select Case equiv.TestType
            Case 0
                If (equiv.HighMeans = 0) Then
                    equiv.R0Val = 1.0# - System.Math.Abs(equiv.EVal)
                Else
                    equiv.R0Val = 1.0# + System.Math.Abs(equiv.EVal)
                End If
            Case Else
                If (equiv.HighMeans = 0) Then
                    equiv.R0Val = 1.0# + System.Math.Abs(equiv.EVal)
                Else
                    equiv.R0Val = 1.0# - System.Math.Abs(equiv.EVal)
                End If
        End Select

        ' Non-positive ratios take -9.0 instead of a logarithm.
        If equiv.R0Val > 0.0# Then
            lnHistoric = System.Math.Log(equiv.R0Val) 'ln of the historic value
        Else
            lnHistoric = -9.0#
        End If
        If equiv.RVal > 0.0# Then
            lnProposed = System.Math.Log(equiv.RVal) 'ln of the proposed value
        Else
            lnProposed = -9.0#
        End If
        ' Equal logs are moved apart by AppGlobals.Epsilon10·2σ, so the shift is not exactly zero.
        If (lnHistoric - lnProposed = 0) Then
            lnProposed = lnHistoric + AppGlobals.Epsilon10 * (equiv.Sigma + equiv.Sigma)
        End If

        shift = (lnHistoric - lnProposed) / (equiv.Sigma * System.Math.Sqrt(1.0# / equiv.N1 + 1.0# / equiv.N2))
        Dim crit As Double = (equiv.Xa - (lnHistoric - lnProposed)) / equiv.SigmaXbar + shift
        Select Case equiv.AltHypo
            Case 1
                equiv.BetaTrial = SpecialFunctions2.InterpolateTabulated(crit, equiv.DF, shift)
                equiv.PowerTrial = 1.0# - equiv.BetaTrial
            Case Else
                equiv.PowerTrial = SpecialFunctions2.InterpolateTabulated(crit, equiv.DF, shift)
                equiv.BetaTrial = 1.0# - equiv.PowerTrial
        End Select
    End Sub

#End Region

    ''' <summary>
    ''' Prepares a sample-size run: an Alpha at or below zero becomes 0.05, and
    ''' SpecialFunctions.SplitHalf sets N1 and N2 from N. Rows 1 to 6 of column J receive R0Val,
    ''' RVal, COV, Alpha, Beta and N. RMean is cleared on saved only.
    ''' </summary>
    Public Sub RunSampleSizeSearch(ByRef equiv As PassEquivalenceTypes.PASSEquivRType, ByRef saved As PassEquivalenceTypes.PASSEquivRType, ByRef table As Double(,))
        equiv.Finish = 0
        equiv.iter = 0
        equiv.Old1 = AppGlobals.MinDoubleLimit : equiv.Old2 = equiv.Old1
        If (equiv.Alpha <= 0.0#) Then equiv.Alpha = 0.05
        equiv.BetaTrial = equiv.Beta
        equiv.Power = 1.0# - equiv.Beta
        Call SpecialFunctions.SplitHalf(equiv.N, equiv.N1, equiv.N2)

        saved = equiv
        saved.RMean = 0.0#
        table(1, equiv.J) = saved.R0Val
        table(2, equiv.J) = saved.RVal
        table(3, equiv.J) = saved.COV
        table(4, equiv.J) = saved.Alpha
        table(5, equiv.J) = saved.Beta
        table(6, equiv.J) = saved.N
    End Sub

#Region "Obsolete"
    ''' <summary>
    ''' Stores the logs of both ratios, using -9.0 for non-positive ones. Sm is the log-normal σ
    ''' times AppGlobals.SqrtTwo, SigmaXbar = Sm/√N and DF = N - 2. AltHypo 2 uses the quantile at 1
    ''' - Alpha, AltHypo 1 uses it at Alpha, and any other value uses Alpha/2 to build two critical
    ''' values.
    ''' </summary>
    Public Sub ComputeLogRatioBounds(ByRef equiv As PassEquivalenceTypes.PASSEquivRType)
        If equiv.R0Val > 0.0# Then
            equiv.LnR0Val = System.Math.Log(System.Math.Abs(equiv.R0Val))
        Else
            equiv.LnR0Val = -9.0#
        End If
        If equiv.RVal > 0.0# Then
            equiv.LnRVal = System.Math.Log(System.Math.Abs(equiv.RVal))
        Else
            equiv.LnRVal = -9.0#
        End If

        equiv.Sm = System.Math.Sqrt(System.Math.Log(equiv.COV * equiv.COV + 1.0#)) * AppGlobals.SqrtTwo
        equiv.SigmaXbar = equiv.Sm * System.Math.Sqrt(1.0# / equiv.N)
        equiv.DF = equiv.N - 2.0#
        Dim prob As Double
        Select Case equiv.AltHypo
            Case 2
                prob = 1.0# - equiv.Alpha
            Case 1
                prob = equiv.Alpha
            Case Else
                prob = equiv.Alpha / 2.0#
        End Select
        Dim quantile As Double = SpecialFunctions2.StudentTQuantile(prob, equiv.DF)

        Select Case equiv.AltHypo
            Case 1, 2
                equiv.Xa = quantile * equiv.SigmaXbar
            Case Else
                equiv.Xa2 = quantile * equiv.SigmaXbar
                equiv.Xa1 = -quantile * equiv.SigmaXbar
                ' The two-sided bounds are plus and minus the same quantile times SigmaXbar. The
                ' swap keeps Xa1 ≤ Xa2 whatever the sign of the quantile.
                If equiv.Xa1 > equiv.Xa2 Then
                    SpecialFunctions.SwapDoubleValues(equiv.Xa1, equiv.Xa2)
                End If
        End Select
    End Sub

#End Region

    ''' <summary>
    ''' Needs LnR0Val, LnRVal, Sm, SigmaXbar, DF, and either Xa or Xa1 and Xa2 from
    ''' ComputeLogRatioBounds. AltHypo 2 reads the tabulated value as beta, and AltHypo 1 reads it
    ''' as power. The two-sided case takes beta as the difference between the tabulated values at
    ''' the upper and lower critical points.
    ''' </summary>
    Public Sub ComputeLogRatioPower(ByRef equiv As PassEquivalenceTypes.PASSEquivRType)
        'calculates Beta

        Dim lnHistoric As Double, lnProposed As Double, shift As Double, crit As Double, lowerProb As Double, upperProb As Double

        lnHistoric = equiv.LnR0Val
        lnProposed = equiv.LnRVal
        If (lnHistoric - lnProposed = 0.0#) Then lnProposed = lnHistoric + 0.00000001 * equiv.Sm
        ' When Sm or SigmaXbar is zero, division by that scale is replaced with multiplication by
        ' a fixed factor of 100 or 1000.
        If equiv.Sm > 0.0# Then
            shift = (lnHistoric - lnProposed) / (equiv.Sm * System.Math.Sqrt(1.0# / equiv.N))
        Else
            shift = (lnHistoric - lnProposed) / System.Math.Sqrt(equiv.N) * 100.0#
        End If
        Select Case equiv.AltHypo
            Case 2
                If equiv.SigmaXbar > 0.0# Then
                    crit = (equiv.Xa - (lnHistoric - lnProposed)) / equiv.SigmaXbar + shift
                Else
                    crit = (equiv.Xa - (lnHistoric - lnProposed)) * 1000.0# + shift
                End If
                equiv.BetaTrial = SpecialFunctions2.InterpolateTabulated(crit, equiv.DF, shift)
                equiv.PowerTrial = 1.0# - equiv.BetaTrial
            Case 1
                If equiv.SigmaXbar > 0.0# Then
                    crit = (equiv.Xa - (lnHistoric - lnProposed)) / equiv.SigmaXbar + shift
                Else
                    crit = (equiv.Xa - (lnHistoric - lnProposed)) * 1000.0# + shift
                End If
                equiv.PowerTrial = SpecialFunctions2.InterpolateTabulated(crit, equiv.DF, shift)
                equiv.BetaTrial = 1.0# - equiv.PowerTrial
            Case Else
                Dim lowerCrit As Double, upperCrit As Double
                If equiv.SigmaXbar > 0.0# Then
                    upperCrit = (equiv.Xa2 - (lnHistoric - lnProposed)) / equiv.SigmaXbar + shift
                    lowerCrit = (equiv.Xa1 - (lnHistoric - lnProposed)) / equiv.SigmaXbar + shift
                Else
                    upperCrit = (equiv.Xa2 - (lnHistoric - lnProposed)) * 1000.0# + shift
                    lowerCrit = (equiv.Xa1 - (lnHistoric - lnProposed)) * 1000.0# + shift
                End If
                ' Ordering the two critical points ensures upperProb is taken at the larger one
                ' before the difference is formed.
                If upperCrit < lowerCrit Then
                    SpecialFunctions.SwapDoubleValues(upperCrit, lowerCrit)
                End If
                lowerProb = SpecialFunctions2.InterpolateTabulated(lowerCrit, equiv.DF, shift)
                upperProb = SpecialFunctions2.InterpolateTabulated(upperCrit, equiv.DF, shift)
                equiv.BetaTrial = upperProb - lowerProb
                equiv.PowerTrial = 1.0# - equiv.BetaTrial
        End Select
    End Sub

    ''' <summary>
    ''' Fills values from index 1 and sets count, either from one sheet column when the entry holds
    ''' the column marker or from a typed list. message is written only on failure, so on success it
    ''' keeps whatever the caller passed. After a failed conversion or range check, count and the
    ''' values read so far stay as they are.
    ''' </summary>
    Public Sub ParseSpreadsheetRange(ByRef entry As String, ByRef prefix As String, ByRef minValue As Double, ByRef maxValue As Double, ByRef values As Double(), ByRef count As Integer, ByRef message As String, ByVal sheet As PASS_2010.SpreadsheetFrm)
        Dim items() As String, convError As Integer, columns() As Integer, cellRef As SpreadDefaults.ValueType, cellValue As Double
        Dim index As Integer

        count = 0

        Dim text As String = Trim(UCase(entry))
        If Len(text) = 0 Then
            message = prefix & StringTable5.GetResourceId(1166656)
            Exit Sub
        End If

        If InStr(text, StringTable5.GetResourceId(76574)) > 0 Then
            Call FormattingHelpers.RemoveFirst(text, StringTable5.GetResourceId(76574))
            If Len(text) < 1 Then
                message = prefix & StringTable5.GetResourceId(1434486)
                Exit Sub
            End If
            ' Exactly one resolved column is accepted; zero or several columns produce an error
            ' message.
            Call CellRangeParser.CollectColumnIndexes(0, text, count, columns, sheet)
            If count = 0 Then
                message = prefix & StringTable5.GetResourceId(1434553)
                Exit Sub
            ElseIf count >= 2 Then
                message = prefix & StringTable5.GetResourceId(1434676)
                Exit Sub
            Else
                ' Reads rows 1 through the last non-empty row. Cells that read as
                ' AppGlobals.MinDoubleLimit are stored as 0.
                count = StatTransferBridge.FindLastNonEmptyRow(sheet, columns(1))
                ReDim values(count)
                cellRef.InternalType = 0
                cellRef.VarNo = columns(1)
                For index = 1 To count
                    cellRef.Row = index
                    cellValue = StatTransferBridge.ReadVariableValue(cellRef, sheet)
                    If cellValue = AppGlobals.MinDoubleLimit Then
                        cellValue = 0.0#
                    End If
                    values(index) = cellValue
                Next
            End If
        Else
            count = TextUtilities.NormalizeAndSplit(text, items)
            ReDim values(count)
            For index = 1 To count
                Call SpecialFunctions.ToDoubleOrZero(items(index), values(index), convError)
                If convError = 1 Then
                    message = prefix & StringTable5.GetResourceId(1434801) & items(index)
                    Exit Sub                        ' error in conversion
                End If
            Next
        End If
        ' Both limits are inclusive. The first value outside them sets the message and stops the
        ' check.
        For index = 1 To count
            If values(index) < minValue Then
                message = prefix & StringTable5.GetResourceId(1434844) & CStr(values(index)) & StringTable5.GetResourceId(1434887)
                Exit Sub
            ElseIf values(index) > maxValue Then
                message = prefix & StringTable5.GetResourceId(1434844) & CStr(values(index)) & StringTable5.GetResourceId(1434912)
                Exit Sub
            End If
        Next
    End Sub

#Region "Obsolete"
    ''' <summary>
    ''' Single-stage counterpart of BisectPowerMatchLevels. The trial entry is table(4, column),
    ''' computed by the same formula from table(7, column) and the starting value of table(4,
    ''' column). PassMatSingleStageMath recomputes the achieved value.
    ''' </summary>
    Public Sub BisectPowerMatch(ByRef total As Double, ByRef table As Double(,), ByRef column As Integer, ByRef target As Double, ByRef result As Double, ByRef settings As SampleSizeTypes.PassMATtest2Type, ByRef panel As PASS_2010.PanelFrm)
        Dim lowerLimit As Double, upperLimit As Double, achieved As Double, alphaOut As Double
        Dim countA As Integer, countB As Integer
        Dim meanA As Double, meanB As Double, sigmaA As Double, sigmaB As Double, inputA As Double, inputB As Double, ratioIn As Double, lowerBound As Double, spread As Double, delta As Double, dfA As Double, dfB As Double, dfTotal As Double, critical As Double, upperBound As Double, width As Double
        Dim stepSize As Double, leftPoint As Double

        'this sub changes the value to obtain a specific beta
        Dim startBeta As Double = table(4, column)
        Dim center As Double = 1.0# / 2.0#
        stepSize = center
        Dim rightPoint As Double

        Do While True
            stepSize = stepSize / 2.0#
            rightPoint = center + stepSize
            leftPoint = center - stepSize
            If rightPoint = center AndAlso leftPoint = center Then Exit Do

            '1.Test the center value
            table(4, column) = (1.0# - center) * table(7, column) * startBeta / ((total - table(7, column)) * (1.0# - startBeta))
            Call PassMatSingleStageMath.LoadTableRow(countA, countB, column, inputA, inputB, meanA, meanB, spread, lowerLimit, upperLimit, sigmaA, table, target, delta, ratioIn, alphaOut, dfA, dfB, dfTotal, settings)
            Call PassMatSingleStageMath.ComputeConfidenceBounds(meanA, meanB, alphaOut, sigmaA, sigmaB, spread, critical, dfA, dfB, dfTotal, delta, achieved, lowerBound, upperBound, width, settings)
            Dim centerError As Double = achieved - center
            '1.Test the right value
            table(4, column) = (1.0# - rightPoint) * table(7, column) * startBeta / ((total - table(7, column)) * (1.0# - startBeta))
            Call PassMatSingleStageMath.LoadTableRow(countA, countB, column, inputA, inputB, meanA, meanB, spread, lowerLimit, upperLimit, sigmaA, table, target, delta, ratioIn, alphaOut, dfA, dfB, dfTotal, settings)
            Call PassMatSingleStageMath.ComputeConfidenceBounds(meanA, meanB, alphaOut, sigmaA, sigmaB, spread, critical, dfA, dfB, dfTotal, delta, achieved, lowerBound, upperBound, width, settings)
            Dim rightError As Double = achieved - rightPoint
            '1.Test the left value
            table(4, column) = (1.0# - leftPoint) * table(7, column) * startBeta / ((total - table(7, column)) * (1.0# - startBeta))
            Call PassMatSingleStageMath.LoadTableRow(countA, countB, column, inputA, inputB, meanA, meanB, spread, lowerLimit, upperLimit, sigmaA, table, target, delta, ratioIn, alphaOut, dfA, dfB, dfTotal, settings)
            Call PassMatSingleStageMath.ComputeConfidenceBounds(meanA, meanB, alphaOut, sigmaA, sigmaB, spread, critical, dfA, dfB, dfTotal, delta, achieved, lowerBound, upperBound, width, settings)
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
            ' Apart from the exit once the step no longer moves the points, this is the only exit,
            ' and it tests the right point. The achieved value shown just above comes from the left
            ' point, which is evaluated last.
            If System.Math.Abs(rightError) < settings.PowConverge Then Exit Do
        Loop

        result = rightPoint
    End Sub
#End Region

#Region "Clipped code"
    ''' <summary>
    ''' Converts a probability into t = √(df·x/(1-x)), where x comes from
    ''' SpecialFunctions2.InverseIncompleteBeta at 2p-1 with parameters 0.5 and df/2. Probabilities
    ''' below 0.5 use 1-p and flip the sign, so the result is antisymmetric about p = 0.5.
    ''' </summary>
    Public Function InverseCorrelation(ByRef probability As Double, ByRef df As Double) As Double
        Dim shape As Double, halfDf As Double, betaValue As Double, negate As Integer, betaArg As Double

        ' The checks run in order, so a probability of exactly 0 returns 0 before the 1e-15 test
        ' could give -999999. Degrees of freedom above 600 go to
        ' SpecialFunctions2.NormalQuantileIterative.
        If probability >= 1.0# Then
            InverseCorrelation = 999999.0#
            Exit Function
        ElseIf probability <= 0.0# Then
            InverseCorrelation = 0.0#
            Exit Function
        ElseIf probability <= 1E-15 Then
            InverseCorrelation = -999999.0#
            Exit Function
        ElseIf df > 600.0# Then
            InverseCorrelation = SpecialFunctions2.NormalQuantileIterative(probability)
            Exit Function
        ElseIf df < 0.0# Then
            InverseCorrelation = 0.0#
            Exit Function
        End If

        shape = 0.5
        halfDf = df / 2.0#
        If probability >= 0.5 Then
            betaArg = 2.0# * probability - 1.0#
            negate = 0
        Else
            ' negate holds -1, which Visual Basic treats as True in the If below.
            negate = -1
            betaArg = 2.0# * (1.0# - probability) - 1.0#
        End If

        betaValue = SpecialFunctions2.InverseIncompleteBeta(betaArg, shape, halfDf)

        Dim result As Double = df * betaValue / (1.0# - betaValue)
        result = System.Math.Sqrt(result)

        'reverse sign if necessary
        If negate Then result = -result
        InverseCorrelation = result
    End Function
#End Region

#Region "functions that receive data from the input sheet"
    ''' <summary>
    ''' values is reallocated with count+1 zeroed slots: entries 1 to count hold the numbers and
    ''' values(0) holds their total. An entry starting with the marker character sets every entry to
    ''' 1 and values(0) to count. Otherwise entries are read as absolute values and missing ones
    ''' repeat the last typed value, so "2 3" with count 4 gives 2, 3, 3, 3 and values(0) = 11.
    ''' </summary>
    Public Sub ParseNumberList(ByRef entry As String, ByRef count As Double, ByRef values As Double())
        Dim items As String(), index As Integer

        Dim size As Integer = CInt(count)
        ReDim values(size)
        If Left(entry, 1) = StringTable5.GetResourceId(314085) Then
            For index = 1 To size
                values(index) = 1.0#
            Next
            values(0) = count
        Else
            Dim itemCount As Integer = TextUtilities.NormalizeAndSplit(entry, items)

            For index = 1 To size
                If index <= itemCount Then
                    If IsNumeric(items(index)) Then
                        values(index) = SpecialFunctions.AbsoluteNumericValue(items(index))
                    Else
                        values(index) = 0.0#
                    End If
                Else
                    values(index) = values(itemCount)
                End If
                values(0) = values(0) + values(index)
            Next
        End If

    End Sub
#End Region

End Module
End Namespace
