' Runs an exact test on a 2 by 2 table of counts held in a ParameterSet and writes every result
' back into that same object. ComputeTableTest reads the four cells from Param1 to Param4. It
' fills in a continuity-corrected chi-square statistic and its probability, the phi correlation,
' and three exact p-values summed over all tables that share the observed row and column totals.
' AccumulateLogFactorials supplies the log binomial coefficients for the observed table and for
' the first enumerated table, and later tables are reached by a ratio update.
Imports System.Math

Namespace Charting
    Module TableTests
        'This code implements the FISHER procedure.

        Public Sub ComputeTableTest(ByRef parms As ModelData.ParameterSet)
            'Computes the probabilities of the 2 by 2 table and of all attainable
            '   tables with the same marginals.

            Dim sum As Double = parms.Param1 + parms.Param2
            ' Param1 and Param2 form the first row and Param3 and Param4 the second, so sum and
            ' sum2 are the row totals and t and t2 the column totals.
            Dim sum2 As Double = parms.Param3 + parms.Param4
            Dim t As Double = parms.Param1 + parms.Param3
            Dim t2 As Double = parms.Param2 + parms.Param4
            Dim total As Double = sum + sum2

            'An empty row or column ends the test
            If (sum <= 0.0# Or sum2 <= 0.0#) Or t <= 0.0# Or t2 <= 0.0# Then
                ' Count 1 marks that no statistics were computed; the normal path sets it to 0.
                parms.Count = 1
                Exit Sub
            End If

            Dim expect1 As Double
            Dim expect2 As Double
            Dim expect3 As Double
            Dim expect4 As Double
            Dim logCoef1 As Double
            Dim logCoef2 As Double
            Dim logCoef3 As Double
            ' Each expected count is the row total times the column total over the grand total;
            ' cells 3, 1, 1, 3 give expect1 = 4/8·4 = 2.
            expect1 = sum / total * t
            expect4 = sum2 / total * t2
            expect2 = sum / total * t2
            expect3 = sum2 / total * t

            'Calculate chi-squared statistic
            If (expect1 > 0) Then
                ' Subtracting 0.5 from each absolute deviation is the Yates continuity correction.
                ' With the 3, 1, 1, 3 table each cell adds (1 − 0.5)²/2 = 0.125, giving Param14 =
                ' 0.5.
                parms.Param14 = (Abs(parms.Param1 - expect1) - 0.5) ^ 2 / expect1
            Else : parms.Param14 = 0.0#
            End If
            If (expect2 > 0) Then
                parms.Param14 += (Abs(parms.Param2 - expect2) - 0.5) ^ 2 / expect2
            End If
            If (expect3 > 0) Then
                parms.Param14 += (Abs(parms.Param3 - expect3) - 0.5) ^ 2 / expect3
            End If
            If (expect4 > 0) Then
                parms.Param14 += (Abs(parms.Param4 - expect4) - 0.5) ^ 2 / expect4
            End If
            parms.Param15 = 1.0# - SpecialFunctions2.ChiSquareCdf(parms.Param14, 1.0#) 'Chi-squared probability


            parms.Count = 0

            'Calculate correlation
            parms.Param10 = Sqrt(sum) * Sqrt(sum2) * Sqrt(t) * Sqrt(t2)
            ' Param10 first holds the product of the square roots of the four margins and is then
            ' reused as the denominator of ad − bc, giving the phi coefficient; for 3, 1, 1, 3
            ' that is (9 − 1)/16 = 0.5.
            parms.Param10 = (parms.Param1 * parms.Param4 - _
               parms.Param2 * parms.Param3) / parms.Param10

            Call AccumulateLogFactorials(parms.Param1, parms.Param3, logCoef1)
            Call AccumulateLogFactorials(parms.Param2, parms.Param4, logCoef2)
            Call AccumulateLogFactorials(sum, sum2, logCoef3)
            AppHelpers.ShowErrorInReport()

            'Calculate the probability of the input table
            Dim p10 As Double
            ' The observed table's probability is C(t, Param1)·C(t2, Param2)/C(total, sum), formed
            ' in logs so the factorials cannot overflow; for 3, 1, 1, 3 that is 4·4/70 ≈ 0.229.
            p10 = logCoef1 + logCoef2 - logCoef3
            Dim pTable As Double
            pTable = Exp(p10)

            'Observed difference of the proportions
            Dim prop1 As Double
            prop1 = parms.Param1 / sum
            Dim prop2 As Double
            prop2 = parms.Param3 / sum2
            Dim obs As Double
            obs = prop1 - prop2
            'Min and max values given the observed marginals
            Dim pMin As Double
            ' The first cell can range only where every other cell stays non-negative: from sum +
            ' t − total up to the smaller of sum and t. For 3, 1, 1, 3 that range is 0 to 4.
            pMin = sum + t - total
            If (pMin < 0.0#) Then pMin = 0.0#
            Dim pMax As Double
            If (sum < t) Then
                pMax = sum
            Else
                pMax = t
            End If

            'Initialize p-values and table counter
            parms.Param7 = 0.0#
            parms.Param8 = 0.0#
            parms.Param9 = 0.0#
            ' tabcnt at −1 makes the first loop pass compute its probability directly from
            ' binomial coefficients.
            Dim tabcnt As Integer = -1


            'Loop through all possible outcomes
            p10 = 0.0#

            Dim X1 As Double
            Dim Y1 As Double
            Dim z As Double
            Dim u As Double
            Dim v As Double
            Dim w As Double
            Dim lastY As Double
            Dim lastZ As Double
            Dim p1k As Double


            For X1 = pMin To pMax
                Dim q As Double
                q = X1 Mod 100
                If q = 0 Then
                    AppHelpers.ShowErrorInReport()
                End If
                ' Y1, z and u fill the other cells from the fixed margins, so v always equals sum
                ' and w always equals sum2.
                Y1 = sum - X1
                z = t - X1
                u = total - X1 - Y1 - z

                v = X1 + Y1
                w = z + u


                'Calculate the other table parameters
                parms.Param12 = X1 / v
                parms.Param13 = z / w
                parms.Param11 = parms.Param12 - parms.Param13

                'At the first table the probability is calculated directly
                If tabcnt <> 0 Then

                    tabcnt = 0
                    Call AccumulateLogFactorials(X1, z, logCoef1)
                    Call AccumulateLogFactorials(Y1, u, logCoef2)
                    Call AccumulateLogFactorials(v, w, logCoef3)

                    'Calculate probability for this table
                    p10 = logCoef1 + logCoef2 - logCoef3
                Else
                    'Update the probability from the previous table
                    If (lastY > 0) Then p10 += Log(lastY)
                    ' Raising X1 by one lowers Y1 and z by one and raises u by one, so the
                    ' probability is multiplied by lastY·lastZ/(X1·u). The > 0 guards keep zero
                    ' counts out of Log.
                    If (lastZ > 0) Then p10 += Log(lastZ)

                    If (X1 > 0) Then p10 -= Log(X1)
                    If (u > 0) Then p10 -= Log(u)
                End If

                p1k = Exp(p10)
                lastY = Y1
                lastZ = z
                ' Tables whose difference in proportions is at most the observed one add to
                ' Param7, and those at least as large add to Param8, so the observed table counts
                ' in both.
                If (parms.Param11 <= obs) Then
                    'p-value for left tail
                    parms.Param7 += p1k
                End If
                If (parms.Param11 >= obs) Then
                    'p-value for right tail
                    parms.Param8 += p1k
                End If
                ' Param9 sums every table no more probable than the observed one, and the 1e-11
                ' margin keeps equally probable tables from being lost to rounding. For 3, 1, 1, 3
                ' the tables at X1 = 0, 1, 3 and 4 qualify, giving (1 + 16 + 16 + 1)/70 ≈ 0.486.
                If (p1k <= pTable + 0.00000000001) Then
                    'this is for the two-sided test
                    parms.Param9 += p1k
                End If

            Next X1

            'Restore the proportions of the observed table
            parms.Param12 = parms.Param1 / sum
            parms.Param13 = parms.Param3 / sum2
            parms.Param11 = parms.Param12 - parms.Param13
        End Sub

        ''' <summary>
        ''' Builds the result by adding Log((upper + k)/k) for k from 1 to the smaller argument,
        ''' which keeps each factor small and the loop short. n 3 and r 1 give one pass and
        ''' Log(4/1). A smaller argument of 0 skips the loop and yields 0, and CInt rounds a
        ''' non-integer count.
        ''' </summary>
        Public Sub AccumulateLogFactorials(ByRef n As Double, ByRef r As Double, ByRef logCoef As Double)
            '     COMPUTES LOG((N+R)!/(N!R!)).

            Dim lower As Double
            Dim upper As Double
            If (n < r) Then
                lower = n
                upper = r
            Else
                lower = r
                upper = n
            End If
            logCoef = 0.0# 'put min at 0 since Log(1)= 0
            Dim renum As Integer
            renum = CInt(lower)
            Dim count As Double
            count = 0.0#
            Dim k As Integer
            For k = 1 To renum
                count = count + 1.0#
                upper = upper + 1.0#
                logCoef = logCoef + Log(upper / count)
            Next k
        End Sub
    End Module
End Namespace
