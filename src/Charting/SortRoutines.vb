Namespace Charting
Module SortRoutines

    ''' <summary>
    ''' Works on the 1-based layout used throughout this module: values must have at least count + 1
    ''' elements or Array.Sort throws. A negative count gets the same no-op as zero.
    ''' </summary>
    Public Sub SortDoubles(ByVal count As Integer, ByRef values As Double())

        ' Only values(1) to values(count) are sorted; values(0) is never moved.
        If count > 0 Then
            Array.Sort(values, 1, count)
        End If

    End Sub

    ''' <summary>
    ''' Fills order by sorting a clone of values as keys with order as the items array, so every key
    ''' move carries its original position with it. Passing values ByVal does not stop the array's
    ''' contents being changed, which is why a clone is sorted instead.
    ''' </summary>
    Public Sub ArgSortDoubles(ByVal count As Integer, ByVal values As Double(), ByRef order As Integer())

        Dim i As Integer
        ' ReDim gives order fresh zeroed elements 0 to count and replaces whatever array the
        ' caller passed in.
        ReDim order(count)
        Dim sortedCopy() As Double = New Double(0) {}

        ' A copy is sorted so the caller's values keeps its order.
        sortedCopy = CType(values.Clone(), Double())

        ' order(1..count) lists the positions of values in ascending order of value: values(1..3) = 3, 1, 2 gives
        ' order(1..3) = 2, 3, 1. Ties may come out in any order, values(0) is ignored and order(0) stays 0.
        For i = 1 To count
            order(i) = i
        Next i

        ' Keys and items are sorted together over indices 1 to count only, so sortedCopy and order
        ' must both reach index count.
        Array.Sort(sortedCopy, order, 1, count)
        ' The sorted keys are discarded; only the positions in order are returned.
        Array.Clear(sortedCopy, 0, sortedCopy.Length)

    End Sub

    ''' <summary>
    ''' Same scheme as ArgSortDoubles for Single keys: order(1..count) receives the original
    ''' positions by ascending value, order(0) stays 0, and values keeps its order.
    ''' </summary>
    Public Sub ArgSortSingles(ByVal count As Integer, ByRef values As Single(), ByRef order As Integer())

        Dim i As Integer
        ReDim order(count)
        Dim sortedCopy() As Single = New Single(0) {}

        sortedCopy = CType(values.Clone(), Single())

        For i = 1 To count
            order(i) = i
        Next i

        Array.Sort(sortedCopy, order, 1, count)
        Array.Clear(sortedCopy, 0, sortedCopy.Length)

    End Sub

    ''' <summary>
    ''' Ascending index sort like ArgSortDoubles, with an optional reversal. descending is compared
    ''' with exactly 1, so any other value, such as 2 or -1, keeps ascending order.
    ''' </summary>
    Public Sub ArgSortInts(ByRef descending As Integer, ByVal count As Integer, ByRef values As Integer(), ByRef order As Integer())

        Dim j As Integer
        ReDim order(count)
        Dim sortedCopy() As Integer = New Integer(0) {}

        sortedCopy = CType(values.Clone(), Integer())

        For j = 1 To count
            order(j) = j
        Next j

        ' After this, order(1..count) holds positions by ascending value. For example,
        ' values(1..3) = 30, 10, 20 gives 2, 3, 1.
        Array.Sort(sortedCopy, order, 1, count)

        ' descending = 1 reverses the index list into descending order.
        If descending = 1 Then
            Dim reversed() As Integer
            ReDim reversed(count)

            For j = 1 To count
                ' Each entry is read from the far end: for count = 3 and order = 2, 3, 1, j = 1
                ' reads order(3) = 1, so the descending result is 1, 3, 2.
                reversed(j) = order(count - j + 1)
            Next j

            ' order gets a clone of reversed before reversed is zeroed, so the cleared array never
            ' reaches the caller.
            order = CType(reversed.Clone(), Integer())
            Array.Clear(reversed, 0, reversed.Length)

        End If

        Array.Clear(sortedCopy, 0, sortedCopy.Length)

    End Sub

    Public Sub SortStringCharacters(ByRef text As String)

        Dim length As Integer
        Dim order() As Integer
        Dim codes() As Integer
        Dim j As Integer
        ' An empty text gives length 0, so both loops are skipped and text is left as it was.
        length = Len(text)
        ReDim order(length)
        ReDim codes(length)

        For j = 1 To length
            ' Characters are sorted by their Unicode code and written back into text in place.
            codes(j) = AscW(Mid(text, j, 1))
        Next j

        ' Passing 0 for descending gives ascending order. For "cab" the codes are 99, 97, 98 and
        ' order becomes 2, 3, 1.
        ArgSortInts(0, length, codes, order)

        For j = 1 To length
            ' The Mid statement overwrites one character at a time, so the length of text never
            ' changes; with the order above, "cab" becomes "abc".
            Mid(text, j, 1) = ChrW(codes(order(j)))
        Next j

        Array.Clear(order, 0, order.Length)
        Array.Clear(codes, 0, codes.Length)

    End Sub

    Public Sub SortStringsOrdinal(ByRef count As Integer, ByRef values As String())

        ' Only values(1..count) are reordered and values(0) stays where it is. count is passed
        ' ByRef but is not changed here.
        Array.Sort(values, 1, count, New PASS_2010.OrdinalComparer())

    End Sub

    ''' <summary>
    ''' Splits the entries into blanks, numbers and text, then writes order as all blank positions
    ''' first, then numeric entries by value, then text entries. Example: values(1..4) = "b", "10",
    ''' "", "9" gives order 3, 4, 2, 1, so "9" ranks before "10".
    ''' </summary>
    Public Sub ArgSortMixedStrings(ByRef textCompare As Integer, ByRef count As Integer, ByRef values As String(), ByRef order As Integer())

        Dim numberCount As Integer
        ReDim order(count)

        Dim textPositions() As Integer
        Dim numberPositions() As Integer
        Dim blankPositions() As Integer
        Dim blankCount As Integer

        ReDim textPositions(count)
        ReDim numberPositions(count)
        ReDim blankPositions(count)

        Dim texts() As String
        Dim numbers() As Double

        ReDim texts(count)
        ReDim numbers(count)

        Dim i As Integer
        Dim textCount As Integer
        Dim filled As Integer
        Dim j As Integer

        For i = 1 To count

            If values(i) IsNot Nothing Then

                ' A string that IsNumeric accepts is converted with CDbl and ranked by its numeric
                ' value, not by its characters.
                If IsNumeric(values(i)) Then
                    numberCount += 1
                    numbers(numberCount) = CDbl(values(i))
                    numberPositions(numberCount) = i
                ElseIf values(i) = "" Then
                    blankCount += 1
                    blankPositions(blankCount) = i
                Else
                    textCount += 1
                    texts(textCount) = values(i)
                    textPositions(textCount) = i
                End If

            Else
                blankCount += 1
                blankPositions(blankCount) = i
            End If

        Next i

        filled = 0

        ' Blanks are copied in scan order without sorting, so they keep their original relative
        ' order.
        For j = 1 To blankCount
            filled += 1
            order(filled) = blankPositions(j)
        Next j

        If numberCount > 0 Then

            ' Sorting only indices 1 to numberCount keeps the unused zero slots of numbers out of
            ' the ranking.
            Array.Sort(numbers, numberPositions, 1, numberCount)

            For j = 1 To numberCount
                filled += 1
                order(filled) = numberPositions(j)
            Next j

        End If

        If textCount > 0 Then

            ' textCompare = 0 sorts text with PASS_2010.OrdinalComparer; any other value uses the default
            ' comparer, which is culture-aware for strings.
            If textCompare = 0 Then
                Array.Sort(texts, textPositions, 1, textCount, New PASS_2010.OrdinalComparer())
            Else
                Array.Sort(texts, textPositions, 1, textCount)
            End If

            For j = 1 To textCount
                filled += 1
                order(filled) = textPositions(j)
            Next j

        End If

        ' The work arrays are zeroed before returning; only order carries the result.
        Array.Clear(textPositions, 0, textPositions.Length)
        Array.Clear(numberPositions, 0, numberPositions.Length)
        Array.Clear(blankPositions, 0, blankPositions.Length)
        Array.Clear(texts, 0, texts.Length)
        Array.Clear(numbers, 0, numbers.Length)

    End Sub

    ''' <summary>
    ''' Sorts values(1..count) in place. It takes a clone, ranks it with ArgSortVariants and copies
    ''' the entries back in ranked order: blanks first, then numbers and dates by value, then text.
    ''' </summary>
    Public Sub ReorderObjects(ByVal valueKind As SpreadDefaults.ValueKind, ByRef count As Integer, ByRef values() As Object)

        Dim i As Integer
        Dim order() As Integer = New Integer(count) {}

        Dim sortedCopy() As Object = New Object(0) {}

        sortedCopy = CType(values.Clone(), Object())

        ' The first argument 0 selects the PASS_2010.OrdinalComparer branch for text entries.
        ArgSortVariants(0, count, sortedCopy, order)

        For i = 1 To count
            ' Entries are read from sortedCopy, not values, because values(i) is overwritten here
            ' while later iterations may still need the earlier slots.
            values(i) = sortedCopy(order(i))
        Next i

        Array.Clear(order, 0, order.Length)
        Array.Clear(sortedCopy, 0, sortedCopy.Length)

    End Sub

    Public Sub ArgSortObjectsWrapper(ByRef valueKind As SpreadDefaults.ValueKind, ByRef count As Integer, ByRef values() As Object, ByRef order() As Integer)

        ' textCompare is fixed at 0, so text ranks through the PASS_2010.OrdinalComparer branch.
        ArgSortVariants(0, count, values, order)

    End Sub

    ''' <summary>
    ''' Groups the entries by VarType. Numeric types and numeric strings rank as numbers, and dates
    ''' rank by their OLE Automation value. Non-numeric, non-empty strings rank as text. Nothing,
    ''' empty strings and all other types count as blank. order then lists blanks, numbers
    ''' ascending, then text.
    ''' </summary>
    Public Sub ArgSortVariants(ByRef textCompare As Integer, ByRef count As Integer, ByRef values() As Object, ByRef order() As Integer)

        Dim numberCount, textCount As Integer
        Dim textPositions() As Integer
        Dim numberPositions() As Integer
        Dim blankPositions() As Integer
        ReDim order(count)
        ReDim textPositions(count)
        ReDim numberPositions(count)
        ReDim blankPositions(count)

        Dim texts() As String
        Dim numbers() As Double

        ReDim texts(count)
        ReDim numbers(count)

        Dim i As Integer
        Dim filled As Integer
        Dim blankCount As Integer
        Dim j As Integer

        For i = 1 To count

            If values(i) IsNot Nothing Then

                Select Case VarType(values(i))
                    Case VariantType.Currency, VariantType.Double, VariantType.Integer, VariantType.Short, VariantType.Single
                        numberCount += 1
                        numbers(numberCount) = CDbl(values(i))
                        numberPositions(numberCount) = i
                    Case VariantType.String
                        If IsNumeric(values(i)) Then
                            numberCount += 1
                            numbers(numberCount) = CDbl(values(i))
                            numberPositions(numberCount) = i
                        Else

                            If values(i) <> "" Then
                                textCount += 1
                                texts(textCount) = CStr(values(i))
                                textPositions(textCount) = i
                            Else
                                blankCount += 1
                                blankPositions(blankCount) = i
                            End If

                        End If

                    ' ToOADate puts dates on the same Double scale as plain numbers, so a Double
                    ' of 1.5 ranks before a date whose ToOADate value is 2.
                    Case VariantType.Date
                        numberCount += 1
                        numbers(numberCount) = CDate(values(i)).ToOADate()
                        numberPositions(numberCount) = i
                    ' Any type not listed above, such as Boolean, Long, Decimal or Byte, falls
                    ' into the blank group.
                    Case Else
                        blankCount += 1
                        blankPositions(blankCount) = i
                End Select

            Else
                blankCount += 1
                blankPositions(blankCount) = i
            End If

        Next i

        filled = 0

        For j = 1 To blankCount
            filled += 1
            order(filled) = blankPositions(j)
        Next j

        If numberCount > 0 Then

            Array.Sort(numbers, numberPositions, 1, numberCount)

            For j = 1 To numberCount
                filled += 1
                order(filled) = numberPositions(j)
            Next j

        End If

        If textCount > 0 Then

            ' Same choice as in ArgSortMixedStrings: 0 selects PASS_2010.OrdinalComparer, and any
            ' other value uses the default comparer.
            If textCompare = 0 Then
                Array.Sort(texts, textPositions, 1, textCount, New PASS_2010.OrdinalComparer())
            Else
                Array.Sort(texts, textPositions, 1, textCount)
            End If

            For j = 1 To textCount
                filled += 1
                order(filled) = textPositions(j)
            Next j

        End If

        Array.Clear(textPositions, 0, textPositions.Length)
        Array.Clear(numberPositions, 0, numberPositions.Length)
        Array.Clear(blankPositions, 0, blankPositions.Length)
        Array.Clear(texts, 0, texts.Length)
        Array.Clear(numbers, 0, numbers.Length)

    End Sub

    ''' <summary>
    ''' Ranks positions 1..count by primary ascending and breaks ties by secondary ascending. It
    ''' first runs ArgSortDoubles on primary, then re-sorts each block of equal primary values by
    ''' its secondary keys.
    ''' </summary>
    Public Sub SortDoublePairs(ByRef count As Integer, ByRef primary As Double(), ByRef secondary As Double(), ByRef order As Integer())

        ' For count below 1 the caller's order is left as it was.
        If count < 1 Then
            Return
        End If

        ReDim order(count)

        Dim runOrder() As Integer
        Dim reordered() As Integer
        Dim runLength As Integer
        Dim runKeys() As Double
        Dim i As Integer
        Dim runValue As Double
        Dim runStart As Integer
        Dim runEnd As Integer
        Dim j As Integer

        ReDim runKeys(count)
        ReDim runOrder(1)

        ' A single element needs no sorting, so order(1) is set directly.
        If count = 1 Then
            order(1) = 1
            Return
        End If

        ArgSortDoubles(count, primary, order)

        ' Walks the primary order, keeping the current run of equal primary values at positions runStart to runEnd
        ' and their secondary values in runKeys(1..runLength), then reorders each finished run by secondary. Example: primary = (2, 1,
        ' 2) and secondary = (5, 0, 3) give order = (2, 3, 1).
        For i = 1 To count

            If i = 1 Then
                runValue = primary(order(i))
                runStart = 1
                runEnd = 1
                runKeys(1) = secondary(order(i))
            ElseIf primary(order(i)) = runValue Then
                runEnd = i
                runKeys(runEnd - runStart + 1) = secondary(order(i))
            Else
                runLength = runEnd - runStart + 1

                If runLength > 1 Then
                    ' runKeys(1..runLength) holds the run's secondary values in their current slot
                    ' order. runOrder(j) is therefore a 1-based offset within the run, and
                    ' runStart + runOrder(j) - 1 maps it back to a slot in order.
                    ArgSortDoubles(runLength, runKeys, runOrder)
                    ReDim reordered(runLength)

                    For j = 1 To runLength
                        ' In the example, primary order may be 2, 1, 3. The run for primary 2
                        ' occupies slots 2..3 with runKeys = 5, 3, so runOrder = 2, 1 gives
                        ' reordered = 3, 1.
                        reordered(j) = order(runStart + runOrder(j) - 1)
                    Next j

                    For j = runStart To runEnd
                        order(j) = reordered(j - runStart + 1)
                    Next j
                End If

                ' The current position starts a new run, and its secondary value goes to
                ' runKeys(1).
                runStart = i
                runEnd = i
                runValue = primary(order(i))
                runKeys(1) = secondary(order(i))
            End If

            ' The Else branch only closes a run when a different primary value follows it, so the
            ' final run is closed here. If the Else branch just ran at i = count, the new run has
            ' length 1 and nothing moves.
            If i = count Then
                runLength = runEnd - runStart + 1

                If runLength > 1 Then
                    ArgSortDoubles(runLength, runKeys, runOrder)
                    ReDim reordered(runLength)

                    For j = 1 To runLength
                        reordered(j) = order(runStart + runOrder(j) - 1)
                    Next j

                    For j = runStart To runEnd
                        order(j) = reordered(j - runStart + 1)
                    Next j
                End If
            End If
        Next i

    End Sub

    ''' <summary>
    ''' values must be a one-dimensional array that supports Clone. Its elements must be comparable
    ''' by the default comparer, or Array.Sort throws InvalidOperationException.
    ''' </summary>
    Public Sub ArgSortLateBound(ByVal lastIndex As Long, ByRef values As Object, ByRef order() As Long)

        Dim sortedCopy As Object
        Dim j As Long

        ReDim order(lastIndex)
        sortedCopy = values.Clone()

        For j = 0 To lastIndex
            order(j) = j
        Next j

        ' Zero-based: lastIndex is the last index, so lastIndex + 1 elements are sorted and order ends as the original
        ' positions in sorted order.
        Array.Sort(CType(sortedCopy, Array), order, 0, CInt(lastIndex + 1))

    End Sub

    ''' <summary>
    ''' Builds one PASS_2010.MultiArray per row of the two-dimensional matrix, then sorts those
    ''' objects with order as the items array. order(0..lastRow) ends as original row indices in the
    ''' order their MultiArray objects compare.
    ''' </summary>
    Public Sub SortLateBoundMultiArray(ByVal lastRow As Long, ByVal lastColumn As Long, ByRef matrix As Object, ByRef order() As Long)

        Dim row() As Object
        Dim rows() As PASS_2010.MultiArray
        Dim copy As Object
        Dim i As Long
        Dim j As Long

        ReDim order(lastRow)
        ReDim row(lastColumn)
        ReDim rows(lastRow)
        copy = matrix.Clone()

        For i = 0 To lastRow
            order(i) = i
        Next i

        For i = 0 To lastRow

            For j = 0 To lastColumn
                ' matrix is read late-bound with two indices, so it must be a two-dimensional
                ' array covering 0..lastRow by 0..lastColumn.
                row(j) = matrix(i, j)
            Next j

            ' Each row becomes one MultiArray, so whole rows are sorted together and order records the
            ' resulting row order.
            rows(i) = New PASS_2010.MultiArray(row, lastColumn)
        Next i

        Array.Sort(rows, order)

    End Sub

    ''' <summary>
    ''' Sorts the rows of matrix in place. Rows are ranked as in SortLateBoundMultiArray, then each
    ''' result row i is copied from row order(i) of the clone.
    ''' </summary>
    Public Sub SortLateBoundMatrix(ByVal lastRow As Long, ByVal lastColumn As Long, ByRef matrix As Object)

        Dim order() As Long
        Dim row() As Object
        Dim rows() As PASS_2010.MultiArray
        Dim original As Object
        Dim i As Long
        Dim j As Long

        ReDim order(lastRow)
        ReDim row(lastColumn)
        ReDim rows(lastRow)
        ' original keeps the original rows to read from, because matrix is overwritten row by row below.
        original = matrix.Clone()

        For i = 0 To lastRow
            order(i) = i
        Next i

        For i = 0 To lastRow

            For j = 0 To lastColumn
                row(j) = matrix(i, j)
            Next j

            rows(i) = New PASS_2010.MultiArray(row, lastColumn)
        Next i

        Array.Sort(rows, order)

        ' Row i of the result is the original row order(i).
        For i = 0 To lastRow

            For j = 0 To lastColumn
                ' For lastRow = 1 and order = 1, 0, result row 0 receives original row 1 and
                ' result row 1 receives original row 0.
                matrix(i, j) = original(order(i), j)
            Next j
        Next i

    End Sub

    Public Sub SortLateBoundArray(ByVal lastIndex As Long, ByRef values As Object)

        ' Sorts elements 0 to lastIndex in place with the default comparer. CInt throws
        ' OverflowException if lastIndex + 1 exceeds the Integer range.
        Array.Sort(CType(values, Array), 0, CInt(lastIndex + 1))

    End Sub

    ''' <summary>
    ''' Index sort over the slice first..last of values. For example, first = 2 and last = 4 with
    ''' values(2..4) = 7, 5, 6 gives order(2..4) = 3, 4, 2.
    ''' </summary>
    Public Sub ArgSortDoubleRange(ByVal first As Integer, ByVal last As Integer, ByRef values As Double(), ByRef order As Integer())

        Dim j As Integer
        Dim sortedCopy() As Double

        ReDim order(last)
        ' Array.Sort below reorders the array returned by AppHelpers.DeepClone, together with
        ' order, and not values itself.
        sortedCopy = AppHelpers.DeepClone(values)

        ' Only order(first) to order(last) are filled and sorted; entries below first stay 0.
        For j = first To last
            order(j) = j
        Next j

        Array.Sort(sortedCopy, order, first, last - first + 1)

    End Sub

    ''' <summary>
    ''' Non-recursive quicksort over positions. order(1..count) ends as positions by ascending
    ''' values, using median-of-three partitioning, with pending ranges kept on an explicit stack.
    ''' </summary>
    Public Sub QuickSortIndices(ByRef count As Integer, ByRef values As Double(), ByRef order As Integer())

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim m As Integer
        Dim n As Integer
        Dim lowStack() As Integer
        Dim highStack() As Integer
        Dim stackTop As Integer
        Dim r As Integer
        Dim s As Integer

        ' Stack of pending subranges, with lower bounds in lowStack and upper bounds in highStack.
        ReDim lowStack(1600)
        ReDim highStack(1600)
        ReDim order(count)

        For j = 1 To count
            order(j) = j
        Next j

        j = 1
        stackTop = 1
        i = j
        l = count

