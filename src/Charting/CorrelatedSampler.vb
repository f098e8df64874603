' Produces paired X and Y samples whose Pearson correlation is pushed toward a requested target by
' random pairwise interchanges. Both samples are generated first. A permutation over X is then
' changed by swapping two positions, but only when the swap moves the cross-product sum toward the
' target; Y's permutation keeps its starting order. Progress goes to the panel's notes box every
' 1000 trials. The reordered values are copied out as 1-based arrays, with a flag set if the
' tolerance was missed.
Namespace Charting
Module CorrelatedSampler
    Public Sub GenerateCorrelatedSamples(ByRef XData As SimulationMethods.SimDataType, ByRef YData As SimulationMethods.SimDataType, ByRef TargetCorr As Double, ByRef XOut() As Double, ByRef YOut() As Double, ByRef NonConverge As Integer, ByRef Panel As PASS_2010.PanelFrm)

        Dim TempInteger2 As Integer
        Dim X() As Double
        Dim Y() As Double
        Dim issX() As Integer
        Dim issY() As Integer
        Dim CorrInc As Double
        Dim delX As Double
        Dim delY As Double
        Dim SigmaXY As Double
        Dim i As Integer
        Dim ab As Double
        Dim ab0 As Double
        Dim Trial As Integer
        Dim ii As Integer
        Dim TempInteger As Integer
        Dim jj As Integer
        Dim j As Integer
        Dim MaxIters As Integer = XData.MaxIters
        CorrInc = XData.CorrInc
        Dim xMean As Double
        Dim YMean As Double
        Dim Scores As Integer = XData.NMaster
        ' Permutation arrays are 1-based to match X and Y, and slot 0 is never used.
        ReDim issX(Scores)
        ReDim issY(Scores)
        NonConverge = 0
        Dim CorrCoef As Double
        Dim TempCorr2 As Double
        Dim a0 As Double
        Dim SumProd As Double
        Dim b0 As Double
        Dim b As Double
        Dim b1 As Double
        Dim a As Double
        Dim a1 As Double

        For i = 1 To Scores Step 1
            issX(i) = i
            issY(i) = i
        Next i

        Trial = 0
        RichTextFormatter.SetFormattedText(Panel.RichTextBox_Notes, StringTable5.GetResourceId(1316507))
        AppHelpers.ShowErrorInReport()

        ' Both calls fill X and Y with Scores values, and the deviations below are taken from the
        ' MeanData read off each data object afterwards.
        Sampler.EstimateMeanByIteration(Scores, XData, X)
        Sampler.EstimateMeanByIteration(Scores, YData, Y)
        xMean = XData.MeanData
        YMean = YData.MeanData

        'D. COMPUTE INITIAL VALUE OF CORRELATION RHOI
        a0 = 0
        b0 = 0
        SumProd = 0

        For i = 1 To Scores Step 1
            delX = X(issX(i)) - xMean
            delY = Y(issY(i)) - YMean
            a0 = a0 + delX * delX
            b0 = b0 + delY * delY
            SumProd = SumProd + delX * delY
        Next i

        ' a0 and b0 never change during the swaps, because permuting X only reorders the same
        ' deviations, so this denominator is computed once and only SumProd is updated in the
        ' loop.
        SigmaXY = Math.Sqrt(Math.Abs(a0 * b0))

        If SigmaXY <> 0 Then
            CorrCoef = SumProd / SigmaXY
        Else
            CorrCoef = 0
        End If

        TempCorr2 = -10
        j = 0
        ' The loop stops when the correlation is within CorrInc of the target, after MaxIters
        ' trials, or after 30000 consecutive trials that leave it exactly unchanged; TempInteger2
        ' starts at the Integer default of 0.
        Do While Math.Abs(CorrCoef - TargetCorr) > CorrInc And Trial < MaxIters And TempInteger2 < 30000
            j = j + 1
            If j = 1000 Then
                RichTextFormatter.SetFormattedText(Panel.RichTextBox_Notes, StringTable5.GetResourceId(1316550) & Trial & StringTable5.GetResourceId(1316597) & FormattingHelpers.FormatNumeric(CorrCoef, StringTable5.GetResourceId(1316638)))
                AppHelpers.ShowErrorInReport()
                j = 0
            End If
            Trial = Trial + 1

            ii = MersenneRandom.NextInt32Inclusive(1, Scores)
            jj = ii
            ' Redraws until the second index differs from the first, so each trial compares two
            ' distinct positions.
            Do While ii = jj
                jj = MersenneRandom.NextInt32Inclusive(1, Scores)
            Loop

            'F. COMPUTE INCREASE IN CORRELATION FOR INTERCHANGING RANKS XI YJ AND XM YN
            a = X(issX(ii)) - xMean
            a1 = X(issX(jj)) - xMean
            b = Y(issY(ii)) - YMean
            b1 = Y(issY(jj)) - YMean
            ' ab0 is the pair's current cross-product and ab is what it would be with their X
            ' values exchanged; e.g. a=2, b=1, a1=-1, b1=3 gives ab0=-1 and ab=5, so below target
            ' the swap is taken and SumProd rises by 6.
            ab0 = a * b + a1 * b1
            ab = a * b1 + a1 * b
            If CorrCoef < TargetCorr Then
                If ab > ab0 Then
                    SumProd = SumProd - ab0 + ab
                    TempInteger = issX(ii)
                    issX(ii) = issX(jj)
                    issX(jj) = TempInteger
                End If
            Else
                If ab < ab0 Then
                    SumProd = SumProd - ab0 + ab
                    TempInteger = issX(ii)
                    issX(ii) = issX(jj)
                    issX(jj) = TempInteger
                End If
            End If
            'H. UPDATE CORRELATION BETWEEN X AND Y
            If SigmaXY <> 0 Then
                CorrCoef = SumProd / SigmaXY
            Else
                CorrCoef = 0
            End If
            If CorrCoef = TempCorr2 Then
                TempInteger2 = TempInteger2 + 1
            Else
                TempCorr2 = CorrCoef
                TempInteger2 = 0
            End If
        Loop
        If Math.Abs(CorrCoef - TargetCorr) > CorrInc Then NonConverge = 1
        ReDim XOut(Scores)
        ReDim YOut(Scores)
        For i = 1 To Scores Step 1
            XOut(i) = X(issX(i))
            YOut(i) = Y(issY(i))
        Next i

    End Sub
End Module
End Namespace
