' Sizes a one-sample Poisson count test and an odds-ratio test. UpdatePower turns N, Mean0 and
' AlphaTarget into a critical count I, the attained alpha and the power at Mean1;
' SolveMeanAndPower finds Mean1 by calling it repeatedly on a clone, and ComputeRequiredN finds N
' from chi-square bounds. AltHypo 1 rejects small counts with Mean1 below Mean0, and AltHypo 2
' rejects large counts with Mean1 above it. Failures set N to -1 and the probabilities to
' AppGlobals.MinDoubleLimit, and Beta is rederived from Power on exit. PassLogRegSolver brackets a
' root on one side of 1 for a Brent solver and computes a normal-approximation sample size and its
' inverse, power.
Namespace Charting
Module Poisson1Sizing
    ''' <summary>
    ''' Mean0, Mean1, N, AlphaTarget and Beta come from rows 1 to 5 of column row. N below 1 is
    ''' raised to 1, and Power is set to 1 - Beta so that the searches can read Power as their
    ''' target.
    ''' </summary>
    Public Sub LoadStructureRow(ByRef row As Integer, ByRef poisson As PassStructures.Poisson1Structure, ByRef table As Double(,))

        With poisson
            .Mean0 = table(1, row)
            .Mean1 = table(2, row)
            .N = table(3, row)
            .AlphaTarget = table(4, row)
            .Beta = table(5, row)

            If .N < 1 Then
                .N = 1
            End If
            .Power = 1 - .Beta
        End With

    End Sub
    ''' <summary>
    ''' Finds the alternative mean Mean1 at which the test reaches the target power held in
    ''' poisson.Power, with N, Mean0 and AlphaTarget fixed. Trials run on a deep clone, so
    ''' poisson.Power stays the target until the final UpdatePower(poisson) replaces it with the
    ''' attained power. An AltHypo other than 1 or 2 skips the search and only rederives Beta.
    ''' </summary>
    Public Sub SolveMeanAndPower(ByRef poisson As PassStructures.Poisson1Structure)

        Dim found As Integer
        Dim lowMean As Double
        Dim upperTrial As PassStructures.Poisson1Structure
        Dim highMean As Double
        Dim growCount As Integer
        Dim upperGap As Double
        Dim upperStep As Integer
        Dim upperMissPower As Double, upperMeetPower As Double, meetMean As Double
        Dim lowerTrial As PassStructures.Poisson1Structure
        Dim missMean As Double, lowerGap As Double
        Dim lowerStep As Integer
        Dim meetPower As Double, missPower As Double


        Select Case poisson.AltHypo
            Case 1
                GoTo case1

            Case 2
                GoTo case2

            Case Else
                GoTo endall

        End Select

case2:
        With poisson
            ' The bracket starts just above Mean0. highMean grows tenfold until its power meets
            ' the target, and each failing highMean becomes the new lowMean, so the root stays
            ' between them. Example: Mean0 = 2 tries 20 and then 200, with lowMean moving to 20
            ' after the first miss.
            lowMean = .Mean0 * 1.0000001
            highMean = .Mean0 * 10
            upperTrial = AppHelpers.DeepClone(poisson)
            found = 0
            growCount = 1
            Do While 1 = 1
                upperTrial.Mean1 = highMean
                UpdatePower(upperTrial)

                If (upperTrial.Power >= .Power) Then
                    'caught!
                    highMean = upperTrial.Mean1
                    found = 1

                    Exit Do
                Else
                    'still not high enough
                    highMean = highMean * 10

                    lowMean = upperTrial.Mean1

                    growCount = growCount + 1
                    ' After 1000 tenfold growths without reaching the target, the search fails
                    ' through badexit.
                    If (growCount > 1000) Then
                        Exit Do
                    End If
                End If
            Loop

            If found <> 1 Then
                GoTo badexit
            End If

            ' The sentinel powers 10 and -10 hold the gap at 20 or more until both sides have been
            ' hit at least once, so the loop cannot stop on its first halving.
            upperMeetPower = 10
            upperMissPower = -10
            upperStep = 1

            Do While 1 = 1
                ' Bisection keeps highMean as the smallest mean known to meet the power and
                ' lowMean as the largest mean known to miss it. It stops when the powers on the
                ' two sides differ by less than 1e-8, or after 50 halvings.
                upperTrial.Mean1 = (lowMean + highMean) / 2
                UpdatePower(upperTrial)

                If (upperTrial.Power >= .Power) Then
                    'caught!
                    highMean = upperTrial.Mean1
                    upperMeetPower = upperTrial.Power
                Else
                    'still not high enough
                    lowMean = upperTrial.Mean1
                    upperMissPower = upperTrial.Power
                End If

                upperGap = upperMeetPower - upperMissPower
                If (upperGap < 0.00000001) Then
                    'close enough...quit
                    Exit Do
                End If

                upperStep = upperStep + 1
                If (upperStep > 50) Then
                    Exit Do
                End If
            Loop

            ' The meeting side is reported, so the returned mean reaches at least the target
            ' power. UpdatePower then overwrites I, AlphaActual, Power and Beta for that mean.
            .Mean1 = highMean
            UpdatePower(poisson)
        End With

        GoTo endall

case1:
        ' For a lower alternative the root lies between a near-zero mean and just below Mean0. The
        ' lower-tail power falls as the mean rises, so if even 1e-20 misses the target, no Mean1
        ' in range can meet it.
        meetMean = 1.0E-20
        missMean = poisson.Mean0 * 0.999999999
        lowerTrial = AppHelpers.DeepClone(poisson)
        lowerTrial.Mean1 = meetMean
        UpdatePower(lowerTrial)
        If (lowerTrial.Power < poisson.Power) Then
            GoTo badexit
        End If


        With poisson
            missPower = -10
            meetPower = 10
            lowerStep = 1

            ' This is the mirror of the upper bisection. meetMean holds the largest mean known to
            ' meet the power, and missMean holds the smallest mean known to miss it.
            Do While 1 = 1
                lowerTrial.Mean1 = (meetMean + missMean) / 2
                UpdatePower(lowerTrial)

                If (lowerTrial.Power >= .Power) Then
                    'caught!
                    meetMean = lowerTrial.Mean1
                    meetPower = lowerTrial.Power
                Else
                    'still not high enough
                    missMean = lowerTrial.Mean1
                    missPower = lowerTrial.Power
                End If

                lowerGap = meetPower - missPower
                If (lowerGap < 0.00000001) Then
                    'close enough...quit
                    Exit Do
                End If

                lowerStep = lowerStep + 1
                If (lowerStep > 50) Then
                    Exit Do
                End If
            Loop

            .Mean1 = meetMean
            UpdatePower(poisson)

        End With


        GoTo endall

badexit:
        With poisson
            ' N of -1 and the MinDoubleLimit sentinel mark a failed search. Power is set to the
            ' sentinel so that endall keeps Beta at the sentinel as well.
            .N = -1
            .AlphaActual = AppGlobals.MinDoubleLimit
            .Power = AppGlobals.MinDoubleLimit
            .Beta = AppGlobals.MinDoubleLimit
            .Mean1 = AppGlobals.MinDoubleLimit
        End With

endall:
        With poisson
            ' Beta follows Power here, except that a sentinel Power must not become 1 minus the
            ' sentinel.
            If (.Power = AppGlobals.MinDoubleLimit) Then
                .Beta = AppGlobals.MinDoubleLimit
            Else
                .Beta = 1 - .Power
            End If
        End With

    End Sub

    Public Sub UpdatePower(ByRef poisson As PassStructures.Poisson1Structure)


        Dim nullMean As Double
        nullMean = poisson.N * _
                poisson.Mean0
        Select Case poisson.AltHypo
            Case 1
                GoTo case1
            Case 2
                GoTo case2
            Case Else
                GoTo endcommon
        End Select


case1:

        ' PoissonQuantile with tail 0 gives the largest count whose lower cumulative probability
        ' stays within AlphaTarget, or -1 when even a count of 0 exceeds it.
        poisson.I = PoissonQuantile(0, _
                                    poisson.AlphaTarget, _
                                    nullMean)

        Dim done As Boolean
        done = False
        Do While (1 = 1)
            poisson.AlphaActual = _
                PoissonCumulative(0, _
                      poisson.I, _
                      nullMean)

            If (poisson.AlphaActual _
                       > poisson.AlphaTarget) Then
                'Too high
                'Try decreasing by 1
                poisson.I = poisson.I - 1
                If (poisson.I < 0) Then
                    poisson.AlphaActual = 0
                    done = True
                End If
            Else
                done = True
            End If

            If done = True Then
                Exit Do
            End If
        Loop
        ' Example: N = 1, Mean0 = 5 and AlphaTarget = 0.05 give I = 1 and AlphaActual about
        ' 0.0404. With Mean1 = 1 the power is P(X <= 1; 1), about 0.736.
        poisson.Power = PoissonCumulative(0, poisson.I, _
                                             poisson.N * _
                                             poisson.Mean1)
        GoTo endcommon

case2:

        poisson.I = PoissonQuantile(1, _
                                    poisson.AlphaTarget, _
                                    nullMean)

        poisson.AlphaActual = PoissonCumulative(1, _
                              poisson.I, _
                              nullMean)

        poisson.Power = PoissonCumulative(1, _
                                          poisson.I, _
                                          poisson.N * _
                                          poisson.Mean1)

endcommon:
        ' Both tails and an unknown AltHypo pass through here, so Beta is reset from the current
        ' Power on every path.
        poisson.Beta = 1 - poisson.Power

    End Sub

    ''' <summary>
    ''' Finds N for the target alpha and power by trying critical counts k = 1, 2, ... up to
    ''' AppGlobals.RowHeight. For each k, the alpha condition and the power condition each become a
    ''' bound on N: a chi-square quantile with 2k degrees of freedom divided by twice the relevant
    ''' mean. This follows the identity that links Poisson tail sums to chi-square tails. The first
    ''' k whose bounds enclose an integer fixes I, and N is the smallest such integer.
    ''' </summary>
    Public Sub ComputeRequiredN(ByRef poisson As PassStructures.Poisson1Structure)

        Dim nFromPower As Double, nFromAlpha As Double
        Dim degreesFreedom As Double
        Dim k As Double, k2 As Double

        Select Case poisson.AltHypo
            Case 1
                GoTo case1

            Case 2
                GoTo case2

            Case Else
                GoTo endall

        End Select


