' Returns the code with a leading "F1F" replaced by CodePrefix when RegCnt is 0 and the code is
' longer than eight characters, and returns it unchanged otherwise.
Namespace Charting
Module StringUtils

    Public Function NormalizeCode(ByRef RegCnt As Integer, ByRef F1F2flag As String) As String
        Dim strTemp2 As String
        Dim orgLen As Integer = Len(F1F2flag)
        strTemp2 = F1F2flag

        Select Case RegCnt
            Case 0
                If orgLen > 8 Then
                    If UCase(Left(F1F2flag, 3)) = "F1F" Then
                        ' The match ignores case: "f1fABCDEF" has nine characters and keeps its
                        ' last six, "ABCDEF", before the prefix is added.
                        strTemp2 = Right(F1F2flag, orgLen - 3)
                        'add a flag keyword to the front
                        strTemp2 = CodePrefix & strTemp2
                    End If
                End If
        End Select

        NormalizeCode = strTemp2

    End Function

End Module
End Namespace
