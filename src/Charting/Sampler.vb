' Draws random values from mixtures of distributions described in text, and parses that text.
' ParseDistributionSpec turns a specification string into a SimDataType made of components, each
' holding distributions with a coefficient and a combining option. NormalizeWeights turns the
' component weights into probabilities. SampleMixture picks a component by those probabilities,
' calls SampleDistribution for each of its distributions, combines the results into signed terms
' and applies the Force transforms; SampleDistribution dispatches on disttype to the individual
' samplers, which take their uniforms from MersenneRandom. EstimateMixtureMean, FillMeanSamples
' and EstimateMeanByIteration build means on this same path. The module-level Constants must be
' filled by InitConstants before disttype 5 is sampled, and the parser does this when it meets
' that distribution.
Namespace Charting
Module Sampler
    ''' <summary>
    ''' Shared tuning values read by SampleRoundedSymmetric. They hold zero until InitConstants
    ''' runs, and the Init member guards InitConstants so the values are set only once.
    ''' </summary>
    Public Constants As SimulationMethods.CauchyType
    ''' <summary>
    ''' Maps one distribution's disttype code to its sampler, passing Parms(1..4).D in a fixed order
    ''' for each code. Several codes pass the absolute value of the second parameter, so a negative
    ''' spread or count is treated as positive. The coefficient is not applied here, because
    ''' SampleMixture multiplies the result by Coef afterwards. Codes outside 0 to 13 return 0.
    ''' </summary>
    Public Function SampleDistribution(ByRef dist As SimulationMethods.SimDistType) As Double

        Dim result As Double
        Dim lowValue As Double, highValue As Double, j As Integer
        Dim weights() As Double
        Dim normalFlag As Integer

        Select Case dist.disttype
            Case 0

                ' Parameters go in as location, spread, skew and tail weight, in that order, to
                ' match SampleSkewed.
                result = SampleSkewed(
                    dist.Parms(1).D,
                    dist.Parms(2).D,
                    dist.Parms(3).D,
                    dist.Parms(4).D
                )

            Case 1

                ' Code 1 is a constant: the first parameter is returned with no random draw. The
                ' parser also uses this code when a piece names no distribution, with Parms(1) set
                ' to 1 or to the coefficient.
                result = dist.Parms(1).D

            Case 2

                ' Mode 1 selects the paired polar method in SampleNormal, so every second call
                ' here reuses the cached deviate. The standard deviate is then scaled by Parms(2)
                ' and shifted by Parms(1).
                normalFlag = 1
                result = SampleNormal(
                    normalFlag
                ) * dist.Parms(2).D + dist.Parms(1).D

            Case 3

                lowValue = dist.Parms(2).D
                ' The upper bound mirrors lowValue around Parms(1), which makes Parms(1) the
                ' midpoint. With Parms(1)=10 and Parms(2)=4, highValue is 16 and the draw spans 4
                ' to 16.
                highValue = (dist.Parms(1).D + dist.Parms(1).D) - lowValue
                result = MersenneRandom.NextDouble()
                ' When highValue works out to exactly zero, the scaling is skipped and result
                ' stays the raw uniform draw between 0 and 1.
                Select Case highValue
                    Case 0#
                    Case Else

                        result = lowValue + (result * (highValue - lowValue))
                End Select

            Case 4

                ' Location is fixed at zero, so Parms(1) acts as the mean and Parms(2) as the
                ' shape.
                result = SampleWeibull(
                    dist.Parms(1).D,
                    dist.Parms(2).D,
                    0.0#
                )

            Case 5

                ' Requires Constants to have been set by InitConstants. The returned value is
                ' already an integer.
                result = SampleRoundedSymmetric(
                    dist.Parms(1).D,
                    Math.Abs(dist.Parms(2).D)
                )

            Case 6

                result = SampleLowerBounded(
                    dist.Parms(1).D,
                    Math.Abs(dist.Parms(2).D)
                )

            Case 7

                ' Only the first parameter is used, and values at or below zero give 0.
                result = SampleTruncated(
                    dist.Parms(1).D
                )

            Case 8

                ' The four parameters pass straight through as the mean, alpha, beta and lower
                ' bound of SampleBounded.
                result = SampleBounded(
                    dist.Parms(1).D,
                    dist.Parms(2).D,
                    dist.Parms(3).D,
                    dist.Parms(4).D
                )

            Case 9

                ' A location of zero makes Parms(1) the mean of the exponential draw.
                result = SampleShiftedExponential(
                    dist.Parms(1).D,
                    0.0#
                )

            Case 10

                ' With the offset at zero, the gamma draw has mean Parms(1) whenever the shape
                ' Parms(2) is positive.
                result = SampleGamma(
                    dist.Parms(1).D,
                    Math.Abs(dist.Parms(2).D),
                    0.0#
                )

            Case 11

                result = SampleStudentized(
                    dist.Parms(1).D,
                    Math.Abs(dist.Parms(2).D)
                )

            Case 12

                result = SampleScaledValue(
                    dist.Parms(1).D,
                    Math.Abs(dist.Parms(2).D)
                )

            Case 13

                ' The weights are copied into a fresh 1-based array because SelectComponent
                ' normalizes its array in place. The result is the chosen index, not a value taken
                ' from the parameters. Example: parameters 1 and 3 give index 2 whenever the
                ' uniform exceeds 0.25.
                ReDim weights(dist.NParms)
                For j = 1 To dist.NParms
                    weights(j) = Math.Abs(dist.Parms(j).D)
                Next j
                result = SelectComponent(
                    dist.NParms, weights
                )

            Case Else

                result = 0.0#

        End Select
        SampleDistribution = result

    End Function
    ''' <summary>
    ''' Fills Constants once; later calls see Init = 1 and leave the values as they are. It must run
    ''' before any call to SampleRoundedSymmetric, otherwise that sampler works with zeros.
    ''' </summary>
    Public Sub InitConstants()

        With Constants

            Select Case .Init

                Case 1
                Case Else
                    .Alpha0 = 0.63806313660778
                    .Beta0 = 0.595948606052907
                    .Gamma = 0.933996295760366
                    .Weight2 = 0.248870228008384
                    .AlphaCorrected = 0.636619772367581
                    .BetaCorrected = 0.597299759353996
                    .HazardRate = 0.0214949004570452
                    .Probability = 4.91250139530332
                    .Init = 1
            End Select
        End With

    End Sub
    ''' <summary>
    ''' Returns the overall mean of the mixture and also stores it in data.Mean. When any Force flag
    ''' or UseMult is set, the mean is estimated from 10000 sampled mixtures. Otherwise it is
    ''' computed from the parameters with the same term-combining rules SampleMixture uses, weighted
    ''' by each component's Prob.
    ''' </summary>
    Public Function EstimateMixtureMean(ByRef data As SimulationMethods.SimDataType) As Double

        Dim useSampling As Boolean, values() As Double
        Dim i As Integer, j As Integer
        Dim sampleCount As Integer, prob As Double
        Dim nDist As Integer, dist As Integer, comp As Integer, terms() As Double, total As Double

        Dim meanValue As Double

        meanValue = 0.0#
        ' The flags are combined with a bitwise Or, so any nonzero flag switches to sampling. The
        ' transforms SampleMixture applies under these flags are nonlinear, which is why the
        ' closed form is not used then.
        useSampling = (data.ForceInteger Or data.ForcePositive Or data.ForceLog Or data.ForceSQR Or data.ForceExp Or data.UseMult) <> 0
        Select Case useSampling

            Case True

                sampleCount = 10000
                ' FillMeanSamples leaves the average in data.MeanData, which becomes the returned
                ' mean.
                FillMeanSamples(sampleCount, data, values)
                meanValue = data.MeanData

            Case Else

                ' In the closed-form path each component contributes Prob times the sum of its
                ' terms. Prob must already be set, for example by NormalizeWeights.
                For comp = 1 To data.NComps

                    prob = data.Comp(comp).Prob
                    nDist = data.Comp(comp).NDist
                    ReDim values(nDist)
                    ReDim terms(nDist)
                    For dist = 1 To nDist
                        Select Case data.Comp(comp).Dist(dist).disttype
                            ' For code 13 the expected value is the weight-averaged index, because
                            ' SampleDistribution returns an index chosen in proportion to the
                            ' weights. Example: parameters 1 and 3 give a total of 4 and a mean of
                            ' 1*1/4 + 2*3/4 = 1.75, which is then multiplied by Coef.
                            Case 13 '...additive output

                                values(dist) = 0.0#
                                total = 0.0#
                                For j = 1 To data.Comp(comp).Dist(dist).NParms
                                    total = total + Math.Abs(data.Comp(comp).Dist(dist).Parms(j).D)
                                Next j
                                Select Case total
                                    ' All-zero weights would divide by zero, so total is set to 1,
                                    ' which makes this mean 0.
                                    Case 0.0# : total = 1.0#
                                End Select
                                For j = 1 To data.Comp(comp).Dist(dist).NParms
                                    values(dist) = values(dist) + (Math.Abs(data.Comp(comp).Dist(
                                        dist
                                    ).Parms(j).D) * j / total)
                                Next j
                                values(dist) = data.Comp(comp).Dist(dist).Coef * values(dist)

                            Case Else '...multiplicative output

                                ' For every other code, the mean is taken to be the first
                                ' parameter, scaled by Coef.
                                values(dist) = data.Comp(comp).Dist(dist).Parms(1).D
                                values(dist) = data.Comp(comp).Dist(dist).Coef * values(dist)
                        End Select
                    Next dist
                    ' Terms are combined the same way SampleMixture does it. Opt 3 multiplies the
                    ' current term, opt 4 divides it unless the divisor is zero, opt 2 starts a
                    ' negated term, and any other opt starts a new term. Example: values 2, 3 (opt
                    ' 3) and 5 (opt 2) give terms 6 and -5, which sum to 1.
                    j = 1
                    terms(j) = values(1)
                    For dist = 2 To nDist
                        Select Case data.Comp(comp).Dist(dist).opt
                            Case 3
                                terms(j) = terms(j) * values(dist)
                            Case 4
                                Select Case values(dist)
                                    Case 0.0#
                                    Case Else
                                        terms(j) = terms(j) / values(dist)
                                End Select
                            Case 2
                                j = j + 1
                                terms(j) = -values(dist)
                            Case Else
                                j = j + 1
                                terms(j) = values(dist)
                        End Select
                    Next dist
                    total = 0.0#
                    For i = 1 To j
                        total = total + terms(i)
                    Next i
                    meanValue = meanValue + (prob * total)

                Next comp

        End Select
        data.Mean = meanValue
        EstimateMixtureMean = meanValue

    End Function
    ''' <summary>
    ''' Draws count mixture samples into samples(1..count) and stores their average in
    ''' data.MeanData. With count below 1 it returns at once, leaving samples and MeanData
    ''' untouched.
    ''' </summary>
    Public Sub FillMeanSamples(ByRef count As Integer, ByRef data As SimulationMethods.SimDataType, ByRef samples() As Double)

        Dim i As Integer, total As Double
        If count < 1 Then Exit Sub

        '...base useful data on mean from many samplings
        ReDim samples(count)
        total = 0.0#
        For i = 1 To count
            samples(i) = SampleMixture(data)
            total = total + samples(i)
        Next i
        total = total / count
        data.MeanData = total

    End Sub
    ''' <summary>
    ''' Fills count samples, then nudges their mean toward data.Mean. Each step draws one new
    ''' mixture value, tries it in place of a randomly chosen stored sample, and keeps the swap only
    ''' if the error shrinks. data.Mean must be set first, for example by EstimateMixtureMean.
    ''' </summary>
    Public Sub EstimateMeanByIteration(ByRef count As Integer, ByRef data As SimulationMethods.SimDataType, ByRef samples() As Double)

        Dim tolerance As Double
        Dim currentError As Double
        Dim iteration As Integer, index As Integer
        Dim currentMean As Double, target As Double, total As Double, trialValue As Double
        Dim trialTotal As Double, trialMean As Double, trialError As Double

        '...criterion to converge and base on mean from samplings
        If count < 1 Then Exit Sub
        ReDim samples(count)
        ' The error is relative to the target, except when the target is zero; then the absolute
        ' difference is used to avoid dividing by zero.
        tolerance = 0.0001#
        target = data.Mean
        total = 0.0
        For iteration = 1 To count
            samples(iteration) = SampleMixture(data)
            total = total + samples(iteration)
        Next iteration
        currentMean = total / count
        iteration = 0
        Select Case target
            Case 0.0 : currentError = Math.Abs(currentMean - target)
            Case Else : currentError = Math.Abs((currentMean - target) / target)
        End Select
        ' The loop makes at most 10000 trial swaps and stops as soon as the error is 0.0001 or
        ' less. Example: count 100, target 10 and a current mean of 10.2 give an error of 0.02. A
        ' swap that replaces a stored 14 with a new 4 lowers the total by 10 and the mean to 10.1,
        ' an error of 0.01, so it is kept.
        Do While (currentError > tolerance And iteration < 10000)
            iteration = iteration + 1
            trialValue = SampleMixture(data)
            index = MersenneRandom.NextInt32Inclusive(1, count)
            ' The trial total is found by difference, so the samples need not be summed again on
            ' each trial.
            trialTotal = total + trialValue - samples(index)
            trialMean = trialTotal / count
            Select Case target
                Case 0.0 : trialError = Math.Abs(target - trialMean)
                Case Else : trialError = Math.Abs((trialMean - target) / target)
            End Select
            If trialError < currentError Then
                samples(index) = trialValue
                total = trialTotal
                currentMean = trialMean
                currentError = trialError
            End If
        Loop
        ' Only the reached mean is stored; data.Mean stays the target.
        data.MeanData = currentMean

    End Sub
    ''' <summary>
    ''' Draws from a Beta(alpha, beta) distribution by rejection, then rescales the draw onto a
    ''' range chosen so that the result's mean equals the mean argument. If either shape is zero or
    ''' negative, no draw is made and mean is returned.
    ''' </summary>
    Public Function SampleBounded(ByRef mean As Double, ByRef alpha As Double, ByRef beta As Double, ByRef lower As Double) As Double

        Dim total As Double
        Dim result As Double, scale As Double, invalid As Boolean, ratio As Double
        Dim u1 As Double, shift As Double, v As Double, u2 As Double
        Dim fraction As Double, upper As Double, rejected As Integer

        '...function of Beta distribution
        total = alpha + beta
        invalid = (alpha <= 0.0 Or beta <= 0.0)
        Select Case invalid
            Case False

                ' scale is min(alpha, beta) when that is at most 1; otherwise it is recomputed
                ' from both shapes. It divides the log-odds value below and so shapes the
                ' acceptance test.
                scale = SpecialFunctions.Minimum(alpha, beta)
                Select Case scale
                    Case Is > 1 : scale = Math.Sqrt(Math.Abs(((2.0# * alpha * beta) - total) / (total - 2.0#)))
                End Select
                shift = alpha + scale
                Do
                    rejected = 0
                    u1 = MersenneRandom.NextDouble()
                    u2 = MersenneRandom.NextDouble()
                    ' v is the log-odds of a uniform, divided by scale. The ratio alpha*e^v
                    ' computed next is positive, so the fraction ratio/(beta+ratio) lies between 0
                    ' and 1.
                    v = Math.Log(u1 / (1.0# - u1)) / scale
                    Select Case v
                        ' Very large v is rejected before Math.Exp is called, so the exponential
                        ' cannot overflow.
                        Case Is > 300.0#
                            rejected = 1
                        Case Else
                            ratio = alpha * Math.Exp(v)
                            Dim ur As Double, ur1 As Double
                            ur = Math.Log((u1 * u1) * u2)
                            ' The draw is accepted when ur1 is at least the log of u1 squared
                            ' times u2; otherwise the loop draws a fresh pair.
                            ur1 = (total * Math.Log(total / (beta + ratio))) + (shift * v) - Math.Log(4.0#)
                            Select Case ur1
                                Case Is < ur : rejected = 1
                            End Select
                    End Select
                Loop Until rejected = 0
                fraction = ratio / (beta + ratio)
                ' Maps the Beta fraction onto lower..upper so that its mean, alpha/total, lands on
                ' mean. Example: mean 5, alpha 2, beta 2 and lower 0 give upper 5*4/2 = 10, so the
                ' draw lies in 0..10 with mean 5.
                upper = ((mean - lower) * total / alpha) + lower
                result = fraction * (upper - lower) + lower

            Case Else

                result = mean

        End Select
        SampleBounded = result

    End Function
    ''' <summary>
    ''' Returns 0 without a draw when count is below 1 or below value. Otherwise it passes the
    ''' uniform u, count and the ratio value/count to TailProbability.SeriesTailProbability; for
    ''' example, value 3 and count 10 give a ratio of 0.3. The uniform is drawn before the checks,
    ''' so the generator advances even when 0 is returned.
    ''' </summary>
    Public Function SampleLowerBounded(ByRef value As Double, ByRef count As Double) As Double

        Dim ratio As Double, result As Double, u As Double

        result = 0.0#
        u = MersenneRandom.NextDouble()
        Select Case count
            Case Is < 1.0#, Is < value : Exit Function
        End Select
        ratio = value / count
        result = TailProbability.SeriesTailProbability(0, u, count, ratio)
        SampleLowerBounded = result

    End Function
    ''' <summary>
    ''' Draws a symmetric deviate using the module Constants, scales it by scale around location and
    ''' rounds the result to an Integer.
    ''' </summary>
    Public Function SampleRoundedSymmetric(ByRef location As Double, ByRef scale As Double) As Integer

        Dim check As Double, value As Double, u As Double, centered As Double, denom As Double

        u = MersenneRandom.NextDouble()
        ' centered lies in -0.5..0.5. When Weight2 exceeds its square, the value comes straight
        ' from the first formula with no rejection step.
        centered = u - 0.5
        denom = Constants.Weight2 - (centered * centered)
        Select Case denom
            Case Is > 0.0#
                value = centered * ((Constants.AlphaCorrected / denom) + Constants.Beta0)
            Case Else
' Fallback rejection loop: each pass draws a new centered value and a check uniform, and jumps
' back here while the test expression exceeds 0.5.
LDistA:
                u = MersenneRandom.NextDouble()
                centered = u - 0.5
                denom = 0.25 - (centered * centered)
                value = centered * ((Constants.Alpha0 / denom) + Constants.Beta0)
                check = MersenneRandom.NextDouble()
                Select Case ((denom * denom) _
                    * ((1.0# + (value * value)) _
                    * (Constants.HazardRate * check + Constants.Probability) - Constants.Gamma) + denom)
                    Case Is > 0.5 : GoTo LDistA
                End Select
        End Select
        value = location + (scale * value)
        ' CInt rounds halves to the nearest even integer. For example, location 10, scale 2 and a
        ' value of 0.25 give 10.5, which becomes 10.
        SampleRoundedSymmetric = CInt(value)

    End Function
    ''' <summary>
    ''' Builds count differences by picking indices 1..master.NMaster at random with replacement and
    ''' taking baseValues(k) - offsets(k). Both input arrays need entries up to NMaster. If NMaster
    ''' is zero or less, the array is still resized and every entry stays 0.
    ''' </summary>
    Public Sub ComputeDifferences(ByRef count As Integer, ByRef master As SimulationMethods.SimDataType, ByRef other As SimulationMethods.SimDataType, ByRef baseValues() As Double, ByRef offsets() As Double, ByRef differences() As Double)

        Dim j As Integer, k As Integer, nMaster As Integer

        ReDim differences(count)
        nMaster = master.NMaster
        Select Case nMaster
            Case Is > 0
                For j = 1 To count
                    k = MersenneRandom.NextInt32Inclusive(1, nMaster)
                    differences(j) = baseValues(k) - offsets(k)
                Next j
        End Select

    End Sub
    ''' <summary>
    ''' -Log(u) is a unit exponential. Multiplying it by |mean - location| and adding location gives
    ''' a draw whose mean equals mean when mean is above location. Example: mean 5 and location 1
    ''' give a spread of 4 and a mean of 5.
    ''' </summary>
    Public Function SampleShiftedExponential(ByRef mean As Double, ByRef location As Double) As Double

        Dim deviate As Double, spread As Double, result As Double

        '...function of exponential distribution
        deviate = -Math.Log(MersenneRandom.NextDouble())
        spread = Math.Abs(mean - location)
        result = (deviate * spread) + location
        SampleShiftedExponential = result

    End Function
    ''' <summary>
    ''' A draw is made only when value exceeds 1 and degrees is at least 1; otherwise value itself
    ''' is returned. factor is chosen so that factor/(factor-2) equals value: value 3 gives factor
    ''' 3, and 3/(3-2) = 3.
    ''' </summary>
    Public Function SampleScaledValue(ByRef value As Double, ByRef degrees As Double) As Double

        Dim factor As Double, halfDf As Double, halfFactor As Double, middle As Double, betaValue As Double, result As Double

        '...F-driven distribution
        Select Case (value > 1.0# And degrees >= 1.0#)
            Case True

                factor = (value + value) / (value - 1.0#)
                halfDf = degrees / 2.0#
                halfFactor = factor / 2.0#
                ' middle is chosen so that SampleBounded's upper bound works out to 1 with a lower
                ' bound of 0: upper = middle*(halfDf+halfFactor)/halfDf = 1. betaValue is
                ' therefore the raw Beta fraction between 0 and 1.
                middle = halfDf / (halfDf + halfFactor)
                betaValue = SampleBounded(middle, halfDf, halfFactor, 0.0#)
                ' The transform b/(1-b), scaled by factor/degrees, turns the Beta(degrees/2,
                ' factor/2) fraction into a ratio with degrees and factor as its two degree
                ' counts.
                result = (betaValue * factor) / (degrees * (1.0# - betaValue))

            Case Else

                result = value

        End Select
        SampleScaledValue = result

    End Function
    ''' <summary>
    ''' Draws a gamma value with the given shape and a scale of (location - offset)/shape, then adds
    ''' offset, so the result's mean is location. Example: location 6, shape 3 and offset 0 give
    ''' scale 2. A shape or scale of zero or less skips the draw and returns offset, since
    ''' gammaValue is still 0 at GammaDone.
    ''' </summary>
    Public Function SampleGamma(ByRef location As Double, ByRef shape As Double, ByRef offset As Double) As Double

        Dim scale As Double, accepted As Integer, value As Double
        Dim k As Double, bound As Double, u1 As Double, u2 As Double, shapeLess As Double, gammaValue As Double

        '...function of gamma distribution
        value = 0.0#
        Select Case shape
            Case Is <= 0.0# : GoTo GammaDone
        End Select
        scale = (location - offset) / shape
        Select Case scale
            Case Is <= 0.0# : GoTo GammaDone
        End Select
        Select Case shape
            ' A shape of exactly 1 is an exponential, taken directly from -Log(u).
            Case 1.0#
                gammaValue = -Math.Log(MersenneRandom.NextDouble())
            Case Is < 1.0#
                ' For shapes below 1, the candidate is an exponential raised to the power 1/shape.
                ' It is accepted when the sum of the two exponentials reaches bound plus the
                ' candidate.
                k = 1.0# / shape
                bound = (1.0# - shape) * Math.Pow(shape, (shape / (1.0# - shape)))
                Do
                    u1 = -Math.Log(MersenneRandom.NextDouble())
                    u2 = -Math.Log(MersenneRandom.NextDouble())
                    gammaValue = Math.Pow(u1, k)
                    Select Case (u1 + u2)
                        Case Is >= (bound + gammaValue) : Exit Do
                    End Select
                Loop
            Case Else
                shapeLess = shape - 1.0#
                ' For shapes above 1, a candidate shapeLess + value is built from one uniform.
                ' Negative candidates are rejected; the rest face a quick test and, if that fails,
                ' a log test that decides acceptance.
                k = (3.0# * shape) - 0.75
                Do
                    u1 = MersenneRandom.NextDouble()
                    u2 = MersenneRandom.NextDouble()
                    bound = u1 * (1.0# - u1)
                    value = Math.Sqrt(Math.Abs(k / bound)) * (u1 - 0.5)
                    gammaValue = shapeLess + value
                    Select Case gammaValue
                        Case Is < 0.0#
                            accepted = 0
                        Case Else
                            u1 = 64.0# * bound * bound * bound * u2 * u2
                            ' CInt of a Boolean gives -1 for True and 0 for False, so any nonzero
                            ' value of accepted means the candidate passed.
                            accepted = CInt(u1 <= (1.0# - 2.0# * value * value / gammaValue))
                            Select Case accepted
                                Case 0
                                    accepted = CInt(Math.Log(u1) _
                                    <= (2.0# * ((shapeLess * Math.Log(gammaValue / shapeLess)) - value)))
                            End Select
                    End Select
                    Select Case accepted
                        Case Is <> 0 : Exit Do
                    End Select
                Loop
        End Select
GammaDone:
        value = gammaValue * scale + offset
        SampleGamma = value

    End Function
    ''' <summary>
    ''' Transforms a standard normal z by a skew factor and a tail-weight factor. It then
    ''' standardizes the result with the shift and deviation computed for the same settings, so the
    ''' result is centered at location with spread as its scale. Example: skew 0 and tail 0 give
    ''' location + spread*z.
    ''' </summary>
    Public Function SampleSkewed(ByRef location As Double, ByRef spread As Double, ByRef skew As Double, ByRef tailWeight As Double) As Double

        Dim factor As Double, shift As Double, deviation As Double, value As Double
        Dim sq As Double, expA As Double, expB As Double, tail As Double
        Dim z As Double, expC As Double

        ' tail is clamped to the range 0..0.49. Values of 0.5 or more would make 1 - 2*tail zero
        ' or negative in the formulas below.
        tail = tailWeight
        Select Case tailWeight
            Case Is <= 0.0 : tail = 0.0#
        End Select
        Select Case tailWeight
            Case Is >= 0.5 : tail = (49.0# / 100.0#)
        End Select
        ' Mode 1 shares SampleNormal's cached deviate with every other caller of that mode.
        z = SampleNormal(1)
        Select Case skew
            Case 0.0
                Select Case tail
                    Case 0.0 : shift = 0.0# : deviation = 1.0# : value = z
                    Case Else
                        shift = 0.0#
                        ' With no skew, the deviation factor depends only on tail. A tail of 0.25
                        ' gives |1 - 0.5|^1.5 ≈ 0.354 and a deviation of sqrt(1/0.354) ≈ 1.68.
                        deviation = Math.Pow(Math.Abs(1.0# - tail - tail), 1.5)
                        deviation = Math.Sqrt(1.0# / deviation)
                        value = z * Math.Exp(tail * z * z / 2.0#)
                End Select
            Case Else
                sq = skew * skew
                Select Case tail
                    Case 0.0
                        ' shift and deviation are the mean offset and standard deviation of
                        ' (e^(skew*z) - 1)/skew. They are used below to recenter and rescale the
                        ' draw.
                        shift = (Math.Exp(sq / 2.0#) - 1.0#) / skew
                        deviation = Math.Exp(sq)
                        deviation = deviation * (deviation - 1.0#) / sq
                        deviation = Math.Sqrt(Math.Abs(deviation))
                        value = (Math.Exp(skew * z) - 1.0#) / skew
                    Case Else
                        factor = 1.0# - tail - tail
                        ' When skew and tail are both set, shift and deviation are built from
                        ' exponentials of sq over terms in factor. The Math.Abs calls keep the
                        ' square roots defined.
                        expA = Math.Exp(sq / (1.0# + factor))
                        expB = Math.Exp(2.0# * sq / factor)
                        expC = Math.Exp(sq / (2.0# * factor))
                        shift = (expA - 1.0#) / (skew * Math.Sqrt(1.0# - tail))
                        deviation = (expB - (2.0# * expC) + 1.0#) / sq
                        deviation = deviation / Math.Sqrt(Math.Abs(factor)) - (shift * shift)
                        deviation = Math.Sqrt(Math.Abs(deviation))
                        value = ((Math.Exp(skew * z) - 1.0#) / skew) * Math.Exp(tail * z _
                            * z / 2.0#)
                End Select
        End Select
        ' In the final scaling, sq is reused as spread/deviation, and subtracting sq*shift
        ' recenters the draw on location.
        sq = spread / deviation
        factor = location - (sq * shift)
        value = factor + (sq * value)
        SampleSkewed = value

    End Function
    ''' <summary>
    ''' Picks an index 1..count with probability proportional to |weights(i)| and returns it as a
    ''' Double. Example: weights 1 and 3 normalize to 0.25 and 0.75. A uniform of 0.6 is not reached
    ''' by the cumulative 0.25 but is by 1.0, so 2 is returned.
    ''' </summary>
    Public Function SelectComponent(ByRef count As Integer, ByRef weights() As Double) As Double

        Dim total As Double, selected As Double, i As Integer
        Dim u As Double, cumulative As Double

        '...calculate probabilities for multivariate data
        For i = 1 To count
            ' The array is rewritten in place, first to absolute values and then to normalized
            ' shares, so callers see the changed weights.
            weights(i) = Math.Abs(weights(i))
            total = total + weights(i)
        Next i
        Select Case total
            ' With a zero total every share stays 0. The cumulative sum then reaches u only when u
            ' is 0; otherwise the default count is returned.
            Case Is <= 0.0# : total = 1.0#
        End Select
        u = MersenneRandom.NextDouble()
        cumulative = 0.0#
        ' Defaulting to count also covers rounding that leaves the cumulative sum just below a
        ' uniform very close to 1.
        selected = count
        For i = 1 To count
            weights(i) = weights(i) / total
            cumulative = cumulative + weights(i)
            Select Case cumulative
                Case Is >= u : selected = i : Exit For
            End Select
        Next i
        SelectComponent = selected

    End Function
    ''' <summary>
    ''' Draws one value from the mixture. A uniform picks a component by cumulative Prob, and every
    ''' distribution in that component is sampled and scaled by Coef. The values are combined into
    ''' signed terms and summed. The Force flags then transform the sum in a fixed order: log,
    ''' square root, exp, absolute value, rounding.
    ''' </summary>
    Public Function SampleMixture(ByRef data As SimulationMethods.SimDataType) As Double

        Dim result As Double, comp As Integer, nTerms As Integer, nDist As Integer
        Dim u As Double, cumulative As Double, dist As Integer
        Dim values() As Double, terms() As Double

        result = 0.0#
        u = MersenneRandom.NextDouble()
        cumulative = 0.0#
        For comp = 1 To data.NComps
            cumulative = cumulative + data.Comp(comp).Prob
            ' The last component is taken whenever the running probabilities have not yet exceeded
            ' u, so probabilities that sum slightly below 1 still yield a component. If NComps is
            ' 0, the loop never runs and the function returns 0.
            Select Case (cumulative > u Or comp = data.NComps)
                Case True
                    nDist = data.Comp(comp).NDist
                    ReDim values(nDist)
                    ReDim terms(nDist)
                    For dist = 1 To nDist
                        values(dist) = SampleDistribution(data.Comp(comp).Dist(
                            dist
                        ))
                        values(dist) = data.Comp(comp).Dist(dist).Coef * values(dist)
                    Next dist
                    ' values(1) always opens the first term, whatever its own opt is.
                    nTerms = 1
                    terms(nTerms) = values(1)
                    For dist = 2 To nDist
                        Select Case data.Comp(comp).Dist(dist).opt
                            Case 3
                                terms(nTerms) = terms(nTerms) * values(dist)
                            Case 4
                                Select Case values(dist)
                                    Case 0.0#
                                    Case Else
                                        terms(nTerms) = terms(nTerms) / values(dist)
                                End Select
                            Case 2
                                nTerms = nTerms + 1
                                terms(nTerms) = -values(dist)
                            Case Else
                                nTerms = nTerms + 1
                                terms(nTerms) = values(dist)
                        End Select
                    Next dist
                    result = 0.0#
                    For dist = 1 To nTerms
                        result = result + terms(dist)
                    Next dist
                    Select Case data.ForceLog '...modifies to conform by log computation (allows probability)
                        Case Is <> 0
                            Select Case result
                                Case 0.0#
                                    ' A zero sum is replaced by Log(1E-20) rather than failing;
                                    ' other sums use the log of their absolute value.
                                    result = Math.Log(1.0E-20)
                                Case Else
                                    result = Math.Log(Math.Abs(result))
                            End Select
                    End Select
                    Select Case data.ForceSQR
                        Case Is <> 0
                            result = Math.Sqrt(Math.Abs(result))
                    End Select
                    Select Case data.ForceExp
                        Case Is <> 0
                            Select Case result
                                ' Exponents of 70 or more are capped at Exp(70), which keeps the
                                ' result finite.
                                Case Is < 70.0#
                                    result = Math.Exp(result)
                                Case Else
                                    result = Math.Exp(70.0#)
                            End Select
                    End Select
                    Select Case data.ForcePositive
                        Case Is <> 0
                            result = Math.Abs(result)
                    End Select
                    Select Case data.ForceInteger
                        Case Is <> 0
                            Select Case result
                                Case Is > 0.0#
                                    ' Rounds halves away from zero: 2.5 becomes 3 and -2.5 becomes
                                    ' -3.
                                    result = Int(result + (1.0# / 2.0#))
                                Case Else
                                    result = -Int(Math.Abs(result) + (1.0# / 2.0#))
                            End Select
                    End Select
                    SampleMixture = result
                    Exit Function
            End Select
        Next comp

    End Function
    ''' <summary>
    ''' Returns a standard normal deviate by one of three methods chosen by mode. Mode 0 inverts the
    ''' normal CDF of a uniform, mode 1 uses a polar pair with one value cached, and mode 2 uses a
    ''' piecewise acceptance scheme. Any other mode returns 0.
    ''' </summary>
    Public Function SampleNormal(ByRef mode As Integer) As Double

        ' Static locals persist across calls and are shared by every caller, so the mode-1 cache
        ' carries over between different distributions.
        Static valGauss As Double
        Static flagGauss As Integer
        Dim result As Double
        Dim tailLimit As Double
        Dim scale As Double
        Dim u As Double
        Dim k As Double
        Dim v1 As Double
        Dim radius As Double
        Dim angle As Double
        Dim v2 As Double
        Dim uniform As Double

        Select Case mode
            Case 0
                ' Mode 0 clears the cache flag, so any deviate cached by mode 1 is discarded.
                flagGauss = 0
                uniform = MersenneRandom.NextDouble()
                result = SpecialFunctions2.NormalQuantileIterative(uniform)
                GoTo LDone
            Case 1
                Select Case flagGauss
                    Case 0
                        ' A radius of sqrt(-2 ln u) and a uniform angle give two independent
                        ' deviates. The cosine one is returned now and the sine one is kept in
                        ' valGauss for the next mode-1 call.
                        radius = Math.Abs(Math.Log(MersenneRandom.NextDouble()))
                        radius = Math.Sqrt(radius + radius)
                        angle = AppGlobals.TwoPiValue * MersenneRandom.NextDouble()
                        k = radius * Math.Cos(angle)
                        valGauss = radius * Math.Sin(angle)
                        result = k : flagGauss = 1
                    Case Else
                        result = valGauss : flagGauss = 0
                End Select
                GoTo LDone
            Case 2 : GoTo LAccept
            Case Else : GoTo LDone
        End Select

LAccept:
        u = MersenneRandom.NextDouble()
        tailLimit = 4.5 : scale = 1.5
        ' Mode 2 splits on u into four regions. The first two are accepted at once, the third uses
        ' a rejection loop on -3..3, and the last draws from the tail.
        Select Case u
            Case Is <= 0.8638
                v1 = (MersenneRandom.NextDouble() * 2.0# - 1.0#)
                v2 = (MersenneRandom.NextDouble() * 2.0# - 1.0#)
                result = 2.31535088888889 * u - 1.0# + v1 + v2
                ' The first two regions jump past the sign step, so their own formulas carry the
                ' sign.
                GoTo LDone
            Case Is <= 0.9745
                v1 = MersenneRandom.NextDouble()
                result = scale * (v1 - 1.0# + 9.0334237777777 * (u - 0.8638))
                GoTo LDone
            Case Is < 0.9973002
                Do
                    result = MersenneRandom.NextDouble() * 6.0# - 3.0#
                    u = MersenneRandom.NextDouble()
                    v1 = Math.Abs(result)
                    v2 = 6.63133333333333 * (2.0# - v1) ^ 2.0#
                    k = 0.0#
                    Select Case v1
                        Case Is < scale : k = 6.04328099999999 * (scale - v1)
                    End Select
                    Select Case v1
                        Case Is < 1.0# : k = k + 13.2626678888889 * (3.0# - v1 * v1) - v2
                    End Select
                    radius = 49.0024445555555 * Math.Exp(-v1 * v1 / 2.0#) - k - v2
                    Select Case u
                        Case Is <= radius : Exit Do
                    End Select
                Loop
                GoTo LDone
            Case Else
                Do
                    v1 = MersenneRandom.NextDouble()
                    v2 = MersenneRandom.NextDouble()
                    result = tailLimit - Math.Log(v2)
                    radius = result * v1 * v1
                    Select Case radius
                        Case Is < tailLimit : Exit Do
                    End Select
                Loop
                ' The tail value becomes sqrt(2*result). Since result is at least 4.5, this is at
                ' least 3, outside the range of the third region.
                radius = Math.Sqrt(Math.Abs(2.0# * result))
                result = radius
        End Select
        ' Only the third region and the tail reach this step. The sign comes from whether the last
        ' u lies above or below the cut point.
        result = result * Math.Sign(u - 0.998650111111111)

LDone:
        SampleNormal = result

    End Function
    ''' <summary>
    ''' Returns 0 when the mean is zero or less; otherwise it converts a uniform through
    ''' SpecialFunctions2.PoissonQuantile with that mean. The uniform is drawn in either case.
    ''' </summary>
    Public Function SampleTruncated(ByRef mean As Double) As Double

        Dim u As Double
        Dim result As Double

        u = MersenneRandom.NextDouble()
        result = 0.0#
        Select Case mean
            Case Is <= 0.0#
            Case Else : result = SpecialFunctions2.PoissonQuantile(0, u, mean)
        End Select
        SampleTruncated = result

    End Function
    ''' <summary>
    ''' Resamples with replacement: each of the sampleCount slots takes source at a random index
    ''' 1..sourceCount. sourceCount must be at least 1 and within the bounds of source.
    ''' </summary>
    Public Sub CopyIndexedSample(ByRef sourceCount As Integer, ByRef sampleCount As Integer, ByRef source() As Double, ByRef samples() As Double)

        Dim i As Integer, index As Integer

        '...extract specific series random numbers from a series
        ReDim samples(sampleCount)
        For i = 1 To sampleCount
            index = MersenneRandom.NextInt32Inclusive(1, sourceCount)
            samples(i) = source(index)
        Next i

    End Sub
    ''' <summary>
    ''' Takes a symmetric Beta(d/2, d/2) draw b and returns location + sqrt(d)*(b -
    ''' 0.5)/sqrt(b(1-b)). Degrees of zero or less give location itself. Example: b = 0.6 with d = 4
    ''' gives 2*0.1/0.49 ≈ 0.408.
    ''' </summary>
    Public Function SampleStudentized(ByRef location As Double, ByRef degrees As Double) As Double

        Dim halfDf As Double
        Dim result As Double
        Dim middle As Double
        Dim betaValue As Double

        result = 0.0#
        Select Case degrees
            Case Is <= 0.0#
            Case Else
                halfDf = degrees / 2.0# : middle = 0.5
                ' A middle of 0.5 with equal shapes makes SampleBounded's upper bound 1, so
                ' betaValue is the raw fraction.
                betaValue = SampleBounded(middle, halfDf, halfDf, 0.0#)
                result = Math.Sqrt(Math.Abs(betaValue * (1.0# - betaValue)))
                Select Case result
                    ' A fraction of exactly 0 or 1 would divide by zero, so the draw is set to 0
                    ' and location is returned.
                    Case Is <= 0.0 : result = 0.0#
                    Case Else : result = (Math.Sqrt(degrees) * (betaValue - 0.5)) / result
                End Select
        End Select
        SampleStudentized = result + location

    End Function
    ''' <summary>
    ''' Inverts the Weibull CDF: result = location + scale*(-ln(1-u))^(1/shape), with scale = (mean
    ''' - location)/Gamma(1 + 1/shape) so that the mean is mean. Example: shape 1 gives Gamma(2) = 1
    ''' and a scale of mean - location, which is an exponential draw.
    ''' </summary>
    Public Function SampleWeibull(ByRef mean As Double, ByRef shape As Double, ByRef location As Double) As Double

        Dim exponent As Double, lnGamma As Double, scale As Double, u As Double, result As Double
        '...function of Weibull distribution
        u = MersenneRandom.NextDouble()
        result = u
        ' A shape of 0, or a log-gamma of 100 or more where Exp would be huge, returns the raw
        ' uniform u instead.
        Select Case shape
            Case 0.0
            Case Else
                exponent = 1.0# + (1.0# / shape)
                lnGamma = SpecialFunctions.LogGamma(exponent)
                Select Case lnGamma
                    Case Is < 100.0#

                        lnGamma = Math.Exp(lnGamma)
                        scale = (mean - location) / lnGamma
                        result = location + (scale * (-Math.Log(1.0# - u)) ^ (1.0# / shape))

                End Select
        End Select
        SampleWeibull = result

    End Function
    ''' <summary>
    ''' Fills number from one parameter text. Numeric text gives DType 0 and a value from
    ''' NormalizeNumericString. Any other text is compared with each single character of
    ''' parms.Parms. A match at position i sets DType to i and flags parms.P(i) = 1, recording that
    ''' parameter as used. Text longer than one character, or a character that matches nothing,
    ''' leaves number as it was.
    ''' </summary>
    Public Sub ParseParameter(ByRef parms As SimulationMethods.SimParmsType, ByRef text As String, ByRef number As SimulationMethods.TextNumberType)

        Dim i As Integer, trimmed As String

        '...interpret parameters that may be variables
        trimmed = Trim$(text)
        Select Case IsNumeric(trimmed)
            Case True
                number.DType = 0
                number.D = SpecialFunctions.NormalizeNumericString(
                    trimmed
                )
            Case Else
                For i = 1 To parms.LenParms
                    Select Case trimmed
                        Case Mid$(parms.Parms, i, 1)
                            number.DType = i
                            parms.P(i) = 1
                            GoTo LDone
                    End Select
                Next i
LDone:
        End Select

    End Sub
    ''' <summary>
    ''' Parses a specification into data in order: normalize the text, split it into components,
    ''' separate each component's weight from its label, and split each label into pieces with a
    ''' coefficient and combining option. It then decodes each piece's distribution letter and
    ''' arguments and lists the variable letters referenced. errorCode 0 is success; 1, 2 and 3 mark
    ''' a malformed piece, empty input, and a bad coefficient or unknown name. Each error sets
    ''' message and exits early, leaving data partly filled.
    ''' </summary>
    Public Sub ParseDistributionSpec(ByRef spec As String, ByRef data As SimulationMethods.SimDataType, ByRef errorCode As Integer, ByRef message As String)

        Dim text As String
        Dim token1 As String
        Dim token2 As String
        Dim piece As String
        Dim character As String
        Dim prefix As String
        Dim body As String
        Dim comp As Integer
        Dim pos As Integer
        Dim dist As Integer
        Dim flag As Integer
        Dim position As Integer
        Dim length As Integer
        Dim nPieces As Integer
        Dim textLength As Integer
        Dim parm As Integer
        Dim nValues As Integer
        Dim opt As Integer
        Dim isMarker As Integer
        Dim weightText As String
        Dim coefText As String
        Dim components() As String
        Dim pieces() As String
        Dim distCount As Integer

        '...interpret syntax of text expression
        text = UCase$(Trim$(spec))
        errorCode = 0
        Select Case Len(text)
            Case 0
                errorCode = 2
                message = StringTable5.GetResourceId(320495)
                GoTo LDone
            Case Else
        End Select
        token1 = StringTable5.GetResourceId(317395)
        token2 = StringTable5.GetResourceId(80413)
        ' A fixed series of token replacements, each repeated until the text stops changing,
        ' brings the spelling to one form before parsing. The order matters, because later pairs
        ' act on the output of earlier ones.
        text = FormattingHelpers.ReplaceUntilStable(text, token1, token2)
        token2 = StringTable5.GetResourceId(319965)
        token1 = StringTable5.GetResourceId(55889)
        text = FormattingHelpers.ReplaceUntilStable(text, token2, token1)
        token2 = StringTable5.GetResourceId(319968)
        token1 = StringTable5.GetResourceId(55617)
        text = FormattingHelpers.ReplaceUntilStable(text, token2, token1)
        token2 = StringTable5.GetResourceId(320558)
        token1 = StringTable5.GetResourceId(55889)
        text = FormattingHelpers.ReplaceUntilStable(text, token2, token1)
        token2 = StringTable5.GetResourceId(147461)
        token1 = StringTable5.GetResourceId(55889)
        text = FormattingHelpers.ReplaceUntilStable(text, token2, token1)
        token2 = StringTable5.GetResourceId(320563)
        token1 = StringTable5.GetResourceId(55617)
        text = FormattingHelpers.ReplaceUntilStable(text, token2, token1)
        token2 = StringTable5.GetResourceId(55617)
        token1 = StringTable5.GetResourceId(320568)
        text = FormattingHelpers.ReplaceUntilStable(text, token2, token1)
        token2 = StringTable5.GetResourceId(319968)
        token1 = StringTable5.GetResourceId(55617)
        text = FormattingHelpers.ReplaceUntilStable(text, token2, token1)
        token2 = StringTable5.GetResourceId(317395)
        token1 = StringTable5.GetResourceId(80413)
        text = FormattingHelpers.ReplaceUntilStable(text, token2, token1)
        text = Trim$(text)

        '...check if multiplicative components of the fitted mean
        Select Case (InStr(text, StringTable5.GetResourceId(78950)) Or InStr(text, StringTable5.GetResourceId(78944)))
            Case 0 : data.UseMult = 0
            Case Else : data.UseMult = 1
        End Select

        ' Without the separator token the whole text is one component. Otherwise SplitByAnyChar
        ' fills components and returns how many there are.
        Select Case InStr(text, StringTable5.GetResourceId(268574))
            Case Is <= 0 : data.NComps = 1
                ReDim components(data.NComps)
                components(1) = text
            Case Else
                data.NComps = TextUtilities.SplitByAnyChar(text, StringTable5.GetResourceId(268574), components)
        End Select

        ' P.P gets one flag per letter of P.Parms, reset to 0 on every parse; ParseParameter sets
        ' the flags.
        data.P.LenParms = Len(data.P.Parms)
        data.P.P = New Integer(data.P.LenParms) {}
        data.Comp = New SimulationMethods.SimCompType(data.NComps) {}

        distCount = 0
        For comp = 1 To data.NComps
            piece = components(comp) : data.Comp(comp).Label8 = "" : weightText = ""
            length = Len(piece) : flag = 0
            ' Characters after the start marker and before the end marker form the weight text.
            ' All other characters, markers excluded, form the label. Characters from several
            ' marked spans are joined together.
            For pos = 1 To length
                character = Mid$(piece, pos, 1)
                Select Case character
                    Case StringTable5.GetResourceId(320573)
                        flag = 1 : isMarker = 1
                    Case StringTable5.GetResourceId(101671)
                        flag = 0 : isMarker = 1
                    Case Else
                        isMarker = 0
                End Select
                Select Case isMarker
                    Case 0
                        Select Case flag
                            Case 1 : weightText = weightText & character
                            Case Else : data.Comp(comp).Label8 = data.Comp(comp).Label8 & character
                        End Select
                End Select
            Next pos
            weightText = Trim$(weightText)
            Select Case Len(weightText)
                ' A component with no weight gets a default weight text from the string table.
                Case 0 : weightText = StringTable5.GetResourceId(20285)
            End Select
            ParseParameter(data.P, weightText, data.Comp(comp).Weight)
            data.Comp(comp).Label8 = Trim$(data.Comp(comp).Label8)
        Next comp
        ' Second pass: the label is cut after each closing token, and the closing token stays with
        ' its piece. A closing token at the very end does not start an empty extra piece.
        For comp = 1 To data.NComps
            piece = data.Comp(comp).Label8
            length = Len(piece)
            Select Case length
                Case Is > 0
                    ReDim pieces(length)
                    nPieces = 1 : pieces(nPieces) = "" : flag = 0
                    For pos = 1 To length
                        character = Mid$(piece, pos, 1)
                        pieces(nPieces) = pieces(nPieces) & character
                        Select Case character
                            Case StringTable5.GetResourceId(55617)
                                Select Case pos
                                    Case Is < length : nPieces = nPieces + 1 : pieces(nPieces) = ""
                                End Select
                        End Select
                    Next pos
                    data.Comp(comp).NDist = nPieces
                    ReDim data.Comp(comp).Dist(nPieces)
                    For dist = 1 To nPieces

                        pieces(dist) = Trim$(pieces(dist))
                        data.Comp(comp).Dist(dist).Label9 = pieces(dist)

                        length = Len(pieces(dist))
                        prefix = "" : body = "" : flag = 0
                        Select Case length
                            Case Is > 0
                                ' Everything before the first recognized distribution letter is
                                ' the prefix. Once a letter is seen, every later character goes to
                                ' body, because flag is never reset within the piece.
                                For position = 1 To length
                                    character = Mid$(pieces(dist), position, 1)
                                    Select Case character

                                        Case StringTable5.GetResourceId(2779), StringTable5.GetResourceId(2759), StringTable5.GetResourceId(2739), StringTable5.GetResourceId(314085), StringTable5.GetResourceId(268006), StringTable5.GetResourceId(310741), StringTable5.GetResourceId(320576), StringTable5.GetResourceId(310738), StringTable5.GetResourceId(320579), StringTable5.GetResourceId(320582), StringTable5.GetResourceId(136187), StringTable5.GetResourceId(310744), StringTable5.GetResourceId(56727), StringTable5.GetResourceId(320585) : flag = 1
                                    End Select
                                    Select Case flag
                                        Case 0 : prefix = prefix & character
                                        Case Else : body = body & character
                                    End Select
                                Next position
                                prefix = Trim$(prefix) : body = Trim$(body)
                                Select Case prefix
                                    Case "" : prefix = StringTable5.GetResourceId(20285)
                                End Select

                                ' The prefix's first character picks the combining option. The
                                ' rest of the prefix, or a default text when nothing follows,
                                ' becomes the coefficient text. A prefix that starts with none of
                                ' the marker characters is used whole as a multiplying
                                ' coefficient.
                                textLength = Len(prefix)
                                Select Case textLength
                                    Case Is > 0
                                        character = Left(prefix, 1) : coefText = ""
                                        Select Case character
                                            Case StringTable5.GetResourceId(265974)
                                                Select Case textLength
                                                    Case 1
                                                        opt = 1 : coefText = StringTable5.GetResourceId(320588)
                                                    Case Else
                                                        opt = 1 : coefText = prefix
                                                End Select
                                            Case StringTable5.GetResourceId(78950)
                                                opt = 3
                                                Select Case textLength
                                                    Case 1
                                                        coefText = StringTable5.GetResourceId(20285)
                                                    Case Else
                                                        coefText = Right(prefix, textLength - 1)
                                                End Select
                                            Case StringTable5.GetResourceId(78944)
                                                opt = 4
                                                Select Case textLength
                                                    Case 1
                                                        coefText = StringTable5.GetResourceId(20285)
                                                    Case Else
                                                        coefText = Right(prefix, textLength - 1)
                                                End Select
                                            Case StringTable5.GetResourceId(312105)
                                                opt = 1
                                                Select Case textLength
                                                    Case 1
                                                        coefText = StringTable5.GetResourceId(20285)
                                                    Case Else
                                                        coefText = Right(prefix, textLength - 1)
                                                End Select
                                            Case Else
                                                opt = 3 : coefText = prefix
                                        End Select
                                    Case Else
                                        opt = 3 : coefText = StringTable5.GetResourceId(20285)
                                End Select
                        End Select

                        ' Coefficients must be numeric; otherwise errorCode 3 is returned with the
                        ' offending text appended to the message.
                        Select Case IsNumeric(coefText)
                            Case True
                                data.Comp(comp).Dist(dist).Coef = CDbl(coefText)
                            Case Else
                                errorCode = 3 : message = StringTable5.GetResourceId(318072) & coefText : Exit Sub
                        End Select

                        ' Label9 now keeps only the body, so the third pass sees just the
                        ' distribution call.
                        data.Comp(comp).Dist(dist).Label9 = body
                        data.Comp(comp).Dist(dist).opt = opt

                    Next dist
            End Select
        Next comp

        ' Third pass: each body must have the opening token after its first character and at least
        ' three characters after it. The first character selects disttype and parameter count, and
        ' the arguments are split and parsed with ParseParameter.
        For comp = 1 To data.NComps
            For dist = 1 To data.Comp(comp).NDist
                piece = data.Comp(comp).Dist(dist).Label9
                token1 = StringTable5.GetResourceId(317395)
                token2 = StringTable5.GetResourceId(80413)
                piece = FormattingHelpers.ReplaceUntilStable(
                    piece,
                    token1,
                    token2
                )
                piece = Trim$(piece) : length = Len(piece)
                Select Case length '...catch if no function defined
                    Case 0
                        ' An empty body means the piece was a bare coefficient. It is stored as
                        ' the constant 1, which SampleMixture then multiplies by Coef.
                        data.Comp(comp).Dist(dist).disttype = 1
                        data.Comp(comp).Dist(dist).NParms = 1
                        ReDim data.Comp(comp).Dist(dist).Parms(1)
                        data.Comp(comp).Dist(dist).Parms(1).D = 1.0#
                    Case Else
                        position = InStr(piece, StringTable5.GetResourceId(55889)) - 1 : textLength = Len(piece)
                        Select Case (position <= 0 Or (textLength - position) < 3)
                            Case True : errorCode = 1 : message = StringTable5.GetResourceId(318072) & piece : Exit Sub
                            Case Else
                                prefix = Left(piece, position)
                                character = Left(piece, 1) : body = Right(piece, textLength - position)
                                token2 = StringTable5.GetResourceId(55889)
                                FormattingHelpers.RemoveFirst(
                                    body,
                                    token2
                                )
                                token2 = StringTable5.GetResourceId(55617)
                                FormattingHelpers.RemoveFirst(
                                    body,
                                    token2
                                )
                                body = Trim$(body)
                                nValues = TextUtilities.NormalizeAndSplit(
                                    body,
                                    pieces
                                )
                                ' Each branch sizes Parms to the count its sampler reads. If fewer
                                ' arguments were given, the parameters keep their default values
                                ' and no error is raised.
                                Select Case character
                                    Case StringTable5.GetResourceId(2779)
                                        distCount = distCount + 1
                                        data.Comp(comp).Dist(dist).NParms = 4 : ReDim data.Comp(comp).Dist(dist).Parms(4)
                                        data.Comp(comp).Dist(dist).disttype = 8
                                        Select Case nValues
                                            Case Is < 4
                                            Case Else
                                                ParseParameter(data.P, pieces(1), data.Comp(comp).Dist(dist).Parms(1))
                                                ParseParameter(data.P, pieces(2), data.Comp(comp).Dist(dist).Parms(2))
                                                ParseParameter(data.P, pieces(3), data.Comp(comp).Dist(dist).Parms(3))
                                                ParseParameter(data.P, pieces(4), data.Comp(comp).Dist(dist).Parms(4))
                                        End Select
                                    Case StringTable5.GetResourceId(2759)
                                        distCount = distCount + 1
                                        data.Comp(comp).Dist(dist).NParms = 2 : ReDim data.Comp(comp).Dist(dist).Parms(2)
                                        data.Comp(comp).Dist(dist).disttype = 6
                                        Select Case nValues
                                            Case Is < 2
                                            Case Else
                                                ParseParameter(data.P, pieces(1), data.Comp(comp).Dist(dist).Parms(1))
                                                ParseParameter(data.P, pieces(2), data.Comp(comp).Dist(dist).Parms(2))
                                        End Select
                                    Case StringTable5.GetResourceId(2739)
                                        ' This letter maps to disttype 5, whose sampler reads
                                        ' Constants, so the constants are filled here at parse
                                        ' time.
                                        Call InitConstants()
                                        distCount = distCount + 1
                                        data.Comp(comp).Dist(dist).NParms = 2 : ReDim data.Comp(comp).Dist(dist).Parms(2)
                                        data.Comp(comp).Dist(dist).disttype = 5
                                        Select Case nValues
                                            Case Is < 2
                                            Case Else
                                                ParseParameter(data.P, pieces(1), data.Comp(comp).Dist(dist).Parms(1))
                                                ParseParameter(data.P, pieces(2), data.Comp(comp).Dist(dist).Parms(2))
                                        End Select
                                    Case StringTable5.GetResourceId(314085)
                                        distCount = distCount + 1
                                        data.Comp(comp).Dist(dist).NParms = 1 : ReDim data.Comp(comp).Dist(dist).Parms(1)
                                        data.Comp(comp).Dist(dist).disttype = 9
                                        Select Case nValues
                                            Case Is < 1
                                            Case Else
                                                ParseParameter(data.P, pieces(1), data.Comp(comp).Dist(dist).Parms(1))
                                        End Select
                                    Case StringTable5.GetResourceId(268006)
                                        distCount = distCount + 1
                                        data.Comp(comp).Dist(dist).NParms = 2 : ReDim data.Comp(comp).Dist(dist).Parms(2)
                                        data.Comp(comp).Dist(dist).disttype = 12
                                        Select Case nValues
                                            Case Is < 2
                                            Case Else
                                                ParseParameter(data.P, pieces(1), data.Comp(comp).Dist(dist).Parms(1))
                                                ParseParameter(data.P, pieces(2), data.Comp(comp).Dist(dist).Parms(2))
                                        End Select
                                    Case StringTable5.GetResourceId(310741)
                                        distCount = distCount + 1
                                        data.Comp(comp).Dist(dist).NParms = 2 : ReDim data.Comp(comp).Dist(dist).Parms(2)
                                        data.Comp(comp).Dist(dist).disttype = 10
                                        Select Case nValues
                                            Case Is < 2
                                            Case Else
                                                ParseParameter(data.P, pieces(1), data.Comp(comp).Dist(dist).Parms(1))
                                                ParseParameter(data.P, pieces(2), data.Comp(comp).Dist(dist).Parms(2))
                                        End Select
                                    Case StringTable5.GetResourceId(320576)
                                        distCount = distCount + 1
                                        data.Comp(comp).Dist(dist).NParms = 1 : ReDim data.Comp(comp).Dist(dist).Parms(1)
                                        data.Comp(comp).Dist(dist).disttype = 1
                                        Select Case nValues
                                            Case Is < 1
                                            Case Else
                                                ParseParameter(data.P, pieces(1), data.Comp(comp).Dist(dist).Parms(1))
                                        End Select
                                    Case StringTable5.GetResourceId(310738)
                                        distCount = distCount + 1
                                        data.Comp(comp).Dist(dist).NParms = 4 : ReDim data.Comp(comp).Dist(dist).Parms(4)
                                        data.Comp(comp).Dist(dist).disttype = 0
                                        Select Case nValues
                                            Case Is < 4
                                            Case Else
                                                ParseParameter(data.P, pieces(1), data.Comp(comp).Dist(dist).Parms(1))
                                                ParseParameter(data.P, pieces(2), data.Comp(comp).Dist(dist).Parms(2))
                                                ParseParameter(data.P, pieces(3), data.Comp(comp).Dist(dist).Parms(3))
                                                ParseParameter(data.P, pieces(4), data.Comp(comp).Dist(dist).Parms(4))
                                        End Select
                                    Case StringTable5.GetResourceId(320579)
                                        distCount = distCount + 1
                                        ' Code 13 takes any number of arguments, and all of them
                                        ' are parsed as weights.
                                        data.Comp(comp).Dist(dist).NParms = nValues : ReDim data.Comp(comp).Dist(dist).Parms(nValues)
                                        data.Comp(comp).Dist(dist).disttype = 13
                                        For parm = 1 To nValues
                                            ParseParameter(data.P, pieces(parm), data.Comp(comp).Dist(dist).Parms(parm))
                                        Next parm
                                    Case StringTable5.GetResourceId(320582)
                                        distCount = distCount + 1
                                        data.Comp(comp).Dist(dist).NParms = 2 : ReDim data.Comp(comp).Dist(dist).Parms(2)
                                        data.Comp(comp).Dist(dist).disttype = 2
                                        Select Case nValues
                                            Case Is < 2
                                            Case Else
                                                ParseParameter(data.P, pieces(1), data.Comp(comp).Dist(dist).Parms(1))
                                                ParseParameter(data.P, pieces(2), data.Comp(comp).Dist(dist).Parms(2))
                                        End Select
                                    Case StringTable5.GetResourceId(136187)
                                        distCount = distCount + 1
                                        data.Comp(comp).Dist(dist).NParms = 1 : ReDim data.Comp(comp).Dist(dist).Parms(1)
                                        data.Comp(comp).Dist(dist).disttype = 7
                                        Select Case nValues
                                            Case Is < 1
                                            Case Else
                                                ParseParameter(data.P, pieces(1), data.Comp(comp).Dist(dist).Parms(1))
                                        End Select
                                    Case StringTable5.GetResourceId(310744)
                                        distCount = distCount + 1
                                        data.Comp(comp).Dist(dist).NParms = 2 : ReDim data.Comp(comp).Dist(dist).Parms(2)
                                        data.Comp(comp).Dist(dist).disttype = 11
                                        Select Case nValues
                                            Case Is < 2
                                            Case Else
                                                ParseParameter(data.P, pieces(1), data.Comp(comp).Dist(dist).Parms(1))
                                                ParseParameter(data.P, pieces(2), data.Comp(comp).Dist(dist).Parms(2))
                                        End Select
                                    Case StringTable5.GetResourceId(56727)
                                        distCount = distCount + 1
                                        data.Comp(comp).Dist(dist).NParms = 2 : ReDim data.Comp(comp).Dist(dist).Parms(2)
                                        data.Comp(comp).Dist(dist).disttype = 3
                                        Select Case nValues
                                            Case Is < 2
                                            Case Else
                                                ParseParameter(data.P, pieces(1), data.Comp(comp).Dist(dist).Parms(1))
                                                ParseParameter(data.P, pieces(2), data.Comp(comp).Dist(dist).Parms(2))
                                        End Select
                                    Case StringTable5.GetResourceId(320585)
                                        distCount = distCount + 1
                                        data.Comp(comp).Dist(dist).NParms = 2 : ReDim data.Comp(comp).Dist(dist).Parms(2)
                                        data.Comp(comp).Dist(dist).disttype = 4
                                        Select Case nValues
                                            Case Is < 2
                                            Case Else
                                                ParseParameter(data.P, pieces(1), data.Comp(comp).Dist(dist).Parms(1))
                                                ParseParameter(data.P, pieces(2), data.Comp(comp).Dist(dist).Parms(2))
                                        End Select
                                    Case Else
                                        ' An unrecognized letter with arguments becomes a constant
                                        ' equal to the coefficient; with no arguments it is an
                                        ' error.
                                        Select Case nValues
                                            Case 0
                                                errorCode = 3 : message = StringTable5.GetResourceId(318072) & piece : Exit Sub
                                            Case Else
                                                distCount = distCount + 1
                                                data.Comp(comp).Dist(dist).NParms = 1 : ReDim data.Comp(comp).Dist(dist).Parms(1)
                                                data.Comp(comp).Dist(dist).disttype = 1
                                                data.Comp(comp).Dist(dist).Parms(1).D = data.Comp(comp).Dist(dist).Coef
                                        End Select
                                End Select
                        End Select
                End Select
            Next dist
        Next comp

        ' Final pass: Used lists, in order, the positions of the P.Parms letters flagged during
        ' parsing, and NUsed counts them. The array is then trimmed to that length. Example:
        ' letters flagged at positions 1 and 3 give NUsed 2 and Used = 1, 3.
        data.P.NUsed = 0 : ReDim data.P.Used(data.P.LenParms)
        For dist = 1 To data.P.LenParms
            Select Case data.P.P(dist)
                Case 1
                    data.P.NUsed = data.P.NUsed + 1
                    data.P.Used(data.P.NUsed) = dist
            End Select
        Next dist
        ReDim Preserve data.P.Used(data.P.NUsed)

LDone:

    End Sub
    ''' <summary>
    ''' Converts weights to probabilities by dividing |Weight.D| by the sum of the absolute weights,
    ''' so weights 1 and -3 give 0.25 and 0.75. If every weight is zero, Prob is left unchanged.
    ''' </summary>
    Public Sub NormalizeWeights(ByRef data As SimulationMethods.SimDataType)

        Dim comp As Integer, total As Double
        total = 0.0#
        For comp = 1 To data.NComps
            total = total + Math.Abs(data.Comp(comp).Weight.D)
        Next comp
        Select Case total
            Case Is > 0.0#
                For comp = 1 To data.NComps
                    data.Comp(comp).Prob = Math.Abs(data.Comp(comp).Weight.D) / total
                Next comp
        End Select

    End Sub
    ''' <summary>
    ''' Fills flags(1..count) with 1 when a uniform is at or below probability and 0 otherwise, so
    ''' about count*probability entries are 1; count 100 with probability 0.3 gives about 30. The
    ''' uniforms come from the VB Rnd generator rather than MersenneRandom, so this sequence follows
    ''' Rnd's seeding.
    ''' </summary>
    Public Sub SampleIndicators(ByRef count As Integer, ByRef probability As Double, ByRef flags() As Integer)

        Dim i As Integer, u As Double

        '...lot sample using binomial logic
        ReDim flags(count)
        For i = 1 To count
            u = Rnd()
            Select Case u
                Case Is <= probability
                    flags(i) = 1
                Case Else
                    flags(i) = 0
            End Select
        Next i

    End Sub
    ''' <summary>
    ''' Exposes a single MersenneRandom uniform.
    ''' </summary>
    Public Function NextUniform() As Double

        Dim value As Double
        value = MersenneRandom.NextDouble()
        NextUniform = value

    End Function
End Module
End Namespace