case1:
        With poisson
            ' A lower alternative needs Mean1 below Mean0; equal or reversed means fail with N =
            ' -1.
            If Not (.Mean0 > .Mean1) Then GoTo nosol

            For k2 = 1 To AppGlobals.RowHeight
                degreesFreedom = 2 * k2
                .I = k2
                nFromPower = SpecialFunctions2.ChiSquareQuantile(.Beta, _
                                                            degreesFreedom) / _
                                                            (2 * .Mean1)

                nFromAlpha = SpecialFunctions2.ChiSquareQuantile(1 - .AlphaTarget, _
                                                                      degreesFreedom) / _
                                                                      (2 * .Mean0)

                ' nFromAlpha is the lower bound on N and nFromPower the upper bound. The loop
                ' stops once ceiling(nFromAlpha) fits under nFromPower.
                If HasIntegerInRange(nFromAlpha, nFromPower) Then
                    Exit For
                End If

            Next

            ' Here the rejection region is a count of at most I - 1, that is below k, whereas
            ' UpdatePower's AltHypo 1 rejects counts at most I. Alpha and power are recomputed
            ' exactly with PoissonCumulative instead of taken from the chi-square bounds.
            .N = CInt(System.Math.Ceiling(nFromAlpha))
            .AlphaActual = PoissonCumulative(0, .I - 1, .N * .Mean0)
            .Power = PoissonCumulative(0, .I - 1, .N * .Mean1)
        End With
        GoTo endall
