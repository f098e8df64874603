' Value type holding an Integer Index and seven Double values; assigning it copies all eight
' fields.
Namespace Charting
Partial Module PolynomialRootFinder
    Structure RootState
        Dim Index As Integer
        Dim Value1 As Double
        Dim Value2 As Double
        Dim Value3 As Double
        Dim Value4 As Double
        Dim Value5 As Double
        Dim Value6 As Double
        Dim Value7 As Double
    End Structure
End Module
End Namespace