20:     If i >= l Then GoTo 130

30:     m = i
        ' CInt rounds halves to even, so i = 1, l = 4 gives k = 2 and i = 1, l = 6 gives k = 4.
        k = CInt((l + i) / 2)
        ' s holds the position of the pivot element, and comparisons use values(s), so the pivot
        ' value stays fixed even if its slot moves.
        s = order(k)

        ' Median of three: afterwards values(order(i)) <= pivot <= values(order(l)), which stops the inward scans
        ' before they leave the range.
        If values(order(i)) > values(s) Then
            order(k) = order(i)
            order(i) = s
            s = order(k)
        End If

        n = l

        If values(order(l)) < values(s) Then
            order(k) = order(l)
            order(l) = s
            s = order(k)

            If values(order(i)) > values(s) Then
                order(k) = order(i)
                order(i) = s
                s = order(k)
            End If

        End If

60:     Do
            ' n moves down past elements greater than the pivot. r then keeps the element at n for
            ' the swap below.
            n -= 1
        Loop While values(order(n)) > values(s)

        r = order(n)

        Do
            m += 1
        Loop While values(order(m)) < values(s)

        ' While the scans have not crossed, the two misplaced slots are swapped and scanning
        ' resumes at label 60. Once they cross, slots i..n hold values not above the pivot and
        ' slots m..l values not below it.
        If m < n Then
            order(n) = order(m)
            order(m) = r
            GoTo 60
        End If

        ' The larger part is pushed and the smaller one is sorted next, which keeps the stack
        ' depth logarithmic in count.
        If n - i > l - m Then

            lowStack(stackTop) = i
            highStack(stackTop) = n
            i = m
            stackTop += 1
            GoTo 150

        End If

        lowStack(stackTop) = m
        highStack(stackTop) = l
        l = n
        stackTop += 1
        GoTo 150

