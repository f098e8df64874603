' Computes the sample size or power for one of four tests, chosen by options.TestType. RunSearch
' finds the required n. For type 0 it raises n step by step and calls ComputeProbability each
' time, until the returned beta falls to the target. Types 1, 2 and the rest use closed-form
' normal-approximation formulas instead. ComputeProbability goes the other way and turns a given n
' into power and beta. LoadParameters copies one column of a parameter table into the scalar
' inputs these routines take, and every argument is ByRef so results come back through the
' caller's variables.
Option Strict Off
Option Explicit On
Namespace Charting

Module PowerSolver
    ''' <summary>
    ''' Arguments beta and alpha are the targets read in, and n, betaActual and power are written
    ''' out. Type 0 writes betaActual and power, while the closed-form cases write only n.
    ''' </summary>
    Public Sub RunSearch(ByRef p0 As Double, ByRef delta As Double, ByRef n As Double, ByRef ratio As Double, ByRef alpha As Double, ByRef beta As Double, ByRef betaActual As Double, ByRef power As Double, ByRef options As SampleSizeTypes.PASSMCCType, ByRef panel As PASS_2010.PanelFrm)
        Dim difference, sdNull, sdAlt As Double
        Dim finished, iteration As Integer
        Dim pooled, lowerBound, stepSize, pooledP, weighted, zAlpha, zBeta, currentStep As Double
        Select Case options.TestType

            Case 0
                lowerBound = 1
                n = 1
                ' The step starts at 1000 and is cut to 200, then 20, then 1, each time a
                ' candidate meets the target.
                stepSize = 1000
                iteration = 0
                finished = 0
LOOPI:
                iteration = iteration + 1
                ' Each candidate is lowerBound plus the current step. lowerBound only moves to
                ' sizes whose beta was still above the target, so the answer always lies above it.
                n = lowerBound + stepSize
                ' ComputeProbability writes its beta result into betaActual, so the target in beta
                ' is never overwritten.
                ComputeProbability(p0, delta, n, ratio, alpha, betaActual, power, options)
                If betaActual > beta Then
                    lowerBound = n
                End If
                If betaActual <= beta Then
                    currentStep = stepSize
                    ' Example where the first adequate size is 450: 1001 passes, so the step
                    ' becomes 200. Then 201 and 401 fail and 601 passes, so the step becomes 20.
                    ' Then 421 and 441 fail and 461 passes, so the step becomes 1. Then 442 to 449
                    ' fail and 450 passes with step 1, which ends the search at n = 450.
                    Select Case currentStep
                        Case Is = 1000
                            n = lowerBound - stepSize
                            If n < 2 Then
                                n = 2
                            End If
                            stepSize = 200
                            GoTo NEXTI
                        Case Is = 200
                            n = lowerBound - stepSize
                            If n < 2 Then
                                n = 2
                            End If
                            stepSize = 20
                            GoTo NEXTI
                        Case Is = 20
                            n = lowerBound - stepSize
                            If n < 2 Then
                                n = 2
                            End If
                            stepSize = 1
                            GoTo NEXTI
                        Case Else
                            finished = 1
                    End Select
                End If
NEXTI:
                RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, StringTable5.GetResourceId(319589) & iteration & StringTable5.GetResourceId(1227799) & betaActual & StringTable5.GetResourceId(1227814) & ratio)
                ' If MaxIters stops the loop first, n is the last size tried, which may not meet
                ' the beta target.
                If finished = 1 Or iteration > options.MaxIters Then GoTo DONEI
                GoTo LOOPI
