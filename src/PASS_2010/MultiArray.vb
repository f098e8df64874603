' Copies several key values and orders instances column by column, the first unequal column
' deciding.
Namespace PASS_2010
''' <summary>
''' Represents a multi-column list to be used as a sort key.
''' </summary>
Public NotInheritable Class MultiArray
    Implements IComparable

    Public Array1() As Object

    Public Sub New(ByVal Array1a() As Object, ByVal M As Long)
        ' M is the last index, not a count: M = 2 copies indices 0 to 2.
        ReDim Array1(M)
        For I As Long = 0 To M
            Array1(I) = Array1a(I)
        Next
    End Sub

    Public Function CompareTo(ByVal Compare As Object) As Integer _
        Implements IComparable.CompareTo
        Dim F As MultiArray
        F = CType(Compare, MultiArray)
        ' Loops over this instance's length, so the other key needs at least as many columns.
        For I As Long = 0 To Array1.Length - 1
            If Array1(I) < F.Array1(I) Then Return -1
            If Array1(I) > F.Array1(I) Then Return 1
        Next
        Return 0
    End Function

End Class
End Namespace
