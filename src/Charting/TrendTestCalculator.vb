' Computes the power of a trend test for proportions across ordered dose groups, using either a
' normal approximation or an exact enumeration of binomial outcomes. ReadParameters, ParseDoses
' and ParseTerm fill the group count, doses and proportions from grids, text or spreadsheet
' columns, and ReadParameters also sets ZAlpha. ComputeStatistics must run after D, Prop, Ni and
' numgroups are filled. It stores Dbar, Delta, the variance sums and ArrayN in the shared stats
' structure. ComputePValue and TestStatistic read those values, and ComputePValue returns power
' and beta = 1 − power.
Imports System.Math

Namespace Charting
Module TrendTestCalculator

    ''' <summary>
    ''' Precomputes every group-level sum that TestStatistic and ComputePValue reuse. It reads
    ''' numgroups, D, Prop, Ni, TestType, MaxMultNExact and MaxGroupNExact, so these must be set
    ''' before the call. All group arrays are used 1-based, and index 0 is ignored.
    ''' </summary>
    Public Sub ComputeStatistics(ByRef stats As SampleSizeTypes.CochArmitageType)
        Dim groupNP() As Double
        Dim grp As Integer
        Dim multN As Double
        Dim maxN As Integer
        Dim dev As Double

        ReDim groupNP(stats.numgroups)
        ' Set arrays to 0
        stats.N1 = (stats.numgroups - 1)
        ' Delta stays 0 unless TestType is 1, so by default the half-Delta shifts applied later
        ' have no effect.
        stats.Delta = 0

        Select Case stats.TestType
            Case 1
                stats.SumD = 0
                For grp = 2 To stats.numgroups
                    ' The sum telescopes to D(n) − D(1), so Delta is the average spacing between
                    ' doses; for example, doses 0, 1, 2, 4 give SumD = 4, N1 = 3 and Delta = 4/3.
                    stats.SumD = stats.SumD + stats.D(grp) - stats.D(grp - 1)
                Next
                stats.Delta = (stats.SumD) / (stats.N1)
                ' Division by N1 assumes at least two groups; with one group N1 is 0.
                stats.DeltaStr = vbCrLf & vbCrLf & "Test will have % power to detect a shift of " & stats.Delta / 2.0# & " standard errors in the logit of the proportion positive."
        End Select


        ' Get sum of N, and sums of D*N and P*N for the average. 
        stats.SumN = 0
        stats.SumDN = 0
        stats.SumNDD = 0
        stats.SumNPDD = 0
        stats.SumNP = 0
        stats.VarU = 0
        stats.VarU0 = 0
        stats.ArrayN = 1
        multN = 1
        maxN = 0
        stats.AveProp = 0

        For grp = 1 To stats.numgroups
            If stats.Ni(grp) > maxN Then maxN = stats.Ni(grp)
            ' multN becomes the number of distinct outcome vectors, the product of (Ni + 1); for
            ' example, sizes 2 and 3 give 3 × 4 = 12.
            multN = multN * (stats.Ni(grp) + 1)
            groupNP(grp) = stats.Ni(grp) * stats.Prop(grp)
            stats.SumN = stats.SumN + stats.Ni(grp)
            stats.SumDN = stats.SumDN + stats.Ni(grp) * stats.D(grp)
            stats.SumNP = stats.SumNP + groupNP(grp)
            stats.AveProp = stats.AveProp + groupNP(grp)
        Next grp
        ' AveProp is the overall proportion weighted by group size, the same value later stored in
        ' Pprob; a zero total SumN makes this a division by zero.
        stats.AveProp = stats.AveProp / stats.SumN

        ' The exact enumeration is allowed only when both the combination count and the largest
        ' group stay within the stored limits. Otherwise ArrayN = −1, and the exact loop in
        ' ComputePValue (For idx = 1 To ArrayN) runs no iterations.
        If (multN <= stats.MaxMultNExact) And (maxN <= stats.MaxGroupNExact) Then
            stats.ArrayN = multN
        Else
            stats.ArrayN = -1
        End If

        stats.Pprob = stats.SumNP / stats.SumN
        stats.Qprob = 1 - stats.Pprob
        stats.Dbar = stats.SumDN / stats.SumN
        For grp = 1 To stats.numgroups
            ' Doses are centred on the size-weighted mean Dbar, so the centred doses weighted by
            ' Ni sum to zero.
            dev = stats.D(grp) - stats.Dbar
            stats.SumNDD = stats.SumNDD + stats.Ni(grp) * dev ^ 2
            ' SumNPDD is the expected score Σ Ni·Pi·(Di − Dbar) under the entered proportions, and
            ' VarU is its variance Σ Ni·Pi·(1 − Pi)·(Di − Dbar)².
            stats.SumNPDD = stats.SumNPDD + groupNP(grp) * dev
            stats.VarU = stats.VarU + groupNP(grp) * (1 - stats.Prop(grp)) * dev ^ 2
        Next grp
        ' VarU0 is the score variance under the null of one common proportion Pprob.
        stats.VarU0 = stats.Pprob * stats.Qprob * stats.SumNDD
    End Sub
    ''' <summary>
    ''' Returns the standardized score for one outcome vector counts(1..numgroups), using the pooled
    ''' proportion of that outcome. side 0 subtracts Delta/2, for the upper-tail test; side 1 adds
    ''' it, for the lower tail. Example: doses 0 and 1, ten per group, counts 2 and 8, Delta = 1.
    ''' Then p = 0.5, Dbar = 0.5, SumNDD = 5 and score = 3. With side 0 the score becomes 2.5, the
    ''' variance is 1.25, and the result is about 2.236.
    ''' </summary>
    Public Function TestStatistic(ByRef side As Integer, ByRef counts() As Integer, ByRef stats As SampleSizeTypes.CochArmitageType) As Double

        Dim total As Integer
        Dim p As Double
        Dim q As Double
        Dim grp As Integer
        Dim sumCD As Double
        Dim score As Double
        Dim variance As Double
        Dim shift As Double

        total = 0
        sumCD = 0

        For grp = 1 To stats.numgroups
            total = total + counts(grp)
            sumCD = sumCD + counts(grp) * stats.D(grp)
        Next grp
        p = total / stats.SumN
        q = 1 - p
        score = 0

        For grp = 1 To stats.numgroups
            score = score + counts(grp) * (stats.D(grp) - stats.Dbar)
        Next grp
        ' A side value other than 0 or 1 leaves shift at 0, so no correction is applied.
        Select Case side
            Case 0
                shift = -stats.Delta
            Case 1
                shift = stats.Delta
        End Select
        score = score + shift / 2
        variance = p * q * stats.SumNDD
        ' The variance is zero when all counts are zero or every subject is positive; the
        ' statistic is then reported as 0, so such outcomes never reach either critical value.
        If variance > 0 Then
            TestStatistic = score / Sqrt(variance)
        Else
            TestStatistic = 0
        End If
    End Function
    ''' <summary>
    ''' Loads one scenario: doses from doses(), proportions from the given row of proportions, and
    ''' sample size, alpha and power from rows 2, 3 and 4 of the given parameters column. It also
    ''' resets resultCode and errorCode and derives beta and ZAlpha.
    ''' </summary>
    Public Sub ReadParameters(ByRef resultCode As Integer, ByRef errorCode As Integer, ByRef column As Integer, ByRef pMax As Double, ByRef pMin As Double, ByRef proportions(,) As Double, ByRef doses() As Double, ByRef groupCount As Double, ByRef sampleSize As Double, ByRef parameters(,) As Double, ByRef beta As Double, ByRef alpha As Double, ByRef power As Double, ByRef stats As SampleSizeTypes.CochArmitageType, ByRef row As Integer)

        Dim grp As Integer

        resultCode = 0
        errorCode = 0
        stats.numgroups = groupCount
        stats.N1 = (stats.numgroups - 1)


        ReDim stats.D(stats.numgroups)
        ReDim stats.Prop(stats.numgroups)
        For grp = 1 To stats.numgroups
            stats.D(grp) = doses(grp)
            stats.Prop(grp) = proportions(row, grp)
        Next grp
        sampleSize = parameters(2, column)
        alpha = parameters(3, column)

        ' AltHyp 2 is two-sided, so alpha is split between both tails. Abs keeps ZAlpha positive
        ' whatever sign the quantile has; for example, alpha 0.05 two-sided gives the quantile at
        ' 0.025, and Abs turns it into about 1.96.
        Select Case stats.AltHyp
            Case 2
                stats.ZAlpha = Abs(SpecialFunctions2.NormalQuantileHalley(alpha / 2))
            Case Else
                stats.ZAlpha = Abs(SpecialFunctions2.NormalQuantileHalley(alpha))
        End Select

        power = parameters(4, column)
        beta = 1 - power

        ' The sample size is clamped to at least 1.
        If (sampleSize < 1) Then
            sampleSize = 1
        End If
        ' −1.7 × 10^308 is the same sentinel that ParseTerm treats as a missing spreadsheet value.
        pMax = -1.7 * (10 ^ 308)
        ' values assigned to pMax and pMin were too large for 
        ' some compilers.  
        pMin = -1.7 * (10 ^ 308)
    End Sub
    ''' <summary>
    ''' Builds doses(1..numgroups). With EqualSpaceDose 0, it takes doses from Dosestr. If fewer
    ''' values than groups are given, the remaining groups repeat the last accepted value; for
    ''' example, "0 1 3" with five groups gives 0, 1, 3, 3, 3. Any other EqualSpaceDose gives
    ''' equally spaced doses 0, 1, …, n−1.
    ''' </summary>
    Public Sub ParseDoses(ByRef stats As SampleSizeTypes.CochArmitageType, ByRef upperLimit As Double, ByRef lowerLimit As Double, ByRef doses() As Double, ByRef message As String)
        Dim itemCount As Integer
        Dim values() As Double
        Dim idx As Integer
        Dim lastValue As Double
        Dim items() As String

        'Build array for DF hypothesis
        ReDim doses(stats.numgroups)
        Select Case stats.EqualSpaceDose
            Case 0
                itemCount = TextUtilities.NormalizeAndSplit(stats.Dosestr, items)
                ReDim values(itemCount)
                For idx = 1 To itemCount
                    values(idx) = SpecialFunctions.ToDoubleSafe(items(idx))
                Next
                lastValue = 0
                For idx = 1 To stats.numgroups
                    If idx <= itemCount Then
                        ' An out-of-range value only sets message. That dose keeps the 0 from
                        ' ReDim, and lastValue is unchanged, so later groups still fill from the
                        ' previous accepted value.
                        If (values(idx) >= upperLimit) Or (values(idx) <= lowerLimit) Then
                            message = "A negative DF value was entered: " & values(idx) & "; returning to menu."
                        Else
                            doses(idx) = values(idx)
                            lastValue = doses(idx)
                        End If
                    Else
                        doses(idx) = lastValue
                    End If
                Next idx
            Case Else
                For idx = 1 To stats.numgroups
                    doses(idx) = (idx - 1)
                Next idx
        End Select
    End Sub
    ''' <summary>
    ''' Fills props(set, level) with one or more proportion sets and varNames with a label for each
    ''' set. It returns the number of sets, or 0 when it stops early, because the function result is
    ''' never assigned on those paths. When Propstr contains END, each listed spreadsheet column
    ''' supplies one set; otherwise the typed list supplies a single set.
    ''' </summary>
    Public Function ParseTerm(ByRef stats As SampleSizeTypes.CochArmitageType, ByRef upperLimit As Double, ByRef lowerLimit As Double, ByRef props(,) As Double, ByRef varNames() As String, ByRef message As String, ByRef panel As PASS_2010.PanelFrm) As Integer
        Dim startIndex As Integer
        Dim items() As String
        Dim varIdx As Integer
        Dim level As Integer
        Dim lastValue As Double
        Dim columnCount As Integer
        Dim cell As SpreadDefaults.ValueType
        Dim value As Double

        'Get Main Propstr data into Term
        stats.Term.NumLevels = stats.numgroups
        stats.Term.List = stats.Propstr
        ' InStr returns the match position, so any nonzero position counts as True.
        If InStr(stats.Term.List, "END") Then
            Call FormattingHelpers.RemoveFirst(stats.Term.List, "END")

            ' With no non-empty spreadsheet column there is nothing to read, so the panel is shown
            ' and the user is asked for a proportions variable.
            columnCount = StatTransferBridge.GetNonEmptyColumnCount(panel.Spreadsheet)
            Select Case columnCount
                Case 0
                    StatTransferBridge.ShowPanel(panel, "")
                    message = "Enter a variable containing your proportions."
                    Exit Function
                Case Else
                    startIndex = 0
                    ' Collects the column indexes named in the list into Term.VarNum and their
                    ' count into Term.NumDDiffs. The props array and varNames are then sized to
                    ' one entry per column.
                    CellRangeParser.CollectColumnIndexes(startIndex, stats.Term.List, stats.Term.NumDDiffs, stats.Term.VarNum, panel.Spreadsheet)
                    ReDim stats.Term.DDiff(stats.Term.NumDDiffs)
                    ReDim varNames(stats.Term.NumDDiffs)
                    cell.InternalType = 0
                    ' Get Proportions from the Proportions column
                    ReDim props(stats.Term.NumDDiffs, stats.Term.NumLevels)
                    For varIdx = 1 To stats.Term.NumDDiffs
                        cell.VarNo = stats.Term.VarNum(varIdx)
                        lastValue = 0
                        varNames(varIdx) = StatTransferBridge.GetVariableName(cell.VarNo, panel.Spreadsheet)
                        For level = 1 To stats.Term.NumLevels
                            cell.Row = level
                            value = StatTransferBridge.ReadVariableValue(cell, panel.Spreadsheet)
                            'Get values from col here
                            Select Case value
                                ' A sentinel cell reuses the previous row's value in the same
                                ' column. A sentinel in the first row has no earlier value
                                ' (lastValue 0), so it aborts with a missing-value message.
                                Case -1.7 * 10 ^ 308
                                    props(varIdx, level) = lastValue
                                    If lastValue = 0 Then
                                        StatTransferBridge.ShowPanel(panel, "")
                                        message = "Missing values in variable: " & varNames(varIdx) & vbCrLf & "Returning to menu..."
                                        Exit Function
                                    End If
                                Case Else
                                    'See if the proportions are acceptable before proceeding
                                    If (value >= upperLimit) Or (value <= lowerLimit) Then
                                        StatTransferBridge.ShowPanel(panel, "")
                                        message = "An invalid proportion value was entered: " & value & " = " & varNames(varIdx) & "; returning to menu."
                                        Exit Function
                                    Else
                                        props(varIdx, level) = value
                                        lastValue = value
                                    End If

                            End Select
                        Next level
                    Next varIdx
            End Select
        Else
            ' Typed-list mode: a short list is padded with its last accepted value, exactly as in
            ' ParseDoses.
            stats.Term.NumDDiffs = 1
            stats.Term.NumItems = TextUtilities.NormalizeAndSplit(stats.Term.List, items)
            ReDim stats.Term.Item(stats.Term.NumItems)
            For level = 1 To stats.Term.NumItems
                stats.Term.Item(level) = SpecialFunctions.ToDoubleSafe(items(level))
            Next level
            ReDim props(1, stats.Term.NumLevels)
            ReDim varNames(1)
            lastValue = 0
            For level = 1 To stats.Term.NumLevels
                If level <= stats.Term.NumItems Then
                    'See if the proportions are acceptable before proceeding
                    If (stats.Term.Item(level) >= upperLimit) Or (stats.Term.Item(level) <= lowerLimit) Then
                        message = "An invalid proportion value was entered: " & stats.Term.Item(level) & "; returning to menu."
                    Else
                        props(1, level) = stats.Term.Item(level)
                        lastValue = props(1, level)
                    End If
                Else
                    props(1, level) = lastValue
                End If
                If level < stats.Term.NumLevels Then
                    ' varNames(1) becomes a comma-separated label of the proportions actually
                    ' used; for example, "0.1 0.2" over three levels gives "0.1, 0.2, 0.2".
                    varNames(1) = varNames(1) & CStr(lastValue) & ", "
                Else
                    varNames(1) = varNames(1) & CStr(lastValue)
                End If
            Next level
            ReDim stats.Term.DDiff(stats.Term.NumDDiffs)
        End If
        ParseTerm = stats.Term.NumDDiffs
    End Function
    ''' <summary>
    ''' method 0 uses the normal approximation to the score distribution. method 1 sums exact
    ''' binomial probabilities over every outcome vector, which needs ArrayN from ComputeStatistics.
    ''' Both paths set power, and beta is always returned as 1 − power.
    ''' </summary>
    Public Sub ComputePValue(ByRef method As Integer, ByRef stats As SampleSizeTypes.CochArmitageType, ByRef testValue As Double, ByRef beta As Double, ByRef power As Double)
        Dim cdfUpper As Double
        Dim cdfLower As Double
        Dim groupStride() As Integer
        Dim strideCount() As Integer
        Dim counts() As Integer
        Dim current() As Integer
        Dim idx As Integer
        Dim maxN As Integer
        Dim grp As Object
        Dim probs(,) As Double
        Dim stat As Double
        Dim product As Double
        Dim z As Double

        Select Case method
            Case 0
                Select Case stats.AltHyp
                    Case 0
                        ' For the upper tail, the test rejects when the score is at least
                        ' ZAlpha·√VarU0 + Delta/2. Under the alternative the score has mean
                        ' SumNPDD and variance VarU, so power = 1 − Φ(z).
                        z = -stats.SumNPDD + stats.Delta / 2 + stats.ZAlpha * Sqrt(stats.VarU0)
                        z = z / Sqrt(stats.VarU)
                        power = 1 - SpecialFunctions2.NormalCdf(z)
                    Case 1
                        ' For the lower tail, the test rejects when the score is at most
                        ' −ZAlpha·√VarU0 − Delta/2, so power = Φ(z).
                        z = -stats.SumNPDD - stats.Delta / 2 - stats.ZAlpha * Sqrt(stats.VarU0)
                        z = z / Sqrt(stats.VarU)
                        power = SpecialFunctions2.NormalCdf(z)
                    Case 2
                        ' The two-sided power adds both tail probabilities; ZAlpha was already
                        ' built from alpha/2 in ReadParameters.
                        z = -stats.SumNPDD + stats.Delta / 2 + stats.ZAlpha * Sqrt(stats.VarU0)
                        z = z / Sqrt(stats.VarU)
                        power = 1 - SpecialFunctions2.NormalCdf(z)
                        z = -stats.SumNPDD - stats.Delta / 2 - stats.ZAlpha * Sqrt(stats.VarU0)
                        z = z / Sqrt(stats.VarU)
                        power = power + SpecialFunctions2.NormalCdf(z)
                End Select
            Case 1
                ReDim groupStride(stats.numgroups)
                ReDim strideCount(stats.numgroups)
                ReDim counts(stats.numgroups)
                ReDim current(stats.numgroups)
                maxN = 0
                For idx = 1 To stats.numgroups
                    groupStride(idx) = 1
                    strideCount(idx) = 0
                    current(idx) = 0
                    If stats.Ni(idx) > maxN Then
                        maxN = stats.Ni(idx)
                    End If
                Next idx
                For idx = 2 To stats.numgroups
                    ' The strides form a mixed-radix counter: group 1 advances every iteration,
                    ' and group k advances every product of (Ni + 1) over the earlier groups.
                    ' Example: sizes 1 and 2 give strides 1 and 2. The six iterations then yield
                    ' (0,0), (1,0), (0,1), (1,1), (0,2), (1,2), so each outcome vector appears
                    ' exactly once.
                    groupStride(idx) = groupStride(idx - 1) * (stats.Ni(idx - 1) + 1)
                Next idx
                ReDim probs(stats.numgroups, maxN)
                For idx = 1 To stats.numgroups
                    For grp = 0 To stats.Ni(idx)
                        cdfUpper = TailProbability.RegularizedBeta(0, CDbl(grp), stats.Ni(idx), stats.Prop(idx))
                        cdfLower = TailProbability.RegularizedBeta(0, CDbl(grp) - 1, stats.Ni(idx), stats.Prop(idx))
                        ' probs(idx, k) is the difference of RegularizedBeta at k and k − 1 for
                        ' group idx's size and proportion. It is used as the probability that
                        ' group idx has exactly k positives, and groups are treated as independent
                        ' in the product below.
                        probs(idx, grp) = cdfUpper - cdfLower
                    Next grp
                Next idx
                power = 0
                For idx = 1 To stats.ArrayN
                    For grp = 1 To stats.numgroups
                        ' The outcome vector is copied before the counter advances, so the first
                        ' iteration evaluates the all-zero vector.
                        counts(grp) = current(grp)
                        strideCount(grp) = strideCount(grp) + 1
                        If strideCount(grp) >= groupStride(grp) Then
                            current(grp) = current(grp) + 1
                            If current(grp) > stats.Ni(grp) Then
                                current(grp) = 0
                            End If
                            strideCount(grp) = 0
                        End If
                    Next grp
                    Select Case stats.AltHyp
                        Case 0
                            stat = TestStatistic(0, counts, stats)
                            ' Only outcomes whose upper-tail statistic (shifted by −Delta/2)
                            ' reaches ZAlpha add their joint probability to power.
                            If stat >= stats.ZAlpha Then
                                product = 1.0#
                                For grp = 1 To stats.numgroups
                                    product = product * probs(grp, counts(grp))
                                Next grp
                                power = power + product
                            End If
                        Case 1
                            stat = TestStatistic(1, counts, stats)
                            ' The lower-tail statistic is shifted by +Delta/2 and must fall to
                            ' −ZAlpha or below.
                            If stat <= -stats.ZAlpha Then
                                product = 1.0#
                                For grp = 1 To stats.numgroups
                                    product = product * probs(grp, counts(grp))
                                Next grp
                                power = power + product
                            End If
                        Case 2
                            ' Both one-sided checks run on the same outcome vector, and each adds
                            ' its probability when it rejects.
                            stat = TestStatistic(0, counts, stats)
                            If stat >= stats.ZAlpha Then
                                product = 1.0#
                                For grp = 1 To stats.numgroups
                                    product = product * probs(grp, counts(grp))
                                Next grp
                                power = power + product
                            End If
                            stat = TestStatistic(1, counts, stats)
                            If stat <= -stats.ZAlpha Then
                                product = 1.0#
                                For grp = 1 To stats.numgroups
                                    product = product * probs(grp, counts(grp))
                                Next grp
                                power = power + product
                            End If
                    End Select
                Next idx
        End Select

        beta = 1 - power
    End Sub

End Module
End Namespace
