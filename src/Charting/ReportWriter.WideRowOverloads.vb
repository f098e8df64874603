' Packs long runs of value and formatting arguments into parallel arrays and passes each row to a
' single array-taking writer, so callers can write a wide row in one call with no array of their
' own. Each overload takes N pairs (item, then its Integer format or FontStyle2 style) followed by
' a PlotLayout, stores pair k at index k of two arrays, and calls WriteRow. The one exception is
' InvokeLateSet, which sends its 14 Integer pairs to WriteNamedColorRow instead. WriteImage is a
' separate pass-through that hands an image request to the current output form held in AppGlobals.
Imports Charting.PassStructures

Namespace Charting
Partial Module ReportWriter
    ''' <summary>
    ''' Writes an 11-pair row with Integer formats. Calls bind by argument count and by the type of
    ''' every second argument, so an 11-pair call can only resolve here: in this file no FontStyle2
    ''' variant takes 11 pairs.
    ''' </summary>
    Public Sub InvokeLateCall( _
                   ByVal item1 As Object, _
                   ByVal format1 As Integer, _
                   ByVal item2 As Object, _
                   ByVal format2 As Integer, _
                   ByVal item3 As Object, _
                   ByVal format3 As Integer, _
                   ByVal item4 As Object, _
                   ByVal format4 As Integer, _
                   ByVal item5 As Object, _
                   ByVal format5 As Integer, _
                   ByVal item6 As Object, _
                   ByVal format6 As Integer, _
                   ByVal item7 As Object, _
                   ByVal format7 As Integer, _
                   ByVal item8 As Object, _
                   ByVal format8 As Integer, _
                   ByVal item9 As Object, _
                   ByVal format9 As Integer, _
                   ByVal item10 As Object, _
                   ByVal format10 As Integer, _
                   ByVal item11 As Object, _
                   ByVal format11 As Integer, _
                  ByVal layout As PlotLayout _
                   )
        ' Dim items(11) sets the upper bound, not the length, so the array holds 12 slots (0 to
        ' 11). Item k goes to index k, and slot 0 keeps its default of Nothing.
        Dim items(11) As Object
        items(1) = item1
        items(2) = item2
        items(3) = item3
        items(4) = item4
        items(5) = item5
        items(6) = item6
        items(7) = item7
        items(8) = item8
        items(9) = item9
        items(10) = item10
        items(11) = item11
        ' The formats array is sized the same way so both arrays share bounds and each formats(k)
        ' lines up with items(k). Slot 0 stays 0.
        Dim formats(11) As Integer
        formats(1) = format1
        formats(2) = format2
        formats(3) = format3
        formats(4) = format4
        formats(5) = format5
        formats(6) = format6
        formats(7) = format7
        formats(8) = format8
        formats(9) = format9
        formats(10) = format10
        formats(11) = format11
        ' Both arrays go to WriteRow with the caller's layout. Index k in each array describes the
        ' same cell, so the stores above must keep item and format numbers matched.
        Call WriteRow(items, formats, layout)
    End Sub
    ''' <summary>
    ''' Writes a 12-pair row whose per-cell setting is a FontStyle2. The Integer overload at the
    ''' same count differs only in the type of the second argument of each pair, and that type
    ''' decides which one a call binds to.
    ''' </summary>
    Public Sub InvokeLateCall( _
                    ByVal item1 As Object, _
                    ByVal style1 As FontStyle2, _
                    ByVal item2 As Object, _
                    ByVal style2 As FontStyle2, _
                    ByVal item3 As Object, _
                    ByVal style3 As FontStyle2, _
                    ByVal item4 As Object, _
                    ByVal style4 As FontStyle2, _
                    ByVal item5 As Object, _
                    ByVal style5 As FontStyle2, _
                    ByVal item6 As Object, _
                    ByVal style6 As FontStyle2, _
                    ByVal item7 As Object, _
                    ByVal style7 As FontStyle2, _
                    ByVal item8 As Object, _
                    ByVal style8 As FontStyle2, _
                    ByVal item9 As Object, _
                    ByVal style9 As FontStyle2, _
                    ByVal item10 As Object, _
                    ByVal style10 As FontStyle2, _
                    ByVal item11 As Object, _
                    ByVal style11 As FontStyle2, _
                    ByVal item12 As Object, _
                    ByVal style12 As FontStyle2, _
                   ByVal layout As PlotLayout _
                    )
        ' The upper bound is 12, giving 13 slots. Pair k is stored at index k, so the last item
        ' sits at the array's upper bound.
        Dim items(12) As Object
        items(1) = item1
        items(2) = item2
        items(3) = item3
        items(4) = item4
        items(5) = item5
        items(6) = item6
        items(7) = item7
        items(8) = item8
        items(9) = item9
        items(10) = item10
        items(11) = item11
        items(12) = item12
        ' Slot 0 of the styles array holds FontStyle2's default value and is not set from any
        ' argument.
        Dim styles(12) As FontStyle2
        styles(1) = style1
        styles(2) = style2
        styles(3) = style3
        styles(4) = style4
        styles(5) = style5
        styles(6) = style6
        styles(7) = style7
        styles(8) = style8
        styles(9) = style9
        styles(10) = style10
        styles(11) = style11
        styles(12) = style12
        ' This WriteRow call passes a FontStyle2 array where the Integer overloads pass an Integer
        ' array, so it binds to a different WriteRow overload chosen by the element type of the
        ' second argument.
        Call WriteRow(items, styles, layout)
    End Sub
    ''' <summary>
    ''' Writes a 12-pair row with Integer formats. Apart from the count, it matches the 11-pair
    ''' Integer overload: arrays are indexed from 1 and the layout is passed on unchanged.
    ''' </summary>
    Public Sub InvokeLateCall( _
                   ByVal item1 As Object, _
                   ByVal format1 As Integer, _
                   ByVal item2 As Object, _
                   ByVal format2 As Integer, _
                   ByVal item3 As Object, _
                   ByVal format3 As Integer, _
                   ByVal item4 As Object, _
                   ByVal format4 As Integer, _
                   ByVal item5 As Object, _
                   ByVal format5 As Integer, _
                   ByVal item6 As Object, _
                   ByVal format6 As Integer, _
                   ByVal item7 As Object, _
                   ByVal format7 As Integer, _
                   ByVal item8 As Object, _
                   ByVal format8 As Integer, _
                   ByVal item9 As Object, _
                   ByVal format9 As Integer, _
                   ByVal item10 As Object, _
                   ByVal format10 As Integer, _
                   ByVal item11 As Object, _
                   ByVal format11 As Integer, _
                   ByVal item12 As Object, _
                   ByVal format12 As Integer, _
                  ByVal layout As PlotLayout _
                   )
        ' For 12 pairs the upper bound is 12, so items(12) = item12 is the highest index written
        ' and is still in range.
        Dim items(12) As Object
        items(1) = item1
        items(2) = item2
        items(3) = item3
        items(4) = item4
        items(5) = item5
        items(6) = item6
        items(7) = item7
        items(8) = item8
        items(9) = item9
        items(10) = item10
        items(11) = item11
        items(12) = item12
        ' The formats array mirrors items. If one bound were changed without the other, WriteRow
        ' would get arrays of different lengths.
        Dim formats(12) As Integer
        formats(1) = format1
        formats(2) = format2
        formats(3) = format3
        formats(4) = format4
        formats(5) = format5
        formats(6) = format6
        formats(7) = format7
        formats(8) = format8
        formats(9) = format9
        formats(10) = format10
        formats(11) = format11
        formats(12) = format12
        ' Hands the 12-cell row to the Integer-format WriteRow. This Sub returns nothing and does
        ' no work after the call.
        Call WriteRow(items, formats, layout)
    End Sub
    ''' <summary>
    ''' Writes a 13-pair row with FontStyle2 styles. The parameters alternate item and style, and
    ''' the layout must come last, after all 26 pair arguments.
    ''' </summary>
    Public Sub InvokeLateCall( _
                    ByVal item1 As Object, _
                    ByVal style1 As FontStyle2, _
                    ByVal item2 As Object, _
                    ByVal style2 As FontStyle2, _
                    ByVal item3 As Object, _
                    ByVal style3 As FontStyle2, _
                    ByVal item4 As Object, _
                    ByVal style4 As FontStyle2, _
                    ByVal item5 As Object, _
                    ByVal style5 As FontStyle2, _
                    ByVal item6 As Object, _
                    ByVal style6 As FontStyle2, _
                    ByVal item7 As Object, _
                    ByVal style7 As FontStyle2, _
                    ByVal item8 As Object, _
                    ByVal style8 As FontStyle2, _
                    ByVal item9 As Object, _
                    ByVal style9 As FontStyle2, _
                    ByVal item10 As Object, _
                    ByVal style10 As FontStyle2, _
                    ByVal item11 As Object, _
                    ByVal style11 As FontStyle2, _
                    ByVal item12 As Object, _
                    ByVal style12 As FontStyle2, _
                    ByVal item13 As Object, _
                    ByVal style13 As FontStyle2, _
                   ByVal layout As PlotLayout _
                    )
        ' Upper bound 13 gives 14 slots. Example: item13 goes to items(13), and items(0) is left
        ' as Nothing.
        Dim items(13) As Object
        items(1) = item1
        items(2) = item2
        items(3) = item3
        items(4) = item4
        items(5) = item5
        items(6) = item6
        items(7) = item7
        items(8) = item8
        items(9) = item9
        items(10) = item10
        items(11) = item11
        items(12) = item12
        items(13) = item13
        ' Style k is stored next to item k at the same index, so styles(13) applies to items(13).
        Dim styles(13) As FontStyle2
        styles(1) = style1
        styles(2) = style2
        styles(3) = style3
        styles(4) = style4
        styles(5) = style5
        styles(6) = style6
        styles(7) = style7
        styles(8) = style8
        styles(9) = style9
        styles(10) = style10
        styles(11) = style11
        styles(12) = style12
        styles(13) = style13
        ' Passes the 13-cell styled row and its layout to the FontStyle2 WriteRow.
        Call WriteRow(items, styles, layout)
    End Sub
    ''' <summary>
    ''' Writes a 13-pair row with Integer formats. A call with 13 pairs whose second arguments are
    ''' Integers binds here rather than to the FontStyle2 overload just above.
    ''' </summary>
    Public Sub InvokeLateCall( _
                   ByVal item1 As Object, _
                   ByVal format1 As Integer, _
                   ByVal item2 As Object, _
                   ByVal format2 As Integer, _
                   ByVal item3 As Object, _
                   ByVal format3 As Integer, _
                   ByVal item4 As Object, _
                   ByVal format4 As Integer, _
                   ByVal item5 As Object, _
                   ByVal format5 As Integer, _
                   ByVal item6 As Object, _
                   ByVal format6 As Integer, _
                   ByVal item7 As Object, _
                   ByVal format7 As Integer, _
                   ByVal item8 As Object, _
                   ByVal format8 As Integer, _
                   ByVal item9 As Object, _
                   ByVal format9 As Integer, _
                   ByVal item10 As Object, _
                   ByVal format10 As Integer, _
                   ByVal item11 As Object, _
                   ByVal format11 As Integer, _
                   ByVal item12 As Object, _
                   ByVal format12 As Integer, _
                   ByVal item13 As Object, _
                   ByVal format13 As Integer, _
                  ByVal layout As PlotLayout _
                   )
        ' Indices 1 through 13 receive the items in argument order. The order of the stores does
        ' not matter because each writes its own index.
        Dim items(13) As Object
        items(1) = item1
        items(2) = item2
        items(3) = item3
        items(4) = item4
        items(5) = item5
        items(6) = item6
        items(7) = item7
        items(8) = item8
        items(9) = item9
        items(10) = item10
        items(11) = item11
        items(12) = item12
        items(13) = item13
        ' Format k lines up with item k. Renumbering a parameter without its matching array index
        ' would pair a format with the wrong cell.
        Dim formats(13) As Integer
        formats(1) = format1
        formats(2) = format2
        formats(3) = format3
        formats(4) = format4
        formats(5) = format5
        formats(6) = format6
        formats(7) = format7
        formats(8) = format8
        formats(9) = format9
        formats(10) = format10
        formats(11) = format11
        formats(12) = format12
        formats(13) = format13
        ' Forwards to the Integer-format WriteRow. Any exception it raises reaches the caller
        ' unchanged, since nothing here catches it.
        Call WriteRow(items, formats, layout)
    End Sub
    ''' <summary>
    ''' Writes a 14-pair row with FontStyle2 styles. Three Subs in this file take 14 pairs: this
    ''' one, the Integer InvokeLateCall, and InvokeLateSet.
    ''' </summary>
    Public Sub InvokeLateCall( _
                    ByVal item1 As Object, _
                    ByVal style1 As FontStyle2, _
                    ByVal item2 As Object, _
                    ByVal style2 As FontStyle2, _
                    ByVal item3 As Object, _
                    ByVal style3 As FontStyle2, _
                    ByVal item4 As Object, _
                    ByVal style4 As FontStyle2, _
                    ByVal item5 As Object, _
                    ByVal style5 As FontStyle2, _
                    ByVal item6 As Object, _
                    ByVal style6 As FontStyle2, _
                    ByVal item7 As Object, _
                    ByVal style7 As FontStyle2, _
                    ByVal item8 As Object, _
                    ByVal style8 As FontStyle2, _
                    ByVal item9 As Object, _
                    ByVal style9 As FontStyle2, _
                    ByVal item10 As Object, _
                    ByVal style10 As FontStyle2, _
                    ByVal item11 As Object, _
                    ByVal style11 As FontStyle2, _
                    ByVal item12 As Object, _
                    ByVal style12 As FontStyle2, _
                    ByVal item13 As Object, _
                    ByVal style13 As FontStyle2, _
                    ByVal item14 As Object, _
                    ByVal style14 As FontStyle2, _
                   ByVal layout As PlotLayout _
                    )
        ' The upper bound is 14. Slots 1 to 14 hold the items, and slot 0 stays unset.
        Dim items(14) As Object
        items(1) = item1
        items(2) = item2
        items(3) = item3
        items(4) = item4
        items(5) = item5
        items(6) = item6
        items(7) = item7
        items(8) = item8
        items(9) = item9
        items(10) = item10
        items(11) = item11
        items(12) = item12
        items(13) = item13
        items(14) = item14
        ' The styles array is built with the same bound as items so every index from 1 to 14 has
        ' both a value and a style.
        Dim styles(14) As FontStyle2
        styles(1) = style1
        styles(2) = style2
        styles(3) = style3
        styles(4) = style4
        styles(5) = style5
        styles(6) = style6
        styles(7) = style7
        styles(8) = style8
        styles(9) = style9
        styles(10) = style10
        styles(11) = style11
        styles(12) = style12
        styles(13) = style13
        styles(14) = style14
        ' Sends the 14-cell styled row to WriteRow along with the caller's PlotLayout.
        Call WriteRow(items, styles, layout)
    End Sub
    ''' <summary>
    ''' Writes a 14-pair row with Integer formats through WriteRow. It has the same signature as
    ''' InvokeLateSet and differs only in which writer receives the arrays.
    ''' </summary>
    Public Sub InvokeLateCall( _
                   ByVal item1 As Object, _
                   ByVal format1 As Integer, _
                   ByVal item2 As Object, _
                   ByVal format2 As Integer, _
                   ByVal item3 As Object, _
                   ByVal format3 As Integer, _
                   ByVal item4 As Object, _
                   ByVal format4 As Integer, _
                   ByVal item5 As Object, _
                   ByVal format5 As Integer, _
                   ByVal item6 As Object, _
                   ByVal format6 As Integer, _
                   ByVal item7 As Object, _
                   ByVal format7 As Integer, _
                   ByVal item8 As Object, _
                   ByVal format8 As Integer, _
                   ByVal item9 As Object, _
                   ByVal format9 As Integer, _
                   ByVal item10 As Object, _
                   ByVal format10 As Integer, _
                   ByVal item11 As Object, _
                   ByVal format11 As Integer, _
                   ByVal item12 As Object, _
                   ByVal format12 As Integer, _
                   ByVal item13 As Object, _
                   ByVal format13 As Integer, _
                   ByVal item14 As Object, _
                   ByVal format14 As Integer, _
                  ByVal layout As PlotLayout _
                   )
        ' Items 1 to 14 are copied in order into a 15-slot array, because the bound of 14 counts
        ' index 0.
        Dim items(14) As Object
        items(1) = item1
        items(2) = item2
        items(3) = item3
        items(4) = item4
        items(5) = item5
        items(6) = item6
        items(7) = item7
        items(8) = item8
        items(9) = item9
        items(10) = item10
        items(11) = item11
        items(12) = item12
        items(13) = item13
        items(14) = item14
        ' The formats array is filled index by index to match items, so formats(14) belongs to
        ' item14.
        Dim formats(14) As Integer
        formats(1) = format1
        formats(2) = format2
        formats(3) = format3
        formats(4) = format4
        formats(5) = format5
        formats(6) = format6
        formats(7) = format7
        formats(8) = format8
        formats(9) = format9
        formats(10) = format10
        formats(11) = format11
        formats(12) = format12
        formats(13) = format13
        formats(14) = format14
        ' Unlike InvokeLateSet, which passes identical arrays to WriteNamedColorRow, this call
        ' goes to WriteRow.
        Call WriteRow(items, formats, layout)
    End Sub
    ''' <summary>
    ''' Takes the same 14 item and Integer pairs as the InvokeLateCall above and builds the same two
    ''' arrays. The only difference is the final call, which sends the row to WriteNamedColorRow
    ''' rather than WriteRow. Calling code chooses between the two paths by method name.
    ''' </summary>
    Public Sub InvokeLateSet( _
                   ByVal item1 As Object, _
                   ByVal format1 As Integer, _
                   ByVal item2 As Object, _
                   ByVal format2 As Integer, _
                   ByVal item3 As Object, _
                   ByVal format3 As Integer, _
                   ByVal item4 As Object, _
                   ByVal format4 As Integer, _
                   ByVal item5 As Object, _
                   ByVal format5 As Integer, _
                   ByVal item6 As Object, _
                   ByVal format6 As Integer, _
                   ByVal item7 As Object, _
                   ByVal format7 As Integer, _
                   ByVal item8 As Object, _
                   ByVal format8 As Integer, _
                   ByVal item9 As Object, _
                   ByVal format9 As Integer, _
                   ByVal item10 As Object, _
                   ByVal format10 As Integer, _
                   ByVal item11 As Object, _
                   ByVal format11 As Integer, _
                   ByVal item12 As Object, _
                   ByVal format12 As Integer, _
                   ByVal item13 As Object, _
                   ByVal format13 As Integer, _
                   ByVal item14 As Object, _
                   ByVal format14 As Integer, _
                  ByVal layout As PlotLayout _
                   )
        ' The array has upper bound 14 with items at 1 through 14, exactly as in the WriteRow
        ' overloads, so both writers get arrays of the same shape.
        Dim items(14) As Object
        items(1) = item1
        items(2) = item2
        items(3) = item3
        items(4) = item4
        items(5) = item5
        items(6) = item6
        items(7) = item7
        items(8) = item8
        items(9) = item9
        items(10) = item10
        items(11) = item11
        items(12) = item12
        items(13) = item13
        items(14) = item14
        ' The Integer values are stored as given and passed on. Nothing in this Sub checks or
        ' converts them; their meaning is up to WriteNamedColorRow.
        Dim formats(14) As Integer
        formats(1) = format1
        formats(2) = format2
        formats(3) = format3
        formats(4) = format4
        formats(5) = format5
        formats(6) = format6
        formats(7) = format7
        formats(8) = format8
        formats(9) = format9
        formats(10) = format10
        formats(11) = format11
        formats(12) = format12
        formats(13) = format13
        formats(14) = format14
        ' This is the only call site in this file for WriteNamedColorRow. The index-1 layout and
        ' the trailing PlotLayout match the WriteRow calls.
        Call WriteNamedColorRow(items, formats, layout)
    End Sub
    ''' <summary>
    ''' Writes a 15-pair row with FontStyle2 styles. It takes the most pairs of any styled overload
    ''' here; a longer row has no matching overload in this file.
    ''' </summary>
    Public Sub InvokeLateCall( _
                    ByVal item1 As Object, _
                    ByVal style1 As FontStyle2, _
                    ByVal item2 As Object, _
                    ByVal style2 As FontStyle2, _
                    ByVal item3 As Object, _
                    ByVal style3 As FontStyle2, _
                    ByVal item4 As Object, _
                    ByVal style4 As FontStyle2, _
                    ByVal item5 As Object, _
                    ByVal style5 As FontStyle2, _
                    ByVal item6 As Object, _
                    ByVal style6 As FontStyle2, _
                    ByVal item7 As Object, _
                    ByVal style7 As FontStyle2, _
                    ByVal item8 As Object, _
                    ByVal style8 As FontStyle2, _
                    ByVal item9 As Object, _
                    ByVal style9 As FontStyle2, _
                    ByVal item10 As Object, _
                    ByVal style10 As FontStyle2, _
                    ByVal item11 As Object, _
                    ByVal style11 As FontStyle2, _
                    ByVal item12 As Object, _
                    ByVal style12 As FontStyle2, _
                    ByVal item13 As Object, _
                    ByVal style13 As FontStyle2, _
                    ByVal item14 As Object, _
                    ByVal style14 As FontStyle2, _
                    ByVal item15 As Object, _
                    ByVal style15 As FontStyle2, _
                   ByVal layout As PlotLayout _
                    )
        ' Upper bound 15 gives 16 slots. item15 lands in items(15), the last element.
        Dim items(15) As Object
        items(1) = item1
        items(2) = item2
        items(3) = item3
        items(4) = item4
        items(5) = item5
        items(6) = item6
        items(7) = item7
        items(8) = item8
        items(9) = item9
        items(10) = item10
        items(11) = item11
        items(12) = item12
        items(13) = item13
        items(14) = item14
        items(15) = item15
        ' Each style lines up with its item. styles(0) keeps the default value, as in every
        ' overload here.
        Dim styles(15) As FontStyle2
        styles(1) = style1
        styles(2) = style2
        styles(3) = style3
        styles(4) = style4
        styles(5) = style5
        styles(6) = style6
        styles(7) = style7
        styles(8) = style8
        styles(9) = style9
        styles(10) = style10
        styles(11) = style11
        styles(12) = style12
        styles(13) = style13
        styles(14) = style14
        styles(15) = style15
        ' Passes the 15-cell styled row to the FontStyle2 WriteRow.
        Call WriteRow(items, styles, layout)
    End Sub
    ''' <summary>
    ''' Writes a 15-pair row with Integer formats. For the Integer type, overloads cover every count
    ''' from 11 to 15 pairs.
    ''' </summary>
    Public Sub InvokeLateCall( _
                   ByVal item1 As Object, _
                   ByVal format1 As Integer, _
                   ByVal item2 As Object, _
                   ByVal format2 As Integer, _
                   ByVal item3 As Object, _
                   ByVal format3 As Integer, _
                   ByVal item4 As Object, _
                   ByVal format4 As Integer, _
                   ByVal item5 As Object, _
                   ByVal format5 As Integer, _
                   ByVal item6 As Object, _
                   ByVal format6 As Integer, _
                   ByVal item7 As Object, _
                   ByVal format7 As Integer, _
                   ByVal item8 As Object, _
                   ByVal format8 As Integer, _
                   ByVal item9 As Object, _
                   ByVal format9 As Integer, _
                   ByVal item10 As Object, _
                   ByVal format10 As Integer, _
                   ByVal item11 As Object, _
                   ByVal format11 As Integer, _
                   ByVal item12 As Object, _
                   ByVal format12 As Integer, _
                   ByVal item13 As Object, _
                   ByVal format13 As Integer, _
                   ByVal item14 As Object, _
                   ByVal format14 As Integer, _
                   ByVal item15 As Object, _
                   ByVal format15 As Integer, _
                  ByVal layout As PlotLayout _
                   )
        ' The items fill indices 1 through 15. Index 0 is left as Nothing here, as in all the
        ' overloads.
        Dim items(15) As Object
        items(1) = item1
        items(2) = item2
        items(3) = item3
        items(4) = item4
        items(5) = item5
        items(6) = item6
        items(7) = item7
        items(8) = item8
        items(9) = item9
        items(10) = item10
        items(11) = item11
        items(12) = item12
        items(13) = item13
        items(14) = item14
        items(15) = item15
        ' The formats array is sized and filled the same way as items, so both arrays reach
        ' WriteRow with upper bound 15.
        Dim formats(15) As Integer
        formats(1) = format1
        formats(2) = format2
        formats(3) = format3
        formats(4) = format4
        formats(5) = format5
        formats(6) = format6
        formats(7) = format7
        formats(8) = format8
        formats(9) = format9
        formats(10) = format10
        formats(11) = format11
        formats(12) = format12
        formats(13) = format13
        formats(14) = format14
        formats(15) = format15
        ' Sends the 15-cell Integer-format row to WriteRow with the layout last, matching the
        ' order used by every row overload in this file.
        Call WriteRow(items, formats, layout)
    End Sub
    ''' <summary>
    ''' Passes an image request (file name, Integer mode, Double scale) straight to the active
    ''' output form. It performs no row packing and never uses PlotLayout.
    ''' </summary>
    Public Sub WriteImage(ByVal fileName As String, ByVal mode As Integer, ByVal scale As Double)
        ' AppGlobals.ActiveOutputForm is read when the call runs, so the request goes to whichever
        ' form is current at that moment. The form must be assigned before the call, or the member
        ' access on Nothing raises a NullReferenceException.
        AppGlobals.ActiveOutputForm.WriteNewImage(fileName, mode, scale)
    End Sub
End Module
End Namespace
