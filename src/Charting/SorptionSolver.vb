' Computes whichever design value is missing when mean1 is compared with mean2: power, critical
' event counts, total time, sample size, mean2 or mean1. mean1 drives every alpha calculation and
' mean2 every power or beta calculation, and the solveFor, sides and testType selectors choose the
' branch. All inputs and results move through ByRef parameters, so each Sub overwrites the
' caller's variables instead of returning a value. The distribution work goes to
' SpecialFunctions2, TailProbability, RankTests and ExactOddsMath, and the Brent searches receive
' the state packed into a 1-based values array whose slots are copied back afterwards. A failed
' search writes AppGlobals.MinDoubleLimit into the affected outputs, and every Sub except
' OptimizeStateVector ends by capping actualAlpha at 1 unless it returned early.
Namespace Charting
Module SorptionSolver

    ''' <summary>
    ''' Takes a complete design and produces power and the achieved alpha. For solveFor 0 or 1 it
    ''' also fills totalTime or sampleSize from the given lowerCrit. For other solveFor values it
    ''' first derives the critical values (lowerCrit, upperCrit or the bounds) from alpha under
    ''' mean1 and then evaluates them under mean2.
    ''' </summary>
    Public Sub UpdateSurfaceFlux(ByRef mean1 As Double, ByRef mean2 As Double, ByRef totalTime As Double, ByRef alpha As Double, ByRef actualAlpha As Double, ByRef power As Double, ByRef sampleSize As Double, ByRef lowerCrit As Double, ByRef upperCrit As Double, ByRef lowerBound As Double, ByRef upperBound As Double, ByRef sides As Integer, ByRef testType As Integer, ByRef solveFor As Integer, ByRef meanSelector As Integer, ByRef frm As PASS_2010.PanelFrm)
        Dim alphaLower, alphaUpper, powerLower, powerUpper As Double
        Dim k As Double
        Dim lambda1, lambda2 As Double
        Dim eventProb1, eventProb2 As Double
        Dim harmonicSum As Double
        Dim mean As Double
        ' meanSelector picks the mean that scales the time and sample-size formulas below, and any
        ' nonzero value selects mean2.
        If meanSelector = 0 Then
            mean = mean1
        Else
            mean = mean2
        End If
        Dim quantile As Double

        Select Case solveFor
            Case 0, 1
                Select Case sides
                    Case 1
                        ' For sides 1 the critical point is the ScaledGammaQuantile at 1 - alpha
                        ' for lowerCrit and mean1, and power is ScaledGammaCdf of that point under
                        ' mean2. A sides value other than 1 or 2 leaves power as the caller passed
                        ' it.
                        quantile = CDbl(SpecialFunctions2.ScaledGammaQuantile(1.0 - alpha, lowerCrit, mean1))
                        power = SpecialFunctions2.ScaledGammaCdf(quantile, lowerCrit, mean2)
                    Case 2
                        ' sides 2 mirrors the sides 1 case: it takes the quantile at alpha under
                        ' mean1 and the complement of the cdf under mean2.
                        quantile = CDbl(SpecialFunctions2.ScaledGammaQuantile(alpha, lowerCrit, mean1))
                        power = 1.0 - SpecialFunctions2.ScaledGammaCdf(quantile, lowerCrit, mean2)
                End Select
                ' This path computes no achieved alpha, so actualAlpha simply reports the
                ' requested alpha.
                actualAlpha = alpha
                If testType = 0 Then
                    If solveFor = 0 Then
                        ' totalTime is mean times the sum of 1/(sampleSize - k + 1) for k = 1 to
                        ' lowerCrit, which for exponential lifetimes is the expected time of the
                        ' lowerCrit-th failure among sampleSize items. Example: sampleSize 5 and
                        ' lowerCrit 2 give 1/5 + 1/4 = 0.45, so mean 100 gives totalTime 45. A
                        ' lowerCrit below 1 runs no iterations and gives 0. A lowerCrit above
                        ' sampleSize reaches a zero divisor at k = sampleSize + 1.
                        harmonicSum = 0.0
                        For k = 1.0 To lowerCrit
                            harmonicSum += 1.0 / (sampleSize - k + 1.0)
                        Next
                        totalTime = mean * harmonicSum
                    Else
                        ' sampleSize is recovered from totalTime in closed form with k =
                        ' exp(totalTime / mean): |(k(0.5 - lowerCrit) - 0.5) / (1 - k)|. Example:
                        ' totalTime/mean = ln 2 gives k = 2, and with lowerCrit 3 the result is
                        ' |(2 × -2.5 - 0.5) / -1| = 5.5.
                        k = totalTime / mean
                        ' The exponential is taken only for ratios below 200. For larger ratios
                        ' the formula tends to lowerCrit - 0.5, and the code uses lowerCrit
                        ' itself. A ratio of 0 would make k = 1 and the divisor zero.
                        If k < 200.0 Then
                            k = Math.Exp(k)
                            sampleSize = Math.Abs((k * (0.5 - lowerCrit) - 0.5) / (1.0 - k))
                        Else
                            sampleSize = lowerCrit
                        End If
                    End If
                Else
                    If solveFor = 0 Then
                        ' Other test types use the linear relation totalTime × sampleSize = mean ×
                        ' lowerCrit. Example: mean 100, lowerCrit 10 and sampleSize 20 give
                        ' totalTime 50. The solveFor 1 branch solves the same relation for
                        ' sampleSize.
                        totalTime = mean * lowerCrit / sampleSize
                    Else
                        sampleSize = mean * lowerCrit / totalTime
                    End If
                End If

            ' For solveFor 2 and above, the critical values come from alpha and the current
            ' sampleSize and totalTime. With testType 0, solveFor 2 uses SolveForThreshold and
            ' every other solveFor value uses the eventProb branch. Every other test type uses the
            ' lambda branch.
            Case Else
                If testType = 0 Then
                    If solveFor = 2 Then
                        actualAlpha = alpha
                        Select Case sides
                            Case 1
                                ' SolveForThreshold is called with 1 - alpha under mean1, and
                                ' SelectDistributionMethod then evaluates that threshold under
                                ' mean2. A threshold of zero or less counts as a failure, and
                                ' power receives the marker instead.
                                lowerBound = SpecialFunctions2.SolveForThreshold(1, 1.0 - alpha, sampleSize, mean1, totalTime, frm)
                                If lowerBound > 0.0 Then
                                    power = SpecialFunctions2.SelectDistributionMethod(1, lowerBound, sampleSize, mean2, totalTime)
                                Else
                                    power = AppGlobals.MinDoubleLimit
                                End If
                            Case 2
                                lowerBound = SpecialFunctions2.SolveForThreshold(1, alpha, sampleSize, mean1, totalTime, frm)
                                If lowerBound > 0.0 Then
                                    power = 1.0 - SpecialFunctions2.SelectDistributionMethod(1, lowerBound, sampleSize, mean2, totalTime)
                                Else
                                    power = AppGlobals.MinDoubleLimit
                                End If
                            Case Else
                                ' The two-sided thresholds come at alpha/2 and 1 - alpha/2 under
                                ' mean1; alpha 0.05, for example, gives 0.025 and 0.975. The upper
                                ' threshold is computed only after the lower one comes out
                                ' positive. Power is the upper SelectDistributionMethod value
                                ' minus the lower one, and a failure of either threshold yields
                                ' the marker.
                                lowerBound = SpecialFunctions2.SolveForThreshold(1, alpha / 2.0, sampleSize, mean1, totalTime, frm)
                                If lowerBound > 0.0 Then
                                    powerLower = SpecialFunctions2.SelectDistributionMethod(1, lowerBound, sampleSize, mean2, totalTime)
                                    upperBound = SpecialFunctions2.SolveForThreshold(1, 1.0 - alpha / 2.0, sampleSize, mean1, totalTime, frm)
                                    If upperBound > 0.0 Then
                                        powerUpper = SpecialFunctions2.SelectDistributionMethod(1, upperBound, sampleSize, mean2, totalTime)
                                        power = powerUpper - powerLower
                                    Else
                                        power = AppGlobals.MinDoubleLimit
                                    End If
                                Else
                                    power = AppGlobals.MinDoubleLimit
                                End If
                        End Select
                    Else
                        ' Each mean gets its per-item event probability within totalTime, 1 -
                        ' exp(-totalTime/mean), which is the exponential distribution function.
                        ' Example: totalTime 100 gives 1 - e^-1 ≈ 0.632 for mean1 100 and 1 -
                        ' e^-0.5 ≈ 0.393 for mean2 200.
                        eventProb1 = 1.0 - Math.Exp(-totalTime / mean1)
                        eventProb2 = 1.0 - Math.Exp(-totalTime / mean2)
                        Select Case sides
                            Case 1
                                ' lowerCrit is one below the SeriesTailProbability value for
                                ' alpha, floored at 0 so RegularizedBeta never receives a negative
                                ' count. actualAlpha and power then come from the same
                                ' RegularizedBeta call, evaluated at eventProb1 and at eventProb2.
                                lowerCrit = TailProbability.SeriesTailProbability(0, alpha, sampleSize, eventProb1) - 1.0
                                If lowerCrit < 0.0 Then
                                    lowerCrit = 0.0
                                End If
                                actualAlpha = TailProbability.RegularizedBeta(0, lowerCrit, sampleSize, eventProb1)
                                power = 1.0 - TailProbability.RegularizedBeta(0, lowerCrit, sampleSize, eventProb2)
                            Case 2
                                ' sides 2 adds one to the value for 1 - alpha, caps the result at
                                ' sampleSize, and evaluates at lowerCrit - 1.
                                lowerCrit = TailProbability.SeriesTailProbability(0, 1.0 - alpha, sampleSize, eventProb1) + 1.0
                                If lowerCrit > sampleSize Then
                                    lowerCrit = sampleSize
                                End If
                                ' With lowerCrit below 1 there is no count to evaluate. The
                                ' results are then fixed at actualAlpha 1 and power 0 rather than
                                ' passing a negative count to RegularizedBeta.
                                If lowerCrit - 1.0 >= 0.0 Then
                                    actualAlpha = 1.0 - TailProbability.RegularizedBeta(0, lowerCrit - 1.0, sampleSize, eventProb1)
                                    power = TailProbability.RegularizedBeta(0, lowerCrit - 1.0, sampleSize, eventProb2)
                                Else
                                    actualAlpha = 1.0
                                    power = 0.0
                                End If
                            Case Else
                                ' The two-sided lower count is the alpha/2 value less one, floored
                                ' at 0. The upper count is the 1 - alpha/2 value plus one, capped
                                ' at sampleSize. These are the same adjustments the one-sided
                                ' cases make.
                                lowerCrit = TailProbability.SeriesTailProbability(0, alpha / 2.0, sampleSize, eventProb1) - 1.0
                                If lowerCrit < 0.0 Then
                                    lowerCrit = 0.0
                                End If
                                upperCrit = TailProbability.SeriesTailProbability(0, 1.0 - alpha / 2.0, sampleSize, eventProb1) + 1.0
                                If upperCrit > sampleSize Then
                                    upperCrit = sampleSize
                                End If
                                alphaLower = TailProbability.RegularizedBeta(0, lowerCrit, sampleSize, eventProb1)
                                alphaUpper = 1.0 - TailProbability.RegularizedBeta(0, upperCrit - 1.0, sampleSize, eventProb1)
                                ' The achieved alpha is the sum of two pieces, so nothing here
                                ' bounds it by 1. The cap at the end of the Sub limits it.
                                actualAlpha = alphaLower + alphaUpper
                                powerLower = TailProbability.RegularizedBeta(0, lowerCrit, sampleSize, eventProb2)
                                powerUpper = 1.0 - TailProbability.RegularizedBeta(0, upperCrit - 1.0, sampleSize, eventProb2)
                                ' Power in this branch is one minus the sum of the two mean2
                                ' pieces.
                                power = 1.0 - (powerUpper + powerLower)
                        End Select
                    End If
                Else
                    ' Other test types use lambda = sampleSize × totalTime / mean. Example:
                    ' sampleSize 10, totalTime 50, mean1 100 and mean2 50 give lambda1 5 and
                    ' lambda2 10.
                    lambda1 = sampleSize * totalTime / mean1
                    lambda2 = sampleSize * totalTime / mean2
                    Select Case sides
                        Case 1
                            ' PoissonQuantile and PoissonCdf take a leading flag, which the
                            ' one-sided cases set to 0 or 1 according to sides. actualAlpha is the
                            ' cdf under lambda1 and power is the complement under lambda2, both at
                            ' the same count.
                            lowerCrit = SpecialFunctions2.PoissonQuantile(0, alpha, lambda1)
                            actualAlpha = SpecialFunctions2.PoissonCdf(0, lowerCrit, lambda1)
                            power = 1.0 - SpecialFunctions2.PoissonCdf(0, lowerCrit, lambda2)
                        Case 2
                            lowerCrit = SpecialFunctions2.PoissonQuantile(1, alpha, lambda1)
                            actualAlpha = SpecialFunctions2.PoissonCdf(1, lowerCrit, lambda1)
                            power = 1.0 - SpecialFunctions2.PoissonCdf(1, lowerCrit, lambda2)
                        Case Else
                            ' In the two-sided case, flag 0 at alpha/2 gives lowerCrit and flag 1
                            ' at alpha/2 gives upperCrit. actualAlpha adds the two lambda1 values.
                            lowerCrit = SpecialFunctions2.PoissonQuantile(0, alpha / 2.0, lambda1)
                            alphaLower = SpecialFunctions2.PoissonCdf(0, lowerCrit, lambda1)
                            powerLower = SpecialFunctions2.PoissonCdf(0, lowerCrit, lambda2)
                            upperCrit = SpecialFunctions2.PoissonQuantile(1, alpha / 2.0, lambda1)
                            alphaUpper = SpecialFunctions2.PoissonCdf(1, upperCrit, lambda1)
                            powerUpper = 1.0 - SpecialFunctions2.PoissonCdf(1, upperCrit, lambda2)
                            actualAlpha = alphaLower + alphaUpper
                            ' Here power is powerUpper - powerLower, whereas the eventProb branch
                            ' subtracts a sum from one.
                            power = powerUpper - powerLower
                    End Select
                End If
        End Select

        ' A sum of two tail pieces can push actualAlpha above 1, so it is capped here. Nothing
        ' bounds it from below.
        If actualAlpha > 1.0 Then
            actualAlpha = 1.0
        End If
    End Sub

    ''' <summary>
    ''' Searches for the smallest design value that reaches the target beta. For solveFor 0 or 1
    ''' that value is an event count, from which totalTime or sampleSize follows as in
    ''' UpdateSurfaceFlux. Otherwise it is a sampleSize, searched from 2 (from lowerCrit in the
    ''' eventProb branch) up to AppGlobals.OffsetY. Candidates are tried in increasing order and the
    ''' first that qualifies is kept, so the result is the minimum in the searched range. When no
    ''' candidate qualifies, the searched output holds AppGlobals.MinDoubleLimit.
    ''' </summary>
    Public Sub IterateConcentrationProfile(ByRef direction As Integer, ByRef iterations As Integer, ByRef mean1 As Double, ByRef mean2 As Double, ByRef totalTime As Double, ByRef alpha As Double, ByRef actualAlpha As Double, ByRef beta As Double, ByRef actualBeta As Double, ByRef sampleSize As Double, ByRef lowerCrit As Double, ByRef upperCrit As Double, ByRef lowerBound As Double, ByRef upperBound As Double, ByRef sides As Integer, ByRef testType As Integer, ByRef solveFor As Integer, ByRef meanSelector As Integer, ByRef frm As PASS_2010.PanelFrm)
        Dim progress As Integer
        Dim logTerm1, logTerm2 As Double
        Dim previousCount As Double
        Dim powerLower, powerUpper As Double
        Dim k As Double
        Dim logLambda1, logLambda2, logCount As Double
        Dim lambda1, lambda2 As Double
        Dim candidate As Double
        Dim eventProb1, eventProb2 As Double
        Dim events As Double
        Dim harmonicSum As Double
        Dim cumulative1, cumulative2 As Double
        Dim mean As Double
        If meanSelector = 0 Then
            mean = mean1
        Else
            mean = mean2
        End If
        Dim quantile As Double

        Select Case solveFor
            Case 0, 1
                Select Case sides
                    Case 1
                        ' lowerCrit is preset to the marker so that a loop which never accepts a
                        ' count can be detected afterwards. Counts run from 1 up to sampleSize and
                        ' the first whose beta under mean2 falls below the target is kept. Only
                        ' beta is tested; actualAlpha is computed from mean1 for the accepted
                        ' count alone. Example: with beta 0.2, counts giving actualBeta 0.4 and
                        ' then 0.15 make lowerCrit 2.
                        lowerCrit = AppGlobals.MinDoubleLimit
                        For events = 1.0 To sampleSize
                            quantile = CDbl(SpecialFunctions2.ScaledGammaQuantile(1.0 - alpha, events, mean1))
                            actualBeta = SpecialFunctions2.ScaledGammaCdf(quantile, events, mean2)
                            If actualBeta < beta Then
                                lowerCrit = events
                                actualAlpha = 1.0 - SpecialFunctions2.ScaledGammaCdf(quantile, events, mean1)
                                Exit For
                            End If
                        Next
                    Case 2
                        lowerCrit = AppGlobals.MinDoubleLimit
                        For events = 1.0 To sampleSize
                            quantile = CDbl(SpecialFunctions2.ScaledGammaQuantile(alpha, events, mean1))
                            actualBeta = 1.0 - SpecialFunctions2.ScaledGammaCdf(quantile, events, mean2)
                            If actualBeta < beta Then
                                lowerCrit = events
                                actualAlpha = SpecialFunctions2.ScaledGammaCdf(quantile, events, mean1)
                                Exit For
                            End If
                        Next
                End Select
                ' When no count up to sampleSize meets beta, the three outputs carry the marker.
                ' The Sub then returns before totalTime or sampleSize are touched, which also
                ' skips the final actualAlpha cap.
                If lowerCrit = AppGlobals.MinDoubleLimit Then
                    actualAlpha = AppGlobals.MinDoubleLimit
                    actualBeta = AppGlobals.MinDoubleLimit
                    Exit Sub
                End If
                ' mean is recomputed from mean1 and mean2, which this method has not changed, so
                ' it equals the value chosen at the top.
                If meanSelector = 0 Then
                    mean = mean1
                Else
                    mean = mean2
                End If
                If testType = 0 Then
                    If solveFor = 0 Then
                        harmonicSum = 0.0
                        For k = 1.0 To lowerCrit
                            harmonicSum += 1.0 / (sampleSize - k + 1.0)
                        Next
                        totalTime = mean * harmonicSum
                    Else
                        ' sampleSize set the upper limit of the count search, and here it is
                        ' overwritten from the count that was found. The same 200 guard on the
                        ' exponent applies as in UpdateSurfaceFlux.
                        k = totalTime / mean
                        If k < 200.0 Then
                            k = Math.Exp(k)
                            sampleSize = Math.Abs((k * (0.5 - lowerCrit) - 0.5) / (1.0 - k))
                        Else
                            sampleSize = lowerCrit
                        End If
                    End If
                Else
                    If solveFor = 0 Then
                        totalTime = mean * lowerCrit / sampleSize
                    Else
                        sampleSize = mean * lowerCrit / totalTime
                    End If
                End If

            Case Else
                If testType = 0 Then
                    If solveFor = 2 Then
                        ' For testType 0 and solveFor 2, each candidate sampleSize gets thresholds
                        ' from SolveForThreshold and actualBeta from SelectDistributionMethod.
                        ' actualAlpha is set to alpha for every candidate, so only beta decides
                        ' acceptance. Candidates start at 2.
                        sampleSize = AppGlobals.MinDoubleLimit
                        progress = 0
                        For candidate = 2.0 To AppGlobals.OffsetY
                            progress += 1
                            ' progress counts candidates. Every tenth candidate writes a resource
                            ' text followed by that candidate into frm.RichTextBox_Notes and calls
                            ' AppHelpers.ShowErrorInReport. Because counting starts at candidate
                            ' 2, the updates show candidates 11, 21, 31 and so on.
                            If progress = 10 Then
                                RichTextFormatter.SetFormattedText(frm.RichTextBox_Notes, StringTable5.GetResourceId(1284420) & CStr(candidate))
                                AppHelpers.ShowErrorInReport()
                                progress = 0
                            End If
                            actualAlpha = alpha
                            Select Case sides
                                Case 1
                                    lowerBound = SpecialFunctions2.SolveForThreshold(1, 1.0 - alpha, candidate, mean1, totalTime, frm)
                                    If lowerBound > 0.0 Then
                                        actualBeta = SpecialFunctions2.SelectDistributionMethod(1, lowerBound, candidate, mean2, totalTime)
                                    Else
                                        ' A failed threshold sets actualBeta to 1, which fails the
                                        ' actualBeta < beta test for any beta up to 1, so the
                                        ' search moves on to the next candidate.
                                        actualBeta = 1.0
                                    End If
                                Case 2
                                    lowerBound = SpecialFunctions2.SolveForThreshold(1, alpha, candidate, mean1, totalTime, frm)
                                    If lowerBound > 0.0 Then
                                        actualBeta = 1.0 - SpecialFunctions2.SelectDistributionMethod(1, lowerBound, candidate, mean2, totalTime)
                                    Else
                                        actualBeta = 1.0
                                    End If
                                Case Else
                                    lowerBound = SpecialFunctions2.SolveForThreshold(1, alpha / 2.0, candidate, mean1, totalTime, frm)
                                    If lowerBound > 0.0 Then
                                        powerLower = SpecialFunctions2.SelectDistributionMethod(1, lowerBound, candidate, mean2, totalTime)
                                        upperBound = SpecialFunctions2.SolveForThreshold(1, 1.0 - alpha / 2.0, candidate, mean1, totalTime, frm)
                                        If upperBound > 0.0 Then
                                            powerUpper = SpecialFunctions2.SelectDistributionMethod(1, upperBound, candidate, mean2, totalTime)
                                            actualBeta = powerUpper - powerLower
                                        Else
                                            actualBeta = 1.0
                                        End If
                                    Else
                                        actualBeta = 1.0
                                    End If
                            End Select
                            If actualBeta < beta Then
                                sampleSize = candidate
                                Exit For
                            End If
                        Next
                        ' Only sampleSize shows whether the search failed. actualAlpha and
                        ' actualBeta are then marked as well, so the last candidate's values are
                        ' not reported.
                        If sampleSize = AppGlobals.MinDoubleLimit Then
                            actualAlpha = AppGlobals.MinDoubleLimit
                            actualBeta = AppGlobals.MinDoubleLimit
                        End If
                    Else
                        ' In the eventProb branch lowerCrit stays fixed as the count and
                        ' sampleSize is searched from lowerCrit upward, so candidates below the
                        ' count are never tried. A candidate must pass alpha first, and its beta
                        ' is computed only if it does. Only sides 1 and 2 are handled, and any
                        ' other sides value leaves sampleSize unchanged.
                        eventProb1 = 1.0 - Math.Exp(-totalTime / mean1)
                        eventProb2 = 1.0 - Math.Exp(-totalTime / mean2)
                        Select Case sides
                            Case 1
                                sampleSize = AppGlobals.MinDoubleLimit
                                For candidate = lowerCrit To AppGlobals.OffsetY
                                    actualAlpha = TailProbability.RegularizedBeta(0, lowerCrit, candidate, eventProb1)
                                    If actualAlpha < alpha Then
                                        actualBeta = 1.0 - TailProbability.RegularizedBeta(0, lowerCrit, candidate, eventProb2)
                                        If actualBeta < beta Then
                                            sampleSize = candidate
                                            Exit For
                                        End If
                                    End If
                                Next
                            Case 2
                                sampleSize = AppGlobals.MinDoubleLimit
                                ' sides 2 evaluates both alpha (as a complement) and beta at
                                ' lowerCrit - 1.
                                For candidate = lowerCrit To AppGlobals.OffsetY
                                    actualAlpha = 1.0 - TailProbability.RegularizedBeta(0, lowerCrit - 1.0, candidate, eventProb1)
                                    If actualAlpha < alpha Then
                                        actualBeta = TailProbability.RegularizedBeta(0, lowerCrit - 1.0, candidate, eventProb2)
                                        If actualBeta < beta Then
                                            sampleSize = candidate
                                            Exit For
                                        End If
                                    End If
                                Next
                        End Select
                    End If
                Else
                    ' For other test types, sides 1 and 2 build the lambda cdfs term by term
                    ' instead of calling PoissonCdf. Each candidate can therefore stop at the
                    ' first count that settles whether it is accepted.
                    Select Case sides
                        Case 1
                            sampleSize = AppGlobals.MinDoubleLimit
                            progress = 0
                            ' In this branch progress updates come every 50 candidates, at
                            ' candidates 51, 101 and so on.
                            For candidate = 2.0 To AppGlobals.OffsetY
                                progress += 1
                                If progress = 50 Then
                                    RichTextFormatter.SetFormattedText(frm.RichTextBox_Notes, StringTable5.GetResourceId(1284420) & CStr(candidate))
                                    AppHelpers.ShowErrorInReport()
                                    progress = 0
                                End If
                                ' lambda grows linearly with the candidate sampleSize. Its
                                ' logarithm is taken once per candidate and reused for every term.
                                lambda1 = candidate * totalTime / mean1
                                lambda2 = candidate * totalTime / mean2
                                logLambda1 = Math.Log(lambda1)
                                logLambda2 = Math.Log(lambda2)
                                ' cumulative1 and cumulative2 start again at zero for each
                                ' candidate because lambda changes with it.
                                cumulative1 = 0.0
                                cumulative2 = 0.0
                                ' The ByRef lowerCrit serves as the loop counter. The caller
                                ' therefore receives the count at which the inner loop stopped, or
                                ' candidate + 1 if the loop ran to its end.
                                For lowerCrit = 0.0 To candidate
                                    ' Each term is kept in log form. It starts at -lambda for
                                    ' count 0 and adds log lambda - log count at each step, so
                                    ' exp(logTerm) equals e^-lambda lambda^count / count!.
                                    ' Example: lambda 2 gives terms 0.135 and 0.271, a cumulative
                                    ' of 0.406 after count 1. Working in logs avoids forming
                                    ' lambda^count and count! separately.
                                    If lowerCrit = 0.0 Then
                                        logTerm1 = -lambda1
                                        logTerm2 = -lambda2
                                    Else
                                        logCount = Math.Log(lowerCrit)
                                        logTerm1 = logTerm1 + logLambda1 - logCount
                                        logTerm2 = logTerm2 + logLambda2 - logCount
                                    End If
                                    cumulative1 += Math.Exp(logTerm1)
                                    cumulative2 += Math.Exp(logTerm2)
                                    ' actualAlpha is the lambda1 cumulative up to this count and
                                    ' only grows as the count rises, while 1 - cumulative2 only
                                    ' falls. Counts are therefore tried upward until alpha is no
                                    ' longer met.
                                    actualAlpha = cumulative1
                                    If actualAlpha < alpha Then
                                        actualBeta = 1.0 - cumulative2
                                        If actualBeta < beta Then
                                            sampleSize = candidate
                                            Exit For
                                        End If
                                    Else
                                        ' Once the cumulative reaches alpha, no larger count can
                                        ' meet it, so the inner search ends and this candidate is
                                        ' rejected.
                                        Exit For
                                    End If
                                Next
                                ' The Exit For above leaves only the inner loop. This check ends
                                ' the candidate search once a sampleSize has been accepted.
                                If sampleSize <> AppGlobals.MinDoubleLimit Then
                                    Exit For
                                End If
                            Next
                        Case 2
                            sampleSize = AppGlobals.MinDoubleLimit
                            progress = 0
                            For candidate = 2.0 To AppGlobals.OffsetY
                                progress += 1
                                If progress = 50 Then
                                    RichTextFormatter.SetFormattedText(frm.RichTextBox_Notes, StringTable5.GetResourceId(1284420) & CStr(candidate))
                                    AppHelpers.ShowErrorInReport()
                                    progress = 0
                                End If
                                ' lambda2 first holds candidate × totalTime so that both lambdas
                                ' share one product. lambda1 has to be taken from it before
                                ' lambda2 is divided by mean2.
                                lambda2 = candidate * totalTime
                                lambda1 = lambda2 / mean1
                                lambda2 /= mean2
                                logLambda1 = Math.Log(lambda1)
                                logLambda2 = Math.Log(lambda2)
                                cumulative1 = 0.0
                                cumulative2 = 0.0
                                ' The term index here is lowerCrit - 1, so the cumulative covers
                                ' the counts below lowerCrit and actualAlpha is its complement.
                                For lowerCrit = 1.0 To candidate
                                    previousCount = lowerCrit - 1.0
                                    If previousCount = 0.0 Then
                                        logTerm1 = -lambda1
                                        logTerm2 = -lambda2
                                    Else
                                        logCount = Math.Log(previousCount)
                                        logTerm1 = logTerm1 + logLambda1 - logCount
                                        logTerm2 = logTerm2 + logLambda2 - logCount
                                    End If
                                    cumulative1 += Math.Exp(logTerm1)
                                    ' The clamp keeps 1 - cumulative1 from turning negative
                                    ' through rounding in the summed terms.
                                    If cumulative1 > 1.0 Then
                                        cumulative1 = 1.0
                                    End If
                                    cumulative2 += Math.Exp(logTerm2)
                                    If cumulative2 > 1.0 Then
                                        cumulative2 = 1.0
                                    End If
                                    ' A higher count lowers actualAlpha and raises actualBeta
                                    ' (cumulative2), so the first count that meets alpha gives the
                                    ' smallest beta for this candidate. The inner loop therefore
                                    ' exits at that count whether or not beta is met.
                                    actualAlpha = 1.0 - cumulative1
                                    If actualAlpha < alpha Then
                                        actualBeta = cumulative2
                                        If actualBeta < beta Then
                                            sampleSize = candidate
                                        End If
                                        Exit For
                                    End If
                                Next
                                If sampleSize <> AppGlobals.MinDoubleLimit Then
                                    Exit For
                                End If
                            Next
                        Case Else
                            ' The two-sided case calls PoissonQuantile and PoissonCdf directly for
                            ' each candidate. It accepts the first candidate whose summed
                            ' actualAlpha is below alpha and whose powerUpper - powerLower is
                            ' below beta. progress starts from its default 0 and updates every 10
                            ' candidates.
                            sampleSize = AppGlobals.MinDoubleLimit
                            For candidate = 2.0 To AppGlobals.OffsetY
                                progress += 1
                                If progress = 10 Then
                                    RichTextFormatter.SetFormattedText(frm.RichTextBox_Notes, StringTable5.GetResourceId(1284420) & CStr(candidate))
                                    AppHelpers.ShowErrorInReport()
                                    progress = 0
                                End If
                                lambda2 = candidate * totalTime
                                lambda1 = lambda2 / mean1
                                lambda2 /= mean2
                                lowerCrit = SpecialFunctions2.PoissonQuantile(0, alpha / 2.0, lambda1)
                                upperCrit = SpecialFunctions2.PoissonQuantile(1, alpha / 2.0, lambda1)
                                actualAlpha = SpecialFunctions2.PoissonCdf(0, lowerCrit, lambda1) + SpecialFunctions2.PoissonCdf(1, upperCrit, lambda1)
                                If actualAlpha < alpha Then
                                    powerLower = SpecialFunctions2.PoissonCdf(0, lowerCrit, lambda2)
                                    powerUpper = 1.0 - SpecialFunctions2.PoissonCdf(1, upperCrit, lambda2)
                                    actualBeta = powerUpper - powerLower
                                    If actualBeta < beta Then
                                        sampleSize = candidate
                                        Exit For
                                    End If
                                End If
                            Next
                    End Select
                    ' One marker check covers all three sides cases of this branch.
                    If sampleSize = AppGlobals.MinDoubleLimit Then
                        actualAlpha = AppGlobals.MinDoubleLimit
                        actualBeta = AppGlobals.MinDoubleLimit
                    End If
                End If
        End Select

        ' The cap applies only on paths that reach the end of the Sub. The early return above
        ' bypasses it.
        If actualAlpha > 1.0 Then
            actualAlpha = 1.0
        End If
    End Sub

    ''' <summary>
    ''' Searches for the smallest event count lowerCrit, from 1 up to sampleSize, at which the
    ''' targets are met; the solveFor 0 or 1 searches test only beta, the others both alpha and
    ''' beta. For solveFor 0 or 1 it then derives totalTime or sampleSize exactly as
    ''' IterateConcentrationProfile does. sampleSize changes only in that solveFor 1 step.
    ''' </summary>
    Public Sub EvaluateDiffusionSegment(ByRef direction As Integer, ByRef iterations As Integer, ByRef mean1 As Double, ByRef mean2 As Double, ByRef totalTime As Double, ByRef alpha As Double, ByRef actualAlpha As Double, ByRef beta As Double, ByRef actualBeta As Double, ByRef sampleSize As Double, ByRef lowerCrit As Double, ByRef upperCrit As Double, ByRef lowerBound As Double, ByRef upperBound As Double, ByRef sides As Integer, ByRef testType As Integer, ByRef solveFor As Integer, ByRef meanSelector As Integer, ByRef frm As PASS_2010.PanelFrm)
        Dim k As Double
        Dim lambda1, lambda2 As Double
        Dim eventProb1, eventProb2 As Double
        Dim events As Double
        Dim harmonicSum As Double
        Dim mean As Double
        If meanSelector = 0 Then
            mean = mean1
        Else
            mean = mean2
        End If
        Dim quantile As Double

        Select Case solveFor
            Case 0, 1
                Select Case sides
                    Case 1
                        lowerCrit = AppGlobals.MinDoubleLimit
                        For events = 1.0 To sampleSize
                            quantile = CDbl(SpecialFunctions2.ScaledGammaQuantile(1.0 - alpha, events, mean1))
                            actualBeta = SpecialFunctions2.ScaledGammaCdf(quantile, events, mean2)
                            If actualBeta < beta Then
                                lowerCrit = events
                                actualAlpha = 1.0 - SpecialFunctions2.ScaledGammaCdf(quantile, events, mean1)
                                Exit For
                            End If
                        Next
                    Case 2
                        lowerCrit = AppGlobals.MinDoubleLimit
                        For events = 1.0 To sampleSize
                            quantile = CDbl(SpecialFunctions2.ScaledGammaQuantile(alpha, events, mean1))
                            actualBeta = 1.0 - SpecialFunctions2.ScaledGammaCdf(quantile, events, mean2)
                            If actualBeta < beta Then
                                lowerCrit = events
                                actualAlpha = SpecialFunctions2.ScaledGammaCdf(quantile, events, mean1)
                                Exit For
                            End If
                        Next
                End Select
                ' The early return leaves totalTime and sampleSize as the caller passed them.
                If lowerCrit = AppGlobals.MinDoubleLimit Then
                    actualAlpha = AppGlobals.MinDoubleLimit
                    actualBeta = AppGlobals.MinDoubleLimit
                    Exit Sub
                End If
                If meanSelector = 0 Then
                    mean = mean1
                Else
                    mean = mean2
                End If
                If testType = 0 Then
                    If solveFor = 0 Then
                        harmonicSum = 0.0
                        For k = 1.0 To lowerCrit
                            harmonicSum += 1.0 / (sampleSize - k + 1.0)
                        Next
                        totalTime = mean * harmonicSum
                    Else
                        k = totalTime / mean
                        If k < 200.0 Then
                            k = Math.Exp(k)
                            sampleSize = Math.Abs((k * (0.5 - lowerCrit) - 0.5) / (1.0 - k))
                        Else
                            sampleSize = lowerCrit
                        End If
                    End If
                Else
                    If solveFor = 0 Then
                        totalTime = mean * lowerCrit / sampleSize
                    Else
                        sampleSize = mean * lowerCrit / totalTime
                    End If
                End If

            Case Else
                If testType = 0 Then
                    ' testType 0 with solveFor 2 has no branch here and reaches only the final
                    ' cap. Other solveFor values search counts against the two event
                    ' probabilities.
                    If solveFor <> 2 Then
                        eventProb1 = 1.0 - Math.Exp(-totalTime / mean1)
                        eventProb2 = 1.0 - Math.Exp(-totalTime / mean2)
                        Select Case sides
                            Case 1
                                lowerCrit = AppGlobals.MinDoubleLimit
                                ' Counts rise from 1, and the first with actualAlpha below alpha
                                ' and actualBeta below beta becomes lowerCrit. If none qualifies,
                                ' lowerCrit keeps the marker and actualAlpha and actualBeta hold
                                ' the values from the last count tried.
                                For events = 1.0 To sampleSize
                                    actualAlpha = TailProbability.RegularizedBeta(0, events, sampleSize, eventProb1)
                                    If actualAlpha < alpha Then
                                        actualBeta = 1.0 - TailProbability.RegularizedBeta(0, events, sampleSize, eventProb2)
                                        If actualBeta < beta Then
                                            lowerCrit = events
                                            Exit For
                                        End If
                                    End If
                                Next
                            Case 2
                                lowerCrit = AppGlobals.MinDoubleLimit
                                For events = 1.0 To sampleSize
                                    ' sides 2 evaluates one count lower, so events 1 tests count
                                    ' 0.
                                    actualAlpha = 1.0 - TailProbability.RegularizedBeta(0, events - 1.0, sampleSize, eventProb1)
                                    If actualAlpha < alpha Then
                                        actualBeta = TailProbability.RegularizedBeta(0, events - 1.0, sampleSize, eventProb2)
                                        If actualBeta < beta Then
                                            lowerCrit = events
                                            Exit For
                                        End If
                                    End If
                                Next
                        End Select
                    End If
                Else
                    ' sampleSize stays fixed during this search, so both lambdas are computed once
                    ' before it. Example: sampleSize 20, totalTime 10 and mean1 40 give lambda1 5.
                    lambda1 = sampleSize * totalTime / mean1
                    lambda2 = sampleSize * totalTime / mean2
                    Select Case sides
                        Case 1
                            lowerCrit = AppGlobals.MinDoubleLimit
                            ' This is the same upward scan over counts, using PoissonCdf with the
                            ' leading flag chosen by sides as in UpdateSurfaceFlux.
                            For events = 1.0 To sampleSize
                                actualAlpha = SpecialFunctions2.PoissonCdf(0, events, lambda1)
                                If actualAlpha < alpha Then
                                    actualBeta = 1.0 - SpecialFunctions2.PoissonCdf(0, events, lambda2)
                                    If actualBeta < beta Then
                                        lowerCrit = events
                                        Exit For
                                    End If
                                End If
                            Next
                        Case 2
                            lowerCrit = AppGlobals.MinDoubleLimit
                            For events = 1.0 To sampleSize
                                actualAlpha = SpecialFunctions2.PoissonCdf(1, events, lambda1)
                                If actualAlpha < alpha Then
                                    actualBeta = 1.0 - SpecialFunctions2.PoissonCdf(1, events, lambda2)
                                    If actualBeta < beta Then
                                        lowerCrit = events
                                        Exit For
                                    End If
                                End If
                            Next
                    End Select
                End If
        End Select

        ' Paths that never assign actualAlpha leave the caller's value, and the cap still applies
        ' to it.
        If actualAlpha > 1.0 Then
            actualAlpha = 1.0
        End If
    End Sub

    ''' <summary>
    ''' Finds the smallest event count up to sampleSize whose beta under mean2 falls below the
    ''' target and turns that count into totalTime. Unlike the other search routines, solveFor 1
    ''' here also produces totalTime, and sampleSize is never changed. Other solveFor values make no
    ''' change apart from the final cap.
    ''' </summary>
    Public Sub ComputeBoundaryFlux(ByRef direction As Integer, ByRef iterations As Integer, ByRef mean1 As Double, ByRef mean2 As Double, ByRef totalTime As Double, ByRef alpha As Double, ByRef actualAlpha As Double, ByRef beta As Double, ByRef actualBeta As Double, ByRef sampleSize As Double, ByRef lowerCrit As Double, ByRef upperCrit As Double, ByRef lowerBound As Double, ByRef upperBound As Double, ByRef sides As Integer, ByRef testType As Integer, ByRef solveFor As Integer, ByRef meanSelector As Integer, ByRef frm As PASS_2010.PanelFrm)
        Dim k As Double
        Dim events As Double
        Dim harmonicSum As Double
        Dim mean As Double
        If meanSelector = 0 Then
            mean = mean1
        Else
            mean = mean2
        End If
        Dim quantile As Double

        Select Case solveFor
            Case 0, 1
                Select Case sides
                    Case 1
                        lowerCrit = AppGlobals.MinDoubleLimit
                        For events = 1.0 To sampleSize
                            quantile = CDbl(SpecialFunctions2.ScaledGammaQuantile(1.0 - alpha, events, mean1))
                            actualBeta = SpecialFunctions2.ScaledGammaCdf(quantile, events, mean2)
                            If actualBeta < beta Then
                                lowerCrit = events
                                actualAlpha = 1.0 - SpecialFunctions2.ScaledGammaCdf(quantile, events, mean1)
                                Exit For
                            End If
                        Next
                    Case 2
                        lowerCrit = AppGlobals.MinDoubleLimit
                        For events = 1.0 To sampleSize
                            quantile = CDbl(SpecialFunctions2.ScaledGammaQuantile(alpha, events, mean1))
                            actualBeta = 1.0 - SpecialFunctions2.ScaledGammaCdf(quantile, events, mean2)
                            If actualBeta < beta Then
                                lowerCrit = events
                                actualAlpha = SpecialFunctions2.ScaledGammaCdf(quantile, events, mean1)
                                Exit For
                            End If
                        Next
                End Select
                If lowerCrit = AppGlobals.MinDoubleLimit Then
                    actualAlpha = AppGlobals.MinDoubleLimit
                    actualBeta = AppGlobals.MinDoubleLimit
                    Exit Sub
                End If
                If meanSelector = 0 Then
                    mean = mean1
                Else
                    mean = mean2
                End If
                ' No solveFor test appears here: testType 0 always uses the harmonic sum. Example:
                ' sampleSize 4 and lowerCrit 3 give 1/4 + 1/3 + 1/2 ≈ 1.083 times mean.
                If testType = 0 Then
                    harmonicSum = 0.0
                    For k = 1.0 To lowerCrit
                        harmonicSum += 1.0 / (sampleSize - k + 1.0)
                    Next
                    totalTime = mean * harmonicSum
                Else
                    ' Other test types use mean × lowerCrit / sampleSize.
                    totalTime = mean * lowerCrit / sampleSize
                End If
        End Select

        If actualAlpha > 1.0 Then
            actualAlpha = 1.0
        End If
    End Sub

    ''' <summary>
    ''' Solves for mean2, the alternative mean that gives the target beta with everything else
    ''' fixed. For solveFor 0 or 1 it uses a closed form built from two quantiles. Otherwise it
    ''' finds a root with TailProbability.ComputeRoot, RankTests.ComputeProbabilityBound or
    ''' ExactOddsMath.BrentRootWithLogging and converts that root back into a mean. direction
    ''' matters only to the Brent searches, where it selects the side of mean1 to look on.
    ''' </summary>
    Public Sub SolveWithOptimizer(ByRef direction As Integer, ByRef iterations As Integer, ByRef mean1 As Double, ByRef mean2 As Double, ByRef totalTime As Double, ByRef alpha As Double, ByRef actualAlpha As Double, ByRef beta As Double, ByRef actualBeta As Double, ByRef sampleSize As Double, ByRef lowerCrit As Double, ByRef upperCrit As Double, ByRef lowerBound As Double, ByRef upperBound As Double, ByRef sides As Integer, ByRef testType As Integer, ByRef solveFor As Integer, ByRef meanSelector As Integer, ByRef frm As PASS_2010.PanelFrm)
        Dim values() As Double
        Dim lowerPart, upperPart As Double
        Dim powerLower, powerUpper As Double
        Dim k As Double
        Dim lowLambda As Double
        Dim lambda As Double
        Dim rootLambda As Double
        Dim eventProb As Double
        Dim eventRoot As Double
        Dim harmonicSum As Double
        Dim mean As Double
        If meanSelector = 0 Then
            mean = mean1
        Else
            mean = mean2
        End If
        Dim highLambda As Double
        Dim quantile, gammaQuantile As Double

        Select Case solveFor
            Case 0, 1
                Select Case sides
                    Case 1
                        ' mean2 = lowerCrit × quantile / gammaQuantile, where quantile is the
                        ' critical point under mean1 and gammaQuantile is GammaQuantile at beta
                        ' for lowerCrit. Example: lowerCrit 4, quantile 600 and gammaQuantile 3
                        ' give mean2 800. A sides value other than 1 or 2 leaves mean2 unchanged.
                        quantile = CDbl(SpecialFunctions2.ScaledGammaQuantile(1.0 - alpha, lowerCrit, mean1))
                        gammaQuantile = SpecialFunctions2.GammaQuantile(beta, lowerCrit)
                        mean2 = lowerCrit * quantile / gammaQuantile
                    Case 2
                        quantile = CDbl(SpecialFunctions2.ScaledGammaQuantile(alpha, lowerCrit, mean1))
                        gammaQuantile = SpecialFunctions2.GammaQuantile(1.0 - beta, lowerCrit)
                        mean2 = lowerCrit * quantile / gammaQuantile
                End Select
                ' This step must follow the mean2 update: with meanSelector nonzero, the time and
                ' sample-size formulas below need the new mean2, not the value passed in.
                If meanSelector = 0 Then
                    mean = mean1
                Else
                    mean = mean2
                End If
                ' Both error rates report their targets, since this path computes no achieved
                ' values.
                actualAlpha = alpha
                actualBeta = beta
                If testType = 0 Then
                    If solveFor = 0 Then
                        harmonicSum = 0.0
                        For k = 1.0 To lowerCrit
                            harmonicSum += 1.0 / (sampleSize - k + 1.0)
                        Next
                        totalTime = mean * harmonicSum
                    Else
                        k = totalTime / mean
                        If k < 200.0 Then
                            k = Math.Exp(k)
                            sampleSize = Math.Abs((k * (0.5 - lowerCrit) - 0.5) / (1.0 - k))
                        Else
                            sampleSize = lowerCrit
                        End If
                    End If
                Else
                    If solveFor = 0 Then
                        totalTime = mean * lowerCrit / sampleSize
                    Else
                        sampleSize = mean * lowerCrit / totalTime
                    End If
                End If

            Case Else
                If testType = 0 Then
                    If solveFor = 2 Then
                        ' Slots 1 to 16 carry the full state to function 14, and slot 0 is unused.
                        ' The slot order is mean1, mean2, totalTime, alpha, actualAlpha,
                        ' actualBeta, sampleSize, lowerCrit, upperCrit, lowerBound, upperBound,
                        ' sides, testType, solveFor, meanSelector, beta.
                        ReDim values(16)
                        values(1) = mean1
                        values(2) = mean2
                        values(3) = totalTime
                        values(4) = alpha
                        values(5) = actualAlpha
                        values(6) = actualBeta
                        values(7) = sampleSize
                        values(8) = lowerCrit
                        values(9) = upperCrit
                        values(10) = lowerBound
                        values(11) = upperBound
                        values(12) = sides
                        values(13) = testType
                        values(14) = solveFor
                        values(15) = meanSelector
                        values(16) = beta
                        ' direction 0 searches for mean2 below mean1, from AppGlobals.Epsilon10 to
                        ' just under mean1. Any other direction searches from just above mean1 up
                        ' to 100 times mean1. Example: mean1 100 gives about [Epsilon10, 99.99999]
                        ' or [100.0000001, 10000]. The tolerance is 1e-8, and iterations is passed
                        ' through ByRef.
                        If direction = 0 Then
                            mean2 = ExactOddsMath.BrentRootWithLogging(14, 0, AppGlobals.Epsilon10, mean1 * 0.9999999, 0.00000001, values, iterations, frm)
                        Else
                            mean2 = ExactOddsMath.BrentRootWithLogging(14, 0, mean1 * 1.000000001, mean1 * 100.0, 0.00000001, values, iterations, frm)
                        End If
                        ' A marker result marks both error rates. The design slots are copied back
                        ' either way.
                        If mean2 = AppGlobals.MinDoubleLimit Then
                            actualBeta = AppGlobals.MinDoubleLimit
                            actualAlpha = AppGlobals.MinDoubleLimit
                        Else
                            actualBeta = values(6)
                            actualAlpha = values(5)
                        End If
                        ' Whatever the search left in slots 3 and 7 to 11 replaces the caller's
                        ' totalTime, sampleSize, critical values and bounds.
                        sampleSize = values(7)
                        lowerCrit = values(8)
                        upperCrit = values(9)
                        lowerBound = values(10)
                        upperBound = values(11)
                        totalTime = values(3)
                    Else
                        ' Only mean1 has a known event probability here. The alternative is found
                        ' as an event-probability root and converted to mean2 afterwards.
                        eventProb = 1.0 - Math.Exp(-totalTime / mean1)
                        Select Case sides
                            Case 1
                                lowerCrit = TailProbability.SeriesTailProbability(0, alpha, sampleSize, eventProb) - 1.0
                                If lowerCrit < 0.0 Then
                                    lowerCrit = 0.0
                                End If
                                actualAlpha = TailProbability.RegularizedBeta(0, lowerCrit, sampleSize, eventProb)
                                ' ComputeRoot receives lowerCrit, sampleSize and 1 - beta, and its
                                ' result is used as mean2's event probability. actualBeta is then
                                ' evaluated at that probability.
                                eventRoot = TailProbability.ComputeRoot(lowerCrit, sampleSize, 1.0 - beta)
                                actualBeta = 1.0 - TailProbability.RegularizedBeta(0, lowerCrit, sampleSize, eventRoot)
                                ' mean2 = -totalTime / ln(1 - p) inverts p = 1 -
                                ' exp(-totalTime/mean2) and needs p strictly between 0 and 1, so
                                ' any other p gives the marker. Example: p 0.5 and totalTime 100
                                ' give 100 / 0.693 ≈ 144.3.
                                If eventRoot <= 0.0 Then
                                    mean2 = AppGlobals.MinDoubleLimit
                                ElseIf eventRoot >= 1.0 Then
                                    mean2 = AppGlobals.MinDoubleLimit
                                Else
                                    mean2 = -totalTime / Math.Log(1.0 - eventRoot)
                                End If
                            Case 2
                                lowerCrit = TailProbability.SeriesTailProbability(0, 1.0 - alpha, sampleSize, eventProb) + 1.0
                                If lowerCrit > sampleSize Then
                                    lowerCrit = sampleSize
                                End If
                                actualAlpha = 1.0 - TailProbability.RegularizedBeta(0, lowerCrit - 1.0, sampleSize, eventProb)
                                ' sides 2 passes beta itself at lowerCrit - 1, matching the
                                ' complement used for actualAlpha.
                                eventRoot = TailProbability.ComputeRoot(lowerCrit - 1.0, sampleSize, beta)
                                actualBeta = TailProbability.RegularizedBeta(0, lowerCrit - 1.0, sampleSize, eventRoot)
                                If eventRoot <= 0.0 Then
                                    mean2 = AppGlobals.MinDoubleLimit
                                ElseIf eventRoot >= 1.0 Then
                                    mean2 = AppGlobals.MinDoubleLimit
                                Else
                                    mean2 = -totalTime / Math.Log(1.0 - eventRoot)
                                End If
                            Case Else
                                lowerCrit = TailProbability.SeriesTailProbability(0, alpha / 2.0, sampleSize, eventProb) - 1.0
                                If lowerCrit < 0.0 Then
                                    lowerCrit = 0.0
                                End If
                                lowerPart = TailProbability.RegularizedBeta(0, lowerCrit, sampleSize, eventProb)
                                upperCrit = TailProbability.SeriesTailProbability(0, 1.0 - alpha / 2.0, sampleSize, eventProb) + 1.0
                                If upperCrit > sampleSize Then
                                    upperCrit = sampleSize
                                End If
                                upperPart = 1.0 - TailProbability.RegularizedBeta(0, upperCrit - 1.0, sampleSize, eventProb)
                                actualAlpha = lowerPart + upperPart
                                ' The two-sided case needs a Brent search (function 15) with its
                                ' own four-slot layout: sampleSize, lowerCrit, upperCrit, beta.
                                ReDim values(4)
                                values(1) = sampleSize
                                values(2) = lowerCrit
                                values(3) = upperCrit
                                values(4) = beta
                                ' direction 0 searches probabilities from just above eventProb up
                                ' to 0.9999999, which corresponds to mean2 below mean1. Any other
                                ' direction searches from 1e-7 to just under eventProb.
                                If direction = 0 Then
                                    eventRoot = ExactOddsMath.BrentRootWithLogging(15, 0, eventProb * 0.9999999, 0.9999999, 0.00000001, values, iterations, frm)
                                Else
                                    eventRoot = ExactOddsMath.BrentRootWithLogging(15, 0, 0.0000001, eventProb * 0.9999999, 0.00000001, values, iterations, frm)
                                End If
                                ' A root of zero or less counts as a failure. Inside, the same
                                ' strict (0, 1) range check guards the conversion as in the
                                ' one-sided cases.
                                If eventRoot > 0.0 Then
                                    powerLower = TailProbability.RegularizedBeta(0, lowerCrit, sampleSize, eventRoot)
                                    powerUpper = 1.0 - TailProbability.RegularizedBeta(0, upperCrit - 1.0, sampleSize, eventRoot)
                                    actualBeta = 1.0 - (powerUpper + powerLower)
                                    If eventRoot <= 0.0 Then
                                        mean2 = AppGlobals.MinDoubleLimit
                                    ElseIf eventRoot >= 1.0 Then
                                        mean2 = AppGlobals.MinDoubleLimit
                                    Else
                                        mean2 = -totalTime / Math.Log(1.0 - eventRoot)
                                    End If
                                Else
                                    mean2 = AppGlobals.MinDoubleLimit
                                End If
                        End Select
                    End If
                Else
                    ' lambda comes from mean1 with sampleSize and totalTime fixed. The alternative
                    ' is found as a lambda and converted with mean2 = sampleSize × totalTime /
                    ' rootLambda. Example: sampleSize 10, totalTime 50 and rootLambda 10 give
                    ' mean2 50.
                    lambda = sampleSize * totalTime / mean1
                    Select Case sides
                        Case 1
                            lowerCrit = SpecialFunctions2.PoissonQuantile(0, alpha, lambda)
                            actualAlpha = SpecialFunctions2.PoissonCdf(0, lowerCrit, lambda)
                            ' ComputeProbabilityBound receives the same flag as the cdf calls,
                            ' lowerCrit and 1 - beta, and supplies rootLambda. actualBeta is
                            ' evaluated at it, and a rootLambda of zero or less becomes the
                            ' marker.
                            rootLambda = RankTests.ComputeProbabilityBound(0, lowerCrit, 1.0 - beta)
                            actualBeta = 1.0 - SpecialFunctions2.PoissonCdf(0, lowerCrit, rootLambda)
                            If rootLambda > 0.0 Then
                                mean2 = sampleSize * totalTime / rootLambda
                            Else
                                mean2 = AppGlobals.MinDoubleLimit
                            End If
                        Case 2
                            lowerCrit = SpecialFunctions2.PoissonQuantile(1, alpha, lambda)
                            actualAlpha = SpecialFunctions2.PoissonCdf(1, lowerCrit, lambda)
                            rootLambda = RankTests.ComputeProbabilityBound(1, lowerCrit, 1.0 - beta)
                            actualBeta = 1.0 - SpecialFunctions2.PoissonCdf(1, lowerCrit, rootLambda)
                            If rootLambda > 0.0 Then
                                mean2 = sampleSize * totalTime / rootLambda
                            Else
                                mean2 = AppGlobals.MinDoubleLimit
                            End If
                        Case Else
                            lowerCrit = SpecialFunctions2.PoissonQuantile(0, alpha / 2.0, lambda)
                            lowerPart = SpecialFunctions2.PoissonCdf(0, lowerCrit, lambda)
                            upperCrit = SpecialFunctions2.PoissonQuantile(1, alpha / 2.0, lambda)
                            upperPart = SpecialFunctions2.PoissonCdf(1, upperCrit, lambda)
                            actualAlpha = lowerPart + upperPart
                            ' This Brent search (function 16) uses a three-slot layout: lowerCrit,
                            ' upperCrit, beta.
                            ReDim values(3)
                            values(1) = lowerCrit
                            values(2) = upperCrit
                            values(3) = beta
                            ' direction 0 searches lambdas above the mean1 lambda, from sampleSize
                            ' × totalTime / (0.9999999 × mean1) up to sampleSize × totalTime /
                            ' 1e-7, which means mean2 below mean1. Any other direction searches
                            ' from 1e-7 to just under lambda. Example: sampleSize 10, totalTime 50
                            ' and mean1 100 give about [5.0000005, 5e9].
                            If direction = 0 Then
                                lowLambda = sampleSize * totalTime / (mean1 * 0.9999999)
                                highLambda = sampleSize * totalTime / 0.0000001
                                rootLambda = ExactOddsMath.BrentRootWithLogging(16, 0, lowLambda, highLambda, 0.00000001, values, iterations, frm)
                            Else
                                rootLambda = ExactOddsMath.BrentRootWithLogging(16, 0, 0.0000001, lambda * 0.9999999, 0.00000001, values, iterations, frm)
                            End If
                            ' At the root, actualBeta is powerUpper - powerLower, the same
                            ' combination UpdateSurfaceFlux uses for two-sided power.
                            If rootLambda > 0.0 Then
                                powerLower = SpecialFunctions2.PoissonCdf(0, lowerCrit, rootLambda)
                                powerUpper = 1.0 - SpecialFunctions2.PoissonCdf(1, upperCrit, rootLambda)
                                actualBeta = powerUpper - powerLower
                                If rootLambda > 0.0 Then
                                    mean2 = sampleSize * totalTime / rootLambda
                                Else
                                    mean2 = AppGlobals.MinDoubleLimit
                                End If
                            Else
                                mean2 = AppGlobals.MinDoubleLimit
                            End If
                    End Select
                End If
        End Select

        If actualAlpha > 1.0 Then
            actualAlpha = 1.0
        End If
    End Sub

    ''' <summary>
    ''' Mirrors SolveWithOptimizer but solves for mean1. It meets beta under the fixed mean2 first
    ''' and then chooses mean1 so that the resulting critical values give alpha. Roots are converted
    ''' back to a mean in the same way. In the Brent search, direction decides whether mean1 is
    ''' sought below or above mean2.
    ''' </summary>
    Public Sub SolveWithRootFinder(ByRef direction As Integer, ByRef iterations As Integer, ByRef mean1 As Double, ByRef mean2 As Double, ByRef totalTime As Double, ByRef alpha As Double, ByRef actualAlpha As Double, ByRef beta As Double, ByRef actualBeta As Double, ByRef sampleSize As Double, ByRef lowerCrit As Double, ByRef upperCrit As Double, ByRef lowerBound As Double, ByRef upperBound As Double, ByRef sides As Integer, ByRef testType As Integer, ByRef solveFor As Integer, ByRef meanSelector As Integer, ByRef frm As PASS_2010.PanelFrm)
        Dim values() As Double
        Dim lowerPart, upperPart As Double
        Dim tailLower, tailUpper As Double
        Dim k As Double
        Dim rootLambda As Double
        Dim lambdaLower, lambdaUpper As Double
        Dim lambda As Double
        Dim eventRoot As Double
        Dim rootLower, rootUpper As Double
        Dim eventProb As Double
        Dim startCrit As Double
        Dim harmonicSum As Double
        Dim mean As Double
        If meanSelector = 0 Then
            mean = mean1
        Else
            mean = mean2
        End If
        ' The 16-slot array is allocated here but filled only on the testType 0, solveFor 2 path.
        ReDim values(16)
        Dim gammaQuantile, quantile As Double

        Select Case solveFor
            Case 0, 1
                Select Case sides
                    Case 1
                        ' mean1 = lowerCrit × quantile / gammaQuantile, where the quantile is now
                        ' taken under mean2 on the beta side and GammaQuantile on the alpha side.
                        ' The two-sided case uses alpha/2 together with the same 1 - beta quantile
                        ' as sides 2.
                        quantile = CDbl(SpecialFunctions2.ScaledGammaQuantile(beta, lowerCrit, mean2))
                        gammaQuantile = SpecialFunctions2.GammaQuantile(1.0 - alpha, lowerCrit)
                        mean1 = lowerCrit * quantile / gammaQuantile
                    Case 2
                        quantile = CDbl(SpecialFunctions2.ScaledGammaQuantile(1.0 - beta, lowerCrit, mean2))
                        gammaQuantile = SpecialFunctions2.GammaQuantile(alpha, lowerCrit)
                        mean1 = lowerCrit * quantile / gammaQuantile
                    Case Else
                        quantile = CDbl(SpecialFunctions2.ScaledGammaQuantile(1.0 - beta, lowerCrit, mean2))
                        gammaQuantile = SpecialFunctions2.GammaQuantile(alpha / 2.0, lowerCrit)
                        mean1 = lowerCrit * quantile / gammaQuantile
                End Select
                ' mean1 has just changed, so mean has to be refreshed before it scales totalTime
                ' or sampleSize.
                If meanSelector = 0 Then
                    mean = mean1
                Else
                    mean = mean2
                End If
                actualAlpha = alpha
                actualBeta = beta
                If testType = 0 Then
                    If solveFor = 0 Then
                        harmonicSum = 0.0
                        For k = 1.0 To lowerCrit
                            harmonicSum += 1.0 / (sampleSize - k + 1.0)
                        Next
                        totalTime = mean * harmonicSum
                    Else
                        k = totalTime / mean
                        If k < 200.0 Then
                            k = Math.Exp(k)
                            sampleSize = Math.Abs((k * (0.5 - lowerCrit) - 0.5) / (1.0 - k))
                        Else
                            sampleSize = lowerCrit
                        End If
                    End If
                Else
                    If solveFor = 0 Then
                        totalTime = mean * lowerCrit / sampleSize
                    Else
                        sampleSize = mean * lowerCrit / totalTime
                    End If
                End If

            Case Else
                If testType = 0 Then
                    If solveFor = 2 Then
                        ' The state uses the same 16-slot layout as SolveWithOptimizer and goes to
                        ' function 13.
                        values(1) = mean1
                        values(2) = mean2
                        values(3) = totalTime
                        values(4) = alpha
                        values(5) = actualAlpha
                        values(6) = actualBeta
                        values(7) = sampleSize
                        values(8) = lowerCrit
                        values(9) = upperCrit
                        values(10) = lowerBound
                        values(11) = upperBound
                        values(12) = sides
                        values(13) = testType
                        values(14) = solveFor
                        values(15) = meanSelector
                        values(16) = beta
                        If direction = 0 Then
                            ' direction 0 searches for mean1 below mean2, from 1e-20 to just under
                            ' mean2. Any other direction searches from just above mean2 up to 100
                            ' times mean2. No marker test follows: the returned value goes
                            ' straight into mean1, and the rate slots are copied back
                            ' unconditionally.
                            mean1 = ExactOddsMath.BrentRootWithLogging(13, 0, 1.0E-20, mean2 * 0.9999999, 0.00000001, values, iterations, frm)
                        Else
                            mean1 = ExactOddsMath.BrentRootWithLogging(13, 0, mean2 * 1.000000001, mean2 * 100.0, 0.00000001, values, iterations, frm)
                        End If
                        actualBeta = values(6)
                        actualAlpha = values(5)
                        sampleSize = values(7)
                        lowerCrit = values(8)
                        upperCrit = values(9)
                        lowerBound = values(10)
                        upperBound = values(11)
                        totalTime = values(3)
                    Else
                        ' Only mean2 has a known event probability here. The count is set from
                        ' beta under it, and mean1's probability is then found as a root.
                        eventProb = 1.0 - Math.Exp(-totalTime / mean2)
                        Select Case sides
                            Case 1
                                ' lowerCrit is one below the SeriesTailProbability value for 1 -
                                ' beta, floored at 0. ComputeRoot with alpha then supplies mean1's
                                ' event probability.
                                lowerCrit = TailProbability.SeriesTailProbability(0, 1.0 - beta, sampleSize, eventProb) - 1.0
                                If lowerCrit < 0.0 Then
                                    lowerCrit = 0.0
                                End If
                                actualBeta = 1.0 - TailProbability.RegularizedBeta(0, lowerCrit, sampleSize, eventProb)
                                eventRoot = TailProbability.ComputeRoot(lowerCrit, sampleSize, alpha)
                                actualAlpha = TailProbability.RegularizedBeta(0, lowerCrit, sampleSize, eventRoot)
                                If eventRoot <= 0.0 Then
                                    mean1 = AppGlobals.MinDoubleLimit
                                ElseIf eventRoot >= 1.0 Then
                                    mean1 = AppGlobals.MinDoubleLimit
                                Else
                                    mean1 = -totalTime / Math.Log(1.0 - eventRoot)
                                End If
                            Case 2
                                ' sides 2 adds one to the value for beta and caps it at
                                ' sampleSize. The root is requested for 1 - alpha at lowerCrit -
                                ' 1.
                                lowerCrit = TailProbability.SeriesTailProbability(0, beta, sampleSize, eventProb) + 1.0
                                If lowerCrit > sampleSize Then
                                    lowerCrit = sampleSize
                                End If
                                actualBeta = TailProbability.RegularizedBeta(0, lowerCrit - 1.0, sampleSize, eventProb)
                                eventRoot = TailProbability.ComputeRoot(lowerCrit - 1.0, sampleSize, 1.0 - alpha)
                                actualAlpha = 1.0 - TailProbability.RegularizedBeta(0, lowerCrit - 1.0, sampleSize, eventRoot)
                                If eventRoot <= 0.0 Then
                                    mean1 = AppGlobals.MinDoubleLimit
                                ElseIf eventRoot >= 1.0 Then
                                    mean1 = AppGlobals.MinDoubleLimit
                                Else
                                    mean1 = -totalTime / Math.Log(1.0 - eventRoot)
                                End If
                            Case Else
                                ' The two-sided case splits 1 - beta evenly, taking the counts at
                                ' (1 - beta)/2 and (1 + beta)/2. Example: beta 0.2 gives 0.4 and
                                ' 0.6.
                                lowerCrit = TailProbability.SeriesTailProbability(0, (1.0 - beta) / 2.0, sampleSize, eventProb) - 1.0
                                If lowerCrit < 0.0 Then
                                    lowerCrit = 0.0
                                End If
                                upperCrit = TailProbability.SeriesTailProbability(0, (1.0 + beta) / 2.0, sampleSize, eventProb) + 1.0
                                If upperCrit > sampleSize Then
                                    upperCrit = sampleSize
                                End If
                                tailLower = TailProbability.RegularizedBeta(0, lowerCrit, sampleSize, eventProb)
                                tailUpper = 1.0 - TailProbability.RegularizedBeta(0, upperCrit - 1.0, sampleSize, eventProb)
                                actualBeta = 1.0 - (tailUpper + tailLower)
                                ' The root for alpha/2 at the lower count and the root for 1 -
                                ' alpha/2 at the upper count are averaged into one probability.
                                ' actualAlpha is then recomputed at that midpoint, so it need not
                                ' equal alpha.
                                rootLower = TailProbability.ComputeRoot(lowerCrit, sampleSize, alpha / 2.0)
                                rootUpper = TailProbability.ComputeRoot(upperCrit - 1.0, sampleSize, 1.0 - alpha / 2.0)
                                eventRoot = (rootLower + rootUpper) / 2.0
                                lowerPart = TailProbability.RegularizedBeta(0, lowerCrit, sampleSize, eventRoot)
                                upperPart = 1.0 - TailProbability.RegularizedBeta(0, upperCrit - 1.0, sampleSize, eventRoot)
                                actualAlpha = lowerPart + upperPart
                                If eventRoot <= 0.0 Then
                                    mean1 = AppGlobals.MinDoubleLimit
                                ElseIf eventRoot >= 1.0 Then
                                    mean1 = AppGlobals.MinDoubleLimit
                                Else
                                    mean1 = -totalTime / Math.Log(1.0 - eventRoot)
                                End If
                        End Select
                    End If
                Else
                    ' lambda comes from mean2 with sampleSize and totalTime fixed. The counts are
                    ' set from beta under it, and mean1 comes from rootLambda.
                    lambda = sampleSize * totalTime / mean2
                    Select Case sides
                        Case 1
                            lowerCrit = SpecialFunctions2.PoissonQuantile(0, 1.0 - beta, lambda)
                            actualBeta = 1.0 - SpecialFunctions2.PoissonCdf(0, lowerCrit, lambda)
                            ' ComputeProbabilityBound with alpha supplies mean1's lambda, and
                            ' actualAlpha is evaluated at it. Example: sampleSize 10, totalTime 60
                            ' and rootLambda 6 give mean1 100.
                            rootLambda = RankTests.ComputeProbabilityBound(0, lowerCrit, alpha)
                            actualAlpha = SpecialFunctions2.PoissonCdf(0, lowerCrit, rootLambda)
                            If rootLambda > 0.0 Then
                                mean1 = sampleSize * totalTime / rootLambda
                            Else
                                mean1 = AppGlobals.MinDoubleLimit
                            End If
                        Case 2
                            lowerCrit = SpecialFunctions2.PoissonQuantile(1, 1.0 - beta, lambda)
                            actualBeta = 1.0 - SpecialFunctions2.PoissonCdf(1, lowerCrit, lambda)
                            rootLambda = RankTests.ComputeProbabilityBound(1, lowerCrit, alpha)
                            actualAlpha = SpecialFunctions2.PoissonCdf(1, lowerCrit, rootLambda)
                            If rootLambda > 0.0 Then
                                mean1 = sampleSize * totalTime / rootLambda
                            Else
                                mean1 = AppGlobals.MinDoubleLimit
                            End If
                        Case Else
                            ' In the two-sided case, direction 0 fixes lowerCrit from 1 - beta and
                            ' moves upperCrit upward, while any other direction fixes upperCrit
                            ' and moves lowerCrit downward. The second count gets the probability
                            ' |beta - first tail|. Example: beta 0.2 and tailLower 0.05 leave
                            ' 0.15.
                            If direction = 0 Then
                                lowerCrit = SpecialFunctions2.PoissonQuantile(0, 1.0 - beta, lambda)
                                tailLower = SpecialFunctions2.PoissonCdf(0, lowerCrit, lambda)
                                tailUpper = Math.Abs(beta - tailLower)
                                upperCrit = SpecialFunctions2.PoissonQuantile(1, tailUpper, lambda)
                                lambdaLower = RankTests.ComputeProbabilityBound(0, lowerCrit, alpha / 2.0)
                                startCrit = upperCrit
                                ' Each pass recomputes actualBeta for the current upperCrit and a
                                ' lambda bound for it at alpha/2, then sets rootLambda to the
                                ' midpoint of the two bounds. Example: bounds 4 and 8 give
                                ' rootLambda 6. The loop stops once actualAlpha at the midpoint is
                                ' no more than alpha, or once upperCrit is 500 away from its
                                ' start.
                                Do
                                    tailUpper = 1.0 - SpecialFunctions2.PoissonCdf(1, upperCrit, lambda)
                                    actualBeta = tailUpper - tailLower
                                    lambdaUpper = RankTests.ComputeProbabilityBound(1, upperCrit, alpha / 2.0)
                                    rootLambda = (lambdaLower + lambdaUpper) / 2.0
                                    lowerPart = SpecialFunctions2.PoissonCdf(0, lowerCrit, rootLambda)
                                    upperPart = SpecialFunctions2.PoissonCdf(1, upperCrit, rootLambda)
                                    actualAlpha = lowerPart + upperPart
                                    ' While alpha is still exceeded, the upper count steps up by
                                    ' one, and the loop condition reads the new value.
                                    If actualAlpha > alpha Then
                                        upperCrit = upperCrit + 1.0
                                    End If
                                Loop While actualAlpha > alpha And Math.Abs(upperCrit - startCrit) < 500.0
                            Else
                                ' In the other direction, upperCrit comes from 1 - beta and
                                ' lowerCrit from the remaining probability. lambdaUpper stays
                                ' fixed and only lowerCrit moves.
                                upperCrit = SpecialFunctions2.PoissonQuantile(1, 1.0 - beta, lambda)
                                tailUpper = 1.0 - SpecialFunctions2.PoissonCdf(1, upperCrit, lambda)
                                tailLower = Math.Abs(beta - tailUpper)
                                lowerCrit = SpecialFunctions2.PoissonQuantile(0, tailLower, lambda)
                                lambdaUpper = RankTests.ComputeProbabilityBound(1, upperCrit, alpha / 2.0)
                                ' lowerCrit steps down by one while actualAlpha exceeds alpha. The
                                ' loop ends once alpha is met or lowerCrit falls below 0. If it
                                ' ends by falling below 0, lowerCrit is left at -1 while the rates
                                ' reflect count 0.
                                Do
                                    tailLower = SpecialFunctions2.PoissonCdf(0, lowerCrit, lambda)
                                    actualBeta = tailUpper - tailLower
                                    lambdaLower = RankTests.ComputeProbabilityBound(0, lowerCrit, alpha / 2.0)
                                    rootLambda = (lambdaLower + lambdaUpper) / 2.0
                                    lowerPart = SpecialFunctions2.PoissonCdf(0, lowerCrit, rootLambda)
                                    upperPart = SpecialFunctions2.PoissonCdf(1, upperCrit, rootLambda)
                                    actualAlpha = lowerPart + upperPart
                                    If actualAlpha > alpha Then
                                        lowerCrit = lowerCrit - 1.0
                                    End If
                                Loop While actualAlpha > alpha And lowerCrit >= 0.0
                            End If
                            ' The rootLambda from whichever loop ran becomes mean1 = sampleSize ×
                            ' totalTime / rootLambda, or the marker if it is not positive.
                            If rootLambda > 0.0 Then
                                mean1 = sampleSize * totalTime / rootLambda
                            Else
                                mean1 = AppGlobals.MinDoubleLimit
                            End If
                    End Select
                End If
        End Select

        ' As in the other routines, the two-piece actualAlpha sums are capped at 1.
        If actualAlpha > 1.0 Then
            actualAlpha = 1.0
        End If
    End Sub

    ''' <summary>
    ''' Runs one Brent search (function 12) over (1e-7, 0.9999999) with the full 16-slot state and
    ''' stores the root in result. The value result held before the call goes in slot 5, and the
    ''' root then overwrites it. actualBeta, sampleSize, the critical values, the bounds and
    ''' totalTime take whatever the search left in their slots.
    ''' </summary>
    Public Sub OptimizeStateVector(ByRef iterations As Integer, ByRef mean1 As Double, ByRef mean2 As Double, ByRef totalTime As Double, ByRef result As Double, ByRef beta As Double, ByRef actualBeta As Double, ByRef sampleSize As Double, ByRef lowerCrit As Double, ByRef upperCrit As Double, ByRef lowerBound As Double, ByRef upperBound As Double, ByRef sides As Integer, ByRef testType As Integer, ByRef solveFor As Integer, ByRef meanSelector As Integer, ByRef frm As PASS_2010.PanelFrm)
        Dim values(16) As Double
        values(1) = mean1
        values(2) = mean2
        values(3) = totalTime
        ' alpha is a local here rather than a parameter, so slot 4 carries its default 0.
        Dim alpha As Double
        values(4) = alpha
        values(5) = result
        values(6) = actualBeta
        values(7) = sampleSize
        values(8) = lowerCrit
        values(9) = upperCrit
        values(10) = lowerBound
        values(11) = upperBound
        values(12) = sides
        values(13) = testType
        values(14) = solveFor
        values(15) = meanSelector
        values(16) = beta
        ' Unlike the other Brent calls, this one is followed by no marker check, and result
        ' receives the return value as it is.
        result = ExactOddsMath.BrentRootWithLogging(12, 0, 0.0000001, 0.9999999, 0.00000001, values, iterations, frm)
        ' Slot 5 is not read back, since result already holds the returned root.
        actualBeta = values(6)
        sampleSize = values(7)
        lowerCrit = values(8)
        upperCrit = values(9)
        lowerBound = values(10)
        upperBound = values(11)
        totalTime = values(3)
    End Sub

End Module
End Namespace
