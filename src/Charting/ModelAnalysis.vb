' Numeric and labelling helpers for a linear model and its charts: a tie-corrected rank comparison
' of groups, orthogonal polynomials and the contrast matrices built from them, counts and odometer
' counters over variable levels, term labels split into two display lines, a normal tail
' probability from distribution spreads, and a shape estimate from a mean and a geometric mean.
' Arrays are 1-based, and index 0 is either unused or holds a total. BuildContrastMatrices calls
' BuildOrthogonalPolynomials, and ComputeSampleShare calls ComputeDistributionSpread twice.
' AssignLevelLabels calls BuildTermLabel for every term and must do so before it collects the
' CatVarIdUsed flags that BuildTermLabel sets. All state lives in the ByRef arguments, chiefly the
' shared model structure.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.math
Namespace Charting
Module ModelAnalysis
    ''' <summary>
    ''' Ranks all observations of all groups together, averages ranks over tied values, and turns
    ''' each group's mean rank into a standardized distance to the other groups. Mode 0 fills every
    ''' pair of groups. Any other mode only compares group 1 with each other group and leaves the
    ''' remaining cells zero. The result is symmetric with a zero diagonal.
    ''' </summary>
    Public Sub ComputePairwiseDistances(ByRef mode As Integer, ByRef groupCount As Integer, ByRef values As Double(,), ByRef groupSizes As Double(), ByRef result As Double(,))
        Dim k, m, n As Integer, meanRanks As Double(), groupOf As Integer(), total As Integer, tieCorrection, scaleTerm, cubeTerm, previousValue As Double, ranks As Double(), order As Integer(), index As Integer, tieCount As Integer, rankSum As Double, rankSums As Double(), pooled As Double()
        Dim counts As Integer()
        ' counts(0) collects the total number of observations, which sizes the pooled arrays
        ' below; each size is converted from the Double value in groupSizes.
        ReDim counts(groupCount)
        For k = 1 To groupCount
            counts(k) = CInt(groupSizes(k))
            counts(0) = CInt(counts(0) + groupSizes(k))
        Next k

        Call MatrixOps.ReorderByIndex(groupCount, counts, values)
        ReDim pooled(counts(0)), order(counts(0)), groupOf(counts(0))
        total = 0
        ' Flattens the group-by-observation table into one 1-based list. groupOf remembers each
        ' entry's group so that ranks can be summed back per group, and order starts as the
        ' identity permutation.
        For k = 1 To groupCount
            For n = 1 To counts(k)
                total = total + 1
                pooled(total) = values(k, n)
                order(total) = total
                groupOf(total) = k
            Next n
        Next k
        ' The ranking loop below reads pooled through order and treats consecutive equal values as
        ' ties, so it depends on order listing positions by ascending value after this call.
        SortRoutines.ArgSortDoubles(total, pooled, order)

        ReDim ranks(total)
        ' Starting one below the smallest value makes the first entry open a new tie run. tieCount
        ' and rankSum start at zero, so the first pass through LabelNewRank averages nothing.
        previousValue = pooled(order(1)) - 1
        tieCorrection = 0

        For k = 1 To total
            index = order(k)
            ' Each entry first gets its sorted position as its rank; a run of equal values is
            ' overwritten with the run's average once the run ends.
            ranks(index) = k

            If pooled(index) <> previousValue Then GoTo LabelNewRank

            'same as previous so this value shares the current rank
            tieCount = tieCount + 1
            rankSum = rankSum + k
            ' A run that reaches the last entry never meets a new value, so it is closed here
            ' instead. It covers positions k down to k-tieCount+1, which is why m starts at 0.
            If k = total Then
                'average the ranks of the last tied values
                If tieCount > 1 Then
                    rankSum = rankSum / tieCount
                    For m = 0 To tieCount - 1
                        ranks(order(k - m)) = rankSum
                    Next m
                    ' Each tied run of size t adds t(t²−1) to the correction.
                    tieCorrection = tieCorrection + (tieCount * ((tieCount * tieCount) - 1.0))
                End If
            End If
            GoTo Next_k
LabelNewRank:
            ' Closes a run that ended just before k, covering positions k-1 down to k-tieCount.
            ' Example: sorted values 3, 5, 5, 8 give rankSum 2+3=5 over 2 ties, so both 5s get
            ' rank 2.5 and tieCorrection grows by 2·(4−1)=6.
            If tieCount > 1 Then
                rankSum = rankSum / tieCount
                For m = 1 To tieCount
                    ranks(order(k - m)) = rankSum
                Next m
                tieCorrection = tieCorrection + (tieCount * ((tieCount * tieCount) - 1.0))
            End If
            'start a new sum
            tieCount = 1
            previousValue = pooled(index)
            rankSum = k
