' Parses user-typed column specifications for a spreadsheet form. An entry is a single column or a
' range, given as numbers or as column names that are looked up in the form's sheet data.
' ParsePanelRange reads one entry: it first cuts out up to two marked text segments, then reads a
' numeric code from that text into IntReturn. CollectColumnIndexes expands a list of entries into
' an array of column indexes starting at index 1, raising errors for unknown names or out-of-range
' values. GetFirstColumnIndex runs CollectColumnIndexes and keeps only the first index. Separators
' and messages come from StringTable5 resource ids.
Namespace Charting
Module CellRangeParser

    '   *******************************************************************************************************
    '   * METHOD:  ParsePanelRange
    '   *
    '   * PURPOSE:  Evaluates a string containing column numbers or column names into the
    '   *           corresponding start and end column values, and sets a result string and code.
    '   *
    '   * INPUT:    The string to evaluate.
    '   *           A pass/fail
    '   *
    '   * RETURNS:   Text and numeric information extracted from input string.
    '   *
    '   *******************************************************************************************************
    Public Sub ParsePanelRange(ByRef RowColNumericString As String,
                               ByRef intIntColumn As Integer,
                               ByRef intIntRow As Integer,
                               ByRef StringReturn As String,
                               ByRef IntReturn As Integer,
                               ByRef PassFail As Integer,
                               ByRef NoTextReturn As Integer,
                               Frm As PASS_2010.PanelFrm)

        Dim StringChopArray() As String
        Dim intCommaPosFF As Integer
        Dim intCommaPosLast As Integer
        Dim TempString As String
        Dim ErrNum As Integer
        Dim TempStringCommaPosFF As String
        Dim TempStringCommaPosLast As String
        Dim PassFailString As String

        ' PassFail values -1 and 0 each pick their own resource text, and any other value picks a
        ' third. That text is the default StringReturn and is restored when the later split yields
        ' no pieces.
        Select Case PassFail
            Case -1
                PassFailString = StringTable5.GetResourceId(328525)
            Case 0
                PassFailString = StringTable5.GetResourceId(328550)
            Case Else
                PassFailString = StringTable5.GetResourceId(328581)
        End Select

        StringReturn = PassFailString
        TempStringCommaPosFF = ""
        TempStringCommaPosLast = ""
        intIntColumn = 0

        intIntColumn = 0

        ' Remove any spaces around numeric entry
        Dim TempRowColNumericString As String = Trim(RowColNumericString)
        Dim StringLen As Integer = Len(TempRowColNumericString)

        ' An empty or blank input exits here with intIntColumn at 0 and StringReturn set to the
        ' pass/fail text. intIntRow and IntReturn keep whatever the caller passed in.
        If StringLen < 1 Then Exit Sub

        ReDim StringChopArray(1)

        ' The text from the first 55889 marker to the first 55617 marker is cut from the input and
        ' kept with both markers removed. The cut happens only when the first marker is past the
        ' first character and comes before the second. Example: markers at positions 4 and 9 in a
        ' 12-character string give Mid$ of characters 4 to 9, and the input becomes characters 1
        ' to 3 plus the last 3.
        intCommaPosFF = InStr(TempRowColNumericString, StringTable5.GetResourceId(55889))
        If intCommaPosFF > 1 Then
            intCommaPosLast = InStr(TempRowColNumericString, StringTable5.GetResourceId(55617))

            If intCommaPosLast > 0 Then
                If intCommaPosFF < intCommaPosLast Then

                    TempStringCommaPosFF = Mid$(TempRowColNumericString, intCommaPosFF, intCommaPosLast - intCommaPosFF + 1)

                    Dim TextToRemove As String = StringTable5.GetResourceId(55889)
                    FormattingHelpers.RemoveFirst(TempStringCommaPosFF, TextToRemove)

                    TextToRemove = StringTable5.GetResourceId(55617)
                    FormattingHelpers.RemoveFirst(TempStringCommaPosFF, TextToRemove)

                    ' Return the rest of the string
                    TempString = Left$(TempRowColNumericString, intCommaPosFF - 1)
                    StringLen = Len(TempRowColNumericString)   ' reset length
                    If StringLen > intCommaPosLast Then TempString = TempString & Right$(TempRowColNumericString, StringLen - intCommaPosLast)
                    TempRowColNumericString = TempString

                End If
            End If
        End If

        ' The same cut is repeated on what is left, so a second marked segment goes to
        ' TempStringCommaPosLast. When the first pass cut nothing, this pass cuts nothing either,
        ' because the input is unchanged.
        intCommaPosFF = InStr(TempRowColNumericString, StringTable5.GetResourceId(55889))
        If intCommaPosFF > 1 Then
            intCommaPosLast = InStr(TempRowColNumericString, StringTable5.GetResourceId(55617))
            If intCommaPosLast > 0 Then
                If intCommaPosFF < intCommaPosLast Then

                    TempStringCommaPosLast = Mid$(TempRowColNumericString, intCommaPosFF, intCommaPosLast - intCommaPosFF + 1)

                    Dim TextToRemove As String = StringTable5.GetResourceId(55889)
                    FormattingHelpers.RemoveFirst(TempStringCommaPosLast, TextToRemove)

                    TextToRemove = StringTable5.GetResourceId(55617)
                    FormattingHelpers.RemoveFirst(TempStringCommaPosLast, TextToRemove)

                    ' Return the rest of the string
                    TempString = Left$(TempRowColNumericString, intCommaPosFF - 1)
                    StringLen = Len(TempRowColNumericString)   ' reset length
                    If StringLen > intCommaPosLast Then TempString = TempString & Right$(TempRowColNumericString, StringLen - intCommaPosLast)
                    TempRowColNumericString = TempString

                End If
            End If
        End If


        ' The remaining text is split on any character of resource 305339. The return value is the
        ' number of pieces, and the code reads the pieces from index 1.
        ErrNum = TextUtilities.SplitByAnyChar(TempRowColNumericString, StringTable5.GetResourceId(305339), StringChopArray)


        Select Case ErrNum

            Case 1  ' A single column
                If IsNumeric(StringChopArray(1)) Then
                    intIntColumn = CInt(SpecialFunctions.NormalizeNumericString(StringChopArray(1)))
                Else
                    ' A non-numeric piece is treated as a column name. The index is seeded with
                    ' LastIndex and passed to FindIndexOf with the uppercased name, then
                    ' incremented by one. Here, unlike CollectColumnIndexes, no negative result is
                    ' rejected.
                    intIntColumn = Frm.Spreadsheet._sheetData.LastIndex
                    TextUtilities.FindIndexOf(Frm.Spreadsheet._sheetData.UpperColumnNames, intIntColumn, UCase(StringChopArray(1)))
                    intIntColumn += 1
                End If

                ' For a single column both outputs hold the same value, e.g. a piece of 7 gives
                ' intIntColumn = intIntRow = 7.
                intIntRow = intIntColumn
                GoTo Get_ColNumerValue_Out

            Case 2  ' A range of columns
                If IsNumeric(StringChopArray(1)) Then
                    intIntColumn = CInt(SpecialFunctions.NormalizeNumericString(StringChopArray(1)))
                Else
                    intIntColumn = Frm.Spreadsheet._sheetData.LastIndex
                    TextUtilities.FindIndexOf(Frm.Spreadsheet._sheetData.UpperColumnNames, intIntColumn, UCase(StringChopArray(1)))
                    intIntColumn += 1
                End If

                ' The two ends are stored in the order given; this method does not swap a reversed
                ' range.
                If IsNumeric(StringChopArray(2)) Then
                    intIntRow = CInt(SpecialFunctions.NormalizeNumericString(StringChopArray(2)))
                Else
                    intIntRow = Frm.Spreadsheet._sheetData.LastIndex
                    TextUtilities.FindIndexOf(Frm.Spreadsheet._sheetData.UpperColumnNames, intIntRow, UCase(StringChopArray(2)))
                    intIntRow += 1
                End If

                GoTo Get_ColNumerValue_Out

            ' Any other piece count, zero or more than two, sets both outputs to 0 and falls
            ' through to the label.
            Case Else ' Just default to Zero
                intIntColumn = 0
                intIntRow = 0

        End Select

