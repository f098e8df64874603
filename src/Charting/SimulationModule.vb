' Computes group sequential stopping boundaries and crossing probabilities for a normally
' distributed test statistic observed at a series of looks. TraceBoundary turns an alpha spending
' rule into per-look bounds. ComputeIntervals then integrates numerically over those bounds to get
' each look's upper, lower and stopping probabilities for a given drift. Both carry the density of
' the not-yet-stopped statistic on an evenly spaced grid: BuildGrid seeds it at look 1 and
' UpdateCumulative advances it one look at a time, so looks must be processed in order.
' BisectionSearch and SetQuadratureNodes wrap ComputeIntervals to solve for the drift that reaches
' a target probability.
Namespace Charting
Module SimulationModule

    ''' <summary>
    ''' Arrays are indexed 1 to lookCount, and slot 0 is unused. When spendingType is 1 or more,
    ''' bounds are derived from the spending rule. Otherwise the caller's lowerBounds and
    ''' upperBounds are used as they stand. calculationType 2 solves for the drift that gives the
    ''' requested power, 3 evaluates the caller's drift, and 4 skips the drift step.
    ''' </summary>
    Public Sub Simulate(ByRef calculationType As Integer, ByRef lookCount As Integer, ByRef spendingType As Integer, ByRef timesOption As Integer, ByRef maxBoundary As Double, ByRef maxIterations As Integer, ByRef alpha As Double, ByRef totalAlpha As Double, ByRef beta As Double, ByRef sides As Double, ByRef unusedValue As Double, ByRef drift As Double, ByRef informationTimes As Double(), ByRef calculationTimes As Double(), ByRef lowerBounds As Double(), ByRef upperBounds As Double(), ByRef alphaSpent As Double(), ByRef upperProbabilities As Double(), ByRef lowerProbabilities As Double(), ByRef minimumSpend As Double, ByRef tolerance As Double, ByRef panel As PASS_2010.PanelFrm)

        Dim power As Double = 1.0! - beta
        Dim scratch, totalProbability As Double
        Dim index As Integer
        Dim workValues As Object()
        Dim stage As Integer
        Dim cumulativeAlpha() As Double
        Dim exitProbabilities(lookCount) As Double
        Dim nullExitProbabilities(), nullLowerProbabilities(), nullUpperProbabilities() As Double
        ReDim upperProbabilities(lookCount)
        ReDim lowerProbabilities(lookCount)
        ReDim alphaSpent(lookCount)
        ReDim cumulativeAlpha(lookCount)
        ReDim workValues(2)


        ' timesOption 0 means the bounds are computed on the information times themselves, so they
        ' are copied into calculationTimes before tracing.
        If spendingType >= 1 Then

            If timesOption = 0 Then
                For index = 1 To lookCount
                    calculationTimes(index) = informationTimes(index)
                Next index
            End If
            ' maxIterations is passed in TraceBoundary's flag position.
            Call TraceBoundary(lookCount, alpha, informationTimes, calculationTimes, sides, spendingType, maxBoundary, cumulativeAlpha, alphaSpent, lowerBounds, upperBounds, maxIterations, minimumSpend, panel)
        End If
        stage = 1


        Select Case calculationType

            Case Is = 2
                ' Starting guess for the drift: the final upper bound plus the normal quantile of
                ' the power, divided by the square root of the last time. For example, an upper
                ' bound of 1.96, power 0.8 (quantile about 0.84) and a last time of 1 give about
                ' 2.80.
                drift = (upperBounds(lookCount) + SpecialFunctions2.NormalQuantileIterative(power)) / System.Math.Sqrt(informationTimes(lookCount))
                ' BisectionSearch overwrites drift with the value whose total crossing probability
                ' matches the power. The following ComputeIntervals call then fills the per-look
                ' probabilities at that drift.
                Call BisectionSearch(lookCount, informationTimes, lowerBounds, upperBounds, power, drift, maxIterations, tolerance, panel)
                Call ComputeIntervals(lookCount, informationTimes, lowerBounds, upperBounds, drift, exitProbabilities, upperProbabilities, lowerProbabilities, scratch, totalProbability, panel)

            Case Is = 3
                Call ComputeIntervals(lookCount, informationTimes, lowerBounds, upperBounds, drift, exitProbabilities, upperProbabilities, lowerProbabilities, scratch, totalProbability, panel)

            Case Is = 4

        End Select


        ReDim nullUpperProbabilities(lookCount)
        ReDim nullLowerProbabilities(lookCount)
        ReDim nullExitProbabilities(lookCount)
        ' Runs again with zero drift to get the crossing probabilities when there is no effect.
        ' This is independent of calculationType.
        Call ComputeIntervals(lookCount, informationTimes, lowerBounds, upperBounds, 0.0!, nullExitProbabilities, nullUpperProbabilities, nullLowerProbabilities, scratch, totalProbability, panel)

        ' alphaSpent is reallocated and rebuilt from the zero-drift crossings, so the values
        ' TraceBoundary wrote into it do not survive. totalAlpha becomes their sum over all looks.
        ReDim alphaSpent(lookCount)
        totalAlpha = 0.0!
        For index = 1 To lookCount
            alphaSpent(index) = nullUpperProbabilities(index) + nullLowerProbabilities(index)
            totalAlpha = totalAlpha + alphaSpent(index)
        Next index
    End Sub



    ''' <summary>
    ''' Fills cumulative with the spending rule's cumulative alpha at each time, and increments with
    ''' the alpha spent at each look. Types 1 to 5 all reach alpha at time 1. For example, type 3
    ''' with alpha 0.05 and times 0.5 and 1 gives cumulative 0.025 and 0.05, and increments 0.025
    ''' and 0.025. Any other type leaves cumulative as it was.
    ''' </summary>
    Public Sub ComputeMaterialResponse(ByRef spendingType As Integer, ByRef count As Integer, ByRef alpha As Double, ByRef sides As Double, ByRef times As Double(), ByRef cumulative As Double(), ByRef increments As Double(), ByRef minimum As Double)
        Dim euler As Double = Math.Exp(1.0!)
        For look = 1 To count
            Select Case spendingType
                Case Is = 1
                    ' Type 1 takes the normal quantile at 1 − alpha/sides/2, scales it by 1/√t and
                    ' doubles its upper tail. After the multiplication by sides below, this equals
                    ' alpha when t is 1.
                    cumulative(look) = 2.0! * (1.0! - SpecialFunctions2.NormalCdf(SpecialFunctions2.NormalQuantileIterative(1.0! - alpha / sides / 2.0!) / Math.Sqrt(times(look))))
                Case Is = 2
                    cumulative(look) = alpha / sides * Math.Log(1.0! + (euler - 1.0!) * times(look))
                Case Is = 3
                    cumulative(look) = alpha / sides * times(look)
                Case Is = 4
                    cumulative(look) = alpha / sides * times(look) ^ 1.5
                Case Is = 5
                    cumulative(look) = alpha / sides * (times(look)) ^ 2.0!
            End Select
            ' Each rule is written per side, so multiplying by sides turns it back into the total
            ' over both tails.
            cumulative(look) = sides * cumulative(look)

            If look = 1 Then
                increments(look) = cumulative(1)
            Else
                increments(look) = cumulative(look) - cumulative(look - 1)
            End If

            ' Increments are clamped into [0, 1]. A decreasing rule would otherwise give a
            ' negative spend.
            If increments(look) < 0 Or increments(look) > 1 Then
                increments(look) = SpecialFunctions.Minimum(1, increments(look))
                increments(look) = SpecialFunctions.Maximum(0, increments(look))
            End If
            ' A spend below minimum is set to exactly zero. TraceBoundary reads such looks as
            ' spending nothing.
            If increments(look) < minimum Then increments(look) = 0.0!
        Next
    End Sub
    ''' <summary>
    ''' Despite its name, this routine steps the drift by 0.25 until it has one drift above the
    ''' target and one below. From then on it interpolates linearly between the latest high and low
    ''' points. It stops when sumProb is within tolerance of target, or when the drift moves by no
    ''' more than tolerance/10, or after maxIterations + 1 passes. The final drift is returned
    ''' through the ByRef argument.
    ''' </summary>
    Public Sub BisectionSearch(ByRef count As Integer, ByRef times() As Double, ByRef lowerBounds() As Double, ByRef upperBounds() As Double, ByRef target As Double, ByRef drift As Double, ByRef maxIterations As Integer, ByRef tolerance As Double, ByRef panel As PASS_2010.PanelFrm)

        Dim scratch, probRange, highDrift, highProb, lowDrift, lowProb As Double
        Dim notesText As String
        Dim stepSize As Double = 0.25
        Dim belowFound As Integer = 0
        Dim aboveFound As Integer = 0
        Dim previousDrift As Double = 0.0!
        Dim sumProb As Double = 0.0!
        Dim iteration As Integer = 0
        Dim exitProbs(count), upperProbs(count), lowerProbs() As Double
        ReDim lowerProbs(count)


        ' The notes text is captured once, so each progress line replaces the previous one instead
        ' of piling up.
        notesText = panel.RichTextBox_Notes.Text

        Do
            iteration += 1
            Call RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, notesText & ("Iteration:" & iteration & "  SumProb=" & CStr(CSng(sumProb)) & "  K=" & CStr(CSng(drift))))

            Call ComputeIntervals(count, times, lowerBounds, upperBounds, drift, exitProbs, upperProbs, lowerProbs, scratch, sumProb, panel)

            ' ComputeIntervals adds to sumProb through its total argument. It is reset and
            ' recomputed here as the sum of every look's upper and lower crossing probabilities.
            sumProb = 0.0!
            For index = 1 To count
                sumProb = sumProb + upperProbs(index) + lowerProbs(index)
            Next index

            If (System.Math.Abs(sumProb - target)) <= tolerance Then Exit Do
            ' previousDrift stays at 0 until a bracket is found. A drift within tolerance/10 of
            ' zero therefore also ends the search.
            If (System.Math.Abs(drift - previousDrift)) <= (tolerance / 10.0!) Then Exit Do


            ' A larger drift raises the crossing probability, so overshooting the target steps the
            ' drift down and undershooting steps it up.
            If sumProb > target + tolerance Then
                highDrift = drift
                highProb = sumProb
                drift = drift - stepSize
                aboveFound = 1

            Else
                lowDrift = drift
                lowProb = sumProb
                drift = drift + stepSize
                belowFound = 1

            End If

            ' Once both sides are known, the step just taken is replaced by interpolation between
            ' the stored high and low points.
            If (belowFound + aboveFound = 2) Then
                previousDrift = drift
                probRange = highProb - lowProb
                If probRange > 0.0! Then
                    drift = lowDrift + (highDrift - lowDrift) * (target - lowProb) / probRange
                Else
                    ' If the high and low probabilities are equal, the interpolation would divide
                    ' by zero, so the midpoint is used instead.
                    drift = (highDrift + lowDrift) / 2.0!
                End If
            End If

        Loop While iteration <= maxIterations

    End Sub

    ''' <summary>
    ''' Finds the two drifts whose total crossing probabilities are (1 − confidence)/2 and
    ''' confidence + (1 − confidence)/2. For confidence 0.95 these targets are 0.025 and 0.975.
    ''' drifts must have at least index 2.
    ''' </summary>
    Public Sub SetQuadratureNodes(ByRef confidence As Double, ByRef count As Integer, ByRef times() As Double, ByRef lowerBounds() As Double, ByRef upperBounds() As Double, ByRef tolerance As Double, ByRef drifts() As Double, ByRef maxIterations As Integer, ByRef panel As PASS_2010.PanelFrm)

        Dim targetProb As Double


        Dim quantileLevel As Double = 1.0! - (1.0! - confidence) / 2.0!
        Dim zValue As Double = SpecialFunctions2.NormalQuantileIterative(quantileLevel)

        ' Starting guesses lie one normal quantile on either side of the final upper bound,
        ' divided by the square root of the last time.
        drifts(1) = (upperBounds(count) - zValue) / Math.Sqrt(times(count))
        drifts(2) = (upperBounds(count) + zValue) / Math.Sqrt(times(count))

        For node = 1 To 2
            targetProb = (node - 1) * confidence + (1.0! - confidence) / 2

            Call BisectionSearch(count, times, lowerBounds, upperBounds, targetProb, drifts(node), maxIterations, tolerance, panel)
        Next
    End Sub
    ''' <summary>
    ''' Each point of the previous look's grid contributes its density times the chance that a
    ''' normal step with standard deviation sd lands above, below or between this look's scaled
    ''' bounds. The three products are integrated by the trapezoid rule. stepFactor is not used.
    ''' </summary>
    Public Sub InterpolateBounds(ByRef gridValues() As Double, ByRef gridCounts() As Integer, ByRef lowerBounds() As Double, ByRef upperBounds() As Double, ByRef look As Integer, ByRef stepFactor As Double, ByRef sd As Double, ByRef continueProb As Double, ByRef upperProb As Double, ByRef lowerProb As Double)
        'Evaluation of Kernel (Probability) at small section of solution line

        Dim gridPoint, cellWidth As Double
        Dim k As Integer
        Dim continueSum, lowerSum, upperSum As Double
        Dim upperValues(gridCounts(look - 1) + 1) As Double
        Dim lowerValues(), continueValues() As Double
        ReDim lowerValues(gridCounts(look - 1) + 1)
        ReDim continueValues(gridCounts(look - 1) + 1)

        ' The previous look's grid spans its own scaled bounds in gridCounts(look - 1) equal
        ' cells, giving gridCounts(look - 1) + 1 points.
        cellWidth = (upperBounds(look - 1) - lowerBounds(look - 1)) / gridCounts(look - 1)

        For k = 1 To gridCounts(look - 1) + 1
            gridPoint = lowerBounds(look - 1) + cellWidth * (k - 1)
            continueValues(k) = (SpecialFunctions2.NormalCdf((upperBounds(look) - gridPoint) / sd) - SpecialFunctions2.NormalCdf((lowerBounds(look) - gridPoint) / sd)) * gridValues(k)
            upperValues(k) = (1.0! - SpecialFunctions2.NormalCdf((upperBounds(look) - gridPoint) / sd)) * gridValues(k)
            lowerValues(k) = SpecialFunctions2.NormalCdf((lowerBounds(look) - gridPoint) / sd) * gridValues(k)
        Next
        Call ApproximateIntegral(continueValues, gridCounts(look - 1), cellWidth, continueSum)
        Call ApproximateIntegral(upperValues, gridCounts(look - 1), cellWidth, upperSum)
        Call ApproximateIntegral(lowerValues, gridCounts(look - 1), cellWidth, lowerSum)

        continueProb = continueSum
        upperProb = upperSum
        lowerProb = lowerSum
    End Sub
    ''' <summary>
    ''' Convolution step: returns the previous-look density, weighted by the normal density of
    ''' moving from each grid point to point with spread sd. The result is the new density at point.
    ''' finish is not read, because width already fixes the spacing.
    ''' </summary>
    Public Function IntegrateDensity(ByRef weights As Double(), ByRef count As Integer, ByRef start As Double, ByRef finish As Double, ByRef width As Double, ByRef point As Double, ByRef sd As Double) As Double

        'FUNCTION to numerically integrate the weighted normal density over the grid

        Dim values(count + 1) As Double
        Dim gridPoint As Double
        Dim area As Double
        Dim k, lastIndex As Integer
        Dim result As Double

        lastIndex = count + 1


        For k = 1 To lastIndex
            gridPoint = start + width * (k - 1)
            values(k) = weights(k) * (NormalDensity((point - gridPoint) / sd) / sd)
        Next


        Call ApproximateIntegral(values, count, width, area)
        result = area


        Return result
    End Function
    ''' <summary>
    ''' Seeds the grid with the look-1 density of the scaled statistic, which is normal with mean 0
    ''' and spread sd. It is sampled at gridCounts(1) + 1 evenly spaced points from lower to upper.
    ''' </summary>
    Public Sub BuildGrid(ByRef lower As Double, ByRef upper As Double, ByRef sd As Double, ByRef densities() As Double, ByRef gridCounts() As Integer)


        Dim cellWidth As Double = (upper - lower) / gridCounts(1)

        ' With zero spread the density cannot be evaluated, so the grid is left as it was.
        If sd = 0 Then GoTo Done

        For k = 1 To gridCounts(1) + 1
            densities(k) = NormalDensity((lower + cellWidth * (k - 1)) / sd) / sd
        Next