Next_k:
        Next k
        ReDim rankSums(groupCount), meanRanks(groupCount)
        ' cubeTerm is N(N²−1) and scaleTerm is 12(N−1), so (cubeTerm − tieCorrection)/scaleTerm is
        ' the tie-corrected rank variance term. Example: N=4 with one tied pair gives (60−6)/36 =
        ' 1.5.
        cubeTerm = total * ((total * total) - 1.0)
        scaleTerm = 12.0 * (total - 1.0)
        For k = 1 To total
            'sum of ranks within each group
            rankSums(groupOf(k)) = rankSums(groupOf(k)) + ranks(k)
        Next k
        'average rank of each group
        For k = 1 To groupCount
            ' A group of size zero keeps a mean rank of 0.
            If groupSizes(k) > 0 Then meanRanks(k) = rankSums(k) / groupSizes(k)
        Next k

        ReDim result(groupCount, groupCount)
        Select Case mode
            Case 0
                For k = 1 To groupCount - 1
                    For m = k + 1 To groupCount
                        result(k, m) = Abs(meanRanks(k) - meanRanks(m))
                        ' Divides the absolute mean-rank difference by sqrt(variance term × (1/n_k
                        ' + 1/n_m)). With the example above and two groups of 2, the denominator
                        ' is sqrt(1.5 × 1) ≈ 1.22.
                        result(k, m) = result(k, m) / Sqrt((cubeTerm - tieCorrection) * (1 / groupSizes(k) + 1 / groupSizes(m)) / scaleTerm)
                        result(m, k) = result(k, m)
                    Next m
                Next k
            Case Else
                ' Only the first group is compared here, against every other group.
                For k = 1 To 1
                    For m = k + 1 To groupCount
                        result(k, m) = Abs(meanRanks(k) - meanRanks(m))
                        result(k, m) = result(k, m) / Sqrt((cubeTerm - tieCorrection) * (1 / groupSizes(k) + 1 / groupSizes(m)) / scaleTerm)
                        result(m, k) = result(k, m)
                    Next m
                Next k
        End Select
    End Sub
    ''' <summary>
    ''' Builds polynomials that are orthonormal over the given points, with every weight fixed at 1,
    ''' by a three-term recurrence; polys(j, l) is the degree-j polynomial at point l. At most
    ''' pointCount−1 nonconstant polynomials are produced, since n points can support no more, and
    ''' rows above that stay zero. Example: points 1, 2, 3 give row 0 = (1,1,1)/√3, row 1 =
    ''' (−1,0,1)/√2 and row 2 = (1,−2,1)/√6.
    ''' </summary>
    Public Sub BuildOrthogonalPolynomials(ByRef pointCount As Integer, ByRef degree As Integer, ByRef counts As Integer(), ByRef points As Double(), ByRef polys As Double(,))

        Dim k, l, nextRow, prevRow, polyCount As Integer, alpha, beta, mean, weightSum, weightNorm, norm, term As Double
        Dim weights As Integer(), weighted As Double(), work(,) As Double

        polyCount = degree
        If degree > pointCount - 1 Then polyCount = pointCount - 1
        ReDim work(degree, pointCount), polys(degree, pointCount)
        ReDim weighted(pointCount), weights(pointCount)
        weightSum = 0 : mean = 0
        For l = 1 To pointCount
            weights(l) = 1
            mean = mean + points(l) * weights(l) : weightSum += (weights(l))
        Next l
        ' work(1, l) holds the centred point x−mean, which the recurrence reuses as its x term;
        ' weighted holds that value times the weight.
        mean = mean / weightSum : norm = 0 : weightNorm = 0
        For l = 1 To pointCount
            work(0, l) = 1
            work(1, l) = points(l) - mean
            weighted(l) = work(1, l) * weights(l) : weightNorm = weightNorm + (weights(l)) : norm = norm + (weighted(l) * work(1, l))
        Next l
        ' weightNorm becomes sqrt(n), which normalizes the constant polynomial; norm normalizes
        ' the linear one.
        weightNorm = Sqrt(weightNorm) : norm = Sqrt(norm) : alpha = 0 : beta = 0
        For l = 1 To pointCount
            polys(0, l) = work(0, l) / weightNorm : polys(1, l) = work(1, l) / norm
            ' alpha accumulates Σ(x−mean)·p1² and beta accumulates Σ(x−mean)·p1·p0, the
            ' coefficients needed for the next degree. For points 1, 2, 3, alpha is 0 and beta is
            ' 2/√6.
            term = weighted(l) * polys(1, l) : alpha = alpha + term * polys(1, l) : beta = beta + term * polys(0, l)
        Next l
        For k = 1 To polyCount - 1
            nextRow = k + 1
            prevRow = k - 1

            norm = 0
            For l = 1 To pointCount
                ' Builds the next unnormalized polynomial as (x−mean−alpha)·p_k − beta·p_{k−1}.
                ' This is orthogonal to p_k and p_{k−1}, and through the recurrence to every lower
                ' degree.
                work(nextRow, l) = ((work(1, l)) - alpha) * polys(k, l) - beta * polys(prevRow, l)
                norm = norm + (weights(l)) * (work(nextRow, l) ^ 2)
            Next l
            norm = Sqrt(norm) : alpha = 0 : beta = 0
            For l = 1 To pointCount
                ' Normalizes the new row, then recomputes alpha and beta from it and the previous
                ' row for the following step.
                polys(nextRow, l) = work(nextRow, l) / norm : term = weighted(l) * polys(nextRow, l) : alpha += term * polys(nextRow, l) : beta += term * polys(k, l)
            Next l
        Next k
        Array.Clear(work, 0, work.Length) : Array.Clear(weighted, 0, weighted.Length)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Counts the level combinations that a set of variables produces and sets each variable's
    ''' code. A type 5 variable multiplies the count by its number of levels; every other type
    ''' multiplies by levels−1. A variable with one level or fewer leaves the count unchanged; if
    ''' such a variable is marked 1, its marker is cleared and its code is left as is. Example: a
    ''' type 5 variable with 3 levels and a non-5 variable with 4 levels give termCount 3 × 3 = 9.
    ''' </summary>
    Public Sub AccumulateFactorialTerms(ByRef termCount As Integer, ByRef varCount As Integer, ByRef codes As Integer(), ByRef levels As Integer(), ByRef markers As Integer(), ByRef types As Integer())

        Dim l As Integer

        termCount = 1
        For l = 1 To varCount
            Select Case types(l)
                Case 5
                    Select Case markers(l)
                        Case 1
                            If levels(l) > 1 Then codes(l) = 1 Else markers(l) = 0
                            If levels(l) > 1 Then termCount = termCount * levels(l)
                        Case Else
                            codes(l) = 1
                            If levels(l) > 1 Then termCount = termCount * levels(l)
                    End Select
                Case Else
                    Select Case markers(l)
                        Case 1
                            ' A marked variable of a non-5 type gets code 2; an unmarked variable
                            ' gets code 1.
                            If levels(l) > 1 Then codes(l) = 2 Else markers(l) = 0
                            If levels(l) > 1 Then termCount = termCount * (levels(l) - 1)
                        Case Else
                            codes(l) = 1
                            If levels(l) > 1 Then termCount = termCount * (levels(l) - 1)
                    End Select
            End Select
        Next l

    End Sub
    ''' <summary>
    ''' Advances a set of counters like an odometer, with position as the rightmost digit to step. A
    ''' counter skips the value stored in skips for its position. Past its limit it wraps to 1, or
    ''' to 2 when 1 is the skipped value, and carries into position−1. Position 0 ends the
    ''' recursion, so a carry out of position 1 is dropped. Example: with limit 3 and skip 2, a
    ''' counter at 1 steps to 3, then 3 wraps to 1 and carries.
    ''' </summary>
    Public Sub AdvanceCounters(ByRef position As Integer, ByRef counters As Integer(), ByRef limits As Integer(), ByRef skips As Integer())
        If position > 0 Then
            counters(position) = (counters(position) + 1)
            If counters(position) = skips(position) Then counters(position) = (counters(position) + 1)
            If counters(position) > limits(position) Then
                If skips(position) = 1 Then counters(position) = 2 Else counters(position) = 1
                Call AdvanceCounters(position - 1, counters, limits, skips)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Builds the display label of one model term and the joined names of its categorical levels,
    ''' then records the term's variable and level names. A numeric variable (index ≤ numericCount)
    ''' adds its plain label. A categorical variable adds a form chosen by its C_Type, with its
    ''' categories looked up at varId − numericCount. The first variable starts the label and later
    ''' ones are appended after a separator. Each categorical variable used is flagged in
    ''' CatVarIdUsed, which AssignLevelLabels later collects.
    ''' </summary>
    Public Sub BuildTermLabel(ByRef termIndex As Integer, ByRef numericCount As Integer, ByRef model As LinearModelTypes.MdlModelType, ByRef label As String, ByRef levelLabel As String)

        Dim k, levelNumber, varId, term As Integer, levelText As String, refText As String

        term = termIndex
        levelLabel = ""

        For k = 1 To model.DegreesOfFreedom(term).NumVars
            varId = model.DegreesOfFreedom(term).VarId(k)
            If varId <= numericCount Then
                If k = 1 Then
                    If model.DegreesOfFreedom(term).NumVars > 1 Then
                        label = model.VLab(varId)
                    Else
                        label = model.VLab(varId)
                    End If
                Else
                    ' This separator is the same string that AssignLevelLabels splits on when it
                    ' breaks labels into two lines.
                    label = label + StringTable5.GetResourceId(78950) + model.VLab(varId)
                End If

            Else
                ' levelLabel collects the capitalized level names of all the term's categorical
                ' variables, joined by a separator.
                If Len(levelLabel) = 0 Then
                    levelLabel = FormattingHelpers.CapitalizeFirst(0, model.Categories(varId - numericCount).C(model.DegreesOfFreedom(term).Lvl(k)))
                Else
                    levelLabel = levelLabel & StringTable5.GetResourceId(318269) & FormattingHelpers.CapitalizeFirst(0, model.Categories(varId - numericCount).C(model.DegreesOfFreedom(term).Lvl(k)))
                End If

                Select Case model.Vars(varId).C_Type
                Case 1
                    ' Type 1 shows the term's level together with the variable's reference level.
                    levelText = model.Categories(varId - numericCount).C(model.DegreesOfFreedom(term).Lvl(k))
                    refText = model.Categories(varId - numericCount).C(model.Vars(varId).RefIndex)
                    If k = 1 Then
                        label = StringTable5.GetResourceId(55889) + model.VLab(varId) + StringTable5.GetResourceId(319732) + levelText + StringTable5.GetResourceId(1728) + refText + StringTable5.GetResourceId(55617)
                    Else
                        label = label + StringTable5.GetResourceId(319739) + model.VLab(varId) + StringTable5.GetResourceId(319732) + levelText + StringTable5.GetResourceId(1728) + refText + StringTable5.GetResourceId(55617)
                    End If
                Case 2
                    ' Levels above the reference are numbered one lower, because the reference has
                    ' no number of its own. Example: RefIndex 2 and level 3 give levelNumber 2.
                    If model.DegreesOfFreedom(term).Lvl(k) > model.Vars(varId).RefIndex Then
                        levelNumber = model.DegreesOfFreedom(term).Lvl(k) - 1
                    Else
                        levelNumber = model.DegreesOfFreedom(term).Lvl(k)
                    End If
                    Select Case levelNumber
                    ' The first three positions have their own text; any higher position is a
                    ' fixed prefix followed by the number.
                    Case 1 : levelText = StringTable5.GetResourceId(25526)
                    Case 2 : levelText = StringTable5.GetResourceId(319744)
                    Case 3 : levelText = StringTable5.GetResourceId(319763)
                    Case Else : levelText = StringTable5.GetResourceId(319774) + CStr(levelNumber)
                    End Select
                    If k = 1 Then
                        label = StringTable5.GetResourceId(55889) + model.VLab(varId) + StringTable5.GetResourceId(319732) + levelText + StringTable5.GetResourceId(55617)
                    Else
                        label = label + StringTable5.GetResourceId(319739) + model.VLab(varId) + StringTable5.GetResourceId(319732) + levelText + StringTable5.GetResourceId(55617)
                    End If
                Case 3
                    If model.DegreesOfFreedom(term).Lvl(k) > model.Vars(varId).RefIndex Then
                        levelNumber = model.DegreesOfFreedom(term).Lvl(k) - 1
                    Else
                        levelNumber = model.DegreesOfFreedom(term).Lvl(k)
                    End If
                    If k = 1 Then
                        label = StringTable5.GetResourceId(55889) + model.VLab(varId) + StringTable5.GetResourceId(319779) + CStr(levelNumber) + StringTable5.GetResourceId(55617)
                    Else
                        label = label + StringTable5.GetResourceId(319739) + model.VLab(varId) + StringTable5.GetResourceId(319779) + CStr(levelNumber) + StringTable5.GetResourceId(55617)
                    End If
                Case 5
                    levelText = model.Categories(varId - numericCount).C(model.DegreesOfFreedom(term).Lvl(k))
                    ' A non-numeric level text is wrapped on both sides by the same string.
                    If Not IsNumeric(levelText) Then
                        levelText = StringTable5.GetResourceId(311320) + levelText + StringTable5.GetResourceId(311320)
                    End If
                    If k = 1 Then
                        label = StringTable5.GetResourceId(55889) + model.VLab(varId) + StringTable5.GetResourceId(76574) + levelText + StringTable5.GetResourceId(55617)
                    Else
                        label = label + StringTable5.GetResourceId(319739) + model.VLab(varId) + StringTable5.GetResourceId(76574) + levelText + StringTable5.GetResourceId(55617)
                    End If
                Case Else
                    levelText = model.Categories(varId - numericCount).C(model.DegreesOfFreedom(term).Lvl(k))
                    If Not IsNumeric(levelText) Then
                        levelText = StringTable5.GetResourceId(311320) + levelText + StringTable5.GetResourceId(311320)
                    End If
                    If k = 1 Then
                        label = StringTable5.GetResourceId(55889) + model.VLab(varId) + StringTable5.GetResourceId(76574) + levelText + StringTable5.GetResourceId(55617)
                    Else
                        label = label + StringTable5.GetResourceId(319739) + model.VLab(varId) + StringTable5.GetResourceId(76574) + levelText + StringTable5.GetResourceId(55617)
                    End If
                End Select

            End If

        Next k

        With model.DegreesOfFreedom(term)
            ' NameVars is filled by position k, while NameLevels is indexed by the variable
            ' number; both arrays are sized by NumXs.
            ReDim .NameVars(model.NumXs), .NameLevels(model.NumXs)
            For k = 1 To .NumVars
                varId = .VarId(k)
                .NameVars(k) = model.VLab(varId)
                If varId > numericCount Then ' categorical variable
                    model.Vars(varId).CatVarIdUsed = 1
                    .NameLevels(varId) = model.Categories(varId - numericCount).C(.Lvl(k))
                End If
            Next k
        End With

    End Sub
    ''' <summary>
    ''' Labels every model term, then builds the axis label arrays and the list of categorical
    ''' variables in use. A term with no variables gets a fixed text as both of its labels; other
    ''' terms go through BuildTermLabel, which also sets the CatVarIdUsed flags read at the end.
    ''' Mode 0 puts the fixed text at XLab(0) and the labels of terms 2..NumXs at 1..NumXs−1. Any
    ''' other mode puts terms 1..NumXs at 1..NumXs. In both modes the response label goes last.
    ''' </summary>
    Public Sub AssignLevelLabels(ByRef mode As Integer, ByRef responseIndex As Integer, ByRef numericCount As Integer, ByRef model As LinearModelTypes.MdlModelType)

        Dim previous, k, v, term, upper As Integer, termLabel As String, levelLabel As String

        For term = 1 To model.NumXs

            previous = term - 1
            termLabel = ""
            If model.DegreesOfFreedom(term).NumVars = 0 Then termLabel = StringTable5.GetResourceId(319788) : levelLabel = termLabel : GoTo Label_A
            Call BuildTermLabel(term, numericCount, model, termLabel, levelLabel)
