' Computes group sequential stopping bounds and boundary-crossing probabilities for a normal
' statistic observed at several looks, by trapezoid-rule integration over a grid. Solve is the
' entry point: RunIterations turns the cumulative error spending from UpdateRates into bounds look
' by look, ComputeSeries gives per-look exit probabilities for a given drift, and RefineRoot
' searches the drift that hits a target total. RunIterations and ComputeSeries both carry a
' density of still-continuing paths from look to look. FillGrid starts it, InterpolateSegment or
' EvaluateIntegral with SearchValue read it, and FillCumulative advances it, so these calls must
' run in look order. All arrays are used from index 1 to numLooks.
Namespace Charting
Module NumericalRoutines

    ''' <summary>
    ''' Bounds passed in are kept as given when spendingType is 0 and recomputed otherwise.
    ''' designType 2 solves for the drift giving power 1 - beta, 3 evaluates exit probabilities at
    ''' the supplied drift, and 4 does neither. Every design ends with a drift-zero pass that fills
    ''' lookProbability and totalProbability.
    ''' </summary>
    Public Sub Solve(ByRef designType As Integer, ByRef numLooks As Integer, ByRef spendingType As Integer, ByRef informationMode As Integer, ByRef maxBound As Double, ByRef maxIterations As Integer, ByRef alpha As Double, ByRef totalProbability As Double, ByRef beta As Double, ByRef sides As Double, ByRef extraValue As Double, ByRef drift As Double, ByRef times() As Double, ByRef information() As Double, ByRef lowerBounds() As Double, ByRef upperBounds() As Double, ByRef lookProbability() As Double, ByRef betaIncrement() As Double, ByRef upperExit() As Double, ByRef lowerExit() As Double, ByRef minAlpha As Double, ByRef minBeta As Double, ByRef tolerance As Double, ByRef panel As PASS_2010.PanelFrm)
        Dim power, seriesValue, seriesTotal As Double
        Dim look As Integer
        Dim cumulativeAlpha(), cumulativeBeta(), stopProbs(), finalStop(), finalUpper(), finalLower() As Double
        ' ReDim discards any earlier contents of these output arrays, so callers cannot pre-seed
        ' them.
        ReDim stopProbs(numLooks)
        ReDim upperExit(numLooks)
        ReDim lowerExit(numLooks)
        ReDim lookProbability(numLooks)
        ReDim cumulativeAlpha(numLooks)
        ReDim cumulativeBeta(numLooks)
        power = 1.0# - beta
        If spendingType > 0 Then
            ' With informationMode 0 the information fractions are taken to equal the look times.
            If informationMode = 0 Then
                For look = 1 To numLooks
                    information(look) = times(look)
                Next look
            End If
            ' lookProbability is passed as the alpha-increment array, so it holds the alpha spent
            ' per look until it is cleared and refilled below.
            RunIterations(numLooks, alpha, beta, times, information, sides, spendingType, maxBound, cumulativeAlpha, cumulativeBeta, lookProbability, betaIncrement, lowerBounds, upperBounds, maxIterations, minAlpha, minBeta, panel)
        End If
        Select Case designType
            Case 2
                ' Starting guess from the fixed-sample relation: with upper bound 1.96, power 0.8
                ' (quantile about 0.8416) and time 1, drift starts near 2.80.
                drift = (upperBounds(numLooks) + SpecialFunctions2.NormalQuantileIterative(power)) / Math.Sqrt(times(numLooks))
                ' Passes times, not information, as the information scale, and targets the total
                ' crossing probability equal to power.
                RefineRoot(numLooks, times, lowerBounds, upperBounds, power, drift, maxIterations, tolerance, panel)
                ComputeSeries(numLooks, times, lowerBounds, upperBounds, drift, stopProbs, upperExit, lowerExit, seriesValue, seriesTotal, panel)
            Case 3
                ComputeSeries(numLooks, times, lowerBounds, upperBounds, drift, stopProbs, upperExit, lowerExit, seriesValue, seriesTotal, panel)
            Case 4
        End Select
        ReDim finalUpper(numLooks)
        ReDim finalLower(numLooks)
        ReDim finalStop(numLooks)
        ' Drift 0 gives the crossing probabilities under the null, whatever design was chosen
        ' above.
        ComputeSeries(numLooks, times, lowerBounds, upperBounds, 0.0#, finalStop, finalUpper, finalLower, seriesValue, seriesTotal, panel)
        ' Clears the alpha increments written by RunIterations before the null exit probabilities
        ' replace them.
        ReDim lookProbability(numLooks)
        totalProbability = 0.0#
        For look = 1 To numLooks
            ' Each look's probability is the sum of its upper and lower exits, and look 1 is
            ' included in the total.
            lookProbability(look) = finalUpper(look) + finalLower(look)
            totalProbability = totalProbability + lookProbability(look)
        Next look
    End Sub

    ''' <summary>
    ''' Fills cumulative spending per look from one of five forms in the time fraction t: a
    ''' normal-quantile form, a log form, t, t^1.5 and t^2. The per-look increments are clamped to
    ''' [0, 1] and zeroed below the minimum; beta uses the same forms as alpha. Any other
    ''' spendingType leaves cumAlpha(look) at its prior value, which is then multiplied by sides.
    ''' </summary>
    Public Sub UpdateRates(ByRef spendingType As Integer, ByRef numLooks As Integer, ByRef alpha As Double, ByRef beta As Double, ByRef sides As Double, ByRef times() As Double, ByRef cumAlpha() As Double, ByRef cumBeta() As Double, ByRef alphaIncrement() As Double, ByRef betaIncrement() As Double, ByRef minAlpha As Double, ByRef minBeta As Double)
        Dim eulerNumber As Double = Math.Exp(1)
        Dim look As Integer
        For look = 1 To numLooks
            Select Case spendingType
                Case 1
                    ' The result is multiplied by sides below. With sides 1 this gives 2(1 -
                    ' Phi(z_{1-alpha/2}/sqrt(t))), which equals alpha at t = 1.
                    cumAlpha(look) = 2 * (1 - SpecialFunctions2.NormalCdf(SpecialFunctions2.NormalQuantileIterative(1 - (alpha / sides) / 2) / Math.Sqrt(times(look))))
                Case 2
                    cumAlpha(look) = (alpha / sides) * Math.Log(1 + (eulerNumber - 1) * times(look))
                Case 3
                    cumAlpha(look) = (alpha / sides) * times(look)
                Case 4
                    cumAlpha(look) = (alpha / sides) * times(look) ^ 1.5
                Case 5
                    cumAlpha(look) = (alpha / sides) * times(look) ^ 2
            End Select
            ' Undoes the alpha/sides split. Example: alpha 0.05, sides 2, type 3, times 0.5 and 1
            ' give cumulative 0.025 and 0.05, and increments 0.025 and 0.025.
            cumAlpha(look) = sides * cumAlpha(look)
            If look = 1 Then
                alphaIncrement(look) = cumAlpha(1)
            Else
                alphaIncrement(look) = cumAlpha(look) - cumAlpha(look - 1)
            End If
            ' The clamp runs only when the increment is outside [0, 1]. A negative difference,
            ' from times that decrease, becomes 0.
            If alphaIncrement(look) < 0 Or alphaIncrement(look) > 1 Then
                alphaIncrement(look) = SpecialFunctions.Minimum(1, alphaIncrement(look))
                alphaIncrement(look) = SpecialFunctions.Maximum(0, alphaIncrement(look))
            End If
            ' Increments below minAlpha are treated as spending nothing, which RunIterations turns
            ' into a bound of 10 or maxBound.
            If alphaIncrement(look) < minAlpha Then alphaIncrement(look) = 0
        Next look
        For look = 1 To numLooks
            Select Case spendingType
                Case 1
                    cumBeta(look) = 2 * (1 - SpecialFunctions2.NormalCdf(SpecialFunctions2.NormalQuantileIterative(1 - (beta / sides) / 2) / Math.Sqrt(times(look))))
                Case 2
                    cumBeta(look) = (beta / sides) * Math.Log(1 + (eulerNumber - 1) * times(look))
                Case 3
                    cumBeta(look) = (beta / sides) * times(look)
                Case 4
                    cumBeta(look) = (beta / sides) * times(look) ^ 1.5
                Case 5
                    cumBeta(look) = (beta / sides) * times(look) ^ 2
            End Select
            cumBeta(look) = sides * cumBeta(look)
            If look = 1 Then
                betaIncrement(look) = cumBeta(1)
            Else
                betaIncrement(look) = cumBeta(look) - cumBeta(look - 1)
            End If
            If betaIncrement(look) < 0 Or betaIncrement(look) > 1 Then
                betaIncrement(look) = SpecialFunctions.Minimum(1, betaIncrement(look))
                betaIncrement(look) = SpecialFunctions.Maximum(0, betaIncrement(look))
            End If
            If betaIncrement(look) < minBeta Then betaIncrement(look) = 0
        Next look
    End Sub

    ''' <summary>
    ''' Searches for the drift at which the summed upper and lower exits over all looks reach
    ''' target. It first walks in steps of 0.25 until one total above and one below have been seen,
    ''' then repeatedly interpolates linearly between the latest high and low points. drift is
    ''' updated in place and is the result.
    ''' </summary>
    Public Sub RefineRoot(ByRef numLooks As Integer, ByRef information() As Double, ByRef lowerBounds() As Double, ByRef upperBounds() As Double, ByRef target As Double, ByRef drift As Double, ByRef maxIterations As Integer, ByRef tolerance As Double, ByRef panel As PASS_2010.PanelFrm)
        Dim seriesValue, highDrift, highTotal, lowDrift, lowTotal As Double
        Dim notes As String
        Dim stepSize, spread As Double
        Dim downFlag, upFlag, iteration, look As Integer
        Dim total, lastDrift As Double
        Dim stopProbs(numLooks) As Double
        Dim lowerExit() As Double
        Dim upperExit(numLooks) As Double
        ReDim lowerExit(numLooks)
        stepSize = 0.25
        upFlag = 0
        downFlag = 0
        lastDrift = 0.0#
        total = 0.0#
        iteration = 0
        ' The notes text is captured once, so each pass replaces the previous progress line
        ' instead of appending another.
        notes = panel.RichTextBox_Notes.Text
1:      iteration = iteration + 1
        ' The total shown is the one from the previous pass, which is 0 on the first pass.
        RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, notes & StringTable5.GetResourceId(1445835) & CStr(iteration) & StringTable5.GetResourceId(1445856) & CStr(CSng(total)) & StringTable5.GetResourceId(1445875) & CStr(CSng(drift)))
        ComputeSeries(numLooks, information, lowerBounds, upperBounds, drift, stopProbs, upperExit, lowerExit, seriesValue, total, panel)
        ' The exitTotal accumulated by ComputeSeries is discarded, and the total is rebuilt here
        ' so that look 1 is included.
        total = 0.0#
        For look = 1 To numLooks
            total = total + upperExit(look) + lowerExit(look)
        Next look
        If Math.Abs(total - target) <= tolerance Then Exit Sub
        ' lastDrift stays 0 until the target is bracketed, so a starting drift within tolerance/10
        ' of zero ends the search after one evaluation.
        If Math.Abs(drift - lastDrift) <= tolerance / 10 Then Exit Sub
        ' The total is treated as rising with drift, so a total above the target lowers drift and
        ' one below raises it.
        If total > (target + tolerance) Then
            highDrift = drift
            highTotal = total
            drift = drift - stepSize
            downFlag = 1
        Else
            lowDrift = drift
            lowTotal = total
            drift = drift + stepSize
            upFlag = 1
        End If
        ' Until both a high and a low total exist, no interpolation is possible and the step walk
        ' continues.
        If upFlag + downFlag <> 2 Then GoTo 3
        lastDrift = drift
        spread = highTotal - lowTotal
        If spread > 0 Then
            ' Example: low drift 1.0 with total 0.70, high drift 1.25 with total 0.85, and target
            ' 0.80 give drift 1.0 + 0.25 * 0.10/0.15 = 1.1667.
            drift = lowDrift + (highDrift - lowDrift) * (target - lowTotal) / spread
        Else
            drift = (highDrift + lowDrift) / 2
        End If
