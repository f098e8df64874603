' Computes sample skewness and kurtosis from power sums and central moments, and writes them with
' normal-approximation test statistics and p-values into an ObjectSlots record.
' ComputeCoefficients nests its work by sample size: n>2 gives skewness, n>3 gives kurtosis, and
' n>=8 adds two z-tests and a combined chi-square with 2 degrees of freedom. When stats.Tier>=8 it
' also computes two further moment-based quantities. Fields in a skipped branch keep their earlier
' values, so calling Reset first leaves its defaults there.
Imports Microsoft.VisualBasic.CompilerServices

Namespace Charting
Module ExpansionSolver

    ''' <summary>
    ''' Reads sums(2..3) and moments(2..6), plus moments(8) when stats.Tier&gt;=8, so both arrays
    ''' must reach those indices.
    ''' </summary>
    Public Sub ComputeCoefficients(ByRef n As Double, _
                                   ByRef sums As Double(), _
                                   ByRef moments As Double(), _
                                   ByRef stats As ModelData.ObjectSlots)

        ' Epsilon takes the sample size before any guard, so it is set even when n<=2 and nothing
        ' else changes.
        stats.Epsilon = n
        Dim args As Object()
        Dim copyBack As Boolean()
        Dim value As Object

    '   Compute the skewness and kurtosis if the sample has n>2
        If (n > 2) Then

    '       Pre-compute some common factors to speed up the computations
            Dim nPlus1 As Double = n + 1
            Dim nMinus1 As Double = n - 1
            Dim nMinus2 As Double = n - 2
            Dim nMinus3 As Double = n - 3
            Dim nPlus3 As Double = n + 3
            Dim nPlus5 As Double = n + 5
            Dim nPlus7Times9 As Double = (n + 7) * (n + 9)

    '       Compute the unbiased estimate of the skewness
            If (sums(2) > 0) Then

                ' Standardized third sum, e.g. sums(2)=4, sums(3)=8, n=4 gives 8/(4*2)*2=2, then
                ' Payload9 below becomes 2/2*sqrt(12)≈3.46.
                stats.Payload1 = sums(3) / (sums(2) * Math.Sqrt(sums(2))) * Math.Sqrt(n)
                stats.Payload9 = (stats.Payload1 / nMinus2) * Math.Sqrt(n * nMinus1)

    '           Test the skewness if n>=8
                If (n >= 8) Then

                    ' Payload1 is scaled by sqrt((n+1)(n+3)/(6(n-2))) before the log transform
                    ' into an approximately normal value.
                    Dim y As Double = CDbl(stats.Payload1 * Math.Sqrt(nPlus1 * nPlus3 / (6 * nMinus2)))
                    ' For n=8 this gives 3*210*9*11/(6*13*255)≈3.14, so w2≈1.07; w2 must exceed 1
                    ' for delta and alpha to be real.
                    Dim beta2 As Double = 3 * (n * (n + 27) - 70) * nPlus1 * nPlus3 / (nMinus2 * nPlus5 * nPlus7Times9)
                    Dim w2 As Double = Math.Sqrt(2 * (beta2 - 1)) - 1
                    Dim delta As Double = 1 / Math.Sqrt(Math.Log(Math.Sqrt(w2)))
                    Dim alpha As Double = Math.Sqrt(2 / (w2 - 1))
                    y = y / alpha
                    ' delta*ln(y+sqrt(y²+1)) maps the scaled skewness onto a standard-normal
                    ' scale.
                    stats.Payload2 = delta * Math.Log(y + Math.Sqrt(y * y + 1))
                    args = New Object() {stats.Payload2}
                    copyBack = New Boolean() {True}
                    ' A Math member, whose name comes from StringTable5, is called late-bound. The
                    ' copyBack flag lets a changed argument be written back to Payload2.
                    value = NewLateBinding.LateGet(Nothing, GetType(Math), StringTable5.GetResourceId(314095), args, Nothing, Nothing, copyBack)
                    If copyBack(0) Then stats.Payload2 = args(0)
                    stats.Payload3 = SpecialFunctions2.NormalCdf(CDbl(value))
                    ' The two-sided p-value is 2*(1-Φ(z)).
                    stats.Payload3 = 2.0 * (1.0 - stats.Payload3)

                End If

            End If

    '       Compute the unbiased estimate of the kurtosis if the sample has n>3
            If (n > 3) Then

                If (sums(2) > 0) Then

                    ' Payload4 uses moments(2), while the guard above tests sums(2).
                    stats.Payload4 = moments(4) / (moments(2) * moments(2))
                    stats.Payload10 = stats.Payload4 - (3 * nMinus1 / nPlus1)
                    ' This is evaluated left to right as ((x/(n-2))*(n+1)/(n-3))*(n-1).
                    stats.Payload10 = stats.Payload10 / nMinus2 * nPlus1 / nMinus3 * nMinus1

                    Dim skewSquared As Double = CDbl(stats.Payload1 * stats.Payload1)
                    Dim m2Squared As Double = moments(2) * moments(2)
                    Dim m2Cubed As Double = m2Squared * moments(2)
                    Dim m2Fourth As Double = m2Cubed * moments(2)

                    If (stats.Tier >= 8) Then
                        stats.Payload11 = moments(6) / m2Cubed - 6.0 * stats.Payload4 + 9.0
                        stats.Payload11 = stats.Payload11 + (skewSquared / 4) * (9.0 * stats.Payload4 + 35) - (3 * moments(5) * moments(3) / m2Fourth)
                        args = New Object() {stats.Payload11}
                        copyBack = New Boolean() {True}
                        value = NewLateBinding.LateGet(Nothing, GetType(Math), StringTable5.GetResourceId(314095), args, Nothing, Nothing, copyBack)
                        If copyBack(0) Then stats.Payload11 = args(0)
                        ' The late-bound result is divided by n before the square root.
                        stats.Payload11 = Math.Sqrt(CDbl(value / n))
                        stats.Payload12 = moments(8) / m2Fourth - 4 * moments(6) / m2Cubed * moments(4) / m2Squared
                        stats.Payload12 = stats.Payload12 + 4.0 * stats.Payload4 * stats.Payload4 * stats.Payload4 - stats.Payload4 * stats.Payload4 + 16 * skewSquared * stats.Payload4
                        args = New Object() {(stats.Payload12 - (8 * moments(5) * moments(3) / m2Fourth) + 16 * skewSquared) / n}
                        ' No copyBack array is passed here, so Payload12 is simply replaced by the
                        ' square root of the late-bound result.
                        stats.Payload12 = Math.Sqrt(CDbl(NewLateBinding.LateGet(Nothing, GetType(Math), StringTable5.GetResourceId(314095), args, Nothing, Nothing, Nothing)))
                    End If

    '               Test the kurtosis if n>=8
                    If (n >= 8) Then

                        Dim meanB2 As Double = 3 * nMinus1 / nPlus1
                        ' For n=10 this is 24*10*8/11/11*7/13/15≈0.570, and meanB2 is 27/11≈2.45.
                        Dim varB2 As Double = 24 * n * nMinus2 / nPlus1 / nPlus1 * nMinus3 / nPlus3 / nPlus5
                        Dim standardized As Double = CDbl((stats.Payload4 - meanB2) / Math.Sqrt(varB2))

                        Dim rootBeta1 As Double = 6 * (n * (n - 5) + 2) / nPlus7Times9
                        rootBeta1 = rootBeta1 * Math.Sqrt(6 * nPlus3 * nPlus5 / nMinus2 / n / nMinus3)

                        ' The square root of 2/(a-4) on the next line needs a>4.
                        Dim a As Double = 6 + 8 / rootBeta1 * (2 / rootBeta1 + Math.Sqrt(1 + 4 / (rootBeta1 * rootBeta1)))

                        stats.Payload5 = (1 - 2 / a) / (1 + standardized * Math.Sqrt(2 / (a - 4)))
                        args = New Object() {stats.Payload5}
                        copyBack = New Boolean() {True}
                        value = NewLateBinding.LateGet(Nothing, GetType(Math), StringTable5.GetResourceId(314095), args, Nothing, Nothing, copyBack)
                        If copyBack(0) Then stats.Payload5 = args(0)
                        ' The late-bound result is raised to AppGlobals.OneThird as an Object, and
                        ' a second Math member from StringTable5 supplies the factor it is
                        ' multiplied by.
                        Dim cubeRoot As Object = value ^ AppGlobals.OneThird
                        args = New Object() {stats.Payload5}
                        copyBack = New Boolean() {True}
                        value = NewLateBinding.LateGet(Nothing, GetType(Math), StringTable5.GetResourceId(1182839), args, Nothing, Nothing, copyBack)
                        If copyBack(0) Then stats.Payload5 = args(0)
                        stats.Payload5 = cubeRoot * value
                        ' Subtracting from 1-2/(9a) and dividing by sqrt(2/(9a)) turns Payload5
                        ' into the kurtosis z value.
                        stats.Payload5 = ((1 - 2 / (9 * a)) - stats.Payload5) / Math.Sqrt(2 / (9 * a))
                        args = New Object() {stats.Payload5}
                        copyBack = New Boolean() {True}
                        value = NewLateBinding.LateGet(Nothing, GetType(Math), StringTable5.GetResourceId(314095), args, Nothing, Nothing, copyBack)
                        If copyBack(0) Then stats.Payload5 = args(0)
                        stats.Payload6 = SpecialFunctions2.NormalCdf(CDbl(value))
                        stats.Payload6 = 2.0 * (1.0 - stats.Payload6)

    '                   Combine both tests into a chi-square statistic with 2 degrees of freedom
                        stats.Payload7 = (stats.Payload5 ^ 2) + (stats.Payload2 ^ 2)
                        ' The sum of the squared z values is compared against a chi-square with 2
                        ' degrees of freedom, and Payload8 keeps the upper-tail probability.
                        stats.Payload8 = 1 - SpecialFunctions2.ChiSquareCdf(stats.Payload7, 2)

                    End If

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Restores defaults. Tier=4 keeps the Tier&gt;=8 branch off, Payload2=0 and Payload6=1 act as
    ''' neutral z and p values, and every other result field is set to AppGlobals.MinDoubleLimit.
    ''' This lets a caller distinguish results that ComputeCoefficients never reached.
    ''' </summary>
    Public Sub Reset(ByRef stats As ModelData.ObjectSlots)

    '   Set NULL estimates for the skewness and kurtosis
        stats.Tier = 4
        stats.Payload2 = 0.0
        stats.Payload6 = 1.0
        stats.Payload4 = AppGlobals.MinDoubleLimit
        stats.Payload5 = AppGlobals.MinDoubleLimit
        stats.Payload10 = AppGlobals.MinDoubleLimit
        stats.Payload12 = AppGlobals.MinDoubleLimit
        stats.Epsilon = 0
        stats.Payload7 = AppGlobals.MinDoubleLimit
        stats.Payload8 = AppGlobals.MinDoubleLimit
        stats.Payload3 = AppGlobals.MinDoubleLimit
        stats.Payload9 = AppGlobals.MinDoubleLimit
        stats.Payload11 = AppGlobals.MinDoubleLimit
        stats.Payload1 = AppGlobals.MinDoubleLimit

    End Sub

End Module
End Namespace
