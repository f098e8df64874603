' Counts the tests a term produces from each factor's contrast type, level count and custom count;
' a crossed term recurses once per factor and weights each result by the other factor's level
' count.
Namespace Charting
Partial Module ModelHelpers


  Public Function ComputeRecursive(ByRef contrastType1 As Integer, ByRef contrastType2 As Integer, ByRef numLevels1 As Integer, ByRef numLevels2 As Integer, ByRef numCustom1 As Integer, ByRef numCustom2 As Integer) As Integer

    Dim numTests As Integer = 0

    ' A zero level sum leaves the count at zero.
    If numLevels1 + numLevels2 <> 0 Then
      If numLevels2 = 0 Then
        Select Case contrastType1
          Case 0, 1, 2, 3, 4
            numTests = numLevels1 - 1
          Case 5
            numTests = numLevels1
          Case 6
            ' numLevels1*(numLevels1-1) is always even, so halving is exact; numLevels1=4 gives 6.
            numTests = CInt(numLevels1 * (numLevels1 - 1) / 2)
          ' Any contrast type outside 0 to 6 uses the caller's custom count.
          Case Else
            numTests = numCustom1
        End Select
      Else
        ' Crossed term: with both parts type 0, numLevels1=3, numLevels2=4 gives 2*4 + 3*3 = 17.
        numTests = ComputeRecursive(contrastType1, 0, numLevels1, 0, numCustom1, 0) * numLevels2
        numTests = numTests + ComputeRecursive(contrastType2, 0, numLevels2, 0, numCustom2, 0) * numLevels1
      End If
    End If


    ComputeRecursive = numTests
  End Function

End Module
End Namespace
