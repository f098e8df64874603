' Computes power for several study designs and solves for the sample size or effect size that
' reaches a target power. The ordinal-category module has one power routine. Three bisection
' solvers each work on a deep-cloned trial record while the caller's record still holds the target
' power they compare against. Each solver writes the answer and its recomputed power back, or
' writes AppGlobals.MinDoubleLimit as a not-found marker. The one-way, bioequivalence-mean and
' two-proportion modules each pair table loaders, which read inputs by column and clamp them, with
' power, beta and critical-value routines that callers combine.
Imports System.Math
Namespace Charting
    Module CategoryPowerCalc

        ''' <summary>
        ''' Finds the smallest N1 whose power reaches target.Power, with N2 tied to N1 by ratio when
        ''' UseR is 1 or held at n2Setting when UseR is 0. An expanding search tries N1 = 1000,
        ''' 10000, 100000 and so on, up to 1000 tries, and keeps the last failing value as the lower
        ''' bracket. Bisection then narrows the bracket. Example: if 1000 fails and 10000 passes,
        ''' bisection runs on [1000, 10000].
        ''' </summary>
        Public Sub SolveSampleSizeByBisection(ByVal n2Setting As Double, ByRef target As _
            PassStructures.OrderCategoryStructure)

            Dim found As Integer
            Dim lowerN As Double = 1.0E-20
            Dim trial As PassStructures.OrderCategoryStructure
            Dim upperN As Double = 1000.0
            Dim searchIter As Integer
            Dim lowerPower As Double
            Dim bisectIter As Integer
            Dim upperPower As Double
            Dim powerGap As Double

            ' A clone is needed because target.Power is the goal read by every comparison below;
            ' ComputeOrderPower on target itself would overwrite it.
            trial = CType(AppHelpers.DeepClone(target), PassStructures.OrderCategoryStructure)

            found = 0
            searchIter = 1
            Do While searchIter <= 1000
                trial.N1 = upperN
                Select Case trial.UseR
                Case 1
                    trial.N2 = _
                        trial.N1 * n2Setting
                Case 0
                    trial.N2 = n2Setting
                End Select
                ComputeOrderPower( _
                    trial)
                If trial.Power >= _
                    target.Power _
                    Then
                    upperN = trial.N1
                    found = 1
                    Exit Do
                End If
                upperN = upperN * 10.0
                ' If the first try at 1000 already passes, this line never runs and the lower
                ' bracket stays at 1e-20.
                lowerN = trial.N1
                searchIter = searchIter + 1
            Loop

            If found = 1 Then
                ' The bounds start 20 apart so the gap test cannot end the loop until both sides
                ' have been set from real computed powers.
                upperPower = 10.0
                lowerPower = -10.0
                bisectIter = 1
                Do While bisectIter <= 50
                    trial.N1 = (lowerN + _
                        upperN) / 2.0
                    Select Case trial.UseR
                    Case 1
                        trial.N2 = _
                            trial.N1 * n2Setting
                    Case 0
                        trial.N2 = n2Setting
                    End Select
                    ComputeOrderPower( _
                        trial)
                    If trial.Power >= target.Power Then
                        upperN = trial.N1
                        upperPower = trial.Power
                    Else
                        lowerN = trial.N1
                        lowerPower = trial.Power
                    End If
                    powerGap = upperPower - _
                        lowerPower
                    If powerGap < 1.0E-08 Then
                        Exit Do
                    End If
                    bisectIter = bisectIter + 1
                Loop

                ' upperN is always a value that met the target, so the reported power is at or
                ' above target.Power rather than just below it.
                target.N1 = upperN
                Select Case target.UseR
                Case 1
                    target.N2 = _
                        target.N1 * n2Setting
                Case 0
                    target.N2 = n2Setting
                End Select
                ComputeOrderPower(target)
            Else
                ' Not found after 1000 expansions: the result fields take the sentinel so callers
                ' can tell there is no solution.
                target.N1 = AppGlobals.MinDoubleLimit
                target.Alpha = AppGlobals.MinDoubleLimit
                target.Power = AppGlobals.MinDoubleLimit
                target.Beta = AppGlobals.MinDoubleLimit
            End If

            ' ComputeOrderPower already set Beta; this keeps the sentinel from turning into 1
            ' minus the sentinel.
            If target.Power = _
                AppGlobals.MinDoubleLimit Then
                target.Beta = _
                    AppGlobals.MinDoubleLimit
            Else
                target.Beta = _
                    1 - target.Power
            End If
        End Sub



        ''' <summary>
        ''' Same bracket-then-bisect search as SolveSampleSizeByBisection, but N1 stays fixed and N2
        ''' is searched directly.
        ''' </summary>
        Public Sub SolveSecondSampleByBisection(ByRef target As PassStructures.OrderCategoryStructure)

            Dim found As Integer
            Dim lowerN As Double = 1.0E-20
            Dim trial As PassStructures.OrderCategoryStructure
            Dim upperN As Double = 1000.0
            Dim searchIter As Integer
            Dim powerGap As Double
            Dim bisectIter As Integer
            Dim lowerPower As Double
            Dim upperPower As Double

            ' Forcing UseR to 0 before cloning keeps N2 independent of N1 in both trial and
            ' target. The change persists in the caller's record because target is ByRef.
            target.UseR = 0

            trial = CType(AppHelpers.DeepClone(target), PassStructures.OrderCategoryStructure)

            found = 0
            searchIter = 1
            Do While searchIter <= 1000
                trial.N2 = upperN

                ComputeOrderPower( _
                    trial)

                If trial.Power >= target.Power Then
                    upperN = trial.N2
                    found = 1
                    Exit Do
                End If

                upperN = upperN * 10.0
                lowerN = trial.N2
                searchIter = searchIter + 1

            Loop

            If found = 1 Then

                upperPower = 10.0
                lowerPower = -10.0
                bisectIter = 1

                Do While bisectIter <= 50
                    trial.N2 = (lowerN + _
                        upperN) / 2.0

                    ComputeOrderPower( _
                        trial)

                    If trial.Power >= target.Power Then
                        upperN = trial.N2
                        upperPower = trial.Power
                    Else
                        lowerN = trial.N2
                        lowerPower = trial.Power
                    End If

                    powerGap = upperPower - lowerPower

                    If powerGap < 1.0E-08 Then
                        Exit Do
                    End If
                    bisectIter = bisectIter + 1
                Loop

                ' The smallest tried N2 that met the target becomes the answer, and target is
                ' recomputed so its Power and Beta match it.
                target.N2 = upperN
                ComputeOrderPower(target)
            Else
                target.N2 = AppGlobals.MinDoubleLimit
                target.Alpha = AppGlobals.MinDoubleLimit
                target.Power = AppGlobals.MinDoubleLimit
                target.Beta = AppGlobals.MinDoubleLimit
            End If

            If target.Power = AppGlobals.MinDoubleLimit Then
                target.Beta = AppGlobals.MinDoubleLimit
            Else
                target.Beta = 1.0 - target.Power
            End If

        End Sub


        ''' <summary>
        ''' Power of a rank test on ordered categories under a shift of theta in the log cumulative
        ''' odds. Control cumulative probabilities come from PC0. Treatment ones are c/(c +
        ''' (1-c)e^-theta), which multiplies each cumulative odds by e^theta. PC1 is filled from
        ''' their differences. The variance uses N1*N2*N/(3(N+1)^2) times one minus the sum of cubed
        ''' mean category probabilities. Results go to target.Beta and target.Power.
        ''' </summary>
        Public Sub ComputeOrderPower(ByRef target As PassStructures.OrderCategoryStructure)

            Dim alphaLevel As Double
            Dim cumulative0() As Object
            Dim cumulative1() As Object
            Dim expNegTheta As Double
            Dim catIndex As Integer
            Dim variance As Double
            Dim totalN As Double
            Dim cumValue As Double
            Dim zBeta As Double
            Dim zAlpha As Double
            Dim meanProb As Double
            Dim tieFactor As Double

            expNegTheta = Math.Exp(-target.Theta)
            ' Arrays run 0..NumCats with both ends fixed at 0 and 1, so only the inner cumulative
            ' points depend on PC0. The last PC0 entry is never read.
            ReDim cumulative0(target.NumCats)

            cumulative0(0) = 0
            cumulative0(target.NumCats) = 1
            For catIndex = 1 To target.NumCats - 1
                cumulative0(catIndex) = _
                    cumulative0(catIndex - 1) + _
                    target.PC0(catIndex)
            Next

            ReDim cumulative1(target.NumCats)

            cumulative1(0) = 0
            cumulative1(target.NumCats) = 1
            For catIndex = 1 To target.NumCats - 1
                cumValue = cumulative0(catIndex)
                ' Example: with c = 0.5 and theta = ln 2, expNegTheta is 0.5, so this gives
                ' 0.5/(0.5+0.25) = 0.6667. The treatment odds are 2 against control odds of 1.
                cumulative1(catIndex) = cumValue / _
                    (cumValue + (1.0 - cumValue) * expNegTheta)
            Next

            For catIndex = 1 To target.NumCats
                ' PC1 is an output of this routine and overwrites whatever the caller stored
                ' there.
                target.PC1(catIndex) = cumulative1(catIndex) - cumulative1(catIndex - 1)
            Next

            tieFactor = 0.0
            For catIndex = 1 To target.NumCats
                meanProb = (target.PC0(catIndex) + _
                    target.PC1(catIndex)) / 2.0
                tieFactor = tieFactor + meanProb * _
                    meanProb * meanProb
            Next

            ' Continuing the example with two categories, the mean probabilities are 0.5833 and
            ' 0.4167, their cubes sum to 0.2708, and tieFactor is 0.7292.
            tieFactor = 1.0 - tieFactor
            totalN = target.N1 + target.N2
            variance = target.N1 * target.N2 / 3.0 / (totalN + 1.0) / (totalN + 1.0) * totalN * tieFactor
            alphaLevel = target.Alpha

            ' AltHypo 3 splits alpha across both tails; any other value keeps the full alpha in
            ' one tail.
            If target.AltHypo = 3 Then
                alphaLevel = alphaLevel / 2.0
            End If

            zAlpha = SpecialFunctions2.NormalQuantileHalley(1.0 - alphaLevel)
            ' Abs keeps Sqrt defined for any sign of variance. A larger theta or variance lowers
            ' zBeta and so raises power.
            zBeta = zAlpha - target.Theta * Math.Sqrt(Math.Abs(variance))
            target.Beta = SpecialFunctions2.NormalCdf(zBeta)
            target.Power = 1.0 - target.Beta

        End Sub

        ''' <summary>
        ''' Finds the smallest theta at which power reaches target.Power, holding N1 and N2 fixed.
        ''' The upper bracket starts at 2 and doubles up to five times (2, 4, 8, 16, 32) before the
        ''' search gives up. Bisection then narrows the bracket as in the sample-size solvers.
        ''' </summary>
        Public Sub SolveThetaByBisection(ByRef target As PassStructures.OrderCategoryStructure)

            Dim found As Integer
            Dim lowerTheta As Double = 1.0E-20
            Dim trial As PassStructures.OrderCategoryStructure
            Dim upperTheta As Double = 2.0
            Dim searchIter As Integer
            Dim lowerPower As Double
            Dim bisectIter As Integer
            Dim upperPower As Double
            Dim powerGap As Double

            trial = CType(AppHelpers.DeepClone(target), PassStructures.OrderCategoryStructure)

            found = 0
            searchIter = 1
            Do While searchIter <= 5
                trial.Theta = upperTheta

                ComputeOrderPower( _
                    trial)

                If trial.Power >= target.Power Then
                    upperTheta = trial.Theta
                    found = 1
                    Exit Do
                End If
                upperTheta = upperTheta * 2.0
                lowerTheta = trial.Theta
                searchIter = searchIter + 1
            Loop

            If found = 1 Then

                upperPower = 10.0
                lowerPower = -10.0
                bisectIter = 1
                Do While bisectIter <= 50
                    trial.Theta = (lowerTheta + _
                        upperTheta) / 2.0

                    ComputeOrderPower( _
                        trial)

                    If trial.Power >= target.Power Then
                        upperTheta = trial.Theta
                        upperPower = trial.Power
                    Else
                        lowerTheta = trial.Theta
                        lowerPower = trial.Power
                    End If

                    powerGap = upperPower - lowerPower
                    If powerGap < 1.0E-08 Then
                        Exit Do
                    End If
                    bisectIter = bisectIter + 1
                Loop

                ' The trial is recomputed at the accepted theta; only Power and Theta are copied
                ' back, so target.PC1 is left unchanged.
                trial.Theta = upperTheta
                ComputeOrderPower(trial)
                target.Power = trial.Power
                target.Theta = trial.Theta
            Else
                ' Not found within five doublings: Alpha, Power, Beta and Theta take the sentinel,
                ' while N1 and N2 keep their inputs.
                target.Alpha = AppGlobals.MinDoubleLimit
                target.Power = AppGlobals.MinDoubleLimit
                target.Beta = AppGlobals.MinDoubleLimit
                target.Theta = AppGlobals.MinDoubleLimit
            End If

            If target.Power = _
                AppGlobals.MinDoubleLimit Then
                target.Beta = _
                AppGlobals.MinDoubleLimit
            Else
                target.Beta = _
                1 - target.Power
            End If
        End Sub


        ''' <summary>
        ''' Reads rows 1 to 5 of one table column as N1, N2 (an absolute value or a ratio to N1, per
        ''' UseR), theta, alpha and beta. Power is derived from beta rather than read.
        ''' </summary>
        Public Sub LoadParametersFromTable(ByRef column As Integer, ByRef target As PassStructures.OrderCategoryStructure, _
            ByRef table(,) As Double)

            target.N1 = table(1, column)

            Select Case target.UseR
            Case 1
                ' With UseR 1, row 2 is a multiplier, e.g. N1 = 40 and 0.5 give N2 = 20. No
                ' rounding is applied here.
                target.N2 = target.N1 * table(2, column)
            Case 0
                target.N2 = table(2, column)
            End Select

            target.Theta = table(3, column)
            target.Alpha = table(4, column)

            target.Beta = table(5, column)

            target.Power = 1.0 - target.Beta

        End Sub

    End Module

    Module OneWayPassCalc

        ''' <summary>
        ''' Power for a one-way design. The numerator degrees of freedom are groups minus 1, or 1
        ''' when CFlag marks a single contrast. The denominator degrees of freedom are total N minus
        ''' groups.
        ''' </summary>
        Public Sub ComputePassOneWayFirst(ByRef groupCount As Double, ByRef totalN As Double, ByRef criticalValue As Double, ByRef noncentrality As Double, ByRef beta As Double, ByRef power As Double, ByRef settings As SampleSizeTypes.Pass1WayType)

            Dim df1 As Double
            Dim df2 As Double
            If settings.CFlag = 0 Then
                df1 = groupCount - 1.0
            Else
                df1 = 1.0
            End If
            df2 = totalN - groupCount
            ' With no error degrees of freedom the routine does not call the distribution function
            ' and reports zero power.
            If df2 <= 0 Then
                beta = 1.0
            Else
                ' beta is whatever RegularizedBetaCdf returns for the critical value, both degrees
                ' of freedom and the noncentrality. Power is its complement.
                beta = SpecialFunctions2.RegularizedBetaCdf( _
                    criticalValue, df1, _
                    df2, noncentrality)
            End If

            power = 1.0 - beta

        End Sub



        ''' <summary>
        ''' Critical value at 1 - alpha from SolveInverseRatio, using the same numerator
        ''' degrees-of-freedom rule as ComputePassOneWayFirst and N - groups for the denominator.
        ''' </summary>
        Public Sub ComputePassBoundA(ByRef alpha As Double, ByRef groupCount As Double, ByRef totalN As Double, _
            ByRef criticalValue As Double, ByRef contrastFlag As Integer)

            Dim probability As Double
            Dim df1 As Double
            probability = 1.0 - alpha

            If contrastFlag = 0 Then
                df1 = groupCount - 1.0
            Else
                df1 = 1.0
            End If

            criticalValue = SpecialFunctions2.SolveInverseRatio( _
                probability, df1, totalN - groupCount)

        End Sub


        ''' <summary>
        ''' Critical value from ChiSquareQuantile at 1 - alpha; unlike ComputePassBoundA it takes no
        ''' total N, only groups or the contrast flag.
        ''' </summary>
        Public Sub ComputePassBoundB(ByRef alpha As Double, ByRef groupCount As Double, ByRef criticalValue As Double, _
            ByRef contrastFlag As Integer)

            Dim probability As Double
            Dim degreesFreedom As Double
            probability = 1.0 - alpha
            If contrastFlag = 0 Then
                degreesFreedom = groupCount - 1.0
            Else
                degreesFreedom = 1.0
            End If
            criticalValue = SpecialFunctions2.ChiSquareQuantile( _
                probability, degreesFreedom)

        End Sub

        ''' <summary>
        ''' Fills exactly slots 0 and 1 of criticalValues, so the caller's array needs both. Slot 0
        ''' comes from BrentInverseSolve with the group count and N - groups. Slot 1 is a normal
        ''' quantile at alpha divided by the number of ordered group pairs.
        ''' </summary>
        Public Sub ComputeCategoryProbabilities(ByRef alpha As Double, ByRef groupCount As Integer, ByRef totalN As Double, ByRef _
            criticalValues() As Double)

            Dim adjustedAlpha As Double
            Dim errorDf As Double
            Dim index As Integer

            For index = 0 To 1
                Select Case index
                Case 0
                    errorDf = totalN - groupCount
                    criticalValues(index) = SpecialFunctions2.BrentInverseSolve( _
                        1.0 - alpha, groupCount, errorDf)
                Case 1
                    ' Example: 4 groups and alpha 0.05 give 0.05/12, about 0.00417, so slot 1 is
                    ' the normal quantile at about 0.99583.
                    adjustedAlpha = alpha / (groupCount * (groupCount - 1))
                    criticalValues(index) = SpecialFunctions2.NormalQuantileIterative(1.0 - adjustedAlpha)
                End Select
            Next

        End Sub



        ''' <summary>
        ''' Reads rows 1 to 6 of a column as groups, sigma, effect, sample size, alpha and beta. It
        ''' resets error and warning codes and marks both results as not yet computed.
        ''' </summary>
        Public Sub LoadPassOneWayInputs(ByRef errorCode As Integer, ByRef warningCode As Integer, ByRef column As Integer, _
            ByRef primaryResult As Double, ByRef secondaryResult As Double, ByRef groupsValue As Double, ByRef sigma As Double, _
            ByRef effectValue As Double, ByRef sampleSize As Double, ByRef table(,) As Double, ByRef power As Double, _
            ByRef alpha As Double, ByRef beta As Double, ByRef settings As SampleSizeTypes.Pass1WayType)

            errorCode = 0
            warningCode = 0

            groupsValue = table(1, column)
            sigma = table(2, column)

            effectValue = table(3, column)

            sampleSize = table(4, column)
            alpha = table(5, column)
            beta = table(6, column)

            power = 1.0 - beta

            ' Sample size is clamped to at least 1 and a non-positive sigma is replaced by 0.1.
            ' Later divisions and degrees of freedom then start from usable values.
            If sampleSize < 1.0 Then
                sampleSize = 1.0
            End If

            If sigma <= 0.0 Then
                sigma = 0.1
            End If

            primaryResult = AppGlobals.MinDoubleLimit
            secondaryResult = AppGlobals.MinDoubleLimit

        End Sub

    End Module

    Module BioMeanCalc

        ''' <summary>
        ''' Power for an equivalence test on mean difference. Each limit gives a standardized
        ''' statistic, (difference - limit)/standard error. designFlag 0 halves the variance term.
        ''' Beta is the integral at the upper critical value minus the one at the lower, and power
        ''' is its complement.
        ''' </summary>
        Public Sub ComputeBioMeanStatistic(ByRef designFlag As Integer, ByRef fallbackValue As Double, ByRef lowerCritical As Double, _
            ByRef upperCritical As Double, ByRef degreesFreedom As Double, ByRef meanTreatment As Double, ByRef meanReference As Double, _
            ByRef lowerLimit As Double, ByRef upperLimit As Double, ByRef sigma As Double, ByRef n1 As Double, _
            ByRef n2 As Double, ByRef power As Double, ByRef beta As Double)

            Dim sqrtDf As Double
            Dim scaledLower As Double
            Dim scaledUpper As Double
            Dim varianceFactor As Double
            sqrtDf = Math.Sqrt(degreesFreedom)
            scaledLower = lowerCritical / sqrtDf
            ' The critical values are scaled by the square root of the degrees of freedom only to
            ' build the slope below; the integrals receive the unscaled values.
            scaledUpper = upperCritical / sqrtDf
            If designFlag = 0 Then
                varianceFactor = 0.5
            Else
                varianceFactor = 1.0
            End If

            Dim lowerProb As Double
            Dim lowerStat As Double
            Dim upperStat As Double
            Dim upperProb As Double
            Dim slope As Double
            Dim standardError As Double
            ' Example: sigma 2, n1 = n2 = 10, designFlag 1 gives 2*sqrt(0.2) = 0.894. A zero
            ' difference with limits of -1 and +1 then gives statistics of +1.118 and -1.118.
            standardError = sigma * Math.Sqrt( _
                varianceFactor * (1.0 / n1 + 1.0 / n2))

            lowerStat = (meanTreatment - meanReference - _
                lowerLimit) / standardError

            upperStat = (meanTreatment - meanReference - _
                upperLimit) / standardError

            ' Equal scaled critical values would make the denominator zero, so the plain
            ' difference of statistics is used instead.
            If scaledLower = scaledUpper Then
                slope = lowerStat - upperStat
            Else
                slope = (lowerStat - upperStat) / _
                (scaledLower - scaledUpper)
            End If

            lowerProb = _
                SpecialFunctions2.ComputeNormalIntegral(degreesFreedom, _
                lowerCritical, lowerStat, slope)

            ' When upperStat is exactly zero the upper integral is not computed and the caller's
            ' fallbackValue stands in.
            If upperStat <> 0 Then
                upperProb = _
                    SpecialFunctions2.ComputeNormalIntegral(degreesFreedom, _
                    upperCritical, upperStat, slope)
            Else
                upperProb = fallbackValue
            End If

            beta = upperProb - lowerProb
            power = 1.0 - beta

        End Sub


        ''' <summary>
        ''' Degrees of freedom are n1 + n2 - 2 (18 for two groups of 10). The bounds are the
        ''' one-sided t quantile at 1 - alpha and its negative.
        ''' </summary>
        Public Sub ComputeBioMeanBounds(ByRef alpha As Double, ByRef n1 As Double, ByRef n2 As Double, _
            ByRef degreesFreedom As Double, ByRef criticalValue As Double, ByRef negCriticalValue As Double)

            degreesFreedom = n1 + n2 - 2.0
            criticalValue = SpecialFunctions2.StudentTQuantile(1 - alpha, degreesFreedom)
            negCriticalValue = -criticalValue
        End Sub


        ''' <summary>
        ''' Reads rows 1 to 9 of a column: reference mean, difference, sigma, lower and upper
        ''' limits, n1, n2 or ratio, alpha and beta. Entries flagged in settings.Pct are percentages
        ''' of the reference mean and are converted to absolute values. The converted values are
        ''' written back into the table so later reads of the column see them.
        ''' </summary>
        Public Sub LoadBioMeanInputs(ByRef errorCode As Integer, ByRef warningCode As Integer, ByRef column As Integer, _
            ByRef primaryResult As Double, ByRef secondaryResult As Double, ByRef referenceMean As Double, ByRef meanDifference As Double, _
            ByRef sigma As Double, ByRef lowerLimit As Double, ByRef upperLimit As Double, ByRef n1 As Double, _
            ByRef n2 As Double, ByRef alpha As Double, ByRef beta As Double, _
            ByRef power As Double, _
            ByRef targetBeta As Double, _
            ByRef table(,) As Double, _
            ByRef settings As SampleSizeTypes.PASSBioMeanType)

            errorCode = 0
            warningCode = 0

            referenceMean = table(1, column)
            meanDifference = table(2, column)

            If settings.Pct(2) = 1 Then
                ' Example: reference mean 100 and an entry of 20 percent become a difference of
                ' 20.
                meanDifference = meanDifference / 100.0 * referenceMean
                table(2, column) = meanDifference
            End If

            sigma = table(3, column)
            If settings.Pct(3) = 1 Then
                sigma = Math.Abs(sigma / 100.0 * referenceMean)
                table(3, column) = sigma
            End If

            ' With LimitsEqual, row 4 is ignored and the lower limit mirrors the upper one.
            ' Otherwise each row is read separately; in both cases the lower limit is forced
            ' non-positive.
            If settings.LimitsEqual = 1 Then
                upperLimit = Math.Abs(table(5, column))
                If settings.Pct(5) = 1 Then
                    upperLimit = upperLimit / 100.0 * referenceMean
                End If

                lowerLimit = -Math.Abs(upperLimit)

            Else
                upperLimit = Math.Abs(table(5, column))
                If settings.Pct(5) = 1 Then
                    upperLimit = upperLimit / 100.0 * referenceMean
                End If
                lowerLimit = -Math.Abs(table(4, column))

                If settings.Pct(4) = 1 Then
                    lowerLimit = -Math.Abs(lowerLimit / 100.0 * referenceMean)
                End If
            End If
            table(4, column) = lowerLimit

            table(5, column) = upperLimit

            n1 = table(6, column)
            If n1 < 1.0 Then
                n1 = 1.0
            End If

            If settings.UseR = 0 Then
                n2 = table(7, column)
            Else
                ' Int rounds down, so negating before and after rounds the product up. Example: n1
                ' = 10 and ratio 1.25 give -12.5, then -13, then 13.
                n2 = Math.Abs(Int(-n1 * table(7, column)))
            End If

            If n2 < 1.0 Then
                n2 = 1.0
            End If

            alpha = table(8, column)
            beta = table(9, column)

            ' targetBeta keeps the requested beta so it survives later changes to beta by callers.
            targetBeta = beta
            power = 1 - beta
            primaryResult = AppGlobals.MinDoubleLimit

            secondaryResult = AppGlobals.MinDoubleLimit

        End Sub

    End Module

    Module TwoPropCalc

        ''' <summary>
        ''' Power for comparing two proportions. The test variance is taken at restricted
        ''' proportions that satisfy the null margin. RelRisk 0 tests a difference margin and solves
        ''' a cubic; otherwise a ratio margin and a quadratic. PropType sets the direction of the
        ''' test. The normal CDF of the result gives lowerTail, and upperTail is its complement.
        ''' </summary>
        Public Sub ComputeProp2Power(ByRef prop1Input As Double, ByRef prop2Input As Double, ByRef effectValue As Double, _
            ByRef n1 As Double, ByRef n2 As Double, ByRef zCritical As Double, ByRef upperTail As Double, _
            ByRef lowerTail As Double, ByRef settings As SampleSizeTypes.PassProp2Type)

            Dim restrictedP1 As Double
            Dim restrictedP2 As Double
            Dim zValue As Double
            Dim coefA As Double
            Dim coefB As Double
            Dim coefC As Double
            Dim coefD As Double
            Dim threeA As Double
            Dim shift As Double
            Dim prop1 As Double
            Dim prop2 As Double
            Dim sampleRatio As Double
            Dim varianceWeight As Double

            ' n2 over n1 weights the second group's variance in every formula below, and N1 sets
            ' the scale of the statistic.
            sampleRatio = n2 / n1

            If settings.RelRisk = 0 Then
                Dim delta As Double
                Dim radius As Double
                If settings.PropType = 0 Then
                    delta = effectValue
                    prop1 = prop1Input
                    prop2 = prop2Input
                Else
                    ' PropType other than 0 flips the margin's sign; the sign of the statistic
                    ' below flips with it.
                    delta = -effectValue
                    prop1 = prop1Input
                    prop2 = prop2Input
                End If

                ' Coefficients of a cubic in the restricted first proportion whose margin fixes
                ' the second as that value minus delta.
                coefA = 1.0 + sampleRatio
                coefB = -(1.0 + sampleRatio + prop1 + sampleRatio * prop2 + delta * (2.0 + sampleRatio))
                coefC = delta * delta + delta * (prop1 + prop1 + sampleRatio + 1.0) + prop1 + sampleRatio * prop2
                coefD = -prop1 * delta * (1.0 + delta)
                threeA = 3.0 * coefA
                shift = coefB / threeA
                Dim halfQ As Double
                ' halfQ and radius are the terms of the trigonometric solution for three real
                ' roots; radius takes the sign of halfQ.
                halfQ = Math.Pow(shift, 3.0) - coefB * coefC / (6.0 * coefA * coefA) + coefD / (coefA + coefA)
                radius = Math.Sqrt(Math.Abs(Math.Pow(shift, 2.0) - coefC / threeA))
                If halfQ < 0.0 Then
                    radius = -radius
                End If

                Dim angle As Double
                Dim sinArg As Double
                Dim cosArg As Double
                angle = halfQ / Math.Pow(radius, 3.0)
                sinArg = -angle
                cosArg = Math.Sqrt(Math.Abs(-angle * angle + 1.0))
                ' 1.570796326794895 is pi/2. This step and the next turn the ratio halfQ/radius^3
                ' into the angle that picks one root; adding pi and dividing by 3 selects it.
                angle = SpecialFunctions.Atan2(sinArg, cosArg) + 1.570796326794895

                angle = (AppGlobals.PiValue + angle) / 3.0
                restrictedP1 = (radius + radius) * Math.Cos(angle) - shift
                restrictedP2 = restrictedP1 - delta

                If settings.PropType = 0 Then
                    zValue = -(prop1 - prop2 - delta) * Math.Sqrt(n1)
                Else
                    zValue = (prop1 - prop2 - delta) * Math.Sqrt(n1)
                End If

                ' Abs keeps both square roots real if rounding makes a variance slightly negative
                ' near 0 or 1.
                zValue = zValue - zCritical * Math.Sqrt(Math.Abs(restrictedP1 * (1.0 - restrictedP1) + restrictedP2 * (1.0 - restrictedP2) / sampleRatio))
                zValue = zValue / Math.Sqrt(prop1 * (1.0 - prop1) + prop2 * (1.0 - prop2) / sampleRatio)

            Else
                Dim ratioValue As Double
                ratioValue = effectValue
                prop1 = prop1Input
                prop2 = prop2Input
                coefA = 1.0 + sampleRatio
                coefB = -(ratioValue * (1.0 + sampleRatio * prop2) + sampleRatio + prop1)
                coefC = ratioValue * (prop1 + prop2 * sampleRatio)
                ' The minus sign takes the smaller root of the quadratic. Abs keeps the
                ' discriminant's square root real.
                restrictedP1 = (-coefB - Math.Sqrt(Math.Abs(coefB * coefB - (4.0 * coefA) * coefC))) / (coefA + coefA)
                restrictedP2 = restrictedP1 / ratioValue
                If settings.PropType = 0 Then
                    zValue = -Math.Sqrt(n1) * (prop1 - ratioValue * prop2)
                Else
                    zValue = Math.Sqrt(n1) * (prop1 - ratioValue * prop2)
                End If

                ' In the ratio form, the second group's variance is scaled by the squared ratio
                ' and divided by the sample ratio.
                varianceWeight = ratioValue * ratioValue / sampleRatio

                zValue = zValue - zCritical * Math.Sqrt(Math.Abs(restrictedP1 * (1.0 - restrictedP1) + varianceWeight * restrictedP2 * (1.0 - restrictedP2)))
                zValue = zValue / Math.Sqrt(Math.Abs(prop1 * (1.0 - prop1) + varianceWeight * prop2 * (1.0 - prop2)))

            End If

            lowerTail = SpecialFunctions2.NormalCdf(zValue)
            upperTail = 1.0 - lowerTail

            ' TestType 2 doubles the upper tail, caps it at 1, and rebuilds lowerTail so the two
            ' still sum to 1.
            If settings.TestType = 2 Then
                upperTail = upperTail * 2.0
                If upperTail > 1.0 Then
                    upperTail = 1.0
                End If
                lowerTail = 1.0 - upperTail
            End If

        End Sub


        ''' <summary>
        ''' Returns the negated normal quantile, e.g. a probability of 0.2 gives about 0.8416.
        ''' </summary>
        Public Sub ComputeProp2Beta(ByRef probability As Double, ByRef quantile As Double, ByRef settings As SampleSizeTypes.PassProp2Type)

            quantile = -SpecialFunctions2.NormalQuantileIterative(probability)

        End Sub



        ''' <summary>
        ''' Reads rows 1 to 7 of a column as both proportions, effect, n1, n2 or ratio, alpha and
        ''' beta. It clamps both sample sizes to at least 1.
        ''' </summary>
        Public Sub LoadProp2Inputs(ByRef errorCode As Integer, ByRef warningCode As Integer, ByRef column As Integer, _
            ByRef primaryResult As Double, ByRef secondaryResult As Double, ByRef proportion1 As Double, ByRef proportion2 As Double, _
            ByRef alpha As Double, ByRef beta As Double, ByRef effectValue As Double, ByRef n1 As Double, _
            ByRef n2 As Double, _
            ByRef table(,) As Double, _
            ByRef power As Double, _
            ByRef settings As SampleSizeTypes.PassProp2Type)

            errorCode = 0
            warningCode = 0
            proportion1 = table(1, column)
            proportion2 = table(2, column)

            ' PropsEqual copies the first proportion into both the output and the table, so row 2
            ' is overwritten.
            If settings.PropsEqual = 1 Then
                proportion2 = proportion1
                table(2, column) = proportion1
            End If

            effectValue = table(3, column)
            n1 = table(4, column)

            If n1 < 1.0 Then
                n1 = 1.0
            End If

            If settings.UseR = 0 Then
                n2 = table(5, column)
            Else
                ' Same round-up as the bioequivalence loader: the product of n1 and the ratio is
                ' rounded up to a whole count.
                n2 = Math.Abs(Int(-n1 * table(5, column)))
            End If

            If n2 < 1.0 Then
                n2 = 1.0
            End If

            alpha = table(6, column)
            beta = table(7, column)

            power = 1.0 - beta

            primaryResult = AppGlobals.MinDoubleLimit

            secondaryResult = AppGlobals.MinDoubleLimit

        End Sub

    End Module


End Namespace
