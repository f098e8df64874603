' Computes degrees of freedom for one entry of a factor grid and sizes the per-test arrays of a
' value cell. ApplyCorrection reads factor level counts from the grid and writes the entry's error
' and effect degrees of freedom in place, choosing one of two paths by the result kind. The array
' routines only allocate zero-filled storage and keep no shared state.
Imports System.Math
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Namespace Charting
Partial Module Estimator
    Public Sub ApplyCorrection(ByRef index As Integer, ByRef grid As Model2.Grid)
        Dim product As Double
        Dim k As Integer
        Dim levels() As Double
        Dim reduced As Double
        Dim factorCount As Integer
        Dim maxFactors As Integer
        ' Kind 0 takes the six-factor path, where included factors 4 to 6 also scale the error
        ' degrees of freedom; any other kind uses only the first three factors.
        If grid.Entries(index).Result.Kind <> 0 Then GoTo A050
        maxFactors = 6
        factorCount = 3
        ReDim levels(maxFactors)
        product = 1
        ' Only factors 1 to 3 with a positive level count enter the product, while levels 4 to 6
        ' are still stored for the effect loop. For example, levels 2, 3 and 4 give a product of
        ' 24, so a total count of 48 leaves 24 error degrees of freedom.
        For k = 1 To maxFactors
            levels(k) = grid.Factors(k).Levels
            If k > factorCount Then GoTo A010
            If levels(k) > 0 Then product = product * levels(k)
A010:
        Next k
        grid.Entries(index).Result.ErrorDf = grid.TotalCount - product
        grid.Entries(index).Result.EffectDf = 1
        For k = 1 To maxFactors
            ' An entry flag of 1 marks an included factor. With factors 1 and 2 included at 2 and
            ' 3 levels, the effect degrees of freedom become 1*1*2 = 2.
            If grid.Entries(index).Includes(k) <> 1 Then GoTo A020
            reduced = levels(k) - 1
            grid.Entries(index).Result.EffectDf = grid.Entries(index).Result.EffectDf * reduced
            If k <= factorCount Then GoTo A020
            grid.Entries(index).Result.ErrorDf = grid.Entries(index).Result.ErrorDf * reduced
A020:
        Next k
        GoTo A040

' The error degrees of freedom here stay at the total count minus the level product and are never
' scaled by an included factor.
A050:
        factorCount = 3
        ReDim levels(factorCount)
        product = 1
        For k = 1 To factorCount
            levels(k) = grid.Factors(k).Levels
            If levels(k) > 0 Then product = product * levels(k)
        Next k
        grid.Entries(index).Result.ErrorDf = grid.TotalCount - product
        grid.Entries(index).Result.EffectDf = 1
        For k = 1 To factorCount
            If grid.Entries(index).Includes(k) <> 1 Then GoTo A060
            reduced = levels(k) - 1
            grid.Entries(index).Result.EffectDf = grid.Entries(index).Result.EffectDf * reduced
A060:
        Next k
A040:
    End Sub

    ''' <summary>
    ''' Replaces all nine value arrays with new zero-filled arrays indexed 0 to 4, discarding their
    ''' earlier contents.
    ''' </summary>
    Public Sub AllocateArrays(ByRef cell As Model2.ValueCell)
        Dim count As Integer
        Dim upperBound As Integer
        upperBound = 4
        count = 0
        cell.Values1 = New Double(upperBound) {}
        cell.Values2 = New Double(upperBound) {}
        cell.Values3 = New Double(upperBound) {}
        cell.Values4 = New Double(upperBound) {}
        cell.Values5 = New Double(upperBound) {}
        cell.Values6 = New Double(upperBound) {}
        cell.Values7 = New Double(upperBound) {}
        cell.Values8 = New Double(upperBound) {}
        cell.Values9 = New Double(upperBound) {}
    End Sub
    ''' <summary>
    ''' Gives a result cell fresh per-test arrays for tests 0 to 4 (degrees of freedom, statistics,
    ''' noncentralities, critical values and power), zero-filled; the counts and degrees of freedom
    ''' the caller has already set are kept.
    ''' </summary>
    Public Sub ResetResults(ByRef results As Model2.ValueCell)
        Const lastTest As Integer = 4
        ReDim results.NumeratorDf(lastTest)
        ReDim results.DenominatorDf(lastTest)
        ReDim results.TestStatistic(lastTest)
        ReDim results.RawStatistic(lastTest)
        ReDim results.FValue(lastTest)
        ReDim results.EffectF(lastTest)
        ReDim results.CriticalF(lastTest)
        ReDim results.CriticalValue(lastTest)
        ReDim results.Lambda(lastTest)
        ReDim results.Noncentrality(lastTest)
        ReDim results.Beta(lastTest)
        ReDim results.BetaError(lastTest)
        ReDim results.Power(lastTest)
    End Sub
End Module
End Namespace