3:      If iteration <= maxIterations Then GoTo 1
    End Sub

    ''' <summary>
    ''' Finds the drift values at which the total crossing probability equals the lower and upper
    ''' tail levels of the confidence level, giving a confidence interval for the drift. The search
    ''' starts from fixed-sample guesses and uses the final upper bound.
    ''' </summary>
    Public Sub ComputeBounds(ByRef confidence As Double, ByRef numLooks As Integer, ByRef information() As Double, ByRef lowerBounds() As Double, ByRef upperBounds() As Double, ByRef tolerance As Double, ByRef drifts() As Double, ByRef maxIterations As Integer, ByRef panel As PASS_2010.PanelFrm)
        Dim side As Integer
        Dim level, zValue, upperProbability As Double
        ' Example: confidence 0.95 gives 0.975 and a z value of about 1.96, so the guesses are
        ' (b_K -/+ 1.96)/sqrt(I_K).
        upperProbability = 1.0# - (1.0# - confidence) / 2.0#
        zValue = SpecialFunctions2.NormalQuantileIterative(upperProbability)
        drifts(1) = (upperBounds(numLooks) - zValue) / Math.Sqrt(information(numLooks))
        drifts(2) = (upperBounds(numLooks) + zValue) / Math.Sqrt(information(numLooks))
        For side = 1 To 2
            ' side 1 targets (1 - confidence)/2 and side 2 targets confidence + (1 -
            ' confidence)/2, which are 0.025 and 0.975 for 0.95.
            level = (side - 1) * confidence + (1.0# - confidence) / 2.0#
            RefineRoot(numLooks, information, lowerBounds, upperBounds, level, drifts(side), maxIterations, tolerance, panel)
        Next side
    End Sub

    ''' <summary>
    ''' Uses the density left on the previous look's grid to integrate the probabilities that the
    ''' next normal increment, with standard deviation stdDev, lands inside, above or below the
    ''' current look's scaled bounds. stopProb receives the inside (continuation) probability;
    ''' ComputeSeries turns it into a stopping probability.
    ''' </summary>
    Public Sub InterpolateSegment(ByRef density() As Double, ByRef gridCounts() As Integer, ByRef lowerScaled() As Double, ByRef upperScaled() As Double, ByRef look As Integer, ByRef stepSize As Double, ByRef stdDev As Double, ByRef stopProb As Double, ByRef upperProb As Double, ByRef lowerProb As Double)
        Dim stopSum, lowerSum, upperSum As Double
        Dim gridPoint, width As Double
        Dim point As Integer
        Dim lowerTerms(), stopTerms(), upperTerms() As Double
        ReDim upperTerms(gridCounts(look - 1) + 1), lowerTerms(gridCounts(look - 1) + 1), stopTerms(gridCounts(look - 1) + 1)
        ' The grid spans the previous look's scaled bounds with gridCounts(look - 1) intervals and
        ' one more point than intervals.
        width = (upperScaled(look - 1) - lowerScaled(look - 1)) / gridCounts(look - 1)
        For point = 1 To gridCounts(look - 1) + 1
            gridPoint = lowerScaled(look - 1) + width * (point - 1)
            ' Each term weights the density at a grid point by the chance that the increment keeps
            ' the path between the current bounds.
            stopTerms(point) = (SpecialFunctions2.NormalCdf((upperScaled(look) - gridPoint) / stdDev) - SpecialFunctions2.NormalCdf((lowerScaled(look) - gridPoint) / stdDev)) * density(point)
            upperTerms(point) = (1.0# - SpecialFunctions2.NormalCdf((upperScaled(look) - gridPoint) / stdDev)) * density(point)
            lowerTerms(point) = SpecialFunctions2.NormalCdf((lowerScaled(look) - gridPoint) / stdDev) * density(point)
        Next point
        stopSum = 0.0#
        SumTrapezoid(stopTerms, gridCounts(look - 1), width, stopSum)
        SumTrapezoid(upperTerms, gridCounts(look - 1), width, upperSum)
        SumTrapezoid(lowerTerms, gridCounts(look - 1), width, lowerSum)
        stopProb = stopSum
        upperProb = upperSum
        lowerProb = lowerSum
    End Sub

    ''' <summary>
    ''' Returns the density at point after one more normal increment, as the trapezoid integral of
    ''' density(x) * phi((point - x)/stdDev)/stdDev over the previous grid.
    ''' </summary>
    Public Function IntegrateSegment(ByRef density() As Double, ByRef count As Integer, ByRef lower As Double, ByRef upper As Double, ByRef width As Double, ByRef point As Double, ByRef stdDev As Double) As Double
        Dim result, gridPoint As Double
        Dim terms() As Double
        Dim index As Integer
        ReDim terms(count + 1)
        For index = 1 To count + 1
            gridPoint = lower + width * (index - 1)
            terms(index) = density(index) * (NormalDensity((point - gridPoint) / stdDev) / stdDev)
        Next index
        SumTrapezoid(terms, count, width, result)
        IntegrateSegment = result
    End Function

    ''' <summary>
    ''' Sets the first-look density on a grid of gridCounts(1) + 1 points spanning [lower, upper],
    ''' as a normal density with mean 0 and standard deviation stdDev.
    ''' </summary>
    Public Sub FillGrid(ByRef lower As Double, ByRef upper As Double, ByRef stdDev As Double, ByRef density() As Double, ByRef gridCounts() As Integer)
        Dim width As Double
        Dim point As Integer
        width = (upper - lower) / gridCounts(1)
        ' With stdDev 0 the density is left untouched, since the division would not be finite.
        If stdDev = 0.0# Then Exit Sub
        For point = 1 To gridCounts(1) + 1
            density(point) = NormalDensity((lower + width * (point - 1)) / stdDev) / stdDev
        Next point
    End Sub

    ''' <summary>
    ''' Standard normal density exp(-z^2/2)/sqrt(2*pi).
    ''' </summary>
    Public Function NormalDensity(ByRef z As Double) As Double
        Dim result As Double
        result = Math.Exp(-0.5 * z * z) / Math.Sqrt(AppGlobals.PiValue * 2)
        NormalDensity = result
    End Function

    ''' <summary>
    ''' Computes, for a given drift, the stopping, upper-exit and lower-exit probabilities at each
    ''' look. Bounds on the z scale are moved to the drift-free score scale, and the density of
    ''' continuing paths is propagated numerically. exitTotal is added to, not reset, and receives
    ''' only looks 2 and later.
    ''' </summary>
    Public Sub ComputeSeries(ByRef numLooks As Integer, ByRef information() As Double, ByRef lowerBounds() As Double, ByRef upperBounds() As Double, ByRef drift As Double, ByRef stopProbs() As Double, ByRef upperExit() As Double, ByRef lowerExit() As Double, ByRef unusedValue As Double, ByRef exitTotal As Double, ByRef panel As PASS_2010.PanelFrm)
        Dim notes As String
        Dim gridStep As Double = 0.05
        Dim look As Integer
        Dim density() As Double
        Dim gridCounts() As Integer
        Dim rootInfo(), incrementSd() As Double
        Dim lowerScaled(numLooks), upperScaled(numLooks) As Double
        ReDim incrementSd(numLooks)
        ReDim rootInfo(numLooks)
        ReDim density(1)
        ReDim gridCounts(numLooks)
        ComputeRoots(numLooks, information, incrementSd, rootInfo)
        For look = 1 To numLooks
            ' Score scale: the bound times sqrt(I) minus drift * I, so the shifted process has
            ' mean 0 and the normal pieces need no drift term.
            upperScaled(look) = upperBounds(look) * rootInfo(look) - drift * information(look)
            lowerScaled(look) = lowerBounds(look) * rootInfo(look) - drift * information(look)
            ' Interval count about width/(0.05 * increment sd). Example: a scaled width of 4 with
            ' sd 1 gives Int(80) + 1 = 81 intervals and 82 points.
            gridCounts(look) = CInt(Int((upperScaled(look) - lowerScaled(look)) / (gridStep * incrementSd(look))) + 1)
            ' The density only grows, and Preserve keeps values already filled.
            If gridCounts(look) + 1 > UBound(density) Then ReDim Preserve density(gridCounts(look) + 1)
        Next look
        ' Look 1 is closed form: drift * I1/sqrt(I1) is drift * sqrt(I1), the mean shift of the z
        ' statistic.
        stopProbs(1) = 1.0# - (SpecialFunctions2.NormalCdf(upperBounds(1) - drift * information(1) / incrementSd(1)) - SpecialFunctions2.NormalCdf(lowerBounds(1) - drift * information(1) / incrementSd(1)))
        upperExit(1) = 1.0# - SpecialFunctions2.NormalCdf(upperBounds(1) - drift * information(1) / incrementSd(1))
        lowerExit(1) = SpecialFunctions2.NormalCdf(lowerBounds(1) - drift * information(1) / incrementSd(1))
        notes = panel.RichTextBox_Notes.Text
        For look = 2 To numLooks
            RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, notes & StringTable5.GetResourceId(1445894) & CStr(look))
            ' The grid is seeded once, at the first look that needs integration; later looks reuse
            ' the density FillCumulative leaves behind.
            If look = 2 Then FillGrid(lowerScaled(1), upperScaled(1), incrementSd(1), density, gridCounts)
            InterpolateSegment(density, gridCounts, lowerScaled, upperScaled, look, gridStep, incrementSd(look), stopProbs(look), upperExit(look), lowerExit(look))
            ' Converts the continuation probability from InterpolateSegment into the probability
            ' of stopping at this look.
            stopProbs(look) = 1.0# - stopProbs(look)
            ' The last look has no successor, so the density is not advanced past it.
            If look <> numLooks Then FillCumulative(lowerScaled, upperScaled, look, incrementSd(look), gridStep, density, gridCounts)
            exitTotal = exitTotal + (upperExit(look) + lowerExit(look))
        Next look
    End Sub

    ''' <summary>
    ''' Derives the upper and lower bounds for each look from the alpha increments under zero drift.
    ''' A bound is never allowed above maxBound; when it is capped, the alpha actually spent is
    ''' recomputed and the shortfall is carried into the next increment. Lower bounds are -10 for
    ''' one side and the negated upper bound for two sides.
    ''' </summary>
    Public Sub RunIterations(ByRef numLooks As Integer, ByRef alpha As Double, ByRef beta As Double, ByRef times() As Double, ByRef information() As Double, ByRef sides As Double, ByRef spendingType As Integer, ByRef maxBound As Double, ByRef cumAlpha() As Double, ByRef cumBeta() As Double, ByRef alphaIncrement() As Double, ByRef betaIncrement() As Double, ByRef lowerBounds() As Double, ByRef upperBounds() As Double, ByRef maxIterations As Integer, ByRef minAlpha As Double, ByRef minBeta As Double, ByRef panel As PASS_2010.PanelFrm)
        Dim notes As String
        Dim gridSize As Integer = 100 'Number of integration points
        Dim gridStep As Double = 0.05
        Dim boundLimit As Double
        Dim look As Integer
        Dim density(), rootInfo(), incrementSd(), lowerScaled(), upperScaled() As Double
        Dim gridCounts() As Integer
        ReDim incrementSd(numLooks)
        ReDim rootInfo(numLooks)
        ReDim density(gridSize)
        ReDim lowerScaled(numLooks)
        ReDim upperScaled(numLooks)
        ReDim gridCounts(numLooks)
        'Maximum  value  of  integration  (absolute  value)
        boundLimit = -10
        ' maxBound is passed by reference, so a non-positive value is replaced by 10 for the
        ' caller as well.
        If maxBound <= 0 Then maxBound = -boundLimit
        UpdateRates(spendingType, numLooks, alpha, beta, sides, times, cumAlpha, cumBeta, alphaIncrement, betaIncrement, minAlpha, minBeta)
        ComputeRoots(numLooks, information, incrementSd, rootInfo)
        'Solve  for  a(i)
        If alphaIncrement(1) < 0 Or alphaIncrement(1) > 1 Then
            alphaIncrement(1) = SpecialFunctions.Minimum(1, alphaIncrement(1))
            alphaIncrement(1) = SpecialFunctions.Maximum(0, alphaIncrement(1))
        End If
        ' A zero increment means no alpha is spent at look 1, so the bound is set to 10, or to
        ' maxBound if that is lower.
        If alphaIncrement(1) = 0 Then
            upperBounds(1) = -boundLimit
            If upperBounds(1) > maxBound Then
                upperBounds(1) = maxBound
                ' Alpha actually spent at the capped bound, two-tailed when sides is 2.
                alphaIncrement(1) = sides * (1.0# - SpecialFunctions2.NormalCdf(upperBounds(1)))
                cumAlpha(1) = alphaIncrement(1)
                ' The next increment absorbs the difference, so the cumulative spending target at
                ' look 2 is kept.
                If numLooks > 1 Then alphaIncrement(2) = cumAlpha(2) - cumAlpha(1)
            End If
            upperScaled(1) = upperBounds(1) * incrementSd(1)
            GoTo 4
        End If
        ' Spending all alpha at once puts the bound at 0.
        If alphaIncrement(1) = 1 Then
            upperBounds(1) = 0
            upperScaled(1) = upperBounds(1) * incrementSd(1)
            GoTo 4
        End If
        ' Example: increment 0.025 with sides 2 gives the quantile of 0.9875, about 2.24.
        upperBounds(1) = SpecialFunctions2.NormalQuantileIterative(1.0# - alphaIncrement(1) / sides)
        If upperBounds(1) > maxBound Then
            upperBounds(1) = maxBound
            alphaIncrement(1) = sides * (1.0# - SpecialFunctions2.NormalCdf(upperBounds(1)))
            cumAlpha(1) = alphaIncrement(1)
            If numLooks > 1 Then alphaIncrement(2) = cumAlpha(2) - cumAlpha(1)
        End If
        upperScaled(1) = upperBounds(1) * incrementSd(1)
4:      If sides = 1 Then
            lowerBounds(1) = boundLimit
            lowerScaled(1) = lowerBounds(1) * incrementSd(1)
        Else
            lowerBounds(1) = -upperBounds(1)
            lowerScaled(1) = -upperScaled(1)
        End If
        ' Same grid sizing as ComputeSeries. density must hold gridCounts + 1 points before
        ' FillGrid or FillCumulative writes them.
        gridCounts(1) = CInt(Int((upperScaled(1) - lowerScaled(1)) / (gridStep * incrementSd(1))) + 1)
        If gridSize < gridCounts(1) + 1 Then
            gridSize = gridCounts(1) + 1
            ReDim Preserve density(gridSize)
        End If
        notes = panel.RichTextBox_Notes.Text
        For look = 2 To numLooks
            RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, notes & StringTable5.GetResourceId(1445927) & CStr(look))
            If look = 2 Then FillGrid(lowerScaled(1), upperScaled(1), incrementSd(1), density, gridCounts)
            If alphaIncrement(look) < 0 Or alphaIncrement(look) > 1 Then
                alphaIncrement(look) = SpecialFunctions.Minimum(1, alphaIncrement(look))
                alphaIncrement(look) = SpecialFunctions.Maximum(0, alphaIncrement(look))
            End If
            ' Increments below minAlpha are handled like zero spending at look 1.
            If alphaIncrement(look) < minAlpha Then
                upperBounds(look) = -boundLimit
                If upperBounds(look) > maxBound Then
                    upperBounds(look) = maxBound
                    ' EvaluateIntegral gives the one-tail crossing probability at the capped
                    ' bound, scaled by sides.
                    alphaIncrement(look) = sides * EvaluateIntegral(upperBounds(look) * rootInfo(look), density, gridCounts(look - 1), lowerScaled(look - 1), upperScaled(look - 1), gridStep, incrementSd(look), maxIterations)
                    cumAlpha(look) = alphaIncrement(look) + cumAlpha(look - 1)
                    If numLooks > look Then alphaIncrement(look + 1) = cumAlpha(look + 1) - cumAlpha(look)
                End If
                upperScaled(look) = upperBounds(look) * rootInfo(look)
                GoTo 6
            End If
            If alphaIncrement(look) = 1 Then
                upperBounds(look) = 0
                upperScaled(look) = upperBounds(look) * incrementSd(look)
                GoTo 6
            End If
            ' SearchValue writes the scaled bound whose upper-tail crossing probability equals
            ' alpha per side, and the division below returns it to the z scale.
            SearchValue(density, gridCounts, look, gridStep, alphaIncrement(look) / sides, incrementSd(look), lowerScaled, upperScaled, maxIterations)
            upperBounds(look) = upperScaled(look) / rootInfo(look)
            If upperBounds(look) > maxBound Then
                upperBounds(look) = maxBound
                alphaIncrement(look) = sides * EvaluateIntegral(upperBounds(look) * rootInfo(look), density, gridCounts(look - 1), lowerScaled(look - 1), upperScaled(look - 1), gridStep, incrementSd(look), maxIterations)
                cumAlpha(look) = alphaIncrement(look) + cumAlpha(look - 1)
                If numLooks > look Then alphaIncrement(look + 1) = cumAlpha(look + 1) - cumAlpha(look)
            End If
            upperScaled(look) = upperBounds(look) * rootInfo(look)
6:          If sides = 1 Then
                lowerScaled(look) = boundLimit * rootInfo(look)
                lowerBounds(look) = boundLimit
            Else
                lowerScaled(look) = -upperScaled(look)
                lowerBounds(look) = -upperBounds(look)
            End If
            gridCounts(look) = CInt(Int((upperScaled(look) - lowerScaled(look)) / (gridStep * incrementSd(look))) + 1)
            If gridSize < gridCounts(look) + 1 Then
                gridSize = gridCounts(look) + 1
                ReDim Preserve density(gridSize)
            End If
            ' Advances the density to this look's grid only after this look's bounds are fixed,
            ' because the next look's search reads it.
            If look <> numLooks Then FillCumulative(lowerScaled, upperScaled, look, incrementSd(look), gridStep, density, gridCounts)
        Next look
    End Sub

    ''' <summary>
    ''' Replaces density with the density of continuing paths evaluated on this look's grid,
    ''' integrating over the previous look's grid with IntegrateSegment.
    ''' </summary>
    Public Sub FillCumulative(ByRef lowerScaled() As Double, ByRef upperScaled() As Double, ByRef look As Integer, ByRef stdDev As Double, ByRef gridStep As Double, ByRef density() As Double, ByRef gridCounts() As Integer)
        Dim point, width, previousWidth As Double
        Dim index As Integer
        ' Results are buffered because every IntegrateSegment call reads the whole previous
        ' density; writing in place would mix old and new values.
        Dim values(gridCounts(look) + 1) As Object
        width = (upperScaled(look) - lowerScaled(look)) / gridCounts(look)
        previousWidth = (upperScaled(look - 1) - lowerScaled(look - 1)) / gridCounts(look - 1)
        For index = 1 To gridCounts(look) + 1
            point = lowerScaled(look) + width * (index - 1)
            values(index) = IntegrateSegment(density, gridCounts(look - 1), lowerScaled(look - 1), upperScaled(look - 1), previousWidth, point, stdDev)
        Next index
        For index = 1 To gridCounts(look) + 1
            density(index) = CDbl(values(index))
        Next index
    End Sub

    ''' <summary>
    ''' Returns the probability that a path still inside at the previous look exceeds point at this
    ''' look: the trapezoid integral of density(x) * (1 - Phi((point - x)/stdDev)) over the previous
    ''' grid.
    ''' </summary>
    Public Function EvaluateIntegral(ByRef point As Double, ByRef density() As Double, ByRef count As Integer, ByRef lower As Double, ByRef upper As Double, ByRef gridStep As Double, ByRef stdDev As Double, ByRef maxIterations As Integer) As Double
        Dim result As Double
        Dim terms(count + 1) As Double
        Dim integral, width, gridPoint As Double
        Dim index As Integer
        width = (upper - lower) / count
        For index = 1 To count + 1
            gridPoint = lower + width * (index - 1)
            terms(index) = density(index) * (1 - SpecialFunctions2.NormalCdf((point - gridPoint) / stdDev))
        Next index
        SumTrapezoid(terms, count, width, integral)
        result = integral
        EvaluateIntegral = result
    End Function

    ''' <summary>
    ''' rootInfo(k) is sqrt(I_k), and incrementSd(k) is the standard deviation of the increment
    ''' since the previous look, sqrt(I_k - I_{k-1}).
    ''' </summary>
    Public Sub ComputeRoots(ByRef numLooks As Integer, ByRef information() As Double, ByRef incrementSd() As Double, ByRef rootInfo() As Double)
        Dim look As Integer
        incrementSd(1) = Math.Sqrt(information(1))
        rootInfo(1) = incrementSd(1)
        For look = 1 To numLooks
            If look = 1 Then
                incrementSd(look) = Math.Sqrt(information(look))
            Else
                ' Information must not decrease: equal values give sd 0, and a decrease makes
                ' Math.Sqrt return NaN.
                incrementSd(look) = Math.Sqrt(information(look) - information(look - 1))
            End If
            rootInfo(look) = Math.Sqrt(information(look))
        Next look
    End Sub

    ''' <summary>
    ''' Walks a trial scaled bound, starting at the previous look's upper scaled bound, until
    ''' EvaluateIntegral is within 1e-7 of target, then stores it in upperScaled(look). The crossing
    ''' probability falls as point rises. Each time the walk passes the target it reverses, and the
    ''' step shrinks tenfold (1, 0.1, 0.01, ...).
    ''' </summary>
    Public Sub SearchValue(ByRef density() As Double, ByRef gridCounts() As Integer, ByRef look As Integer, ByRef gridStep As Double, ByRef target As Double, ByRef stdDev As Double, ByRef lowerScaled() As Double, ByRef upperScaled() As Double, ByRef maxIterations As Integer)
        Dim stepSize As Double
        Dim tolerance As Double = 0.0000001
        Dim attempt As Integer
        Dim currentValue, point As Double
        ' Divided by 10 before first use, so the first steps are 1.
        stepSize = 10
        point = upperScaled(look - 1)
        currentValue = EvaluateIntegral(point, density, gridCounts(look - 1), lowerScaled(look - 1), upperScaled(look - 1), gridStep, stdDev, maxIterations)
1:      If Math.Abs(currentValue - target) <= tolerance Then
            upperScaled(look) = point
            Exit Sub
        End If
        If currentValue > (target + tolerance) Then
            stepSize = stepSize / 10
            ' If 50 steps in one direction never reach the target, the routine returns and
            ' upperScaled(look) keeps its earlier value.
            For attempt = 1 To 50
                point = point + stepSize
                currentValue = EvaluateIntegral(point, density, gridCounts(look - 1), lowerScaled(look - 1), upperScaled(look - 1), gridStep, stdDev, maxIterations)
                If currentValue <= (target + tolerance) Then GoTo 1
            Next attempt
        ElseIf currentValue < (target - tolerance) Then
            stepSize = stepSize / 10
            For attempt = 1 To 50
                point = point - stepSize
                currentValue = EvaluateIntegral(point, density, gridCounts(look - 1), lowerScaled(look - 1), upperScaled(look - 1), gridStep, stdDev, maxIterations)
                If currentValue >= (target - tolerance) Then GoTo 1
            Next attempt
        End If
    End Sub

    ''' <summary>
    ''' Trapezoid rule over count intervals: width/2 * (v1 + 2 * interior values + v_{count+1}).
    ''' Example: values 1, 2, 3 with count 2 and width 0.5 give 0.25 * 8 = 2.0.
    ''' </summary>
    Public Sub SumTrapezoid(ByRef values() As Double, ByRef count As Integer, ByRef width As Double, ByRef result As Double)
        Dim index As Integer
        Dim total As Double
        total = values(1) + values(count + 1)
        For index = 2 To count
            total = total + values(index) + values(index)
        Next index
        result = width / 2 * total
    End Sub
End Module
End Namespace