' Both Case branches jump here, so the text handling below runs for every non-empty input.
Get_ColNumerValue_Out:
        '''set returns
        TempStringCommaPosFF = Trim(TempStringCommaPosFF)
        TempStringCommaPosLast = Trim(TempStringCommaPosLast)
        StringReturn = Trim(StringReturn)


        ' Text from the first marked segment wins over text from the second. With neither,
        ' StringReturn stays the trimmed pass/fail text.
        If Len(TempStringCommaPosFF) > 0 Then
            StringReturn = TempStringCommaPosFF
        ElseIf Len(TempStringCommaPosLast) > 0 Then
            StringReturn = TempStringCommaPosLast
        End If


        ' When the chosen text holds the 268574 separator, it is split on it. The first piece
        ' becomes StringReturn, and the first character of the uppercased second piece selects the
        ' IntReturn code. Without the separator, or with a blank second piece, IntReturn takes the
        ' caller's NoTextReturn.
        If InStr(StringReturn, StringTable5.GetResourceId(268574)) > 0 Then
            Dim intChopResult As Integer = TextUtilities.SplitByAnyChar(StringReturn, StringTable5.GetResourceId(268574), StringChopArray)
            Select Case intChopResult
                Case 0

                    ' A split giving no pieces falls back to the pass/fail text.
                    StringReturn = PassFailString
                    IntReturn = NoTextReturn
                    Exit Sub

                Case 1

                    ' With one piece the text is kept but no code is read.
                    StringReturn = Trim(StringChopArray(1))
                    IntReturn = NoTextReturn
                    Exit Sub

                Case Else
                    StringReturn = Trim(StringChopArray(1))
                    StringChopArray(2) = UCase(Trim(StringChopArray(2)))

                    If Len(StringChopArray(2)) = 0 Then
                        IntReturn = NoTextReturn
                        Exit Sub
                    End If

                    ' Only the first character is matched, so any two words starting with the same
                    ' letter give the same code.
                    StringChopArray(2) = Left(StringChopArray(2), 1)

                    Select Case StringChopArray(2)
                        Case StringTable5.GetResourceId(2759),
                             StringTable5.GetResourceId(1949),
                             StringTable5.GetResourceId(328610),
                             StringTable5.GetResourceId(2702)

                            ' Four different letters map to 0, and any unmatched letter also ends
                            ' with 0 in Case Else.
                            IntReturn = 0

                        Case StringTable5.GetResourceId(310750)
                            IntReturn = 1

                        Case StringTable5.GetResourceId(136187)
                            IntReturn = 2

                        Case StringTable5.GetResourceId(320817)
                            IntReturn = 3

                        Case StringTable5.GetResourceId(310753)
                            IntReturn = 4

                        Case StringTable5.GetResourceId(328613)
                            IntReturn = 5

                        Case Else
                            IntReturn = 0
                            Exit Sub
                    End Select

            End Select
        Else
            IntReturn = NoTextReturn
        End If

    End Sub ' end ParsePanelRange

    '   *******************************************************************************************************
    '   * METHOD:  CollectColumnIndexes
    '   *
    '   * PURPOSE:  Extracts the column indexes named in a delimited string.  Each entry may be a single
    '   *           column or a range of columns, given by number or by column name.  Each column
    '   *           found is added to the aryTestCaseRows array.
    '   *
    '   * INPUT:    CommaString:  A delimited string with 0 or more columns or column ranges.
    '   *
    '   * RETURNS:  The number of columns found and the array of column indexes.
    '   *
    '   *******************************************************************************************************
    Public Sub CollectColumnIndexes(ByRef IntRowColumn As Integer,
                                    ByRef CommaString As String,
                                    ByRef intItemCount As Integer,
                                    ByRef aryTestCaseRows() As Integer,
                                    ByRef Frm As PASS_2010.SpreadsheetFrm)

        Dim i As Integer
        Dim j As Integer
        Dim strTempString As String = Trim(CommaString)
        Dim intStringLength As Integer = Len(strTempString)
        Dim intVectorLength As Integer
        Dim intBeginningValue As Integer
        Dim intEndingValue As Integer
        Dim StringChopArray(1) As String
        Dim aryTempValues2(1) As String
        Dim intChopResult2 As Integer
        Dim strTempString2 As String
        Dim UBoundItems As Integer

        ' An empty or blank string sets the count to 0 without touching aryTestCaseRows. The check
        ' at the end then decides whether that is an error.
        If intStringLength < 1 Then
            intItemCount = 0
        Else

            ' The caller's array is replaced with room for indexes 1 to 100 and grows in steps of
            ' 100 below. Index 0 is never written.
            intVectorLength = 100
            ReDim aryTestCaseRows(intVectorLength)

            ' Both separator texts become the 80413 text before SplitOnDelimiter runs, so either
            ' one may separate entries.
            strTempString = Replace(strTempString, StringTable5.GetResourceId(268574), StringTable5.GetResourceId(80413))
            strTempString = Replace(strTempString, StringTable5.GetResourceId(55867), StringTable5.GetResourceId(80413))

            UBoundItems = TextUtilities.SplitOnDelimiter(strTempString, StringChopArray)

            intItemCount = 0

            ' Blank entries, such as those left by two separators in a row, are skipped without
            ' error.
            For i = 1 To UBoundItems
                strTempString2 = Trim(StringChopArray(i))

                If Len(strTempString2) > 0 Then

                    intChopResult2 = TextUtilities.SplitByAnyChar(strTempString2, StringTable5.GetResourceId(305339), aryTempValues2)


                    Select Case intChopResult2

                        Case 1

                            If IsNumeric(aryTempValues2(1)) Then
                                intBeginningValue = CInt(SpecialFunctions.NormalizeNumericString(aryTempValues2(1)))
                            Else
                                intBeginningValue = Frm._sheetData.LastIndex
                                TextUtilities.FindIndexOf(Frm._sheetData.UpperColumnNames, intBeginningValue, UCase(aryTempValues2(1)))
                                ' A negative value left by the name lookup raises error 33000,
                                ' whose description is the entry followed by the 328616 text.
                                If intBeginningValue < 0 Then
                                    Err.Description = aryTempValues2(1) & StringTable5.GetResourceId(328616)
                                    Err.Raise(33000)
                                End If
                                intBeginningValue += 1
                            End If

                            intEndingValue = intBeginningValue

                        Case 2

                            If IsNumeric(aryTempValues2(1)) Then
                                intBeginningValue = CInt(SpecialFunctions.NormalizeNumericString(aryTempValues2(1)))
                            Else
                                intBeginningValue = Frm._sheetData.LastIndex
                                TextUtilities.FindIndexOf(Frm._sheetData.UpperColumnNames, intBeginningValue, UCase(aryTempValues2(1)))
                                If intBeginningValue < 0 Then
                                    Err.Description = aryTempValues2(1) & StringTable5.GetResourceId(328616)
                                    Err.Raise(33000)
                                End If
                                intBeginningValue += 1
                            End If

                            If IsNumeric(aryTempValues2(2)) Then
                                intEndingValue = CInt(SpecialFunctions.NormalizeNumericString(aryTempValues2(2)))
                            Else
                                intEndingValue = Frm._sheetData.LastIndex
                                TextUtilities.FindIndexOf(Frm._sheetData.UpperColumnNames, intEndingValue, UCase(aryTempValues2(2)))
                                If intEndingValue < 0 Then
                                    Err.Description = aryTempValues2(2) & StringTable5.GetResourceId(328616)
                                    Err.Raise(33000)
                                End If
                                intEndingValue += 1
                            End If

                        ' An entry that splits into three or more pieces gets 0 for both ends.
                        ' That fails the range check below and raises error 33000.
                        Case Else

                            intBeginningValue = 0
                            intEndingValue = 0

                    End Select

                    ' Ranges may be written in either order: a range from 9 to 3 is swapped to 3
                    ' to 9 before expansion.
                    If intBeginningValue > intEndingValue Then
                        SpecialFunctions.SwapInts(intBeginningValue, intEndingValue)
                    End If

                    ' Both ends must lie within 1 to LastIndex after the swap. Otherwise error
                    ' 33000 with the 328677 text stops the loop, and indexes from earlier entries
                    ' stay in the array.
                    If (intBeginningValue > 0) And
                        (intEndingValue <= Frm._sheetData.LastIndex) And
                        (intBeginningValue <= Frm._sheetData.LastIndex) And
                            (intEndingValue > 0) Then

                        ' Every column in the range is appended, including duplicates across
                        ' entries. Example: entries 3 to 5 and then 4 give a count of 4 and
                        ' entries 3, 4, 5, 4. The 101st item grows the array to 200, and ReDim
                        ' Preserve keeps the earlier values.
                        For j = intBeginningValue To intEndingValue
                            intItemCount += 1
                            If intItemCount > intVectorLength Then
                                intVectorLength += 100

                                ReDim Preserve aryTestCaseRows(intVectorLength)
                            End If
                            aryTestCaseRows(intItemCount) = j
                        Next j

                    Else
                        Err.Description = StringTable5.GetResourceId(328677)
                        Err.Raise(33000)
                    End If

                End If
            Next i

            ' The local split arrays are shrunk to one element once every entry is processed.
            ReDim StringChopArray(0)
            ReDim aryTempValues2(0)
            strTempString = ""
        End If

        '''Error if no values are set
        If Not (IntRowColumn = 0) And intItemCount = 0 Then
            Error 32766
        End If

    End Sub  ' end CollectColumnIndexes


