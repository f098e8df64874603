' Value type grouping an Integer Count, an Object Tag, a String Label and eleven Double measures.
' Assigning it copies every field, while Tag still refers to the same object.
Namespace Charting
Partial Module PolynomialRootFinder
    Structure RootRecord
        Dim Count As Integer
        Dim Tag As Object
        Dim Label As String
        Dim Measure1 As Double
        Dim Measure2 As Double
        Dim Measure3 As Double
        Dim Measure4 As Double
        Dim Measure5 As Double
        Dim Measure6 As Double
        Dim Measure7 As Double
        Dim Measure8 As Double
        Dim Measure9 As Double
        Dim Measure10 As Double
        Dim Measure11 As Double
    End Structure
End Module
End Namespace
