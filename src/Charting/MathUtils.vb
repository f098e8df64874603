' Supplies chart text for procedure 66 and clamps numeric inputs. Label and header arrays are
' filled from StringTable5 lookups by numeric id; any other procedure id leaves the ByRef arrays
' unchanged. Calculations turns a value into an integer of at least 1, capped at 10000 in mode 0.
' It also reads a row's first worksheet value as either a marked proportion or a plain number.
Imports System.Math

Namespace Charting
Module Labels


#Region "CONSTANTS"


    Public Sub LoadLabels(ByRef procedureId As Integer, ByRef title As String, ByRef count As Integer, ByRef labels As String())
        If procedureId = 66 Then
            title = StringTable5.GetResourceId(1424434)
            count = 15
            ' ReDim gives indices 0 to 15, so slot 0 stays Nothing and callers read labels 1 to
            ' 15.
            ReDim labels(count)
            labels(6) = StringTable5.GetResourceId(1424445)
            labels(1) = StringTable5.GetResourceId(1424518)
            labels(2) = StringTable5.GetResourceId(1424603)
            labels(3) = StringTable5.GetResourceId(1424692)
            labels(4) = StringTable5.GetResourceId(1424769)
            labels(5) = StringTable5.GetResourceId(1424856)
            labels(7) = StringTable5.GetResourceId(1424933)
            labels(8) = StringTable5.GetResourceId(1425030)
            labels(9) = StringTable5.GetResourceId(1425105)

            labels(10) = StringTable5.GetResourceId(1425182)

            labels(11) = StringTable5.GetResourceId(1425265)
            labels(12) = StringTable5.GetResourceId(1425352)
            labels(13) = StringTable5.GetResourceId(1425421)
            labels(14) = StringTable5.GetResourceId(1425490)
            labels(15) = StringTable5.GetResourceId(1425569)
        End If
    End Sub


    Public Sub LoadHeaders(ByRef procedureId As Integer, ByRef headers As String())
        If procedureId = 66 Then
            ' Indices run 0 to 6, but only 1, 4 and 6 are set, so the rest are Nothing.
            headers = New String(6) {}
            headers(1) = StringTable5.GetResourceId(1425658)
            headers(4) = StringTable5.GetResourceId(971764)
            headers(6) = StringTable5.GetResourceId(971791)
        End If
    End Sub
#End Region


End Module


Module Calculations

    Public Function ComputeBasisPoints(ByRef mode As Integer, ByRef factor As Double, ByRef value As Double) As Integer
        Dim result As Integer
        If mode = 0 Then
            If value < 10000 Then
                ' CInt rounds half to even, so 2.5 gives 2, and 0.4 gives 0, which the next step
                ' lifts to 1.
                result = CInt(value)
            Else
                result = 10000
            End If
            If result < 1 Then result = 1
        Else
            ' There is no upper cap here. For example, 2.5 times 3 is 7.5, which CInt rounds to 8.
            ' A product beyond the Integer range throws OverflowException.
            result = CInt(value * factor)
            If result < 1 Then result = 1
        End If
        Return result
    End Function


#Region "REPLACE"


    Public Sub ParsePercentage(ByRef row As Integer, ByRef data As PassStructures.WorksheetData(), ByRef proportion As Double, ByRef isPercent As Integer)
        Dim text As String
        text = Trim(CStr(data(row).Values(0)))
        If InStr(text, StringTable5.GetResourceId(48075)) > 0 Then
            isPercent = 1
            FormattingHelpers.RemoveFirst(text, StringTable5.GetResourceId(48075))
            ' With the marker present, "50" becomes 0.5 and "250" becomes 2.5, which is then
            ' capped at 1.
            proportion = Abs(SpecialFunctions.ToDoubleSafe(text) / 100)
            If proportion < 0 Then proportion = 0
            If proportion > 1 Then proportion = 1
        Else
            isPercent = 0
            proportion = Abs(SpecialFunctions.ToDoubleSafe(text))
            ' Unmarked text is taken whole, so "-4" gives 4 and "0.3" is raised to 1.
            If proportion < 1 Then proportion = 1
        End If
    End Sub


#End Region


End Module
End Namespace