Done:
    End Sub
    ''' <summary>
    ''' Evaluates exp(−x²/2) divided by the square root of AppGlobals.TwoPiValue.
    ''' </summary>
    Public Function NormalDensity(ByRef x As Double) As Double

        Dim density As Double = Math.Exp(-0.5 * x * x) / Math.Sqrt(AppGlobals.TwoPiValue)
        Return density
    End Function
    ''' <summary>
    ''' Gives, for a fixed drift, the probability of first crossing the upper and lower bound at
    ''' each look, and in exitProbs the probability of having stopped by each look. Bounds come in
    ''' on the Z scale and are converted to a centred sum scale so that each increment has mean
    ''' zero. total has looks 2 onward added to its incoming value. unusedValue is not read.
    ''' </summary>
    Public Sub ComputeIntervals(ByRef count As Integer, ByRef times() As Double, ByRef lowerBounds() As Double, ByRef upperBounds() As Double, ByRef drift As Double, ByRef exitProbs() As Double, ByRef upperProbs() As Double, ByRef lowerProbs() As Double, ByRef unusedValue As Double, ByRef total As Double, ByRef panel As PASS_2010.PanelFrm)
        Dim notesText As String

        ' Grid spacing is about 0.05 of the increment's standard deviation.
        Dim cellFactor As Double = 0.05
        Dim look As Integer
        Dim grid() As Double
        Dim gridCounts() As Integer
        Dim roots(), increments() As Double
        Dim lowerScaled(count), upperScaled(count) As Double
        ReDim increments(count)
        ReDim roots(count)
        ReDim grid(1)
        ReDim gridCounts(count)

        Call ComputeSquareRoots(count, times, increments, roots)

        For look = 1 To count
            ' Converts the bound to the sum scale, Z·√t, then subtracts drift·t so the process is
            ' centred under the chosen drift.
            upperScaled(look) = upperBounds(look) * roots(look) - drift * times(look)
            lowerScaled(look) = lowerBounds(look) * roots(look) - drift * times(look)
            ' Number of cells for a look. For example, bounds ±1.96 at look 1 give
            ' 3.92·√t/(0.05·√t) = 78.4, truncated to 78, so 79 cells.
            gridCounts(look) = CInt(Int((upperScaled(look) - lowerScaled(look)) / (cellFactor * increments(look))) + 1)
            ' The grid only grows, so it can hold the widest look.
            If gridCounts(look) + 1 > UBound(grid, 1) Then
                ReDim Preserve grid(gridCounts(look) + 1)
            End If
        Next


        ' Look 1 needs no grid: the statistic is simply normal. Since increments(1) is √t1,
        ' drift·t1/increments(1) equals drift·√t1.
        exitProbs(1) = 1.0! - (SpecialFunctions2.NormalCdf(upperBounds(1) - drift * times(1) / increments(1)) - SpecialFunctions2.NormalCdf(lowerBounds(1) - drift * times(1) / increments(1)))
        upperProbs(1) = 1.0! - SpecialFunctions2.NormalCdf(upperBounds(1) - drift * times(1) / increments(1))
        lowerProbs(1) = SpecialFunctions2.NormalCdf(lowerBounds(1) - drift * times(1) / increments(1))


        notesText = panel.RichTextBox_Notes.Text

        For look = 2 To count

            Call RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, notesText & ("Limited, element " & look))
            If look = 2 Then Call BuildGrid(lowerScaled(1), upperScaled(1), increments(1), grid, gridCounts)

            ' Returns the continuation probability in exitProbs(look), then converts it to the
            ' probability of having stopped by this look.
            Call InterpolateBounds(grid, gridCounts, lowerScaled, upperScaled, look, cellFactor, increments(look), exitProbs(look), upperProbs(look), lowerProbs(look))
            exitProbs(look) = 1.0! - exitProbs(look)

            ' Advances the grid to this look's density, which the next look needs. The last look
            ' skips this because no further look reads it.
            If look <> count Then Call UpdateCumulative(lowerScaled, upperScaled, look, increments(look), cellFactor, grid, gridCounts)

            total = total + (upperProbs(look) + lowerProbs(look))

        Next
    End Sub
    ''' <summary>
    ''' Derives per-look upper bounds from the spending increments. For two-sided designs the lower
    ''' bounds mirror the upper ones. For one-sided designs the lower bound is fixed at −10. Bounds
    ''' above maxBoundary are capped, the alpha actually spent at the capped bound is recomputed,
    ''' and the shortfall moves into the next look's increment so the cumulative spend stays on the
    ''' rule. flag is only forwarded.
    ''' </summary>
    Public Sub TraceBoundary(ByRef count As Integer, ByRef alpha As Double, ByRef times() As Double, ByRef calculationTimes() As Double, ByRef sides As Double, _
ByRef spendingType As Integer, ByRef maxBoundary As Double, ByRef cumulative() As Double, ByRef increments() As Double, ByRef lowerBounds() As Double, ByRef upperBounds() As Double, ByRef flag As Integer, ByRef minimum As Double, ByRef panel As PASS_2010.PanelFrm)
        Dim notesText As String
        Dim cellFactor As Double
        Dim look As Integer
        Dim grid() As Double
        Dim lowLimit As Double
        Dim gridCounts() As Integer

        Dim gridSize As Integer = 100

        cellFactor = 0.05

        Dim roots() As Double
        Dim incrementSds(count) As Double
        ReDim roots(count)
        ReDim grid(gridSize)
        Dim lowerScaled(count), upperScaled(count) As Double
        ReDim gridCounts(count)

        lowLimit = -10
        ' A non-positive maxBoundary is replaced by 10.
        If maxBoundary <= 0 Then
            maxBoundary = -lowLimit
        End If

        Call ComputeMaterialResponse(spendingType, count, alpha, sides, times, cumulative, increments, minimum)
        ' Spending uses the information times, while the grid spreads use calculationTimes.
        Call ComputeSquareRoots(count, calculationTimes, incrementSds, roots)

        If increments(1) < 0 Or increments(1) > 1 Then 'Makes sure that the Df(x)-value is fine!
            increments(1) = SpecialFunctions.Minimum(1, increments(1))
            increments(1) = SpecialFunctions.Maximum(0, increments(1))
        End If
        ' Nothing to spend at look 1: the bound goes to 10, or to maxBoundary if that is lower.
        If (increments(1) = 0.0!) Then
            upperBounds(1) = -lowLimit
            If upperBounds(1) > maxBoundary Then
                upperBounds(1) = maxBoundary
                increments(1) = sides * (1.0! - SpecialFunctions2.NormalCdf(upperBounds(1)))
                cumulative(1) = increments(1)
                If count > 1 Then increments(2) = cumulative(2) - cumulative(1)
            End If
            upperScaled(1) = upperBounds(1) * incrementSds(1)
        ElseIf (increments(1) = 1.0!) Then
            upperBounds(1) = 0.0!
            upperScaled(1) = upperBounds(1) * incrementSds(1)
        Else
            ' Each tail gets increments/sides. For example, a two-sided design spending 0.025 at
            ' look 1 sets the bound at the normal quantile of 0.9875, about 2.24.
            upperBounds(1) = SpecialFunctions2.NormalQuantileIterative(1.0! - increments(1) / sides)
            If upperBounds(1) > maxBoundary Then
                upperBounds(1) = maxBoundary
                increments(1) = sides * (1.0! - SpecialFunctions2.NormalCdf(upperBounds(1)))
                cumulative(1) = increments(1)
                If count > 1 Then increments(2) = cumulative(2) - cumulative(1)
            End If
            upperScaled(1) = upperBounds(1) * incrementSds(1)
        End If
        ' sides = 1 is one-sided, so the lower bound sits at −10 and effectively never stops the
        ' trial.
        If sides = 1.0! Then
            lowerBounds(1) = lowLimit
            lowerScaled(1) = lowerBounds(1) * incrementSds(1)
        Else
            lowerBounds(1) = -upperBounds(1)
            lowerScaled(1) = -upperScaled(1)
        End If

        gridCounts(1) = CInt(Int((upperScaled(1) - lowerScaled(1)) / (cellFactor * incrementSds(1))) + 1)
        If gridSize < gridCounts(1) + 1 Then
            gridSize = (gridCounts(1)) + 1
            ReDim Preserve grid(gridSize)
        End If


        notesText = panel.RichTextBox_Notes.Text
        For look = 2 To count     'For each look...

            Call RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, notesText & ("SubSect: " & look))

            If look = 2 Then
                Call BuildGrid(lowerScaled(1), upperScaled(1), incrementSds(1), grid, gridCounts)
            End If

            If (increments(look) < 0 Or increments(look) > 1) Then    'Make sure that the Df(x)-value is fine
                increments(look) = SpecialFunctions.Minimum(1, increments(look))
                increments(look) = SpecialFunctions.Maximum(0, increments(look))
            End If

            ' This check also catches the zero spends set by ComputeMaterialResponse whenever
            ' minimum is positive.
            If increments(look) < minimum Then
                upperBounds(look) = -lowLimit
                If upperBounds(look) > maxBoundary Then
                    upperBounds(look) = maxBoundary
                    ' At the capped bound, the spend is the probability of first crossing it at
                    ' this look, integrated over the previous look's grid.
                    increments(look) = sides * IntegrateBoundary(upperBounds(look) * roots(look), grid, gridCounts(look - 1), lowerScaled(look - 1), upperScaled(look - 1), cellFactor, incrementSds(look), flag)
                    cumulative(look) = increments(look) + cumulative(look - 1)
                    If count > look Then increments(look + 1) = cumulative(look + 1) - cumulative(look)
                End If
                upperScaled(look) = upperBounds(look) * roots(look)
            ElseIf (increments(look) = 1.0!) Then
                upperBounds(look) = 0.0!
                upperScaled(look) = upperBounds(look) * incrementSds(look)
            Else
                ' RefineRoot writes the scaled bound whose upper crossing probability equals this
                ' look's per-side spend. Dividing by √t returns it to the Z scale.
                Call RefineRoot(grid, gridCounts, look, cellFactor, increments(look) / sides, incrementSds(look), lowerScaled, upperScaled, flag)
                upperBounds(look) = upperScaled(look) / roots(look)
                If upperBounds(look) > maxBoundary Then
                    upperBounds(look) = maxBoundary
                    increments(look) = sides * IntegrateBoundary(upperBounds(look) * roots(look), grid, gridCounts(look - 1), lowerScaled(look - 1), upperScaled(look - 1), cellFactor, incrementSds(look), flag)
                    cumulative(look) = increments(look) + cumulative(look - 1)
                    If count > look Then increments(look + 1) = cumulative(look + 1) - cumulative(look)
                End If
                upperScaled(look) = upperBounds(look) * roots(look)
            End If


            If (sides = 1.0!) Then
                lowerScaled(look) = lowLimit * roots(look)
                lowerBounds(look) = lowLimit
            Else
                lowerScaled(look) = -upperScaled(look)
                lowerBounds(look) = -upperBounds(look)
            End If

            ' The cell count is sized like look 1's, using this look's increment spread.
            gridCounts(look) = CInt(Int((upperScaled(look) - lowerScaled(look)) / (cellFactor * incrementSds(look))) + 1)
            If gridSize < gridCounts(look) + 1 Then
                gridSize = (gridCounts(look)) + 1
                ReDim Preserve grid(gridSize)
            End If

            ' Skipped at the last look because no later look uses the grid.
            If (look <> count) Then

                Call UpdateCumulative(lowerScaled, upperScaled, look, incrementSds(look), cellFactor, grid, gridCounts)

            End If

        Next
    End Sub

    ''' <summary>
    ''' Replaces the grid with the density at look, evaluated at gridCounts(look) + 1 points across
    ''' this look's scaled bounds. Each point is a convolution of the previous grid. The new values
    ''' are staged in newValues first, because every point needs the whole old grid.
    ''' </summary>
    Public Sub UpdateCumulative(ByRef lowerScaled() As Double, ByRef upperScaled() As Double, ByRef look As Integer, ByRef sd As Double, ByRef cellFactor As Double, ByRef grid() As Double, ByRef gridCounts() As Integer)

        Dim gridPoint As Double
        Dim cellWidth As Double
        Dim previousWidth As Double
        Dim k As Integer
        Dim newValues(gridCounts(look) + 1)


        cellWidth = (upperScaled(look) - lowerScaled(look)) / gridCounts(look)
        previousWidth = (upperScaled(look - 1) - lowerScaled(look - 1)) / gridCounts(look - 1)


        For k = 1 To gridCounts(look) + 1
            gridPoint = lowerScaled(look) + cellWidth * (k - 1)
            newValues(k) = IntegrateDensity(grid, gridCounts(look - 1), lowerScaled(look - 1), upperScaled(look - 1), previousWidth, gridPoint, sd)
        Next

        For k = 1 To gridCounts(look) + 1
            grid(k) = newValues(k)
        Next
    End Sub
    ''' <summary>
    ''' Integrates the previous-look density times the chance that a normal step of spread sd ends
    ''' above level. cellFactor and flag are not read.
    ''' </summary>
    Public Function IntegrateBoundary(ByRef level As Double, ByRef grid() As Double, ByRef count As Integer, ByRef lower As Double, ByRef upper As Double, ByRef cellFactor As Double, ByRef sd As Double, ByRef flag As Integer) As Double
        'Kernel Probability Distribution evaluated at a LEVEL value...

        Dim values(count + 1) As Double
        Dim cellWidth As Double
        Dim k As Integer
        Dim area, gridPoint, result As Double

        cellWidth = (upper - lower) / count
        'Calculate Q for every interval
        For k = 1 To count + 1
            gridPoint = lower + cellWidth * (k - 1)
            values(k) = grid(k) * (1.0! - SpecialFunctions2.NormalCdf((level - gridPoint) / sd))
        Next

        Call ApproximateIntegral(values, count, cellWidth, area)
        result = area

        Return result
    End Function
    ''' <summary>
    ''' Fills roots with √t and incrementRoots with √(t − previous t), which is the spread of the
    ''' step between looks. Times must not decrease: a drop gives Math.Sqrt a negative argument,
    ''' which yields NaN.
    ''' </summary>
    Public Sub ComputeSquareRoots(ByRef count As Integer, ByRef times() As Double, ByRef incrementRoots() As Double, ByRef roots() As Double)


        incrementRoots(1) = Math.Sqrt(times(1))
        roots(1) = incrementRoots(1)
        For look = 1 To count
            If look = 1 Then
                incrementRoots(look) = Math.Sqrt(times(look))
            Else
                incrementRoots(look) = Math.Sqrt(times(look) - times(look - 1))
            End If
            roots(look) = Math.Sqrt(times(look))
        Next

    End Sub
    ''' <summary>
    ''' Searches level on the sum scale, starting from the previous look's upper bound. Each pass
    ''' moves up to 50 steps in one direction until the crossing probability passes the target, and
    ''' each reversal divides the step by ten (1, then 0.1, and so on). It ends when the probability
    ''' is within 1e-7 of the target. If 50 steps never reach the target, it stops without writing
    ''' upperScaled(look).
    ''' </summary>
    Public Sub RefineRoot(ByRef grid() As Double, ByRef gridCounts() As Integer, ByRef look As Integer, ByRef cellFactor As Double, ByRef target As Double, ByRef sd As Double, ByRef lowerScaled() As Double, ByRef upperScaled() As Double, ByRef flag As Integer)
        'Used to find the upper bound whose boundary probability matches the target
        Dim searchStep As Double
        Dim difference As Double
        Dim counter As Integer
        Dim value, level As Double
        Dim tolerance As Double


        tolerance = 0.0000001
        searchStep = 10.0!

        level = upperScaled(look - 1)

        value = IntegrateBoundary(level, grid, gridCounts(look - 1), lowerScaled(look - 1), upperScaled(look - 1), cellFactor, sd, flag)
        Do
            difference = (System.Math.Abs(value - target))

            If difference <= tolerance Then
                upperScaled(look) = level
                Exit Sub
            End If


            ' A probability that is too high means the level is too low, so the search moves the
            ' level up.
            If (value > target + tolerance) Then
                searchStep = searchStep / 10.0!

                For counter = 1 To 50
                    level = level + searchStep
                    value = IntegrateBoundary(level, grid, gridCounts(look - 1), lowerScaled(look - 1), upperScaled(look - 1), cellFactor, sd, flag)

                    ' Continue Do restarts the outer loop, which retests the match and then
                    ' reverses with a step ten times smaller.
                    If value <= target + tolerance Then
                        Continue Do
                    End If
                Next
            ElseIf value < target - tolerance Then
                searchStep = searchStep / 10.0!

                For counter = 1 To 50
                    level = level - searchStep
                    value = IntegrateBoundary(level, grid, gridCounts(look - 1), lowerScaled(look - 1), upperScaled(look - 1), cellFactor, sd, flag)
                    If (value >= target - tolerance) Then
                        Continue Do
                    End If
                Next
            End If

            Exit Do

        Loop

    End Sub
    ''' <summary>
    ''' Applies the trapezoid rule over values(1) to values(count + 1): the interior points count
    ''' twice and the ends once. For example, values 1, 2, 3 with width 0.5 give 0.25 × 8 = 2.
    ''' </summary>
    Public Sub ApproximateIntegral(ByRef values() As Double, ByRef count As Integer, ByRef width As Double, ByRef result As Double)
        'Trapezoidal rule used in numerical integration.
        Dim total As Double = values(1) + values(count + 1)
        Dim k As Integer

        For k = 2 To count
            total = total + values(k) + values(k)
        Next

        result = (width / 2.0!) * total
    End Sub


End Module
End Namespace
