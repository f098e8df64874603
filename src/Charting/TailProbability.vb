Namespace Charting
''' <summary>
''' Binomial and hypergeometric tails used by the exact tests on counts. A count x out of n trials
''' with success probability p has P(X ≤ x) = I_(1−p)(n − x, x + 1) = 1 − I_p(x + 1, n − x), the regularized incomplete beta
''' of SpecialFunctions2. The first argument of RegularizedBeta, SeriesTailProbability and
''' ComputeExactProbability is the tail selector; every caller passes 0, the lower tail.
''' </summary>
Module TailProbability

    ''' <summary>
    ''' Binomial distribution function P(X ≤ x) for n trials with probability p. x below 0 gives 0
    ''' and x at or above n gives 1; a fractional x counts as its whole part.
    ''' </summary>
    Public Function RegularizedBeta(ByRef tail As Integer, ByRef x As Double, ByRef n As Double, ByRef p As Double) As Double
        Dim k As Double = Int(x)
        If k < 0 Then Return 0
        If k >= n Then Return 1
        If p <= 0 Then Return 1
        If p >= 1 Then Return 0
        Dim a As Double = k + 1
        Dim b As Double = n - k
        Dim result As Double = SpecialFunctions2.IncompleteBetaSeries(1 - p, b, a)
        If result < 0 Then result = 0
        If result > 1 Then result = 1
        Return result
    End Function

    ''' <summary>
    ''' Binomial point probability P(X = x), built in logs from the factorial table so large n does
    ''' not overflow.
    ''' </summary>
    Public Function ComputeExactProbability(ByRef tail As Integer, ByRef x As Double, ByRef n As Double, ByRef p As Double) As Double
        Dim k As Double = Int(x)
        If k < 0 Or k > n Then Return 0
        If p <= 0 Then Return If(k = 0, 1.0, 0.0)
        If p >= 1 Then Return If(k = n, 1.0, 0.0)
        Return Math.Exp(ExactOddsMath.LogCombination(n, k) + k * Math.Log(p) + (n - k) * Math.Log(1 - p))
    End Function

    ''' <summary>
    ''' P(X ≤ r) for a sample of n. PopN = 0 (or less) is an unlimited population and gives the
    ''' binomial; a finite PopN holds Round(p·PopN) successes and gives the hypergeometric.
    ''' </summary>
    Public Function ComputeTailBound(ByRef r As Double, ByRef n As Double, ByRef p As Double, ByRef PopN As Double) As Double
        If PopN <= 0 Then Return RegularizedBeta(0, r, n, p)
        Dim count As Double = Int(r)
        If count < 0 Then Return 0
        Dim successes As Double = Math.Round(p * PopN)
        If successes <= 0 Then Return 1
        Dim result As Double = SpecialFunctions2.ComputeBoundedProbability(count, PopN, successes, n)
        If result > 1 Then result = 1
        Return result
    End Function

    ''' <summary>
    ''' Smallest count r in 0…n with ComputeTailBound(r) ≥ level.
    ''' </summary>
    Public Function FindQuantile(ByRef level As Double, ByRef n As Double, ByRef p As Double, ByRef PopN As Double) As Double
        Dim low As Double = 0
        Dim high As Double = Int(n)
        Dim middle As Double
        If high < 0 Then Return 0
        Do While low < high
            middle = Int((low + high) / 2)
            If ComputeTailBound(middle, n, p, PopN) >= level Then
                high = middle
            Else
                low = middle + 1
            End If
        Loop
        Return low
    End Function

    ''' <summary>
    ''' Inverse of RegularizedBeta: the smallest count x in 0…n with P(X ≤ x) ≥ probability. With a
    ''' uniform probability this draws a binomial count. A probability of 1 gives n, as only there
    ''' P(X ≤ x) is 1 exactly (below it, the distribution function rounds to 1 first).
    ''' </summary>
    Public Function SeriesTailProbability(ByRef tail As Integer, ByRef probability As Double, ByRef n As Double, ByRef p As Double) As Double
        If probability >= 1 Then Return Int(n)
        Return FindQuantile(probability, n, p, 0)
    End Function

    ''' <summary>
    ''' The success probability p at which P(X ≤ x) for n trials equals target, from the inverse
    ''' incomplete beta: 1 − I_p(x + 1, n − x) = target.
    ''' </summary>
    Public Function ComputeRoot(ByRef x As Double, ByRef n As Double, ByRef target As Double) As Double
        Dim k As Double = Int(x)
        If k < 0 Then Return 0
        If k >= n Then Return 1
        Dim a As Double = k + 1
        Dim b As Double = n - k
        Dim level As Double = 1 - target
        Return SpecialFunctions2.InverseIncompleteBeta(level, a, b)
    End Function

    ''' <summary>
    ''' Fills the tables read by RankTests: for every n below tableSize and x in 0…n, entry
    ''' n(n+1)/2 + x of AppGlobals.MatrixA holds P(X ≤ x) and of MatrixB holds P(X = x); row 0 uses
    ''' AppGlobals.MeanValue and row 1 AppGlobals.DeviationValue as p. SampleIndex records the size.
    ''' </summary>
    Public Sub InitializeTables(ByRef tableSize As Integer)
        Dim size As Integer = tableSize
        If size < 1 Then size = 1
        ReDim AppGlobals.MatrixA(1, size * (size + 1) \ 2)
        ReDim AppGlobals.MatrixB(1, size * (size + 1) \ 2)
        Dim row As Integer, n As Integer, x As Integer, index As Integer
        Dim p As Double, point As Double, cumulative As Double
        For row = 0 To 1
            If row = 0 Then p = AppGlobals.MeanValue Else p = AppGlobals.DeviationValue
            For n = 0 To size - 1
                cumulative = 0
                For x = 0 To n
                    index = n * (n + 1) \ 2 + x
                    point = ComputeExactProbability(0, CDbl(x), CDbl(n), p)
                    cumulative = cumulative + point
                    If cumulative > 1 Then cumulative = 1
                    AppGlobals.MatrixB(row, index) = point
                    AppGlobals.MatrixA(row, index) = cumulative
                Next
            Next
        Next
        AppGlobals.SampleIndex = size
    End Sub

End Module
End Namespace
