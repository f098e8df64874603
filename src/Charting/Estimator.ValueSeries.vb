' Turns text settings into numeric series for a chart grid and into the spread used for a fit.
' BuildFromSpec fills the grid's XValues from XSpec, which can be a keyword form giving start and
' end, a keyword form giving start and step with an optional grouped offset, or a plain list of
' numbers. BuildFromRange fills RangeValues from StartText and EndText according to RangeMode.
' FitSeries reads probability, confidence and variable text from worksheet rows into a FitState
' and derives a sigma, recognising the same two keywords BuildFromSpec uses. Both builders write
' 1-based arrays sized by PointCount and never write index 0, so PointCount must be set before
' either is called.
Namespace Charting
Partial Module Estimator
    ''' <summary>
    ''' On a malformed end-form spec the sub sets target.ErrorText and returns right after the
    ''' ReDim, so every XValues entry is zero; no other path writes ErrorText.
    ''' </summary>
    Public Sub BuildFromSpec(ByRef target As Model2.Grid)
        Dim stepSize As Double
        Dim offset As Double
        Dim groupSize As Integer
        Dim seriesValues() As Double

        ReDim target.XValues(target.PointCount)
        Dim endValue As Double
        Dim k As Integer
        Dim groupCounter As Integer
        Dim specLength As Integer
        Dim partCount As Integer
        Dim spec As String
        Dim startValue As Double
        Dim parts(1) As String
        spec = UCase(Trim(target.XSpec))
        ' End form: a five-character keyword followed by exactly two numbers, the first and last X
        ' values; a part that is not numeric falls back to 0.
        If Left(spec, 5) = StringTable5.GetResourceId(318571) Then
            specLength = Len(spec)
            Select Case specLength
                ' A spec that is only the keyword has nothing to parse and is an error.
                Case Is <= 5
                    target.ErrorText = StringTable5.GetResourceId(318452)
                    Exit Sub
            End Select
            spec = Trim(Right(spec, Len(spec) - 5))
            partCount = TextUtilities.NormalizeAndSplit(spec, parts)
            Select Case partCount
                Case 2
                    If IsNumeric(parts(1)) Then
                        startValue = SpecialFunctions.ToDoubleSafe(parts(1))
                    Else
                        startValue = 0
                    End If
                    If IsNumeric(parts(2)) Then
                        endValue = SpecialFunctions.ToDoubleSafe(parts(2))
                    Else
                        endValue = 0
                    End If
                    ' With fewer than two points stepSize stays 0, so a single point just gets
                    ' startValue.
                    If target.PointCount >= 2 Then
                        stepSize = (endValue - startValue) / (target.PointCount - 1)
                    End If
                Case Else
                    target.ErrorText = StringTable5.GetResourceId(318300)
                    Exit Sub
            End Select
            groupCounter = 0
            ' Points are spaced evenly so the last lands on endValue: start 0, end 10, PointCount
            ' 5 gives step 2.5 and values 0, 2.5, 5, 7.5, 10.
            For k = 1 To target.PointCount
                If k = 1 Then
                    target.XValues(k) = startValue
                Else
                    target.XValues(k) = target.XValues(k - 1) + stepSize
                End If
                groupCounter = groupCounter + 1
            Next
        ElseIf Left(spec, 4) = StringTable5.GetResourceId(318582) Then
            specLength = Len(spec)
            If specLength <= 4 Then
                startValue = 0
                stepSize = 1
                offset = 0
                groupSize = 0
            Else
                spec = Trim(Right(spec, Len(spec) - 4))
                partCount = TextUtilities.NormalizeAndSplit(spec, parts)
                Select Case partCount
                    Case 2
                        If IsNumeric(parts(1)) Then
                            startValue = SpecialFunctions.ToDoubleSafe(parts(1))
                        Else
                            startValue = 0
                        End If
                        If IsNumeric(parts(2)) Then
                            stepSize = SpecialFunctions.ToDoubleSafe(parts(2))
                        Else
                            stepSize = 1
                        End If
                    Case 4
                        If IsNumeric(parts(1)) Then
                            startValue = SpecialFunctions.ToDoubleSafe(parts(1))
                        Else
                            startValue = 0
                        End If
                        If IsNumeric(parts(2)) Then
                            stepSize = SpecialFunctions.AbsoluteNumericValue(parts(2))
                        Else
                            stepSize = 1
                        End If
                        If IsNumeric(parts(3)) Then
                            offset = SpecialFunctions.AbsoluteNumericValue(parts(3))
                        Else
                            offset = 0
                        End If
                        If IsNumeric(parts(4)) Then
                            groupSize = CInt(Int(SpecialFunctions.AbsoluteNumericValue(parts(4))))
                        Else
                            groupSize = 0
                        End If
                    Case Else
                        startValue = 0
                        stepSize = 1
                        offset = 0
                        groupSize = 0
                End Select
            End If
            groupCounter = 0
            For k = 1 To target.PointCount
                If k = 1 Then
                    target.XValues(k) = startValue
                Else
                    target.XValues(k) = target.XValues(k - 1) + stepSize
                End If
                groupCounter = groupCounter + 1
                ' Every point after a run of groupSize points gets offset added, and since each
                ' later point builds on its predecessor the jump carries forward: start 0, step 1,
                ' offset 10, group 2 gives 0, 1, 12, 13, 24. With groupSize 0 the test is true on
                ' every point, so offset is added to all of them, the first included.
                If groupCounter > groupSize Then
                    groupCounter = 1
                    target.XValues(k) = target.XValues(k) + offset
                End If
            Next
        Else
            ' Otherwise the spec is read as a list of numbers; a list shorter than PointCount
            ' repeats its last value, e.g. list 3, 1 with four points gives 3, 1, 1, 1 before
            ' SortRoutines.SortDoubles reorders the array.
            partCount = TextUtilities.ParseNumericSeries(0, spec, seriesValues)
            If partCount > 0 Then
                groupCounter = 0
                For k = 1 To target.PointCount
                    groupCounter = groupCounter + 1
                    If groupCounter > partCount Then
                        groupCounter = partCount
                    End If
                    target.XValues(k) = seriesValues(groupCounter)
                Next
                SortRoutines.SortDoubles(target.PointCount, target.XValues)
            Else
                ' No numbers found, so XValues become 0, 1, 2 and so on up to PointCount - 1.
                For k = 1 To target.PointCount
                    target.XValues(k) = k - 1
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' RangeMode 0 gives a constant, mode 1 a list, and any other mode a straight line from
    ''' StartText to EndText; only the line case reads EndText.
    ''' </summary>
    Public Sub BuildFromRange(ByRef target As Model2.Grid)
        Dim slope As Double
        Dim intercept As Double
        Dim values() As Double
        Dim k As Integer
        Dim valueCounter As Integer
        Dim seriesCount As Integer
        Dim startText As String
        startText = UCase(Trim(target.StartText))
        Dim endText As String
        endText = UCase(Trim(target.EndText))
        ReDim target.RangeValues(target.PointCount)
        Select Case target.RangeMode
            Case 0
                If IsNumeric(startText) Then
                    target.RangeValues(1) = SpecialFunctions.AbsoluteNumericValue(startText)
                Else
                    target.RangeValues(1) = 0
                End If
                For k = 2 To target.PointCount
                    target.RangeValues(k) = target.RangeValues(1)
                Next
                Exit Sub
            Case 1
                ' The list comes from StartText; entries are stored as absolute values, a list
                ' shorter than PointCount repeats its last value, and a list with no numbers
                ' leaves every entry at 0.
                seriesCount = TextUtilities.ParseNumericSeries(0, startText, values)
                If seriesCount > 0 Then
                    valueCounter = 0
                    For k = 1 To target.PointCount
                        If Len(values(Math.Min(k, seriesCount))) > 0 Then
                            If IsNumeric(values(Math.Min(k, seriesCount))) Then
                                valueCounter = valueCounter + 1
                                If valueCounter > seriesCount Then
                                    valueCounter = seriesCount
                                End If
                                target.RangeValues(k) = Math.Abs(values(valueCounter))
                            End If
                        End If
                    Next
                End If
                Exit Sub
        End Select
        ' Line mode: both end points are set first and the interior points are interpolated
        ' between them.
        If IsNumeric(startText) Then
            target.RangeValues(1) = SpecialFunctions.AbsoluteNumericValue(startText)
        Else
            target.RangeValues(1) = 0
        End If
        If IsNumeric(endText) Then
            target.RangeValues(target.PointCount) = SpecialFunctions.AbsoluteNumericValue(endText)
        Else
            target.RangeValues(target.PointCount) = 0
        End If
        ' The denominator is 1 - PointCount, so the division yields (last - first) / (PointCount -
        ' 1); with one point it is 0, the slope stays 0, and since index 1 is also index
        ' PointCount the EndText value overwrites the StartText value.
        slope = 1 - target.PointCount
        If slope <> 0 Then
            slope = (target.RangeValues(1) - target.RangeValues(target.PointCount)) / slope
        End If
        ' intercept is the line's value at k = 0, so intercept + slope * k gives the first value
        ' at k = 1: start 2, end 10 and five points give slope 2, intercept 0 and interior values
        ' 4, 6, 8.
        intercept = target.RangeValues(1) - slope
        For k = 2 To target.PointCount - 1
            target.RangeValues(k) = Math.Abs(intercept + slope * k)
        Next
    End Sub
    ''' <summary>
    ''' Each failed check writes a resource message into message and returns at once, leaving later
    ''' fields of state as they were; every row's text comes from its Values(0). With mode other
    ''' than 0 only probability and confidence are read.
    ''' </summary>
    Public Sub FitSeries(ByRef probabilityRow As Integer, ByRef confidenceRow As Integer, ByRef variableRow As Integer, ByRef rows() As PassStructures.WorksheetData, ByRef state As Model2.FitState, ByRef confidenceCount As Integer, ByRef mode As Integer, ByRef message As String)
        Dim parts() As String
        Dim status As Integer
        Dim total As Double
        Dim sigma As Double
        Dim startValue As Double
        Dim stepValue As Double
        ' A zero probabilityRow returns without touching message or state.
        If probabilityRow = 0 Then Exit Sub
        Dim k As Integer
        Dim isValid As Integer
        Dim partCount As Integer
        Dim text As String
        text = Trim(rows(probabilityRow).Values(0))
        Dim factor As Double
        If IsNumeric(text) Then
            state.Cell.Probability = SpecialFunctions.ToDoubleSafe(text)
            ' Accepted range is 1E-20 to 1 inclusive; the parsed value is already in state when
            ' this check runs.
            If state.Cell.Probability < 1.0E-20 Or state.Cell.Probability > 1 Then
                message = StringTable5.GetResourceId(1203576)
                Exit Sub
            End If
        Else
            message = StringTable5.GetResourceId(1203576)
            Exit Sub
        End If
        If confidenceCount > 0 Then
            text = Trim(rows(confidenceRow).Values(0))

            If AppGlobals.TimeStamp = 0 Then
                ScriptRunner.InvertRatios(text)
            End If

            If IsNumeric(text) Then
                state.Confidence = SpecialFunctions.ToDoubleSafe(text)
                If state.Confidence < 1.0E-20 Or state.Confidence > 1 Then
                    message = StringTable5.GetResourceId(1423858)
                    Exit Sub
                End If
            Else
                message = StringTable5.GetResourceId(1423858)
                Exit Sub
            End If
        End If
        ' Variable text forms: two numbers, a keyword with two numbers that expands into a
        ' generated list, one number taken directly as sigma, or any other list treated as
        ' samples.
        If mode = 0 Then
            text = UCase(Trim(rows(variableRow).Values(0)))
            partCount = TextUtilities.NormalizeAndSplit(text, parts)
            isValid = 0
            If partCount = 2 Then
                If CBool(IsNumeric(parts(1))) Then
                    If CBool(IsNumeric(parts(2))) Then
                        isValid = 1
                    End If
                End If
            End If

            ' Three parts whose first is not one of the keywords stay invalid and fall through to
            ' the sample branch below.
            If partCount = 3 Then
                If parts(1) = StringTable5.GetResourceId(318582) Or parts(1) = StringTable5.GetResourceId(318571) Then
                    If CBool(IsNumeric(parts(2))) = True And CBool(IsNumeric(parts(3))) Then
                        isValid = 1
                    Else
                        message = StringTable5.GetResourceId(1235920) + parts(1) + StringTable5.GetResourceId(1423931)
                        Exit Sub
                    End If
                End If
            End If
            If partCount = 3 And isValid = 1 Then
                SpecialFunctions.ToDoubleOrZero(parts(2), startValue, status)
                SpecialFunctions.ToDoubleOrZero(parts(3), stepValue, status)
                ' Step keyword: StepCount values start, start + step and onward are written back
                ' into parts as text. ReDim clears parts, so after this branch parts(1) holds a
                ' number and the end-keyword test below cannot match.
                If parts(1) = StringTable5.GetResourceId(318582) Then
                    partCount = state.Cell.StepCount
                    ReDim parts(partCount)
                    For k = 1 To partCount
                        parts(k) = Trim(Str(startValue))
                        startValue = startValue + stepValue
                    Next

                End If
                If parts(1) = StringTable5.GetResourceId(318571) Then
                    partCount = state.Cell.StepCount
                    ReDim parts(partCount)
                    ' End keyword: the step spreads the range so the last generated value equals
                    ' the end; equal ends or a single step fall back to step 1, e.g. 0 and 10 over
                    ' StepCount 5 give 0, 2.5, 5, 7.5, 10.
                    If partCount > 1 Then
                        If stepValue <> startValue Then
                            stepValue = (stepValue - startValue) / (partCount - 1)
                        Else
                            stepValue = 1
                        End If

                    Else
                        stepValue = 1
                    End If

                    For k = 1 To partCount
                        parts(k) = Trim(Str(startValue))
                        startValue = startValue + stepValue
                    Next
                End If
                ' Clearing isValid sends a generated list of two values to the sample branch
                ' instead of the two-number branch.
                isValid = 0
            End If
            If partCount = 1 Then
                SpecialFunctions.ToDoubleOrZero(parts(1), sigma, status)
                sigma = Math.Abs(sigma)

            Else
                ' Both parts are numeric here, so VariableName receives the first number's text
                ' and sigma the absolute value of the second.
                If partCount = 2 And isValid = 1 Then
                    state.VariableName = Trim(parts(1))
                    state.IsVariable = 1
                    SpecialFunctions.ToDoubleOrZero(parts(2), sigma, status)

                    sigma = Math.Abs(sigma)
                Else
                    state.ValueCount = partCount
                    ReDim state.Values(partCount)
                    ReDim state.Deviations(partCount)
                    ' Sample branch: sigma is the population standard deviation, dividing by the
                    ' count, e.g. values 1, 2, 3 give mean 2, squared deviations summing to 2 and
                    ' sigma sqrt(2/3), about 0.816; deviations from the mean stay in
                    ' state.Deviations.
                    For k = 1 To partCount
                        SpecialFunctions.ToDoubleOrZero(parts(k), state.Values(k), status)
                        total = total + state.Values(k)
                    Next

                    total = total / partCount

                    sigma = 0
                    For k = 1 To partCount
                        state.Deviations(k) = state.Values(k) - total

                        sigma = sigma + state.Deviations(k) * state.Deviations(k)
                    Next

                    sigma = Math.Sqrt(Math.Abs(sigma / partCount))

                End If
            End If


            ' Written as Not (>=) so that a NaN sigma, for which every comparison is false, is
            ' rejected along with values below AppGlobals.Epsilon12.
            If Not (sigma >= AppGlobals.Epsilon12) Then

                message = StringTable5.GetResourceId(1424014)
                Exit Sub
            End If
            ' For Order above 2, sigma is divided by sqrt(2 ^ (Order - 1) / Order): Order 3
            ' divides by sqrt(4/3), about 1.155, and Order 4 by sqrt(2).
            If state.Cell.Order > 2 Then
                factor = Math.Sqrt(2 ^ (state.Cell.Order - 1) / state.Cell.Order)
                sigma = sigma / factor
            End If

            ' Only this line writes Cell.Sigma, so any earlier return leaves the previous sigma in
            ' place.
            state.Cell.Sigma = sigma
        End If

    End Sub
End Module
End Namespace