Label_A:
            model.DegreesOfFreedom(term).Label = termLabel
            ' Resets LSMean to a single element that holds the term's level label.
            ReDim model.DegreesOfFreedom(term).LSMean(0)
            model.DegreesOfFreedom(term).LSMean(0).LeastSquares.Label = levelLabel
        Next term

        If mode = 0 Then
            upper = model.NumXs
            ReDim model.XLab(upper), model.XLab1(upper), model.XLab2(upper)
            If model.NumXs > 0 Then
                model.XLab(0) = StringTable5.GetResourceId(319788)
                model.XLab(upper) = model.VLab(responseIndex)
                For k = 1 To model.NumXs - 1
                    model.XLab(k) = model.DegreesOfFreedom(k + 1).Label
                Next k
            End If
        Else
            upper = model.NumXs + 1
            ReDim model.XLab(upper), model.XLab1(upper), model.XLab2(upper)
            model.XLab(upper) = model.VLab(responseIndex)
            For k = 1 To model.NumXs
                model.XLab(k) = model.DegreesOfFreedom(k).Label
            Next k
        End If
        ' The split rules are tried in order. A label containing the variable separator from
        ' BuildTermLabel is split at it. A label under 13 characters stays whole on the first
        ' line. A label containing the other separator is split at that one, and anything else is
        ' split with an empty separator.
        For k = 0 To upper
            If InStr(model.XLab(k), StringTable5.GetResourceId(78950)) Then
                Call FormattingHelpers.SplitIntoParts(StringTable5.GetResourceId(78950), model.XLab(k), model.XLab1(k), model.XLab2(k))
                GoTo Next_k
            End If

            If (VB.Len(model.XLab(k)) < 13) Then
                model.XLab1(k) = model.XLab(k)
                model.XLab2(k) = ""
                GoTo Next_k
            End If

            If InStr(model.XLab(k), StringTable5.GetResourceId(76574)) Then
                Call FormattingHelpers.SplitIntoParts(StringTable5.GetResourceId(76574), model.XLab(k), model.XLab1(k), model.XLab2(k))
                GoTo Next_k
            End If

            Call FormattingHelpers.SplitIntoParts("", model.XLab(k), model.XLab1(k), model.XLab2(k))

