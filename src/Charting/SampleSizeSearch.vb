' Finds a sample size for two proportions by stepping one unit at a time upward from an estimate,
' and builds integer sequences from worksheet rows. SearchSampleSize tests each size with the
' exact-bounds and power routines and posts progress every 20 steps; BuildSequence stands apart
' and fills a 1-based array.
Namespace Charting
Module SampleSizeSearch
    ''' <summary>
    ''' Runs only when p1 and p2 differ and both lie strictly between 0 and 1; otherwise the outputs
    ''' keep their incoming values.
    ''' </summary>
    Public Sub SearchSampleSize(ByRef p1 As Double, ByRef p2 As Double, ByRef alpha As Double, ByRef power As Double, _
    ByRef maxIterations As Double, ByRef sampleSize As Double, ByRef criticalValue As Double, ByRef resultProb As Double, ByRef achievedPower As Double, ByRef panel As PASS_2010.PanelFrm)
        Dim attainedAlpha, estimate, altExtra As Double
        Dim boundLow, boundHigh As Double
        Dim props As SampleSizeTypes.PassProp1Type
        props.AltHypo = 1
        props.PopN = 0
        Dim found, iteration As Integer
        Dim startN, maxN As Double
        Dim beta As Double = 1 - power
        If (p1 <> p2) And (p1 > 0) And (p2 > 0) And (p2 < 1) And (p1 < 1) Then
            PassPowerCalc.ComputeHeterogeneityVariance(estimate, p1, p2, alpha, power, 1, 0)
            If estimate > AppGlobals.RowHeight Then estimate = AppGlobals.RowHeight
            ' The estimate, capped at AppGlobals.RowHeight, sets the start: estimate 50 gives
            ' startN 39.
            startN = Int(0.8 * estimate) - 1
            If startN < 1 Then startN = 1
            maxN = Int(4 * estimate) + 1
            If maxN < 2 Then maxN = 2
            iteration = 0
            ' Starting one below startN lets the first increment test startN itself.
            sampleSize = startN - 1
            found = 0
            Do
                iteration = iteration + 1
                sampleSize = sampleSize + 1
                If (iteration Mod 20) = 0 Then
                    RichTextFormatter.SetFormattedText(panel.RichTextBox_Notes, StringTable5.GetResourceId(1251101) & CStr(sampleSize))
                    AppHelpers.ShowErrorInReport()
                End If
                ProportionMath2.ComputeExactBounds(alpha, attainedAlpha, sampleSize, p1, criticalValue, boundLow, boundHigh, props)
                ' A size qualifies only if its attained alpha passes this check; the achieved
                ' power comparison then sets found.
                If Not ((attainedAlpha - alpha) > AppGlobals.MaxValue) Then
                    ProportionMath2.ComputeAltPower(p1, p2, sampleSize, criticalValue, boundLow, boundHigh, achievedPower, altExtra, props)
                    If Not ((achievedPower - power) > 0) Then found = 1
                End If
            Loop While iteration < maxIterations And found = 0

            ' If maxIterations runs out, all four results get AppGlobals.MinDoubleLimit as a
            ' not-found marker.
            If found = 0 Then
                sampleSize = AppGlobals.MinDoubleLimit
                resultProb = AppGlobals.MinDoubleLimit
                achievedPower = AppGlobals.MinDoubleLimit
                criticalValue = AppGlobals.MinDoubleLimit
            Else
                resultProb = 1 - TailProbability.ComputeTailBound(criticalValue, sampleSize, p1, props.PopN)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Start, end and optional step are each rounded up to a whole number (3.2 becomes 4); a zero
    ''' stepRow or a step below 1 means 1. Index 0 of values is unused.
    ''' </summary>
    Public Sub BuildSequence(ByRef startRow As Integer, ByRef endRow As Integer, ByRef stepRow As Integer, ByRef rows As PassStructures.WorksheetData(), ByRef count As Integer, ByRef values As Double())
        Dim stepValue, endValue As Double
        Dim capacity As Integer
        Dim startValue As Double = Int(SpecialFunctions.ToDoubleSafe(rows(startRow).Values(0)) + 0.99)
        endValue = Int(SpecialFunctions.ToDoubleSafe(rows(endRow).Values(0)) + 0.99)
        If stepRow = 0 Then
            stepValue = 1
        Else
            stepValue = Int(SpecialFunctions.ToDoubleSafe(rows(stepRow).Values(0)) + 0.99)
            If stepValue < 1 Then stepValue = 1
        End If
        capacity = 100
        ReDim values(capacity)
        count = 0
        Do
            count = count + 1
            If count = 1 Then
                values(count) = startValue
            Else
                ' The array grows in blocks of 100 rather than on every element.
                If count > capacity Then
                    capacity = capacity + 100
                    ReDim Preserve values(capacity)
                End If
                values(count) = Int(values(count - 1) + stepValue + 0.99)
                ' A value past the end is dropped: start 4, step 3, end 9 gives 4 and 7, while end
                ' 10 keeps 10 with count 3.
                If values(count) > endValue Then
                    count = count - 1
                    Exit Do
                ElseIf values(count) = endValue Then
                    Exit Do
                End If
            End If
        Loop
        ReDim Preserve values(count)
    End Sub
End Module
End Namespace