nosol:
        With poisson
            .N = -1
            .AlphaActual = AppGlobals.MinDoubleLimit
            .Power = AppGlobals.MinDoubleLimit
            .Beta = AppGlobals.MinDoubleLimit
        End With
        GoTo endall
case2:

        With poisson
            If Not (.Mean0 < .Mean1) Then GoTo nosol2

            ' For an upper alternative the roles swap. nFromPower is the lower bound and
            ' nFromAlpha the upper bound, and the region is a count of at least I = k, as in
            ' UpdatePower's AltHypo 2.
            For k = 1 To AppGlobals.RowHeight
                degreesFreedom = 2 * k
                .I = k
                nFromPower = SpecialFunctions2.ChiSquareQuantile(.Power, _
                                                           degreesFreedom) / _
                                                           (2 * .Mean1)

                nFromAlpha = SpecialFunctions2.ChiSquareQuantile(.AlphaTarget, _
                                                                      degreesFreedom) / _
                                                                      (2 * .Mean0)

                ' Example: bounds 3.2 and 4.1 stop the loop with N = 4. Bounds 3.2 and 3.9 hold no
                ' integer, so the next k is tried.
                If HasIntegerInRange(nFromPower, nFromAlpha) Then
                    Exit For
                End If

            Next

            .N = CInt(System.Math.Ceiling(nFromPower))
            .AlphaActual = PoissonCumulative(1, .I, .N * .Mean0)
            .Power = PoissonCumulative(1, .I, .N * .Mean1)
        End With
        GoTo endall