Next_k:
        Next k

        ' Counts the flagged variables before sizing CatVarIdUsed, whose 1-based entries then list
        ' the flagged variable numbers in ascending order.
        For v = 1 To model.NumXVars
            If model.Vars(v).CatVarIdUsed = 1 Then model.NumCatVarIdUsed = model.NumCatVarIdUsed + 1
        Next v

        ReDim model.CatVarIdUsed(model.NumCatVarIdUsed)

        k = 0
        For v = 1 To model.NumXVars
            If model.Vars(v).CatVarIdUsed = 1 Then
                k = k + 1
                model.CatVarIdUsed(k) = v
            End If
        Next v
    End Sub
    ''' <summary>
    ''' Fills a square Contrast matrix, with one row and one column per level, for each variable
    ''' from offset+1 to offset+count. A variable with one level or fewer is skipped and keeps its
    ''' existing matrix. Except for type 5, the reference level's row is skipped and stays zero from
    ''' the ReDim. C_Type selects the coding: reference, polynomial, stepwise, full identity, or
    ''' identity without the reference row.
    ''' </summary>
    Public Sub BuildContrastMatrices(ByRef offset As Integer, ByRef count As Integer, ByRef model As LinearModelTypes.MdlModelType)

        Dim row, col, k, l, n, steps As Integer, unusedCounts As Integer() = Nothing, polys(,) As Double
        Dim minPositive As Double, positions As Double()
        Dim value As Double
        For l = 1 To count
            k = l + offset
            With model.Vars(k)
                If .NumLevels <= 1 Then GoTo Next_l
                ReDim .Contrast(.NumLevels, .NumLevels)
                Select Case .C_Type
                    Case 1
                        ' Type 1: each non-reference row has 1 at its own level, −1 at the
                        ' reference level and 0 elsewhere.
                        For row = 1 To .NumLevels
                            If row = .RefIndex Then GoTo Next_j
                            For col = 1 To .NumLevels
                                If col = .RefIndex Then .Contrast(row, col) = -1 : GoTo Next_m
                                If col = row Then .Contrast(row, col) = 1 : GoTo Next_m
                                .Contrast(row, col) = 0
Next_m:
                            Next col
Next_j:
                        Next row

                    Case 2
                        ReDim positions(.NumLevels)
                        For row = 1 To .NumLevels : positions(row) = row : Next row
                        ' Type 2 uses polynomials of degrees 1 to levels−1 over the equally spaced
                        ' positions 1..levels; the nth non-reference row receives the degree-n
                        ' polynomial.
                        BuildOrthogonalPolynomials(.NumLevels, .NumLevels - 1, unusedCounts, positions, polys)
                        For row = 1 To .NumLevels - 1
                            For col = 1 To .NumLevels
                                value = polys(row, col)
                                If value > 0.000000001 Then
                                    If value < minPositive Then minPositive = value
                                End If
                            Next col
                        Next row
                        n = 0
                        For row = 1 To .NumLevels
                            If row = .RefIndex Then GoTo Next_j1
                            n = n + 1
                            ' minPositive restarts from the limit for each row, and values up to
                            ' 1e-9 count as zero. Dividing by the smallest positive entry turns
                            ' that entry into 1. With 3 levels, the linear row (−1,0,1)/√2 becomes
                            ' (−1,0,1) and the quadratic row (1,−2,1)/√6 becomes (1,−2,1).
                            minPositive = Abs(AppGlobals.MinDoubleLimit)
                            For col = 1 To .NumLevels
                                value = polys(n, col)
                                If value > 0.000000001 Then
                                    If value < minPositive Then minPositive = value
                                End If
                            Next col
                            For col = 1 To .NumLevels
                                .Contrast(row, col) = polys(n, col) / minPositive
                            Next col
Next_j1:
                        Next row

                    Case 3
                        ' Type 3: the sth non-reference row is zero before column s, −(levels−s)
                        ' at column s and 1 after it. Example: 3 levels with reference 3 give rows
                        ' (−2,1,1) and (0,−1,1).
                        n = .NumLevels
                        steps = 0
                        For row = 1 To .NumLevels
                            If row = .RefIndex Then GoTo Next_j3
                            n = n - 1
                            steps = steps + 1
                            For col = 1 To .NumLevels
                                If steps > col Then .Contrast(row, col) = 0 : GoTo Next_m3
                                If steps = col Then .Contrast(row, col) = -n Else .Contrast(row, col) = 1
Next_m3:
                            Next col
Next_j3:
                        Next row

                    Case 5
                        ' Type 5 is the full identity, including the reference row.
                        For row = 1 To .NumLevels
                            For col = 1 To .NumLevels
                                If col = row Then
                                    .Contrast(row, col) = 1
                                Else
                                    .Contrast(row, col) = 0
                                End If
                            Next col
                        Next row

                    Case Else

                        ' Any other type gets identity rows except for the reference row, which
                        ' stays zero.
                        For row = 1 To .NumLevels
                            If row = .RefIndex Then GoTo Next_j4
                            For col = 1 To .NumLevels
                                If col = row Then .Contrast(row, col) = 1 : GoTo Next_m4
                                .Contrast(row, col) = 0
Next_m4:
                            Next col
Next_j4:
                        Next row
                End Select
            End With
Next_l:
        Next l

    End Sub
    ''' <summary>
    ''' Computes an upper normal tail probability from a z-like statistic built on the log of ratio.
    ''' The critical value comes from LogisticModule. The two spreads come from
    ''' ComputeDistributionSpread in modes 0 and 1, with the same distribution type and bounds.
    ''' ratio must be positive for Log.
    ''' </summary>
    Public Sub ComputeSampleShare(ByRef scaleFactor As Double, ByRef ratio As Double, ByRef groupFactor As Double, ByRef probability As Double, ByRef result As Double, ByRef sizeFactor As Double, ByRef correlation As Double, ByRef variance As Double, ByRef tails As Integer, ByRef distributionType As Integer, ByRef lowerBound As Double, ByRef upperBound As Double, ByRef panel As PASS_2010.PanelFrm)

        Dim criticalValue, logRatio, nullSpread, altSpread, factor, statistic As Double
        Call LogisticModule.ComputeHalfAdjustedValue(probability, tails, criticalValue)

        logRatio = Log(ratio)
        nullSpread = ComputeDistributionSpread(0, distributionType, logRatio, lowerBound, upperBound)
        altSpread = ComputeDistributionSpread(1, distributionType, logRatio, lowerBound, upperBound)

        ' factor multiplies the size and group factors, the squared log ratio and one minus the
        ' correlation, then divides by the variance; the square root of its scaled absolute value
        ' is the signal term.
        factor = sizeFactor * groupFactor * logRatio * logRatio * (1.0# - correlation) / variance
        statistic = (Sqrt(Abs(scaleFactor * factor)) - criticalValue * nullSpread)
        ' A non-positive second spread sets the statistic to 50, which drives the tail probability
        ' to about 0.
        If altSpread > 0 Then statistic = statistic / altSpread Else statistic = 50

        result = 1 - SpecialFunctions2.NormalCdf(statistic)

    End Sub
    ''' <summary>
    ''' Returns a spread for a distribution kind. Mode 0 ignores rate: kind 1 returns lower
    ''' unchanged, kind 2 returns the inverse standard deviation of a uniform on [lower, upper] (0
    ''' to 1 gives √12 ≈ 3.46), kind 3 returns sqrt(1/(p(1−p))) with p = lower (0.5 gives 2), and
    ''' any other kind returns 1/upper. Any other mode uses rate and returns the square root of an
    ''' absolute value.
    ''' </summary>
    Public Function ComputeDistributionSpread(ByRef mode As Integer, ByRef kind As Integer, ByRef rate As Double, ByRef lower As Double, ByRef upper As Double) As Double

        Select Case mode
            Case 0
                Select Case kind
                    Case 1
                        ComputeDistributionSpread = lower
                    Case 2
                        ComputeDistributionSpread = (upper - lower) ^ 2 / 12 '% (uniform)
                        ComputeDistributionSpread = 1.0# / Sqrt(ComputeDistributionSpread)
                    Case 3
                        ComputeDistributionSpread = Abs((1.0# / (lower * (1 - lower)))) '% (binary)
                        ComputeDistributionSpread = Sqrt(ComputeDistributionSpread)
                    Case Else
                        ComputeDistributionSpread = 1.0# / upper
                End Select
            Case Else
                Select Case kind
                    Case 1
                        ComputeDistributionSpread = (lower - rate) ^ 3
                        ComputeDistributionSpread = ComputeDistributionSpread / lower
                    Case 2
                        Dim upperRate, upperExp, lowerRate, lowerExp, width, first, second, third As Double
                        ' In kind 2, first, second and third are the averages of e^(rate·x),
                        ' x·e^(rate·x) and x²·e^(rate·x) over a uniform [lower, upper], taken from
                        ' their closed-form integrals. rate must be nonzero and the bounds
                        ' distinct. The value is first/(first·third − second²).
                        upperRate = rate * upper
                        upperExp = Exp(upperRate)
                        lowerRate = rate * lower
                        lowerExp = Exp(lowerRate)
                        width = upper - lower
                        first = (upperExp - lowerExp) / (width * rate)
                        second = (upperExp * (upperRate - 1.0#) - lowerExp * (lowerRate - 1.0#)) / (width * rate * rate)
                        third = (upperExp * (2.0# - 2.0# * upperRate + upperRate * upperRate) - lowerExp * (2.0# - 2.0# * lowerRate + lowerRate * lowerRate)) / (width * rate * rate * rate)
                        ComputeDistributionSpread = first / (first * third - second * second)
                    Case 3
                        ' Kind 3 with p = lower gives 1/(1−p) + 1/(p·e^rate).
                        ComputeDistributionSpread = (1.0# / (1.0# - lower)) + (1.0# / (lower * Exp(rate)))
                    Case Else
                        ' The exponent is capped at 300 so that Exp cannot overflow; the value is
                        ' e^exponent/upper².
                        ComputeDistributionSpread = (-rate * lower) - (rate * rate / 2.0# * upper * upper)
                        If ComputeDistributionSpread < 300 Then ComputeDistributionSpread = (1.0# / upper * (1.0# / upper) * Exp(ComputeDistributionSpread)) Else ComputeDistributionSpread = 1.0# / upper * (1.0# / upper) * Exp(300.0#)
                End Select
                ComputeDistributionSpread = Sqrt(Abs(ComputeDistributionSpread))
        End Select

    End Function
    ''' <summary>
    ''' Approximates a shape parameter from the ratio of mean to geometric mean, then sets scale =
    ''' mean/shape. Status 1 marks failure: a zero geometric mean, a log ratio of exactly 0, or a
    ''' computed shape of 0. In those cases scale is left unchanged, and shape is too, except that a
    ''' zero shape is still stored. The two means must give a positive ratio for Log.
    ''' </summary>
    Public Sub EstimateShapeParameter(ByRef mean As Double, ByRef geometricMean As Double, ByRef shape As Double, ByRef scale As Double, ByRef status As Integer)

        Dim logRatio As Double

        status = 0
        If geometricMean = 0 Then status = 1 : Exit Sub
        logRatio = Log(mean / geometricMean)

        ' Two rational approximations are split at a log ratio of 0.5772. Example: a log ratio of
        ' 0.1 gives shape (0.5000876 + 0.0164885 − 0.0005443)/0.1 ≈ 5.16, so a mean of 10 gives
        ' scale ≈ 1.94.
        If logRatio <= 0.5772 Then
            If logRatio = 0 Then status = 1 : Exit Sub
            shape = (0.5000876# + (0.1648852# * logRatio) - (0.0544274# * logRatio * logRatio)) / logRatio
        Else
            shape = (8.898919# + (9.05995# * logRatio) + (0.9775373# * logRatio * logRatio)) / logRatio
            shape = shape / (17.79728# + (11.968477# * logRatio) + (logRatio * logRatio))
        End If
        If shape = 0 Then status = 1 Else scale = mean / shape

    End Sub

End Module
End Namespace