DONEI:
                power = 1 - betaActual
                Exit Sub

            Case 1
                ' Dividing alpha by Sides gives alpha/2 per tail when Sides is 2. The result is n
                ' = ((zAlpha·√p0 + zBeta·√(p0+delta)) / delta)², left unrounded.
                n = SpecialFunctions2.NormalQuantileIterative(1 - alpha / options.Sides) * Math.Sqrt(p0) + _
                    SpecialFunctions2.NormalQuantileIterative(1 - beta) * Math.Sqrt(p0 + delta)
                n = n / delta
                n = n * n

            Case 2
                ' The pooled value weights p0 by 1 and p0+delta by ratio. Math.Abs inside the
                ' square roots keeps a negative variance term from producing NaN.
                pooled = (p0 + ratio * (p0 + delta)) / (1 + ratio)
                n = SpecialFunctions2.NormalQuantileIterative(1 - alpha / options.Sides) * Math.Sqrt(Math.Abs((ratio + 1) * pooled * (1 - pooled))) + _
                    SpecialFunctions2.NormalQuantileIterative(1 - beta) * Math.Sqrt(Math.Abs(ratio * p0 * (1 - p0) + (p0 + delta) * (1 - p0 - delta)))
                n = n / delta
                ' Dividing by ratio matches ComputeProbability case 2, which scales its effect by
                ' √(ratio·n).
                n = n * n / ratio
            Case Else
                pooledP = (p0 + delta) / (1 + delta)
                weighted = (p0 / (1 + ratio)) * (ratio + pooledP / p0)
                zAlpha = SpecialFunctions2.NormalQuantileIterative(1 - alpha / options.Sides)
                zBeta = SpecialFunctions2.NormalQuantileIterative(1 - beta)
                difference = p0 - pooledP
                sdNull = Math.Sqrt(Math.Abs((1 + 1 / ratio) * weighted * (1 - weighted)))
                sdAlt = Math.Sqrt(Math.Abs((p0 * (1 - p0)) / ratio + pooledP * (1 - pooledP)))
                n = (zAlpha * sdNull + zBeta * sdAlt) / difference
                ' Adding 0.9999 before Int rounds up unless the fraction is below 0.0001. For
                ' example, 37.2 becomes 38, while 37.00005 stays 37.
                n = Int((n * n) + 0.9999)
        End Select
    End Sub

    ' Find the power given the sample size.
    Public Sub ComputeProbability(ByRef p0 As Double, ByRef delta As Double, ByRef n As Double, ByRef ratio As Double, ByRef alpha As Double, ByRef beta As Double, ByRef power As Double, ByRef options As SampleSizeTypes.PASSMCCType)
        Dim pooled, pooledP, rate As Double
        Dim z As Double
        Dim negRate, numerator As Double
        Dim difference, sdNull, zAlpha As Double
        Dim cutoff As Integer
        Dim logRate, logTerm, sdAlt As Double
        Dim k As Integer
        Select Case options.TestType

            Case 0
                ' beta is the Poisson probability of fewer than cutoff events at mean n·delta.
                ' Each term is built in log space, from the previous term plus log(rate) minus
                ' log(k), so rate^k and k! are never formed directly.
                rate = n * delta
                logRate = Math.Log(rate)
                negRate = -rate
                beta = 0
                ' Here alpha is used as an event count. CShort(alpha + 0.1) rounds it, so 3 gives
                ' cutoff 3. A cutoff of 0 or less skips the loop, leaving beta 0 and power 1. For
                ' example, rate 2 with cutoff 2 gives beta = e^-2·(1+2) ≈ 0.406.
                cutoff = CShort(alpha + 0.1)
                For k = 0 To cutoff - 1
                    If k = 0 Then
                        logTerm = negRate
                    Else
                        logTerm = logTerm + logRate - Math.Log(k)
                    End If
                    beta = beta + Math.Exp(logTerm)
                Next k
                power = 1 - beta
            Case 1
                numerator = delta * Math.Sqrt(n)
                zAlpha = SpecialFunctions2.NormalQuantileIterative(1 - alpha / options.Sides)
                ' z = (delta·√n − zAlpha·√p0) / √(delta+p0). Setting z to zBeta and solving for n
                ' gives the case 1 formula in RunSearch.
                z = numerator - zAlpha * Math.Sqrt(p0)
                z = z / Math.Sqrt(delta + p0)
                power = SpecialFunctions2.NormalCdf(z)
                beta = 1 - power

            Case 2
                pooled = (p0 + ratio * (p0 + delta)) / (1 + ratio)
                rate = delta * Math.Sqrt(ratio * n)
                zAlpha = SpecialFunctions2.NormalQuantileIterative(1 - alpha / options.Sides)
                z = rate - zAlpha * Math.Sqrt(Math.Abs((ratio + 1) * pooled * (1 - pooled)))
                negRate = ratio * p0 * (1 - p0) + (p0 + delta) * (1 - p0 - delta)
                negRate = Math.Abs(negRate)
                z = z / Math.Sqrt(negRate)
                power = SpecialFunctions2.NormalCdf(z)
                beta = 1 - power
            Case Else
                pooledP = (p0 + delta) / (1 + delta)
                rate = (p0 / (1 + ratio)) * (ratio + pooledP / p0)
                difference = Math.Abs(p0 - pooledP)
                sdNull = Math.Sqrt(Math.Abs((1 + 1 / ratio) * rate * (1 - rate)))
                sdAlt = Math.Sqrt(Math.Abs((p0 * (1 - p0)) / ratio + pooledP * (1 - pooledP)))
                numerator = Math.Sqrt(n) * difference
                zAlpha = SpecialFunctions2.NormalQuantileIterative(1 - alpha / options.Sides)
                ' Only the absolute difference is used here. RunSearch squares the signed
                ' difference, so both routines agree on direction.
                z = (numerator - zAlpha * sdNull) / sdAlt
                power = SpecialFunctions2.NormalCdf(z)
                beta = 1 - power
        End Select
    End Sub

    ''' <summary>
    ''' The first index of values must reach 6. Rows not read for the current type leave value1 or
    ''' value4 unchanged in the caller.
    ''' </summary>
    Public Sub LoadParameters(ByRef count1 As Integer, ByRef count2 As Integer, ByRef column As Integer, ByRef lowerValue As Double, ByRef upperValue As Double, ByRef value1 As Double, ByRef value2 As Double, ByRef value3 As Double, ByRef value4 As Double, ByRef values As Double(,), ByRef complement As Double, ByRef value5 As Double, ByRef value6 As Double, ByRef copy6 As Double, ByRef options As SampleSizeTypes.PASSMCCType)
        count1 = 0
        count2 = 0
        Select Case options.TestType

            ' Type 0 skips rows 1 and 4 and type 1 skips row 4. All other types load rows 1 to 6.
            Case 0
                value2 = values(2, column)
                value3 = values(3, column)
                value5 = values(5, column)
                value6 = values(6, column)
            Case 1
                value1 = values(1, column)
                value2 = values(2, column)
                value3 = values(3, column)
                value5 = values(5, column)
                value6 = values(6, column)
            Case 2
                value1 = values(1, column)
                value2 = values(2, column)
                value3 = values(3, column)
                value4 = values(4, column)
                value5 = values(5, column)
                value6 = values(6, column)
            Case Else
                value1 = values(1, column)
                value2 = values(2, column)
                value3 = values(3, column)
                value4 = values(4, column)
                value5 = values(5, column)
                value6 = values(6, column)
        End Select
        copy6 = value6
        ' copy6 keeps value6 and complement holds 1 − value6, whatever the type.
        complement = 1 - value6
        ' Both bounds start at the same value, AppGlobals.MinDoubleLimit.
        lowerValue = AppGlobals.MinDoubleLimit
        upperValue = AppGlobals.MinDoubleLimit
    End Sub

End Module
End Namespace