nosol2:
        With poisson
            .N = -1
            .AlphaActual = AppGlobals.MinDoubleLimit
            .Power = AppGlobals.MinDoubleLimit
            .Beta = AppGlobals.MinDoubleLimit
        End With

endall:
        With poisson
            If (.Power = AppGlobals.MinDoubleLimit) Then
                .Beta = AppGlobals.MinDoubleLimit
            Else
                .Beta = 1 - .Power
            End If
        End With

    End Sub


    ''' <summary>
    ''' Returns P(X &lt;= count) for tail 0 and P(X &gt;= count) for tail 1, with X Poisson of the
    ''' given mean. Any other tail, or a mean of 0 or less, returns 0. Terms are built in log space,
    ''' log P(k) = log P(k-1) + log(mean) - log(k), starting from -mean, which avoids forming mean^k
    ''' and k! directly. A fractional count acts like its floor because the loop steps by 1.
    ''' </summary>
    Public Function PoissonCumulative(ByVal tail As Integer, ByVal count As Double, _
                                      ByVal mean As Double) As Double
        Dim logMean As Double, lastIndex As Double
        Dim ii As Double
        Dim logTerm As Double

        If (mean <= 0) Then
            PoissonCumulative = 0
            Exit Function
        End If
        Select Case tail
            Case 0
                GoTo case0
            Case 1
                GoTo case1
            Case Else
                GoTo clampit
        End Select

case0:
        'lesser
        If count < 0 Then
            PoissonCumulative = 0
            GoTo clampit
        End If

        ' Example: mean 5 and count 1 sum e^-5, about 0.0067, and 5e^-5, about 0.0337, for about
        ' 0.0404.
        logMean = System.Math.Log(mean)
        PoissonCumulative = 0
        lastIndex = count
        If lastIndex >= 0 Then
            For ii = 0 To lastIndex
                'Calculate Pois(I=ii, Mean=mean)
                If ii > 0 Then
                    logTerm = logTerm + logMean - System.Math.Log(ii)
                Else
                    logTerm = -mean
                End If
                PoissonCumulative = PoissonCumulative + System.Math.Exp(logTerm)
            Next ii
        End If

        GoTo clampit

