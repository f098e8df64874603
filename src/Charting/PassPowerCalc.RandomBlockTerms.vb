' Sizes the per-term arrays of a random-block record and computes the spread of one term's level
' means. CreateRandomBlockState allocates the arrays that ComputeTermMeanSd indexes: Term up to
' index 4 and SigmaM up to index 7.
Namespace Charting
Partial Module PassPowerCalc
    Public Function CreateRandomBlockState(ByRef block As SampleSizeTypes.PassRndBlkType)
        ReDim block.Alpha(7)
        ReDim block.Beta(7)
        ReDim block.Levels(7)
        ReDim block.Model(7)
        ReDim block.SigmaM(7)
        ReDim block.MeansIn(4)

        ReDim block.Term(4)

    End Function


#Region "Obsolete macro"
    Public Sub ComputeTermMeanSd(ByRef mean As Double, ByRef level As Integer, ByRef block As SampleSizeTypes.PassRndBlkType, ByRef sumSq As Double, ByRef deviation As Double, ByRef termIndex As Integer)
        mean = 0.0#
        ' The loop counter is the ByRef level argument, so the caller's variable is changed. Level
        ' means 2, 4 and 6 give a mean of 4, a sum of squares of 8, and SigmaM = √(8/3) ≈ 1.633.
        For level = 1 To block.Levels(termIndex)
            mean = mean + block.Term(termIndex).Means(level)
        Next level
        mean = mean / block.Levels(termIndex)
        'calculate the standard deviation of the means
        sumSq = 0.0#
        For level = 1 To block.Levels(termIndex)
            deviation = block.Term(termIndex).Means(level) - mean
            sumSq = sumSq + deviation * deviation
        Next level
        block.SigmaM(termIndex) = Math.Sqrt(sumSq / block.Levels(termIndex))

    End Sub
#End Region

End Module
End Namespace
