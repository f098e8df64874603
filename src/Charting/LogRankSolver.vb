' Reads and prepares the inputs of a two-group log-rank sample size calculation, then computes its
' power through a four-state Markov model stepped over sub-intervals of each time period. The
' ParseSurvivalSpec routines turn a user formula into a list of values. BuildGroupSurvival and
' ComputeAccrualDistribution fill per-period and per-sub-interval arrays inside calc.
' SetHazardsForSolve copies one grid column into calc, settles the test direction and computes the
' critical value Z0. RunMarkovCalculation calls InitMarkovTimes and then ComputeMarkovStatistics,
' which leave PC, PE, Ed and V1 in calc; ComputeEventTotals turns those into event counts and E1,
' which ComputeNullPower and ComputeAlternativePower read to set BetaTrial and PowerTrial, while
' the Resolve functions format a parameter for display either as a number or as the spreadsheet
' variable name it points to.
Namespace Charting
    Module LogRankSolver
        ''' <summary>
        ''' Fills values(1..count) from the formula and reports problems by setting errorMessage and
        ''' exiting early, so values and count may already be partly set when an error comes back. A
        ''' leading [ yields spreadsheet column numbers with status 1, text holding = or : yields a
        ''' stepped range, and anything else is read as a list of numbers. Range and list results
        ''' are checked against [minValue, maxValue] and sorted unless mode is negative.
        ''' </summary>
        Public Sub ParseSurvivalSpec(ByRef formula As String, ByRef keyword As String, ByRef maxValue As Double, ByRef minValue As Double, ByRef mode As Integer, ByRef singleMode As Integer, ByRef label As String, ByRef values() As Double, ByRef count As Integer, ByRef status As Integer, ByRef errorMessage As String, ByRef panel As PASS_2010.PanelFrm)
            Dim valid As Integer, stepValue, maxNum, minNum, current As Double
            Dim itemCount As Integer, items() As String, columns() As Integer
            Dim eqPos, colonPos, idx, textLen, steps, maxSteps, startCol As Integer
            Dim spec, minText, maxText, stepText, bracket As String

            ' When |mode| equals singleMode the formula is not read at all: one value, the
            ' midpoint of minValue and maxValue, is returned and status is left unchanged. For
            ' example min 0 and max 10 give 5, and a midpoint above 1E+50, as from a huge
            ' maxValue, is replaced by minValue + 10.
            If Math.Abs(mode) <> singleMode Then GoTo HasFormula
            count = 1
            ReDim values(count)
            values(1) = (minValue + maxValue) / 2
            If values(1) > 1.0E+50 Then values(1) = minValue + 10
            Exit Sub
HasFormula: 'Try std reading of an array
            ' count restarts at 0 here; the list branch below sets count before it validates the
            ' items, so an error there exits with count already equal to the number of items.
            status = 0
            count = 0
            ' Upper-casing makes the keyword and bracket tests insensitive to what the user typed,
            ' but keyword itself must already be upper case to match. The empty test on the next
            ' line looks at the raw formula, so a formula of only spaces passes it and leaves spec
            ' empty.
            spec = Trim(UCase(formula))
            If formula = "" Then errorMessage = label & Chr(13) & Chr(10) & "You must enter an array value formula." : Exit Sub
            ' An exact keyword match sets status 2 and empties spec, so the remaining branches run
            ' on an empty string rather than on the keyword.
            If spec = keyword Then status = 2 : spec = ""
            ' A leading [ switches to column mode: RemoveFirst strips the bracket, and the rest
            ' must be non-empty before it is resolved against the panel's spreadsheet.
            If UCase(Left(spec, 1)) = "[" Then
                bracket = "["
                FormattingHelpers.RemoveFirst(spec, bracket)
                If Len(spec) < 1 Then errorMessage = label & Chr(13) & Chr(10) & "You must enter an array value formula." : Exit Sub
                'With a leading [, try array evaluation
                startCol = 0
                ' Collects the column indexes named by the remaining text into
                ' columns(1..itemCount); zero indexes means the text named no usable column.
                CellRangeParser.CollectColumnIndexes(startCol, spec, itemCount, columns, panel.Spreadsheet)
                If itemCount = 0 Then errorMessage = "Invalid Save Formula=" & formula & " is not in the form: {} or [min:delta:max:n] and it is not a valid parameter name." : Exit Sub
                ' Column numbers are copied as doubles into values, one per collected index.
                count = itemCount : ReDim values(count)
                For idx = 1 To itemCount
                    values(idx) = columns(idx)
                Next idx
                ' Returning here skips the HasArgs range check and the sort, so column numbers
                ' come back unchecked and in collection order, marked by status 1.
                status = 1 : Exit Sub
            End If

            'Parse the [min:delta:max] command
            count = 0 : errorMessage = ""
            ' InStr gives 0 when a character is absent and a 1-based position otherwise, so the
            ' sum is zero only when neither = nor : appears, which sends plain lists to HasCommas;
            ' having just one of the two is a syntax error.
            eqPos = InStr(spec, "=") : colonPos = InStr(spec, ":")
            If eqPos + colonPos <= 0 Then GoTo HasCommas
            If eqPos = 0 Or colonPos = 0 Then errorMessage = spec & "has invalid syntax: the array range must be in the format [min:delta:max]." : Exit Sub
            textLen = Len(spec)
            ' min is everything before the first colon, max starts two characters after the colon
            ' and ends just before =, and step starts two characters after =, so exactly one
            ' character after each separator is skipped. For 10:_50=_5 (colon at 3, equals at 7,
            ' length 9) this gives min 10, max 50 (Mid from 5, length 2) and step 5 (Right, length
            ' 1).
            If colonPos > 1 Then minText = Left(spec, colonPos - 1) Else minText = ""
            If eqPos > colonPos + 2 Then maxText = Mid(spec, colonPos + 2, eqPos - colonPos - 2) Else maxText = ""
            If textLen > eqPos + 1 Then stepText = Right(spec, textLen - eqPos - 1) Else stepText = ""
            ' A missing piece or a step that converts to zero is rejected here; a zero step would
            ' otherwise never advance the generation loop below.
            If minText = "" Or maxText = "" Or stepText = "" Or SpecialFunctions.ToDoubleSafe(stepText) = 0 Then errorMessage = "Error: Invalid Array Definition " & spec : Exit Sub
            SpecialFunctions.ToDoubleOrZero(minText, minNum, valid) : SpecialFunctions.ToDoubleOrZero(maxText, maxNum, valid)
            ' Equal bounds after conversion stop with an error, so a generated range always spans
            ' a positive width.
            If maxNum = minNum Then errorMessage = "Error: Min and Max have different units for Array: " & spec : Exit Sub
            SpecialFunctions.ToDoubleOrZero(stepText, stepValue, valid)
            If minNum > maxNum Then SpecialFunctions.SwapDoubleValues(minNum, maxNum) 'Make sure min <= max
            ' The step's sign is discarded, so with min <= max the loop always climbs; 1000 is the
            ' cap on generated points.
            stepValue = Math.Abs(stepValue) : maxSteps = 1000
            ' Starting one step below min makes the first pass land exactly on min. The loop
            ' counts points until the running value reaches max or the cap: min 10, max 50 and
            ' step 5 give 10, 15, ..., 50, so steps ends at 9 and current at 50.
            current = minNum - stepValue
            steps = 0
            Do
                current = current + stepValue
                steps = steps + 1
            Loop Until steps >= maxSteps Or current >= maxNum
            ' Reaching the cap is reported as too big even when the thousandth value lands exactly
            ' on max.
            If steps = maxSteps Then errorMessage = "Range is too big for Array: " & spec : Exit Sub
            ' The last counted value is kept only if it matches max within 1E-15; an overshoot is
            ' dropped. With min 0, max 10 and step 3 the loop reaches 12 after 5 steps, so count
            ' is 4 and the values are 0, 3, 6, 9.
            If Math.Abs(current - maxNum) > 0.000000000000001 Then count = steps - 1 Else count = steps
            ' The values are rebuilt by the same repeated addition as the counting loop, so each
            ' stored value equals the one that was counted, rounding included.
            current = minNum - stepValue
            ReDim values(count) 'Copy the values to the array
            For idx = 1 To count
                current = current + stepValue
                values(idx) = current
            Next
            ' Range values skip the list branch and go straight to the range check and sort.
            GoTo HasArgs
HasCommas: 'Fill the array from a list of values
            ' NormalizeAndSplit returns the item count and the loop reads items from index 1;
            ' fewer than one item is an error.
            count = TextUtilities.NormalizeAndSplit(spec, items)
            If count < 1 Then errorMessage = "Invalid Save Range has no values" : Exit Sub
            ReDim values(count)
            For idx = 1 To count
                ' Each item must convert with valid = 1; the first one that does not stops the
                ' parse and is named in the message.
                SpecialFunctions.ToDoubleOrZero(items(idx), values(idx), valid)
                If valid <> 1 Then errorMessage = "Invalid Save Range=" & items(idx) & " is invalid or missing in " & spec : Exit Sub
            Next idx
HasArgs:
            'make sure args are in range
            For idx = 1 To count
                ' Every value must lie within [minValue, maxValue] inclusive; the first one
                ' outside stops with an error quoting it via Str.
                If Math.Abs(mode) <> singleMode Then If values(idx) < minValue Or values(idx) > maxValue Then errorMessage = "Invalid Save Range=" & Str(values(idx)) & " must be in [min:max] range." : Exit Sub
            Next idx
            ' Two or more values are sorted with SortDoubles unless mode is negative, in which
            ' case they stay in the order entered or generated.
            If count > 1 And mode >= 0 Then
                SortRoutines.SortDoubles(count, values)
            End If
        End Sub

        ''' <summary>
        ''' Same parse as ParseSurvivalSpec, except that instead of one keyword it recognizes three
        ''' prefixes at the start of the upper-cased formula and sets status 2, 3 or 4 for them.
        ''' Text after the prefix is not kept. The other branches, limits and messages are
        ''' identical.
        ''' </summary>
        Public Sub ParseSurvivalSpecExtended(ByRef formula As String, ByRef keyword As String, ByRef maxValue As Double, ByRef minValue As Double, ByRef mode As Integer, ByRef singleMode As Integer, ByRef label As String, ByRef values() As Double, ByRef count As Integer, ByRef status As Integer, ByRef errorMessage As String, ByRef panel As PASS_2010.PanelFrm)
            Dim valid As Integer, stepValue, maxNum, minNum, current As Double
            Dim itemCount As Integer, items() As String, columns() As Integer
            Dim eqPos, colonPos, idx, textLen, steps, maxSteps, startCol As Integer
            Dim spec, minText, maxText, stepText, bracket As String

            If Math.Abs(mode) <> singleMode Then GoTo HasFormula
            count = 1 : ReDim values(count)
            values(1) = (minValue + maxValue) / 2 : If values(1) > 1.0E+50 Then values(1) = minValue + 10
            Exit Sub
HasFormula: 'Try std reading of an array
            status = 0
            count = 0
            spec = Trim(UCase(formula))
            If formula = "" Then errorMessage = label & Chr(13) & Chr(10) & "You must enter an array value formula." : Exit Sub
            ' A GRID[ prefix sets status 2, a binary vector prefix status 3 and an ASCII vector
            ' prefix status 4. Each empties spec, so the parsing below runs on an empty string.
            If Left(spec, 5) = "GRID[" Then status = 2 : spec = ""
            ' 18 and 17 are the exact lengths of FILE.BINARYVECTOR( and FILE.ASCIIVECTOR(. Once
            ' one prefix has matched spec is empty, so the later tests cannot match as well.
            If Left(spec, 18) = "FILE.BINARYVECTOR(" Then status = 3 : spec = ""
            If Left(spec, 17) = "FILE.ASCIIVECTOR(" Then status = 4 : spec = ""
            ' After a prefix match spec is empty here, so the bracket branch is skipped and
            ' parsing continues on an empty string.
            If UCase(Left(spec, 1)) = "[" Then
                bracket = "["
                FormattingHelpers.RemoveFirst(spec, bracket)
                If Len(spec) < 1 Then errorMessage = label & Chr(13) & Chr(10) & "You must enter an array value formula." : Exit Sub
                'With a leading [, try array evaluation
                startCol = 0
                ' As in ParseSurvivalSpec, the bracket text is resolved to spreadsheet column
                ' indexes, and returning from this block bypasses the range check and sort.
                CellRangeParser.CollectColumnIndexes(startCol, spec, itemCount, columns, panel.Spreadsheet)
                If itemCount = 0 Then errorMessage = "Invalid Save Formula=" & formula & " is not in the form: {} or [min:delta:max:n] and it is not a valid parameter name." : Exit Sub
                count = itemCount : ReDim values(count)
                For idx = 1 To itemCount
                    values(idx) = columns(idx)
                Next idx
                status = 1 : Exit Sub
            End If

            'Parse the [min:delta:max] command
            count = 0 : errorMessage = ""
            ' Range text is split on the first = and the first :, with one character skipped after
            ' each, exactly as in ParseSurvivalSpec.
            eqPos = InStr(spec, "=") : colonPos = InStr(spec, ":")
            If eqPos + colonPos <= 0 Then GoTo HasCommas
            If eqPos = 0 Or colonPos = 0 Then errorMessage = spec & "has invalid syntax: the array range must be in the format [min:delta:max]." : Exit Sub
            textLen = Len(spec)
            If colonPos > 1 Then minText = Left(spec, colonPos - 1) Else minText = ""
            If eqPos > colonPos + 2 Then maxText = Mid(spec, colonPos + 2, eqPos - colonPos - 2) Else maxText = ""
            If textLen > eqPos + 1 Then stepText = Right(spec, textLen - eqPos - 1) Else stepText = ""
            If minText = "" Or maxText = "" Or stepText = "" Or SpecialFunctions.ToDoubleSafe(stepText) = 0 Then errorMessage = "Error: Invalid Array Definition " & spec : Exit Sub
            SpecialFunctions.ToDoubleOrZero(minText, minNum, valid) : SpecialFunctions.ToDoubleOrZero(maxText, maxNum, valid)
            If maxNum = minNum Then errorMessage = "Error: Min and Max have different units for Array: " & spec : Exit Sub
            SpecialFunctions.ToDoubleOrZero(stepText, stepValue, valid)
            If minNum > maxNum Then SpecialFunctions.SwapDoubleValues(minNum, maxNum) 'Make sure min <= max
            stepValue = Math.Abs(stepValue) : maxSteps = 1000
            current = minNum - stepValue
            steps = 0
            Do
                current = current + stepValue
                steps = steps + 1
            Loop Until steps >= maxSteps Or current >= maxNum
            If steps = maxSteps Then errorMessage = "Range is too big for Array: " & spec : Exit Sub
            ' Overshooting last points are dropped with the same 1E-15 tolerance, so 0 to 10 by 3
            ' keeps 0, 3, 6, 9.
            If Math.Abs(current - maxNum) > 0.000000000000001 Then count = steps - 1 Else count = steps
            current = minNum - stepValue
            ReDim values(count) 'Copy the values to the array
            For idx = 1 To count
                current = current + stepValue
                values(idx) = current
            Next
            GoTo HasArgs
HasCommas: 'Fill the array from a list of values
            count = TextUtilities.NormalizeAndSplit(spec, items)
            If count < 1 Then errorMessage = "Invalid Save Range has no values" : Exit Sub
            ReDim values(count)
            For idx = 1 To count
                SpecialFunctions.ToDoubleOrZero(items(idx), values(idx), valid)
                If valid <> 1 Then errorMessage = "Invalid Save Range=" & items(idx) & " is invalid or missing in " & spec : Exit Sub
            Next idx
HasArgs:
            'make sure args are in range
            For idx = 1 To count
                ' The inclusive bounds check and the sort after it mirror ParseSurvivalSpec; a
                ' negative mode keeps entry order.
                If Math.Abs(mode) <> singleMode Then If values(idx) < minValue Or values(idx) > maxValue Then errorMessage = "Invalid Save Range=" & Str(values(idx)) & " must be in [min:max] range." : Exit Sub
            Next idx
            If count > 1 And mode >= 0 Then
                SortRoutines.SortDoubles(count, values)
            End If
        End Sub

        ''' <summary>
        ''' Variant of ParseSurvivalSpec whose special case is triggered by the first character
        ''' alone: when the upper-cased formula starts with keyChar, status becomes 2 and spec is
        ''' emptied. Because spec is upper-cased first, a lower-case keyChar never matches.
        ''' Everything else follows ParseSurvivalSpec.
        ''' </summary>
        Public Sub ParseSurvivalSpecReordered(ByRef keyChar As String, ByRef formula As String, ByRef tag As String, ByRef maxValue As Double, ByRef minValue As Double, ByRef mode As Integer, ByRef singleMode As Integer, ByRef label As String, ByRef values() As Double, ByRef count As Integer, ByRef status As Integer, ByRef errorMessage As String, ByRef panel As PASS_2010.PanelFrm)
            Dim valid As Integer, stepValue, maxNum, minNum, current As Double
            Dim itemCount As Integer, items() As String, columns() As Integer
            Dim eqPos, colonPos, idx, textLen, steps, maxSteps, startCol As Integer
            Dim spec, minText, maxText, stepText, bracket As String

            If Math.Abs(mode) <> singleMode Then GoTo HasFormula
            count = 1 : ReDim values(count)
            values(1) = (minValue + maxValue) / 2 : If values(1) > 1.0E+50 Then values(1) = minValue + 10
            Exit Sub
HasFormula: 'Try std reading of an array
            status = 0
            count = 0
            spec = Trim(UCase(formula))
            If formula = "" Then errorMessage = label & Chr(13) & Chr(10) & "You must enter an array value formula." : Exit Sub
            ' Only one character is compared, so any formula beginning with keyChar takes this
            ' path, whatever follows it.
            If Left(spec, 1) = keyChar Then status = 2 : spec = ""
            If UCase(Left(spec, 1)) = "[" Then
                bracket = "["
                FormattingHelpers.RemoveFirst(spec, bracket)
                If Len(spec) < 1 Then errorMessage = label & Chr(13) & Chr(10) & "You must enter an array value formula." : Exit Sub
                'With a leading [, try array evaluation
                startCol = 0
                CellRangeParser.CollectColumnIndexes(startCol, spec, itemCount, columns, panel.Spreadsheet)
                If itemCount = 0 Then errorMessage = "Invalid Save Formula=" & formula & " is not in the form: {} or [min:delta:max:n] and it is not a valid parameter name." : Exit Sub
                count = itemCount : ReDim values(count)
                For idx = 1 To itemCount
                    values(idx) = columns(idx)
                Next idx
                status = 1 : Exit Sub
            End If

            'Parse the [min:delta:max] command
            count = 0 : errorMessage = ""
            eqPos = InStr(spec, "=") : colonPos = InStr(spec, ":")
            If eqPos + colonPos <= 0 Then GoTo HasCommas
            If eqPos = 0 Or colonPos = 0 Then errorMessage = spec & "has invalid syntax: the array range must be in the format [min:delta:max]." : Exit Sub
            textLen = Len(spec)
            If colonPos > 1 Then minText = Left(spec, colonPos - 1) Else minText = ""
            If eqPos > colonPos + 2 Then maxText = Mid(spec, colonPos + 2, eqPos - colonPos - 2) Else maxText = ""
            If textLen > eqPos + 1 Then stepText = Right(spec, textLen - eqPos - 1) Else stepText = ""
            ' All three parts must be present and the step non-zero before any of them is
            ' converted.
            If minText = "" Or maxText = "" Or stepText = "" Or SpecialFunctions.ToDoubleSafe(stepText) = 0 Then errorMessage = "Error: Invalid Array Definition " & spec : Exit Sub
            SpecialFunctions.ToDoubleOrZero(minText, minNum, valid) : SpecialFunctions.ToDoubleOrZero(maxText, maxNum, valid)
            If maxNum = minNum Then errorMessage = "Error: Min and Max have different units for Array: " & spec : Exit Sub
            SpecialFunctions.ToDoubleOrZero(stepText, stepValue, valid)
            If minNum > maxNum Then SpecialFunctions.SwapDoubleValues(minNum, maxNum) 'Make sure min <= max
            stepValue = Math.Abs(stepValue) : maxSteps = 1000
            current = minNum - stepValue
            steps = 0
            Do
                current = current + stepValue
                steps = steps + 1
            Loop Until steps >= maxSteps Or current >= maxNum
            If steps = maxSteps Then errorMessage = "Range is too big for Array: " & spec : Exit Sub
            ' count is the number of points up to max, or one fewer when the last counted point
            ' overshoots.
            If Math.Abs(current - maxNum) > 0.000000000000001 Then count = steps - 1 Else count = steps
            current = minNum - stepValue
            ReDim values(count) 'Copy the values to the array
            For idx = 1 To count
                current = current + stepValue
                values(idx) = current
            Next
            GoTo HasArgs
HasCommas: 'Fill the array from a list of values
            ' Lists with no = or : come here, and each item is converted to a double in order.
            count = TextUtilities.NormalizeAndSplit(spec, items)
            If count < 1 Then errorMessage = "Invalid Save Range has no values" : Exit Sub
            ReDim values(count)
            For idx = 1 To count
                SpecialFunctions.ToDoubleOrZero(items(idx), values(idx), valid)
                If valid <> 1 Then errorMessage = "Invalid Save Range=" & items(idx) & " is invalid or missing in " & spec : Exit Sub
            Next idx
HasArgs:
            'make sure args are in range
            For idx = 1 To count
                If Math.Abs(mode) <> singleMode Then If values(idx) < minValue Or values(idx) > maxValue Then errorMessage = "Invalid Save Range=" & Str(values(idx)) & " must be in [min:max] range." : Exit Sub
            Next idx
            If count > 1 And mode >= 0 Then
                SortRoutines.SortDoubles(count, values)
            End If
        End Sub

        ''' <summary>
        ''' For each of the first calc.NumA parameter arrays, resizes X to one slot per period
        ''' (accrual plus follow-up). Only when ColFlag is 1 is X filled from the spreadsheet column
        ''' whose number sits in grid(grp, calc.Index); arrays with other flags are left with a
        ''' freshly cleared X. Slot 0 receives the mean over all periods, which SetHazardsForSolve
        ''' uses as the array's single value.
        ''' </summary>
        Public Sub BuildGroupSurvival(ByRef calc As SampleSizeTypes.PASSLogRank3Type, ByRef grid(,) As Double, ByRef panel As PASS_2010.PanelFrm)
            ' Fill each column-based parameter array with one value per time period
            Dim cell As SpreadDefaults.ValueType
            Dim grp, t As Integer, lastValue As Double
            Dim rowCount As Integer = StatTransferBridge.GetNonEmptyRowCount(panel.Spreadsheet)
            Dim numTimes As Integer = calc.NumAccrual + calc.NumFollowup
            Dim cellValue As Object

            For grp = 1 To calc.NumA
                ReDim calc.A(grp).X(numTimes)
                If calc.A(grp).ColFlag = 1 Then ' User enters data in a column
                    ' Any column-based array marks the calculation as reading from the data sheet.
                    calc.UseDatabase = 1
                    cell.VarNo = CInt(grid(grp, calc.Index))
                    cell.InternalType = 0
                    ' N is the last non-empty row of that column; a column with no data raises
                    ' error 33000 with a message naming the variable number.
                    calc.A(grp).N = StatTransferBridge.FindLastNonEmptyRow(panel.Spreadsheet, cell.VarNo)
                    If calc.A(grp).N < 1 Then
                        Err.Description = "The variable " & CStr(cell.VarNo) & " is not assigned to either an input column, formula field or a data file entry."
                        Err.Raise(33000)
                    End If
                    ' Periods past the last data row repeat the last non-missing value, while
                    ' missing cells store 0 without updating it. Data 0.1, 0.2 over 4 periods
                    ' gives 0.1, 0.2, 0.2, 0.2.
                    lastValue = 0
                    For t = 1 To numTimes
                        If t > calc.A(grp).N Then
                            calc.A(grp).X(t) = lastValue
                        Else
                            cell.Row = t
                            cellValue = StatTransferBridge.ReadVariableValue(cell, panel.Spreadsheet)
                            If cell.IsMissing Then
                                calc.A(grp).X(t) = 0
                            Else
                                calc.A(grp).X(t) = CDbl(cellValue)
                                lastValue = calc.A(grp).X(t)
                            End If
                        End If
                    Next t
                    ' After filling, N counts every period, not just the rows read.
                    calc.A(grp).N = numTimes
                    ' For the accrual array, periods after the first NumAccrual are forced to 0
                    ' whenever follow-up periods exist, overriding any values read or carried
                    ' forward.
                    If grp = calc.AccrualId Then
                        If calc.NumFollowup > 0 Then
                            For t = (calc.NumAccrual + 1) To numTimes
                                calc.A(grp).X(t) = 0
                            Next t
                        End If
                    End If
                    ' X(0) becomes the mean of X(1..numTimes), so 0.1, 0.2, 0.2, 0.2 gives 0.175.
                    ' It is taken after the accrual zeroing, so that mean includes the zeroed
                    ' follow-up periods.
                    calc.A(grp).X(0) = 0
                    For t = 1 To numTimes
                        calc.A(grp).X(0) = calc.A(grp).X(0) + calc.A(grp).X(t)
                    Next t
                    If numTimes > 0 Then calc.A(grp).X(0) = calc.A(grp).X(0) / numTimes
                End If
            Next grp
        End Sub

        ''' <summary>
        ''' Converts the accrual array of calc (index AccrualId) into three results. AcPrct is the
        ''' percentage enrolled per accrual period, Y is a conditional probability per sub-interval,
        ''' and CenPrct is a conditional percentage per period. Sub-intervals are numbered with the
        ''' follow-up ones first, so accrual values fill the tail of Y.
        ''' </summary>
        Public Sub ComputeAccrualDistribution(ByRef calc As SampleSizeTypes.PASSLogRank3Type)
            Dim k, m, pos, rev As Integer
            Dim total As Double
            Dim probs() As Double
            Dim accId As Integer

            ' Define the number of accrual intervals, post accrual intervals
            ' and total number of time intervals (accrual plus post accrual intervals)
            calc.NumAccrualInts = calc.NumAccrual * calc.NumIntervals
            ' For example 3 accrual and 2 follow-up periods with 4 sub-intervals each give 12
            ' accrual intervals, 8 follow-up intervals and 20 in all.
            calc.NumFollowUpInts = calc.NumFollowup * calc.NumIntervals
            calc.NumInts = calc.NumAccrualInts + calc.NumFollowUpInts
            ' Both percentage arrays are re-created, and so cleared, before the early exit, so a
            ' run with no accrual periods leaves them all zero.
            ReDim calc.AcPrct(calc.NumTotalTime)
            ReDim calc.CenPrct(calc.NumTotalTime)
            If calc.NumAccrual <= 0 Then Exit Sub

            ' Put the accrual probabilities into the time interval dimensioned array.
            accId = calc.AccrualId
            ' Y gets one slot per sub-interval. The follow-up slots 1..NumFollowUpInts are zeroed,
            ' and the accrual slots NumFollowUpInts+1..NumInts are filled below.
            ReDim calc.A(accId).Y(calc.NumInts)
            For k = 1 To calc.NumFollowUpInts
                calc.A(accId).Y(k) = 0
            Next k
            rev = calc.NumAccrualInts
            ' With ColFlag 2 entry is uniform: each accrual interval takes 1 over the intervals
            ' still left, so 4 accrual intervals give 1/4, 1/3, 1/2, 1, the conditional shares of
            ' an equal split. X and AcPrct are also overwritten with equal shares, e.g. 3 periods
            ' give 1/3 and 33.33 each.
            If calc.A(accId).ColFlag = 2 Then 'Constant Entry Time
                For k = (calc.NumFollowUpInts + 1) To calc.NumInts
                    calc.A(accId).Y(k) = 1 / rev
                    rev = rev - 1
                Next k
                For k = 1 To calc.NumAccrual
                    calc.A(accId).X(k) = 1 / calc.NumAccrual
                    calc.AcPrct(k) = calc.A(accId).X(k) * 100
                Next k
            Else
                ' Adding |X(k)|/NumIntervals NumIntervals times adds |X(k)| itself, so total is
                ' the sum of the absolute period values for periods up to N; X = 2, 1, 1 gives 4.
                total = 0
                For k = 1 To calc.NumAccrual
                    If k <= calc.A(accId).N Then
                        For m = 1 To calc.NumIntervals
                            total = total + Math.Abs(calc.A(accId).X(k)) / calc.NumIntervals
                        Next m
                    End If
                Next k
                If total < AppGlobals.MinValue Then total = 1 'If all the probabilities are zero, then set equal to 1.0
                ' Each period's percentage is its share of total, so 2, 1, 1 gives 50, 25, 25.
                If total > 0 Then
                    For k = 1 To calc.NumAccrual
                        calc.AcPrct(k) = Math.Abs(calc.A(accId).X(k)) / total * 100
                    Next k
                End If

                'Convert the accrual percentages to accrual intervals
                ReDim probs(calc.NumInts)
                ' Each period's share is split evenly over its sub-intervals and stored after the
                ' follow-up slots. With 2, 1, 1 and 2 sub-intervals this gives 0.25, 0.25, 0.125,
                ' 0.125, 0.125, 0.125.
                pos = calc.NumFollowUpInts
                For k = 1 To calc.NumAccrual
                    For m = 1 To calc.NumIntervals
                        pos = pos + 1
                        probs(pos) = Math.Abs(calc.A(accId).X(k) / calc.NumIntervals) / total
                    Next m
                Next k

                'Recalculate the accrual probabilities as conditional probabilities per interval
                total = 1 : rev = calc.NumInts : pos = calc.NumFollowUpInts
                ' Shares are taken from the end of probs and divided by the mass not yet used,
                ' which turns them into conditional probabilities. With the shares above and no
                ' follow-up, Y gets 0.125, 0.1429, 0.1667, 0.2, 0.5, 1; the last slot is 1
                ' whenever the shares sum to 1.
                For k = 1 To calc.NumAccrual
                    For m = 1 To calc.NumIntervals
                        pos = pos + 1
                        calc.A(accId).Y(pos) = probs(rev) / total
                        total = total - probs(rev)
                        rev = rev - 1
                    Next m
                Next k
            End If

            ' Put the censoring percentages into the time dimensioned array
            total = 0
            ' CenPrct repeats the same reversal per period instead of per sub-interval. With 2, 1,
            ' 1, no follow-up and NumTotalTime 3, the shares 0.5, 0.25, 0.25 become 25, 33.33 and
            ' 100 percent.
            For k = 1 To calc.NumAccrual
                If k <= calc.A(accId).N Then
                    total = total + Math.Abs(calc.A(accId).X(k))
                End If
            Next k
            If total < AppGlobals.MinValue Then total = 1 ' If all the probabilities are zero, then set equal to 1.0
            ReDim probs(calc.NumTotalTime)
            pos = calc.NumFollowup
            For k = 1 To calc.NumAccrual
                pos = pos + 1
                probs(pos) = Math.Abs(calc.A(accId).X(k)) / total
            Next k
            total = 1 : rev = calc.NumTotalTime : pos = calc.NumFollowup
            For k = 1 To calc.NumAccrual
                pos = pos + 1
                calc.CenPrct(pos) = probs(rev) / total * 100
                total = total - probs(rev)
                rev = rev - 1
            Next k
        End Sub

        ''' <summary>
        ''' Prepares calc for one solve from column calc.Index of grid. Depending on the parameter
        ''' type and options.SolveFor, it writes a starting value for the unknown into the grid,
        ''' copies the group inputs into calc and picks options.AltHypo for one-sided tests. It then
        ''' copies the shared inputs and computes Z0. Rows read are 1 and 2 for the groups, 5 N, 6
        ''' Prop1, 7 Alpha, 8 Beta, 9 Accrual, 10 DropIn, 11 NonComp, 12 Loss1, 13 Loss2 and 14 HR0.
        ''' </summary>
        Public Sub SetHazardsForSolve(ByRef calc As SampleSizeTypes.PASSLogRank3Type, ByRef grid(,) As Double, ByRef options As SampleSizeTypes.PASSLogRankType)
            Dim haz1, haz2, mort1, mort2, mst1, mst2, surv1, surv2 As Double
            calc.Finish = 0
            calc.iter = 0
            Select Case calc.Type
                Case 1 ' Hazard rates
                    Select Case options.SolveFor
                        ' SolveFor 2 seeds the group-2 value with 0.5 and forces that array to a
                        ' constant, so later reads of it ignore any column. The one-sided
                        ' direction follows SearchLower, with 1 giving AltHypo 2.
                        Case 2
                            calc.A(2).ColFlag = 0
                            grid(2, calc.Index) = 0.5
                            calc.Hazard1 = grid(1, calc.Index)
                            calc.Hazard2 = grid(2, calc.Index)
                            If options.Sides = 1 Then
                                If calc.SearchLower = 1 Then options.AltHypo = 2 Else options.AltHypo = 1
                            End If
                        ' SolveFor 5 seeds N with 100 and also sets HR from the group-2 row.
                        Case 5
                            grid(5, calc.Index) = 100
                            calc.Hazard1 = grid(1, calc.Index)
                            calc.Hazard2 = grid(2, calc.Index)
                            calc.HR = grid(2, calc.Index)
                            ' A column-based array contributes its period mean X(0); otherwise the
                            ' entered constant is used.
                            If calc.A(1).ColFlag = 1 Then haz1 = calc.A(1).X(0) Else haz1 = calc.Hazard1
                            ' With Haz2Type non-zero the group-2 entry is a ratio applied to group
                            ' 1: hazard 0.2 with ratio 1.5 gives 0.3 and AltHypo 1. Equal hazards
                            ' leave AltHypo as it was.
                            If calc.Haz2Type = 0 Then
                                If calc.A(2).ColFlag = 1 Then haz2 = calc.A(2).X(0) Else haz2 = calc.Hazard2
                            Else
                                If calc.A(2).ColFlag = 1 Then haz2 = calc.A(2).X(0) * haz1 Else haz2 = calc.Hazard2 * haz1
                            End If
                            If options.Sides = 1 Then
                                If haz1 < haz2 Then options.AltHypo = 1
                                If haz1 > haz2 Then options.AltHypo = 2
                            End If
                        ' Any other SolveFor seeds Beta (row 8) with 0.5 and derives the direction
                        ' the same way as for SolveFor 5.
                        Case Else
                            grid(8, calc.Index) = 0.5
                            calc.Hazard1 = grid(1, calc.Index)
                            calc.Hazard2 = grid(2, calc.Index)
                            If calc.A(1).ColFlag = 1 Then haz1 = calc.A(1).X(0) Else haz1 = calc.Hazard1
                            If calc.Haz2Type = 0 Then
                                If calc.A(2).ColFlag = 1 Then haz2 = calc.A(2).X(0) Else haz2 = calc.Hazard2
                            Else
                                If calc.A(2).ColFlag = 1 Then haz2 = calc.A(2).X(0) * haz1 Else haz2 = calc.Hazard2 * haz1
                            End If
                            If options.Sides = 1 Then
                                If haz1 < haz2 Then options.AltHypo = 1
                                If haz1 > haz2 Then options.AltHypo = 2
                            End If
                    End Select
                Case 2 ' Median survival times
                    Select Case options.SolveFor
                        Case 2
                            calc.A(2).ColFlag = 0
                            grid(2, calc.Index) = 0.5
                            calc.MST1 = grid(1, calc.Index)
                            calc.MST2 = grid(2, calc.Index)
                            If options.Sides = 1 Then
                                If calc.SearchLower = 1 Then options.AltHypo = 2 Else options.AltHypo = 1
                            End If
                        Case 5
                            grid(5, calc.Index) = 100
                            calc.MST1 = grid(1, calc.Index)
                            calc.MST2 = grid(2, calc.Index)
                            calc.HR = grid(2, calc.Index)
                            If calc.A(1).ColFlag = 1 Then mst1 = calc.A(1).X(0) Else mst1 = calc.MST1
                            If calc.Haz2Type = 0 Then
                                If calc.A(2).ColFlag = 1 Then mst2 = calc.A(2).X(0) Else mst2 = calc.MST2
                            Else
                                ' Here a ratio divides the group-1 median: median 10 with ratio 2
                                ' gives 5. A longer group-1 median sets AltHypo 1, the reverse of
                                ' the hazard comparison.
                                If calc.A(2).ColFlag = 1 Then mst2 = mst1 / calc.A(2).X(0) Else mst2 = mst1 / calc.MST2
                            End If
                            If options.Sides = 1 Then
                                If mst1 < mst2 Then options.AltHypo = 2
                                If mst1 > mst2 Then options.AltHypo = 1
                            End If
                        Case Else
                            grid(8, calc.Index) = 0.5
                            calc.MST1 = grid(1, calc.Index)
                            calc.MST2 = grid(2, calc.Index)
                            If calc.A(1).ColFlag = 1 Then mst1 = calc.A(1).X(0) Else mst1 = calc.MST1
                            If calc.Haz2Type = 0 Then
                                If calc.A(2).ColFlag = 1 Then mst2 = calc.A(2).X(0) Else mst2 = calc.MST2
                            Else
                                If calc.A(2).ColFlag = 1 Then mst2 = mst1 / calc.A(2).X(0) Else mst2 = mst1 / calc.MST2
                            End If
                            If options.Sides = 1 Then
                                If mst1 < mst2 Then options.AltHypo = 2
                                If mst1 > mst2 Then options.AltHypo = 1
                            End If
                    End Select
                Case 3 ' Proportions surviving
                    Select Case options.SolveFor
                        Case 2
                            calc.A(2).ColFlag = 0
                            grid(2, calc.Index) = 0.5
                            calc.Surv1 = grid(1, calc.Index)
                            calc.Surv2 = grid(2, calc.Index)
                            If options.Sides = 1 Then
                                If calc.SearchLower = 1 Then options.AltHypo = 2 Else options.AltHypo = 1
                            End If
                        Case 5
                            grid(5, calc.Index) = 100
                            calc.Surv1 = grid(1, calc.Index)
                            calc.Surv2 = grid(2, calc.Index)
                            calc.HR = grid(2, calc.Index)
                            If calc.A(1).ColFlag = 1 Then surv1 = calc.A(1).X(0) Else surv1 = calc.Surv1
                            If calc.Haz2Type = 0 Then
                                If calc.A(2).ColFlag = 1 Then surv2 = calc.A(2).X(0) Else surv2 = calc.Surv2
                            Else
                                ' A ratio acts as a power on survival, surv1^ratio via Exp and
                                ' Log: 0.6 with ratio 2 gives 0.36. Ties fall to AltHypo 1.
                                If calc.A(2).ColFlag = 1 Then surv2 = Math.Exp(Math.Log(surv1) * calc.A(2).X(0)) Else surv2 = Math.Exp(Math.Log(surv1) * calc.Surv2)
                            End If
                            If options.Sides = 1 Then
                                If surv1 < surv2 Then options.AltHypo = 2 Else options.AltHypo = 1
                            End If
                        Case Else
                            grid(8, calc.Index) = 0.5
                            calc.Surv1 = grid(1, calc.Index)
                            calc.Surv2 = grid(2, calc.Index)
                            If calc.A(1).ColFlag = 1 Then surv1 = calc.A(1).X(0) Else surv1 = calc.Surv1
                            If calc.Haz2Type = 0 Then
                                If calc.A(2).ColFlag = 1 Then surv2 = calc.A(2).X(0) Else surv2 = calc.Surv2
                            Else
                                If calc.A(2).ColFlag = 1 Then surv2 = Math.Exp(Math.Log(surv1) * calc.A(2).X(0)) Else surv2 = Math.Exp(Math.Log(surv1) * calc.Surv2)
                            End If
                            If options.Sides = 1 Then
                                If surv1 < surv2 Then options.AltHypo = 2 Else options.AltHypo = 1
                            End If
                    End Select
                Case 4 ' Mortalities
                    Select Case options.SolveFor
                        Case 2
                            calc.A(2).ColFlag = 0
                            grid(2, calc.Index) = 0.5
                            calc.Mort1 = grid(1, calc.Index)
                            calc.Mort2 = grid(2, calc.Index)
                            If options.Sides = 1 Then
                                ' For a one-sided search the group-2 mortality starts halfway from
                                ' group 1 toward 0 or toward 1. A mortality of 0.4 becomes 0.2
                                ' when searching lower (AltHypo 2) and 0.7 otherwise.
                                If calc.SearchLower = 1 Then
                                    options.AltHypo = 2
                                    If calc.A(1).ColFlag = 1 Then calc.Mort2 = calc.A(1).X(0) / 2 Else calc.Mort2 = calc.Mort1 / 2
                                Else
                                    options.AltHypo = 1
                                    If calc.A(1).ColFlag = 1 Then calc.Mort2 = calc.A(1).X(0) + (1 - calc.A(1).X(0)) / 2 Else calc.Mort2 = calc.Mort1 + (1 - calc.Mort1) / 2
                                End If
                            End If
                        Case 5
                            grid(5, calc.Index) = 100
                            calc.Mort1 = grid(1, calc.Index)
                            calc.Mort2 = grid(2, calc.Index)
                            calc.MR = grid(2, calc.Index)
                            If calc.A(1).ColFlag = 1 Then mort1 = calc.A(1).X(0) Else mort1 = calc.Mort1
                            If calc.Haz2Type = 0 Then
                                If calc.A(2).ColFlag = 1 Then mort2 = calc.A(2).X(0) Else mort2 = calc.Mort2
                            Else
                                ' A ratio multiplies the group-1 mortality: 0.3 with ratio 2 gives
                                ' 0.6 and AltHypo 1. Ties fall to AltHypo 2.
                                If calc.A(2).ColFlag = 1 Then mort2 = mort1 * calc.A(2).X(0) Else mort2 = mort1 * calc.Mort2
                            End If
                            If options.Sides = 1 Then
                                If mort1 < mort2 Then options.AltHypo = 1 Else options.AltHypo = 2
                            End If
                        Case Else
                            grid(8, calc.Index) = 0.5
                            calc.Mort1 = grid(1, calc.Index)
                            calc.Mort2 = grid(2, calc.Index)
                            If calc.A(1).ColFlag = 1 Then mort1 = calc.A(1).X(0) Else mort1 = calc.Mort1
                            If calc.Haz2Type = 0 Then
                                If calc.A(2).ColFlag = 1 Then mort2 = calc.A(2).X(0) Else mort2 = calc.Mort2
                            Else
                                If calc.A(2).ColFlag = 1 Then mort2 = mort1 * calc.A(2).X(0) Else mort2 = mort1 * calc.Mort2
                            End If
                            If options.Sides = 1 Then
                                If mort1 < mort2 Then options.AltHypo = 1 Else options.AltHypo = 2
                            End If
                    End Select
                ' HR0 comes from row 14, and group 2's hazard is haz1 × HR. AltHypo is set
                ' whatever options.Sides is: 2 when HR0 exceeds HR, else 1.
                Case 5 ' Hazard ratio against a non-unity null
                    Select Case options.SolveFor
                        Case 5
                            grid(5, calc.Index) = 100
                            calc.Hazard1 = grid(1, calc.Index)
                            calc.HR = grid(2, calc.Index)
                            calc.HR0 = grid(14, calc.Index)
                            If calc.A(1).ColFlag = 1 Then haz1 = calc.A(1).X(0) Else haz1 = calc.Hazard1
                            calc.Hazard2 = haz1 * calc.HR
                            If calc.HR0 > calc.HR Then options.AltHypo = 2 Else options.AltHypo = 1
                        Case Else
                            grid(8, calc.Index) = 0.5
                            calc.Hazard1 = grid(1, calc.Index)
                            calc.HR = grid(2, calc.Index)
                            calc.HR0 = grid(14, calc.Index)
                            If calc.A(1).ColFlag = 1 Then haz1 = calc.A(1).X(0) Else haz1 = calc.Hazard1
                            calc.Hazard2 = haz1 * calc.HR
                            If calc.HR0 > calc.HR Then options.AltHypo = 2 Else options.AltHypo = 1
                    End Select
            End Select

            ' These assignments follow every branch and read the grid after any seeding above.
            calc.N = grid(5, calc.Index)
            calc.Prop1 = grid(6, calc.Index)
            calc.Prop2 = 1 - calc.Prop1
            ' N1 is truncated and N2 takes the rest, so N 100 with Prop1 0.333 gives N1 33 and N2
            ' 67.
            calc.N1 = Fix(calc.N * calc.Prop1)
            calc.N2 = calc.N - calc.N1
            calc.Alpha = grid(7, calc.Index)
            calc.Beta = grid(8, calc.Index)
            calc.Power = 1 - calc.Beta
            calc.Accrual = grid(9, calc.Index)
            calc.DropIn = grid(10, calc.Index)
            calc.NonComp = grid(11, calc.Index)
            calc.Loss1 = grid(12, calc.Index)
            calc.Loss2 = grid(13, calc.Index)
            ' Z0 depends on the AltHypo chosen above, so it is computed only after the direction
            ' is settled.
            calc.Z0 = GetCriticalValue(calc.Alpha, options.AltHypo)
            ' Old1 and Old2 restart at AppGlobals.MinDoubleLimit for the new solve.
            calc.Old1 = AppGlobals.MinDoubleLimit
            calc.Old2 = AppGlobals.MinDoubleLimit
        End Sub

        ''' <summary>
        ''' Picks the probability whose quantile is the critical value: AltHypo 1 uses alpha, 2 uses
        ''' 1 - alpha and any other value the two-sided 1 - alpha/2. Alpha 0.05 therefore gives
        ''' 0.05, 0.95 or 0.975.
        ''' </summary>
        Public Function GetCriticalValue(ByRef alpha As Double, ByRef altHypo As Integer) As Double
            Dim p As Double
            Select Case altHypo
                Case 1
                    p = alpha
                Case 2
                    p = 1 - alpha
                Case Else
                    p = 1 - alpha / 2
            End Select
            Return SpecialFunctions2.NormalQuantileIterative(p)
        End Function

        ''' <summary>
        ''' Builds a four-state, two-group model with one time per accrual or follow-up period and
        ''' runs it. The model is local, so only the values written into calc survive the call.
        ''' </summary>
        Public Sub RunMarkovCalculation(ByRef calc As SampleSizeTypes.PASSLogRank3Type)
            Dim markov(0) As SampleSizeTypes.PassMarkovType
            markov(0).NumStates = 4
            markov(0).NumGroups = 2
            markov(0).NumTimes = calc.NumFollowup + calc.NumAccrual
            markov(0).NumIntervals = calc.NumIntervals
            InitMarkovTimes(calc, markov(0))
            ComputeMarkovStatistics(calc, markov(0))
        End Sub

        Public Sub ComputeEventTotals(ByRef calc As SampleSizeTypes.PASSLogRank3Type)
            ' N is recomputed as N1 + N2. PC and PE are end-of-study event occupancies per group
            ' as fractions of the whole cohort, so PC 0.3, PE 0.2 and N 200 give 60 and 40 events,
            ' 100 in all, and E1 = Ed × 10.
            calc.N = calc.N1 + calc.N2
            calc.Events1 = calc.PC * calc.N
            calc.Events2 = calc.PE * calc.N
            calc.Events = calc.Events1 + calc.Events2
            calc.E1 = calc.Ed * Math.Sqrt(Math.Abs(calc.Events))
        End Sub

        ''' <summary>
        ''' Sets up the model per period and per sub-interval. Time(0) is a zeroed template cloned
        ''' into every group and period, and each period then gets hazards for loss, drop-in,
        ''' non-compliance and the two event rates according to calc.Type. Those hazards become
        ''' per-sub-interval probabilities, accrual is folded in per sub-interval, and SubTime(0)
        ''' receives the starting occupancies.
        ''' </summary>
        Public Sub InitMarkovTimes(ByRef calc As SampleSizeTypes.PASSLogRank3Type, ByRef markov As SampleSizeTypes.PassMarkovType)
            Dim accrualRate, remaining As Double
            Dim grp, interval, subIndex As Integer
            Dim mortality As Double
            Dim state As Integer
            Dim timeValue As Double
            Dim t As Integer
            Dim baseTime As Integer

            markov.NumIntervals = calc.NumIntervals
            markov.NumSubTimes = markov.NumIntervals * markov.NumTimes
            ReDim markov.Time(markov.NumTimes)
            ReDim markov.Time(0).Group(markov.NumGroups)
            baseTime = 0
            ' Group 0 of time 0 is the template: a States×States matrix and an occupancy vector,
            ' both zero, cloned for every group and then for every period.
            ReDim markov.Time(0).Group(0).T(markov.NumStates, markov.NumStates)
            ReDim markov.Time(0).Group(0).OccProb(markov.NumStates)
            For state = 0 To markov.NumStates
                markov.Time(baseTime).Group(0).OccProb(state) = 0
            Next state
            For grp = 1 To markov.NumGroups
                markov.Time(baseTime).Group(grp) = CType(markov.Time(baseTime).Group(0).Clone(), SampleSizeTypes.PassMarkovGrpType)
            Next grp
            For t = 1 To markov.NumTimes
                markov.Time(t) = CType(markov.Time(0).Clone(), SampleSizeTypes.PassMarkovIterType)
            Next t

            ' Transition hazards for each time period and group
            For t = 1 To markov.NumTimes
                For grp = 1 To markov.NumGroups
                    With markov.Time(t).Group(grp)
                        ' Loss, drop-in and non-compliance inputs are per-period probabilities
                        ' that ConvertToHazard turns into hazards; arrays 10 to 13 supply
                        ' per-period values when column-based.
                        .T(1, 4) = GetTimeValue(t, calc.Loss1, calc.A(12))
                        .T(1, 3) = GetTimeValue(t, calc.Loss2, calc.A(13))
                        .T(3, 4) = GetTimeValue(t, calc.DropIn, calc.A(10))
                        .T(4, 3) = GetTimeValue(t, calc.NonComp, calc.A(11))
                        .T(1, 4) = ConvertToHazard(.T(1, 4))
                        .T(1, 3) = ConvertToHazard(.T(1, 3))
                        .T(3, 4) = ConvertToHazard(.T(3, 4))
                        .T(4, 3) = ConvertToHazard(.T(4, 3))
                        ' Both groups get the same event hazards: the group-1 value in T(2,4) and
                        ' the group-2 value in T(2,3). This pairs with the starting occupancies
                        ' set at the end, where group 1 starts in state 4 and group 2 in state 3.
                        Select Case calc.Type
                            Case 5
                                ' Types 5 and 1 reuse calc.Surv1 and Surv2 to hold the two
                                ' hazards, overwriting them every period; type 5 derives group 2
                                ' as HR times group 1.
                                calc.Surv1 = GetTimeValue(t, calc.Hazard1, calc.A(1))
                                calc.Surv2 = calc.HR * calc.Surv1
                                .T(2, 3) = calc.Surv2
                                .T(2, 4) = calc.Surv1
                            Case 1
                                calc.Surv1 = GetTimeValue(t, calc.Hazard1, calc.A(1))
                                calc.Surv2 = GetTimeValue(t, calc.Hazard2, calc.A(2))
                                If calc.Haz2Type = 1 Then calc.Surv2 = calc.Surv2 * calc.Surv1
                                .T(2, 3) = calc.Surv2
                                .T(2, 4) = calc.Surv1
                            Case 2
                                ' Medians become hazards through InvertHazard. A ratio input
                                ' instead multiplies the group-1 hazard and is stored in calc.HR.
                                calc.Hazard1 = InvertHazard(GetTimeValue(t, calc.MST1, calc.A(1)))
                                If calc.Haz2Type = 0 Then
                                    calc.Hazard2 = InvertHazard(GetTimeValue(t, calc.MST2, calc.A(2)))
                                Else
                                    calc.HR = GetTimeValue(t, calc.MST2, calc.A(2))
                                    calc.Hazard2 = calc.Hazard1 * calc.HR
                                End If
                                .T(2, 3) = calc.Hazard2
                                .T(2, 4) = calc.Hazard1
                            Case 3
                                ' A column-based group-1 array uses the period t as the time in
                                ' the hazard formula; otherwise the single time calc.T0 is used
                                ' for every period.
                                If calc.A(1).ColFlag = 1 Then timeValue = t Else timeValue = calc.T0
                                calc.Hazard1 = ExponentialHazard(GetTimeValue(t, calc.Surv1, calc.A(1)), timeValue)
                                If calc.Haz2Type = 0 Then
                                    calc.Hazard2 = ExponentialHazard(GetTimeValue(t, calc.Surv2, calc.A(2)), timeValue)
                                    calc.HR = calc.Hazard2 / calc.Hazard1
                                Else
                                    calc.HR = GetTimeValue(t, calc.Surv2, calc.A(2))
                                    calc.Hazard2 = calc.Hazard1 * calc.HR
                                End If
                                .T(2, 3) = calc.Hazard2
                                .T(2, 4) = calc.Hazard1
                            Case 4
                                If calc.A(1).ColFlag = 1 Then timeValue = t Else timeValue = calc.T0
                                calc.Hazard1 = MortalityHazard(GetTimeValue(t, calc.Mort1, calc.A(1)), timeValue)
                                If calc.Haz2Type = 0 Then
                                    calc.Hazard2 = MortalityHazard(GetTimeValue(t, calc.Mort2, calc.A(2)), timeValue)
                                    calc.MR = calc.Mort2 / calc.Mort1
                                Else
                                    calc.MR = GetTimeValue(t, calc.Mort2, calc.A(2))
                                    mortality = calc.Mort1 * calc.MR
                                    ' A ratio-derived mortality is clamped into (0, 1) so the log
                                    ' stays finite: 0.6 × 2 = 1.2 becomes 0.999999.
                                    If mortality >= 1 Then
                                        mortality = 0.999999
                                    ElseIf mortality <= 0 Then
                                        mortality = 0.000000001
                                    End If
                                    calc.Hazard2 = MortalityHazard(mortality, timeValue)
                                End If
                                ' HR is the ratio of the two hazards, whichever way group 2 was
                                ' given.
                                calc.HR = calc.Hazard2 / calc.Hazard1
                                .T(2, 3) = calc.Hazard2
                                .T(2, 4) = calc.Hazard1
                        End Select
                    End With
                Next grp
            Next t

            ' Transition probabilities for each sub interval
            markov.NumSubTimes = markov.NumTimes * markov.NumIntervals
            ReDim markov.SubTime(markov.NumSubTimes)
            markov.SubTime(0) = CType(markov.Time(0).Clone(), SampleSizeTypes.PassMarkovIterType)
            subIndex = 0
            For t = 1 To markov.NumTimes
                For grp = 1 To markov.NumGroups
                    ' Time(0) serves as scratch: each period's hazards are turned into
                    ' sub-interval probabilities in Time(0).Group(grp).T, then cloned into each
                    ' sub-interval of that period. SubTime(0) was cloned before this, so it keeps
                    ' the zero matrices.
                    ComputeTransitionMatrix(markov.NumStates, markov.NumIntervals, markov.Time(t).Group(grp).T, markov.Time(0).Group(grp).T)
                Next grp
                For interval = 1 To markov.NumIntervals
                    subIndex = subIndex + 1
                    markov.SubTime(subIndex) = CType(markov.Time(0).Clone(), SampleSizeTypes.PassMarkovIterType)
                    markov.SubTime(subIndex).Interval = interval
                    markov.SubTime(subIndex).Tm = t
                    For grp = 1 To markov.NumGroups
                        markov.SubTime(subIndex).Group(grp) = CType(markov.Time(0).Group(grp).Clone(), SampleSizeTypes.PassMarkovGrpType)
                        If calc.NumAccrual > 0 Then
                            ' Sub-interval subIndex takes the fraction Y(subIndex) of array 9 and
                            ' moves that fraction of the entries into states 3 and 4 over to state
                            ' 1, scaling the rest so each column sum is unchanged. Rate 0.2 with
                            ' T(3,3) 0.9 and T(4,3) 0.05 adds 0.19 to T(1,3) and leaves 0.72 and
                            ' 0.04.
                            accrualRate = calc.A(9).Y(subIndex)
                            remaining = 1 - accrualRate
                            With markov.SubTime(subIndex).Group(grp)
                                .T(1, 3) = .T(1, 3) + accrualRate * (.T(3, 3) + .T(4, 3))
                                .T(1, 4) = .T(1, 4) + accrualRate * (.T(3, 4) + .T(4, 4))
                                .T(3, 3) = .T(3, 3) * remaining
                                .T(4, 3) = .T(4, 3) * remaining
                                .T(3, 4) = .T(3, 4) * remaining
                                .T(4, 4) = .T(4, 4) * remaining
                            End With
                        End If
                    Next grp
                Next interval
            Next t
            ' For the starting occupancies, group 1 holds mass Prop1 in state 4 and group 2 holds
            ' Prop2 in state 3; everything else stays 0 from the template.
            markov.SubTime(0).Group(2).OccProb(3) = calc.Prop2
            markov.SubTime(0).Group(1).OccProb(4) = calc.Prop1
        End Sub

        ''' <summary>
        ''' Any non-zero ColFlag selects the per-period value X(timeIndex); ColFlag 0 returns the
        ''' constant.
        ''' </summary>
        Public Function GetTimeValue(ByRef timeIndex As Integer, ByRef constantValue As Double, ByRef source As SampleSizeTypes.PassArrayType) As Double
            Dim result As Double
            If source.ColFlag = 0 Then
                result = constantValue
            Else
                result = source.X(timeIndex)
            End If
            Return result
        End Function

        ''' <summary>
        ''' Turns a per-period probability p into the hazard -ln(1-p), so 0.1 gives 0.1054. p &lt;=
        ''' 0 gives 0 and p &gt;= 1 gives 400, so the log never sees zero or a negative.
        ''' </summary>
        Public Function ConvertToHazard(ByRef probability As Double) As Double
            Dim result As Double
            If probability <= 0 Then
                result = 0
            ElseIf probability >= 1 Then
                result = 400
            Else
                result = -Math.Log(Math.Abs(1 - probability))
            End If
            Return result
        End Function

        ''' <summary>
        ''' Divides AppGlobals.LogTwo by the median; a non-positive median returns 99999999.
        ''' </summary>
        Public Function InvertHazard(ByRef medianTime As Double) As Double
            Dim result As Double
            If medianTime > 0 Then
                result = AppGlobals.LogTwo / medianTime
            Else
                result = 99999999.0
            End If
            Return result
        End Function

        ''' <summary>
        ''' Hazard -ln(S)/time from survival S at a time, so 0.5 at time 2 gives 0.3466; S &lt;= 0
        ''' returns 999999.
        ''' </summary>
        Public Function ExponentialHazard(ByRef survival As Double, ByRef time As Double) As Double
            Dim result As Double
            If survival > 0 Then
                result = -Math.Log(Math.Abs(survival)) / time
            Else
                result = 999999.0
            End If
            Return result
        End Function

        ''' <summary>
        ''' Hazard -ln(1-M)/time from mortality M, so 0.4 at time 1 gives 0.5108; M &lt;= 0 returns
        ''' 999999.
        ''' </summary>
        Public Function MortalityHazard(ByRef mortality As Double, ByRef time As Double) As Double
            Dim result As Double
            If mortality > 0 Then
                result = -Math.Log(Math.Abs(1 - mortality)) / time
            Else
                result = 999999.0
            End If
            Return result
        End Function

        ''' <summary>
        ''' Off-diagonal entries become the chance of a transition within one sub-interval, 1 -
        ''' exp(-h/numIntervals), so h 0.5108 with 4 intervals gives 0.1199. Non-positive hazards
        ''' give 0. Each diagonal entry is one minus the other entries of its column, so every
        ''' column sums to 1, and a column with 0.1 and 0.05 gets 0.85. With fewer than one interval
        ''' probs is left untouched.
        ''' </summary>
        Public Sub ComputeTransitionMatrix(ByRef numStates As Integer, ByRef numIntervals As Integer, ByRef hazards(,) As Double, ByRef probs(,) As Double)
            Dim row, col As Integer
            Dim value As Double
            If numIntervals < 1 Then Exit Sub
            ' ReDim clears probs, so only the entries assigned below are non-zero.
            ReDim probs(numStates, numStates)
            For row = 1 To numStates
                For col = 1 To numStates
                    If row <> col Then
                        value = hazards(row, col)
                        If value <= 0 Then
                            probs(row, col) = 0
                        Else
                            probs(row, col) = 1 - Math.Exp(-Math.Abs(value / numIntervals))
                        End If
                    End If
                Next col
            Next row
            For row = 1 To numStates
                value = 0
                For col = 1 To numStates
                    If row <> col Then value = value + probs(col, row)
                Next col
                probs(row, row) = 1 - value
            Next row
        End Sub

        ''' <summary>
        ''' Sets E0 to 0 and V0 to 1, then puts the standardized distance z = (Z0 - E1)/sqrt(V1)
        ''' through NormalCdf. AltHypo 1 uses the upper tail, 2 the lower tail, and anything else
        ''' both bounds ±Z0. With Z0 1.96, E1 3 and V1 1 the bounds are -1.04 and -4.96. A
        ''' non-positive V1 gives BetaTrial 1 and PowerTrial 0.
        ''' </summary>
        Public Sub ComputeNullPower(ByRef calc As SampleSizeTypes.PASSLogRank3Type, ByRef options As SampleSizeTypes.PASSLogRankType)
            Dim upperP, lowerP, z, upper, lower As Double
            calc.E0 = 0
            calc.V0 = 1
            calc.Xa = calc.Z0
            If calc.V1 > 0 Then
                Select Case options.AltHypo
                    Case 1
                        z = (calc.Xa - calc.E1) / Math.Sqrt(calc.V1)
                        calc.BetaTrial = 1 - SpecialFunctions2.NormalCdf(z)
                    Case 2
                        z = (calc.Xa - calc.E1) / Math.Sqrt(calc.V1)
                        calc.BetaTrial = SpecialFunctions2.NormalCdf(z)
                    Case Else
                        upper = (calc.Xa - calc.E1) / Math.Sqrt(calc.V1)
                        lower = (-calc.Xa - calc.E1) / Math.Sqrt(calc.V1)
                        upperP = SpecialFunctions2.NormalCdf(upper)
                        lowerP = SpecialFunctions2.NormalCdf(lower)
                        calc.BetaTrial = Math.Abs(lowerP - upperP)
                End Select
                calc.PowerTrial = 1 - calc.BetaTrial
            Else
                calc.BetaTrial = 1
                calc.PowerTrial = 0
            End If
        End Sub

        ''' <summary>
        ''' Display text for a parameter. Source 0 formats the number with LabelsA(smallFormat)
        ''' below 1 and LabelsA(largeFormat) otherwise. Source 1 treats value as a column number and
        ''' returns that spreadsheet variable's name, and any other source returns defaultText.
        ''' </summary>
        Public Function ResolveParamValue(ByRef value As Double, ByRef smallFormat As Integer, ByRef largeFormat As Integer, ByRef source As Integer, ByRef defaultText As String, ByRef panel As PASS_2010.PanelFrm) As Object
            Dim result As Object
            Dim column As Integer
            Select Case source
                Case 0
                    If value < 1 Then
                        result = FormattingHelpers.FormatNumeric(value, AppGlobals.LabelsA(smallFormat))
                    Else
                        result = FormattingHelpers.FormatNumeric(value, AppGlobals.LabelsA(largeFormat))
                    End If
                Case 1
                    column = CInt(value)
                    result = StatTransferBridge.GetVariableName(column, panel.Spreadsheet)
                Case Else
                    result = defaultText
            End Select
            Return result
        End Function

        ''' <summary>
        ''' Same as ResolveParamValue, but a numeric value is first read as a hazard and turned into
        ''' -ln(0.5)/value; 0.1 gives 6.93, shown with largeFormat.
        ''' </summary>
        Public Function ResolveMedianValue(ByRef value As Double, ByRef smallFormat As Integer, ByRef largeFormat As Integer, ByRef source As Integer, ByRef defaultText As String, ByRef panel As PASS_2010.PanelFrm) As Object
            Dim median As Double
            Dim result As Object
            Dim column As Integer
            Select Case source
                Case 0
                    median = -Math.Log(0.5) / value
                    If median < 1 Then
                        result = FormattingHelpers.FormatNumeric(median, AppGlobals.LabelsA(smallFormat))
                    Else
                        result = FormattingHelpers.FormatNumeric(median, AppGlobals.LabelsA(largeFormat))
                    End If
                Case 1
                    column = CInt(value)
                    result = StatTransferBridge.GetVariableName(column, panel.Spreadsheet)
                Case Else
                    result = defaultText
            End Select
            Return result
        End Function

        ''' <summary>
        ''' Numeric values are read as a hazard and shown as survival exp(-value × time), so 0.1
        ''' over time 5 gives 0.6065. Sources 1 and other behave as in ResolveParamValue.
        ''' </summary>
        Public Function ResolveExpValue(ByRef value As Double, ByRef smallFormat As Integer, ByRef largeFormat As Integer, ByRef source As Integer, ByRef defaultText As String, ByRef time As Double, ByRef panel As PASS_2010.PanelFrm) As Object
            Dim survival As Double
            Dim result As Object
            Dim column As Integer
            Select Case source
                Case 0
                    survival = Math.Exp(-value * time)
                    If survival < 1 Then
                        result = FormattingHelpers.FormatNumeric(survival, AppGlobals.LabelsA(smallFormat))
                    Else
                        result = FormattingHelpers.FormatNumeric(survival, AppGlobals.LabelsA(largeFormat))
                    End If
                Case 1
                    column = CInt(value)
                    result = StatTransferBridge.GetVariableName(column, panel.Spreadsheet)
                Case Else
                    result = defaultText
            End Select
            Return result
        End Function

        ''' <summary>
        ''' Numeric values become the cumulative mortality 1 - exp(-value × time), so 0.1 over time
        ''' 5 gives 0.3935, formatted with smallFormat.
        ''' </summary>
        Public Function ResolveCumulativeValue(ByRef value As Double, ByRef smallFormat As Integer, ByRef largeFormat As Integer, ByRef source As Integer, ByRef defaultText As String, ByRef time As Double, ByRef panel As PASS_2010.PanelFrm) As Object
            Dim mortality As Double
            Dim result As Object
            Dim column As Integer
            Select Case source
                Case 0
                    mortality = 1 - Math.Exp(-value * time)
                    If mortality < 1 Then
                        result = FormattingHelpers.FormatNumeric(mortality, AppGlobals.LabelsA(smallFormat))
                    Else
                        result = FormattingHelpers.FormatNumeric(mortality, AppGlobals.LabelsA(largeFormat))
                    End If
                Case 1
                    column = CInt(value)
                    result = StatTransferBridge.GetVariableName(column, panel.Spreadsheet)
                Case Else
                    result = defaultText
            End Select
            Return result
        End Function

        ''' <summary>
        ''' Steps occupancies through every sub-interval and derives per-interval deaths, at-risk
        ''' mass and hazards. It then weights per-interval quantities by deaths to produce the
        ''' averages DGamma, DPhi and DPhiTheta, the drift Ed and the variance V1. The end
        ''' occupancies of state 2 become PC and PE, and type 5 stops right after them.
        ''' </summary>
        Public Sub ComputeMarkovStatistics(ByRef calc As SampleSizeTypes.PASSLogRank3Type, ByRef markov As SampleSizeTypes.PassMarkovType)
            Dim deaths As Double
            Dim grp As Integer
            Dim prev As SampleSizeTypes.PassMarkovGrpType
            Dim t As Integer
            Dim phiPlus, phiTheta, denom, sumGamma, sumNeta, sumVar As Double

            ' Occupancy probabilities for each sub interval and group
            For t = 1 To markov.NumSubTimes
                For grp = 1 To markov.NumGroups
                    ' Each sub-interval's occupancy comes from the previous one through that
                    ' interval's matrix, so SubTime(0) must hold the starting occupancies.
                    prev = markov.SubTime(t - 1).Group(grp)
                    With markov.SubTime(t).Group(grp)
                        ComputeOccupancy(markov.NumStates, prev.OccProb, .T, .OccProb)
                        .P = .OccProb(2)
                        ' Active and AtRisks both use the previous states 3 and 4. Deaths is the
                        ' gain in state 2 and Censors the gain in state 1 over the interval.
                        .Active = prev.OccProb(3) + prev.OccProb(4)
                        .Deaths = .OccProb(2) - prev.OccProb(2)
                        .Censors = .OccProb(1) - prev.OccProb(1)
                        .AtRisks = prev.OccProb(3) + prev.OccProb(4)
                        If .AtRisks > 0 Then
                            .Hazard = .Deaths / .AtRisks
                        Else
                            .Hazard = 0
                        End If
                    End With
                Next grp
            Next t
            ' State 2 starts at 0, so PC + PE equals the sum of all interval deaths, which makes
            ' the divisions by PDeaths below death-weighted averages.
            calc.PC = markov.SubTime(markov.NumSubTimes).Group(1).OccProb(2)
            calc.PE = markov.SubTime(markov.NumSubTimes).Group(2).OccProb(2)
            calc.PDeaths = calc.PC + calc.PE
            If calc.Type = 5 Then Exit Sub

            sumGamma = 0
            sumNeta = 0
            sumVar = 0
            For t = 1 To markov.NumSubTimes
                With markov.SubTime(t)
                    deaths = .Group(1).Deaths + .Group(2).Deaths
                    If .Group(2).Hazard <> 0 Then
                        .Theta = .Group(1).Hazard / .Group(2).Hazard
                    Else
                        .Theta = 0
                    End If
                    If calc.PDeaths <> 0 Then
                        .Rho = (.Group(1).Deaths + .Group(2).Deaths) / calc.PDeaths
                    Else
                        .Rho = 0
                    End If
                    If .Group(2).Active <> 0 Then
                        .Phi = .Group(1).Active / .Group(2).Active
                    Else
                        .Phi = 0
                    End If
                    ' Phi is the active-mass ratio of group 1 to group 2 and Theta the ratio of
                    ' their hazards. With Phi 1 and Theta 0.5, Gamma = 0.5/1.5 - 1/2 = -0.1667,
                    ' Neta = 0.25 and the variance term is 0.5/2.25 = 0.2222.
                    phiTheta = .Phi * .Theta
                    denom = 1 + phiTheta
                    phiPlus = 1 + .Phi
                    .Gamma = phiTheta / denom - .Phi / phiPlus
                    .Neta = .Phi / (phiPlus * phiPlus)
                    sumGamma = sumGamma + deaths * .Gamma
                    sumNeta = sumNeta + deaths * .Neta
                    sumVar = sumVar + deaths * phiTheta / (denom * denom)
                End With
            Next t
            ' Zero total deaths leaves all three averages at 0.
            If calc.PDeaths > 0 Then
                calc.DPhiTheta = sumVar / calc.PDeaths
                calc.DPhi = sumNeta / calc.PDeaths
                calc.DGamma = sumGamma / calc.PDeaths
            Else
                calc.DPhiTheta = 0
                calc.DPhi = 0
                calc.DGamma = 0
            End If
            ' Ed = DGamma/sqrt(DPhi) and V1 = sumVar/sumNeta. With the constant values above in
            ' every interval, Ed = -0.1667/0.5 = -0.3333 and V1 = 0.2222/0.25 = 0.8889.
            If calc.DPhi > 0 Then
                calc.Ed = calc.DGamma / Math.Sqrt(Math.Abs(calc.DPhi))
            Else
                calc.Ed = 0
            End If
            If sumNeta > 0 Then
                calc.V1 = sumVar / sumNeta
            Else
                calc.V1 = 0
            End If
        End Sub

        ''' <summary>
        ''' Hands the previous occupancy and the interval's transition matrix to
        ''' MatrixMath.MultiplySparseVector, with mode 1 and numStates for every dimension; result
        ''' receives the new occupancy.
        ''' </summary>
        Public Sub ComputeOccupancy(ByRef numStates As Integer, ByRef prior() As Double, ByRef transition(,) As Double, ByRef result() As Double)
            Dim mode As Integer = 1
            MatrixMath.MultiplySparseVector(mode, numStates, numStates, prior, transition, numStates, result)
        End Sub

        ''' <summary>
        ''' Adds one to matchCount when flagValue equals matchValue and none of other1, other2,
        ''' other3 equals excluded. Flag 2, match 2, excluded 0 and others 1, 3, 0 does not count,
        ''' because other3 is 0.
        ''' </summary>
        Public Sub CountMatchingFlags(ByRef flagValue As Integer, ByRef matchValue As Integer, ByRef excluded As Integer, ByRef other1 As Integer, ByRef other2 As Integer, ByRef other3 As Integer, ByRef matchCount As Integer)
            If flagValue = matchValue And Not (other1 = excluded) And Not (other2 = excluded) And Not (other3 = excluded) Then
                matchCount = matchCount + 1
            End If
        End Sub

        ''' <summary>
        ''' Power against the null hazard ratio HR0: z = -(Z0·sqrt(HR0) - (HR0 -
        ''' HR)·sqrt(Prop1·Prop2·Events)) / (Prop1 + Prop2·HR0). BetaTrial is NormalCdf(z) for
        ''' AltHypo 1 and its complement for 2, and other AltHypo values leave it unchanged. With Z0
        ''' 1.645, HR0 1.2, HR 0.8, Prop1 0.5 and Events 100, 1.802 - 0.4·5 = -0.198, so z =
        ''' 0.198/1.1 ≈ 0.18. A non-positive denominator gives BetaTrial 1.
        ''' </summary>
        Public Sub ComputeAlternativePower(ByRef calc As SampleSizeTypes.PASSLogRank3Type, ByRef options As SampleSizeTypes.PASSLogRankType)
            Dim hr0, denom, prop1, prop2, z As Double
            calc.Xa = calc.Z0
            hr0 = calc.HR0
            prop1 = calc.Prop1
            prop2 = 1 - prop1
            denom = prop1 + prop2 * hr0
            If denom > 0 Then
                Select Case options.AltHypo
                    Case 1
                        z = calc.Z0 * Math.Sqrt(Math.Abs(hr0)) - (hr0 - calc.HR) * Math.Sqrt(Math.Abs(prop1 * prop2 * calc.Events))
                        z = -z / denom
                        calc.BetaTrial = SpecialFunctions2.NormalCdf(z)
                    Case 2
                        z = calc.Z0 * Math.Sqrt(Math.Abs(hr0)) - (hr0 - calc.HR) * Math.Sqrt(Math.Abs(prop1 * prop2 * calc.Events))
                        z = -z / denom
                        calc.BetaTrial = 1 - SpecialFunctions2.NormalCdf(z)
                End Select
            Else
                calc.BetaTrial = 1
            End If
            calc.PowerTrial = 1 - calc.BetaTrial
        End Sub

        ''' <summary>
        ''' When spec starts with prefix (compared after upper-casing spec, so prefix must be upper
        ''' case), the rest is split into items and non-numeric items count as 0. Returns the
        ''' population standard deviation, dividing by the item count: 1, 2, 3 gives mean 2 and
        ''' sqrt(2/3) = 0.8165. Without the prefix the result is 0.
        ''' </summary>
        Public Function ComputeSpecDeviation(ByRef prefix As String, ByRef spec As String) As Double
            Dim items() As String
            Dim k, prefixLen As Integer
            Dim mean As Double
            Dim itemCount As Integer
            Dim listText As String
            Dim deviation As Double = 0
            Dim diff As Double

            prefixLen = Len(prefix)
            If UCase(Left(spec, prefixLen)) = prefix Then
                listText = Trim(Right(spec, Len(spec) - prefixLen))
                itemCount = TextUtilities.NormalizeAndSplit(listText, items)
                mean = 0
                Dim values(itemCount) As Object
                For k = 1 To itemCount
                    If IsNumeric(items(k)) Then
                        values(k) = SpecialFunctions.ToDoubleSafe(items(k))
                    Else
                        values(k) = 0.0
                    End If
                    mean = mean + values(k)
                Next k
                mean = mean / itemCount
                deviation = 0
                For k = 1 To itemCount
                    diff = values(k) - mean
                    deviation = deviation + diff * diff
                Next k
                deviation = Math.Sqrt(deviation / itemCount)
            End If
            Return deviation
        End Function
    End Module
End Namespace
