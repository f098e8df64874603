' Turns a handful of cell values and their styles into the parallel arrays that WriteRow takes, so
' a caller can emit one report row without building arrays by hand. Every overload takes value and
' style pairs in column order, then the layout last. Each one builds a values array and a styles
' array of equal length, with slot 0 filled by Nothing, so the Nth value and the Nth style both
' sit at index N. The Integer-styled overloads cover two to ten cells, and the FontStyle2-styled
' ones cover three to eleven. The compiler chooses between them from the static type of the style
' arguments.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports TXTextControl
Namespace Charting
Partial Module ReportWriter
    ''' <summary>
    ''' Two-cell row with numeric styles. There is no FontStyle2 counterpart for two cells, so a
    ''' two-cell row can only pass Integer styles.
    ''' </summary>
    Public Sub InvokeLateCall(ByVal value1 As Object, ByVal style1 As Integer, ByVal value2 As Object, ByVal style2 As Integer, ByVal layout As PassStructures.PlotLayout)
        ' Both arrays have length 3, with value1 and style1 at index 1 and value2 and style2 at
        ' index 2. In an Integer array, Nothing becomes 0, so the unused slot 0 of the style array
        ' holds 0 rather than a null reference.
        WriteRow(New Object() {Nothing, value1, value2}, New Integer() {Nothing, style1, style2}, layout)
    End Sub

    ''' <summary>
    ''' Three-cell row with FontStyle2 styles, the smallest FontStyle2 overload. Mixing an Integer
    ''' style with FontStyle2 styles in one call cannot bind here, because each overload fixes all
    ''' its style parameters to a single type.
    ''' </summary>
    Public Sub InvokeLateCall(ByVal value1 As Object, ByVal style1 As PassStructures.FontStyle2, ByVal value2 As Object, ByVal style2 As PassStructures.FontStyle2, ByVal value3 As Object, ByVal style3 As PassStructures.FontStyle2, ByVal layout As PassStructures.PlotLayout)
        ' Four-element arrays, with slot 0 set to the default value of FontStyle2. The two arrays
        ' must stay the same length so that the index of a value always matches the index of its
        ' style.
        WriteRow(New Object() {Nothing, value1, value2, value3}, New PassStructures.FontStyle2() {Nothing, style1, style2, style3}, layout)
    End Sub

    ''' <summary>
    ''' Integer twin of the three-cell FontStyle2 overload. Besides the style type, it differs only
    ''' in the array it hands to WriteRow.
    ''' </summary>
    Public Sub InvokeLateCall(ByVal value1 As Object, ByVal style1 As Integer, ByVal value2 As Object, ByVal style2 As Integer, ByVal value3 As Object, ByVal style3 As Integer, ByVal layout As PassStructures.PlotLayout)
        ' For a call such as (a, 1, b, 2, c, 3, layout), the arrays become {Nothing, a, b, c} and
        ' {0, 1, 2, 3}.
        WriteRow(New Object() {Nothing, value1, value2, value3}, New Integer() {Nothing, style1, style2, style3}, layout)
    End Sub

    ''' <summary>
    ''' Four cells, FontStyle2 styles. The layout argument is passed through unchanged.
    ''' </summary>
    Public Sub InvokeLateCall(ByVal value1 As Object, ByVal style1 As PassStructures.FontStyle2, ByVal value2 As Object, ByVal style2 As PassStructures.FontStyle2, ByVal value3 As Object, ByVal style3 As PassStructures.FontStyle2, ByVal value4 As Object, ByVal style4 As PassStructures.FontStyle2, ByVal layout As PassStructures.PlotLayout)
        ' The arrays have five elements; index 4 holds value4 and style4.
        WriteRow(New Object() {Nothing, value1, value2, value3, value4}, New PassStructures.FontStyle2() {Nothing, style1, style2, style3, style4}, layout)
    End Sub

    ''' <summary>
    ''' Four cells with Integer styles. Like every overload here, it returns nothing and does no
    ''' checking of its own, so a Nothing value passes straight into the values array.
    ''' </summary>
    Public Sub InvokeLateCall(ByVal value1 As Object, ByVal style1 As Integer, ByVal value2 As Object, ByVal style2 As Integer, ByVal value3 As Object, ByVal style3 As Integer, ByVal value4 As Object, ByVal style4 As Integer, ByVal layout As PassStructures.PlotLayout)
        ' The leading Nothing shifts every cell up by one, so value1 is never at index 0.
        WriteRow(New Object() {Nothing, value1, value2, value3, value4}, New Integer() {Nothing, style1, style2, style3, style4}, layout)
    End Sub

    ''' <summary>
    ''' Five cells, FontStyle2 styles. Adding a cell to a row means switching to the next overload
    ''' up, since none of them take an array or a variable number of arguments.
    ''' </summary>
    Public Sub InvokeLateCall(ByVal value1 As Object, ByVal style1 As PassStructures.FontStyle2, ByVal value2 As Object, ByVal style2 As PassStructures.FontStyle2, ByVal value3 As Object, ByVal style3 As PassStructures.FontStyle2, ByVal value4 As Object, ByVal style4 As PassStructures.FontStyle2, ByVal value5 As Object, ByVal style5 As PassStructures.FontStyle2, ByVal layout As PassStructures.PlotLayout)
        ' Six-element arrays built in the same order as the parameters.
        WriteRow(New Object() {Nothing, value1, value2, value3, value4, value5}, New PassStructures.FontStyle2() {Nothing, style1, style2, style3, style4, style5}, layout)
    End Sub

    ''' <summary>
    ''' Five cells, Integer styles.
    ''' </summary>
    Public Sub InvokeLateCall(ByVal value1 As Object, ByVal style1 As Integer, ByVal value2 As Object, ByVal style2 As Integer, ByVal value3 As Object, ByVal style3 As Integer, ByVal value4 As Object, ByVal style4 As Integer, ByVal value5 As Object, ByVal style5 As Integer, ByVal layout As PassStructures.PlotLayout)
        ' With five pairs, the highest filled index is 5 and the arrays have length 6.
        WriteRow(New Object() {Nothing, value1, value2, value3, value4, value5}, New Integer() {Nothing, style1, style2, style3, style4, style5}, layout)
    End Sub

    ''' <summary>
    ''' Six cells, FontStyle2 styles.
    ''' </summary>
    Public Sub InvokeLateCall(ByVal value1 As Object, ByVal style1 As PassStructures.FontStyle2, ByVal value2 As Object, ByVal style2 As PassStructures.FontStyle2, ByVal value3 As Object, ByVal style3 As PassStructures.FontStyle2, ByVal value4 As Object, ByVal style4 As PassStructures.FontStyle2, ByVal value5 As Object, ByVal style5 As PassStructures.FontStyle2, ByVal value6 As Object, ByVal style6 As PassStructures.FontStyle2, ByVal layout As PassStructures.PlotLayout)
        ' Styles are paired with values by position only. Swapping two style arguments restyles
        ' the two cells without moving their values.
        WriteRow(New Object() {Nothing, value1, value2, value3, value4, value5, value6}, New PassStructures.FontStyle2() {Nothing, style1, style2, style3, style4, style5, style6}, layout)
    End Sub

    ''' <summary>
    ''' Six cells, Integer styles.
    ''' </summary>
    Public Sub InvokeLateCall(ByVal value1 As Object, ByVal style1 As Integer, ByVal value2 As Object, ByVal style2 As Integer, ByVal value3 As Object, ByVal style3 As Integer, ByVal value4 As Object, ByVal style4 As Integer, ByVal value5 As Object, ByVal style5 As Integer, ByVal value6 As Object, ByVal style6 As Integer, ByVal layout As PassStructures.PlotLayout)
        ' For six cells, indices 1 to 6 carry data and index 0 carries the placeholder.
        WriteRow(New Object() {Nothing, value1, value2, value3, value4, value5, value6}, New Integer() {Nothing, style1, style2, style3, style4, style5, style6}, layout)
    End Sub

    ''' <summary>
    ''' Seven cells, FontStyle2 styles.
    ''' </summary>
    Public Sub InvokeLateCall(ByVal value1 As Object, ByVal style1 As PassStructures.FontStyle2, ByVal value2 As Object, ByVal style2 As PassStructures.FontStyle2, ByVal value3 As Object, ByVal style3 As PassStructures.FontStyle2, ByVal value4 As Object, ByVal style4 As PassStructures.FontStyle2, ByVal value5 As Object, ByVal style5 As PassStructures.FontStyle2, ByVal value6 As Object, ByVal style6 As PassStructures.FontStyle2, ByVal value7 As Object, ByVal style7 As PassStructures.FontStyle2, ByVal layout As PassStructures.PlotLayout)
        ' Eight-element arrays; the style at index 7 applies to value7.
        WriteRow(New Object() {Nothing, value1, value2, value3, value4, value5, value6, value7}, New PassStructures.FontStyle2() {Nothing, style1, style2, style3, style4, style5, style6, style7}, layout)
    End Sub

    ''' <summary>
    ''' Seven cells, Integer styles.
    ''' </summary>
    Public Sub InvokeLateCall(ByVal value1 As Object, ByVal style1 As Integer, ByVal value2 As Object, ByVal style2 As Integer, ByVal value3 As Object, ByVal style3 As Integer, ByVal value4 As Object, ByVal style4 As Integer, ByVal value5 As Object, ByVal style5 As Integer, ByVal value6 As Object, ByVal style6 As Integer, ByVal value7 As Object, ByVal style7 As Integer, ByVal layout As PassStructures.PlotLayout)
        ' Same layout as the FontStyle2 seven-cell overload, but the style array is Integer().
        WriteRow(New Object() {Nothing, value1, value2, value3, value4, value5, value6, value7}, New Integer() {Nothing, style1, style2, style3, style4, style5, style6, style7}, layout)
    End Sub

    ''' <summary>
    ''' Eight cells, FontStyle2 styles.
    ''' </summary>
    Public Sub InvokeLateCall(ByVal value1 As Object, ByVal style1 As PassStructures.FontStyle2, ByVal value2 As Object, ByVal style2 As PassStructures.FontStyle2, ByVal value3 As Object, ByVal style3 As PassStructures.FontStyle2, ByVal value4 As Object, ByVal style4 As PassStructures.FontStyle2, ByVal value5 As Object, ByVal style5 As PassStructures.FontStyle2, ByVal value6 As Object, ByVal style6 As PassStructures.FontStyle2, ByVal value7 As Object, ByVal style7 As PassStructures.FontStyle2, ByVal value8 As Object, ByVal style8 As PassStructures.FontStyle2, ByVal layout As PassStructures.PlotLayout)
        ' Nine-element arrays with slot 0 unused.
        WriteRow(New Object() {Nothing, value1, value2, value3, value4, value5, value6, value7, value8}, New PassStructures.FontStyle2() {Nothing, style1, style2, style3, style4, style5, style6, style7, style8}, layout)
    End Sub

    ''' <summary>
    ''' Eight cells, Integer styles.
    ''' </summary>
    Public Sub InvokeLateCall(ByVal value1 As Object, ByVal style1 As Integer, ByVal value2 As Object, ByVal style2 As Integer, ByVal value3 As Object, ByVal style3 As Integer, ByVal value4 As Object, ByVal style4 As Integer, ByVal value5 As Object, ByVal style5 As Integer, ByVal value6 As Object, ByVal style6 As Integer, ByVal value7 As Object, ByVal style7 As Integer, ByVal value8 As Object, ByVal style8 As Integer, ByVal layout As PassStructures.PlotLayout)
        ' Arrays of length 9, where value8 and style8 share index 8.
        WriteRow(New Object() {Nothing, value1, value2, value3, value4, value5, value6, value7, value8}, New Integer() {Nothing, style1, style2, style3, style4, style5, style6, style7, style8}, layout)
    End Sub

    ''' <summary>
    ''' Nine cells, FontStyle2 styles.
    ''' </summary>
    Public Sub InvokeLateCall(ByVal value1 As Object, ByVal style1 As PassStructures.FontStyle2, ByVal value2 As Object, ByVal style2 As PassStructures.FontStyle2, ByVal value3 As Object, ByVal style3 As PassStructures.FontStyle2, ByVal value4 As Object, ByVal style4 As PassStructures.FontStyle2, ByVal value5 As Object, ByVal style5 As PassStructures.FontStyle2, ByVal value6 As Object, ByVal style6 As PassStructures.FontStyle2, ByVal value7 As Object, ByVal style7 As PassStructures.FontStyle2, ByVal value8 As Object, ByVal style8 As PassStructures.FontStyle2, ByVal value9 As Object, ByVal style9 As PassStructures.FontStyle2, ByVal layout As PassStructures.PlotLayout)
        ' Ten-element arrays, with index 9 as the last cell.
        WriteRow(New Object() {Nothing, value1, value2, value3, value4, value5, value6, value7, value8, value9}, New PassStructures.FontStyle2() {Nothing, style1, style2, style3, style4, style5, style6, style7, style8, style9}, layout)
    End Sub

    ''' <summary>
    ''' Nine cells, Integer styles.
    ''' </summary>
    Public Sub InvokeLateCall(ByVal value1 As Object, ByVal style1 As Integer, ByVal value2 As Object, ByVal style2 As Integer, ByVal value3 As Object, ByVal style3 As Integer, ByVal value4 As Object, ByVal style4 As Integer, ByVal value5 As Object, ByVal style5 As Integer, ByVal value6 As Object, ByVal style6 As Integer, ByVal value7 As Object, ByVal style7 As Integer, ByVal value8 As Object, ByVal style8 As Integer, ByVal value9 As Object, ByVal style9 As Integer, ByVal layout As PassStructures.PlotLayout)
        ' Built exactly like the nine-cell FontStyle2 call, with Integer elements and a 0 in slot
        ' 0.
        WriteRow(New Object() {Nothing, value1, value2, value3, value4, value5, value6, value7, value8, value9}, New Integer() {Nothing, style1, style2, style3, style4, style5, style6, style7, style8, style9}, layout)
    End Sub

    ''' <summary>
    ''' Ten cells, FontStyle2 styles.
    ''' </summary>
    Public Sub InvokeLateCall(ByVal value1 As Object, ByVal style1 As PassStructures.FontStyle2, ByVal value2 As Object, ByVal style2 As PassStructures.FontStyle2, ByVal value3 As Object, ByVal style3 As PassStructures.FontStyle2, ByVal value4 As Object, ByVal style4 As PassStructures.FontStyle2, ByVal value5 As Object, ByVal style5 As PassStructures.FontStyle2, ByVal value6 As Object, ByVal style6 As PassStructures.FontStyle2, ByVal value7 As Object, ByVal style7 As PassStructures.FontStyle2, ByVal value8 As Object, ByVal style8 As PassStructures.FontStyle2, ByVal value9 As Object, ByVal style9 As PassStructures.FontStyle2, ByVal value10 As Object, ByVal style10 As PassStructures.FontStyle2, ByVal layout As PassStructures.PlotLayout)
        ' Eleven-element arrays, with value10 and style10 at index 10.
        WriteRow(New Object() {Nothing, value1, value2, value3, value4, value5, value6, value7, value8, value9, value10}, New PassStructures.FontStyle2() {Nothing, style1, style2, style3, style4, style5, style6, style7, style8, style9, style10}, layout)
    End Sub

    ''' <summary>
    ''' Ten cells, Integer styles. This is the widest Integer-styled row here.
    ''' </summary>
    Public Sub InvokeLateCall(ByVal value1 As Object, ByVal style1 As Integer, ByVal value2 As Object, ByVal style2 As Integer, ByVal value3 As Object, ByVal style3 As Integer, ByVal value4 As Object, ByVal style4 As Integer, ByVal value5 As Object, ByVal style5 As Integer, ByVal value6 As Object, ByVal style6 As Integer, ByVal value7 As Object, ByVal style7 As Integer, ByVal value8 As Object, ByVal style8 As Integer, ByVal value9 As Object, ByVal style9 As Integer, ByVal value10 As Object, ByVal style10 As Integer, ByVal layout As PassStructures.PlotLayout)
        ' For ten cells, both arrays have length 11.
        WriteRow(New Object() {Nothing, value1, value2, value3, value4, value5, value6, value7, value8, value9, value10}, New Integer() {Nothing, style1, style2, style3, style4, style5, style6, style7, style8, style9, style10}, layout)
    End Sub

    ''' <summary>
    ''' Eleven cells, FontStyle2 styles. This is the widest row any overload here accepts, so a
    ''' twelfth cell needs a new overload built the same way.
    ''' </summary>
    Public Sub InvokeLateCall(ByVal value1 As Object, ByVal style1 As PassStructures.FontStyle2, ByVal value2 As Object, ByVal style2 As PassStructures.FontStyle2, ByVal value3 As Object, ByVal style3 As PassStructures.FontStyle2, ByVal value4 As Object, ByVal style4 As PassStructures.FontStyle2, ByVal value5 As Object, ByVal style5 As PassStructures.FontStyle2, ByVal value6 As Object, ByVal style6 As PassStructures.FontStyle2, ByVal value7 As Object, ByVal style7 As PassStructures.FontStyle2, ByVal value8 As Object, ByVal style8 As PassStructures.FontStyle2, ByVal value9 As Object, ByVal style9 As PassStructures.FontStyle2, ByVal value10 As Object, ByVal style10 As PassStructures.FontStyle2, ByVal value11 As Object, ByVal style11 As PassStructures.FontStyle2, ByVal layout As PassStructures.PlotLayout)
        ' Twelve-element arrays, where index 11 holds value11 and style11 and index 0 holds the
        ' placeholder.
        WriteRow(New Object() {Nothing, value1, value2, value3, value4, value5, value6, value7, value8, value9, value10, value11}, New PassStructures.FontStyle2() {Nothing, style1, style2, style3, style4, style5, style6, style7, style8, style9, style10, style11}, layout)
    End Sub

End Module
End Namespace