case1:
        If count < 0 Then  'All possibilities are covered, so the CDF=1 for all x<0
            PoissonCumulative = 1
            GoTo clampit
        End If

        logMean = System.Math.Log(mean)
        PoissonCumulative = 0
        ' The upper tail is the complement of the lower sum up to count - 1. Count 0 therefore
        ' gives 1 - 0 = 1, and mean 5 with count 2 gives 1 - 0.0404 = 0.9596.
        lastIndex = count - 1
        If lastIndex >= 0 Then
            For ii = 0 To lastIndex
                'Calculate Pois(I=ii, Mean=mean)
                If ii > 0 Then
                    logTerm = logTerm + logMean - System.Math.Log(ii)
                Else
                    logTerm = -mean
                End If
                PoissonCumulative = PoissonCumulative + System.Math.Exp(logTerm)
            Next ii
        End If
        PoissonCumulative = 1 - PoissonCumulative

clampit:
        ' Rounding in the sum or the complement can land slightly outside [0, 1]; the value is
        ' clamped back into that range.
        If PoissonCumulative < 0 Then
            PoissonCumulative = 0
        End If
        If PoissonCumulative > 1 Then
            PoissonCumulative = 1
        End If
    End Function

    ''' <summary>
    ''' Tail 0 scans counts from 0 up to AppGlobals.RowHeight, accumulating the lower cumulative
    ''' probability. It returns the last count whose cumulative probability does not exceed alpha,
    ''' or -1 when e^-mean already does. Example: mean 5 and alpha 0.05 give 0.0404 at 1 and 0.1247
    ''' at 2, so 1 is returned. Any tail other than 0 or 1 returns 0.
    ''' </summary>
    Public Function PoissonQuantile(ByVal tail As Integer, _
                                    ByVal alpha As Double, _
                                    ByVal mean As Double) As Double
        Dim k As Double, cumulative As Double, logTerm As Double, threshold As Double, logMean As Double
        Select Case tail
            Case 0

                For k = 0 To AppGlobals.RowHeight
                    If k = 0 Then
                        threshold = alpha
                        logMean = System.Math.Log(mean)
                        logTerm = -mean
                        cumulative = System.Math.Exp(logTerm)
                        If (cumulative > threshold) Then
                            PoissonQuantile = -1
                            cumulative = 0
                            Exit For
                        Else
                            PoissonQuantile = 0
                            Continue For
                        End If
                    End If

                    logTerm += logMean - System.Math.Log(k)
                    cumulative += System.Math.Exp(logTerm)

                    If (cumulative > threshold) Then
                        PoissonQuantile = k - 1
                        Exit For
                    End If
                Next

                Exit Function
            Case 1
                threshold = 1 - alpha
                PoissonQuantile = _
                    SpecialFunctions2.PoissonQuantile(0, _
                                                      threshold, _
                                                      mean) + 1
        End Select

    End Function
    ''' <summary>
    ''' True when the closed interval from lower to upper contains an integer, tested by
    ''' ceiling(lower) &lt;= upper. Example: (3.2, 4.1) is true through 4, (3.2, 3.9) is false, (4,
    ''' 4) is true, and a reversed pair is false.
    ''' </summary>
    Public Function HasIntegerInRange(ByVal lower As Double, _
                                      ByVal upper As Double) As Boolean
        Dim lowerCeiling As Double
        HasIntegerInRange = False

        If lower <= upper Then
            lowerCeiling = System.Math.Ceiling(lower)
            If lowerCeiling <= upper Then
                HasIntegerInRange = True
            End If
        End If
    End Function

End Module
''' <summary>
''' Odds-ratio helpers: root bracketing around 1 for ExactOddsMath, table row unpacking, and a
''' normal-approximation sample size with its inverse power.
''' </summary>
Module PassLogRegSolver

    ''' <summary>
    ''' Copies the twelve scalar inputs into values(1) to values(12) and brackets a sign change of
    ''' ExactOddsMath.EvaluateModelCase in its second argument. The bracket then goes to
    ''' BrentRootWithLogging with tolerance 1e-8, and the root is stored in param2. searchMode 1
    ''' searches above 1; any other mode searches below 1. This method never writes values(13), so
    ''' param5 takes whatever the called routines leave there.
    ''' </summary>
    Public Sub SearchBoundary(ByRef searchMode As Integer, ByRef caseIndex As Integer, _
                              ByRef param1 As Double, ByRef param2 As Double, _
                              ByRef param3 As Double, ByRef param4 As Double, _
                              ByRef param5 As Double, ByRef param6 As Double, _
                              ByRef param7 As Double, ByRef param8 As Double, _
                              ByRef param9 As Integer, ByRef param10 As Integer, _
                              ByRef param11 As Double, ByRef param12 As Double, _
                              ByRef IC As PASS_2010.PanelFrm)

        Dim previousValue As Double
        Dim values(13) As Double
        values(1) = param1
        values(2) = param2
        values(3) = param3
        values(4) = param4
        values(5) = param5
        values(6) = param6
        values(7) = param7
        values(8) = param8
        values(9) = param9
        values(10) = param10
        values(11) = param11
        values(12) = param12
        Dim lowValue As Double, highValue As Double
        Dim stepCount As Integer, digit As Integer
        Dim lowerBound As Double
        Dim exponent As Integer
        Dim tolerance As Double = 0.00000001
        Dim upperBound As Double

        If searchMode = 1 Then
            ' The bracket grows upward: lowerBound stays just above 1 while upperBound is
            ' multiplied by 10 up to ten times (11, 110, ... 1.1e10). Growth stops at the first
            ' upperBound whose sign is opposite to that at lowerBound.
            lowerBound = 1.000000001
            upperBound = 1.1
            lowValue = System.Math.Sign(ExactOddsMath.EvaluateModelCase(10, lowerBound, values, caseIndex, IC))
            For stepCount = 1 To 10
                upperBound *= 10
                highValue = System.Math.Sign(ExactOddsMath.EvaluateModelCase(10, upperBound, values, caseIndex, IC))
                ' Math.Sign gives -1, 0 or 1, so a zero sum with a nonzero lowValue means
                ' highValue = -lowValue. A zero at either end does not count as a bracket.
                If System.Math.Abs(lowValue + highValue) = 0 And Not (lowValue = 0) Then
                    Exit For
                End If
            Next
            ' If no sign change was found, Brent is still called with the last and largest
            ' upperBound.
            param2 = ExactOddsMath.BrentRootWithLogging(10, 0, lowerBound, upperBound, tolerance, values, caseIndex, IC)
            param5 = values(13)
        Else
            ' The downward search keeps upperBound just below 1 and walks lowerBound through 0.9,
            ' 0.8, ... 0.1, then 0.09 ... 0.01, and so on down to 1e-6.
            upperBound = 0.99999999
            highValue = System.Math.Sign(ExactOddsMath.EvaluateModelCase(10, upperBound, values, caseIndex, IC))
            lowerBound = 0.9
            digit = 1
            exponent = 0
            For stepCount = 1 To 54
                ' stepCount maps to a digit that cycles 1 to 9 six times, and each return to 1
                ' adds one decade, with lowerBound = (10 - digit) * 10^-exponent. Example: step 12
                ' gives digit 3 and exponent 2, so 7 * 0.01 = 0.07.
                Select Case stepCount
                    Case 1 To 9
                        digit = stepCount
                    Case 10 To 18
                        digit = stepCount - 9
                    Case 19 To 27
                        digit = stepCount - 18
                    Case 28 To 36
                        digit = stepCount - 27
                    Case 37 To 45
                        digit = stepCount - 36
                    Case Else
                        digit = stepCount - 45
                End Select
                If digit = 1 Then
                    exponent = exponent + 1
                End If
                lowerBound = (10 - digit) * 10 ^ (-exponent)
                lowValue = ExactOddsMath.EvaluateModelCase(10, lowerBound, values, caseIndex, IC)
                ' The raw value, before its sign is taken, is compared with the previous step, and
                ' a rise while moving down ends the walk. previousValue starts at 0, so without
                ' the stepCount > 5 guard a positive first value would end the walk at once.
                If lowValue > previousValue And stepCount > 5 Then
                    Exit For
                End If
                previousValue = lowValue
                lowValue = System.Math.Sign(lowValue)
                If System.Math.Abs(lowValue + highValue) = 0 And Not (lowValue = 0) Then
                    Exit For
                End If
            Next
            ' Brent uses whatever lowerBound the walk stopped at, including 1e-6 when the walk ran
            ' to the end.
            param2 = ExactOddsMath.BrentRootWithLogging(10, 0, lowerBound, upperBound, tolerance, values, caseIndex, IC)
            param5 = values(13)
        End If
    End Sub

    ''' <summary>
    ''' Resets both flags to 0 and reads rows 1 to 7 of column index into mu0, mu1, PI1, freq1,
    ''' freq2, orx and ory, in that order. v1 becomes 1 - freq1 only when freq1 is positive;
    ''' otherwise the caller's v1 is kept. BCutL and BCutU are set to the MinDoubleLimit sentinel,
    ''' and alphaBin is not touched.
    ''' </summary>
    Public Sub LoadRowParameters(ByRef flag1 As Integer, _
                                 ByRef flag2 As Integer, _
                                 ByRef index As Integer, _
                                 ByRef BCutL As Double, ByRef BCutU As Double, _
                                 ByRef mu0 As Double, ByRef mu1 As Double, _
                                 ByRef orx As Double, ByRef ory As Double, _
                                 ByRef PI1 As Double, ByRef freq1 As Double, _
                                 ByRef freq2 As Double, _
                                 ByRef TwoByTwoTable(,) As Double, _
                                 ByRef v1 As Double, ByRef alphaBin As SampleSizeTypes.PassLogRegType)


        flag1 = 0
        flag2 = 0

        mu0 = TwoByTwoTable(1, index)
        mu1 = TwoByTwoTable(2, index)
        PI1 = TwoByTwoTable(3, index)
        freq1 = TwoByTwoTable(4, index)
        freq2 = TwoByTwoTable(5, index)
        orx = TwoByTwoTable(6, index)
        ory = TwoByTwoTable(7, index)
        If (freq1 > 0) Then
            v1 = 1 - freq1
        End If
        BCutL = AppGlobals.MinDoubleLimit
        BCutU = AppGlobals.MinDoubleLimit
    End Sub

    ''' <summary>
    ''' Computes n = (u * lamda00 + z * lamda10)^2 * Phi / (NLast * probability * log(oddsRatio)^2 *
    ''' (1 - r2)). Here u comes from ComputeHalfAdjustedValue for alpha and AltHypo, and z is the
    ''' normal quantile at 1 - v1. lamda00 and lamda10 come from ComputeDistributionSpread at 0 and
    ''' 1 with the same XType, log odds ratio, A1 and A2.
    ''' </summary>
    Public Sub ComputeSampleSize(ByRef sampleSize As Double, _
                                 ByRef oddsRatio As Double, _
                                 ByRef probability As Double, _
                                 ByRef alpha As Double, _
                                 ByRef v1 As Double, ByRef NLast As Double, _
                                 ByRef r2 As Double, _
                                 ByRef alphaBin As SampleSizeTypes.PassLogRegType, _
                                 ByRef IC As PASS_2010.PanelFrm)

        Dim u1alpha As Double
        Dim lamda00 As Double, lamda10 As Double
        Call LogisticModule.ComputeHalfAdjustedValue(alpha, _
                                                     alphaBin.AltHypo, _
                                                     u1alpha)

        Dim a1 As Double, comp As Double, a3 As Double

        a1 = 1 - v1
        comp = SpecialFunctions2.NormalQuantileIterative(a1)
        a3 = System.Math.Log(oddsRatio)

        lamda00 = ModelAnalysis.ComputeDistributionSpread(0, _
                                                          alphaBin.XType, a3, _
                                                          alphaBin.A1, alphaBin.A2)
        lamda10 = ModelAnalysis.ComputeDistributionSpread(1, _
                                                          alphaBin.XType, a3, _
                                                          alphaBin.A1, alphaBin.A2)

        sampleSize = System.Math.Pow(u1alpha * lamda00 + comp * lamda10, 2)
        sampleSize = sampleSize * alphaBin.Phi / NLast _
                                 / probability _
                                 / a3 / a3 / (1 - r2)


        ' Rounds up to the next whole number: 123.2 becomes 124, while an exact 123 stays 123.
        If sampleSize - Int(sampleSize) > 0 Then
            sampleSize = Int(sampleSize) + 1
        Else
            sampleSize = Int(sampleSize)
        End If
    End Sub


    ''' <summary>
    ''' Inverse of ComputeSampleSize: it recovers the power for a given sampleSize. Solving that
    ''' formula gives sqrt(n * NLast * probability * logOdds^2 * (1 - r2) / phi) = zAlpha * lamda00
    ''' + z * lamda10. So z = (root - zAlpha * lamda00) / lamda10, and power = NormalCdf(z). The
    ''' model settings arrive as separate arguments instead of the alphaBin structure.
    ''' </summary>
    Public Sub ComputeSampleBound(ByRef sampleSize As Double, _
                                  ByRef oddsRatio As Double, _
                                  ByRef probability As Double, _
                                  ByRef power As Double, _
                                  ByRef alpha As Double, _
                                  ByRef NLast As Double, _
                                  ByRef r2 As Double, _
                                  ByRef phi As Double, _
                                  ByRef altHypo As Integer, _
                                  ByRef xType As Integer, _
                                  ByRef a1 As Double, _
                                  ByRef a2 As Double, _
                                  ByRef IC As PASS_2010.PanelFrm)

        Dim logOdds As Double, lamda00 As Double, lamda10 As Double, k1 As Double
        Dim zAlpha As Double
        ' Same alpha quantile as ComputeSampleSize: 1 - alpha/2 when two-sided.
        Call LogisticModule.ComputeHalfAdjustedValue(alpha, altHypo, zAlpha)
        logOdds = System.Math.Log(oddsRatio)

        lamda00 = ModelAnalysis.ComputeDistributionSpread(0, _
                                    xType, logOdds, _
                                    a1, _
                                    a2)

        lamda10 = ModelAnalysis.ComputeDistributionSpread(1, _
                                    xType, logOdds, _
                                    a1, _
                                    a2)
        ' Abs keeps the square-root argument non-negative, so a negative product gives a real root
        ' instead of NaN.
        k1 = System.Math.Sqrt(System.Math.Abs(sampleSize * _
                    NLast * _
                    probability * _
                    logOdds * logOdds * (1 - r2) / phi))

        k1 -= zAlpha * lamda00
        ' A non-positive lamda10 sets k1 to -50, which makes the power effectively 0.
        If (lamda10 > 0) Then
            k1 /= lamda10
        Else
            k1 = -50
        End If

        power = SpecialFunctions2.NormalCdf(k1)

    End Sub


End Module
End Namespace
