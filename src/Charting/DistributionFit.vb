' Fits a two-parameter model to a numeric series and approximates a tail value from fitted
' rational functions. FitSeriesParameters takes the arithmetic and geometric means of the positive
' entries and passes them to ModelAnalysis.EstimateShapeParameter. It repeats that call until the
' relative change in parm1 drops to the tolerance or the iteration cap is reached.
' ComputeTailProbability turns a degrees-of-freedom, lambda and size triple into an area through
' ApproximateDeviation, then hands that area, or its complement, to
' SpecialFunctions2.ChiSquareQuantile. Both functions share the method selector: 0 picks one
' coefficient family and passes the area as is, and any other value picks the second family and
' the complement.
Imports System.Math

Namespace Charting
    Module DistributionFit
        ''' <summary>
        ''' Reads values(1) through values(n), so index 0 is ignored and the array must reach index
        ''' n. parm1 and parm2 start at 1 and stay there when n is not positive or no entry is
        ''' positive. total is reset only when n &gt; 0, and on exit it holds the sum of the
        ''' positive entries only.
        ''' </summary>
        Public Sub FitSeriesParameters(ByRef n As Integer, ByRef maxIter As Integer, ByRef tolerance As Double, ByRef total As Double, ByRef values() As Double, ByRef parm1 As Double, ByRef parm2 As Double)
            'This is an iterative procedure to compute the values of the unknown parameters

            Dim prevParm1 As Double
            Dim errCode As Integer
            Dim iter As Integer
            parm1 = 1.0#
            parm2 = 1.0#
            If n > 0 Then
                'Starting points
                Dim sum2 As Double = 0.0#
                Dim tmpvar As Double = 0.0#
                total = 0.0#
                For k As Integer = 1 To n
                    ' Zero and negative entries are skipped because Log needs a positive argument,
                    ' and sum2 counts the entries kept. For example, values 2, 0, 8 give total 10,
                    ' sum2 2, an arithmetic mean of 5 and a geometric mean of Exp((Log 2 + Log
                    ' 8)/2) = 4.
                    If (values(k) > 0.0#) Then
                        total += values(k)
                        tmpvar += Log(values(k))
                        sum2 += 1.0#
                    End If
                Next k
                ' With no positive entries the means would divide by zero, so the routine ends
                ' with parm1 and parm2 still at 1.
                If (sum2 > 0.0#) Then
                    Dim arithMean As Double
                    arithMean = total / sum2
                    Dim geoMean As Double
                    geoMean = Exp(tmpvar / sum2)
                    ' This first call gives the starting estimate; an errCode above zero ends the
                    ' routine without iterating.
                    Call ModelAnalysis.EstimateShapeParameter(arithMean, geoMean, parm1, parm2, errCode)
                    If (errCode <= 0) Then
                        Dim relChange As Double
                        'Iterate until we find the answer
                        iter = 0
                        ' relChange starts at 1 so the loop runs at least once whenever tolerance
                        ' is below 1 and maxIter is positive.
                        relChange = 1.0#
                        AppHelpers.ShowErrorInReport()
                        ' The loop stops when the relative change falls to the tolerance or after
                        ' maxIter passes. Reaching maxIter is not signalled to the caller, so
                        ' convergence and exhaustion look the same from outside.
                        Do While ((relChange > tolerance) And (iter < maxIter))
                            iter += 1
                            Dim sumCopy As Double = total
                            Dim logSumCopy As Double = tmpvar
                            arithMean = sumCopy / sum2
                            geoMean = Exp(logSumCopy / sum2)
                            ' prevParm1 keeps the previous estimate so the change can be measured
                            ' relative to the new parm1; a move from 2.0 to 2.1 gives |0.1/2.1| ≈
                            ' 0.048.
                            prevParm1 = parm1
                            Call ModelAnalysis.EstimateShapeParameter(arithMean, geoMean, parm1, parm2, errCode)
                            If (errCode <= 0) Then
                                relChange = Abs((parm1 - prevParm1) / parm1)
                            Else
                                ' A failing estimate during iteration exits at once, without a
                                ' further convergence check.
                                Exit Sub
                            End If
                        Loop
                    Else
                        Exit Sub
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Method 0 takes the first branch and every other value takes the second. The result is
        ''' whatever SpecialFunctions2.ChiSquareQuantile returns for the chosen area and df.
        ''' </summary>
        Public Function ComputeTailProbability(ByRef method As Integer, ByRef size As Double, ByRef lambda As Double, ByRef df As Double) As Double
            Dim area As Double
            Dim result As Double
            Dim mode As Integer
            Select Case method
                Case 0
                    mode = 0
                    area = ApproximateDeviation(mode, df, lambda, size)
                    result = SpecialFunctions2.ChiSquareQuantile(area, df)
                Case Else
                    mode = 1
                    area = ApproximateDeviation(mode, df, lambda, size)
                    Dim t As Double
                    ' The second family's area is complemented before the lookup, so an area of
                    ' 0.2 is passed as 0.8.
                    t = 1.0# - area
                    result = SpecialFunctions2.ChiSquareQuantile(t, df)
            End Select
            Return result
        End Function

        ''' <summary>
        ''' Evaluates a rational function of three inputs. The numerator and denominator each
        ''' combine a constant, the three single terms and the cross products v1·v2, v1·v3, v2·v3
        ''' and v1·v2·v3, with the denominator's constant fixed at 1. method selects one of two
        ''' coefficient families, and lambda selects one of two fits within that family. size always
        ''' enters scaled by 1000.
        ''' </summary>
        Public Function ApproximateDeviation(ByRef method As Integer, ByRef df As Double, ByRef lambda As Double, ByRef size As Double) As Double
            Dim result As Double
            Dim num As Double
            Dim den As Double
            Dim v1 As Double
            Dim v2 As Double
            Dim v3 As Double
            Dim p12 As Double
            Dim p23 As Double
            Dim p123 As Double
            Dim p13 As Double
            Select Case method
                Case 0
                    ' A lambda of exactly 0.15 goes to this branch, which uses df, lambda and the
                    ' scaled size untransformed.
                    If (lambda <= 0.15) Then
                        'USE ESTIMATOR FOR AREA FOR LAMBDA <.15
                        Dim o(14) As Double 'These arrays replace the DATA statements
                        o(0) = -0.0296618015583759 : o(1) = 0.000283127163510828 : o(2) = 0.197745343722648
                        o(3) = -0.00188751442340561 : o(4) = -0.000588135901069135 : o(5) = 0.00024889115472374
                        o(6) = 0.00392090600713345 : o(7) = -0.00165927436482695 : o(8) = 0.263017482794149
                        o(9) = -6.66666666666661 : o(10) = -1.75344988529637 : o(11) = -0.00477585917968586
                        o(12) = -0.000135539047645691 : o(13) = 0.0318390611979304 : o(14) = 0.000903593650971578

                        v1 = df : v2 = lambda
                        ' For example, size 0.05 gives v3 = 50, and df 4 with lambda 0.1 then
                        ' gives p12 = 0.4, p13 = 200, p23 = 5 and p123 = 20.
                        v3 = size * 1000.0#
                        p12 = v1 * v2 : p23 = v2 * v3
                        p123 = v3 * p12
                        p13 = v1 * v3
                        num = o(0) + o(1) * v1 + o(2) * v2 + o(3) * p12
                        num = num + o(4) * v3 + o(5) * p13 + o(6) * p23 + o(7) * p123
                        den = 1.0# + o(8) * v1 + o(9) * v2 + o(10) * p12
                        den = den + o(11) * v3 + o(12) * p13 + o(13) * p23 + o(14) * p123
                        result = num / den
                    Else
                        'USE ESTIMATOR FOR AREA FOR LAMBDA >.15
                        Dim o(14) As Double
                        o(0) = 0.12713880794719 : o(1) = -0.0112708963641212 : o(2) = 0.0223080842645474
                        o(3) = -0.0014893797893419 : o(4) = 0.0323644951841094 : o(5) = -0.0249675503604431
                        o(6) = 0.00160908880303283 : o(7) = -0.00250682637832354 : o(8) = -0.801119518633352
                        o(9) = 0.075736773669527 : o(10) = -0.0872009526685712 : o(11) = 0.0119271231373668
                        o(12) = 0.000553457770286904 : o(13) = 0.000552126147113917 : o(14) = 0.00061006461449136

                        ' This branch works on transformed inputs: the square roots of |df| and of
                        ' |size·1000| and the log of lambda. For example, df 4, size 0.05 and
                        ' lambda 1 give v1 = 2, v3 ≈ 7.07 and v2 = 0, so every term containing v2
                        ' drops out.
                        v1 = Sqrt(Abs(df))

                        'Log takes no zero.
                        If (lambda > 0#) Then
                            v2 = Log(Abs(lambda))
                        Else
                            v2 = Log(0.0001#)
                        End If

                        v3 = Sqrt(Abs(size * 1000.0#))
                        p12 = v1 * v2 : p23 = v2 * v3
                        p123 = v3 * p12
                        p13 = v1 * v3

                        num = o(0) + o(1) * v1 + o(2) * v2 + o(3) * p12
                        num = num + o(4) * v3 + o(5) * p13 + o(6) * p23 + o(7) * p123
                        den = 1.0# + o(8) * v1 + o(9) * v2 + o(10) * p12
                        den = den + o(11) * v3 + o(12) * p13 + o(13) * p23 + o(14) * p123
                        result = num / den
                        ' Squaring makes the area from this fit non-negative whatever the sign of
                        ' num/den.
                        result = (result * result)
                    End If
                Case Else
                    ' Every method value other than 0 uses the same two-branch layout and
                    ' threshold with its own coefficient sets. Any change to the term structure
                    ' has to be made in all four blocks to keep them consistent.
                    If (lambda <= 0.15) Then
                        Dim o(14) As Double
                        'USE ESTIMATOR FOR AREA FOR LAMBDA <.15
                        o(0) = 0.000867427313037632 : o(1) = 0.00000441528246516224 : o(2) = -0.00578284875356773
                        o(3) = -0.0000294352164348053 : o(4) = 0.000974162389950532 : o(5) = -0.000177954940409227
                        o(6) = -0.00649441593300439 : o(7) = 0.00118636626939472 : o(8) = -0.172723531758995
                        o(9) = -6.66666666666796 : o(10) = 1.1514902117265 : o(11) = 0.0000260547251585991
                        o(12) = -0.0000199547215310291 : o(13) = -0.000173698167721143 : o(14) = 0.000133031476873589

                        v1 = df : v2 = lambda : v3 = size * 1000.0#
                        p12 = v1 * v2 : p23 = v2 * v3
                        p123 = v3 * p12
                        p13 = v1 * v3

                        num = o(0) + o(1) * v1 + o(2) * v2 + o(3) * p12
                        num = num + o(4) * v3 + o(5) * p13 + o(6) * p23 + o(7) * p123
                        den = 1.0# + o(8) * v1 + o(9) * v2 + o(10) * p12
                        den = den + o(11) * v3 + o(12) * p13 + o(13) * p23 + o(14) * p123
                        result = num / den
                    Else
                        'USE ESTIMATOR FOR AREA FOR LAMBDA >.15
                        Dim o(14) As Double
                        o(0) = 0.132402224617333 : o(1) = -0.0131302180003735 : o(2) = 0.0371065214491701
                        o(3) = -0.00402375290958641 : o(4) = 0.0286336428021594 : o(5) = -0.0262839476546572
                        o(6) = 0.00440560853567301 : o(7) = -0.0036507852575227 : o(8) = -0.850559956505835
                        o(9) = 0.143048149020356 : o(10) = -0.120305092546864 : o(11) = 0.0094394048987386
                        o(12) = -0.000241694890409792 : o(13) = 0.00264486637108709 : o(14) = 0.000191597113533685

                        ' Uses the same transforms as the first family's upper branch; only the
                        ' coefficients differ.
                        v1 = Sqrt(Abs(df))
                        'Log takes no zero.
                        If (lambda > 0#) Then
                            v2 = Log(Abs(lambda))
                        Else
                            v2 = Log(0.0001#)
                        End If
                        v3 = Sqrt(Abs(size * 1000.0#))
                        p12 = v1 * v2 : p23 = v2 * v3
                        p123 = v3 * p12
                        p13 = v1 * v3
                        num = o(0) + o(1) * v1 + o(2) * v2 + o(3) * p12
                        num = num + o(4) * v3 + o(5) * p13 + o(6) * p23 + o(7) * p123
                        den = 1.0# + o(8) * v1 + o(9) * v2 + o(10) * p12
                        den = den + o(11) * v3 + o(12) * p13 + o(13) * p23 + o(14) * p123
                        result = num / den
                        ' Squared as in the other upper branch, so this result is never negative.
                        result = result * result
                    End If
            End Select
            Return result
        End Function
    End Module
End Namespace
