' Computes the exact power of an upper-tail Fisher exact test comparing two binomial proportions,
' using a log-factorial table so large counts never overflow. ComputeExactProbability loops over
' every possible total success count t, gets the rejection probability given t from
' AccumulateRecurrenceSum, and weights it by the chance of that total under the two binomials.
' AccumulateRecurrenceSum calls FindTailIndex for the critical value of the conditional null
' distribution, then sums the odds-ratio-weighted distribution from that value up.
' LoadParametersFromTable reads inputs from one table column, and ComputeRoundedProbability rounds
' both sample sizes before running the computation.
Namespace Charting
Module ExactTestMath2

    ' Start with the largest index and go down until the accumulated probability
    ' exceeds the given bound
    Public Function FindTailIndex(ByRef n1 As Integer, ByRef n2 As Integer, ByRef total As Integer, ByRef lowIndex As Integer, ByRef highIndex As Integer, ByRef alpha As Double, ByRef logFact() As Double) As Short

        Dim denom As Double
        Dim m As Integer
        Dim prob As Double
        Dim k, dk, dm As Integer
        Dim logBase As Double
        Dim sum As Double = 0
        Dim logTerm As Double

        ' Walks down from the top of the conditional null distribution. For example, with alpha
        ' 0.05 and tail probabilities 0.01, 0.03, 0.08, the sums are 0.01, 0.04, then 0.12, so the
        ' loop returns the second-highest index.
        For k = highIndex To lowIndex Step -1
            dk = total - k
            logBase = logFact(n1) + logFact(n2) - logFact(k) - logFact(n1 - k) - logFact(dk) - logFact(n2 - dk)
            denom = 0
            For m = lowIndex To highIndex
                dm = total - m
                logTerm = logFact(n1) + logFact(n2) - logFact(m) - logFact(n1 - m) - logFact(dm) - logFact(n2 - dm)
                denom += Math.Exp(logTerm - logBase)
            Next m
            If denom = 0 Then
                prob = 0
            Else
                ' The reciprocal of the sum of P(m)/P(k) equals P(k) normalised over the whole
                ' support, so no separate normalising constant is needed.
                denom = 1 / denom
                prob = denom
            End If
            If sum + prob > alpha Then
                ' Returns k+1, the smallest index whose upper tail still stays within alpha.
                Return CShort(k + 1)
            End If
            sum += prob
        Next k

        ' Reached only when the whole support sums to no more than alpha.
        Return CShort(lowIndex)

    End Function

    Public Sub AccumulateRecurrenceSum(ByRef n1 As Integer, ByRef n2 As Integer, ByRef total As Integer, ByRef alpha As Double, ByRef oddsRatio As Double, ByRef logFact() As Double, ByRef result As Double)

        result = 0

        Dim denom As Double
        Dim m, k, startIndex As Integer
        Dim logOdds As Double
        Dim dm, dk As Integer
        Dim logBase, logTerm As Double
        Dim upper As Integer
        Dim lower As Integer

        ' Bounds the count in group 1 given total: lower is max(0, total-n2) and upper is min(n1,
        ' total).
        If total - n2 <= 0 Then
            lower = 0
        Else
            lower = total - n2
        End If

        If n1 >= total Then
            upper = total
        Else
            upper = n1
        End If

        startIndex = FindTailIndex(n1, n2, total, lower, upper, alpha, logFact)
        ' A start index above n1 means no outcome can reject, so the result stays 0.
        If startIndex > n1 Then
            Exit Sub
        End If

        logOdds = Math.Log(oddsRatio)

        For k = startIndex To upper
            dk = total - k
            ' Same conditional term as in FindTailIndex, but weighted by oddsRatio^k. The sum of
            ' normalised terms from startIndex to upper is the rejection probability given this
            ' total.
            logBase = logFact(n1) + logFact(n2) + k * logOdds - logFact(k) - logFact(n1 - k) - logFact(dk) - logFact(n2 - dk)
            denom = 0
            For m = lower To upper
                dm = total - m
                logTerm = logFact(n1) + logFact(n2) + logOdds * m - logFact(m) - logFact(n1 - m) - logFact(dm) - logFact(n2 - dm)
                denom += Math.Exp(logTerm - logBase)
            Next m
            If denom <> 0 Then
                result = result + 1 / denom
            End If
        Next k

    End Sub

    Public Sub ComputeExactProbability(ByRef n1 As Integer, ByRef n2 As Integer, ByRef p1 As Double, ByRef p2 As Double, ByRef alpha As Double, ByRef power As Double)

        Dim tailSum As Double
        Dim totalCount As Integer = n1 + n2
        Dim factCount As Integer = totalCount + 2
        ' logFact(i) holds ln(i!). Index 0 keeps its default of 0, which equals ln(0!).
        Dim logFact(factCount) As Double
        Dim y, t, lower, upper As Integer
        Dim logP1, logP2, logQ1, logQ2 As Double
        Dim outcomeSum, q1, q2, oddsRatio, logTerm As Double

        For t = 1 To factCount
            logFact(t) = logFact(t - 1) + Math.Log(t)
        Next t

        q2 = 1 - p2
        q1 = 1 - p1
        logP1 = Math.Log(p1)
        logP2 = Math.Log(p2)
        logQ1 = Math.Log(q1)
        logQ2 = Math.Log(q2)
        ' The odds ratio of the two groups, which shifts the conditional distribution away from
        ' the null.
        oddsRatio = p1 * q2 / (p2 * q1)

        power = 0

        For t = 0 To totalCount
            AccumulateRecurrenceSum(n1, n2, t, alpha, oddsRatio, logFact, tailSum)

            If t - n2 <= 0 Then
                lower = 0
            Else
                lower = t - n2
            End If

            If n1 >= t Then
                upper = t
            Else
                upper = n1
            End If

            outcomeSum = 0
            For y = lower To upper
                logTerm = logFact(n1) + logFact(n2) - logFact(y) - logFact(n1 - y) - logFact(t - y) - logFact(n2 - t + y)
                ' Adds the binomial likelihoods to the combinatorial term, so outcomeSum becomes
                ' the probability that the two groups together have t successes.
                logTerm = logTerm + y * logP1 + logQ1 * (n1 - y) + logP2 * (t - y) + logQ2 * (n2 - t + y)
                outcomeSum += Math.Exp(logTerm)
            Next y

            ' Power is the sum over t of P(reject | t) times P(total = t).
            power = power + tailSum * outcomeSum
        Next t

    End Sub

    Public Sub ComputeRoundedProbability(ByRef p1 As Double, ByRef p2 As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef alpha As Double, ByRef beta As Double, ByRef power As Double, ByRef settings As SampleSizeTypes.PassProp2Type)

        ' CInt rounds to the nearest integer, with halves going to the even value.
        Dim size1 As Integer = CInt(n1)
        Dim size2 As Integer = CInt(n2)
        ComputeExactProbability(size1, size2, p1, p2, alpha, power)
        beta = 1 - power

    End Sub

    Public Sub LoadParametersFromTable(ByRef stepCount As Integer, ByRef iterationCount As Integer, ByRef column As Integer, ByRef lowerLimit As Double, ByRef upperLimit As Double, ByRef p1 As Double, ByRef p2 As Double, ByRef alpha As Double, ByRef beta As Double, ByRef n1 As Double, ByRef n2 As Double, ByRef table(,) As Double, ByRef power As Double, ByRef output1 As Double, ByRef output2 As Double, ByRef output3 As Double, ByRef output4 As Double, ByRef settings As SampleSizeTypes.PassProp2Type)

        stepCount = 0
        iterationCount = 0

        p1 = table(1, column)
        p2 = table(2, column)
        alpha = table(3, column)
        beta = table(4, column)
        n1 = table(5, column)

        If n1 < 1 Then
            n1 = 1
        End If

        If settings.UseR = 0 Then
            n2 = table(6, column)
        Else
            ' Int of the negative rounds toward minus infinity, so the result is the ceiling of n1
            ' times the ratio. For example, n1=10 with ratio 1.25 gives Int(-12.5) = -13, so n2 is
            ' 13.
            n2 = Math.Abs(Int(-n1 * table(6, column)))
        End If

        If n2 < 1 Then
            n2 = 1
        End If

        power = 1 - beta
        ' Both limits start at the same value, AppGlobals.MinDoubleLimit.
        lowerLimit = AppGlobals.MinDoubleLimit
        upperLimit = AppGlobals.MinDoubleLimit

    End Sub

End Module
End Namespace
