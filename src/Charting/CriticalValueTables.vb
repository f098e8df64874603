' Computes statistical power for a design of G groups held in a WilliamsStructure, and searches
' for the sample size or effect size that reaches a target power. LoadParameters fills the
' structure from one column of a scenario matrix. ComputePower turns the group count, per-group N
' and AlphaType into a critical value through LookupCriticalValue, shifts it by the standardized
' effect and converts the result to power. SearchSampleSize and SearchEffectSize take the incoming
' Power as their target and call ComputePower repeatedly on a working structure. They then write
' the chosen N or Delta back and recompute power and Beta for it, or set fields to
' AppGlobals.MinDoubleLimit when no value qualifies.
Namespace Charting
Module CriticalValueTables

    ''' <summary>
    ''' Evaluates a ratio of two quadratics in Frac = 1/Denominator, with one coefficient set for
    ''' each pair of an AlphaRule value and a k from 2 to 10. As Denominator grows, Frac tends to 0
    ''' and the result tends to the numerator's leading constant, e.g. 1.71685923021935 for
    ''' AlphaRuleNone with k = 2. Any Alpha or k outside the table leaves Value at 0.0.
    ''' </summary>
    Function LookupCriticalValue(ByVal Alpha As Integer, ByVal k As Integer, ByVal Denominator As Integer) As Double
        Dim Value As Double
        Value = 0.0
        Dim Frac As Double
        ' A zero or negative Denominator falls back to Frac = 1, the same as Denominator 1, so
        ' there is no division by zero.
        If Denominator > 0 Then
            Frac = 1.0 / Denominator
        Else
            Frac = 1.0
        End If
        Dim Frac2 As Double
        Frac2 = Frac * Frac

        Select Case Alpha
            Case AlphaRule.AlphaRuleNone
                Select Case k
                    Case 2 : Value = (1.71685923021935 + 22.6053156216838 * Frac + 4.01445457350165 * Frac2) / (1.0 + 12.1833755928745 * Frac - 11.2298312986134 * Frac2)
                    Case 3 : Value = (1.73897187448401 + 15.097253311363 * Frac + 3.36234587462293 * Frac2) / (1.0 + 7.6488286384048 * Frac - 7.28332741321635 * Frac2)
                    Case 4 : Value = (1.74963768564344 - 4.02465528397324 * Frac + 0.0163155950924333 * Frac2) / (1.0 - 3.36034951675188 * Frac + 2.50032060787436 * Frac2)
                    Case 5 : Value = (1.75586197261178 - 1.30896011672523 * Frac - 0.103437175054571 * Frac2) / (1.0 - 1.82310386264453 * Frac + 0.870618065965665 * Frac2)
                    Case 6 : Value = (1.76000819957554 - 2.15281964084158 * Frac - 0.147634694146863 * Frac2) / (1.0 - 2.30730388920938 * Frac + 1.36053584223994 * Frac2)
                    Case 7 : Value = (1.76253146595627 - 1.86949025654677 * Frac + 0.134399483613273 * Frac2) / (1.0 - 2.14728660286536 * Frac + 1.31169650088344 * Frac2)
                    Case 8 : Value = (1.76516418619792 + 3.95692717054298 * Frac + 1.56281184055306 * Frac2) / (1.0 + 1.15705503785621 * Frac - 1.59388330251757 * Frac2)
                    Case 9 : Value = (1.76656611615674 + 1.90896849060241 * Frac + 0.89160942759634 * Frac2) / (1.0 - 0.010657422588557 * Frac - 0.641491239756221 * Frac2)
                    Case 10 : Value = (1.76799047923122 + 0.396937318328063 * Frac + 0.384622813552398 * Frac2) / (1.0 - 0.872371828077462 * Frac + 0.0600810429977383 * Frac2)
                End Select
            Case AlphaRule.AlphaRuleFirst
                Select Case k
                    Case 2 : Value = (2.01509359640584 - 1.75485176748031 * Frac + 0.222866023696275 * Frac2) / (1.0 - 2.17388849682575 * Frac + 1.36599557700349 * Frac2)
                    Case 3 : Value = (2.03203263672409 + 10.5158947871284 * Frac + 3.56909803373238 * Frac2) / (1.0 + 3.84629340561271 * Frac - 5.24160263666906 * Frac2)
                    Case 4 : Value = (2.03989082852643 - 2.48886863959122 * Frac + 0.526992011582579 * Frac2) / (1.0 - 2.57125937017482 * Frac + 1.98479971652895 * Frac2)
                    Case 5 : Value = (2.04441016128883 - 2.91436315099733 * Frac + 0.368922320611288 * Frac2) / (1.0 - 2.78850300748006 * Frac + 2.22321581605927 * Frac2)
                    Case 6 : Value = (2.0472210858732 + 4.80095366998606 * Frac + 2.4341066319041 * Frac2) / (1.0 + 0.979078005323272 * Frac - 2.05433497311618 * Frac2)
                    Case 7 : Value = (2.04866854567471 + 3.52521906733655 * Frac + 2.03915332612885 * Frac2) / (1.0 + 0.346275817692166 * Frac - 1.35763184705952 * Frac2)
                    Case 8 : Value = (2.0500389279763 - 0.760967258842531 * Frac + 0.762292015137889 * Frac2) / (1.0 - 1.7567829720081 * Frac + 1.00697796271001 * Frac2)
                    Case 9 : Value = (2.05114149461304 + 0.0318890782060989 * Frac + 0.987514763575485 * Frac2) / (1.0 - 1.37168412668166 * Frac + 0.565185185225074 * Frac2)
                    Case 10 : Value = (2.05223120796912 + 0.370544510905215 * Frac + 1.07897763566872 * Frac2) / (1.0 - 1.20875311247895 * Frac + 0.373484324351875 * Frac2)
                End Select
            Case AlphaRule.AlphaRuleSecond
                Select Case k
                    Case 2 : Value = (2.36570144866822 - 3.97510299856767 * Frac - 0.0227006796841084 * Frac2) / (1.0 - 3.38449449165119 * Frac + 3.13177576024893 * Frac2)
                    Case 3 : Value = (2.37742471460347 + 2.8520915527508 * Frac + 3.19968845664931 * Frac2) / (1.0 - 0.525376035231287 * Frac - 0.699989850181711 * Frac2)
                    Case 4 : Value = (2.38192474751249 - 1.62973522781154 * Frac + 1.19170248349937 * Frac2) / (1.0 - 2.43471952972282 * Frac + 1.89701067073744 * Frac2)
                    Case 5 : Value = (2.38484691446537 - 1.35852706913826 * Frac + 1.24495593994355 * Frac2) / (1.0 - 2.32943203857156 * Frac + 1.72635873035639 * Frac2)
                    Case 6 : Value = (2.38634252901168 - 0.034483982469893 * Frac + 1.88849145705413 * Frac2) / (1.0 - 1.78109148302793 * Frac + 0.97728477724898 * Frac2)
                    Case 7 : Value = (2.38736256291228 - 0.487883321553863 * Frac + 1.76722955754395 * Frac2) / (1.0 - 1.97454082122381 * Frac + 1.26016498833214 * Frac2)
                    Case 8 : Value = (2.38839468009386 - 0.729222280764581 * Frac + 1.74121158975402 * Frac2) / (1.0 - 2.07868469379518 * Frac + 1.41921111984378 * Frac2)
                    Case 9 : Value = (2.38855446969353 - 2.18328024414781 * Frac + 0.770668626866022 * Frac2) / (1.0 - 2.69839216720469 * Frac + 2.22083158585171 * Frac2)
                    Case 10 : Value = (2.38876929422072 - 3.15297573493428 * Frac + 0.0553632402172341 * Frac2) / (1.0 - 3.11367175692141 * Frac + 2.74587316245726 * Frac2)
                End Select
            Case AlphaRule.AlphaRuleThird
                Select Case k
                    Case 2 : Value = (2.60696273586692 - 1.15339352602772 * Frac + 2.0639254967563 * Frac2) / (1.0 - 2.44314137055398 * Frac + 1.9252237549522 * Frac2)
                    Case 3 : Value = (2.61568159186495 + 1.56624921749369 * Frac + 4.04804990674722 * Frac2) / (1.0 - 1.42172634104067 * Frac + 0.380432527173428 * Frac2)
                    Case 4 : Value = (2.61875321800391 + 2.55047126651269 * Frac + 4.27718048142033 * Frac2) / (1.0 - 1.06750497766806 * Frac - 0.273859385811391 * Frac2)
                    Case 5 : Value = (2.62022942000589 - 0.707693685759179 * Frac + 2.54772685959122 * Frac2) / (1.0 - 2.32782016356426 * Frac + 1.74803220315695 * Frac2)
                    Case 6 : Value = (2.62153202704909 + 1.41649210671516 * Frac + 3.85800639798229 * Frac2) / (1.0 - 1.52017367339777 * Frac + 0.473899445413891 * Frac2)
                    Case 7 : Value = (2.62208227550959 + 1.44147013030325 * Frac + 3.89384504480052 * Frac2) / (1.0 - 1.51486085230944 * Frac + 0.460820470512817 * Frac2)
                    Case 8 : Value = (2.62263276629254 + 1.46823362208386 * Frac + 3.93099124422467 * Frac2) / (1.0 - 1.5088631350789 * Frac + 0.446661804422767 * Frac2)
                    Case 9 : Value = (2.62255368352773 - 0.386970531282032 * Frac + 2.59781688638653 * Frac2) / (1.0 - 2.22687217735258 * Frac + 1.5518882486553 * Frac2)
                    Case 10 : Value = (2.62250633937311 - 2.00982832428508 * Frac + 1.42498163876658 * Frac2) / (1.0 - 2.85530446045927 * Frac + 2.52096117384924 * Frac2)
                End Select

        End Select
        Return Value
    End Function

    ''' <summary>
    ''' Reads rows 1 to 6 of column Iteration into Delta, Sigma, G, N, Alpha and Beta, in that
    ''' order. N below 1 is raised to 1, and Power is derived as 1 - Beta so the search routines can
    ''' use it as their target.
    ''' </summary>
    Sub LoadParameters(ByRef Iteration As Integer, ByRef XX As PassStructures.WilliamsStructure, ByRef Scenarios(,) As Double)
        XX.Delta = Scenarios(1, Iteration)
        XX.Sigma = Scenarios(2, Iteration)
        XX.G = Scenarios(3, Iteration)
        XX.N = Scenarios(4, Iteration)
        XX.Alpha = Scenarios(5, Iteration)
        XX.Beta = Scenarios(6, Iteration)   '.1 is 90% power, what we need - used in calcs to come
        If XX.N < 1.0 Then
            XX.N = 1.0
        End If
        XX.Power = 1.0 - XX.Beta
    End Sub

    Sub ComputePower(ByRef T As PassStructures.WilliamsStructure)
        Dim k, D As Integer
        Dim TStat As Double
        ' k is G - 1. The table covers k from 2 to 10 only, so a G outside 3 to 11 yields a
        ' critical value of 0.
        k = T.G - 1

        ' Degrees of freedom G*(N-1), capped at Integer.MaxValue before CInt so the very large N
        ' values tried by the sample-size search cannot overflow the conversion. Example: G = 3, N
        ' = 3 gives D = 6.
        D = CInt(Math.Min(T.G * (T.N - 1.0), Integer.MaxValue))
        ' With G = 3 and N = 2, D = 3, so power is reported as 0 and Beta as 1 without a table
        ' lookup.
        If D < 5 Then   'the case 5 works in all cases. to make cut-off higher than 5 change this value to 8
            GoTo TooLittlePower
        End If

        ' The table is chosen by AlphaType, not by the Alpha field read from the scenario.
        TStat = LookupCriticalValue(T.AlphaType, k, D)

        ' Subtracts the standardized shift Delta / (Sigma * sqrt(2/N)). For example, Delta = 1,
        ' Sigma = 1 and N = 8 give 1 / 0.5 = 2, so a critical value of 2.2 becomes 0.2.
        TStat = TStat - T.Delta / (T.Sigma * Math.Sqrt(2.0 / T.N))
        ' Power is the upper tail beyond the shifted statistic, and Beta is kept as its
        ' complement.
        T.Power = 1.0 - SpecialFunctions2.NormalCdf(TStat)
        T.Beta = 1.0 - T.Power
        Exit Sub
' Reached only from the D < 5 test.
TooLittlePower:
        T.Power = 0
        T.Beta = 1
    End Sub

    ''' <summary>
    ''' Finds the smallest whole N whose power reaches the incoming T1.Power in two phases. It grows
    ''' N by factors of ten from 1000 until power is reached, then bisects between the last failing
    ''' and first passing values.
    ''' </summary>
    Sub SearchSampleSize(ByRef T1 As PassStructures.WilliamsStructure)
        Dim T As PassStructures.WilliamsStructure
        Dim Found As Integer, Max As Double, Min As Double, NewValue As Double, Temp As Integer, LoopCounter As Integer, High As Double, Low As Double
        ' this subroutine will get a copy of the initial scenario in " T " and change " N " until
        ' the power of the copy equals or exceeds T1.Power.  In other words, T1.Power
        ' will be used as the power that we want to equal or surpass.  We'll keep cutting N
        ' until we get T1.Power.

        Min = 1.0E-20
        Max = 1000.0
        Found = 0
        T = AppHelpers.DeepClone(T1)
        ' Min ends as the last N that fell short. If 1000 already passes, Min stays 1e-20 and the
        ' bisection searches from near zero up to 1000.
        For Temp = 1 To 1000
            T.N = Max
            ComputePower(T)
            If T.Power >= T1.Power Then
                Max = T.N
                Found = 1
                Exit For
            Else
                Max = Max * 10
                Min = T.N
            End If
        Next Temp

        If Found = 1 Then
            ' High and Low start 20 apart, so the power-gap exit below cannot fire until both a
            ' passing and a failing trial have been seen.
            High = 10
            Low = -10
            For LoopCounter = 1 To 50   'at 50 passes we will have this many times as many iterations: 2^50/2^10  which should be plenty
                ' A gap of 1 means adjacent whole numbers, so Max is the answer. With Min at
                ' 1e-20, 1 - 1e-20 also equals 1.0 in Double arithmetic, so Max = 1 ends here too.
                If (Max - Min) = 0.0 Then Exit For
                If (Max - Min) = 1.0 Then
                    T.N = Max
                    Exit For
                End If

                ' Midpoint rounded to a whole N; e.g. Min = 1e-20 and Max = 1000 give 500.
                ' Math.Round uses banker's rounding on exact halves.
                T.N = Math.Round((Min + Max) / 2)
                ComputePower(T)
                If T.Power >= T1.Power Then
                    Max = T.N
                    High = T.Power
                Else
                    Min = T.N
                    Low = T.Power
                End If

                ' Stops once the powers on either side of the bracket differ by less than 1e-8,
                ' even if the N gap is still wider than 1.
                NewValue = High - Low
                If (NewValue < 0.00000001) Then Exit For
            Next LoopCounter
            ' Max only ever holds a value that passed, so T1 takes it, and ComputePower overwrites
            ' the target power with the achieved one.
            T1.N = Max
            ComputePower(T1)
        Else
            'Couldn't possibly find a suitable sample size for these parameters
            T1.N = AppGlobals.MinDoubleLimit
            ' Every output field, Alpha included, is set to the MinDoubleLimit sentinel, which the
            ' check below tests for.
            T1.Alpha = AppGlobals.MinDoubleLimit
            T1.Power = AppGlobals.MinDoubleLimit
            T1.Beta = AppGlobals.MinDoubleLimit
        End If
        ' Keeps the sentinel in Beta on failure. On success, Beta is again 1 - Power.
        If T1.Power = AppGlobals.MinDoubleLimit Then
            T1.Beta = AppGlobals.MinDoubleLimit
        Else
            'Ordinary to solve for beta (the type II error rate, because all of the action is in that part of the normal curve
            T1.Beta = 1.0 - T1.Power
        End If
    End Sub

    ''' <summary>
    ''' Same two-phase search as SearchSampleSize, but over a continuous Delta. There is no rounding
    ''' and no gap test, so only the 1e-8 power-gap test or the 50-pass limit ends the bisection.
    ''' </summary>
    Sub SearchEffectSize(ByRef T1 As PassStructures.WilliamsStructure)

        Dim T As PassStructures.WilliamsStructure
        Dim Found As Integer, Max As Double, Min As Double, NewValue As Double
        Dim Temp As Integer, LoopCounter As Integer, High As Double, Low As Double
        ' this subroutine will get a copy of the initial scenario in " T " and change " Delta " until
        ' the power of the copy equals or exceeds T1.Power.  In other words, T1.Power
        ' will be used as the power that we want to equal or surpass.  We'll keep cutting Delta
        ' until we get T1.Power.

        Min = 1.0E-20
        Max = 1000.0
        Found = 0
        T = AppHelpers.DeepClone(T1)
        ' Tries Delta = 1000, 10000 and so on, with Min recording the last Delta that fell short.
        For Temp = 1 To 1000
            T.Delta = Max
            ComputePower(T)
            If T.Power >= T1.Power Then
                Max = T.Delta
                Found = 1
                Exit For
            Else
                Max = Max * 10
                Min = T.Delta
            End If
        Next Temp

        If Found = 1 Then
            High = 10
            Low = -10
            For LoopCounter = 1 To 50   'at 50 passes we will have this many times as many iterations: 2^50/2^10  which should be plenty
                ' Unrounded midpoint. If 1000 passes at once, 50 halvings narrow the bracket to
                ' about 1000 / 2^50, near 8.9e-13.
                T.Delta = (Min + Max) / 2
                ComputePower(T)
                If T.Power >= T1.Power Then
                    Max = T.Delta
                    High = T.Power
                Else
                    Min = T.Delta
                    Low = T.Power
                End If

                NewValue = High - Low
                If (NewValue < 0.00000001) Then Exit For
            Next LoopCounter
            ' Max is the smallest passing Delta found, so the reported power is at least the
            ' target.
            T1.Delta = Max
            ComputePower(T1)
        Else
            'Couldn't possibly find a suitable effect size for these parameters
            T1.Delta = AppGlobals.MinDoubleLimit
            T1.Alpha = AppGlobals.MinDoubleLimit
            T1.Power = AppGlobals.MinDoubleLimit
            T1.Beta = AppGlobals.MinDoubleLimit
        End If
        If T1.Power = AppGlobals.MinDoubleLimit Then
            T1.Beta = AppGlobals.MinDoubleLimit
        Else
            'Ordinary to solve for beta (the type II error rate, because all of the action is in that part of the normal curve
            T1.Beta = 1.0 - T1.Power
        End If
    End Sub

    ''' <summary>
    ''' Implicit values 0 to 3. LookupCriticalValue receives AlphaType as an Integer, matches it
    ''' against these and returns 0 for anything else.
    ''' </summary>
    Enum AlphaRule
        AlphaRuleNone
        AlphaRuleFirst
        AlphaRuleSecond
        AlphaRuleThird
    End Enum

End Module
End Namespace
