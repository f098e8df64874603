Namespace Charting
Partial Module ModelHelpers


  Public Function ComputeRecursive(ByRef d As Integer, ByRef e As Integer, ByRef g As Integer, ByRef i As Integer, ByRef j As Integer, ByRef o As Integer) As Integer

    Dim x As Integer = 0

    If g + i <> 0 Then
      If i = 0 Then
        Select Case d
          Case 0, 1, 2, 3, 4
            x = g - 1
          Case 5
            x = g
          Case 6
            ' g*(g-1) is always even, so halving is exact; g=4 gives 6.
            x = CInt(g * (g - 1) / 2)
          Case Else
            x = j
        End Select
      Else
        ' Crossed term: with both parts type 0, g=3, i=4 gives 2*4 + 3*3 = 17.
        x = ComputeRecursive(d, 0, g, 0, j, 0) * i
        x = x + ComputeRecursive(e, 0, i, 0, o, 0) * g
      End If
    End If


    ComputeRecursive = x
  End Function

End Module
End Namespace