130:    stackTop -= 1

        ' An empty stack means every pushed range has been handled, so order is complete.
        If stackTop = 0 Then
            Return
        End If

        ' Pops the next pending range into i and l.
        i = lowStack(stackTop)
        l = highStack(stackTop)

150:    If l - i >= j Then GoTo 30

        ' j stays 1 throughout, so the test above sends every range of two or more elements back
        ' to partitioning at label 30.
        If i = j Then GoTo 20

        i -= 1

        Do
            i += 1

            If i = l Then GoTo 130

            s = order(i + 1)

            If values(order(i)) > values(s) Then
                m = i

                Do
                    order(m + 1) = order(m)
                    m -= 1
                Loop While values(s) < values(order(m))

                order(m + 1) = s
            End If
        Loop

    End Sub

    ''' <summary>
    ''' Fills permutation(1..count) with a permutation of 1 to count chosen by kind. Kind 1 gives a
    ''' permutation without fixed points when count is at least 2, kind 2 a cyclic shift by a random
    ''' offset, and any other value a plain random permutation.
    ''' </summary>
    Public Sub BuildTestPermutation(ByRef kind As Integer, ByRef count As Integer, ByRef permutation As Integer())

        Dim i As Integer

        ReDim permutation(count)

        Select Case kind
            Case 1
                Dim keys() As Double
                ReDim keys(count)

                ' Two independent random orders are built: permutation is the permutation itself, and searchOrder is a
                ' random order in which to search for swap partners.
                For i = 1 To count
                    keys(i) = MersenneRandom.NextDouble()
                Next i

                ' ArgSortDoubles reuses permutation as its order array and redimensions it to
                ' elements 0 to count, with element 0 left at 0.
                ArgSortDoubles(count, keys, permutation)

                Dim searchOrder() As Integer
                ReDim searchOrder(count)

                For i = 1 To count
                    keys(i) = MersenneRandom.NextDouble()
                Next i

                ArgSortDoubles(count, keys, searchOrder)

                For i = 1 To count

                    ' A value still at its own position is a fixed point. Swapping it with another
                    ' fixed point clears both, so the result has no fixed points whenever count is at
                    ' least 2.
                    If i = permutation(i) Then
                        Dim swapped As Integer = 0
                        Dim l As Integer

                        For l = 1 To count
                            Dim partner As Integer = searchOrder(l)

                            If partner <> i AndAlso partner = permutation(partner) Then
                                SpecialFunctions.SwapIntValues(permutation(i), permutation(partner))
                                ' Setting i to 0 makes Next restart the scan at 1, so positions
                                ' already passed are checked again after the swap.
                                i = 0
                                swapped = 1

                                Exit For

                            End If

                        Next l

                        If swapped = 0 Then

                            ' With no second fixed point left, swapping with any other position
                            ' still clears both, because permutation(partner) cannot equal i while permutation(i) already
                            ' holds i.
                            For l = 1 To count
                                Dim partner As Integer = searchOrder(l)

                                If partner <> i Then
                                    SpecialFunctions.SwapIntValues(permutation(i), permutation(partner))
                                    Exit For
                                End If
                            Next l
                        End If
                    End If
                Next i
            Case 2
                Dim offset As Integer

                ' offset falls in 1 to count-1, so every element moves by the same offset; for count = 4 and offset
                ' = 1 the result is 2, 3, 4, 1.
                offset = CInt(Int(MersenneRandom.NextDouble() * (count - 1)) + 1)

                For i = 1 To count

                    Dim target As Integer = i + offset

                    ' Wraps targets past count back to the start: for count = 4 and offset = 3, i
                    ' = 2 gives 5, which becomes 1.
                    If target > count Then
                        target = target - count
                    End If

                    permutation(i) = target
                Next i
            Case Else
                ' Sorting uniform random keys gives a random permutation of 1 to count.
                Dim keys() As Double
                ReDim keys(count)

                For i = 1 To count
                    keys(i) = MersenneRandom.NextDouble()
                Next i

                ArgSortDoubles(count, keys, permutation)
        End Select

    End Sub

End Module
End Namespace
