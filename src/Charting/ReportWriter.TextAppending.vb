' Appends report text either straight into the active output form's text control or through row
' writers and InvokeLateCall. AppendFormattedSegment turns a value into text with FormatValue,
' adds a resource suffix chosen by column, and inserts it at the selection through
' ApplySelectionFormat, using a style built from the layout and AppGlobals. The three FormatValue
' overloads share one rule set: strings pass through unchanged, while Empty, Null, non-numeric
' values and the MinDoubleLimit value become empty text. AppendSegments and AppendWrappedLines
' split values across InvokeLateCall calls. The AppendText family puts single values into arrays
' read from index 1 and hands them to WriteRow, WriteRedRow or WriteSeparatedRow.
Imports FarPoint.Win.Spread.Model
Imports System.math
Namespace Charting
Partial Module ReportWriter

    ''' <summary>
    ''' Columns 0 and 1 get one resource suffix and every other column gets the other. iRow goes to
    ''' FormatValue as its format type, so an iRow of 2 selects Single formatting.
    ''' </summary>
    Public Sub AppendFormattedSegment(ByRef iCol As Integer, ByRef v As Object, ByRef iRow As Integer, ByRef struForeColor As PassStructures.PlotLayout)

        Dim segStyle As PassStructures.FontStyle2
        Dim iLine As String
        Select Case iCol
            Case 0, 1
                iLine = FormatValue(v, iRow) + StringTable5.GetResourceId(317400)
            Case Else
                iLine = FormatValue(v, iRow) + StringTable5.GetResourceId(317405)
        End Select

        ' Bold and Italics come from the layout, but font name and size come from the shared
        ' LineStructure, so every segment uses the same face and size.
        segStyle.Font.Bold = struForeColor.BoldHeaders
        segStyle.Font.Italics = struForeColor.UnderlineHeaders
        segStyle.Font.FontName = AppGlobals.LineStructure.Font.FontName
        segStyle.Font.Size = AppGlobals.LineStructure.Font.Size
        segStyle.Color = Drawing.Color.FromName(AppGlobals.LabelText)
        ApplySelectionFormat(iLine, segStyle)
        ' Only columns 2 and above move CursorPosition forward by one after writing; columns 0 and
        ' 1 leave it unchanged.
        If iCol < 2 Then
        Else
            AppGlobals.ProcessData.CursorPosition += 1
        End If

    End Sub

    ''' <summary>
    ''' Formatting comes only from Bold, Color, FontName and Size of the style, applied to whatever
    ''' selection the active output form's control currently holds.
    ''' </summary>
    Public Sub ApplySelectionFormat(ByVal strText As String, ByVal struForeColor As PassStructures.FontStyle2)
        'This procedure inserts the text at the TextControl's selection

        With AppGlobals.ActiveOutputForm.textControl1.Selection
            .Bold = struForeColor.Font.Bold
            .ForeColor = struForeColor.Color
            .FontName = struForeColor.Font.FontName
            ' The size is multiplied by 20, so a 10 point font is passed to the control as 200.
            .FontSize = struForeColor.Font.Size * 20
            .Text = strText
        End With


    End Sub

    ''' <summary>
    ''' Here e acts as the format type. The AndAlso below short-circuits, so only numeric values
    ''' reach the late-bound comparison with MinDoubleLimit, and a value equal to that limit yields
    ''' empty text.
    ''' </summary>
    Public Function FormatValue(ByVal v As Object, ByVal e As Integer) As String
        Select Case VarType(v)
            Case VariantType.String
                FormatValue = v
            Case VariantType.Empty, VariantType.Null
                FormatValue = ""
            Case Else
                If (IsNumeric(v)) AndAlso v <> AppGlobals.MinDoubleLimit Then
                    Select Case e
                        Case 2
                            ' With format type 2, values below 1.0E+31 (including every negative
                            ' one) are narrowed to Single, which keeps about seven significant
                            ' digits, so 1.23456789 prints as 1.234568. Larger values get a
                            ' resource string instead.
                            If v < 1.0E+31 Then
                                FormatValue = Format(CSng(v))
                            Else
                                FormatValue = StringTable5.GetResourceId(317412)
                            End If
                        Case Else
                            FormatValue = Format(v)
                    End Select
                Else
                    FormatValue = ""
                End If
        End Select
    End Function

    ''' <summary>
    ''' Follows the same rules as the integer overload, but the format type comes from the style's
    ''' FormatType.
    ''' </summary>
    Public Function FormatValue(ByVal v As Object, ByVal struStyle As PassStructures.FontStyle2) As String
        Select Case VarType(v)
            Case VariantType.String
                FormatValue = v
            Case VariantType.Empty, VariantType.Null
                FormatValue = ""
            Case Else
                If (IsNumeric(v)) AndAlso v <> AppGlobals.MinDoubleLimit Then
                    Select Case struStyle.FormatType
                        Case 2
                            If v < 1.0E+31 Then
                                FormatValue = Format(CSng(v))
                            Else
                                FormatValue = StringTable5.GetResourceId(317412)
                            End If
                        Case Else
                            FormatValue = Format(v)
                    End Select
                Else
                    FormatValue = ""
                End If
        End Select
    End Function

    ''' <summary>
    ''' The fmt pattern is used only outside format type 2; type 2 ignores it and keeps the Single
    ''' or resource-string behaviour.
    ''' </summary>
    Public Function FormatValue(ByVal v As Object, ByVal struStyle As PassStructures.FontStyle2, ByVal fmt As String) As String
        Select Case VarType(v)
            Case VariantType.String
                FormatValue = v
            Case VariantType.Empty, VariantType.Null
                FormatValue = ""
            Case Else
                If (IsNumeric(v)) AndAlso v <> AppGlobals.MinDoubleLimit Then
                    Select Case struStyle.FormatType
                        Case 2
                            If v < 1.0E+31 Then
                                FormatValue = Format(CSng(v))
                            Else
                                FormatValue = StringTable5.GetResourceId(317412)
                            End If
                        Case Else
                            FormatValue = Format(v, fmt)
                    End Select
                Else
                    FormatValue = ""
                End If
        End Select
    End Function

    ''' <summary>
    ''' trCol gives how many entries from v(1) up are written, from 2 to 9; any other count writes
    ''' nothing, and v must reach index trCol. The first value is passed with length 0 and each
    ''' later value with l.
    ''' </summary>
    Public Sub AppendSegments(ByRef trCol As Integer, ByRef les As Integer, ByRef v() As Object, ByRef l As Integer, ByRef struForeColor As PassStructures.PlotLayout)

        Select Case trCol

            Case 2
                ' If v(1) is longer than les, it is written alone on its own row, and the
                ' remaining values follow with an empty first cell. For example, with les 10 and a
                ' 12-character v(1), trCol 3 gives AppendText(v(1)) and then InvokeLateCall("", 0,
                ' v(2), l, v(3), l, ...).
                If Len(v(1)) > les Then
                    AppendText(v(1), 0, struForeColor)
                    InvokeLateCall("", 0, v(2), l, struForeColor)
                Else
                    InvokeLateCall(v(1), 0, v(2), l, struForeColor)
                End If

            Case 3
                If Len(v(1)) > les Then
                    AppendText(v(1), 0, struForeColor)
                    InvokeLateCall("", 0, v(2), l, v(3), l, struForeColor)
                Else
                    InvokeLateCall(v(1), 0, v(2), l, v(3), l, struForeColor)
                End If

            Case 4
                If Len(v(1)) > les Then
                    AppendText(v(1), 0, struForeColor)
                    InvokeLateCall("", 0, v(2), l, v(3), l, v(4), l, struForeColor)
                Else
                    InvokeLateCall(v(1), 0, v(2), l, v(3), l, v(4), l, struForeColor)
                End If

            Case 5
                If Len(v(1)) > les Then
                    AppendText(v(1), 0, struForeColor)
                    InvokeLateCall("", 0, v(2), l, v(3), l, v(4), l, v(5), l, struForeColor)
                Else
                    InvokeLateCall(v(1), 0, v(2), l, v(3), l, v(4), l, v(5), l, struForeColor)
                End If

            Case 6
                If Len(v(1)) > les Then
                    AppendText(v(1), 0, struForeColor)
                    InvokeLateCall("", 0, v(2), l, v(3), l, v(4), l, v(5), l, v(6), l, struForeColor)
                Else
                    InvokeLateCall(v(1), 0, v(2), l, v(3), l, v(4), l, v(5), l, v(6), l, struForeColor)
                End If

            Case 7
                If Len(v(1)) > les Then
                    AppendText(v(1), 0, struForeColor)
                    InvokeLateCall("", 0, v(2), l, v(3), l, v(4), l, v(5), l, v(6), l, v(7), l, struForeColor)
                Else
                    InvokeLateCall(v(1), 0, v(2), l, v(3), l, v(4), l, v(5), l, v(6), l, v(7), l, struForeColor)
                End If

            Case 8
                If Len(v(1)) > les Then
                    AppendText(v(1), 0, struForeColor)
                    InvokeLateCall("", 0, v(2), l, v(3), l, v(4), l, v(5), l, v(6), l, v(7), l, v(8), l, struForeColor)
                Else
                    InvokeLateCall(v(1), 0, v(2), l, v(3), l, v(4), l, v(5), l, v(6), l, v(7), l, v(8), l, struForeColor)
                End If

            Case 9
                If Len(v(1)) > les Then
                    AppendText(v(1), 0, struForeColor)
                    InvokeLateCall("", 0, v(2), l, v(3), l, v(4), l, v(5), l, v(6), l, v(7), l, v(8), l, v(9), l, struForeColor)
                Else
                    InvokeLateCall(v(1), 0, v(2), l, v(3), l, v(4), l, v(5), l, v(6), l, v(7), l, v(8), l, v(9), l, struForeColor)
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Greedily packs the pieces of v(2) into lines no longer than trCol characters, putting oldVal
    ''' after each piece except the last. newVal is read from 1 to lb, the count returned by
    ''' SplitByAnyChar.
    ''' </summary>
    Public Sub AppendWrappedLines(ByRef trCol As Integer, ByRef v() As Object, ByRef oldVal As String, ByRef struForeColor As PassStructures.PlotLayout)
        Dim newVal() As String
        Dim lv, lb, i As Integer
        Dim ArrVal(2) As Object
        Dim tmpStr, NewStr As String

        lv = Len(v(2))
        lb = TextUtilities.SplitByAnyChar(CStr(v(2)), oldVal, newVal)
        ' Text that already fits, or that yields a single piece, is written in one call. Or
        ' evaluates both sides, which is harmless here.
        If lv <= trCol Or lb = 1 Then
            InvokeLateCall(v(1), 0, v(2), 0, struForeColor)
        Else
            ArrVal(1) = v(1)
            tmpStr = newVal(1) + oldVal
            ' Example: with trCol 10, oldVal "," and pieces abc, defg, hij, "abc,defg," (9
            ' characters) fits. Adding hij makes 12, so "abc,defg," is written and a new line
            ' starts with the resource prefix followed by hij.
            For i = 2 To lb
                NewStr = tmpStr + newVal(i)
                If i < lb Then
                    NewStr = NewStr + oldVal
                End If
                ' One piece longer than trCol is still written whole, because a line is only
                ' flushed before adding the next piece.
                If Len(NewStr) > trCol Then
                    ArrVal(2) = tmpStr
                    InvokeLateCall(ArrVal(1), 0, ArrVal(2), 0, struForeColor)
                    ' Clearing the first cell means v(1) appears only on the first wrapped line.
                    ArrVal(1) = ""
                    tmpStr = StringTable5.GetResourceId(317429) + newVal(i)
                    If i < lb Then
                        tmpStr = tmpStr + oldVal
                    End If
                Else
                    tmpStr = NewStr
                End If
                ' The last piece is always flushed here, whether or not it started a new line.
                If i = lb Then
                    ArrVal(2) = tmpStr
                    InvokeLateCall(ArrVal(1), 0, ArrVal(2), 0, struForeColor)
                End If
            Next i

        End If
    End Sub

    ''' <summary>
    ''' With no value given, writes an empty row through WriteEmptyRow.
    ''' </summary>
    Public Sub AppendText(ByVal struForeColor As PassStructures.PlotLayout)
        WriteEmptyRow(struForeColor)
    End Sub

    ''' <summary>
    ''' Arrays are sized 1 and filled at index 1, matching the row writers' use of entries from
    ''' index 1; index 0 stays unset.
    ''' </summary>
    Public Sub AppendText(ByVal v As Object, ByVal struStyle As PassStructures.FontStyle2, ByVal struForeColor As PassStructures.PlotLayout)
        Dim ArrVal(1) As Object
        ArrVal(1) = v
        Dim ArrStyle(1) As PassStructures.FontStyle2
        ArrStyle(1) = struStyle
        WriteRow(ArrVal, ArrStyle, struForeColor)
    End Sub

    Public Sub AppendText(ByVal v As Object, ByVal l As Integer, ByVal struForeColor As PassStructures.PlotLayout)
        Dim ArrVal(1) As Object
        ArrVal(1) = v
        Dim ArrLen(1) As Integer
        ArrLen(1) = l
        WriteRow(ArrVal, ArrLen, struForeColor)
    End Sub

    ''' <summary>
    ''' Takes the same shape as the length-based AppendText but sends the row to WriteRedRow.
    ''' </summary>
    Public Sub AppendTextLine(ByVal v As Object, ByVal l As Integer, ByVal struForeColor As PassStructures.PlotLayout)
        Dim ArrVal(1) As Object
        ArrVal(1) = v
        Dim ArrLen(1) As Integer
        ArrLen(1) = l
        WriteRedRow(ArrVal, ArrLen, struForeColor)
    End Sub

    ''' <summary>
    ''' Writes with an empty separator and then sets CurrentColumn to 0. Because the layout is
    ''' passed ByRef, the caller's layout is reset too.
    ''' </summary>
    Public Sub AppendTextAndReset(ByVal v As Object, ByVal l As Integer, ByRef struForeColor As PassStructures.PlotLayout)
        Dim ArrVal(1) As Object
        ArrVal(1) = v
        Dim ArrLen(1) As Integer
        ArrLen(1) = l
        WriteSeparatedRow(ArrVal, "", ArrLen, struForeColor)
        struForeColor.CurrentColumn = 0
    End Sub

    ''' <summary>
    ''' Works like the overload above, but passes the given separator to WriteSeparatedRow.
    ''' </summary>
    Public Sub AppendTextAndReset(ByVal v As Object, ByVal sep As String, ByVal l As Integer, ByRef struForeColor As PassStructures.PlotLayout)
        Dim ArrVal(1) As Object
        ArrVal(1) = v
        Dim ArrLen(1) As Integer
        ArrLen(1) = l
        WriteSeparatedRow(ArrVal, sep, ArrLen, struForeColor)
        struForeColor.CurrentColumn = 0
    End Sub

    ''' <summary>
    ''' Places the two values and their styles at indexes 1 and 2, so they are written as one
    ''' two-cell row.
    ''' </summary>
    Public Sub AppendText(ByVal v1 As Object, ByVal struStyle1 As PassStructures.FontStyle2, ByVal v2 As Object, ByVal struStyle2 As PassStructures.FontStyle2, ByVal struForeColor As PassStructures.PlotLayout)
        Dim ArrVal(2) As Object
        ArrVal(1) = v1
        ArrVal(2) = v2
        Dim ArrStyle(2) As PassStructures.FontStyle2
        ArrStyle(1) = struStyle1
        ArrStyle(2) = struStyle2
        WriteRow(ArrVal, ArrStyle, struForeColor)
    End Sub
End Module
End Namespace
