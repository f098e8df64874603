Namespace PASS_2010
''' <summary>
''' An IComparer class that facilitates ordinal comparisons of sort keys.
''' </summary>
Public NotInheritable Class OrdinalComparer : Implements IComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
        Implements IComparer.Compare
        ' Keys that are not strings throw here.
        Dim a As String = DirectCast(x, String)
        Dim b As String = DirectCast(y, String)
        ' Compares UTF-16 code units, so "Z" sorts before "a".
        Return String.CompareOrdinal(a, b)
    End Function

End Class
End Namespace
