' Sample-size and power calculations for two proportions p1 and p2 whose sum may not exceed 1,
' plus helpers that convert between ways of giving the pair. ComputeProbability turns alpha, beta
' and the pair into a rounded sample size. ComputeExactProbability goes the other way and gives
' the rejection probability for a given n. Below maxExactN it uses an exact sum; otherwise it uses
' a normal formula that inverts the same sample-size equation. InitializeState reads one column of
' R1new and calls ComputeParameterSet to fill the two proportions. AppGlobals.MinDoubleLimit marks
' missing or failed values throughout.
Imports System.Math

Namespace Charting
Module BivariateMath
    ''' <summary>
    ''' Returns 0 whenever an input is outside (0,1), p1 equals p2 or p1 + p2 exceeds 1; otherwise
    ''' returns Int(Chi^2/c + 1/2), the nearest whole number. A two-sided test halves alpha. Example
    ''' with p1 = 0.2, p2 = 0.1, u = 1.96 and zBeta = 0.84: t = 2, xx = 0.3, the root is Sqrt(8.7) =
    ''' 2.95, Chi = 8.36, c = 0.3, giving Int(232.8 + 0.5) = 233.
    ''' </summary>
    Public Function ComputeProbability(ByRef p1 As Double, ByRef p2 As Double, ByRef alpha As Double, ByRef beta As Double, ByRef sides As Integer) As Double

        Dim alphaAdj As Double
        Dim pMin As Double
        Dim pMax As Double
        ComputeProbability = 0

        Select Case sides
            Case 2
                alphaAdj = alpha / 2
            Case Else
                alphaAdj = alpha
        End Select
        If alphaAdj <= 0 Then Exit Function
        If alphaAdj >= 1 Then Exit Function
        If beta <= 0 Then Exit Function
        If beta >= 1 Then Exit Function
        If p1 <= 0 Then Exit Function
        If p1 >= 1 Then Exit Function
        If p2 <= 0 Then Exit Function
        If p2 >= 1 Then Exit Function
        If p2 = p1 Then Exit Function
        If p1 < p2 Then
            pMin = p1
            pMax = p2
        Else
            pMax = p1
            pMin = p2
        End If
        If p1 + p2 > 1 Then Exit Function


        Dim u, Chi, t, xx As Double
        Dim zBeta As Double
        Dim c As Double
        u = SpecialFunctions2.NormalQuantileIterative(1.0R - alphaAdj)
        zBeta = SpecialFunctions2.NormalQuantileIterative(1.0R - beta)

        t = p1 / p2
        xx = p1 + p2
        Chi = u * (t + 1.0R) + zBeta * Sqrt((t + 1.0R) * (t + 1.0R) - xx * (t - 1.0R) * (t - 1.0R))
        c = (t - 1.0R) * (t - 1.0R) * xx

        ' c is zero only when t = 1, which the p1 = p2 check already excludes; the case keeps the
        ' division guarded.
        Select Case c
            Case 0
                ComputeProbability = 0
            Case Else
                ComputeProbability = Int(Chi * Chi / c + 1 / 2)
        End Select

    End Function
    ''' <summary>
    ''' Starts from MinDoubleLimit, so any rejected input returns that marker. Equal proportions
    ''' return the per-side alpha V1 itself.
    ''' </summary>
    Public Function ComputeExactProbability(ByRef maxExactN As Double, ByRef n As Double, ByRef p1 As Double, ByRef p2 As Double, ByRef alpha As Double, ByRef sides As Integer, ByRef panel As PASS_2010.PanelFrm) As Double
        Dim V1 As Double
        Dim Chi As Double
        Dim k As Integer
        Dim il As Integer
        Dim nx As Double
        Dim w As Integer
        Dim logW As Double
        Dim a1 As Double
        Dim a2 As Double
        Dim aC As Double
        Dim LogB As Double
        Dim IUpper As Integer
        Dim GB As Double
        Dim GASum As Double
        Dim logTerm As Double
        Dim logTermB As Double
        Dim logStep As Double

        ComputeExactProbability = AppGlobals.MinDoubleLimit
        IUpper = CInt(n)

        Select Case sides
            Case 2
                V1 = alpha / 2
            Case Else
                V1 = alpha
        End Select
        If V1 <= 0 Then Exit Function
        If V1 >= 1 Then Exit Function
        If IUpper < 1 Then Exit Function
        If p1 <= 0 Then Exit Function
        If p1 >= 1 Then Exit Function
        If p2 <= 0 Then Exit Function
        If p2 >= 1 Then Exit Function

        If p1 = p2 Then
            ComputeExactProbability = V1
            Exit Function
        End If
        If p1 < p2 Then
            a2 = p1
            Chi = p2
        Else
            Chi = p1
            a2 = p2
        End If
        If p1 + p2 > 1 Then Exit Function

        ' For each total k of discordant events out of n, adds P(k) times the probability under
        ' the alternative that the smaller cell count w falls in the lower region whose cumulative
        ' Binomial(k, 1/2) probability stays at or below V1.
        If n < maxExactN Then
            ' logW holds |p1 - p2| only for this range check and is reused below as the log weight
            ' of each k.
            logW = Abs(p1 - p2)
            If logW > 1 Then Exit Function

            aC = p1 + p2

            nx = Log(1 / 2)
            LogB = Log(V1)

            Dim ib As Integer
            ' il is the smallest total the loop visits. Example V1 = 0.025: Log(0.025)/Log(0.5) =
            ' 5.32 and Int gives 5; since 0.5^6 = 0.0156 <= 0.025, il becomes 6.
            ib = Int(LogB / nx)
            If 0.5 ^ (ib + 1) <= V1 Then
                ib = ib + 1
            End If
            il = ib


            ' Before this point a2 and Chi are the smaller and larger proportion. From here a1, a2
            ' and Chi hold the logs of 1 - p1 - p2, the smaller and the larger.
            a1 = Log(1 - a2 - Chi)
            a2 = Log(a2)
            Chi = Log(Chi)

            GASum = 0

            ' Walks k downward so that logW can be updated by a ratio. At k = n it is 0, and each
            ' step adds Log(k+1) - Log(n-k) + Log(1-p1-p2), so it equals Log(C(n,k)) +
            ' (n-k)*Log(1-p1-p2).
            For k = IUpper To il Step -1
                GB = k
                If k = IUpper Then
                    logW = 0
                Else
                    logW = logW + Log(GB + 1) - Log(n - GB) + a1
                End If


                Dim s As Double
                Dim t As Double

                s = 0
                t = 0

                ' When k is a multiple of 40, the panel's notes box shows a resource string
                ' followed by the number of totals already done, IUpper - k.
                If (k Mod 40) = 0 Then
                    With panel
                        RichTextFormatter.SetFormattedText(.RichTextBox_Notes, StringTable5.GetResourceId(1361905) & CStr(IUpper - k))
                    End With
                    AppHelpers.ShowErrorInReport()
                End If

                ' logTerm is Log(C(k,w)*0.5^k), the null term. logTermB is
                ' Log(C(k,w)*smaller^w*larger^(k-w)). Both advance by the ratio C(k,w)/C(k,w-1).
                ' Added to logW, logTermB gives the full multinomial probability of the cell
                ' counts.
                For w = 0 To k
                    If w = 0 Then
                        logTerm = GB * nx
                        logTermB = GB * Chi
                    Else
                        logStep = Log(GB - w + 1) - Log(w)
                        logTerm = logTerm + logStep
                        logTermB = logTermB + logStep + a2 - Chi
                    End If

                    s = s + Exp(logTerm)
                    ' The check comes before adding to t, so the w at which the cumulative null
                    ' probability s first exceeds V1 is left out of the rejection region.
                    If Not (s <= V1) Then Exit For
                    t = t + Exp(logTermB)
                Next w
                ' A total whose rejection region is empty leaves t at 0 and adds nothing.
                If t > 0 Then
                    GASum = GASum + Exp(Log(t) + logW)
                End If
            Next k
            ComputeExactProbability = CDbl(GASum)
        Else
            ' For large n, solves ComputeProbability's sample-size equation for zBeta, giving
            ' ((t-1)*Sqrt(n*(p1+p2)) - u*(t+1))/Sqrt((t+1)^2 - (p1+p2)*(t-1)^2) with t the
            ' larger-to-smaller ratio, and returns its normal CDF.
            nx = 1 - V1
            logW = SpecialFunctions2.NormalQuantileIterative(nx)
            If p1 > p2 Then
                a1 = p1 / p2
            Else
                a1 = p2 / p1
            End If
            aC = p1 + p2
            a2 = (a1 - 1) * Sqrt(n * aC) - logW * (a1 + 1)
            Chi = Sqrt((a1 + 1) * (a1 + 1) - aC * (a1 - 1) * (a1 - 1))

            Select Case Chi
                Case 0
                    LogB = 0
                Case Else
                    LogB = a2 / Chi
            End Select
            ComputeExactProbability = SpecialFunctions2.NormalCdf(LogB)
        End If
    End Function

    ''' <summary>
    ''' Resets both counters and reads rows 3 to 5 of the given column of R1new, clamping row 3 to
    ''' at least 1; complementMax becomes 1 - row 5. Rows 1 and 2 go through ComputeParameterSet
    ''' with BDone.WhichParms. Only prop1 and prop2 are passed back; the difference, ratio and sum
    ''' land in locals. value1 and value2 start as the MinDoubleLimit marker.
    ''' </summary>
    Public Sub InitializeState( _
            ByRef counter1 As Integer, _
            ByRef counter2 As Integer, _
            ByRef column As Integer, _
            ByRef value1 As Double, _
            ByRef value2 As Double, _
            ByRef prop1 As Double, _
            ByRef prop2 As Double, _
            ByRef B_pg_h_min As Double, _
            ByRef B_pg_h_max As Double, _
            ByRef minCount As Double, _
            ByRef R1new(,) As Double, _
            ByRef complementMax As Double, _
            ByRef BDone As SampleSizeTypes.PassProp1Type)

        Dim s1 As Double
        Dim p1 As Double
        Dim Boundtemp As Double


        counter1 = 0
        counter2 = 0

        minCount = R1new(3, column)

        If minCount < 1 Then minCount = 1
        B_pg_h_min = R1new(4, column)
        B_pg_h_max = R1new(5, column)
        complementMax = 1 - B_pg_h_max

        ComputeParameterSet(BDone.WhichParms, R1new(1, column), R1new(2, column), prop1, prop2, s1, p1, Boundtemp)

        value1 = AppGlobals.MinDoubleLimit
        value2 = AppGlobals.MinDoubleLimit

    End Sub


    ''' <summary>
    ''' Fills whichever of p1, p2, pDiff, pRatio and pSum were not given. Code 0 takes p1 and p2,
    ''' code 1 takes difference and sum, and any other code takes ratio and sum. The given inputs
    ''' are copied as they are. Derived values become MinDoubleLimit when either input is that
    ''' marker or a derived proportion would be zero or negative.
    ''' </summary>
    Public Sub ComputeParameterSet( _
       ByRef whichParms As Integer, _
       ByRef input1 As Double, _
       ByRef input2 As Double, _
       ByRef p1 As Double, _
       ByRef p2 As Double, _
       ByRef pDiff As Double, _
       ByRef pRatio As Double, _
       ByRef pSum As Double)

        Select Case whichParms

            Case 0
                p1 = input1
                p2 = input2
                If input1 <> AppGlobals.MinDoubleLimit And input2 <> AppGlobals.MinDoubleLimit Then
                    pDiff = p1 - p2
                    If p2 > 0 Then
                        pRatio = p1 / p2
                        pSum = p1 + p2
                    Else
                        pRatio = AppGlobals.MinDoubleLimit
                        pDiff = AppGlobals.MinDoubleLimit
                        pSum = AppGlobals.MinDoubleLimit
                    End If
                Else
                    pDiff = AppGlobals.MinDoubleLimit
                    pRatio = AppGlobals.MinDoubleLimit
                    pSum = AppGlobals.MinDoubleLimit
                End If

            Case 1
                pDiff = input1
                pSum = input2
                If input1 <> AppGlobals.MinDoubleLimit And input2 <> AppGlobals.MinDoubleLimit Then
                    ' Example pDiff = 0.1, pSum = 0.3: p1 = 0.2, p2 = 0.1, ratio 2.
                    p1 = (pDiff + pSum) / 2
                    p2 = pSum - p1
                    If p2 > 0 Then
                        pRatio = p1 / p2
                    Else
                        pRatio = AppGlobals.MinDoubleLimit
                        p1 = AppGlobals.MinDoubleLimit
                        p2 = AppGlobals.MinDoubleLimit
                    End If
                Else
                    p1 = AppGlobals.MinDoubleLimit
                    p2 = AppGlobals.MinDoubleLimit
                    pRatio = AppGlobals.MinDoubleLimit
                End If

            Case Else
                pRatio = input1
                pSum = input2
                If input1 <> AppGlobals.MinDoubleLimit And input2 <> AppGlobals.MinDoubleLimit Then
                    ' Follows from p1 = pRatio*p2 and p1 + p2 = pSum. Example pRatio = 2, pSum =
                    ' 0.3: p1 = 0.2, p2 = 0.1, pDiff = 0.1.
                    p1 = pSum * pRatio / (1 + pRatio)
                    p2 = pSum - p1
                    If p1 > 0 And p2 > 0 Then
                        pDiff = p1 - p2
                    Else
                        p1 = AppGlobals.MinDoubleLimit
                        p2 = AppGlobals.MinDoubleLimit
                        pDiff = AppGlobals.MinDoubleLimit
                    End If
                Else
                    p1 = AppGlobals.MinDoubleLimit
                    p2 = AppGlobals.MinDoubleLimit
                    pDiff = AppGlobals.MinDoubleLimit
                End If

        End Select

    End Sub
    ''' <summary>
    ''' Codes 0 to 5 map to themselves, 6 maps to 1 and 7 maps to 2. Every other value, negatives
    ''' included, maps to 1.
    ''' </summary>
    Public Function MapCodeToIndex(ByRef code As Integer) As Integer
        Select Case code
            Case 0
                MapCodeToIndex = 0
            Case 1
                MapCodeToIndex = 1
            Case 2
                MapCodeToIndex = 2
            Case 3
                MapCodeToIndex = 3
            Case 4
                MapCodeToIndex = 4
            Case 5
                MapCodeToIndex = 5
            Case 6
                MapCodeToIndex = 1
            Case 7
                MapCodeToIndex = 2
            Case Else
                MapCodeToIndex = 1
        End Select

    End Function

End Module
End Namespace
