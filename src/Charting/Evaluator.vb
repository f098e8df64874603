' Scores the rows of the current group in a ColorSet against worksheet field values and leaves the
' result in rv. For each row, it reads the first value of that row's column, as text or as a
' number, and compares it with the row's stored value to get 0 or 1. It then folds that 0 or 1
' into rv through the row's Connector. Rows are folded strictly in order, with no precedence
' between "+" and "*". Option Strict Off lets the late-bound Strings call on the text path
' compile.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.CompilerServices

Namespace Charting
Partial Module Evaluator

    ''' <summary>
    ''' rv is the only output. Any value it holds on entry is overwritten. fields is indexed by each
    ''' row's ColumnIndex.
    ''' </summary>
    Public Sub Execute(ByRef rv As Integer, ByRef fields() As PassStructures.WorksheetData, ByRef calc As PassStructures.ColorSet)
        Dim sTemp As String
        Dim dTemp As Double
        Dim temp As Integer
        Dim flag As Integer

        Dim i As Integer

        ' Starts at 1, so an empty list (RowCount 0) returns 1, and a first "+" or "*" step
        ' combines with 1, not 0. Two passing "+" conditions give 1+1+1 = 3.
        rv = 1

        With calc
            ' Rows are read from index 1 up to RowCount.
            For i = 1 To .Groups(.CurrentGroup).RowCount
                ' sTemp and dTemp are not reset between rows. Only the branch chosen by IsText
                ' refreshes one of them.
                With .Groups(.CurrentGroup).Rows(i)
                    ' IsText 1 compares the column as text; any other value reads it as a number.
                    If .IsText = 1 Then
                        ' Only Values(0) of the field is read. The Strings member called here is
                        ' named by the resource-table lookup, and its result is passed with "^" to
                        ' RemoveFirst before comparing.
                        sTemp = CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable5.GetResourceId(305328), New Object() {fields(.ColumnIndex).Values(0)}, Nothing, Nothing, Nothing))
                        Call FormattingHelpers.RemoveFirst(sTemp, "^")
                    Else
                        Call SpecialFunctions.ToDoubleOrZero(fields(.ColumnIndex).Values(0), dTemp, flag)
                    End If

                    ' CompareKind 1 to 5 select =, <, >, <= and >=, and any other value selects
                    ' <>.
                    Select Case .CompareKind
                        Case 1
                            If .IsText = 0 Then
                                If dTemp = .NumericValue Then temp = 1 Else temp = 0
                            Else
                                If sTemp = .TextValue Then temp = 1 Else temp = 0
                            End If

                        Case 2
                            If .IsText = 0 Then
                                If dTemp < .NumericValue Then temp = 1 Else temp = 0
                            Else
                                ' Text ordering uses Visual Basic string comparison, not numeric
                                ' order, so "10" < "9" is true.
                                If sTemp < .TextValue Then temp = 1 Else temp = 0
                            End If

                        Case 3
                            If .IsText = 0 Then
                                If dTemp > .NumericValue Then temp = 1 Else temp = 0
                            Else
                                If sTemp > .TextValue Then temp = 1 Else temp = 0
                            End If

                        Case 4
                            If .IsText = 0 Then
                                If dTemp <= .NumericValue Then temp = 1 Else temp = 0
                            Else
                                If sTemp <= .TextValue Then temp = 1 Else temp = 0
                            End If

                        Case 5
                            If .IsText = 0 Then
                                If dTemp >= .NumericValue Then temp = 1 Else temp = 0
                            Else
                                If sTemp >= .TextValue Then temp = 1 Else temp = 0
                            End If

                        Case Else
                            If .IsText = 0 Then
                                If dTemp <> .NumericValue Then temp = 1 Else temp = 0
                            Else
                                If sTemp <> .TextValue Then temp = 1 Else temp = 0
                            End If

                    End Select

                    ' Example: three rows that pass, fail and pass with Connectors 1, 2 and 1 give
                    ' 1+1 = 2, then 2*0 = 0, then 0+1 = 1.
                    Select Case .Connector
                        Case 0 'set 
                            ' A "set" step throws away everything combined before it.
                            rv = temp

                        Case 1 '+ 
                            rv = rv + temp

                        ' Any Connector other than 0 or 1 multiplies; after a failed condition, rv
                        ' stays 0 until a "set" or "+" step.
                        Case Else '* 
                            rv = rv * temp

                    End Select
                End With

            Next i
        End With
    End Sub

End Module
End Namespace