#Region "Public Functions"


    '   *******************************************************************************************************
    '   * METHOD:  GetFirstColumnIndex
    '   *
    '   * PURPOSE:  Evaluates a delimited string of columns or column ranges and returns the first
    '   *           column index it contains.
    '   *
    '   * INPUT:    CommaString:  A delimited string with 0 or more columns or column ranges.
    '   *
    '   * RETURNS:  The first column index, or zero if none was found.
    '   *
    '   *******************************************************************************************************
    Public Function GetFirstColumnIndex(ByRef intMaxRowColumn As Integer,
                                        ByRef CommaString As String,
                                        ByRef Frm As PASS_2010.SpreadsheetFrm) As Integer
        Dim intItemCount As Integer
        Dim aryTestCaseRows(0) As Integer

        ' CollectColumnIndexes replaces this array through ByRef, so index 1 holds the first
        ' column collected.
        CollectColumnIndexes(intMaxRowColumn, CommaString, intItemCount, aryTestCaseRows, Frm)

        ' Zero comes back only when intMaxRowColumn is zero. Otherwise an empty list has already
        ' raised error 32766, and bad entries raise error 33000 to the caller.
        If intItemCount = 0 Then
            Return 0
        End If

        Return aryTestCaseRows(1)
    End Function ' end GetFirstColumnIndex



#End Region

End Module  ' Module: CellRangeParser
End Namespace  ' Namespace: Charting
